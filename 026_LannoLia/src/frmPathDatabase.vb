''' <summary>
''' Lets the user pick the folder that holds the database file whose name is shown in lblNmBanco,
''' choosing a drive and then a directory. OK accepts the folder only if that file has non-zero
''' length there, then stores the folder in glbPathDatabase and hides the form. Cancel warns and
''' clears the file name.
''' </summary>
<VBLibrary.VB6ObjectAttribute("dorsaBex.frmPathDatabase")> _
Public Class frmPathDatabase
    Inherits PrilaLio.SUForm

    Private Sub cmdCancela_Click() Handles cmdCancela.Click

        Try

            supSMsgBox("O sistema não poderá ser executado enquanto não for informada a localização do banco de dados.", vbExclamation)
            Me.Hide()
            Me.lblNmBanco.Caption = ""

        Catch ex As Exception

            If supTrataErro(Err(), "") Then
                Stop

            End If

        End Try

    End Sub

    Private Sub cmdOK_Click() Handles cmdOK.Click

        On Error Resume Next

        ' A backslash is added only when the path lacks one, so with "base.mdb", "C:\" gives
        ' "C:\base.mdb" and "C:\dados" gives "C:\dados\base.mdb".
        If (FileLen(Me.dirDiretorio.Path & If(Strings.Right(Me.dirDiretorio.Path, 1) = "\", "", "\") & Trim(Me.lblNmBanco.Caption)) = 0) Then
            supSMsgBox("O banco de dados não foi encontrado nesta localização.", vbExclamation)
        Else
            On Error GoTo 0
            Me.Hide()
            glbPathDatabase = Me.dirDiretorio.Path

        End If

    End Sub

    Private Sub drvUnidade_Change() Handles drvUnidade.Change

        On Error Resume Next
        Me.dirDiretorio.Path = Me.drvUnidade.Drive
        If (Err().Number > 0) Then
            supSMsgBox("A unidade informada não está disponível.", vbExclamation)
            ' The failed assignment left the directory path unchanged, so its first three
            ' characters, such as "C:\", put back the previous drive.
            Me.drvUnidade.Drive = Strings.Left(Me.dirDiretorio.Path, 3)
        End If

    End Sub

    Private Sub Form_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles MyBase.KeyDown

        supForm_KeyDown(KeyCode, Shift, Me)

    End Sub

    Private Sub Form_Load() Handles MyBase.Load

        ' Centers the form on the screen.
        Me.Top = ((VisualBasic6_Support.Screen6.Height - Me.Height) / 2)
        Me.Left = ((VisualBasic6_Support.Screen6.Width - Me.Width) / 2)

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
