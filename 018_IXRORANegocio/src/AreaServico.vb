' Loads one área from table Area by code through the LannoLia SQL helpers, turning null
' description and SAJ competência columns into Nothing.
Imports IXRORA.Dominio
Imports LannoLia.modSUSQL
Imports VBLibrary

Namespace IXRORA.Negocio
    Public Class AreaServico

        ''' <summary>
        ''' The área with its competência in the court; Nothing when the code is not positive or not found.
        ''' </summary>
        Public Shared Function Carregar(ByVal codigoArea As Short) As Area
            Dim novaArea As Area = Nothing

            ' A code of zero or below skips the query and returns Nothing without touching the
            ' database.
            If codigoArea > 0 Then
                Dim rsArea As DAORecordset = Nothing

                ' A failed query throws, so Nothing from this method always means a non-positive
                ' code or no matching row.
                If supConsultaSQL(String.Format("SELECT * FROM Area WHERE cdArea = {0}", codigoArea), 512, glbDataBaseODBC, rsArea) = False Then
                    Throw New Exception("Não foi possível carregar os dados da Área.")
                End If

                If Not rsArea.EOF Then
                    novaArea = New Area With {
                        .Codigo = codigoArea,
                        .Descricao = If(supIsNull(rsArea("dsArea")), Nothing, CStr(rsArea("dsArea").Value)),
                        .CompetenciaSAJ = If(supIsNull(rsArea("cdCompetenciaSAJ")), Nothing, New SAJCompetencia With {.Codigo = rsArea("cdCompetenciaSAJ").Value})
                    }
                End If

                rsArea.Close()
            End If

            Return novaArea
        End Function
    End Class
End Namespace
