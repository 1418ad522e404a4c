<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConexoes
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConexoes))
        Dim sbbButtonBar_B01 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim sbbButtonBar_B02 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim sbbButtonBar_B03 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim sbbButtonBar_B04 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim sbbButtonBar_B05 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Me.imlImagens = New PrilaLio.SUImageList
        Me.chkApenasEsteSistema = New PrilaLio.SUCheckBox
        Me.chkApenasBloqueantes = New PrilaLio.SUCheckBox
        Me.frmDetalhes = New PrilaLio.SUFrame
        Me.picDetalhesProcesso = New PrilaLio.SUPictureBox
        Me.Label8 = New PrilaLio.SULabel
        Me.lblUsuarioSistema = New PrilaLio.SULabel
        Me.Label9 = New PrilaLio.SULabel
        Me.lblDatabase = New PrilaLio.SULabel
        Me.lblHost = New PrilaLio.SULabel
        Me.Label7 = New PrilaLio.SULabel
        Me.lblUltimaExecucao = New PrilaLio.SULabel
        Me.Label5 = New PrilaLio.SULabel
        Me.lblEstado = New PrilaLio.SULabel
        Me.Label4 = New PrilaLio.SULabel
        Me.lblAcesso = New PrilaLio.SULabel
        Me.lblUsuario = New PrilaLio.SULabel
        Me.Label3 = New PrilaLio.SULabel
        Me.Label2 = New PrilaLio.SULabel
        Me.tvwProcessos = New PrilaLio.SUTreeView
        Me.sbbButtonBar = New PrilaLio.SUButtonBar
        Me.txtLog = New PrilaLio.SUTextBox
        Me.Label1 = New PrilaLio.SULabel
        Me.imlImagens_Control = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.imlImagens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmDetalhes.SuspendLayout()
        CType(Me.picDetalhesProcesso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picDetalhesProcesso.SuspendLayout()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'imlImagens
        '
        Me.imlImagens.BackColor = System.Drawing.SystemColors.Window
        Me.imlImagens.ImageList = Me.imlImagens_Control
        Me.imlImagens.MaskColor = System.Drawing.Color.Magenta
        Me.imlImagens.Name = "imlImagens"
        Me.imlImagens.Name6 = "imlImagens"
        Me.imlImagens.ParentForm = Me
        '
        'imlImagens_Control
        '
        Me.imlImagens_Control.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imlImagens_Control.ImageSize = New System.Drawing.Size(16, 17)
        Me.imlImagens_Control.ImageStream = CType(resources.GetObject("imlImagens_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'chkApenasEsteSistema
        '
        Me.chkApenasEsteSistema.BackColor = System.Drawing.SystemColors.Control
        Me.chkApenasEsteSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkApenasEsteSistema.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkApenasEsteSistema.HelpContextID = 990260018
        Me.chkApenasEsteSistema.Location = New System.Drawing.Point(16, 48)
        Me.chkApenasEsteSistema.Name = "chkApenasEsteSistema"
        Me.chkApenasEsteSistema.Size = New System.Drawing.Size(307, 17)
        Me.chkApenasEsteSistema.TabIndex = 17
        Me.chkApenasEsteSistema.Text = "&Apenas conexões para o banco do próprio sistema"
        Me.chkApenasEsteSistema.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked
        '
        'chkApenasBloqueantes
        '
        Me.chkApenasBloqueantes.BackColor = System.Drawing.SystemColors.Control
        Me.chkApenasBloqueantes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkApenasBloqueantes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkApenasBloqueantes.HelpContextID = 990260018
        Me.chkApenasBloqueantes.Location = New System.Drawing.Point(16, 72)
        Me.chkApenasBloqueantes.Name = "chkApenasBloqueantes"
        Me.chkApenasBloqueantes.Size = New System.Drawing.Size(387, 17)
        Me.chkApenasBloqueantes.TabIndex = 16
        Me.chkApenasBloqueantes.Text = "Apenas conexões que estão &bloqueando outras conexões"
        Me.chkApenasBloqueantes.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked
        '
        'frmDetalhes
        '
        Me.frmDetalhes.BackColor = System.Drawing.SystemColors.Control
        Me.frmDetalhes.Controls.Add(Me.picDetalhesProcesso)
        Me.frmDetalhes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frmDetalhes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmDetalhes.Location = New System.Drawing.Point(374, 94)
        Me.frmDetalhes.Name = "frmDetalhes"
        Me.frmDetalhes.Size = New System.Drawing.Size(273, 299)
        Me.frmDetalhes.TabIndex = 21
        Me.frmDetalhes.Text = "Detalhes do processo"
        '
        'picDetalhesProcesso
        '
        Me.picDetalhesProcesso.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.picDetalhesProcesso.BackColor = System.Drawing.SystemColors.Control
        Me.picDetalhesProcesso.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picDetalhesProcesso.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picDetalhesProcesso.Controls.Add(Me.Label8)
        Me.picDetalhesProcesso.Controls.Add(Me.lblUsuarioSistema)
        Me.picDetalhesProcesso.Controls.Add(Me.Label9)
        Me.picDetalhesProcesso.Controls.Add(Me.lblDatabase)
        Me.picDetalhesProcesso.Controls.Add(Me.lblHost)
        Me.picDetalhesProcesso.Controls.Add(Me.Label7)
        Me.picDetalhesProcesso.Controls.Add(Me.lblUltimaExecucao)
        Me.picDetalhesProcesso.Controls.Add(Me.Label5)
        Me.picDetalhesProcesso.Controls.Add(Me.lblEstado)
        Me.picDetalhesProcesso.Controls.Add(Me.Label4)
        Me.picDetalhesProcesso.Controls.Add(Me.lblAcesso)
        Me.picDetalhesProcesso.Controls.Add(Me.lblUsuario)
        Me.picDetalhesProcesso.Controls.Add(Me.Label3)
        Me.picDetalhesProcesso.Controls.Add(Me.Label2)
        Me.picDetalhesProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picDetalhesProcesso.Location = New System.Drawing.Point(11, 16)
        Me.picDetalhesProcesso.Name = "picDetalhesProcesso"
        Me.picDetalhesProcesso.Size = New System.Drawing.Size(251, 275)
        Me.picDetalhesProcesso.TabIndex = 21
        Me.picDetalhesProcesso.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(2, 40)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(92, 13)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "Usuário do sistema:"
        '
        'lblUsuarioSistema
        '
        Me.lblUsuarioSistema.AutoSize = False
        Me.lblUsuarioSistema.BackColor = System.Drawing.SystemColors.Control
        Me.lblUsuarioSistema.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.lblUsuarioSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsuarioSistema.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUsuarioSistema.Location = New System.Drawing.Point(2, 56)
        Me.lblUsuarioSistema.Name = "lblUsuarioSistema"
        Me.lblUsuarioSistema.Size = New System.Drawing.Size(246, 18)
        Me.lblUsuarioSistema.TabIndex = 19
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(2, 118)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 13)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "Database:"
        '
        'lblDatabase
        '
        Me.lblDatabase.AutoSize = False
        Me.lblDatabase.BackColor = System.Drawing.SystemColors.Control
        Me.lblDatabase.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.lblDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDatabase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDatabase.Location = New System.Drawing.Point(2, 134)
        Me.lblDatabase.Name = "lblDatabase"
        Me.lblDatabase.Size = New System.Drawing.Size(246, 18)
        Me.lblDatabase.TabIndex = 14
        '
        'lblHost
        '
        Me.lblHost.AutoSize = False
        Me.lblHost.BackColor = System.Drawing.SystemColors.Control
        Me.lblHost.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.lblHost.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHost.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHost.Location = New System.Drawing.Point(2, 174)
        Me.lblHost.Name = "lblHost"
        Me.lblHost.Size = New System.Drawing.Size(246, 18)
        Me.lblHost.TabIndex = 13
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(2, 158)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(25, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Host:"
        '
        'lblUltimaExecucao
        '
        Me.lblUltimaExecucao.AutoSize = False
        Me.lblUltimaExecucao.BackColor = System.Drawing.SystemColors.Control
        Me.lblUltimaExecucao.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.lblUltimaExecucao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUltimaExecucao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUltimaExecucao.Location = New System.Drawing.Point(2, 254)
        Me.lblUltimaExecucao.Name = "lblUltimaExecucao"
        Me.lblUltimaExecucao.Size = New System.Drawing.Size(246, 18)
        Me.lblUltimaExecucao.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(2, 238)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Última execução:"
        '
        'lblEstado
        '
        Me.lblEstado.AutoSize = False
        Me.lblEstado.BackColor = System.Drawing.SystemColors.Control
        Me.lblEstado.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.lblEstado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEstado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEstado.Location = New System.Drawing.Point(2, 214)
        Me.lblEstado.Name = "lblEstado"
        Me.lblEstado.Size = New System.Drawing.Size(246, 18)
        Me.lblEstado.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(2, 198)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(36, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Estado:"
        '
        'lblAcesso
        '
        Me.lblAcesso.AutoSize = False
        Me.lblAcesso.BackColor = System.Drawing.SystemColors.Control
        Me.lblAcesso.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.lblAcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAcesso.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAcesso.Location = New System.Drawing.Point(2, 94)
        Me.lblAcesso.Name = "lblAcesso"
        Me.lblAcesso.Size = New System.Drawing.Size(246, 18)
        Me.lblAcesso.TabIndex = 7
        '
        'lblUsuario
        '
        Me.lblUsuario.AutoSize = False
        Me.lblUsuario.BackColor = System.Drawing.SystemColors.Control
        Me.lblUsuario.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.lblUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsuario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUsuario.Location = New System.Drawing.Point(2, 18)
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.Size = New System.Drawing.Size(246, 18)
        Me.lblUsuario.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(2, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Acesso:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(2, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(134, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Usuário do banco de dados:"
        '
        'tvwProcessos
        '
        Me.tvwProcessos.CheckBoxes = False
        Me.tvwProcessos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvwProcessos.HelpContextID = 990260018
        Me.tvwProcessos.ImageList = Me.imlImagens
        Me.tvwProcessos.Indentation = 13.34089!
        Me.tvwProcessos.LabelEdit = VBLibrary.MSComctlLib.LabelEditConstants.tvwManual
        Me.tvwProcessos.LineStyle = VBLibrary.MSComctlLib.TreeLineStyleConstants.tvwRootLines
        Me.tvwProcessos.Location = New System.Drawing.Point(13, 100)
        Me.tvwProcessos.Name = "tvwProcessos"
        Me.tvwProcessos.Size = New System.Drawing.Size(350, 293)
        Me.tvwProcessos.Style = VBLibrary.MSComctlLib.TreeStyleConstants.tvwTreelinesPlusMinusPictureText
        Me.tvwProcessos.TabIndex = 2
        '
        'sbbButtonBar
        '
        Me.CancelButton = Me.sbbButtonBar
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B01)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B02)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B03)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B04)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B05)
        Me.sbbButtonBar.CausesValidation = False
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.HelpContextID = 990260018
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(657, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'sbbButtonBar_B01
        '
        sbbButtonBar_B01.AccessKey = "C"
        sbbButtonBar_B01.CausesValidation = True
        sbbButtonBar_B01.[Default] = True
        sbbButtonBar_B01.Enabled = True
        sbbButtonBar_B01.Name = "sbbButtonBar_B01"
        sbbButtonBar_B01.SeparatorAfter = False
        sbbButtonBar_B01.Tag = ""
        sbbButtonBar_B01.Text = "Consulta"
        sbbButtonBar_B01.Visible = True
        '
        'sbbButtonBar_B02
        '
        sbbButtonBar_B02.AccessKey = "S"
        sbbButtonBar_B02.CausesValidation = False
        sbbButtonBar_B02.[Default] = False
        sbbButtonBar_B02.Enabled = True
        sbbButtonBar_B02.Name = "sbbButtonBar_B02"
        sbbButtonBar_B02.Picture = CType(resources.GetObject("sbbButtonBar_B02.Picture"), System.Drawing.Image)
        sbbButtonBar_B02.SeparatorAfter = False
        sbbButtonBar_B02.Tag = ""
        sbbButtonBar_B02.Text = "Executa Script"
        sbbButtonBar_B02.Visible = True
        '
        'sbbButtonBar_B03
        '
        sbbButtonBar_B03.AccessKey = "G"
        sbbButtonBar_B03.CausesValidation = False
        sbbButtonBar_B03.[Default] = False
        sbbButtonBar_B03.Enabled = True
        sbbButtonBar_B03.Name = "sbbButtonBar_B03"
        sbbButtonBar_B03.Picture = CType(resources.GetObject("sbbButtonBar_B03.Picture"), System.Drawing.Image)
        sbbButtonBar_B03.SeparatorAfter = False
        sbbButtonBar_B03.Tag = ""
        sbbButtonBar_B03.Text = "Gera Script"
        sbbButtonBar_B03.Visible = True
        '
        'sbbButtonBar_B04
        '
        sbbButtonBar_B04.AccessKey = "O"
        sbbButtonBar_B04.CausesValidation = False
        sbbButtonBar_B04.[Default] = False
        sbbButtonBar_B04.Enabled = False
        sbbButtonBar_B04.Name = "sbbButtonBar_B04"
        sbbButtonBar_B04.Picture = CType(resources.GetObject("sbbButtonBar_B04.Picture"), System.Drawing.Image)
        sbbButtonBar_B04.SeparatorAfter = False
        sbbButtonBar_B04.Tag = ""
        sbbButtonBar_B04.Text = "Desconecta"
        sbbButtonBar_B04.Visible = True
        '
        'sbbButtonBar_B05
        '
        sbbButtonBar_B05.AccessKey = "L"
        sbbButtonBar_B05.CausesValidation = False
        sbbButtonBar_B05.[Default] = True
        sbbButtonBar_B05.Enabled = True
        sbbButtonBar_B05.Name = "sbbButtonBar_B05"
        sbbButtonBar_B05.SeparatorAfter = False
        sbbButtonBar_B05.Tag = ""
        sbbButtonBar_B05.Text = "Limpa"
        sbbButtonBar_B05.Visible = True
        '
        'txtLog
        '
        Me.txtLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLog.Location = New System.Drawing.Point(4, 40)
        Me.txtLog.Multiline = True
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ReadOnly = True
        Me.txtLog.Size = New System.Drawing.Size(645, 377)
        Me.txtLog.TabIndex = 18
        Me.txtLog.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = False
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(14, 402)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(642, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Observação: as conexões provenientes do próprio programa não serão exibidas, nem " & _
            "usuários que não sejam do próprio sistema"
        '
        'frmConexoes
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(657, 424)
        Me.Controls.Add(Me.chkApenasEsteSistema)
        Me.Controls.Add(Me.chkApenasBloqueantes)
        Me.Controls.Add(Me.frmDetalhes)
        Me.Controls.Add(Me.tvwProcessos)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.txtLog)
        Me.Controls.Add(Me.Label1)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        Me.HelpContextID = 990260018
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(177, 149)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmConexoes"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Conexões ao Servidor de Dados"
        CType(Me.imlImagens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmDetalhes.ResumeLayout(False)
        CType(Me.picDetalhesProcesso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picDetalhesProcesso.ResumeLayout(False)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents imlImagens As PrilaLio.SUImageList
    Public WithEvents chkApenasEsteSistema As PrilaLio.SUCheckBox
    Public WithEvents chkApenasBloqueantes As PrilaLio.SUCheckBox
    Public WithEvents frmDetalhes As PrilaLio.SUFrame
    Public WithEvents picDetalhesProcesso As PrilaLio.SUPictureBox
    Public WithEvents Label8 As PrilaLio.SULabel
    Public WithEvents lblUsuarioSistema As PrilaLio.SULabel
    Public WithEvents Label9 As PrilaLio.SULabel
    Public WithEvents lblDatabase As PrilaLio.SULabel
    Public WithEvents lblHost As PrilaLio.SULabel
    Public WithEvents Label7 As PrilaLio.SULabel
    Public WithEvents lblUltimaExecucao As PrilaLio.SULabel
    Public WithEvents Label5 As PrilaLio.SULabel
    Public WithEvents lblEstado As PrilaLio.SULabel
    Public WithEvents Label4 As PrilaLio.SULabel
    Public WithEvents lblAcesso As PrilaLio.SULabel
    Public WithEvents lblUsuario As PrilaLio.SULabel
    Public WithEvents Label3 As PrilaLio.SULabel
    Public WithEvents Label2 As PrilaLio.SULabel
    Public WithEvents tvwProcessos As PrilaLio.SUTreeView
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents txtLog As PrilaLio.SUTextBox
    Public WithEvents Label1 As PrilaLio.SULabel
    Public WithEvents imlImagens_Control As System.Windows.Forms.ImageList
End Class
