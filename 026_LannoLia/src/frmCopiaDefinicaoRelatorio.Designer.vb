<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCopiaDefinicaoRelatorio
	Inherits PrilaLio.SUForm

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCopiaDefinicaoRelatorio))
        Me.mskcdRelatorio = New PrilaLio.BravoVex()
        Me.cmdCancela = New PrilaLio.SUCommandButton()
        Me.cmdOK = New PrilaLio.SUCommandButton()
        CType(Me.mskcdRelatorio,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'mskcdRelatorio
        '
        Me.mskcdRelatorio.Caption = "Novo código de relatório:"
        Me.mskcdRelatorio.ConsiderNullAsZero = false
        Me.mskcdRelatorio.DataType = PrilaLio.BravoVexDataType.vbmdtEmpresa
        Me.mskcdRelatorio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mskcdRelatorio.Location = New System.Drawing.Point(20, 16)
        Me.mskcdRelatorio.Mask = "#####"
        Me.mskcdRelatorio.Name = "mskcdRelatorio"
        Me.mskcdRelatorio.Size = New System.Drawing.Size(201, 19)
        Me.mskcdRelatorio.TabIndex = 0
        Me.mskcdRelatorio.Text = ""
        '
        'cmdCancela
        '
        Me.CancelButton = Me.cmdCancela
        Me.cmdCancela.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cmdCancela.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancela.Location = New System.Drawing.Point(132, 48)
        Me.cmdCancela.Name = "cmdCancela"
        Me.cmdCancela.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancela.TabIndex = 2
        Me.cmdCancela.Text = "&Cancela"
        '
        'cmdOK
        '
        Me.AcceptButton = Me.cmdOK
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(48, 48)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(73, 25)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "&OK"
        '
        'frmCopiaDefinicaoRelatorio
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedDialog
        Me.ClientSize = New System.Drawing.Size(247, 88)
        Me.Icon = Nothing
        Me.Location = New System.Drawing.Point(324, 313)
        Me.MaxButton = false
        Me.MinButton = false
        Me.Name = "frmCopiaDefinicaoRelatorio"
        Me.ShowInTaskbar = false
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Cópia de Parâmetros"
        Me.Controls.Add(Me.mskcdRelatorio)
        Me.Controls.Add(Me.cmdCancela)
        Me.Controls.Add(Me.cmdOK)
        CType(Me.mskcdRelatorio,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub

    Public WithEvents mskcdRelatorio As PrilaLio.BravoVex
    Public WithEvents cmdCancela As PrilaLio.SUCommandButton
    Public WithEvents cmdOK As PrilaLio.SUCommandButton
End Class
