<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDetalhesEvento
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDetalhesEvento))
        Me.imltpEvento = New PrilaLio.SUImageList()
        Me.imltpEvento_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdCancela = New PrilaLio.SUCommandButton()
        Me.mskDetalhesEvento = New PrilaLio.BravoVex()
        Me.ocxContainer1 = New PrilaLio.SUPictureBox()
        Me.imgAssistente = New PrilaLio.SUImage()
        Me.lbldsEtapa = New PrilaLio.SULabel()
        Me.Shape1 = New PrilaLio.SUShape()
        Me.lblEnderecoIP = New PrilaLio.SULabel()
        Me.Label4 = New PrilaLio.SULabel()
        Me.Label5 = New PrilaLio.SULabel()
        Me.lblNmComputador = New PrilaLio.SULabel()
        Me.lblGrupoUsuarioAutorizador = New PrilaLio.SULabel()
        Me.lblUsuarioAutorizador = New PrilaLio.SULabel()
        Me.lblSituacaoGrupoUsuario = New PrilaLio.SULabel()
        Me.lblnmGrupoUsuario = New PrilaLio.SULabel()
        Me.lblSituacaoUsuario = New PrilaLio.SULabel()
        Me.lblnmUsuario = New PrilaLio.SULabel()
        Me.lbldtEvento = New PrilaLio.SULabel()
        Me.lblDescricaoTipoEvento = New PrilaLio.SULabel()
        Me.Label13 = New PrilaLio.SULabel()
        Me.Line8 = New PrilaLio.SULine()
        Me.Line7 = New PrilaLio.SULine()
        Me.lbldsEvento = New PrilaLio.SULabel()
        Me.Label11 = New PrilaLio.SULabel()
        Me.imgEvento = New PrilaLio.SUImage()
        Me.lblDescricaoUsuarioAutorizador = New PrilaLio.SULabel()
        Me.Line6 = New PrilaLio.SULine()
        Me.Line5 = New PrilaLio.SULine()
        Me.Line4 = New PrilaLio.SULine()
        Me.Line3 = New PrilaLio.SULine()
        Me.Label1 = New PrilaLio.SULabel()
        Me.Label2 = New PrilaLio.SULabel()
        Me.Label3 = New PrilaLio.SULabel()
        Me.lblDescricaoGrupoUsuarioAutorizador = New PrilaLio.SULabel()
        Me.lblAutorizacao = New PrilaLio.SULabel()
        Me.Label6 = New PrilaLio.SULabel()
        Me.Label7 = New PrilaLio.SULabel()
        Me.Label8 = New PrilaLio.SULabel()
        Me.Label9 = New PrilaLio.SULabel()
        CType(Me.imltpEvento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDetalhesEvento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ocxContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ocxContainer1.SuspendLayout()
        CType(Me.imgAssistente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Shape1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Line8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Line7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgEvento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Line6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Line5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Line4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Line3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imltpEvento
        '
        Me.imltpEvento.ImageList = Me.imltpEvento_Control
        Me.imltpEvento.MaskColor = System.Drawing.Color.Magenta
        Me.imltpEvento.Name = "imltpEvento"
        Me.imltpEvento.Name6 = "imltpEvento"
        Me.imltpEvento.ParentForm = Me
        '
        'imltpEvento_Control
        '
        Me.imltpEvento_Control.ImageStream = CType(resources.GetObject("imltpEvento_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imltpEvento_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.imltpEvento_Control.Images.SetKeyName(0, "")
        Me.imltpEvento_Control.Images.SetKeyName(1, "")
        Me.imltpEvento_Control.Images.SetKeyName(2, "")
        Me.imltpEvento_Control.Images.SetKeyName(3, "")
        Me.imltpEvento_Control.Images.SetKeyName(4, "")
        Me.imltpEvento_Control.Images.SetKeyName(5, "")
        Me.imltpEvento_Control.Images.SetKeyName(6, "")
        Me.imltpEvento_Control.Images.SetKeyName(7, "")
        '
        'cmdCancela
        '
        Me.cmdCancela.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancela.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancela.HelpContextID = 991030000
        Me.cmdCancela.Location = New System.Drawing.Point(272, 459)
        Me.cmdCancela.Name = "cmdCancela"
        Me.cmdCancela.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancela.TabIndex = 0
        Me.cmdCancela.Text = "&Cancela"
        Me.cmdCancela.UseVisualStyleBackColor = False
        '
        'mskDetalhesEvento
        '
        Me.mskDetalhesEvento.BackColor = System.Drawing.SystemColors.Control
        Me.mskDetalhesEvento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDetalhesEvento.HelpContextID = 991030000
        Me.mskDetalhesEvento.KeyPreview = True
        Me.mskDetalhesEvento.Location = New System.Drawing.Point(4, 381)
        Me.mskDetalhesEvento.Locked6 = True
        Me.mskDetalhesEvento.MaxLength = 32767
        Me.mskDetalhesEvento.MultiLine = True
        Me.mskDetalhesEvento.Name = "mskDetalhesEvento"
        Me.mskDetalhesEvento.Required = True
        Me.mskDetalhesEvento.Size = New System.Drawing.Size(341, 73)
        Me.mskDetalhesEvento.TabIndex = 10
        Me.mskDetalhesEvento.TabStop = False
        '
        'ocxContainer1
        '
        Me.ocxContainer1.BackColor = System.Drawing.SystemColors.Window
        Me.ocxContainer1.BorderStyle = VBLibrary.VB6BorderStyleConstants.VBFixedSingle
        Me.ocxContainer1.Controls.Add(Me.imgAssistente)
        Me.ocxContainer1.Controls.Add(Me.lbldsEtapa)
        Me.ocxContainer1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxContainer1.ForeColor = System.Drawing.SystemColors.Control
        Me.ocxContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ocxContainer1.Name = "ocxContainer1"
        Me.ocxContainer1.Size = New System.Drawing.Size(349, 57)
        Me.ocxContainer1.TabIndex = 25
        '
        'imgAssistente
        '
        Me.imgAssistente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.imgAssistente.Image = CType(resources.GetObject("imgAssistente.Image"), System.Drawing.Image)
        Me.imgAssistente.Location = New System.Drawing.Point(306, 14)
        Me.imgAssistente.Name = "imgAssistente"
        Me.imgAssistente.Size = New System.Drawing.Size(26, 29)
        Me.imgAssistente.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgAssistente.TabIndex = 0
        Me.imgAssistente.TabStop = False
        '
        'lbldsEtapa
        '
        Me.lbldsEtapa.BackColor = System.Drawing.SystemColors.Window
        Me.lbldsEtapa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsEtapa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsEtapa.Location = New System.Drawing.Point(8, 8)
        Me.lbldsEtapa.Name = "lbldsEtapa"
        Me.lbldsEtapa.Size = New System.Drawing.Size(277, 39)
        Me.lbldsEtapa.TabIndex = 24
        Me.lbldsEtapa.Text = "Eventos são todas as operações realizadas pelo usuário no sistema e que se consti" & _
    "tuem na fonte básica de informações durante auditorias."
        '
        'Shape1
        '
        Me.Shape1.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.Shape1.Container = Me.ocxContainer1
        Me.Shape1.FillColor = System.Drawing.SystemColors.Control
        Me.Shape1.FillStyle = VBLibrary.VBRUN.FillStyleConstants.VBFSSolid
        Me.Shape1.Height = 735.0!
        Me.Shape1.Left = 4380.0!
        Me.Shape1.Name = "Shape1"
        Me.Shape1.Name6 = "Shape1"
        Me.Shape1.ParentForm = Me
        Me.Shape1.Shape = VBLibrary.VBRUN.ShapeConstants.VBShapeCircle
        Me.Shape1.Top = 60.0!
        Me.Shape1.Width = 795.0!
        '
        'lblEnderecoIP
        '
        Me.lblEnderecoIP.BackColor = System.Drawing.SystemColors.Control
        Me.lblEnderecoIP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEnderecoIP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEnderecoIP.Location = New System.Drawing.Point(87, 279)
        Me.lblEnderecoIP.Name = "lblEnderecoIP"
        Me.lblEnderecoIP.Size = New System.Drawing.Size(253, 13)
        Me.lblEnderecoIP.TabIndex = 29
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(15, 279)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 13)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "Endereço IP:"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(17, 260)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 13)
        Me.Label5.TabIndex = 27
        Me.Label5.Text = "Computador:"
        '
        'lblNmComputador
        '
        Me.lblNmComputador.BackColor = System.Drawing.SystemColors.Control
        Me.lblNmComputador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNmComputador.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNmComputador.Location = New System.Drawing.Point(88, 260)
        Me.lblNmComputador.Name = "lblNmComputador"
        Me.lblNmComputador.Size = New System.Drawing.Size(253, 13)
        Me.lblNmComputador.TabIndex = 26
        '
        'lblGrupoUsuarioAutorizador
        '
        Me.lblGrupoUsuarioAutorizador.BackColor = System.Drawing.SystemColors.Control
        Me.lblGrupoUsuarioAutorizador.Enabled = False
        Me.lblGrupoUsuarioAutorizador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrupoUsuarioAutorizador.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblGrupoUsuarioAutorizador.Location = New System.Drawing.Point(88, 335)
        Me.lblGrupoUsuarioAutorizador.Name = "lblGrupoUsuarioAutorizador"
        Me.lblGrupoUsuarioAutorizador.Size = New System.Drawing.Size(257, 13)
        Me.lblGrupoUsuarioAutorizador.TabIndex = 23
        Me.lblGrupoUsuarioAutorizador.Visible = False
        '
        'lblUsuarioAutorizador
        '
        Me.lblUsuarioAutorizador.BackColor = System.Drawing.SystemColors.Control
        Me.lblUsuarioAutorizador.Enabled = False
        Me.lblUsuarioAutorizador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsuarioAutorizador.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUsuarioAutorizador.Location = New System.Drawing.Point(88, 315)
        Me.lblUsuarioAutorizador.Name = "lblUsuarioAutorizador"
        Me.lblUsuarioAutorizador.Size = New System.Drawing.Size(253, 13)
        Me.lblUsuarioAutorizador.TabIndex = 22
        '
        'lblSituacaoGrupoUsuario
        '
        Me.lblSituacaoGrupoUsuario.BackColor = System.Drawing.SystemColors.Control
        Me.lblSituacaoGrupoUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSituacaoGrupoUsuario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSituacaoGrupoUsuario.Location = New System.Drawing.Point(88, 240)
        Me.lblSituacaoGrupoUsuario.Name = "lblSituacaoGrupoUsuario"
        Me.lblSituacaoGrupoUsuario.Size = New System.Drawing.Size(253, 13)
        Me.lblSituacaoGrupoUsuario.TabIndex = 21
        '
        'lblnmGrupoUsuario
        '
        Me.lblnmGrupoUsuario.BackColor = System.Drawing.SystemColors.Control
        Me.lblnmGrupoUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmGrupoUsuario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmGrupoUsuario.Location = New System.Drawing.Point(88, 220)
        Me.lblnmGrupoUsuario.Name = "lblnmGrupoUsuario"
        Me.lblnmGrupoUsuario.Size = New System.Drawing.Size(253, 13)
        Me.lblnmGrupoUsuario.TabIndex = 20
        '
        'lblSituacaoUsuario
        '
        Me.lblSituacaoUsuario.BackColor = System.Drawing.SystemColors.Control
        Me.lblSituacaoUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSituacaoUsuario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSituacaoUsuario.Location = New System.Drawing.Point(88, 200)
        Me.lblSituacaoUsuario.Name = "lblSituacaoUsuario"
        Me.lblSituacaoUsuario.Size = New System.Drawing.Size(253, 13)
        Me.lblSituacaoUsuario.TabIndex = 19
        '
        'lblnmUsuario
        '
        Me.lblnmUsuario.BackColor = System.Drawing.SystemColors.Control
        Me.lblnmUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmUsuario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmUsuario.Location = New System.Drawing.Point(88, 180)
        Me.lblnmUsuario.Name = "lblnmUsuario"
        Me.lblnmUsuario.Size = New System.Drawing.Size(253, 13)
        Me.lblnmUsuario.TabIndex = 18
        '
        'lbldtEvento
        '
        Me.lbldtEvento.BackColor = System.Drawing.SystemColors.Control
        Me.lbldtEvento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldtEvento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldtEvento.Location = New System.Drawing.Point(88, 160)
        Me.lbldtEvento.Name = "lbldtEvento"
        Me.lbldtEvento.Size = New System.Drawing.Size(253, 13)
        Me.lbldtEvento.TabIndex = 17
        '
        'lblDescricaoTipoEvento
        '
        Me.lblDescricaoTipoEvento.BackColor = System.Drawing.SystemColors.Control
        Me.lblDescricaoTipoEvento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescricaoTipoEvento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDescricaoTipoEvento.Location = New System.Drawing.Point(88, 140)
        Me.lblDescricaoTipoEvento.Name = "lblDescricaoTipoEvento"
        Me.lblDescricaoTipoEvento.Size = New System.Drawing.Size(253, 13)
        Me.lblDescricaoTipoEvento.TabIndex = 16
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(4, 68)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(41, 13)
        Me.Label13.TabIndex = 15
        Me.Label13.Text = "Evento"
        '
        'Line8
        '
        Me.Line8.BorderColor = System.Drawing.SystemColors.ControlLightLight
        Me.Line8.Container = Me
        Me.Line8.Name = "Line8"
        Me.Line8.Name6 = "Line8"
        Me.Line8.ParentForm = Me
        Me.Line8.X1 = 660.0!
        Me.Line8.X2 = 5160.0!
        Me.Line8.Y1 = 1155.0!
        Me.Line8.Y2 = 1155.0!
        '
        'Line7
        '
        Me.Line7.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.Line7.Container = Me
        Me.Line7.Name = "Line7"
        Me.Line7.Name6 = "Line7"
        Me.Line7.ParentForm = Me
        Me.Line7.X1 = 660.0!
        Me.Line7.X2 = 5160.0!
        Me.Line7.Y1 = 1140.0!
        Me.Line7.Y2 = 1140.0!
        '
        'lbldsEvento
        '
        Me.lbldsEvento.BackColor = System.Drawing.SystemColors.Control
        Me.lbldsEvento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsEvento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsEvento.Location = New System.Drawing.Point(44, 94)
        Me.lbldsEvento.Name = "lbldsEvento"
        Me.lbldsEvento.Size = New System.Drawing.Size(297, 13)
        Me.lbldsEvento.TabIndex = 14
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(16, 140)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(65, 13)
        Me.Label11.TabIndex = 13
        Me.Label11.Text = "Tipo:"
        '
        'imgEvento
        '
        Me.imgEvento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.imgEvento.Location = New System.Drawing.Point(16, 92)
        Me.imgEvento.Name = "imgEvento"
        Me.imgEvento.Size = New System.Drawing.Size(17, 17)
        Me.imgEvento.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgEvento.TabIndex = 30
        Me.imgEvento.TabStop = False
        '
        'lblDescricaoUsuarioAutorizador
        '
        Me.lblDescricaoUsuarioAutorizador.BackColor = System.Drawing.SystemColors.Control
        Me.lblDescricaoUsuarioAutorizador.Enabled = False
        Me.lblDescricaoUsuarioAutorizador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescricaoUsuarioAutorizador.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDescricaoUsuarioAutorizador.Location = New System.Drawing.Point(16, 315)
        Me.lblDescricaoUsuarioAutorizador.Name = "lblDescricaoUsuarioAutorizador"
        Me.lblDescricaoUsuarioAutorizador.Size = New System.Drawing.Size(41, 13)
        Me.lblDescricaoUsuarioAutorizador.TabIndex = 12
        Me.lblDescricaoUsuarioAutorizador.Text = "Usuário:"
        '
        'Line6
        '
        Me.Line6.BorderColor = System.Drawing.SystemColors.ControlLightLight
        Me.Line6.Container = Me
        Me.Line6.Name = "Line6"
        Me.Line6.Name6 = "Line6"
        Me.Line6.ParentForm = Me
        Me.Line6.X1 = 960.0!
        Me.Line6.X2 = 5175.0!
        Me.Line6.Y1 = 4560.0!
        Me.Line6.Y2 = 4560.0!
        '
        'Line5
        '
        Me.Line5.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.Line5.Container = Me
        Me.Line5.Name = "Line5"
        Me.Line5.Name6 = "Line5"
        Me.Line5.ParentForm = Me
        Me.Line5.X1 = 960.0!
        Me.Line5.X2 = 5175.0!
        Me.Line5.Y1 = 4545.0!
        Me.Line5.Y2 = 4545.0!
        '
        'Line4
        '
        Me.Line4.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.Line4.Container = Me
        Me.Line4.Name = "Line4"
        Me.Line4.Name6 = "Line4"
        Me.Line4.ParentForm = Me
        Me.Line4.X1 = 840.0!
        Me.Line4.X2 = 5175.0!
        Me.Line4.Y1 = 1920.0!
        Me.Line4.Y2 = 1920.0!
        '
        'Line3
        '
        Me.Line3.BorderColor = System.Drawing.SystemColors.ControlLightLight
        Me.Line3.Container = Me
        Me.Line3.Name = "Line3"
        Me.Line3.Name6 = "Line3"
        Me.Line3.ParentForm = Me
        Me.Line3.X1 = 840.0!
        Me.Line3.X2 = 5175.0!
        Me.Line3.Y1 = 1935.0!
        Me.Line3.Y2 = 1935.0!
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(4, 120)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Operação"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(18, 160)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Data e hora:"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(16, 180)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Usuário:"
        '
        'lblDescricaoGrupoUsuarioAutorizador
        '
        Me.lblDescricaoGrupoUsuarioAutorizador.BackColor = System.Drawing.SystemColors.Control
        Me.lblDescricaoGrupoUsuarioAutorizador.Enabled = False
        Me.lblDescricaoGrupoUsuarioAutorizador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescricaoGrupoUsuarioAutorizador.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDescricaoGrupoUsuarioAutorizador.Location = New System.Drawing.Point(16, 335)
        Me.lblDescricaoGrupoUsuarioAutorizador.Name = "lblDescricaoGrupoUsuarioAutorizador"
        Me.lblDescricaoGrupoUsuarioAutorizador.Size = New System.Drawing.Size(41, 13)
        Me.lblDescricaoGrupoUsuarioAutorizador.TabIndex = 6
        Me.lblDescricaoGrupoUsuarioAutorizador.Text = "Grupo:"
        Me.lblDescricaoGrupoUsuarioAutorizador.Visible = False
        '
        'lblAutorizacao
        '
        Me.lblAutorizacao.AutoSize = True
        Me.lblAutorizacao.BackColor = System.Drawing.SystemColors.Control
        Me.lblAutorizacao.Enabled = False
        Me.lblAutorizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutorizacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAutorizacao.Location = New System.Drawing.Point(4, 295)
        Me.lblAutorizacao.Name = "lblAutorizacao"
        Me.lblAutorizacao.Size = New System.Drawing.Size(63, 13)
        Me.lblAutorizacao.TabIndex = 5
        Me.lblAutorizacao.Text = "Autorização"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(4, 359)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Detalhes"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(32, 240)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(49, 13)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Situação:"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(16, 220)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 13)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Grupo:"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(32, 200)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Situação:"
        '
        'frmDetalhesEvento
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.VBFixedDialog
        Me.ClientSize = New System.Drawing.Size(349, 488)
        Me.Controls.Add(Me.cmdCancela)
        Me.Controls.Add(Me.mskDetalhesEvento)
        Me.Controls.Add(Me.ocxContainer1)
        Me.Controls.Add(Me.lblEnderecoIP)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblNmComputador)
        Me.Controls.Add(Me.lblGrupoUsuarioAutorizador)
        Me.Controls.Add(Me.lblUsuarioAutorizador)
        Me.Controls.Add(Me.lblSituacaoGrupoUsuario)
        Me.Controls.Add(Me.lblnmGrupoUsuario)
        Me.Controls.Add(Me.lblSituacaoUsuario)
        Me.Controls.Add(Me.lblnmUsuario)
        Me.Controls.Add(Me.lbldtEvento)
        Me.Controls.Add(Me.lblDescricaoTipoEvento)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.lbldsEvento)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.imgEvento)
        Me.Controls.Add(Me.lblDescricaoUsuarioAutorizador)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblDescricaoGrupoUsuarioAutorizador)
        Me.Controls.Add(Me.lblAutorizacao)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.HelpContextID = 991030000
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(322, 150)
        Me.MaxButton = False
        Me.MinButton = False
        Me.MinimizeBox = False
        Me.Name = "frmDetalhesEvento"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Detalhes do evento"
        CType(Me.imltpEvento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDetalhesEvento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ocxContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ocxContainer1.ResumeLayout(False)
        Me.ocxContainer1.PerformLayout()
        CType(Me.imgAssistente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Shape1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgEvento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents imltpEvento As PrilaLio.SUImageList
    Public WithEvents cmdCancela As PrilaLio.SUCommandButton
    Public WithEvents mskDetalhesEvento As PrilaLio.BravoVex
    Public WithEvents ocxContainer1 As PrilaLio.SUPictureBox
    Public WithEvents imgAssistente As PrilaLio.SUImage
    Public WithEvents Shape1 As PrilaLio.SUShape
    Public WithEvents lbldsEtapa As PrilaLio.SULabel
    Public WithEvents lblEnderecoIP As PrilaLio.SULabel
    Public WithEvents Label4 As PrilaLio.SULabel
    Public WithEvents Label5 As PrilaLio.SULabel
    Public WithEvents lblNmComputador As PrilaLio.SULabel
    Public WithEvents lblGrupoUsuarioAutorizador As PrilaLio.SULabel
    Public WithEvents lblUsuarioAutorizador As PrilaLio.SULabel
    Public WithEvents lblSituacaoGrupoUsuario As PrilaLio.SULabel
    Public WithEvents lblnmGrupoUsuario As PrilaLio.SULabel
    Public WithEvents lblSituacaoUsuario As PrilaLio.SULabel
    Public WithEvents lblnmUsuario As PrilaLio.SULabel
    Public WithEvents lbldtEvento As PrilaLio.SULabel
    Public WithEvents lblDescricaoTipoEvento As PrilaLio.SULabel
    Public WithEvents Label13 As PrilaLio.SULabel
    Public WithEvents Line8 As PrilaLio.SULine
    Public WithEvents Line7 As PrilaLio.SULine
    Public WithEvents lbldsEvento As PrilaLio.SULabel
    Public WithEvents Label11 As PrilaLio.SULabel
    Public WithEvents imgEvento As PrilaLio.SUImage
    Public WithEvents lblDescricaoUsuarioAutorizador As PrilaLio.SULabel
    Public WithEvents Line6 As PrilaLio.SULine
    Public WithEvents Line5 As PrilaLio.SULine
    Public WithEvents Line4 As PrilaLio.SULine
    Public WithEvents Line3 As PrilaLio.SULine
    Public WithEvents Label1 As PrilaLio.SULabel
    Public WithEvents Label2 As PrilaLio.SULabel
    Public WithEvents Label3 As PrilaLio.SULabel
    Public WithEvents lblDescricaoGrupoUsuarioAutorizador As PrilaLio.SULabel
    Public WithEvents lblAutorizacao As PrilaLio.SULabel
    Public WithEvents Label6 As PrilaLio.SULabel
    Public WithEvents Label7 As PrilaLio.SULabel
    Public WithEvents Label8 As PrilaLio.SULabel
    Public WithEvents Label9 As PrilaLio.SULabel
    Public WithEvents imltpEvento_Control As System.Windows.Forms.ImageList

End Class
