' Opens a font picker limited to existing fixed-pitch fonts as soon as the form loads, after
' shrinking the form to zero size. It stores the chosen font's name and size in glbFontName and
' glbFontSize.
Imports VBLibrary
<VBLibrary.VB6ObjectAttribute("dorsaBex.frmNomeFonte")> _
Public Class frmNomeFonte
    Inherits PrilaLio.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub

    Private Sub Form_Load() Handles MyBase.Load
        supAtribuiIcone(Me)
        Me.Height = 0
        Me.Width = 0
        zzzMostraFonte()
    End Sub

    Private Sub zzzMostraFonte()
        Dim objFontDlg As System.Windows.Forms.FontDialog
        objFontDlg = New System.Windows.Forms.FontDialog
        objFontDlg.FontMustExist = True
        objFontDlg.FixedPitchOnly = True
        ' If the dialog is cancelled, both globals keep their previous values.
        If objFontDlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            glbFontName = objFontDlg.Font.Name
            glbFontSize = objFontDlg.Font.Size
        End If

    End Sub

End Class
