' Keeps one stored row per process number in ConsultaProcessoTJDadoBasico, holding the date of the
' last query and its XML text. Saving first looks the number up through the same read that Obter
' uses. It issues an INSERT when nothing is found and an UPDATE otherwise, so repeated saves for
' the same number overwrite the row. Reads go through glbDataBaseODBC and writes through
' glbDatabase.
Imports TORRAVO.Utils
Imports IXRORA.Dominio
Imports LannoLia.modSUSQL
Imports LannoLia.modTALMERIA
Imports VBLibrary
Namespace IXRORA.Negocio
Public Class ConsultaProcessoTJDadoBasicoServico
    Implements IConsultaProcessoTJDadoBasicoServico

#Region "Metodos Públicos"
    Public Function Adicionar(pProcessoTJ As ConsultaProcessoTJDadoBasico) As Boolean Implements IConsultaProcessoTJDadoBasicoServico.Adicionar
        Return Incluir(pProcessoTJ)
    End Function

    Public Function Obter(pNumero As String) As ConsultaProcessoTJDadoBasico Implements IConsultaProcessoTJDadoBasicoServico.Obter
        Return Carregar(pNumero)
    End Function
#End Region

#Region "Metodos privados"
    ''' <summary>
    ''' Returns True on success and throws otherwise, so it never returns False.
    ''' </summary>
    Private Function Incluir(pProcessoTJ As ConsultaProcessoTJDadoBasico) As Boolean
        Dim blnSegue As Boolean
        Dim strExecutar As String = String.Empty

        ' Apostrophes in Numero are doubled before being embedded, so 12'3 becomes 12''3. This
        ' matches how Carregar builds its WHERE clause, which lets the lookup and the write target
        ' the same row.
        If VB6Methods.IsNothing6(Obter(pProcessoTJ.Numero)) Then
            strExecutar =
                String.Format("INSERT INTO ConsultaProcessoTJDadoBasico ( 
                    Numero, 
                    DataUltimaConsulta, 
                    TextoXML
                )
                VALUES (
                    '{0}',
                    {1},
                    '{2}'
                )", Replace(pProcessoTJ.Numero, "'", "''"), pProcessoTJ.DataUltimaConsulta.ConvertDateTimeToDatabaseFormat, supDuplicaApostrofo(pProcessoTJ.TextoXML))
        Else
            strExecutar =
                String.Format("UPDATE ConsultaProcessoTJDadoBasico
                SET
                    DataUltimaConsulta = {0},
                    TextoXML = '{1}'
                WHERE
                    Numero = '{2}'",
                    pProcessoTJ.DataUltimaConsulta.ConvertDateTimeToDatabaseFormat, supDuplicaApostrofo(pProcessoTJ.TextoXML), Replace(pProcessoTJ.Numero, "'", "''"))
        End If


        If Not supExecutaSQL(strExecutar, 512, glbDatabase) Then
            Throw New System.Exception("Ocorreu um problema ao gravar consulta")
        Else
            blnSegue = True
        End If

        Return blnSegue
    End Function

    ''' <summary>
    ''' Yields Nothing when the lookup matches no row, and also when it reports more than one, since
    ''' an object is built only when RecordCount is exactly 1.
    ''' </summary>
    Private Function Carregar(pNumero As String) As ConsultaProcessoTJDadoBasico
        Dim recBusca As DAORecordset = Nothing
        Dim objConsultaProcessoTJDadoBasico As ConsultaProcessoTJDadoBasico = Nothing

        Try
            ' TextoXML is cast to NVARCHAR(MAX) and then to TEXT before being read into the string
            ' property.
            If Not supConsultaSQL(
                String.Format("SELECT 
                    Numero,
	                DataUltimaConsulta,
	                CAST( CAST( TextoXML as NVARCHAR( MAX ) ) AS TEXT ) AS TextoXML 
                FROM 
                    ConsultaProcessoTJDadoBasico 
                WHERE 
                    Numero = '{0}'", Replace(pNumero, "'", "''")),
                 512, glbDataBaseODBC, recBusca) Then
                ' This throw sits inside the Try, so the Catch below rewraps it and its message
                ' ends up carrying two prefixes.
                Throw New System.Exception(String.Format("Erro ao buscar dados da última consulta. {0}", Err.Description))
            End If

            If recBusca.RecordCount = 1 Then

                objConsultaProcessoTJDadoBasico =
                    New ConsultaProcessoTJDadoBasico() With {
                        .Numero = recBusca.Fields("Numero").Value,
                        .DataUltimaConsulta = recBusca.Fields("DataUltimaConsulta").Value,
                        .TextoXML = recBusca.Fields("TextoXML").Value
                    }

            End If
        Catch ex As Exception
            Throw New System.Exception(String.Format("Ocorreu um problema ao carregar dados da última consulta: {0}", ex.Message))
        Finally
            ' Closes the recordset on every path, including when an error is being rewrapped.
            If recBusca IsNot Nothing Then
                Call recBusca.Close()
            End If
        End Try

        Return objConsultaProcessoTJDadoBasico
    End Function

#End Region
End Class
End Namespace
