<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImpressaoFormatacaoDocumento
    Inherits PrilaLio.SUForm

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImpressaoFormatacaoDocumento))
        Me.imlDocumentos = New PrilaLio.SUImageList()
        Me.fraCampoInformado = New PrilaLio.SUFrame()
        Me.mskCampoInformado = New PrilaLio.BravoVex()
        Me.cmdCancelaCampo = New PrilaLio.SUCommandButton()
        Me.cmdConfirmaCampo = New PrilaLio.SUCommandButton()
        Me.cmdProximaPergunta = New PrilaLio.SUCommandButton()
        Me.cboPerguntas = New PrilaLio.SUComboBox()
        Me.Label7 = New PrilaLio.SULabel()
        Me.panDocumentos = New PrilaLio.SUPictureBox()
        Me.tvwDocumentos = New PrilaLio.SUTreeView()
        Me.panFormatador = New PrilaLio.SUPictureBox()
        Me.picFormatadorWord = New PrilaLio.SUPictureBox()
        Me.picFormatadorLibre = New PrilaLio.SUPictureBox()
        Me.cmdConfirmaDocumento = New PrilaLio.SUCommandButton()
        Me.cmdCancelaDocumento = New PrilaLio.SUCommandButton()
        Me.Label5 = New PrilaLio.SULabel()
        Me.imlDocumentos_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.fraFormatando = New PrilaLio.SUFrame()
        Me.cmdCancelaProcesso = New PrilaLio.SUCommandButton()
        Me.Panel3D1 = New PrilaLio.SUPictureBox()
        Me.panProgresso = New PrilaLio.SUProgressBar()
        Me.lblCampo = New PrilaLio.SULabel()
        Me.Label3 = New PrilaLio.SULabel()
        Me.lblEtapa = New PrilaLio.SULabel()
        Me.Label2 = New PrilaLio.SULabel()
        Me.imgAdvertencia = New PrilaLio.SUImage()
        Me.lblEstadoProcesso = New PrilaLio.SULabel()
        Me.fraErro = New PrilaLio.SUFrame()
        Me.lstErroCampo = New PrilaLio.SUListBox()
        Me.Label9 = New PrilaLio.SULabel()
        Me.Label8 = New PrilaLio.SULabel()
        Me.lstClassificacao = New PrilaLio.SUListBox()
        Me.cmdLimpa = New PrilaLio.SUCommandButton()
        Me.cmdFecha = New PrilaLio.SUCommandButton()
        Me.cmdSetFocus = New PrilaLio.SUCommandButton()
        Me.lstChaves = New PrilaLio.SUListBox()
        Me.txtServico = New PrilaLio.SUTextBox()
        Me.fraArquivoDestino = New PrilaLio.SUFrame()
        Me.cboImpressora = New PrilaLio.SUComboBox()
        Me.mskNrCopias = New PrilaLio.BravoVex()
        Me.msknmArquivoSaida = New PrilaLio.BravoVex()
        Me.lblImpressora = New PrilaLio.SULabel()
        Me.cmdCancela = New PrilaLio.SUCommandButton()
        Me.cmdConfirma = New PrilaLio.SUCommandButton()
        Me.fraDestino = New PrilaLio.SUFrame()
        Me.chkDestinoArquivo = New PrilaLio.SUCheckBox()
        Me.chkDestinoImpressora = New PrilaLio.SUCheckBox()
        Me.chkDestinoVideo = New PrilaLio.SUCheckBox()
        Me.dlgLocalizacaoWord = New PrilaLio.SUCommonDialog()
        Me.fraDocumento = New PrilaLio.SUFrame()
        Me.lblnrGravacao = New PrilaLio.SULabel()
        Me.Label4 = New PrilaLio.SULabel()
        Me.lblNrVersao = New PrilaLio.SULabel()
        Me.lbldtAtualizacao = New PrilaLio.SULabel()
        Me.lblnmArquivoFisico = New PrilaLio.SULabel()
        Me.Label10 = New PrilaLio.SULabel()
        Me.Label6 = New PrilaLio.SULabel()
        Me.Label1 = New PrilaLio.SULabel()
        CType(Me.imlDocumentos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraCampoInformado.SuspendLayout()
        CType(Me.mskCampoInformado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panDocumentos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panDocumentos.SuspendLayout()
        CType(Me.panFormatador, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panFormatador.SuspendLayout()
        CType(Me.picFormatadorWord, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFormatadorLibre, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraFormatando.SuspendLayout()
        CType(Me.Panel3D1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3D1.SuspendLayout()
        CType(Me.imgAdvertencia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraErro.SuspendLayout()
        Me.fraArquivoDestino.SuspendLayout()
        CType(Me.mskNrCopias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknmArquivoSaida, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraDestino.SuspendLayout()
        Me.fraDocumento.SuspendLayout()
        Me.SuspendLayout()
        '
        'imlDocumentos
        '
        Me.imlDocumentos.BackColor = System.Drawing.SystemColors.Window
        Me.imlDocumentos.ImageList = Me.imlDocumentos_Control
        Me.imlDocumentos.MaskColor = System.Drawing.Color.Magenta
        Me.imlDocumentos.Name = "imlDocumentos"
        Me.imlDocumentos.Name6 = "imlDocumentos"
        Me.imlDocumentos.ParentForm = Me
        '
        'imlDocumentos_Control
        '
        Me.imlDocumentos_Control.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imlDocumentos_Control.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlDocumentos_Control.ImageStream = CType(resources.GetObject("imlDocumentos_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlDocumentos_Control.Images.SetKeyName(0, "Aberto")
        Me.imlDocumentos_Control.Images.SetKeyName(1, "Fechado")
        Me.imlDocumentos_Control.Images.SetKeyName(2, "Folha")
        '
        'fraCampoInformado
        '
        Me.fraCampoInformado.BackColor = System.Drawing.SystemColors.Control
        Me.fraCampoInformado.Enabled = False
        Me.fraCampoInformado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraCampoInformado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraCampoInformado.Location = New System.Drawing.Point(704, 192)
        Me.fraCampoInformado.Name = "fraCampoInformado"
        Me.fraCampoInformado.Size = New System.Drawing.Size(545, 217)
        Me.fraCampoInformado.TabIndex = 9
        Me.fraCampoInformado.Visible = False
        '
        'mskCampoInformado
        '
        Me.mskCampoInformado.Caption = "Conteúdo:"
        Me.mskCampoInformado.ConsiderNullAsZero = False
        Me.mskCampoInformado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCampoInformado.HelpContextID = 990180002
        Me.mskCampoInformado.Location = New System.Drawing.Point(20, 41)
        Me.mskCampoInformado.MaxLength = 10000
        Me.mskCampoInformado.MultiLine = True
        Me.mskCampoInformado.Name = "mskCampoInformado"
        Me.mskCampoInformado.Size = New System.Drawing.Size(517, 139)
        Me.mskCampoInformado.TabIndex = 10
        Me.mskCampoInformado.Text = ""
        '
        'cmdCancelaCampo
        '
        Me.cmdCancelaCampo.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancelaCampo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancelaCampo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancelaCampo.HelpContextID = 990180000
        Me.cmdCancelaCampo.Location = New System.Drawing.Point(292, 184)
        Me.cmdCancelaCampo.Name = "cmdCancelaCampo"
        Me.cmdCancelaCampo.Size = New System.Drawing.Size(81, 25)
        Me.cmdCancelaCampo.TabIndex = 14
        Me.cmdCancelaCampo.Text = "Ca&ncela"
        '
        'cmdConfirmaCampo
        '
        Me.cmdConfirmaCampo.BackColor = System.Drawing.SystemColors.Control
        Me.cmdConfirmaCampo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConfirmaCampo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdConfirmaCampo.HelpContextID = 990180000
        Me.cmdConfirmaCampo.Location = New System.Drawing.Point(208, 184)
        Me.cmdConfirmaCampo.Name = "cmdConfirmaCampo"
        Me.cmdConfirmaCampo.Size = New System.Drawing.Size(80, 25)
        Me.cmdConfirmaCampo.TabIndex = 13
        Me.cmdConfirmaCampo.Text = "&Confirma"
        '
        'cmdProximaPergunta
        '
        Me.cmdProximaPergunta.BackColor = System.Drawing.SystemColors.Control
        Me.cmdProximaPergunta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProximaPergunta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdProximaPergunta.HelpContextID = 990180000
        Me.cmdProximaPergunta.Location = New System.Drawing.Point(80, 184)
        Me.cmdProximaPergunta.Name = "cmdProximaPergunta"
        Me.cmdProximaPergunta.Size = New System.Drawing.Size(124, 25)
        Me.cmdProximaPergunta.TabIndex = 12
        Me.cmdProximaPergunta.Text = "&Próxima Pergunta"
        '
        'cboPerguntas
        '
        Me.cboPerguntas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPerguntas.HelpContextID = 990180001
        Me.cboPerguntas.Location = New System.Drawing.Point(80, 16)
        Me.cboPerguntas.Name = "cboPerguntas"
        Me.cboPerguntas.Size = New System.Drawing.Size(457, 21)
        Me.cboPerguntas.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cboPerguntas.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.Label7.AutoSize = False
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(3, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 13)
        Me.Label7.TabIndex = 35
        Me.Label7.Text = "Informação:"
        '
        'panDocumentos
        '
        Me.panDocumentos.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.panDocumentos.BackColor = System.Drawing.SystemColors.Control
        Me.panDocumentos.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.panDocumentos.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.panDocumentos.Enabled = False
        Me.panDocumentos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panDocumentos.Location = New System.Drawing.Point(744, 448)
        Me.panDocumentos.Name = "panDocumentos"
        Me.panDocumentos.Size = New System.Drawing.Size(553, 220)
        Me.panDocumentos.TabIndex = 44
        Me.panDocumentos.Visible = False
        '
        'tvwDocumentos
        '
        Me.tvwDocumentos.CheckBoxes = False
        Me.tvwDocumentos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvwDocumentos.ImageList = Me.imlDocumentos
        Me.tvwDocumentos.Indentation = 16.66667!
        Me.tvwDocumentos.LabelEdit = VBLibrary.MSComctlLib.LabelEditConstants.tvwManual
        Me.tvwDocumentos.LineStyle = VBLibrary.MSComctlLib.TreeLineStyleConstants.tvwTreeLines
        Me.tvwDocumentos.Location = New System.Drawing.Point(12, 32)
        Me.tvwDocumentos.Name = "tvwDocumentos"
        Me.tvwDocumentos.Size = New System.Drawing.Size(529, 141)
        Me.tvwDocumentos.Style = VBLibrary.MSComctlLib.TreeStyleConstants.tvwTreelinesPlusMinusPictureText
        Me.tvwDocumentos.TabIndex = 54
        '
        'panFormatador
        '
        Me.panFormatador.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.panFormatador.BackColor = System.Drawing.SystemColors.Control
        Me.panFormatador.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.panFormatador.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.panFormatador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panFormatador.Location = New System.Drawing.Point(504, 176)
        Me.panFormatador.Name = "panFormatador"
        Me.panFormatador.Size = New System.Drawing.Size(37, 37)
        Me.panFormatador.TabIndex = 47
        '
        'picFormatadorWord
        '
        Me.picFormatadorWord.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.picFormatadorWord.AutoSize = True
        Me.picFormatadorWord.BackColor = System.Drawing.SystemColors.Control
        Me.picFormatadorWord.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picFormatadorWord.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picFormatadorWord.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picFormatadorWord.Location = New System.Drawing.Point(1, 1)
        Me.picFormatadorWord.Name = "picFormatadorWord"
        Me.picFormatadorWord.Picture = CType(resources.GetObject("picFormatadorWord.Picture"), System.Drawing.Image)
        Me.picFormatadorWord.ScaleHeight = 465.0!
        Me.picFormatadorWord.ScaleMode = VBLibrary.VBRUN.ScaleModeConstants.vbUser
        Me.picFormatadorWord.ScaleWidth = 480.0!
        Me.picFormatadorWord.Size = New System.Drawing.Size(32, 31)
        Me.picFormatadorWord.TabIndex = 48
        Me.picFormatadorWord.TabStop = False
        Me.picFormatadorWord.Visible = False
        '
        'picFormatadorLibre
        '
        Me.picFormatadorLibre.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.picFormatadorLibre.AutoSize = True
        Me.picFormatadorLibre.BackColor = System.Drawing.SystemColors.Control
        Me.picFormatadorLibre.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picFormatadorLibre.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picFormatadorLibre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picFormatadorLibre.Location = New System.Drawing.Point(1, 1)
        Me.picFormatadorLibre.Name = "picFormatadorLibre"
        Me.picFormatadorLibre.Picture = CType(resources.GetObject("picFormatadorLibre.Picture"), System.Drawing.Image)
        Me.picFormatadorLibre.Size = New System.Drawing.Size(32, 32)
        Me.picFormatadorLibre.TabIndex = 53
        Me.picFormatadorLibre.TabStop = False
        Me.picFormatadorLibre.Visible = False
        '
        'cmdConfirmaDocumento
        '
        Me.cmdConfirmaDocumento.BackColor = System.Drawing.SystemColors.Control
        Me.cmdConfirmaDocumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConfirmaDocumento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdConfirmaDocumento.HelpContextID = 990150000
        Me.cmdConfirmaDocumento.Location = New System.Drawing.Point(12, 184)
        Me.cmdConfirmaDocumento.Name = "cmdConfirmaDocumento"
        Me.cmdConfirmaDocumento.Size = New System.Drawing.Size(81, 25)
        Me.cmdConfirmaDocumento.TabIndex = 44
        Me.cmdConfirmaDocumento.Text = "&Confirma"
        '
        'cmdCancelaDocumento
        '
        Me.cmdCancelaDocumento.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancelaDocumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancelaDocumento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancelaDocumento.HelpContextID = 990150000
        Me.cmdCancelaDocumento.Location = New System.Drawing.Point(97, 184)
        Me.cmdCancelaDocumento.Name = "cmdCancelaDocumento"
        Me.cmdCancelaDocumento.Size = New System.Drawing.Size(81, 25)
        Me.cmdCancelaDocumento.TabIndex = 45
        Me.cmdCancelaDocumento.Text = "Ca&ncela"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(12, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(467, 13)
        Me.Label5.TabIndex = 43
        Me.Label5.Text = "Este relatório possui personalizações. Escolha o documento com o qual será realizada a impressão."
        Me.imlDocumentos_Control.Tag = "Key1" & vbCr & "Aberto" & vbLf & "Key2" & vbCr & "Fechado" & vbLf & "Key3" & vbCr & "Folha" & vbLf
        '
        'fraFormatando
        '
        Me.fraFormatando.BackColor = System.Drawing.SystemColors.Control
        Me.fraFormatando.Enabled = False
        Me.fraFormatando.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraFormatando.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraFormatando.Location = New System.Drawing.Point(104, 476)
        Me.fraFormatando.Name = "fraFormatando"
        Me.fraFormatando.Size = New System.Drawing.Size(545, 157)
        Me.fraFormatando.TabIndex = 28
        Me.fraFormatando.Visible = False
        '
        'cmdCancelaProcesso
        '
        Me.cmdCancelaProcesso.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancelaProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancelaProcesso.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancelaProcesso.Location = New System.Drawing.Point(448, 116)
        Me.cmdCancelaProcesso.Name = "cmdCancelaProcesso"
        Me.cmdCancelaProcesso.Size = New System.Drawing.Size(81, 25)
        Me.cmdCancelaProcesso.TabIndex = 56
        Me.cmdCancelaProcesso.Text = "Cancela"
        '
        'Panel3D1
        '
        Me.Panel3D1.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Panel3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel3D1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Panel3D1.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.Panel3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel3D1.Location = New System.Drawing.Point(8, 16)
        Me.Panel3D1.Name = "Panel3D1"
        Me.Panel3D1.Size = New System.Drawing.Size(309, 133)
        Me.Panel3D1.TabIndex = 55
        '
        'panProgresso
        '
        Me.panProgresso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panProgresso.Location = New System.Drawing.Point(8, 100)
        Me.panProgresso.Name = "panProgresso"
        Me.panProgresso.Size = New System.Drawing.Size(293, 25)
        Me.panProgresso.TabIndex = 55
        '
        'lblCampo
        '
        Me.lblCampo.AutoSize = False
        Me.lblCampo.BackColor = System.Drawing.Color.LightYellow
        Me.lblCampo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCampo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCampo.Location = New System.Drawing.Point(12, 68)
        Me.lblCampo.Name = "lblCampo"
        Me.lblCampo.Size = New System.Drawing.Size(285, 13)
        Me.lblCampo.TabIndex = 33
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(12, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "Campo:"
        '
        'lblEtapa
        '
        Me.lblEtapa.AutoSize = False
        Me.lblEtapa.BackColor = System.Drawing.Color.LightYellow
        Me.lblEtapa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEtapa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEtapa.Location = New System.Drawing.Point(12, 28)
        Me.lblEtapa.Name = "lblEtapa"
        Me.lblEtapa.Size = New System.Drawing.Size(285, 13)
        Me.lblEtapa.TabIndex = 31
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(12, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 13)
        Me.Label2.TabIndex = 30
        Me.Label2.Text = "Etapa:"
        '
        'imgAdvertencia
        '
        Me.imgAdvertencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.imgAdvertencia.Location = New System.Drawing.Point(328, 20)
        Me.imgAdvertencia.Name = "imgAdvertencia"
        Me.imgAdvertencia.Picture = CType(resources.GetObject("imgAdvertencia.Picture"), System.Drawing.Image)
        Me.imgAdvertencia.Size = New System.Drawing.Size(32, 32)
        Me.imgAdvertencia.Stretch = False
        '
        'lblEstadoProcesso
        '
        Me.lblEstadoProcesso.AutoSize = False
        Me.lblEstadoProcesso.BackColor = System.Drawing.SystemColors.Control
        Me.lblEstadoProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEstadoProcesso.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEstadoProcesso.Location = New System.Drawing.Point(328, 64)
        Me.lblEstadoProcesso.Name = "lblEstadoProcesso"
        Me.lblEstadoProcesso.Size = New System.Drawing.Size(205, 41)
        Me.lblEstadoProcesso.TabIndex = 34
        Me.lblEstadoProcesso.Text = "A geração do documento formatado está em andamento."
        '
        'fraErro
        '
        Me.fraErro.BackColor = System.Drawing.SystemColors.Control
        Me.fraErro.Enabled = False
        Me.fraErro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraErro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraErro.Location = New System.Drawing.Point(676, 36)
        Me.fraErro.Name = "fraErro"
        Me.fraErro.Size = New System.Drawing.Size(545, 141)
        Me.fraErro.TabIndex = 40
        Me.fraErro.Visible = False
        '
        'lstErroCampo
        '
        Me.lstErroCampo.Enabled = False
        Me.lstErroCampo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstErroCampo.Location = New System.Drawing.Point(72, 36)
        Me.lstErroCampo.Name = "lstErroCampo"
        Me.lstErroCampo.Size = New System.Drawing.Size(465, 69)
        Me.lstErroCampo.TabIndex = 40
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(72, 116)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(219, 13)
        Me.Label9.TabIndex = 39
        Me.Label9.Text = "Pressione a tecla ESC para fechar esta janela."
        '
        'Label8
        '
        Me.Label8.AutoSize = False
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(24, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(509, 13)
        Me.Label8.TabIndex = 37
        Me.Label8.Text = "Atenção! Os seguintes erros ocorreram durante a operação de Formatação de Documentos:"
        '
        'lstClassificacao
        '
        Me.lstClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstClassificacao.Location = New System.Drawing.Point(308, 264)
        Me.lstClassificacao.Name = "lstClassificacao"
        Me.lstClassificacao.Size = New System.Drawing.Size(89, 17)
        Me.lstClassificacao.Sorted = True
        Me.lstClassificacao.TabIndex = 52
        Me.lstClassificacao.Visible = False
        '
        'cmdLimpa
        '
        Me.cmdLimpa.BackColor = System.Drawing.SystemColors.Control
        Me.cmdLimpa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLimpa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLimpa.HelpContextID = 1030
        Me.cmdLimpa.Location = New System.Drawing.Point(128, 424)
        Me.cmdLimpa.Name = "cmdLimpa"
        Me.cmdLimpa.Size = New System.Drawing.Size(81, 25)
        Me.cmdLimpa.TabIndex = 50
        Me.cmdLimpa.TabStop = False
        Me.cmdLimpa.Text = "&Limpa"
        Me.cmdLimpa.Visible = False
        '
        'cmdFecha
        '
        Me.cmdFecha.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFecha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFecha.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFecha.Location = New System.Drawing.Point(48, 424)
        Me.cmdFecha.Name = "cmdFecha"
        Me.cmdFecha.Size = New System.Drawing.Size(81, 25)
        Me.cmdFecha.TabIndex = 49
        Me.cmdFecha.Text = "&Fecha"
        Me.cmdFecha.Visible = False
        '
        'cmdSetFocus
        '
        Me.cmdSetFocus.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSetFocus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSetFocus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSetFocus.Location = New System.Drawing.Point(616, 112)
        Me.cmdSetFocus.Name = "cmdSetFocus"
        Me.cmdSetFocus.Size = New System.Drawing.Size(21, 17)
        Me.cmdSetFocus.TabIndex = 46
        Me.cmdSetFocus.TabStop = False
        Me.cmdSetFocus.Text = "&X"
        '
        'lstChaves
        '
        Me.lstChaves.BackColor = VBLibrary.VB6Support.FromOleColor6(12640511)
        Me.lstChaves.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstChaves.Location = New System.Drawing.Point(560, 92)
        Me.lstChaves.Name = "lstChaves"
        Me.lstChaves.Size = New System.Drawing.Size(73, 17)
        Me.lstChaves.TabIndex = 41
        Me.lstChaves.TabStop = False
        Me.lstChaves.Visible = False
        '
        'txtServico
        '
        Me.txtServico.BackColor = VBLibrary.VB6Support.FromOleColor6(12648384)
        Me.txtServico.Enabled = False
        Me.txtServico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtServico.Location = New System.Drawing.Point(592, 68)
        Me.txtServico.Name = "txtServico"
        Me.txtServico.Size = New System.Drawing.Size(41, 19)
        Me.txtServico.TabIndex = 27
        Me.txtServico.Visible = False
        '
        'fraArquivoDestino
        '
        Me.fraArquivoDestino.BackColor = System.Drawing.SystemColors.Control
        Me.fraArquivoDestino.Enabled = False
        Me.fraArquivoDestino.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraArquivoDestino.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraArquivoDestino.Location = New System.Drawing.Point(116, 96)
        Me.fraArquivoDestino.Name = "fraArquivoDestino"
        Me.fraArquivoDestino.Size = New System.Drawing.Size(433, 157)
        Me.fraArquivoDestino.TabIndex = 5
        Me.fraArquivoDestino.Text = "Parâmetros adicionais"
        '
        'cboImpressora
        '
        Me.cboImpressora.Enabled = False
        Me.cboImpressora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboImpressora.HelpContextID = 990190011
        Me.cboImpressora.Location = New System.Drawing.Point(72, 24)
        Me.cboImpressora.Name = "cboImpressora"
        Me.cboImpressora.Size = New System.Drawing.Size(257, 21)
        Me.cboImpressora.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cboImpressora.TabIndex = 5
        '
        'mskNrCopias
        '
        Me.mskNrCopias.Alignment = PrilaLio.BravoVexAlignment.Direita
        Me.mskNrCopias.Caption = "Cópias:"
        Me.mskNrCopias.ConsiderNullAsZero = False
        Me.mskNrCopias.DataType = PrilaLio.BravoVexDataType.Numerico
        Me.mskNrCopias.Enabled = False
        Me.mskNrCopias.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrCopias.HelpContextID = 990060010
        Me.mskNrCopias.Location = New System.Drawing.Point(28, 52)
        Me.mskNrCopias.Mask = "###"
        Me.mskNrCopias.Name = "mskNrCopias"
        Me.mskNrCopias.Size = New System.Drawing.Size(70, 19)
        Me.mskNrCopias.TabIndex = 6
        Me.mskNrCopias.Text = ""
        '
        'msknmArquivoSaida
        '
        Me.msknmArquivoSaida.Caption = "Nome:"
        Me.msknmArquivoSaida.ConsiderNullAsZero = False
        Me.msknmArquivoSaida.Enabled = False
        Me.msknmArquivoSaida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknmArquivoSaida.HelpButton = True
        Me.msknmArquivoSaida.HelpContextID = 990160002
        Me.msknmArquivoSaida.Location = New System.Drawing.Point(32, 80)
        Me.msknmArquivoSaida.Name = "msknmArquivoSaida"
        Me.msknmArquivoSaida.Size = New System.Drawing.Size(377, 19)
        Me.msknmArquivoSaida.TabIndex = 7
        Me.msknmArquivoSaida.Text = ""
        Me.msknmArquivoSaida.Version = PrilaLio.BravoVexButton.Arquivo
        '
        'lblImpressora
        '
        Me.lblImpressora.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.lblImpressora.AutoSize = False
        Me.lblImpressora.BackColor = System.Drawing.SystemColors.Control
        Me.lblImpressora.Enabled = False
        Me.lblImpressora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpressora.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpressora.Location = New System.Drawing.Point(4, 27)
        Me.lblImpressora.Name = "lblImpressora"
        Me.lblImpressora.Size = New System.Drawing.Size(61, 13)
        Me.lblImpressora.TabIndex = 51
        Me.lblImpressora.Text = "Impressora:"
        '
        'cmdCancela
        '
        Me.cmdCancela.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancela.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancela.HelpContextID = 990160000
        Me.cmdCancela.Location = New System.Drawing.Point(92, 260)
        Me.cmdCancela.Name = "cmdCancela"
        Me.cmdCancela.Size = New System.Drawing.Size(81, 25)
        Me.cmdCancela.TabIndex = 1
        Me.cmdCancela.Text = "Ca&ncela"
        '
        'cmdConfirma
        '
        Me.cmdConfirma.BackColor = System.Drawing.SystemColors.Control
        Me.cmdConfirma.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConfirma.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdConfirma.HelpContextID = 990160000
        Me.cmdConfirma.Location = New System.Drawing.Point(8, 260)
        Me.cmdConfirma.Name = "cmdConfirma"
        Me.cmdConfirma.Size = New System.Drawing.Size(80, 25)
        Me.cmdConfirma.TabIndex = 0
        Me.cmdConfirma.Text = "&Confirma"
        '
        'fraDestino
        '
        Me.fraDestino.BackColor = System.Drawing.SystemColors.Control
        Me.fraDestino.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraDestino.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraDestino.Location = New System.Drawing.Point(4, 96)
        Me.fraDestino.Name = "fraDestino"
        Me.fraDestino.Size = New System.Drawing.Size(105, 157)
        Me.fraDestino.TabIndex = 2
        Me.fraDestino.Text = "Destino"
        '
        'chkDestinoArquivo
        '
        Me.chkDestinoArquivo.BackColor = System.Drawing.SystemColors.Control
        Me.chkDestinoArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDestinoArquivo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDestinoArquivo.HelpContextID = 990160001
        Me.chkDestinoArquivo.Location = New System.Drawing.Point(12, 72)
        Me.chkDestinoArquivo.Name = "chkDestinoArquivo"
        Me.chkDestinoArquivo.Size = New System.Drawing.Size(89, 17)
        Me.chkDestinoArquivo.TabIndex = 4
        Me.chkDestinoArquivo.Text = "A&rquivo"
        '
        'chkDestinoImpressora
        '
        Me.chkDestinoImpressora.BackColor = System.Drawing.SystemColors.Control
        Me.chkDestinoImpressora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDestinoImpressora.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDestinoImpressora.HelpContextID = 990160001
        Me.chkDestinoImpressora.Location = New System.Drawing.Point(12, 48)
        Me.chkDestinoImpressora.Name = "chkDestinoImpressora"
        Me.chkDestinoImpressora.Size = New System.Drawing.Size(89, 17)
        Me.chkDestinoImpressora.TabIndex = 3
        Me.chkDestinoImpressora.Text = "&Impressora"
        '
        'chkDestinoVideo
        '
        Me.chkDestinoVideo.BackColor = System.Drawing.SystemColors.Control
        Me.chkDestinoVideo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDestinoVideo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDestinoVideo.HelpContextID = 990160001
        Me.chkDestinoVideo.Location = New System.Drawing.Point(12, 24)
        Me.chkDestinoVideo.Name = "chkDestinoVideo"
        Me.chkDestinoVideo.Size = New System.Drawing.Size(89, 17)
        Me.chkDestinoVideo.TabIndex = 2
        Me.chkDestinoVideo.Text = "&Vídeo"
        Me.chkDestinoVideo.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked
        '
        'dlgLocalizacaoWord
        '
        Me.dlgLocalizacaoWord.Name = "dlgLocalizacaoWord"
        Me.dlgLocalizacaoWord.Name6 = "dlgLocalizacaoWord"
        Me.dlgLocalizacaoWord.ParentForm = Me
        '
        'fraDocumento
        '
        Me.fraDocumento.BackColor = System.Drawing.SystemColors.Control
        Me.fraDocumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraDocumento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraDocumento.Location = New System.Drawing.Point(4, 4)
        Me.fraDocumento.Name = "fraDocumento"
        Me.fraDocumento.Size = New System.Drawing.Size(545, 85)
        Me.fraDocumento.TabIndex = 18
        Me.fraDocumento.Text = "Documento"
        '
        'lblnrGravacao
        '
        Me.lblnrGravacao.AutoSize = False
        Me.lblnrGravacao.BackColor = System.Drawing.Color.LightYellow
        Me.lblnrGravacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrGravacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrGravacao.Location = New System.Drawing.Point(140, 60)
        Me.lblnrGravacao.Name = "lblnrGravacao"
        Me.lblnrGravacao.Size = New System.Drawing.Size(105, 13)
        Me.lblnrGravacao.TabIndex = 17
        '
        'Label4
        '
        Me.Label4.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.Label4.AutoSize = False
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 60)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(125, 13)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "Número de gravação:"
        '
        'lblNrVersao
        '
        Me.lblNrVersao.AutoSize = False
        Me.lblNrVersao.BackColor = System.Drawing.Color.LightYellow
        Me.lblNrVersao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNrVersao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNrVersao.Location = New System.Drawing.Point(432, 40)
        Me.lblNrVersao.Name = "lblNrVersao"
        Me.lblNrVersao.Size = New System.Drawing.Size(105, 13)
        Me.lblNrVersao.TabIndex = 24
        '
        'lbldtAtualizacao
        '
        Me.lbldtAtualizacao.AutoSize = False
        Me.lbldtAtualizacao.BackColor = System.Drawing.Color.LightYellow
        Me.lbldtAtualizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldtAtualizacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldtAtualizacao.Location = New System.Drawing.Point(140, 40)
        Me.lbldtAtualizacao.Name = "lbldtAtualizacao"
        Me.lbldtAtualizacao.Size = New System.Drawing.Size(105, 13)
        Me.lbldtAtualizacao.TabIndex = 23
        '
        'lblnmArquivoFisico
        '
        Me.lblnmArquivoFisico.AutoSize = False
        Me.lblnmArquivoFisico.BackColor = System.Drawing.Color.LightYellow
        Me.lblnmArquivoFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmArquivoFisico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmArquivoFisico.Location = New System.Drawing.Point(140, 20)
        Me.lblnmArquivoFisico.Name = "lblnmArquivoFisico"
        Me.lblnmArquivoFisico.Size = New System.Drawing.Size(397, 13)
        Me.lblnmArquivoFisico.TabIndex = 22
        '
        'Label10
        '
        Me.Label10.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.Label10.AutoSize = False
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(376, 40)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(49, 13)
        Me.Label10.TabIndex = 21
        Me.Label10.Text = "Versão:"
        '
        'Label6
        '
        Me.Label6.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.Label6.AutoSize = False
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(8, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(125, 13)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Data de atualização:"
        '
        'Label1
        '
        Me.Label1.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.Label1.AutoSize = False
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(40, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 13)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Arquivo físico:"
        '
        'frmImpressaoFormatacaoDocumento
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedDouble
        Me.ClientSize = New System.Drawing.Size(553, 339)
        Me.ControlBox = False
        Me.Icon = Nothing
        Me.KeyPreview = True
        Me.LinkMode = 1
        Me.LinkTopic = "Controle"
        Me.Location = New System.Drawing.Point(222, 198)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmImpressaoFormatacaoDocumento"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Formatação de Documentos - Configurações"
        Me.Controls.Add(Me.fraCampoInformado)
        Me.fraCampoInformado.Controls.Add(Me.mskCampoInformado)
        Me.fraCampoInformado.Controls.Add(Me.cmdCancelaCampo)
        Me.fraCampoInformado.Controls.Add(Me.cmdConfirmaCampo)
        Me.fraCampoInformado.Controls.Add(Me.cmdProximaPergunta)
        Me.fraCampoInformado.Controls.Add(Me.cboPerguntas)
        Me.fraCampoInformado.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.panDocumentos)
        Me.panDocumentos.Controls.Add(Me.tvwDocumentos)
        Me.panDocumentos.Controls.Add(Me.panFormatador)
        Me.panFormatador.Controls.Add(Me.picFormatadorWord)
        Me.panFormatador.Controls.Add(Me.picFormatadorLibre)
        Me.panDocumentos.Controls.Add(Me.cmdConfirmaDocumento)
        Me.panDocumentos.Controls.Add(Me.cmdCancelaDocumento)
        Me.panDocumentos.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.fraFormatando)
        Me.fraFormatando.Controls.Add(Me.cmdCancelaProcesso)
        Me.fraFormatando.Controls.Add(Me.Panel3D1)
        Me.Panel3D1.Controls.Add(Me.panProgresso)
        Me.Panel3D1.Controls.Add(Me.lblCampo)
        Me.Panel3D1.Controls.Add(Me.Label3)
        Me.Panel3D1.Controls.Add(Me.lblEtapa)
        Me.Panel3D1.Controls.Add(Me.Label2)
        Me.fraFormatando.Controls.Add(Me.imgAdvertencia)
        Me.fraFormatando.Controls.Add(Me.lblEstadoProcesso)
        Me.Controls.Add(Me.fraErro)
        Me.fraErro.Controls.Add(Me.lstErroCampo)
        Me.fraErro.Controls.Add(Me.Label9)
        Me.fraErro.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lstClassificacao)
        Me.Controls.Add(Me.cmdLimpa)
        Me.Controls.Add(Me.cmdFecha)
        Me.Controls.Add(Me.cmdSetFocus)
        Me.Controls.Add(Me.lstChaves)
        Me.Controls.Add(Me.txtServico)
        Me.Controls.Add(Me.fraArquivoDestino)
        Me.fraArquivoDestino.Controls.Add(Me.cboImpressora)
        Me.fraArquivoDestino.Controls.Add(Me.mskNrCopias)
        Me.fraArquivoDestino.Controls.Add(Me.msknmArquivoSaida)
        Me.fraArquivoDestino.Controls.Add(Me.lblImpressora)
        Me.Controls.Add(Me.cmdCancela)
        Me.Controls.Add(Me.cmdConfirma)
        Me.Controls.Add(Me.fraDestino)
        Me.fraDestino.Controls.Add(Me.chkDestinoArquivo)
        Me.fraDestino.Controls.Add(Me.chkDestinoImpressora)
        Me.fraDestino.Controls.Add(Me.chkDestinoVideo)
        Me.Controls.Add(Me.fraDocumento)
        Me.fraDocumento.Controls.Add(Me.lblnrGravacao)
        Me.fraDocumento.Controls.Add(Me.Label4)
        Me.fraDocumento.Controls.Add(Me.lblNrVersao)
        Me.fraDocumento.Controls.Add(Me.lbldtAtualizacao)
        Me.fraDocumento.Controls.Add(Me.lblnmArquivoFisico)
        Me.fraDocumento.Controls.Add(Me.Label10)
        Me.fraDocumento.Controls.Add(Me.Label6)
        Me.fraDocumento.Controls.Add(Me.Label1)
        CType(Me.imlDocumentos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraCampoInformado.ResumeLayout(False)
        CType(Me.mskCampoInformado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panDocumentos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panDocumentos.ResumeLayout(False)
        CType(Me.panFormatador, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panFormatador.ResumeLayout(False)
        CType(Me.picFormatadorWord, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFormatadorLibre, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraFormatando.ResumeLayout(False)
        CType(Me.Panel3D1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3D1.ResumeLayout(False)
        CType(Me.imgAdvertencia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraErro.ResumeLayout(False)
        Me.fraArquivoDestino.ResumeLayout(False)
        CType(Me.mskNrCopias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknmArquivoSaida, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraDestino.ResumeLayout(False)
        Me.fraDocumento.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Public WithEvents imlDocumentos As PrilaLio.SUImageList
    Public WithEvents fraCampoInformado As PrilaLio.SUFrame
    Public WithEvents mskCampoInformado As PrilaLio.BravoVex
    Public WithEvents cmdCancelaCampo As PrilaLio.SUCommandButton
    Public WithEvents cmdConfirmaCampo As PrilaLio.SUCommandButton
    Public WithEvents cmdProximaPergunta As PrilaLio.SUCommandButton
    Public WithEvents cboPerguntas As PrilaLio.SUComboBox
    Public WithEvents Label7 As PrilaLio.SULabel
    Public WithEvents panDocumentos As PrilaLio.SUPictureBox
    Public WithEvents tvwDocumentos As PrilaLio.SUTreeView
    Public WithEvents panFormatador As PrilaLio.SUPictureBox
    Public WithEvents picFormatadorWord As PrilaLio.SUPictureBox
    Public WithEvents picFormatadorLibre As PrilaLio.SUPictureBox
    Public WithEvents cmdConfirmaDocumento As PrilaLio.SUCommandButton
    Public WithEvents cmdCancelaDocumento As PrilaLio.SUCommandButton
    Public WithEvents Label5 As PrilaLio.SULabel
    Public WithEvents imlDocumentos_Control As System.Windows.Forms.ImageList
    Public WithEvents fraFormatando As PrilaLio.SUFrame
    Public WithEvents cmdCancelaProcesso As PrilaLio.SUCommandButton
    Public WithEvents Panel3D1 As PrilaLio.SUPictureBox
    Public WithEvents panProgresso As PrilaLio.SUProgressBar
    Public WithEvents lblCampo As PrilaLio.SULabel
    Public WithEvents Label3 As PrilaLio.SULabel
    Public WithEvents lblEtapa As PrilaLio.SULabel
    Public WithEvents Label2 As PrilaLio.SULabel
    Public WithEvents imgAdvertencia As PrilaLio.SUImage
    Public WithEvents lblEstadoProcesso As PrilaLio.SULabel
    Public WithEvents fraErro As PrilaLio.SUFrame
    Public WithEvents lstErroCampo As PrilaLio.SUListBox
    Public WithEvents Label9 As PrilaLio.SULabel
    Public WithEvents Label8 As PrilaLio.SULabel
    Public WithEvents lstClassificacao As PrilaLio.SUListBox
    Public WithEvents cmdLimpa As PrilaLio.SUCommandButton
    Public WithEvents cmdFecha As PrilaLio.SUCommandButton
    Public WithEvents cmdSetFocus As PrilaLio.SUCommandButton
    Public WithEvents lstChaves As PrilaLio.SUListBox
    Public WithEvents txtServico As PrilaLio.SUTextBox
    Public WithEvents fraArquivoDestino As PrilaLio.SUFrame
    Public WithEvents cboImpressora As PrilaLio.SUComboBox
    Public WithEvents mskNrCopias As PrilaLio.BravoVex
    Public WithEvents msknmArquivoSaida As PrilaLio.BravoVex
    Public WithEvents lblImpressora As PrilaLio.SULabel
    Public WithEvents cmdCancela As PrilaLio.SUCommandButton
    Public WithEvents cmdConfirma As PrilaLio.SUCommandButton
    Public WithEvents fraDestino As PrilaLio.SUFrame
    Public WithEvents chkDestinoArquivo As PrilaLio.SUCheckBox
    Public WithEvents chkDestinoImpressora As PrilaLio.SUCheckBox
    Public WithEvents chkDestinoVideo As PrilaLio.SUCheckBox
    Public WithEvents dlgLocalizacaoWord As PrilaLio.SUCommonDialog
    Public WithEvents fraDocumento As PrilaLio.SUFrame
    Public WithEvents lblnrGravacao As PrilaLio.SULabel
    Public WithEvents Label4 As PrilaLio.SULabel
    Public WithEvents lblNrVersao As PrilaLio.SULabel
    Public WithEvents lbldtAtualizacao As PrilaLio.SULabel
    Public WithEvents lblnmArquivoFisico As PrilaLio.SULabel
    Public WithEvents Label10 As PrilaLio.SULabel
    Public WithEvents Label6 As PrilaLio.SULabel
    Public WithEvents Label1 As PrilaLio.SULabel
End Class
