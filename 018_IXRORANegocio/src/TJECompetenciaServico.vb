' Loads the TJE_Competencia table into Dominio.TJECompetencia objects ordered by code, and exposes
' either the whole list or a single entry through ITJECompetenciaSevico.
Option Explicit On

Imports LannoLia
Imports VBLibrary
Imports System.Runtime.CompilerServices

Namespace IXRORA.Negocio
    Public Class TJECompetenciaServico
        Implements ITJECompetenciaSevico

        Public Function Obter() As List(Of Dominio.TJECompetencia) Implements ITJECompetenciaSevico.Obter
            Return Carregar()
        End Function

        Public Function Obter(pCompetencia As Short) As Dominio.TJECompetencia Implements ITJECompetenciaSevico.Obter
            ' Each call runs the full query again and filters in memory; an unknown code returns
            ' Nothing.
            Return Carregar().Where(Function(x) x.Codigo = pCompetencia).FirstOrDefault
        End Function

        Private Function Carregar() As List(Of Dominio.TJECompetencia)
            Dim rs As DAORecordset = Nothing
            Dim competenciaList As New List(Of Dominio.TJECompetencia)

            Try
                ' Errors, including this query failure, are caught below and rethrown carrying
                ' only their message. Finally closes the recordset whenever one was assigned.
                If Not supConsultaSQL("SELECT * FROM TJE_Competencia ORDER BY cdCompetenciaTJE", 512, glbDataBaseODBC, rs) Then Throw New Exception($"Erro ao buscar lista de competências. {Err.Description}")

                With rs
                    Do Until .EOF
                        ' Each row is read before MoveNext advances; an empty table yields an
                        ' empty list, not Nothing.
                        competenciaList.Add(New Dominio.TJECompetencia() With {
                            .Codigo = CInt(rs("cdCompetenciaTJE").Value),
                            .Nome = CStr(rs.Item("nmCompetenciaTJE").Value)
                        })
                        .MoveNext()
                    Loop
                End With

                Return competenciaList
            Catch ex As Exception
                Throw New Exception("Ocorreu um problema ao carregar lista de competências: " & ex.Message)
            Finally
                If rs IsNot Nothing Then rs.Close()
            End Try
        End Function

    End Class
End Namespace
