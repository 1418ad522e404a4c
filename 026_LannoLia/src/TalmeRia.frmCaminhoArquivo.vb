' Runs a file-picking dialog in which the drive list feeds the directory list and the directory
' list feeds the file list. OK, or a double-click on a file, checks the choice and hides the form.
' Cancel just hides it, leaving the current selection in the controls.
Imports System.Windows.Forms
Imports VBLibrary
Imports VBLibrary.VBConstantes
Imports VisualBasic6_Support

Public Class frmCaminhoArquivo

    Private Sub cmdCancela_Click() Handles cmdCancela.Click
        Hide()
    End Sub

    Private Sub cmdOK_Click() Handles cmdOK.Click

        On Error Resume Next
        If Trim(lblNmArquivo.Caption) <> "" Then
            ' A file of length zero is treated the same as one that is not found.
            If FileLen(supPathCombine(dirDiretorio.Path, Trim(lblNmArquivo.Caption))) = 0 Then
                supSMsgBox("O arquivo " & Trim(lblNmArquivo.Caption) & " não foi encontrado nessa localização.", vbExclamation)
                Exit Sub
            End If
        Else
            If filArquivo.ListCount = 0 Then
                supSMsgBox("Nenhum arquivo foi encontrado nessa localização.", vbExclamation)
                Exit Sub
            End If
        End If

        ' Only errors from Hide after this point go to the handler below.
        On Error GoTo Err_cmdOK_Click

        Hide()

Exi_cmdOK_Click:
        Exit Sub

Err_cmdOK_Click:
        If supTrataErro(Err, "") Then Stop
        Resume Exi_cmdOK_Click

    End Sub

    Private Sub dirDiretorio_Change() Handles dirDiretorio.Change

        filArquivo.Path = dirDiretorio.Path

        On Error Resume Next

        ' Resume Next covers an empty list, where selecting index 0 would fail.
        If filArquivo.Enabled Then filArquivo.Selected(0) = True

    End Sub

    Private Sub drvUnidade_Change() Handles drvUnidade.Change

        On Error Resume Next
        dirDiretorio.Path = drvUnidade.Drive
        If Err.Number > 0 Then
            ' If the drive cannot be read, the drive list goes back to the first letter of the
            ' current path, so "C:\Temp" gives "C".
            drvUnidade.Drive = Strings.Left(dirDiretorio.Path, 1)
        End If

    End Sub

    Private Sub filArquivo_DblClick() Handles filArquivo.DblClick
        ' Setting Value to True fires the OK click, so a double-click runs the same checks.
        cmdOK.Value = True
    End Sub

    Private Sub Form_Load() Handles MyBase.Load

        Try

            supAtribuiIcone(Me)

            ' Centres the form: a screen height of 600 and a form height of 200 give a top of 200.
            Top = (Screen6.Height - Height) / 2
            Left = (Screen6.Width - Width) / 2

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

End Class
