<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSobre
    Inherits PrilaLio.SUForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSobre))
        Me.cmdEntendi = New PrilaLio.SUCommandButton()
        Me.cmdTeste = New PrilaLio.SUCommandButton()
        Me.rtbVersoes = New PrilaLio.SURichTextBox()
        Me.lblNovidades = New PrilaLio.SULabel()
        Me.lblNumeroUsuarios = New PrilaLio.SULabel()
        Me.lblRegistroINPI = New PrilaLio.SULabel()
        Me.lblLegal = New PrilaLio.SULabel()
        Me.lblNomeSistema = New PrilaLio.SULabel()
        Me.lblNomeCliente = New PrilaLio.SULabel()
        Me.lblVersaoSistema = New PrilaLio.SULabel()
        CType(Me.rtbVersoes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdEntendi
        '
        Me.cmdEntendi.BackColor = System.Drawing.SystemColors.Control
        Me.cmdEntendi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEntendi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEntendi.Location = New System.Drawing.Point(360, 488)
        Me.cmdEntendi.Name = "cmdEntendi"
        Me.cmdEntendi.Size = New System.Drawing.Size(101, 29)
        Me.cmdEntendi.TabIndex = 8
        Me.cmdEntendi.Text = "&Entendi"
        '
        'cmdTeste
        '
        Me.cmdTeste.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTeste.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTeste.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTeste.Location = New System.Drawing.Point(360, 408)
        Me.cmdTeste.Name = "cmdTeste"
        Me.cmdTeste.Size = New System.Drawing.Size(101, 29)
        Me.cmdTeste.TabIndex = 7
        Me.cmdTeste.Text = "&Teste"
        '
        'rtbVersoes
        '
        Me.rtbVersoes.Appearance = VBLibrary.VB6AppearanceConstants.vbAppearFlat
        Me.rtbVersoes.Enabled = True
        Me.rtbVersoes.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbVersoes.Location = New System.Drawing.Point(16, 232)
        Me.rtbVersoes.Name = "rtbVersoes"
        Me.rtbVersoes.OLEDragMode = VBLibrary.VBRUN.OLEDragConstants.vbOLEDragAutomatic
        Me.rtbVersoes.OLEDropMode = VBLibrary.VBRUN.OLEDropConstants.vbOLEDropAutomatic
        Me.rtbVersoes.ReadOnly = True
        Me.rtbVersoes.ScrollBars = VBLibrary.RichTextLib.ScrollBarsConstants.rtfVertical
        Me.rtbVersoes.Size = New System.Drawing.Size(445, 169)
        Me.rtbVersoes.TabIndex = 2
        Me.rtbVersoes.TextRTF = "{\rtf1\ansi\ansicpg1252\deff0\deflang1046{\fonttbl{\f0\fnil\fcharset0 Courier New;}}" & vbCrLf &
    "\viewkind4\uc1\pard\f0\fs18 " & vbCrLf &
    "\par }" & vbCrLf
        '
        'lblNovidades
        '
        Me.lblNovidades.AutoSize = True
        Me.lblNovidades.BackColor = System.Drawing.SystemColors.Control
        Me.lblNovidades.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblNovidades.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNovidades.ForeColor = System.Drawing.Color.Black
        Me.lblNovidades.Location = New System.Drawing.Point(16, 93)
        Me.lblNovidades.Name = "lblNovidades"
        Me.lblNovidades.Size = New System.Drawing.Size(125, 14)
        Me.lblNovidades.TabIndex = 9
        Me.lblNovidades.Text = "NOVIDADES DA VERSÃO"
        '
        'lblNumeroUsuarios
        '
        Me.lblNumeroUsuarios.AutoSize = True
        Me.lblNumeroUsuarios.BackColor = System.Drawing.SystemColors.Control
        Me.lblNumeroUsuarios.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblNumeroUsuarios.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroUsuarios.ForeColor = System.Drawing.Color.Black
        Me.lblNumeroUsuarios.Location = New System.Drawing.Point(16, 176)
        Me.lblNumeroUsuarios.Name = "lblNumeroUsuarios"
        Me.lblNumeroUsuarios.Size = New System.Drawing.Size(113, 14)
        Me.lblNumeroUsuarios.TabIndex = 6
        Me.lblNumeroUsuarios.Text = "@ usuários licenciados"
        '
        'lblRegistroINPI
        '
        Me.lblRegistroINPI.AutoSize = True
        Me.lblRegistroINPI.BackColor = System.Drawing.SystemColors.Control
        Me.lblRegistroINPI.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblRegistroINPI.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRegistroINPI.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRegistroINPI.Location = New System.Drawing.Point(16, 406)
        Me.lblRegistroINPI.Name = "lblRegistroINPI"
        Me.lblRegistroINPI.Size = New System.Drawing.Size(201, 14)
        Me.lblRegistroINPI.TabIndex = 5
        Me.lblRegistroINPI.Text = "Protocolado no INPI sob o número @"
        '
        'lblLegal
        '
        Me.lblLegal.AutoSize = False
        Me.lblLegal.BackColor = System.Drawing.SystemColors.Control
        Me.lblLegal.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblLegal.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLegal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLegal.Location = New System.Drawing.Point(16, 436)
        Me.lblLegal.Name = "lblLegal"
        Me.lblLegal.Size = New System.Drawing.Size(345, 61)
        Me.lblLegal.TabIndex = 4
        Me.lblLegal.Text = "Os direitos relativos à propriedade, bem como de modificações tecnológicas e expl" &
    "oração comercial deste produto, pertencem exclusivamente a @. Os infratores estã" &
    "o sujeitos às penalidades previstas na Lei Nº 9.609, de 20/2/98."
        '
        'lblNomeSistema
        '
        Me.lblNomeSistema.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblNomeSistema.AutoSize = False
        Me.lblNomeSistema.BackColor = System.Drawing.SystemColors.Control
        Me.lblNomeSistema.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblNomeSistema.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomeSistema.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNomeSistema.Location = New System.Drawing.Point(0, 56)
        Me.lblNomeSistema.Name = "lblNomeSistema"
        Me.lblNomeSistema.Size = New System.Drawing.Size(476, 33)
        Me.lblNomeSistema.TabIndex = 3
        Me.lblNomeSistema.Text = "<NomeSistema>"
        '
        'lblNomeCliente
        '
        Me.lblNomeCliente.AutoSize = True
        Me.lblNomeCliente.BackColor = System.Drawing.SystemColors.Control
        Me.lblNomeCliente.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblNomeCliente.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomeCliente.ForeColor = System.Drawing.Color.Black
        Me.lblNomeCliente.Location = New System.Drawing.Point(16, 158)
        Me.lblNomeCliente.Name = "lblNomeCliente"
        Me.lblNomeCliente.Size = New System.Drawing.Size(71, 14)
        Me.lblNomeCliente.TabIndex = 1
        Me.lblNomeCliente.Text = "<NomeCliente>"
        '
        'lblVersaoSistema
        '
        Me.lblVersaoSistema.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.lblVersaoSistema.AutoSize = True
        Me.lblVersaoSistema.BackColor = System.Drawing.SystemColors.Control
        Me.lblVersaoSistema.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblVersaoSistema.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersaoSistema.ForeColor = System.Drawing.Color.Black
        Me.lblVersaoSistema.Location = New System.Drawing.Point(410, 93)
        Me.lblVersaoSistema.Name = "lblVersaoSistema"
        Me.lblVersaoSistema.Size = New System.Drawing.Size(50, 14)
        Me.lblVersaoSistema.TabIndex = 0
        Me.lblVersaoSistema.Text = "Versão @"
        '
        'frmSobre
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbBSNone
        Me.ClientSize = New System.Drawing.Size(476, 527)
        Me.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.HelpContextID = 991040000
        Me.Icon = Nothing
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(318, 173)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmSobre"
        Me.ShowInTaskbar = False
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpScreen
        Me.Text = "Sobre"
        Me.Controls.Add(Me.cmdEntendi)
        Me.Controls.Add(Me.cmdTeste)
        Me.Controls.Add(Me.rtbVersoes)
        Me.Controls.Add(Me.lblNovidades)
        Me.Controls.Add(Me.lblNumeroUsuarios)
        Me.Controls.Add(Me.lblRegistroINPI)
        Me.Controls.Add(Me.lblLegal)
        Me.Controls.Add(Me.lblNomeSistema)
        Me.Controls.Add(Me.lblNomeCliente)
        Me.Controls.Add(Me.lblVersaoSistema)
        CType(Me.rtbVersoes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cmdEntendi As PrilaLio.SUCommandButton
    Public WithEvents cmdTeste As PrilaLio.SUCommandButton
    Public WithEvents rtbVersoes As PrilaLio.SURichTextBox
    Public WithEvents lblNovidades As PrilaLio.SULabel
    Public WithEvents lblNumeroUsuarios As PrilaLio.SULabel
    Public WithEvents lblRegistroINPI As PrilaLio.SULabel
    Public WithEvents lblLegal As PrilaLio.SULabel
    Public WithEvents lblNomeSistema As PrilaLio.SULabel
    Public WithEvents lblNomeCliente As PrilaLio.SULabel
    Public WithEvents lblVersaoSistema As PrilaLio.SULabel
End Class
