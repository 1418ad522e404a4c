' Inserts and looks up rows of the Municipio table and maps them to Municipio domain objects.
' Adicionar builds its INSERT in the shared glbSQL string and reads the new key back through
' OUTPUT INSERTED. ObterPeloNome queries by name and state abbreviation and returns Nothing when
' no row matches.
Imports IXRORA.Dominio
Imports LannoLia
Imports VBLibrary

Namespace IXRORA.Negocio
Public Class MunicipioServico

    Implements IMunicipioServico

    Public Function Adicionar(dMunicipio As Municipio) As Integer Implements IMunicipioServico.Adicionar

        glbSQL = "INSERT INTO Municipio (nmMunicipio,cdMunicipio,sgUf,cdMunicipioTJ) " +
                 "OUTPUT INSERTED.cdMunicipio "

        ' A positive Codigo is stored as given. Zero or a negative value makes the database use
        ' one more than the current maximum, so an empty table gives code 1, because COALESCE
        ' turns the NULL maximum into 0.
        If dMunicipio.Codigo > 0 Then
            glbSQL += $"VALUES ('{supDuplicaApostrofo(dMunicipio.Nome)}', {dMunicipio.Codigo}, '{supDuplicaApostrofo(dMunicipio.UF.Sigla)}',{dMunicipio.CodigoMunicipioTJ})"
        Else
            glbSQL += $"VALUES ('{supDuplicaApostrofo(dMunicipio.Nome)}', (select COALESCE(MAX(cdMunicipio), 0) + 1 from Municipio), '{supDuplicaApostrofo(dMunicipio.UF.Sigla)}',{dMunicipio.CodigoMunicipioTJ})"
        End If

        Dim cd = CInt(supValorSQL(glbSQL, 512, glbDataBaseODBC, "cdMunicipio", 0))

        ' A key read back of zero or below is treated as a failed insert.
        If cd <= 0 Then
            Throw New Exception("Ocorreum problema ao Adicionar o Municipio!")
        End If

        Return cd

    End Function

    Public Function ObterPeloNome(dsMunicipio As String, cdUf As String) As Municipio Implements IMunicipioServico.ObterPeloNome

        Dim municipio As Municipio = Nothing

        Dim strSQL As String = $"SELECT top 1 * FROM Municipio WHERE nmMunicipio = '{supDuplicaApostrofo(dsMunicipio)}' and sgUf = '{supDuplicaApostrofo(cdUf)}'"

        Dim rsReader As DAORecordset = Nothing
        ' On query failure the message comes from the VB Err object when it has one; otherwise a
        ' generic text is used.
        If Not supConsultaSQL(strSQL, 512, glbDatabase, rsReader) Then
            If String.IsNullOrWhiteSpace(Err.Description) Then
                Throw New Exception("Ocorreu um problema desconhecido ao carregar os dados da tabela Municipio.")
            Else
                Throw New Exception(Err.Description)
            End If
        End If

        If Not rsReader.EOF Then
            municipio = New Municipio With {
                .Codigo = rsReader("cdMunicipio").Value,
                .Nome = rsReader("nmMunicipio").Value,
                .CodigoMunicipioTJ = rsReader("cdMunicipioTJ").Value,
                .UF = New UnidadeFederacao With {
                    .Sigla = rsReader("sgUf").Value
                }
            }
        End If

        rsReader.Close()

        Return municipio

    End Function

End Class
End Namespace
