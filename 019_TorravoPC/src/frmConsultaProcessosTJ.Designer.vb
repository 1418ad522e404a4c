Imports VBLibrary
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultaProcessosTJ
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
        Dim SuButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuGridLayout1 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem1 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridColumn2 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem2 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaProcessosTJ))
        Dim SuGridColumn3 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn4 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridLayout2 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn7 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem4 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem5 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridColumn8 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn9 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridLayout3 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn12 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem7 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridColumn13 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn14 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn15 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn16 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridLayout4 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn10 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn11 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn5 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.fraLista = New PrilaLio.SUFrameNoBorder()
        Me.trgProcessos = New PrilaLio.SUGrid()
        Me.mskDtReferencia = New PrilaLio.BravoVex()
        Me.mskUnidadeOrigemProcesso = New PrilaLio.BravoVex()
        Me.mskEF = New PrilaLio.BravoVex()
        Me.mskSegmento = New PrilaLio.BravoVex()
        Me.cmdIncluir = New PrilaLio.SUCommandButton()
        Me.mskAno = New PrilaLio.BravoVex()
        Me.mskNumeroVerificador = New PrilaLio.BravoVex()
        Me.picTabs = New PrilaLio.SUTab()
        Me.picTabs_TabPage0 = New System.Windows.Forms.TabPage()
        Me.picGravaSeq = New PrilaLio.SUPictureBox()
        Me.trgDadosGerais = New PrilaLio.SUGrid()
        Me.picTabs_TabPage1 = New System.Windows.Forms.TabPage()
        Me.picConsultaSeq = New PrilaLio.SUPictureBox()
        Me.trgDocumentos = New PrilaLio.SUGrid()
        Me.tabArgumentos = New PrilaLio.SUSSTab()
        Me.tabArgumengtos_Digitacao = New System.Windows.Forms.TabPage()
        Me.tabArgumengtos_Faixa = New System.Windows.Forms.TabPage()
        Me.SuLabel1 = New PrilaLio.SULabel()
        Me.SuLabel2 = New PrilaLio.SULabel()
        Me.lblTipoFim = New PrilaLio.SULabel()
        Me.lblAreafim = New PrilaLio.SULabel()
        Me.Label1_001 = New PrilaLio.SULabel()
        Me.Label1_002 = New PrilaLio.SULabel()
        Me.lblAreaIni = New PrilaLio.SULabel()
        Me.lblTipoIni = New PrilaLio.SULabel()
        Me.mskcdProcessoFinal = New PrilaLio.BravoVex()
        Me.mskCdProcessoIni = New PrilaLio.BravoVex()
        Me.tabArgumengtos_Relacao = New System.Windows.Forms.TabPage()
        Me.trgRelacao = New PrilaLio.SUGrid()
        Me.imgListDadosGerais = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraLista.SuspendLayout()
        CType(Me.trgProcessos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDtReferencia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskUnidadeOrigemProcesso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskEF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskSegmento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskAno, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNumeroVerificador, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picTabs.SuspendLayout()
        Me.picTabs_TabPage0.SuspendLayout()
        CType(Me.picGravaSeq, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picGravaSeq.SuspendLayout()
        CType(Me.trgDadosGerais, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picTabs_TabPage1.SuspendLayout()
        CType(Me.picConsultaSeq, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picConsultaSeq.SuspendLayout()
        CType(Me.trgDocumentos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabArgumentos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabArgumentos.SuspendLayout()
        Me.tabArgumengtos_Digitacao.SuspendLayout()
        Me.tabArgumengtos_Faixa.SuspendLayout()
        CType(Me.mskcdProcessoFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdProcessoIni, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabArgumengtos_Relacao.SuspendLayout()
        CType(Me.trgRelacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "L"
        SuButtonBarButton1.CausesValidation = False
        SuButtonBarButton1.Default = True
        SuButtonBarButton1.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(1034, 39)
        Me.sbbButtonBar.TabIndex = 14
        '
        'fraLista
        '
        Me.fraLista.BackColor = System.Drawing.SystemColors.Control
        Me.fraLista.Controls.Add(Me.trgProcessos)
        Me.fraLista.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraLista.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraLista.Location = New System.Drawing.Point(2, 267)
        Me.fraLista.Name = "fraLista"
        Me.fraLista.Size = New System.Drawing.Size(387, 290)
        Me.fraLista.TabIndex = 11
        Me.fraLista.Text = "Frame3"
        '
        'trgProcessos
        '
        Me.trgProcessos.AutoRedraw = True
        Me.trgProcessos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trgProcessos.Editable = True
        Me.trgProcessos.FillStyle = VBRUN.FillStyleConstants.vbFSSolid
        Me.trgProcessos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgProcessos.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgProcessos.KeyPreview = True
        SuGridColumn1.Header = "Remover"
        SuGridColumn1.Mask = "&&&&&"
        SuGridColumn1.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridVListItem1.Data = ""
        SuGridVListItem1.Picture = Global.Torravo.PC.My.Resources.Resources.SuButtonBarButton3_Picture
        SuGridVListItem1.Text = ""
        SuGridColumn1.VList.Add(SuGridVListItem1)
        SuGridColumn1.VListDefault = 1
        SuGridColumn1.VListStyle = 16
        SuGridColumn1.VListTranslate = True
        SuGridColumn1.Width = 10
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn2.Header = "Visualizar"
        SuGridColumn2.Mask = "&&&&&"
        SuGridColumn2.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridVListItem2.Data = " "
        SuGridVListItem2.Picture = CType(resources.GetObject("SuGridVListItem2.Picture"), System.Drawing.Image)
        SuGridVListItem2.Text = ""
        SuGridColumn2.VList.Add(SuGridVListItem2)
        SuGridColumn2.VListDefault = 1
        SuGridColumn2.VListStyle = 16
        SuGridColumn2.VListTranslate = True
        SuGridColumn2.Width = 10
        SuGridColumn2.ZeroIsValid = False
        SuGridColumn3.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn3.Header = "Distribuição"
        SuGridColumn3.Length = 0
        SuGridColumn3.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn3.VListStyle = 0
        SuGridColumn3.Width = 24
        SuGridColumn3.ZeroIsValid = False
        SuGridColumn4.Alignment = PrilaLio.SUGridAlignment.Center
        SuGridColumn4.Header = "Referência"
        SuGridColumn4.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn4.VListStyle = 0
        SuGridColumn4.Width = 10
        SuGridColumn4.ZeroIsValid = False
        SuGridLayout1.Columns.Add(SuGridColumn1)
        SuGridLayout1.Columns.Add(SuGridColumn2)
        SuGridLayout1.Columns.Add(SuGridColumn3)
        SuGridLayout1.Columns.Add(SuGridColumn4)
        Me.trgProcessos.Layouts.Add(SuGridLayout1)
        Me.trgProcessos.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgProcessos.Location = New System.Drawing.Point(0, 0)
        Me.trgProcessos.Name = "trgProcessos"
        Me.trgProcessos.Size = New System.Drawing.Size(387, 290)
        Me.trgProcessos.TabIndex = 12
        '
        'mskDtReferencia
        '
        Me.mskDtReferencia.Caption = "Data de referência:"
        Me.mskDtReferencia.ConsiderNullAsZero = False
        Me.mskDtReferencia.DataType = PrilaLio.BravoVexDataType.[Date]
        Me.mskDtReferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtReferencia.KeyPreview = True
        Me.mskDtReferencia.Location = New System.Drawing.Point(8, 136)
        Me.mskDtReferencia.Mask = "DD/MM/YYYY"
        Me.mskDtReferencia.Name = "mskDtReferencia"
        Me.mskDtReferencia.Size = New System.Drawing.Size(181, 20)
        Me.mskDtReferencia.TabIndex = 10
        '
        'mskUnidadeOrigemProcesso
        '
        Me.mskUnidadeOrigemProcesso.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskUnidadeOrigemProcesso.Caption = "Unidade:"
        Me.mskUnidadeOrigemProcesso.ConsiderNullAsZero = False
        Me.mskUnidadeOrigemProcesso.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskUnidadeOrigemProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeOrigemProcesso.KeyPreview = True
        Me.mskUnidadeOrigemProcesso.Location = New System.Drawing.Point(56, 112)
        Me.mskUnidadeOrigemProcesso.Mask = "0000"
        Me.mskUnidadeOrigemProcesso.Name = "mskUnidadeOrigemProcesso"
        Me.mskUnidadeOrigemProcesso.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskUnidadeOrigemProcesso.Size = New System.Drawing.Size(87, 20)
        Me.mskUnidadeOrigemProcesso.TabIndex = 9
        '
        'mskEF
        '
        Me.mskEF.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskEF.Caption = "Tgalnovio:"
        Me.mskEF.ConsiderNullAsZero = False
        Me.mskEF.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskEF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskEF.KeyPreview = True
        Me.mskEF.Location = New System.Drawing.Point(56, 88)
        Me.mskEF.Mask = "00"
        Me.mskEF.Name = "mskEF"
        Me.mskEF.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskEF.Size = New System.Drawing.Size(75, 20)
        Me.mskEF.TabIndex = 8
        '
        'mskSegmento
        '
        Me.mskSegmento.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskSegmento.Caption = "Segmento:"
        Me.mskSegmento.ConsiderNullAsZero = False
        Me.mskSegmento.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskSegmento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskSegmento.KeyPreview = True
        Me.mskSegmento.Location = New System.Drawing.Point(48, 64)
        Me.mskSegmento.Mask = "0"
        Me.mskSegmento.Name = "mskSegmento"
        Me.mskSegmento.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskSegmento.Size = New System.Drawing.Size(73, 20)
        Me.mskSegmento.TabIndex = 7
        '
        'cmdIncluir
        '
        Me.cmdIncluir.BackColor = System.Drawing.SystemColors.Control
        Me.cmdIncluir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdIncluir.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdIncluir.Location = New System.Drawing.Point(2, 241)
        Me.cmdIncluir.Name = "cmdIncluir"
        Me.cmdIncluir.Size = New System.Drawing.Size(387, 20)
        Me.cmdIncluir.TabIndex = 11
        Me.cmdIncluir.Text = "Incluir"
        Me.cmdIncluir.UseVisualStyleBackColor = False
        '
        'mskAno
        '
        Me.mskAno.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskAno.Caption = "Ano:"
        Me.mskAno.ConsiderNullAsZero = False
        Me.mskAno.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskAno.KeyPreview = True
        Me.mskAno.Location = New System.Drawing.Point(76, 40)
        Me.mskAno.Mask = "0000"
        Me.mskAno.Name = "mskAno"
        Me.mskAno.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskAno.Size = New System.Drawing.Size(67, 20)
        Me.mskAno.TabIndex = 6
        '
        'mskNumeroVerificador
        '
        Me.mskNumeroVerificador.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskNumeroVerificador.Caption = "Número e Dígito:"
        Me.mskNumeroVerificador.ConsiderNullAsZero = False
        Me.mskNumeroVerificador.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskNumeroVerificador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNumeroVerificador.KeyPreview = True
        Me.mskNumeroVerificador.Location = New System.Drawing.Point(16, 15)
        Me.mskNumeroVerificador.Mask = "000000000"
        Me.mskNumeroVerificador.Name = "mskNumeroVerificador"
        Me.mskNumeroVerificador.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskNumeroVerificador.Size = New System.Drawing.Size(163, 20)
        Me.mskNumeroVerificador.TabIndex = 5
        '
        'picTabs
        '
        Me.picTabs.Controls.Add(Me.picTabs_TabPage0)
        Me.picTabs.Controls.Add(Me.picTabs_TabPage1)
        Me.picTabs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picTabs.ItemSize = New System.Drawing.Size(62, 20)
        Me.picTabs.Location = New System.Drawing.Point(397, 45)
        Me.picTabs.Multiline = True
        Me.picTabs.Name = "picTabs"
        Me.picTabs.SelectedIndex = 0
        Me.picTabs.ShowToolTips = True
        Me.picTabs.Size = New System.Drawing.Size(633, 514)
        Me.picTabs.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.picTabs.Tab = 0
        Me.picTabs.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.picTabs.TabIndex = 13
        Me.picTabs.TabMaxWidth = 0.0!
        '
        'picTabs_TabPage0
        '
        Me.picTabs_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.picTabs_TabPage0.Controls.Add(Me.picGravaSeq)
        Me.picTabs_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picTabs_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.picTabs_TabPage0.Name = "picTabs_TabPage0"
        Me.picTabs_TabPage0.Size = New System.Drawing.Size(625, 486)
        Me.picTabs_TabPage0.TabIndex = 0
        Me.picTabs_TabPage0.Text = "Dados Gerais"
        '
        'picGravaSeq
        '
        Me.picGravaSeq.AutoRedraw = True
        Me.picGravaSeq.BackColor = System.Drawing.SystemColors.Control
        Me.picGravaSeq.BorderStyle = VB6BorderStyleConstants.vbFixedSingle
        Me.picGravaSeq.Controls.Add(Me.trgDadosGerais)
        Me.picGravaSeq.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picGravaSeq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picGravaSeq.ForeColor = System.Drawing.SystemColors.Control
        Me.picGravaSeq.Location = New System.Drawing.Point(0, 0)
        Me.picGravaSeq.Name = "picGravaSeq"
        Me.picGravaSeq.Size = New System.Drawing.Size(625, 486)
        Me.picGravaSeq.TabIndex = 14
        '
        'trgDadosGerais
        '
        Me.trgDadosGerais.AutoRedraw = True
        Me.trgDadosGerais.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trgDadosGerais.FillStyle = VBRUN.FillStyleConstants.vbFSSolid
        Me.trgDadosGerais.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgDadosGerais.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgDadosGerais.KeyPreview = True
        SuGridColumn7.Header = "Visualizar"
        SuGridColumn7.Mask = "&&&&&"
        SuGridColumn7.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridVListItem4.Data = "0"
        SuGridVListItem4.Text = ""
        SuGridVListItem5.Data = "1"
        SuGridVListItem5.Picture = Global.Torravo.PC.My.Resources.Resources.SuButtonBarButton12_Picture
        SuGridVListItem5.Text = "Clique para consultar os documentos"
        SuGridColumn7.VList.Add(SuGridVListItem4)
        SuGridColumn7.VList.Add(SuGridVListItem5)
        SuGridColumn7.VListDefault = 1
        SuGridColumn7.VListStyle = 16
        SuGridColumn7.VListTranslate = True
        SuGridColumn7.Width = 10
        SuGridColumn7.ZeroIsValid = False
        SuGridColumn8.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn8.Header = "Termo"
        SuGridColumn8.Length = 0
        SuGridColumn8.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn8.VListStyle = 0
        SuGridColumn8.Width = 20
        SuGridColumn8.ZeroIsValid = False
        SuGridColumn9.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn9.Header = "Conteúdo"
        SuGridColumn9.Length = 10
        SuGridColumn9.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn9.ToolTipType = PrilaLio.SUGridToolTipType.Column
        SuGridColumn9.VListStyle = 0
        SuGridColumn9.Width = 60
        SuGridColumn9.ZeroIsValid = False
        SuGridLayout2.Columns.Add(SuGridColumn7)
        SuGridLayout2.Columns.Add(SuGridColumn8)
        SuGridLayout2.Columns.Add(SuGridColumn9)
        Me.trgDadosGerais.Layouts.Add(SuGridLayout2)
        Me.trgDadosGerais.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgDadosGerais.Location = New System.Drawing.Point(0, 0)
        Me.trgDadosGerais.Name = "trgDadosGerais"
        Me.trgDadosGerais.RemoveEmptyRowOnExit = True
        Me.trgDadosGerais.Size = New System.Drawing.Size(621, 482)
        Me.trgDadosGerais.TabIndex = 14
        Me.trgDadosGerais.ToolTipAutoPopDelay = 30000
        '
        'picTabs_TabPage1
        '
        Me.picTabs_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.picTabs_TabPage1.Controls.Add(Me.picConsultaSeq)
        Me.picTabs_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picTabs_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.picTabs_TabPage1.Name = "picTabs_TabPage1"
        Me.picTabs_TabPage1.Size = New System.Drawing.Size(625, 486)
        Me.picTabs_TabPage1.TabIndex = 1
        Me.picTabs_TabPage1.Text = "Documentos"
        '
        'picConsultaSeq
        '
        Me.picConsultaSeq.AutoRedraw = True
        Me.picConsultaSeq.BackColor = System.Drawing.SystemColors.Control
        Me.picConsultaSeq.BorderStyle = VB6BorderStyleConstants.vbFixedSingle
        Me.picConsultaSeq.Controls.Add(Me.trgDocumentos)
        Me.picConsultaSeq.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picConsultaSeq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsultaSeq.ForeColor = System.Drawing.SystemColors.Control
        Me.picConsultaSeq.Location = New System.Drawing.Point(0, 0)
        Me.picConsultaSeq.Name = "picConsultaSeq"
        Me.picConsultaSeq.Size = New System.Drawing.Size(625, 486)
        Me.picConsultaSeq.TabIndex = 17
        '
        'trgDocumentos
        '
        Me.trgDocumentos.AutoRedraw = True
        Me.trgDocumentos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trgDocumentos.Editable = True
        Me.trgDocumentos.FillStyle = VBRUN.FillStyleConstants.vbFSSolid
        Me.trgDocumentos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgDocumentos.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgDocumentos.KeyPreview = True
        SuGridColumn12.Header = "Visualizar"
        SuGridColumn12.Mask = "&&&&&"
        SuGridColumn12.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridVListItem7.Data = " "
        SuGridVListItem7.Picture = CType(resources.GetObject("SuGridVListItem5.Picture"), System.Drawing.Image)
        SuGridVListItem7.Text = ""
        SuGridColumn12.VList.Add(SuGridVListItem7)
        SuGridColumn12.VListDefault = 1
        SuGridColumn12.VListStyle = 16
        SuGridColumn12.VListTranslate = True
        SuGridColumn12.Width = 10
        SuGridColumn12.ZeroIsValid = False
        SuGridColumn13.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn13.Header = "Data"
        SuGridColumn13.Length = 0
        SuGridColumn13.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn13.VListStyle = 0
        SuGridColumn13.Width = 10
        SuGridColumn13.ZeroIsValid = False
        SuGridColumn14.Alignment = PrilaLio.SUGridAlignment.Center
        SuGridColumn14.Header = "Número"
        SuGridColumn14.Length = 0
        SuGridColumn14.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn14.VListStyle = 0
        SuGridColumn14.Width = 10
        SuGridColumn14.ZeroIsValid = False
        SuGridColumn15.Alignment = PrilaLio.SUGridAlignment.Center
        SuGridColumn15.Header = "Página"
        SuGridColumn15.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn15.VListStyle = 0
        SuGridColumn15.Width = 7
        SuGridColumn15.ZeroIsValid = False
        SuGridColumn16.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn16.Header = "Descrição"
        SuGridColumn16.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn16.VListStyle = 0
        SuGridColumn16.Width = 10
        SuGridColumn16.ZeroIsValid = False
        SuGridLayout3.Columns.Add(SuGridColumn12)
        SuGridLayout3.Columns.Add(SuGridColumn13)
        SuGridLayout3.Columns.Add(SuGridColumn14)
        SuGridLayout3.Columns.Add(SuGridColumn15)
        SuGridLayout3.Columns.Add(SuGridColumn16)
        Me.trgDocumentos.Layouts.Add(SuGridLayout3)
        Me.trgDocumentos.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgDocumentos.Location = New System.Drawing.Point(0, 0)
        Me.trgDocumentos.Name = "trgDocumentos"
        Me.trgDocumentos.Size = New System.Drawing.Size(621, 482)
        Me.trgDocumentos.TabIndex = 13
        '
        'tabArgumentos
        '
        Me.tabArgumentos.Controls.Add(Me.tabArgumengtos_Digitacao)
        Me.tabArgumentos.Controls.Add(Me.tabArgumengtos_Faixa)
        Me.tabArgumentos.Controls.Add(Me.tabArgumengtos_Relacao)
        Me.tabArgumentos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabArgumentos.ItemSize = New System.Drawing.Size(62, 20)
        Me.tabArgumentos.Location = New System.Drawing.Point(2, 45)
        Me.tabArgumentos.Multiline = True
        Me.tabArgumentos.Name = "tabArgumentos"
        Me.tabArgumentos.SelectedIndex = 0
        Me.tabArgumentos.ShowToolTips = True
        Me.tabArgumentos.Size = New System.Drawing.Size(387, 194)
        Me.tabArgumentos.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabArgumentos.Tab = 0
        Me.tabArgumentos.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.tabArgumentos.TabIndex = 4
        Me.tabArgumentos.TabMaxWidth = 0.0!
        '
        'tabArgumengtos_Digitacao
        '
        Me.tabArgumengtos_Digitacao.BackColor = System.Drawing.SystemColors.Control
        Me.tabArgumengtos_Digitacao.Controls.Add(Me.mskDtReferencia)
        Me.tabArgumengtos_Digitacao.Controls.Add(Me.mskNumeroVerificador)
        Me.tabArgumengtos_Digitacao.Controls.Add(Me.mskUnidadeOrigemProcesso)
        Me.tabArgumengtos_Digitacao.Controls.Add(Me.mskAno)
        Me.tabArgumengtos_Digitacao.Controls.Add(Me.mskEF)
        Me.tabArgumengtos_Digitacao.Controls.Add(Me.mskSegmento)
        Me.tabArgumengtos_Digitacao.Location = New System.Drawing.Point(4, 24)
        Me.tabArgumengtos_Digitacao.Name = "tabArgumengtos_Digitacao"
        Me.tabArgumengtos_Digitacao.Size = New System.Drawing.Size(379, 166)
        Me.tabArgumengtos_Digitacao.TabIndex = 2
        Me.tabArgumengtos_Digitacao.Text = "Digitação"
        '
        'tabArgumengtos_Faixa
        '
        Me.tabArgumengtos_Faixa.BackColor = System.Drawing.SystemColors.Control
        Me.tabArgumengtos_Faixa.Controls.Add(Me.SuLabel1)
        Me.tabArgumengtos_Faixa.Controls.Add(Me.SuLabel2)
        Me.tabArgumengtos_Faixa.Controls.Add(Me.lblTipoFim)
        Me.tabArgumengtos_Faixa.Controls.Add(Me.lblAreafim)
        Me.tabArgumengtos_Faixa.Controls.Add(Me.Label1_001)
        Me.tabArgumengtos_Faixa.Controls.Add(Me.Label1_002)
        Me.tabArgumengtos_Faixa.Controls.Add(Me.lblAreaIni)
        Me.tabArgumengtos_Faixa.Controls.Add(Me.lblTipoIni)
        Me.tabArgumengtos_Faixa.Controls.Add(Me.mskcdProcessoFinal)
        Me.tabArgumengtos_Faixa.Controls.Add(Me.mskCdProcessoIni)
        Me.tabArgumengtos_Faixa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabArgumengtos_Faixa.Location = New System.Drawing.Point(4, 24)
        Me.tabArgumengtos_Faixa.Name = "tabArgumengtos_Faixa"
        Me.tabArgumengtos_Faixa.Size = New System.Drawing.Size(379, 166)
        Me.tabArgumengtos_Faixa.TabIndex = 0
        Me.tabArgumengtos_Faixa.Text = "Faixa de Processos"
        '
        'SuLabel1
        '
        Me.SuLabel1.AutoSize = True
        Me.SuLabel1.BackColor = System.Drawing.SystemColors.Control
        Me.SuLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SuLabel1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SuLabel1.Location = New System.Drawing.Point(63, 112)
        Me.SuLabel1.Name = "SuLabel1"
        Me.SuLabel1.Size = New System.Drawing.Size(32, 13)
        Me.SuLabel1.TabIndex = 13
        Me.SuLabel1.Text = "Área:"
        Me.SuLabel1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SuLabel2
        '
        Me.SuLabel2.AutoSize = True
        Me.SuLabel2.BackColor = System.Drawing.SystemColors.Control
        Me.SuLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SuLabel2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SuLabel2.Location = New System.Drawing.Point(64, 136)
        Me.SuLabel2.Name = "SuLabel2"
        Me.SuLabel2.Size = New System.Drawing.Size(31, 13)
        Me.SuLabel2.TabIndex = 14
        Me.SuLabel2.Text = "Tipo:"
        Me.SuLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTipoFim
        '
        Me.lblTipoFim.BackColor = System.Drawing.Color.White
        Me.lblTipoFim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoFim.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipoFim.Location = New System.Drawing.Point(97, 136)
        Me.lblTipoFim.Name = "lblTipoFim"
        Me.lblTipoFim.Size = New System.Drawing.Size(268, 13)
        Me.lblTipoFim.TabIndex = 12
        '
        'lblAreafim
        '
        Me.lblAreafim.BackColor = System.Drawing.Color.White
        Me.lblAreafim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAreafim.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAreafim.Location = New System.Drawing.Point(97, 112)
        Me.lblAreafim.Name = "lblAreafim"
        Me.lblAreafim.Size = New System.Drawing.Size(268, 13)
        Me.lblAreafim.TabIndex = 10
        '
        'Label1_001
        '
        Me.Label1_001.AutoSize = True
        Me.Label1_001.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_001.Location = New System.Drawing.Point(63, 40)
        Me.Label1_001.Name = "Label1_001"
        Me.Label1_001.Size = New System.Drawing.Size(32, 13)
        Me.Label1_001.TabIndex = 5
        Me.Label1_001.Text = "Área:"
        Me.Label1_001.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1_002
        '
        Me.Label1_002.AutoSize = True
        Me.Label1_002.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_002.Location = New System.Drawing.Point(64, 64)
        Me.Label1_002.Name = "Label1_002"
        Me.Label1_002.Size = New System.Drawing.Size(31, 13)
        Me.Label1_002.TabIndex = 7
        Me.Label1_002.Text = "Tipo:"
        Me.Label1_002.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAreaIni
        '
        Me.lblAreaIni.BackColor = System.Drawing.Color.White
        Me.lblAreaIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAreaIni.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAreaIni.Location = New System.Drawing.Point(101, 40)
        Me.lblAreaIni.Name = "lblAreaIni"
        Me.lblAreaIni.Size = New System.Drawing.Size(264, 13)
        Me.lblAreaIni.TabIndex = 6
        '
        'lblTipoIni
        '
        Me.lblTipoIni.BackColor = System.Drawing.Color.White
        Me.lblTipoIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoIni.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipoIni.Location = New System.Drawing.Point(101, 64)
        Me.lblTipoIni.Name = "lblTipoIni"
        Me.lblTipoIni.Size = New System.Drawing.Size(264, 13)
        Me.lblTipoIni.TabIndex = 8
        '
        'mskcdProcessoFinal
        '
        Me.mskcdProcessoFinal.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdProcessoFinal.Caption = "Processo final:"
        Me.mskcdProcessoFinal.ConsiderNullAsZero = False
        Me.mskcdProcessoFinal.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdProcessoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProcessoFinal.HelpButton = True
        Me.mskcdProcessoFinal.KeyPreview = True
        Me.mskcdProcessoFinal.Location = New System.Drawing.Point(20, 88)
        Me.mskcdProcessoFinal.Mask = "#######"
        Me.mskcdProcessoFinal.Name = "mskcdProcessoFinal"
        Me.mskcdProcessoFinal.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskcdProcessoFinal.Size = New System.Drawing.Size(161, 20)
        Me.mskcdProcessoFinal.TabIndex = 0
        '
        'mskCdProcessoIni
        '
        Me.mskCdProcessoIni.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskCdProcessoIni.Caption = "Processo inicial:"
        Me.mskCdProcessoIni.ConsiderNullAsZero = False
        Me.mskCdProcessoIni.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCdProcessoIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdProcessoIni.HelpButton = True
        Me.mskCdProcessoIni.KeyPreview = True
        Me.mskCdProcessoIni.Location = New System.Drawing.Point(16, 15)
        Me.mskCdProcessoIni.Mask = "#######"
        Me.mskCdProcessoIni.Name = "mskCdProcessoIni"
        Me.mskCdProcessoIni.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskCdProcessoIni.Size = New System.Drawing.Size(165, 20)
        Me.mskCdProcessoIni.TabIndex = 0
        '
        'tabArgumengtos_Relacao
        '
        Me.tabArgumengtos_Relacao.BackColor = System.Drawing.SystemColors.Control
        Me.tabArgumengtos_Relacao.Controls.Add(Me.trgRelacao)
        Me.tabArgumengtos_Relacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabArgumengtos_Relacao.Location = New System.Drawing.Point(4, 24)
        Me.tabArgumengtos_Relacao.Name = "tabArgumengtos_Relacao"
        Me.tabArgumengtos_Relacao.Size = New System.Drawing.Size(379, 166)
        Me.tabArgumengtos_Relacao.TabIndex = 1
        Me.tabArgumengtos_Relacao.Text = "Relação de Processos"
        '
        'trgRelacao
        '
        Me.trgRelacao.AutoRedraw = True
        Me.trgRelacao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trgRelacao.Editable = True
        Me.trgRelacao.FillStyle = VBRUN.FillStyleConstants.vbFSSolid
        Me.trgRelacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgRelacao.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgRelacao.KeyPreview = True
        SuGridColumn10.Editable = True
        SuGridColumn10.Header = "Processo"
        SuGridColumn10.HelpButton = True
        SuGridColumn10.LeaveIfEmpty = True
        SuGridColumn10.LeaveIfZero = True
        SuGridColumn10.Length = 20
        SuGridColumn10.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn10.VListStyle = 0
        SuGridColumn10.Width = 24
        SuGridColumn10.ZeroIsValid = False
        SuGridColumn11.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn11.Header = "Distribuição"
        SuGridColumn11.Length = 20
        SuGridColumn11.Mask = "&&&&&&&&&&&&&&&&&&&&"
        SuGridColumn11.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn11.VListStyle = 0
        SuGridColumn11.Width = 24
        SuGridColumn11.ZeroIsValid = False
        SuGridColumn5.Header = "Réu"
        SuGridColumn5.Length = 40
        SuGridColumn5.Mask = "&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&"
        SuGridColumn5.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn5.VListStyle = 0
        SuGridColumn5.Width = 32
        SuGridColumn5.ZeroIsValid = False
        SuGridLayout4.Columns.Add(SuGridColumn10)
        SuGridLayout4.Columns.Add(SuGridColumn11)
        SuGridLayout4.Columns.Add(SuGridColumn5)
        Me.trgRelacao.Layouts.Add(SuGridLayout4)
        Me.trgRelacao.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgRelacao.Location = New System.Drawing.Point(0, 0)
        Me.trgRelacao.Name = "trgRelacao"
        Me.trgRelacao.RemoveEmptyRowOnExit = True
        Me.trgRelacao.Size = New System.Drawing.Size(379, 166)
        Me.trgRelacao.TabIndex = 3
        '
        'imgListDadosGerais
        '
        Me.imgListDadosGerais.ImageStream = CType(resources.GetObject("imgListDadosGerais.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgListDadosGerais.TransparentColor = System.Drawing.Color.Transparent
        Me.imgListDadosGerais.Images.SetKeyName(0, "Quitada")
        '
        'frmConsultaProcessosTJ
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BorderStyle = VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(1034, 561)
        Me.Controls.Add(Me.cmdIncluir)
        Me.Controls.Add(Me.tabArgumentos)
        Me.Controls.Add(Me.picTabs)
        Me.Controls.Add(Me.fraLista)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.HelpContextID = 100084000
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(0, 1)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConsultaProcessosTJ"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Consulta Processo Junto ao Tgalnovio de Justiça do Estado"
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraLista.ResumeLayout(False)
        CType(Me.trgProcessos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDtReferencia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskUnidadeOrigemProcesso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskEF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskSegmento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskAno, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNumeroVerificador, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picTabs.ResumeLayout(False)
        Me.picTabs_TabPage0.ResumeLayout(False)
        CType(Me.picGravaSeq, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picGravaSeq.ResumeLayout(False)
        CType(Me.trgDadosGerais, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picTabs_TabPage1.ResumeLayout(False)
        CType(Me.picConsultaSeq, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picConsultaSeq.ResumeLayout(False)
        CType(Me.trgDocumentos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabArgumentos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabArgumentos.ResumeLayout(False)
        Me.tabArgumengtos_Digitacao.ResumeLayout(False)
        Me.tabArgumengtos_Faixa.ResumeLayout(False)
        Me.tabArgumengtos_Faixa.PerformLayout()
        CType(Me.mskcdProcessoFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdProcessoIni, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabArgumengtos_Relacao.ResumeLayout(False)
        CType(Me.trgRelacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents fraLista As PrilaLio.SUFrameNoBorder
    Public WithEvents trgProcessos As PrilaLio.SUGrid
    Public WithEvents cmdIncluir As PrilaLio.SUCommandButton
    Public WithEvents mskNumeroVerificador As PrilaLio.BravoVex
    Public WithEvents picTabs As PrilaLio.SUTab
    Public WithEvents picTabs_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents picGravaSeq As PrilaLio.SUPictureBox
    Public WithEvents picTabs_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents picConsultaSeq As PrilaLio.SUPictureBox
    Public WithEvents mskUnidadeOrigemProcesso As PrilaLio.BravoVex
    Public WithEvents mskEF As PrilaLio.BravoVex
    Public WithEvents mskSegmento As PrilaLio.BravoVex
    Public WithEvents mskAno As PrilaLio.BravoVex
    Public WithEvents mskDtReferencia As PrilaLio.BravoVex
    Public WithEvents trgDocumentos As PrilaLio.SUGrid
    Public WithEvents trgDadosGerais As PrilaLio.SUGrid
    Public WithEvents tabArgumentos As PrilaLio.SUSSTab
    Public WithEvents tabArgumengtos_Faixa As System.Windows.Forms.TabPage
    Public WithEvents mskcdProcessoFinal As PrilaLio.BravoVex
    Public WithEvents mskCdProcessoIni As PrilaLio.BravoVex
    Public WithEvents tabArgumengtos_Relacao As System.Windows.Forms.TabPage
    Public WithEvents trgRelacao As PrilaLio.SUGrid
    Friend WithEvents tabArgumengtos_Digitacao As System.Windows.Forms.TabPage
    Public WithEvents Label1_001 As PrilaLio.SULabel
    Public WithEvents Label1_002 As PrilaLio.SULabel
    Public WithEvents lblAreaIni As PrilaLio.SULabel
    Public WithEvents lblTipoIni As PrilaLio.SULabel
    Public WithEvents SuLabel1 As PrilaLio.SULabel
    Public WithEvents SuLabel2 As PrilaLio.SULabel
    Public WithEvents lblTipoFim As PrilaLio.SULabel
    Public WithEvents lblAreafim As PrilaLio.SULabel
    Friend WithEvents imgListDadosGerais As System.Windows.Forms.ImageList
End Class
