' Builds a suffix for the report describing how the current process in snpProcesso is joined to
' other processes. It reads every ProcessosJuntados row that names that process as principal or as
' joined, and sets one flag per role. It then composes the roles in the fixed order principal,
' apensado, anexado, separated by slashes.
Imports Torravo.Negocio.Integracao
Imports Torravo.Utils

Partial Friend Class frmRelProntuarioProcesso
    Inherits PrilaLio.SUForm

    Private Function funRetornaTipoJuntada() As String
        Dim strTipoJuntada As String = ""
        Dim rsJuntada As VBLibrary.DAORecordset
        Dim boolEProcPrincipal As Boolean = False
        Dim boolEProcAnexado As Boolean = False
        Dim boolEProcApenso As Boolean = False
        Dim strRetorno As String

        ' The process code is concatenated into the SQL text, so the query matches rows where the
        ' process sits on either side of a join.
        glbSQL = "Select * FROM ProcessosJuntados WHERE "
        glbSQL &= " (cdProcessoPrincipal = " & snpProcesso.Fields("cdProcesso").Value & ")"
        glbSQL &= " OR (cdProcessoJuntado = " & snpProcesso.Fields("cdProcesso").Value & ")"

        If Not LannoLia.supCreateRecordset(glbSQL, 0, LannoLia.glbDataBase, LannoLia.glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, LannoLia.glbPlataforma, rsJuntada) Then Exit Function

        Do While Not rsJuntada.EOF
            ' A row counts as principal first. Only rows where the process is the joined one are
            ' split by idTipoJuntada: "AN" means anexado and any other value means apensado.
            If rsJuntada.Fields("CdProcessoPrincipal").Value = snpProcesso.Fields("cdProcesso").Value Then
                boolEProcPrincipal = True
            ElseIf rsJuntada.Fields("CdProcessoJuntado").Value = snpProcesso.Fields("cdProcesso").Value Then
                If rsJuntada.Fields("idTipoJuntada").Value = "AN" Then
                    boolEProcAnexado = True
                Else
                    boolEProcApenso = True
                End If

            End If

            rsJuntada.MoveNext()

        Loop

        rsJuntada.Close()

        ' Example: with the principal and anexado flags set the text is "Processo
        ' Principal/Anexado", and with apensado alone it is "Processo Apensado".
        If boolEProcPrincipal Then
            strTipoJuntada = "Processo Principal"
            If boolEProcApenso Or boolEProcAnexado Then
                strTipoJuntada += "/"
            End If
        End If

        If boolEProcApenso Then
            If boolEProcPrincipal Then
                strTipoJuntada += "Apensado"
            Else
                strTipoJuntada = "Processo Apensado"
            End If
            If boolEProcAnexado Then
                strTipoJuntada += "/"
            End If

        End If


        If boolEProcAnexado Then
            If boolEProcPrincipal Or boolEProcApenso Then
                strTipoJuntada += "Anexado"
            Else
                strTipoJuntada = "Processo Anexado"
            End If

        End If

        ' When no role was found, strRetorno is never assigned and no " - " prefix is built.
        If strTipoJuntada <> "" Then
            strRetorno = " - " & strTipoJuntada
        End If


        Return strRetorno

    End Function
End Class
