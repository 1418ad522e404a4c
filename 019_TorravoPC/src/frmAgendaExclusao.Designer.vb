Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmAgendaExclusao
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

    Public optTipoExclusao As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgendaExclusao))
		Me.cmdCancela = New PrilaLio.SUCommandButton()
		Me.cmdOK = New PrilaLio.SUCommandButton()
		Me.optTipoExclusao_003 = New PrilaLio.SUOptionButton()
		Me.optTipoExclusao_002 = New PrilaLio.SUOptionButton()
		Me.optTipoExclusao_001 = New PrilaLio.SUOptionButton()
		Me.optTipoExclusao_000 = New PrilaLio.SUOptionButton()
		Me.SuspendLayout()
		'
		'cmdCancela
		'
		Me.cmdCancela.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCancela.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancela.Location = New System.Drawing.Point(168, 120)
		Me.cmdCancela.Name = "cmdCancela"
		Me.cmdCancela.Size = New System.Drawing.Size(81, 21)
		Me.cmdCancela.TabIndex = 5
		Me.cmdCancela.Text = "&Cancela"
		'
		'cmdOK
		'
		Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Location = New System.Drawing.Point(24, 120)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Size = New System.Drawing.Size(81, 21)
		Me.cmdOK.TabIndex = 4
		Me.cmdOK.Text = "&OK"
		'
		'optTipoExclusao_003
		'
		Me.optTipoExclusao_003.BackColor = System.Drawing.SystemColors.Control
		Me.optTipoExclusao_003.Caption = "&Todos os compromissos da sua agenda"
		Me.optTipoExclusao_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTipoExclusao_003.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTipoExclusao_003.Location = New System.Drawing.Point(24, 88)
		Me.optTipoExclusao_003.Name = "optTipoExclusao_003"
		Me.optTipoExclusao_003.Size = New System.Drawing.Size(235, 18)
		Me.optTipoExclusao_003.TabIndex = 3
		Me.optTipoExclusao_003.TabStop = True
		'
		'optTipoExclusao_002
		'
		Me.optTipoExclusao_002.BackColor = System.Drawing.SystemColors.Control
		Me.optTipoExclusao_002.Caption = "Todos os compromissos &baixados"
		Me.optTipoExclusao_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTipoExclusao_002.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTipoExclusao_002.Location = New System.Drawing.Point(24, 64)
		Me.optTipoExclusao_002.Name = "optTipoExclusao_002"
		Me.optTipoExclusao_002.Size = New System.Drawing.Size(195, 18)
		Me.optTipoExclusao_002.TabIndex = 2
		Me.optTipoExclusao_002.TabStop = True
		'
		'optTipoExclusao_001
		'
		Me.optTipoExclusao_001.BackColor = System.Drawing.SystemColors.Control
		Me.optTipoExclusao_001.Caption = "Todos os compromissos &apresentados na tela"
		Me.optTipoExclusao_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTipoExclusao_001.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTipoExclusao_001.Location = New System.Drawing.Point(24, 40)
		Me.optTipoExclusao_001.Name = "optTipoExclusao_001"
		Me.optTipoExclusao_001.Size = New System.Drawing.Size(251, 18)
		Me.optTipoExclusao_001.TabIndex = 1
		Me.optTipoExclusao_001.TabStop = True
		'
		'optTipoExclusao_000
		'
		Me.optTipoExclusao_000.BackColor = System.Drawing.SystemColors.Control
		Me.optTipoExclusao_000.Caption = "Apenas o compromisso &selecionado"
		Me.optTipoExclusao_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTipoExclusao_000.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTipoExclusao_000.Location = New System.Drawing.Point(24, 16)
		Me.optTipoExclusao_000.Name = "optTipoExclusao_000"
		Me.optTipoExclusao_000.Size = New System.Drawing.Size(203, 18)
		Me.optTipoExclusao_000.TabIndex = 0
		Me.optTipoExclusao_000.TabStop = True
		'
		'frmAgendaExclusao
		'
		Me.ClientSize = New System.Drawing.Size(273, 161)
		Me.Location = New System.Drawing.Point(190, 144)
		Me.MaxButton = False
		Me.MinButton = False
		Me.Name = "frmAgendaExclusao"
		Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
		Me.Text = "Exclusão"
		Me.Controls.Add(Me.cmdCancela)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.optTipoExclusao_003)
		Me.Controls.Add(Me.optTipoExclusao_002)
		Me.Controls.Add(Me.optTipoExclusao_001)
		Me.Controls.Add(Me.optTipoExclusao_000)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

    Public WithEvents cmdCancela As PrilaLio.SUCommandButton
    Public WithEvents cmdOK As PrilaLio.SUCommandButton
    Public WithEvents optTipoExclusao_003 As PrilaLio.SUOptionButton
    Public WithEvents optTipoExclusao_002 As PrilaLio.SUOptionButton
    Public WithEvents optTipoExclusao_001 As PrilaLio.SUOptionButton
    Public WithEvents optTipoExclusao_000 As PrilaLio.SUOptionButton
End Class
