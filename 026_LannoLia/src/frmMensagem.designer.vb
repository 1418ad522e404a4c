<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMensagem
    Inherits PrilaLio.SUForm

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMensagem))
        Me.cmdBotao_003 = New PrilaLio.SUCommandButton()
        Me.cmdBotao_002 = New PrilaLio.SUCommandButton()
        Me.cmdBotao_001 = New PrilaLio.SUCommandButton()
        Me.lblMedida = New PrilaLio.SULabel()
        Me.lblMensagem = New PrilaLio.SULabel()
        Me.SuspendLayout()
        '
        'cmdBotao_003
        '
        Me.cmdBotao_003.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBotao_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBotao_003.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBotao_003.Location = New System.Drawing.Point(208, 112)
        Me.cmdBotao_003.Name = "cmdBotao_003"
        Me.cmdBotao_003.Size = New System.Drawing.Size(85, 23)
        Me.cmdBotao_003.TabIndex = 3
        Me.cmdBotao_003.Visible = False
        '
        'cmdBotao_002
        '
        Me.cmdBotao_002.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBotao_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBotao_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBotao_002.Location = New System.Drawing.Point(112, 112)
        Me.cmdBotao_002.Name = "cmdBotao_002"
        Me.cmdBotao_002.Size = New System.Drawing.Size(85, 23)
        Me.cmdBotao_002.TabIndex = 1
        Me.cmdBotao_002.Visible = False
        '
        'cmdBotao_001
        '
        Me.cmdBotao_001.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBotao_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBotao_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBotao_001.Location = New System.Drawing.Point(20, 112)
        Me.cmdBotao_001.Name = "cmdBotao_001"
        Me.cmdBotao_001.Size = New System.Drawing.Size(85, 23)
        Me.cmdBotao_001.TabIndex = 0
        Me.cmdBotao_001.Visible = False
        '
        'lblMedida
        '
        Me.lblMedida.AutoSize = False
        Me.lblMedida.BackColor = System.Drawing.SystemColors.Control
        Me.lblMedida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMedida.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMedida.Location = New System.Drawing.Point(12, 8)
        Me.lblMedida.Name = "lblMedida"
        Me.lblMedida.Size = New System.Drawing.Size(9, 17)
        Me.lblMedida.TabIndex = 4
        Me.lblMedida.Visible = False
        '
        'lblMensagem
        '
        Me.lblMensagem.AutoSize = True
        Me.lblMensagem.BackColor = System.Drawing.SystemColors.Control
        Me.lblMensagem.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblMensagem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensagem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMensagem.Location = New System.Drawing.Point(92, 32)
        Me.lblMensagem.Name = "lblMensagem"
        Me.lblMensagem.Size = New System.Drawing.Size(3, 13)
        Me.lblMensagem.TabIndex = 2
        Me.lblMensagem.Visible = False
        '
        'frmMensagem
        '
        Me.AutoRedraw = True
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbBSDialog
        Me.ClientSize = New System.Drawing.Size(301, 152)
        Me.Icon = Nothing
        Me.Location = New System.Drawing.Point(323, 292)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmMensagem"
        Me.ShowInTaskbar = False
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Visible = False
        Me.Controls.Add(Me.cmdBotao_003)
        Me.Controls.Add(Me.cmdBotao_002)
        Me.Controls.Add(Me.cmdBotao_001)
        Me.Controls.Add(Me.lblMedida)
        Me.Controls.Add(Me.lblMensagem)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents cmdBotao_003 As PrilaLio.SUCommandButton
    Public WithEvents cmdBotao_002 As PrilaLio.SUCommandButton
    Public WithEvents cmdBotao_001 As PrilaLio.SUCommandButton
    Public WithEvents lblMedida As PrilaLio.SULabel
    Public WithEvents lblMensagem As PrilaLio.SULabel
End Class
