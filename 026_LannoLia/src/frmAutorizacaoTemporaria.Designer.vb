<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmAutorizacaoTemporaria
    Inherits PrilaLio.SUForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAutorizacaoTemporaria))
        Dim SuGridLayout1 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout
        Dim SuGridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim SuGridVListItem1 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
        Dim SuGridVListItem2 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
        Dim SuGridColumn2 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim SuGridColumn3 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim SuGridColumn4 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim SuGridColumn5 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim SuButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim SuButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim SuButtonBarButton3 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim SuButtonBarButton4 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Me.imgImagens = New PrilaLio.SUImageList
        Me.imgImagens_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.tabPrincipal = New PrilaLio.SUTab
        Me.tabPrincipal_TabPage0 = New System.Windows.Forms.TabPage
        Me.lblVezes = New PrilaLio.SULabel
        Me.mskHoraFinal = New PrilaLio.BravoVex
        Me.mskDataFinal = New PrilaLio.BravoVex
        Me.mskQuantidadeVezes = New PrilaLio.BravoVex
        Me.mskDataInicial = New PrilaLio.BravoVex
        Me.mskCodigoGerado = New PrilaLio.BravoVex
        Me.mskHoraInicial = New PrilaLio.BravoVex
        Me.mskNomeAutorizador = New PrilaLio.BravoVex
        Me.tabPermissoes = New PrilaLio.SUTab
        Me.tabPermissoes_TabPage0 = New System.Windows.Forms.TabPage
        Me.tvwPermissoes = New PrilaLio.SUTreeView
        Me.tabPermissoes_TabPage1 = New System.Windows.Forms.TabPage
        Me.mskResultadoSelecao = New PrilaLio.BravoVex
        Me.tabPrincipal_TabPage1 = New System.Windows.Forms.TabPage
        Me.trgPermissoes = New PrilaLio.SUGrid
        Me.sbbButtonBar = New PrilaLio.SUButtonBar
        Me.MenuStrip1 = New PrilaLio.SUMainMenu
        Me.mnuAutorizacao = New PrilaLio.SUMenu
        Me.mnuDuplicaAutorizacao = New PrilaLio.SUMenu
        Me.mnuMostraDetalhes = New PrilaLio.SUMenu
        Me.mnuRemoveSelecaoAutorizacao = New PrilaLio.SUMenu
        Me.mnuSelecionaTodosAutorizacao = New PrilaLio.SUMenu
        Me.mnuTreeView = New PrilaLio.SUMenu
        Me.mnuRemoveSelecao = New PrilaLio.SUMenu
        Me.mnuSelecionaTodos = New PrilaLio.SUMenu
        CType(Me.imgImagens, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabPrincipal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPrincipal.SuspendLayout()
        Me.tabPrincipal_TabPage0.SuspendLayout()
        CType(Me.mskHoraFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDataFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskQuantidadeVezes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDataInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCodigoGerado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskHoraInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNomeAutorizador, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabPermissoes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPermissoes.SuspendLayout()
        Me.tabPermissoes_TabPage0.SuspendLayout()
        Me.tabPermissoes_TabPage1.SuspendLayout()
        CType(Me.mskResultadoSelecao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPrincipal_TabPage1.SuspendLayout()
        CType(Me.trgPermissoes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'imgImagens
        '
        Me.imgImagens.ImageList = Me.imgImagens_Control
        Me.imgImagens.MaskColor = System.Drawing.Color.Magenta
        Me.imgImagens.Name = "imgImagens"
        Me.imgImagens.Name6 = "imgImagens"
        Me.imgImagens.ParentForm = Me
        '
        'imgImagens_Control
        '
        Me.imgImagens_Control.ImageStream = CType(resources.GetObject("imgImagens_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgImagens_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.imgImagens_Control.Images.SetKeyName(0, "")
        Me.imgImagens_Control.Images.SetKeyName(1, "")
        Me.imgImagens_Control.Images.SetKeyName(2, "")
        Me.imgImagens_Control.Images.SetKeyName(3, "")
        Me.imgImagens_Control.Images.SetKeyName(4, "")
        Me.imgImagens_Control.Images.SetKeyName(5, "")
        Me.imgImagens_Control.Images.SetKeyName(6, "")
        Me.imgImagens_Control.Images.SetKeyName(7, "")
        Me.imgImagens_Control.Images.SetKeyName(8, "")
        Me.imgImagens_Control.Images.SetKeyName(9, "")
        Me.imgImagens_Control.Images.SetKeyName(10, "")
        Me.imgImagens_Control.Images.SetKeyName(11, "")
        '
        'tabPrincipal
        '
        Me.tabPrincipal.Controls.Add(Me.tabPrincipal_TabPage0)
        Me.tabPrincipal.Controls.Add(Me.tabPrincipal_TabPage1)
        Me.tabPrincipal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPrincipal.HelpContextID = 990260015
        Me.tabPrincipal.ItemSize = New System.Drawing.Size(62, 20)
        Me.tabPrincipal.Location = New System.Drawing.Point(4, 64)
        Me.tabPrincipal.Multiline = True
        Me.tabPrincipal.Name = "tabPrincipal"
        Me.tabPrincipal.SelectedIndex = 0
        Me.tabPrincipal.ShowToolTips = True
        Me.tabPrincipal.Size = New System.Drawing.Size(489, 310)
        Me.tabPrincipal.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabPrincipal.Tab = CType(0, Short)
        Me.tabPrincipal.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.tabPrincipal.TabIndex = 12
        Me.tabPrincipal.TabMaxWidth = 0.0!
        Me.tabPrincipal.TabStop = False
        '
        'tabPrincipal_TabPage0
        '
        Me.tabPrincipal_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.tabPrincipal_TabPage0.Controls.Add(Me.lblVezes)
        Me.tabPrincipal_TabPage0.Controls.Add(Me.mskHoraFinal)
        Me.tabPrincipal_TabPage0.Controls.Add(Me.mskDataFinal)
        Me.tabPrincipal_TabPage0.Controls.Add(Me.mskQuantidadeVezes)
        Me.tabPrincipal_TabPage0.Controls.Add(Me.mskDataInicial)
        Me.tabPrincipal_TabPage0.Controls.Add(Me.mskCodigoGerado)
        Me.tabPrincipal_TabPage0.Controls.Add(Me.mskHoraInicial)
        Me.tabPrincipal_TabPage0.Controls.Add(Me.mskNomeAutorizador)
        Me.tabPrincipal_TabPage0.Controls.Add(Me.tabPermissoes)
        Me.tabPrincipal_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPrincipal_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.tabPrincipal_TabPage0.Name = "tabPrincipal_TabPage0"
        Me.tabPrincipal_TabPage0.Size = New System.Drawing.Size(481, 282)
        Me.tabPrincipal_TabPage0.TabIndex = 0
        Me.tabPrincipal_TabPage0.Text = "Nova Permissão"
        '
        'lblVezes
        '
        Me.lblVezes.AutoSize = True
        Me.lblVezes.BackColor = System.Drawing.SystemColors.Control
        Me.lblVezes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVezes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVezes.Location = New System.Drawing.Point(437, 16)
        Me.lblVezes.Name = "lblVezes"
        Me.lblVezes.Size = New System.Drawing.Size(41, 13)
        Me.lblVezes.TabIndex = 13
        Me.lblVezes.Text = "vez(es)"
        '
        'mskHoraFinal
        '
        Me.mskHoraFinal.Caption = "Hora Final:"
        Me.mskHoraFinal.ConsiderNullAsZero = False
        Me.mskHoraFinal.DataType = PrilaLio.BravoVexDataType.SUDateTime
        Me.mskHoraFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskHoraFinal.HelpContextID = 990260015
        Me.mskHoraFinal.KeyPreview = True
        Me.mskHoraFinal.Location = New System.Drawing.Point(236, 40)
        Me.mskHoraFinal.Mask = "HH:MM"
        Me.mskHoraFinal.Name = "mskHoraFinal"
        Me.mskHoraFinal.Size = New System.Drawing.Size(105, 20)
        Me.mskHoraFinal.TabIndex = 3
        '
        'mskDataFinal
        '
        Me.mskDataFinal.Caption = "Data Final:"
        Me.mskDataFinal.ConsiderNullAsZero = False
        Me.mskDataFinal.DataType = PrilaLio.BravoVexDataType.SUDate
        Me.mskDataFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDataFinal.HelpContextID = 990260015
        Me.mskDataFinal.KeyPreview = True
        Me.mskDataFinal.Location = New System.Drawing.Point(12, 40)
        Me.mskDataFinal.Mask = "DD/MM/YYYY"
        Me.mskDataFinal.Name = "mskDataFinal"
        Me.mskDataFinal.Size = New System.Drawing.Size(141, 20)
        Me.mskDataFinal.StringCase = PrilaLio.BravoVexStringCase.SUCapWord
        Me.mskDataFinal.TabIndex = 1
        '
        'mskQuantidadeVezes
        '
        Me.mskQuantidadeVezes.Caption = "Utiliza:"
        Me.mskQuantidadeVezes.DataType = PrilaLio.BravoVexDataType.SULong
        Me.mskQuantidadeVezes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskQuantidadeVezes.HelpContextID = 990260015
        Me.mskQuantidadeVezes.KeyPreview = True
        Me.mskQuantidadeVezes.Location = New System.Drawing.Point(364, 12)
        Me.mskQuantidadeVezes.Mask = "##0"
        Me.mskQuantidadeVezes.Name = "mskQuantidadeVezes"
        Me.mskQuantidadeVezes.Size = New System.Drawing.Size(69, 20)
        Me.mskQuantidadeVezes.TabIndex = 4
        '
        'mskDataInicial
        '
        Me.mskDataInicial.Caption = "Data Inicial:"
        Me.mskDataInicial.ConsiderNullAsZero = False
        Me.mskDataInicial.DataType = PrilaLio.BravoVexDataType.SUDate
        Me.mskDataInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDataInicial.HelpContextID = 990260015
        Me.mskDataInicial.KeyPreview = True
        Me.mskDataInicial.Location = New System.Drawing.Point(8, 12)
        Me.mskDataInicial.Mask = "DD/MM/YYYY"
        Me.mskDataInicial.Name = "mskDataInicial"
        Me.mskDataInicial.Size = New System.Drawing.Size(145, 20)
        Me.mskDataInicial.TabIndex = 0
        '
        'mskCodigoGerado
        '
        Me.mskCodigoGerado.Caption = "Código da Autorização:"
        Me.mskCodigoGerado.ConsiderNullAsZero = False
        Me.mskCodigoGerado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCodigoGerado.HelpContextID = 990260015
        Me.mskCodigoGerado.KeyPreview = True
        Me.mskCodigoGerado.Location = New System.Drawing.Point(4, 261)
        Me.mskCodigoGerado.MaxLength = 10
        Me.mskCodigoGerado.Name = "mskCodigoGerado"
        Me.mskCodigoGerado.Size = New System.Drawing.Size(237, 20)
        Me.mskCodigoGerado.StringCase = PrilaLio.BravoVexStringCase.SUCapWord
        Me.mskCodigoGerado.TabIndex = 6
        '
        'mskHoraInicial
        '
        Me.mskHoraInicial.Caption = "Hora Inicial:"
        Me.mskHoraInicial.ConsiderNullAsZero = False
        Me.mskHoraInicial.DataType = PrilaLio.BravoVexDataType.SUDateTime
        Me.mskHoraInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskHoraInicial.HelpContextID = 990260015
        Me.mskHoraInicial.KeyPreview = True
        Me.mskHoraInicial.Location = New System.Drawing.Point(232, 12)
        Me.mskHoraInicial.Mask = "HH:MM"
        Me.mskHoraInicial.Name = "mskHoraInicial"
        Me.mskHoraInicial.Size = New System.Drawing.Size(109, 20)
        Me.mskHoraInicial.TabIndex = 2
        '
        'mskNomeAutorizador
        '
        Me.mskNomeAutorizador.BackColor = System.Drawing.SystemColors.Control
        Me.mskNomeAutorizador.Caption = "Autorizador:"
        Me.mskNomeAutorizador.ConsiderNullAsZero = False
        Me.mskNomeAutorizador.Enabled = False
        Me.mskNomeAutorizador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNomeAutorizador.HelpContextID = 990260015
        Me.mskNomeAutorizador.KeyPreview = True
        Me.mskNomeAutorizador.Location = New System.Drawing.Point(300, 261)
        Me.mskNomeAutorizador.Locked6 = True
        Me.mskNomeAutorizador.MaxLength = 32767
        Me.mskNomeAutorizador.Name = "mskNomeAutorizador"
        Me.mskNomeAutorizador.Size = New System.Drawing.Size(181, 20)
        Me.mskNomeAutorizador.TabIndex = 10
        Me.mskNomeAutorizador.TabStop = False
        '
        'tabPermissoes
        '
        Me.tabPermissoes.Controls.Add(Me.tabPermissoes_TabPage0)
        Me.tabPermissoes.Controls.Add(Me.tabPermissoes_TabPage1)
        Me.tabPermissoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPermissoes.HelpContextID = 990260015
        Me.tabPermissoes.ItemSize = New System.Drawing.Size(62, 20)
        Me.tabPermissoes.Location = New System.Drawing.Point(8, 68)
        Me.tabPermissoes.Multiline = True
        Me.tabPermissoes.Name = "tabPermissoes"
        Me.tabPermissoes.SelectedIndex = 0
        Me.tabPermissoes.ShowToolTips = True
        Me.tabPermissoes.Size = New System.Drawing.Size(473, 185)
        Me.tabPermissoes.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabPermissoes.Tab = CType(0, Short)
        Me.tabPermissoes.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.tabPermissoes.TabIndex = 11
        Me.tabPermissoes.TabMaxWidth = 0.0!
        Me.tabPermissoes.TabStop = False
        '
        'tabPermissoes_TabPage0
        '
        Me.tabPermissoes_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.tabPermissoes_TabPage0.Controls.Add(Me.tvwPermissoes)
        Me.tabPermissoes_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPermissoes_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.tabPermissoes_TabPage0.Name = "tabPermissoes_TabPage0"
        Me.tabPermissoes_TabPage0.Size = New System.Drawing.Size(465, 157)
        Me.tabPermissoes_TabPage0.TabIndex = 0
        Me.tabPermissoes_TabPage0.Text = "Permissões"
        '
        'tvwPermissoes
        '
        Me.tvwPermissoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvwPermissoes.HelpContextID = 990260015
        Me.tvwPermissoes.ImageIndex = 0
        Me.tvwPermissoes.ImageList = Me.imgImagens
        Me.tvwPermissoes.Indent = 10
        Me.tvwPermissoes.LabelEdit = VBLibrary.MSComctlLib.LabelEditConstants.tvwManual
        Me.tvwPermissoes.Location = New System.Drawing.Point(8, 8)
        Me.tvwPermissoes.Name = "tvwPermissoes"
        Me.tvwPermissoes.SelectedImageIndex = 0
        Me.tvwPermissoes.ShowPlusMinus = False
        Me.tvwPermissoes.ShowRootLines = False
        Me.tvwPermissoes.Size = New System.Drawing.Size(457, 149)
        Me.tvwPermissoes.TabIndex = 5
        '
        'tabPermissoes_TabPage1
        '
        Me.tabPermissoes_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.tabPermissoes_TabPage1.Controls.Add(Me.mskResultadoSelecao)
        Me.tabPermissoes_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPermissoes_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.tabPermissoes_TabPage1.Name = "tabPermissoes_TabPage1"
        Me.tabPermissoes_TabPage1.Size = New System.Drawing.Size(465, 157)
        Me.tabPermissoes_TabPage1.TabIndex = 1
        Me.tabPermissoes_TabPage1.Text = "Resumo das Permissões"
        '
        'mskResultadoSelecao
        '
        Me.mskResultadoSelecao.BackColor = System.Drawing.SystemColors.Control
        Me.mskResultadoSelecao.ConsiderNullAsZero = False
        Me.mskResultadoSelecao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskResultadoSelecao.HelpContextID = 990260015
        Me.mskResultadoSelecao.KeyPreview = True
        Me.mskResultadoSelecao.Location = New System.Drawing.Point(8, 8)
        Me.mskResultadoSelecao.Locked6 = True
        Me.mskResultadoSelecao.MaxLength = 32767
        Me.mskResultadoSelecao.MultiLine = True
        Me.mskResultadoSelecao.Name = "mskResultadoSelecao"
        Me.mskResultadoSelecao.Size = New System.Drawing.Size(457, 149)
        Me.mskResultadoSelecao.TabIndex = 7
        '
        'tabPrincipal_TabPage1
        '
        Me.tabPrincipal_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.tabPrincipal_TabPage1.Controls.Add(Me.trgPermissoes)
        Me.tabPrincipal_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPrincipal_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.tabPrincipal_TabPage1.Name = "tabPrincipal_TabPage1"
        Me.tabPrincipal_TabPage1.Size = New System.Drawing.Size(481, 282)
        Me.tabPrincipal_TabPage1.TabIndex = 1
        Me.tabPrincipal_TabPage1.Text = "Permissões Já Definidas"
        '
        'trgPermissoes
        '
        Me.trgPermissoes.AutoRedraw = True
        Me.trgPermissoes.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgPermissoes.HeaderAlign = PrilaLio.SUGridAlignment.SUCenter
        Me.trgPermissoes.HeaderBackColor = System.Drawing.Color.Empty
        Me.trgPermissoes.InactiveBackColor = System.Drawing.Color.Empty
        Me.trgPermissoes.InactiveForeColor = System.Drawing.Color.Empty
        Me.trgPermissoes.KeyPreview = True
        SuGridColumn1.Header = "X"
        SuGridColumn1.Scrollbar = PrilaLio.SUGridScrollBar.SUScrollbarNone
        SuGridVListItem1.Data = "false"
        SuGridVListItem1.Picture = Global.LannoLia.My.Resources.Resources.checkbox_0
        SuGridVListItem1.Text = ""
        SuGridVListItem2.Data = "true"
        SuGridVListItem2.Picture = Global.LannoLia.My.Resources.Resources.checkbox_1
        SuGridVListItem2.Text = ""
        SuGridColumn1.VList.Add(SuGridVListItem1)
        SuGridColumn1.VList.Add(SuGridVListItem2)
        SuGridColumn1.VListCycle = True
        SuGridColumn1.VListStyle = 80
        SuGridColumn1.VListTranslate = True
        SuGridColumn1.Width = 3
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn2.Header = "Código da Autorização"
        SuGridColumn2.Scrollbar = PrilaLio.SUGridScrollBar.SUScrollbarNone
        SuGridColumn2.VListStyle = 0
        SuGridColumn2.Width = 20
        SuGridColumn2.ZeroIsValid = False
        SuGridColumn3.Header = "Data e Hora Inicial"
        SuGridColumn3.Scrollbar = PrilaLio.SUGridScrollBar.SUScrollbarNone
        SuGridColumn3.VListStyle = 0
        SuGridColumn3.Width = 17
        SuGridColumn3.ZeroIsValid = False
        SuGridColumn4.Header = "Data e Hora Final"
        SuGridColumn4.Scrollbar = PrilaLio.SUGridScrollBar.SUScrollbarNone
        SuGridColumn4.VListStyle = 0
        SuGridColumn4.Width = 17
        SuGridColumn4.ZeroIsValid = False
        SuGridColumn5.Header = "Autorizador"
        SuGridColumn5.Scrollbar = PrilaLio.SUGridScrollBar.SUScrollbarNone
        SuGridColumn5.VListStyle = 0
        SuGridColumn5.ZeroIsValid = False
        SuGridLayout1.Columns.Add(SuGridColumn1)
        SuGridLayout1.Columns.Add(SuGridColumn2)
        SuGridLayout1.Columns.Add(SuGridColumn3)
        SuGridLayout1.Columns.Add(SuGridColumn4)
        SuGridLayout1.Columns.Add(SuGridColumn5)
        Me.trgPermissoes.Layouts.Add(SuGridLayout1)
        Me.trgPermissoes.LineInsertType = PrilaLio.SUGridLineInsertType.SUAppend
        Me.trgPermissoes.Location = New System.Drawing.Point(4, 3)
        Me.trgPermissoes.Name = "trgPermissoes"
        Me.trgPermissoes.RemoveEmptyRowOnExit = True
        Me.trgPermissoes.Size = New System.Drawing.Size(473, 276)
        Me.trgPermissoes.TabIndex = 9
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "G"
        SuButtonBarButton1.Default = True
        SuButtonBarButton1.Enabled = False
        SuButtonBarButton1.Text = "Grava"
        SuButtonBarButton2.AccessKey = "I"
        SuButtonBarButton2.CausesValidation = False
        SuButtonBarButton2.Default = True
        SuButtonBarButton2.Enabled = False
        SuButtonBarButton2.Text = "Imprime"
        SuButtonBarButton3.AccessKey = "E"
        SuButtonBarButton3.CausesValidation = False
        SuButtonBarButton3.Default = True
        SuButtonBarButton3.Enabled = False
        SuButtonBarButton3.Text = "Exclui"
        SuButtonBarButton4.AccessKey = "L"
        SuButtonBarButton4.CausesValidation = False
        SuButtonBarButton4.Default = True
        SuButtonBarButton4.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton4)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.HelpContextID = 990260015
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 24)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(497, 39)
        Me.sbbButtonBar.TabIndex = 9
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAutorizacao, Me.mnuTreeView})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(497, 24)
        Me.MenuStrip1.TabIndex = 13
        '
        'mnuAutorizacao
        '
        Me.mnuAutorizacao.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDuplicaAutorizacao, Me.mnuMostraDetalhes, Me.mnuRemoveSelecaoAutorizacao, Me.mnuSelecionaTodosAutorizacao})
        Me.mnuAutorizacao.Name = "mnuAutorizacao"
        Me.mnuAutorizacao.Size = New System.Drawing.Size(75, 20)
        Me.mnuAutorizacao.Text = "Autorizacao"
        Me.mnuAutorizacao.Visible = False
        '
        'mnuDuplicaAutorizacao
        '
        Me.mnuDuplicaAutorizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuDuplicaAutorizacao.Name = "mnuDuplicaAutorizacao"
        Me.mnuDuplicaAutorizacao.Size = New System.Drawing.Size(178, 22)
        Me.mnuDuplicaAutorizacao.Text = "D&uplica a Autorização"
        '
        'mnuMostraDetalhes
        '
        Me.mnuMostraDetalhes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuMostraDetalhes.Name = "mnuMostraDetalhes"
        Me.mnuMostraDetalhes.Size = New System.Drawing.Size(178, 22)
        Me.mnuMostraDetalhes.Text = "&Mostra Detalhes"
        '
        'mnuRemoveSelecaoAutorizacao
        '
        Me.mnuRemoveSelecaoAutorizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRemoveSelecaoAutorizacao.Name = "mnuRemoveSelecaoAutorizacao"
        Me.mnuRemoveSelecaoAutorizacao.Size = New System.Drawing.Size(178, 22)
        Me.mnuRemoveSelecaoAutorizacao.Text = "Remove &Seleção"
        '
        'mnuSelecionaTodosAutorizacao
        '
        Me.mnuSelecionaTodosAutorizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuSelecionaTodosAutorizacao.Name = "mnuSelecionaTodosAutorizacao"
        Me.mnuSelecionaTodosAutorizacao.Size = New System.Drawing.Size(178, 22)
        Me.mnuSelecionaTodosAutorizacao.Text = "&Seleciona Todos"
        '
        'mnuTreeView
        '
        Me.mnuTreeView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRemoveSelecao, Me.mnuSelecionaTodos})
        Me.mnuTreeView.Name = "mnuTreeView"
        Me.mnuTreeView.Size = New System.Drawing.Size(91, 20)
        Me.mnuTreeView.Text = "MenuTreeView"
        Me.mnuTreeView.Visible = False
        '
        'mnuRemoveSelecao
        '
        Me.mnuRemoveSelecao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRemoveSelecao.Name = "mnuRemoveSelecao"
        Me.mnuRemoveSelecao.Size = New System.Drawing.Size(156, 22)
        Me.mnuRemoveSelecao.Text = "Remove &Seleção"
        '
        'mnuSelecionaTodos
        '
        Me.mnuSelecionaTodos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuSelecionaTodos.Name = "mnuSelecionaTodos"
        Me.mnuSelecionaTodos.Size = New System.Drawing.Size(156, 22)
        Me.mnuSelecionaTodos.Text = "&Seleciona Todos"
        '
        'frmAutorizacaoTemporaria
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(497, 377)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.tabPrincipal)
        Me.HelpContextID = 990260015
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(269, 176)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaxButton = False
        Me.MinButton = False
        Me.MinimizeBox = False
        Me.Name = "frmAutorizacaoTemporaria"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Autorização Temporária"
        CType(Me.imgImagens, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabPrincipal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPrincipal.ResumeLayout(False)
        Me.tabPrincipal_TabPage0.ResumeLayout(False)
        Me.tabPrincipal_TabPage0.PerformLayout()
        CType(Me.mskHoraFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDataFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskQuantidadeVezes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDataInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCodigoGerado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskHoraInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNomeAutorizador, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabPermissoes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPermissoes.ResumeLayout(False)
        Me.tabPermissoes_TabPage0.ResumeLayout(False)
        Me.tabPermissoes_TabPage1.ResumeLayout(False)
        CType(Me.mskResultadoSelecao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPrincipal_TabPage1.ResumeLayout(False)
        CType(Me.trgPermissoes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents imgImagens As PrilaLio.SUImageList
    Public WithEvents tabPrincipal As PrilaLio.SUTab
    Public WithEvents tabPrincipal_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents lblVezes As PrilaLio.SULabel
    Public WithEvents mskHoraFinal As PrilaLio.BravoVex
    Public WithEvents mskDataFinal As PrilaLio.BravoVex
    Public WithEvents mskQuantidadeVezes As PrilaLio.BravoVex
    Public WithEvents mskDataInicial As PrilaLio.BravoVex
    Public WithEvents mskCodigoGerado As PrilaLio.BravoVex
    Public WithEvents mskHoraInicial As PrilaLio.BravoVex
    Public WithEvents mskNomeAutorizador As PrilaLio.BravoVex
    Public WithEvents tabPermissoes As PrilaLio.SUTab
    Public WithEvents tabPermissoes_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents tvwPermissoes As PrilaLio.SUTreeView
    Public WithEvents tabPermissoes_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents mskResultadoSelecao As PrilaLio.BravoVex
    Public WithEvents tabPrincipal_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents MenuStrip1 As PrilaLio.SUMainMenu
    Public WithEvents mnuAutorizacao As PrilaLio.SUMenu
    Public WithEvents mnuDuplicaAutorizacao As PrilaLio.SUMenu
    Public WithEvents mnuMostraDetalhes As PrilaLio.SUMenu
    Public WithEvents mnuRemoveSelecaoAutorizacao As PrilaLio.SUMenu
    Public WithEvents mnuSelecionaTodosAutorizacao As PrilaLio.SUMenu
    Public WithEvents mnuTreeView As PrilaLio.SUMenu
    Public WithEvents mnuRemoveSelecao As PrilaLio.SUMenu
    Public WithEvents mnuSelecionaTodos As PrilaLio.SUMenu
    Public WithEvents imgImagens_Control As System.Windows.Forms.ImageList
    Friend WithEvents trgPermissoes As PrilaLio.SUGrid
End Class
