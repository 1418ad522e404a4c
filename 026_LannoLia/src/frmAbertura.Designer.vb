<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbertura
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
        Me.timUnload = New PrilaLio.SUTimer(Me.components)
        Me.lblNomeSistema = New PrilaLio.SULabel()
        Me.lblVersaoSistema = New PrilaLio.SULabel()
        Me.lblNomeCliente = New PrilaLio.SULabel()
        Me.SuspendLayout()
        '
        'timUnload
        '
        Me.timUnload.Enabled = False
        Me.timUnload.Interval = 3000
        Me.timUnload.Name = "timUnload"
        Me.timUnload.Name6 = "timUnload"
        Me.timUnload.ParentForm = Me
        '
        'lblNomeSistema
        '
        Me.lblNomeSistema.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblNomeSistema.AutoSize = False
        Me.lblNomeSistema.BackColor = System.Drawing.SystemColors.Control
        Me.lblNomeSistema.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblNomeSistema.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomeSistema.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNomeSistema.Location = New System.Drawing.Point(0, 68)
        Me.lblNomeSistema.Name = "lblNomeSistema"
        Me.lblNomeSistema.Size = New System.Drawing.Size(480, 33)
        Me.lblNomeSistema.TabIndex = 2
        Me.lblNomeSistema.Text = "<NomeSistema>"
        '
        'lblVersaoSistema
        '
        Me.lblVersaoSistema.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.lblVersaoSistema.AutoSize = True
        Me.lblVersaoSistema.BackColor = System.Drawing.SystemColors.Control
        Me.lblVersaoSistema.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblVersaoSistema.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersaoSistema.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVersaoSistema.Location = New System.Drawing.Point(364, 106)
        Me.lblVersaoSistema.Name = "lblVersaoSistema"
        Me.lblVersaoSistema.Size = New System.Drawing.Size(54, 15)
        Me.lblVersaoSistema.TabIndex = 1
        Me.lblVersaoSistema.Text = "Versão @"
        '
        'lblNomeCliente
        '
        Me.lblNomeCliente.AutoSize = True
        Me.lblNomeCliente.BackColor = System.Drawing.SystemColors.Control
        Me.lblNomeCliente.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblNomeCliente.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomeCliente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNomeCliente.Location = New System.Drawing.Point(17, 196)
        Me.lblNomeCliente.Name = "lblNomeCliente"
        Me.lblNomeCliente.Size = New System.Drawing.Size(71, 14)
        Me.lblNomeCliente.TabIndex = 0
        Me.lblNomeCliente.Text = "<NomeCliente>"
        '
        'frmAbertura
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbBSNone
        Me.ClientSize = New System.Drawing.Size(480, 290)
        Me.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(317, 193)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmAbertura"
        Me.ShowInTaskbar = False
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpScreen
        Me.Text = "Abertura"
        Me.Controls.Add(Me.lblNomeSistema)
        Me.Controls.Add(Me.lblVersaoSistema)
        Me.Controls.Add(Me.lblNomeCliente)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents timUnload As PrilaLio.SUTimer
    Public WithEvents lblNomeSistema As PrilaLio.SULabel
    Public WithEvents lblVersaoSistema As PrilaLio.SULabel
    Public WithEvents lblNomeCliente As PrilaLio.SULabel
End Class
