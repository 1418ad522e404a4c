Partial Class frmEditorRegras
    Inherits PrilaLio.SUForm

    'OBSERVAÇÃO: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditorRegras))
        Dim SuGridLayout1 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem1 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem2 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem3 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridColumn2 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem4 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem5 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem6 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem7 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridColumn3 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn4 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem8 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem9 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem10 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem11 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem12 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem13 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem14 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem15 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem16 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridColumn5 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn6 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn7 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem17 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem18 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem19 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem20 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridLayout2 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn8 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn9 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn10 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridLayout3 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn11 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn12 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn13 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn14 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn15 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton3 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton4 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton5 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton6 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton7 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton8 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton9 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton10 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.ImageList1 = New PrilaLio.SUImageList()
        Me.ImageList1_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.dlgArquivo = New PrilaLio.SUCommonDialog()
        Me.timScrollTreeView = New PrilaLio.SUTimer(Me.components)
        Me.lvwRegras = New PrilaLio.SUListView()
        Me.lvwRegras_Control = New System.Windows.Forms.ListView()
        Me.lvwRegras_Column1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvwRegras_Column2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvwRegras_Column3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ocxAbas = New PrilaLio.SUTab()
        Me.ocxAbas_TabPage0 = New System.Windows.Forms.TabPage()
        Me.picChamada = New PrilaLio.SUPictureBox()
        Me.fraChamada = New PrilaLio.SUFrame()
        Me.lblNomeComando = New PrilaLio.SULabel()
        Me.lblComandoChamada = New PrilaLio.SULabel()
        Me.lblNomeServico = New PrilaLio.SULabel()
        Me.lblServicoChamada = New PrilaLio.SULabel()
        Me.lblNomeGrupo = New PrilaLio.SULabel()
        Me.lblGrupoChamada = New PrilaLio.SULabel()
        Me.lblNomeChamada = New PrilaLio.SULabel()
        Me.lblChamada = New PrilaLio.SULabel()
        Me.fraLimite = New PrilaLio.SUFrame()
        Me.optDeAte = New PrilaLio.SUOptionButton()
        Me.optPeloMenos = New PrilaLio.SUOptionButton()
        Me.optSomenteUma = New PrilaLio.SUOptionButton()
        Me.optSemLimite = New PrilaLio.SUOptionButton()
        Me.mskLimiteMinimo = New PrilaLio.BravoVex()
        Me.mskPeloMenos = New PrilaLio.BravoVex()
        Me.mskLimiteMaximo = New PrilaLio.BravoVex()
        Me.lblDeAte = New PrilaLio.SULabel()
        Me.lblVezPeloMenos = New PrilaLio.SULabel()
        Me.lblVezDeAte = New PrilaLio.SULabel()
        Me.picRegra = New PrilaLio.SUPictureBox()
        Me.chkTipo = New PrilaLio.SUCheckBox()
        Me.chkFixa = New PrilaLio.SUCheckBox()
        Me.chkAtiva = New PrilaLio.SUCheckBox()
        Me.mskNomeRegra = New PrilaLio.BravoVex()
        Me.trgCondicoes = New PrilaLio.SUGrid()
        Me.trgAtribuicoes = New PrilaLio.SUGrid()
        Me.lblInstrucoes = New PrilaLio.SULabel()
        Me.lblServico = New PrilaLio.SULabel()
        Me.lblVersaoRegra = New PrilaLio.SULabel()
        Me.lblNrVersao = New PrilaLio.SULabel()
        Me.ocxAbas_TabPage1 = New System.Windows.Forms.TabPage()
        Me.txtScript = New PrilaLio.SUTextBox()
        Me.cmdMontaScript = New PrilaLio.SUCommandButton()
        Me.ocxAbas_TabPage2 = New System.Windows.Forms.TabPage()
        Me.trgHistorico = New PrilaLio.SUGrid()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.chkExportacao = New PrilaLio.SUCheckBox()
        Me.tvwRegras = New PrilaLio.SUTreeView()
        Me.chkSomenteAtivas = New PrilaLio.SUCheckBox()
        Me.chkFiltro = New PrilaLio.SUCheckBox()
        CType(Me.ImageList1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lvwRegras, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ocxAbas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ocxAbas.SuspendLayout()
        Me.ocxAbas_TabPage0.SuspendLayout()
        CType(Me.picChamada, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picChamada.SuspendLayout()
        Me.fraChamada.SuspendLayout()
        Me.fraLimite.SuspendLayout()
        CType(Me.mskLimiteMinimo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskPeloMenos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskLimiteMaximo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRegra, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picRegra.SuspendLayout()
        CType(Me.mskNomeRegra, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgCondicoes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgAtribuicoes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ocxAbas_TabPage1.SuspendLayout()
        Me.ocxAbas_TabPage2.SuspendLayout()
        CType(Me.trgHistorico, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageList = Me.ImageList1_Control
        Me.ImageList1.MaskColor = System.Drawing.Color.Silver
        Me.ImageList1.Name = "ImageList1"
        Me.ImageList1.Name6 = "ImageList1"
        Me.ImageList1.ParentForm = Me
        '
        'ImageList1_Control
        '
        Me.ImageList1_Control.ImageStream = CType(resources.GetObject("ImageList1_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1_Control.Tag = "Key1" & Global.Microsoft.VisualBasic.ChrW(13) & "GRUPO" & Global.Microsoft.VisualBasic.ChrW(10) & "Key2" & Global.Microsoft.VisualBasic.ChrW(13) & "CHAMADA" & Global.Microsoft.VisualBasic.ChrW(10) & "Key3" & Global.Microsoft.VisualBasic.ChrW(13) & "REGRA" & Global.Microsoft.VisualBasic.ChrW(10) & "Key4" & Global.Microsoft.VisualBasic.ChrW(13) & "REG" &
    "RA_INATIVA" & Global.Microsoft.VisualBasic.ChrW(10) & "Key5" & Global.Microsoft.VisualBasic.ChrW(13) & "GRUPO_REGRA" & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ImageList1_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1_Control.Images.SetKeyName(0, IMG_GRUPO)
        Me.ImageList1_Control.Images.SetKeyName(1, IMG_CHAMADA)
        Me.ImageList1_Control.Images.SetKeyName(2, IMG_REGRA)
        Me.ImageList1_Control.Images.SetKeyName(3, IMG_REGRA_INATIVA)
        Me.ImageList1_Control.Images.SetKeyName(4, IMG_GRUPO_REGRA)
        '
        'dlgArquivo
        '
        Me.dlgArquivo.ColorDialog = Nothing
        Me.dlgArquivo.FontDialog = Nothing
        Me.dlgArquivo.FontSize = 8.0!
        Me.dlgArquivo.Name = "dlgArquivo"
        Me.dlgArquivo.Name6 = "dlgArquivo"
        Me.dlgArquivo.OpenFileDialog = Nothing
        Me.dlgArquivo.ParentForm = Me
        Me.dlgArquivo.PrintDialog = Nothing
        Me.dlgArquivo.SaveFileDialog = Nothing
        '
        'timScrollTreeView
        '
        Me.timScrollTreeView.Enabled = False
        Me.timScrollTreeView.Interval = 100
        Me.timScrollTreeView.Name6 = "timScrollTreeView"
        Me.timScrollTreeView.ParentForm = Me
        '
        'lvwRegras
        '
        Me.lvwRegras.ListView = Me.lvwRegras_Control
        Me.lvwRegras.Location = New System.Drawing.Point(4, 68)
        Me.lvwRegras.Name = "lvwRegras"
        Me.lvwRegras.Size = New System.Drawing.Size(2, 2)
        '
        'lvwRegras_Control
        '
        Me.lvwRegras_Control.Alignment = System.Windows.Forms.ListViewAlignment.Default
        Me.lvwRegras_Control.BackColor = System.Drawing.SystemColors.Window
        Me.lvwRegras_Control.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.lvwRegras_Control.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvwRegras_Column1, Me.lvwRegras_Column2, Me.lvwRegras_Column3})
        Me.lvwRegras_Control.Cursor = System.Windows.Forms.Cursors.Default
        Me.lvwRegras_Control.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwRegras_Control.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvwRegras_Control.FullRowSelect = True
        Me.lvwRegras_Control.GridLines = True
        Me.lvwRegras_Control.HideSelection = False
        Me.lvwRegras_Control.Location = New System.Drawing.Point(4, 68)
        Me.lvwRegras_Control.MultiSelect = False
        Me.lvwRegras_Control.Name = "lvwRegras_Control"
        Me.lvwRegras_Control.ShowItemToolTips = True
        Me.lvwRegras_Control.Size = New System.Drawing.Size(317, 113)
        Me.lvwRegras_Control.TabIndex = 17
        Me.lvwRegras_Control.UseCompatibleStateImageBehavior = False
        Me.lvwRegras_Control.View = System.Windows.Forms.View.Details
        Me.lvwRegras_Control.Visible = False
        '
        'lvwRegras_Column1
        '
        Me.lvwRegras_Column1.Name = "lvwRegras_Column1"
        Me.lvwRegras_Column1.Text = "Campo"
        Me.lvwRegras_Column1.Width = 100
        '
        'lvwRegras_Column2
        '
        Me.lvwRegras_Column2.Name = "lvwRegras_Column2"
        Me.lvwRegras_Column2.Text = "Operador"
        Me.lvwRegras_Column2.Width = 67
        '
        'lvwRegras_Column3
        '
        Me.lvwRegras_Column3.Name = "lvwRegras_Column3"
        Me.lvwRegras_Column3.Text = "Valor"
        Me.lvwRegras_Column3.Width = 133
        '
        'ocxAbas
        '
        Me.ocxAbas.Controls.Add(Me.ocxAbas_TabPage0)
        Me.ocxAbas.Controls.Add(Me.ocxAbas_TabPage1)
        Me.ocxAbas.Controls.Add(Me.ocxAbas_TabPage2)
        Me.ocxAbas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxAbas.ItemSize = New System.Drawing.Size(62, 0)
        Me.ocxAbas.Location = New System.Drawing.Point(328, 44)
        Me.ocxAbas.Multiline = True
        Me.ocxAbas.Name = "ocxAbas"
        Me.ocxAbas.SelectedIndex = 0
        Me.ocxAbas.ShowToolTips = True
        Me.ocxAbas.Size = New System.Drawing.Size(677, 561)
        Me.ocxAbas.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.ocxAbas.Tab = 0
        Me.ocxAbas.TabCaptionAlignment = System.Drawing.StringAlignment.[Center]
        Me.ocxAbas.TabIndex = 19
        Me.ocxAbas.TabMaxWidth = 0!
        '
        'ocxAbas_TabPage0
        '
        Me.ocxAbas_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.ocxAbas_TabPage0.Controls.Add(Me.picChamada)
        Me.ocxAbas_TabPage0.Controls.Add(Me.picRegra)
        Me.ocxAbas_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxAbas_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me.ocxAbas_TabPage0.Name = "ocxAbas_TabPage0"
        Me.ocxAbas_TabPage0.Size = New System.Drawing.Size(669, 535)
        Me.ocxAbas_TabPage0.TabIndex = 0
        Me.ocxAbas_TabPage0.Text = "Regra"
        '
        'picChamada
        '
        Me.picChamada.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.picChamada.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Me.picChamada.Controls.Add(Me.fraChamada)
        Me.picChamada.Controls.Add(Me.fraLimite)
        Me.picChamada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picChamada.ForeColor = System.Drawing.SystemColors.Control
        Me.picChamada.Location = New System.Drawing.Point(4, 24)
        Me.picChamada.Name = "picChamada"
        Me.picChamada.Size = New System.Drawing.Size(657, 277)
        Me.picChamada.TabIndex = 27
        Me.picChamada.TabStop = False
        '
        'fraChamada
        '
        Me.fraChamada.BackColor = System.Drawing.SystemColors.Control
        Me.fraChamada.Controls.Add(Me.lblNomeComando)
        Me.fraChamada.Controls.Add(Me.lblComandoChamada)
        Me.fraChamada.Controls.Add(Me.lblNomeServico)
        Me.fraChamada.Controls.Add(Me.lblServicoChamada)
        Me.fraChamada.Controls.Add(Me.lblNomeGrupo)
        Me.fraChamada.Controls.Add(Me.lblGrupoChamada)
        Me.fraChamada.Controls.Add(Me.lblNomeChamada)
        Me.fraChamada.Controls.Add(Me.lblChamada)
        Me.fraChamada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraChamada.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraChamada.Location = New System.Drawing.Point(4, 4)
        Me.fraChamada.Name = "fraChamada"
        Me.fraChamada.Size = New System.Drawing.Size(641, 117)
        Me.fraChamada.TabIndex = 28
        Me.fraChamada.TabStop = False
        Me.fraChamada.Text = "Informações gerais"
        '
        'lblNomeComando
        '
        Me.lblNomeComando.BackColor = System.Drawing.SystemColors.Control
        Me.lblNomeComando.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomeComando.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNomeComando.Location = New System.Drawing.Point(80, 92)
        Me.lblNomeComando.Name = "lblNomeComando"
        Me.lblNomeComando.Size = New System.Drawing.Size(365, 19)
        Me.lblNomeComando.TabIndex = 36
        '
        'lblComandoChamada
        '
        Me.lblComandoChamada.BackColor = System.Drawing.SystemColors.Control
        Me.lblComandoChamada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComandoChamada.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblComandoChamada.Location = New System.Drawing.Point(12, 92)
        Me.lblComandoChamada.Name = "lblComandoChamada"
        Me.lblComandoChamada.Size = New System.Drawing.Size(61, 19)
        Me.lblComandoChamada.TabIndex = 35
        Me.lblComandoChamada.Text = "Comando:"
        '
        'lblNomeServico
        '
        Me.lblNomeServico.BackColor = System.Drawing.SystemColors.Control
        Me.lblNomeServico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomeServico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNomeServico.Location = New System.Drawing.Point(80, 68)
        Me.lblNomeServico.Name = "lblNomeServico"
        Me.lblNomeServico.Size = New System.Drawing.Size(157, 19)
        Me.lblNomeServico.TabIndex = 34
        '
        'lblServicoChamada
        '
        Me.lblServicoChamada.BackColor = System.Drawing.SystemColors.Control
        Me.lblServicoChamada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServicoChamada.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblServicoChamada.Location = New System.Drawing.Point(12, 68)
        Me.lblServicoChamada.Name = "lblServicoChamada"
        Me.lblServicoChamada.Size = New System.Drawing.Size(61, 19)
        Me.lblServicoChamada.TabIndex = 33
        Me.lblServicoChamada.Text = "Serviço:"
        '
        'lblNomeGrupo
        '
        Me.lblNomeGrupo.BackColor = System.Drawing.SystemColors.Control
        Me.lblNomeGrupo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomeGrupo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNomeGrupo.Location = New System.Drawing.Point(80, 44)
        Me.lblNomeGrupo.Name = "lblNomeGrupo"
        Me.lblNomeGrupo.Size = New System.Drawing.Size(365, 21)
        Me.lblNomeGrupo.TabIndex = 32
        '
        'lblGrupoChamada
        '
        Me.lblGrupoChamada.BackColor = System.Drawing.SystemColors.Control
        Me.lblGrupoChamada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrupoChamada.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblGrupoChamada.Location = New System.Drawing.Point(12, 44)
        Me.lblGrupoChamada.Name = "lblGrupoChamada"
        Me.lblGrupoChamada.Size = New System.Drawing.Size(61, 19)
        Me.lblGrupoChamada.TabIndex = 31
        Me.lblGrupoChamada.Text = "Grupo:"
        '
        'lblNomeChamada
        '
        Me.lblNomeChamada.BackColor = System.Drawing.SystemColors.Control
        Me.lblNomeChamada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomeChamada.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNomeChamada.Location = New System.Drawing.Point(80, 20)
        Me.lblNomeChamada.Name = "lblNomeChamada"
        Me.lblNomeChamada.Size = New System.Drawing.Size(365, 21)
        Me.lblNomeChamada.TabIndex = 30
        '
        'lblChamada
        '
        Me.lblChamada.BackColor = System.Drawing.SystemColors.Control
        Me.lblChamada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChamada.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblChamada.Location = New System.Drawing.Point(12, 20)
        Me.lblChamada.Name = "lblChamada"
        Me.lblChamada.Size = New System.Drawing.Size(61, 19)
        Me.lblChamada.TabIndex = 29
        Me.lblChamada.Text = "Nome:"
        '
        'fraLimite
        '
        Me.fraLimite.BackColor = System.Drawing.SystemColors.Control
        Me.fraLimite.Controls.Add(Me.optDeAte)
        Me.fraLimite.Controls.Add(Me.optPeloMenos)
        Me.fraLimite.Controls.Add(Me.optSomenteUma)
        Me.fraLimite.Controls.Add(Me.optSemLimite)
        Me.fraLimite.Controls.Add(Me.mskLimiteMinimo)
        Me.fraLimite.Controls.Add(Me.mskPeloMenos)
        Me.fraLimite.Controls.Add(Me.mskLimiteMaximo)
        Me.fraLimite.Controls.Add(Me.lblDeAte)
        Me.fraLimite.Controls.Add(Me.lblVezPeloMenos)
        Me.fraLimite.Controls.Add(Me.lblVezDeAte)
        Me.fraLimite.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraLimite.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraLimite.Location = New System.Drawing.Point(4, 128)
        Me.fraLimite.Name = "fraLimite"
        Me.fraLimite.Size = New System.Drawing.Size(621, 125)
        Me.fraLimite.TabIndex = 8
        Me.fraLimite.TabStop = False
        Me.fraLimite.Text = "Limite de execução de regra"
        '
        'optDeAte
        '
        Me.optDeAte.BackColor = System.Drawing.SystemColors.Control
        Me.optDeAte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDeAte.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDeAte.Location = New System.Drawing.Point(12, 92)
        Me.optDeAte.Name = "optDeAte"
        Me.optDeAte.Size = New System.Drawing.Size(41, 19)
        Me.optDeAte.TabIndex = 12
        Me.optDeAte.TabStop = True
        Me.optDeAte.Text = "De"
        Me.optDeAte.UseVisualStyleBackColor = False
        '
        'optPeloMenos
        '
        Me.optPeloMenos.BackColor = System.Drawing.SystemColors.Control
        Me.optPeloMenos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPeloMenos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPeloMenos.Location = New System.Drawing.Point(12, 68)
        Me.optPeloMenos.Name = "optPeloMenos"
        Me.optPeloMenos.Size = New System.Drawing.Size(85, 19)
        Me.optPeloMenos.TabIndex = 10
        Me.optPeloMenos.TabStop = True
        Me.optPeloMenos.Text = "Pelo menos "
        Me.optPeloMenos.UseVisualStyleBackColor = False
        '
        'optSomenteUma
        '
        Me.optSomenteUma.BackColor = System.Drawing.SystemColors.Control
        Me.optSomenteUma.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSomenteUma.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSomenteUma.Location = New System.Drawing.Point(12, 44)
        Me.optSomenteUma.Name = "optSomenteUma"
        Me.optSomenteUma.Size = New System.Drawing.Size(145, 19)
        Me.optSomenteUma.TabIndex = 9
        Me.optSomenteUma.TabStop = True
        Me.optSomenteUma.Text = "Somente uma vez"
        Me.optSomenteUma.UseVisualStyleBackColor = False
        '
        'optSemLimite
        '
        Me.optSemLimite.BackColor = System.Drawing.SystemColors.Control
        Me.optSemLimite.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSemLimite.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSemLimite.Location = New System.Drawing.Point(12, 20)
        Me.optSemLimite.Name = "optSemLimite"
        Me.optSemLimite.Size = New System.Drawing.Size(161, 19)
        Me.optSemLimite.TabIndex = 8
        Me.optSemLimite.TabStop = True
        Me.optSemLimite.Text = "Sem limite de execução"
        Me.optSemLimite.UseVisualStyleBackColor = False
        '
        'mskLimiteMinimo
        '
        Me.mskLimiteMinimo.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskLimiteMinimo.ConsiderNullAsZero = False
        Me.mskLimiteMinimo.DataType = PrilaLio.BravoVexDataType.NumericPositive
        Me.mskLimiteMinimo.Enabled = False
        Me.mskLimiteMinimo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskLimiteMinimo.KeyPreview = True
        Me.mskLimiteMinimo.Location = New System.Drawing.Point(56, 92)
        Me.mskLimiteMinimo.Mask = "########0"
        Me.mskLimiteMinimo.Name = "mskLimiteMinimo"
        Me.mskLimiteMinimo.Size = New System.Drawing.Size(65, 20)
        Me.mskLimiteMinimo.TabIndex = 13
        '
        'mskPeloMenos
        '
        Me.mskPeloMenos.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskPeloMenos.ConsiderNullAsZero = False
        Me.mskPeloMenos.DataType = PrilaLio.BravoVexDataType.NumericPositive
        Me.mskPeloMenos.Enabled = False
        Me.mskPeloMenos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskPeloMenos.KeyPreview = True
        Me.mskPeloMenos.Location = New System.Drawing.Point(100, 68)
        Me.mskPeloMenos.Mask = "########0"
        Me.mskPeloMenos.Name = "mskPeloMenos"
        Me.mskPeloMenos.Size = New System.Drawing.Size(65, 20)
        Me.mskPeloMenos.TabIndex = 11
        '
        'mskLimiteMaximo
        '
        Me.mskLimiteMaximo.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskLimiteMaximo.ConsiderNullAsZero = False
        Me.mskLimiteMaximo.DataType = PrilaLio.BravoVexDataType.NumericPositive
        Me.mskLimiteMaximo.Enabled = False
        Me.mskLimiteMaximo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskLimiteMaximo.KeyPreview = True
        Me.mskLimiteMaximo.Location = New System.Drawing.Point(160, 92)
        Me.mskLimiteMaximo.Mask = "########0"
        Me.mskLimiteMaximo.Name = "mskLimiteMaximo"
        Me.mskLimiteMaximo.Size = New System.Drawing.Size(65, 20)
        Me.mskLimiteMaximo.TabIndex = 14
        '
        'lblDeAte
        '
        Me.lblDeAte.BackColor = System.Drawing.SystemColors.Control
        Me.lblDeAte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeAte.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeAte.Location = New System.Drawing.Point(132, 95)
        Me.lblDeAte.Name = "lblDeAte"
        Me.lblDeAte.Size = New System.Drawing.Size(25, 19)
        Me.lblDeAte.TabIndex = 40
        Me.lblDeAte.Text = "até"
        '
        'lblVezPeloMenos
        '
        Me.lblVezPeloMenos.BackColor = System.Drawing.SystemColors.Control
        Me.lblVezPeloMenos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVezPeloMenos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVezPeloMenos.Location = New System.Drawing.Point(176, 71)
        Me.lblVezPeloMenos.Name = "lblVezPeloMenos"
        Me.lblVezPeloMenos.Size = New System.Drawing.Size(53, 15)
        Me.lblVezPeloMenos.TabIndex = 39
        Me.lblVezPeloMenos.Text = "vez(es)"
        '
        'lblVezDeAte
        '
        Me.lblVezDeAte.BackColor = System.Drawing.SystemColors.Control
        Me.lblVezDeAte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVezDeAte.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVezDeAte.Location = New System.Drawing.Point(236, 95)
        Me.lblVezDeAte.Name = "lblVezDeAte"
        Me.lblVezDeAte.Size = New System.Drawing.Size(53, 15)
        Me.lblVezDeAte.TabIndex = 38
        Me.lblVezDeAte.Text = "vez(es)"
        '
        'picRegra
        '
        Me.picRegra.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.picRegra.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Me.picRegra.Controls.Add(Me.chkTipo)
        Me.picRegra.Controls.Add(Me.chkFixa)
        Me.picRegra.Controls.Add(Me.chkAtiva)
        Me.picRegra.Controls.Add(Me.mskNomeRegra)
        Me.picRegra.Controls.Add(Me.trgCondicoes)
        Me.picRegra.Controls.Add(Me.trgAtribuicoes)
        Me.picRegra.Controls.Add(Me.lblInstrucoes)
        Me.picRegra.Controls.Add(Me.lblServico)
        Me.picRegra.Controls.Add(Me.lblVersaoRegra)
        Me.picRegra.Controls.Add(Me.lblNrVersao)
        Me.picRegra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picRegra.ForeColor = System.Drawing.SystemColors.Control
        Me.picRegra.Location = New System.Drawing.Point(76, 52)
        Me.picRegra.Name = "picRegra"
        Me.picRegra.Size = New System.Drawing.Size(667, 525)
        Me.picRegra.TabIndex = 1
        Me.picRegra.TabStop = False
        '
        'chkTipo
        '
        Me.chkTipo.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipo.Location = New System.Drawing.Point(212, 4)
        Me.chkTipo.Name = "chkTipo"
        Me.chkTipo.Size = New System.Drawing.Size(117, 17)
        Me.chkTipo.TabIndex = 41
        Me.chkTipo.Text = "Complementar"
        Me.chkTipo.UseVisualStyleBackColor = False
        '
        'chkFixa
        '
        Me.chkFixa.BackColor = System.Drawing.SystemColors.Control
        Me.chkFixa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFixa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkFixa.Location = New System.Drawing.Point(76, 4)
        Me.chkFixa.Name = "chkFixa"
        Me.chkFixa.Size = New System.Drawing.Size(129, 17)
        Me.chkFixa.TabIndex = 2
        Me.chkFixa.Text = "Padrão do siste&ma"
        Me.chkFixa.UseVisualStyleBackColor = False
        '
        'chkAtiva
        '
        Me.chkAtiva.BackColor = System.Drawing.SystemColors.Control
        Me.chkAtiva.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAtiva.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAtiva.Location = New System.Drawing.Point(4, 4)
        Me.chkAtiva.Name = "chkAtiva"
        Me.chkAtiva.Size = New System.Drawing.Size(61, 17)
        Me.chkAtiva.TabIndex = 1
        Me.chkAtiva.Text = "&Ativa"
        Me.chkAtiva.UseVisualStyleBackColor = False
        '
        'mskNomeRegra
        '
        Me.mskNomeRegra.Caption = "Regra:"
        Me.mskNomeRegra.ConsiderNullAsZero = False
        Me.mskNomeRegra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNomeRegra.KeyPreview = True
        Me.mskNomeRegra.Location = New System.Drawing.Point(4, 28)
        Me.mskNomeRegra.MaxLength = 100
        Me.mskNomeRegra.Name = "mskNomeRegra"
        Me.mskNomeRegra.Size = New System.Drawing.Size(421, 20)
        Me.mskNomeRegra.TabIndex = 3
        '
        'trgCondicoes
        '
        Me.trgCondicoes.AutoRedraw = True
        Me.trgCondicoes.Editable = True
        Me.trgCondicoes.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vb6FSSolid
        Me.trgCondicoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgCondicoes.InsertEmptyRowOnEnter = True
        Me.trgCondicoes.KeyPreview = True
        SuGridColumn1.Alignment = PrilaLio.SUGridAlignment.LeftAlign
        SuGridColumn1.Editable = True
        SuGridColumn1.Header = "Condição"
        SuGridColumn1.HeaderAlign = PrilaLio.SUGridAlignment.LeftAlign
        SuGridColumn1.LeaveIfEmpty = True
        SuGridColumn1.Length = 0
        SuGridColumn1.Required = True
        SuGridColumn1.Scrollbar = PrilaLio.SUGridScrollBar.None
        SuGridVListItem1.Data = "If"
        SuGridVListItem1.Text = "Se"
        SuGridVListItem2.Data = "And"
        SuGridVListItem2.Text = "E"
        SuGridVListItem3.Data = "Or"
        SuGridVListItem3.Text = "Ou"
        SuGridColumn1.VList.Add(SuGridVListItem1)
        SuGridColumn1.VList.Add(SuGridVListItem2)
        SuGridColumn1.VList.Add(SuGridVListItem3)
        SuGridColumn1.VListStyle = 17
        SuGridColumn1.VListTranslate = True
        SuGridColumn1.VListType = PrilaLio.SUGridVListType.UserVList_NoMask
        SuGridColumn1.Width = 9
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn2.Editable = True
        SuGridColumn2.Header = "("
        SuGridColumn2.Length = 6
        SuGridColumn2.Scrollbar = PrilaLio.SUGridScrollBar.None
        SuGridVListItem4.Data = " "
        SuGridVListItem4.Text = " "
        SuGridVListItem5.Data = "("
        SuGridVListItem5.Text = "("
        SuGridVListItem6.Data = "(("
        SuGridVListItem6.Text = ""
        SuGridVListItem7.Data = "((("
        SuGridVListItem7.Text = ""
        SuGridColumn2.VList.Add(SuGridVListItem4)
        SuGridColumn2.VList.Add(SuGridVListItem5)
        SuGridColumn2.VList.Add(SuGridVListItem6)
        SuGridColumn2.VList.Add(SuGridVListItem7)
        SuGridColumn2.VListDefault = 1
        SuGridColumn2.VListStyle = 1
        SuGridColumn2.VListType = PrilaLio.SUGridVListType.UserVList_NoMask
        SuGridColumn2.Width = 4
        SuGridColumn2.ZeroIsValid = False
        SuGridColumn3.Alignment = PrilaLio.SUGridAlignment.LeftAlign
        SuGridColumn3.Editable = True
        SuGridColumn3.Header = "Campo"
        SuGridColumn3.HeaderAlign = PrilaLio.SUGridAlignment.LeftAlign
        SuGridColumn3.HelpButton = True
        SuGridColumn3.Length = 0
        SuGridColumn3.Locked = True
        SuGridColumn3.Scrollbar = PrilaLio.SUGridScrollBar.None
        SuGridColumn3.ToolTipType = PrilaLio.SUGridToolTipType.GridEllipsis_Cte
        SuGridColumn3.VListStyle = 0
        SuGridColumn3.Width = 25
        SuGridColumn3.ZeroIsValid = False
        SuGridColumn4.Alignment = PrilaLio.SUGridAlignment.LeftAlign
        SuGridColumn4.Editable = True
        SuGridColumn4.Header = "Operador"
        SuGridColumn4.HeaderAlign = PrilaLio.SUGridAlignment.LeftAlign
        SuGridColumn4.Length = 0
        SuGridColumn4.Scrollbar = PrilaLio.SUGridScrollBar.None
        SuGridVListItem8.Data = ">"
        SuGridVListItem8.Text = "> Maior"
        SuGridVListItem9.Data = "<"
        SuGridVListItem9.Text = "< Menor"
        SuGridVListItem10.Data = "="
        SuGridVListItem10.Text = "= Igual"
        SuGridVListItem11.Data = "<>"
        SuGridVListItem11.Text = "<> Diferente"
        SuGridVListItem12.Data = ">="
        SuGridVListItem12.Text = ">= Maior ou igual"
        SuGridVListItem13.Data = "<="
        SuGridVListItem13.Text = "<= Menor ou igual"
        SuGridVListItem14.Data = "abc*"
        SuGridVListItem14.Text = "abc* Começa"
        SuGridVListItem15.Data = "*abc"
        SuGridVListItem15.Text = "*abc Termina"
        SuGridVListItem16.Data = "*abc*"
        SuGridVListItem16.Text = "*abc* Possui"
        SuGridColumn4.VList.Add(SuGridVListItem8)
        SuGridColumn4.VList.Add(SuGridVListItem9)
        SuGridColumn4.VList.Add(SuGridVListItem10)
        SuGridColumn4.VList.Add(SuGridVListItem11)
        SuGridColumn4.VList.Add(SuGridVListItem12)
        SuGridColumn4.VList.Add(SuGridVListItem13)
        SuGridColumn4.VList.Add(SuGridVListItem14)
        SuGridColumn4.VList.Add(SuGridVListItem15)
        SuGridColumn4.VList.Add(SuGridVListItem16)
        SuGridColumn4.VListStyle = 17
        SuGridColumn4.VListTranslate = True
        SuGridColumn4.VListType = PrilaLio.SUGridVListType.UserVList_NoMask
        SuGridColumn4.Width = 18
        SuGridColumn4.ZeroIsValid = False
        SuGridColumn5.Alignment = PrilaLio.SUGridAlignment.LeftAlign
        SuGridColumn5.Editable = True
        SuGridColumn5.Header = "Valor"
        SuGridColumn5.HeaderAlign = PrilaLio.SUGridAlignment.LeftAlign
        SuGridColumn5.Length = 30
        SuGridColumn5.Scrollbar = PrilaLio.SUGridScrollBar.None
        SuGridColumn5.ToolTipType = PrilaLio.SUGridToolTipType.GridEllipsis_Cte
        SuGridColumn5.VListStyle = 0
        SuGridColumn5.Width = 21
        SuGridColumn5.ZeroIsValid = False
        SuGridColumn6.Alignment = PrilaLio.SUGridAlignment.LeftAlign
        SuGridColumn6.Header = "Descrição"
        SuGridColumn6.HeaderAlign = PrilaLio.SUGridAlignment.LeftAlign
        SuGridColumn6.Scrollbar = PrilaLio.SUGridScrollBar.None
        SuGridColumn6.ToolTipType = PrilaLio.SUGridToolTipType.GridEllipsis_Cte
        SuGridColumn6.VListStyle = 0
        SuGridColumn6.Width = 24
        SuGridColumn6.ZeroIsValid = False
        SuGridColumn7.Editable = True
        SuGridColumn7.Header = ")"
        SuGridColumn7.Length = 6
        SuGridColumn7.Scrollbar = PrilaLio.SUGridScrollBar.None
        SuGridVListItem17.Data = " "
        SuGridVListItem17.Text = ""
        SuGridVListItem18.Data = ")"
        SuGridVListItem18.Text = ""
        SuGridVListItem19.Data = "))"
        SuGridVListItem19.Text = ""
        SuGridVListItem20.Data = ")))"
        SuGridVListItem20.Text = ""
        SuGridColumn7.VList.Add(SuGridVListItem17)
        SuGridColumn7.VList.Add(SuGridVListItem18)
        SuGridColumn7.VList.Add(SuGridVListItem19)
        SuGridColumn7.VList.Add(SuGridVListItem20)
        SuGridColumn7.VListStyle = 1
        SuGridColumn7.VListType = PrilaLio.SUGridVListType.UserVList_NoMask
        SuGridColumn7.Width = 4
        SuGridColumn7.ZeroIsValid = False
        SuGridLayout1.Columns.Add(SuGridColumn1)
        SuGridLayout1.Columns.Add(SuGridColumn2)
        SuGridLayout1.Columns.Add(SuGridColumn3)
        SuGridLayout1.Columns.Add(SuGridColumn4)
        SuGridLayout1.Columns.Add(SuGridColumn5)
        SuGridLayout1.Columns.Add(SuGridColumn6)
        SuGridLayout1.Columns.Add(SuGridColumn7)
        Me.trgCondicoes.Layouts.Add(SuGridLayout1)
        Me.trgCondicoes.Location = New System.Drawing.Point(4, 56)
        Me.trgCondicoes.Name = "trgCondicoes"
        Me.trgCondicoes.RemoveEmptyRowOnExit = True
        Me.trgCondicoes.Size = New System.Drawing.Size(661, 214)
        Me.trgCondicoes.TabIndex = 4
        Me.trgCondicoes.UserLayout = False
        '
        'trgAtribuicoes
        '
        Me.trgAtribuicoes.AutoRedraw = True
        Me.trgAtribuicoes.Editable = True
        Me.trgAtribuicoes.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vb6FSSolid
        Me.trgAtribuicoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgAtribuicoes.KeyPreview = True
        SuGridColumn8.Alignment = PrilaLio.SUGridAlignment.LeftAlign
        SuGridColumn8.Header = "Campo"
        SuGridColumn8.HeaderAlign = PrilaLio.SUGridAlignment.LeftAlign
        SuGridColumn8.Scrollbar = PrilaLio.SUGridScrollBar.None
        SuGridColumn8.VListStyle = 0
        SuGridColumn8.Width = 40
        SuGridColumn8.ZeroIsValid = False
        SuGridColumn9.Alignment = PrilaLio.SUGridAlignment.LeftAlign
        SuGridColumn9.Editable = True
        SuGridColumn9.Header = "Valor"
        SuGridColumn9.HeaderAlign = PrilaLio.SUGridAlignment.LeftAlign
        SuGridColumn9.Length = 50
        SuGridColumn9.Scrollbar = PrilaLio.SUGridScrollBar.None
        SuGridColumn9.ToolTipType = PrilaLio.SUGridToolTipType.GridEllipsis_Cte
        SuGridColumn9.VListStyle = 0
        SuGridColumn9.Width = 18
        SuGridColumn9.ZeroIsValid = False
        SuGridColumn10.Alignment = PrilaLio.SUGridAlignment.LeftAlign
        SuGridColumn10.Header = "Descrição"
        SuGridColumn10.HeaderAlign = PrilaLio.SUGridAlignment.LeftAlign
        SuGridColumn10.Scrollbar = PrilaLio.SUGridScrollBar.None
        SuGridColumn10.ToolTipType = PrilaLio.SUGridToolTipType.GridEllipsis_Cte
        SuGridColumn10.VListStyle = 0
        SuGridColumn10.Width = 30
        SuGridColumn10.ZeroIsValid = False
        SuGridLayout2.Columns.Add(SuGridColumn8)
        SuGridLayout2.Columns.Add(SuGridColumn9)
        SuGridLayout2.Columns.Add(SuGridColumn10)
        Me.trgAtribuicoes.Layouts.Add(SuGridLayout2)
        Me.trgAtribuicoes.Location = New System.Drawing.Point(4, 304)
        Me.trgAtribuicoes.Name = "trgAtribuicoes"
        Me.trgAtribuicoes.Size = New System.Drawing.Size(661, 214)
        Me.trgAtribuicoes.TabIndex = 5
        Me.trgAtribuicoes.UserLayout = False
        '
        'lblInstrucoes
        '
        Me.lblInstrucoes.BackColor = System.Drawing.SystemColors.Control
        Me.lblInstrucoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstrucoes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInstrucoes.Location = New System.Drawing.Point(89, 280)
        Me.lblInstrucoes.Name = "lblInstrucoes"
        Me.lblInstrucoes.Size = New System.Drawing.Size(549, 17)
        Me.lblInstrucoes.TabIndex = 26
        '
        'lblServico
        '
        Me.lblServico.BackColor = System.Drawing.SystemColors.Control
        Me.lblServico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblServico.Location = New System.Drawing.Point(4, 280)
        Me.lblServico.Name = "lblServico"
        Me.lblServico.Size = New System.Drawing.Size(81, 17)
        Me.lblServico.TabIndex = 25
        Me.lblServico.Text = "Serviço DLL:"
        '
        'lblVersaoRegra
        '
        Me.lblVersaoRegra.BackColor = System.Drawing.SystemColors.Control
        Me.lblVersaoRegra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersaoRegra.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVersaoRegra.Location = New System.Drawing.Point(432, 29)
        Me.lblVersaoRegra.Name = "lblVersaoRegra"
        Me.lblVersaoRegra.Size = New System.Drawing.Size(49, 13)
        Me.lblVersaoRegra.TabIndex = 24
        Me.lblVersaoRegra.Text = "Versão: "
        '
        'lblNrVersao
        '
        Me.lblNrVersao.BackColor = System.Drawing.SystemColors.Control
        Me.lblNrVersao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNrVersao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNrVersao.Location = New System.Drawing.Point(484, 29)
        Me.lblNrVersao.Name = "lblNrVersao"
        Me.lblNrVersao.Size = New System.Drawing.Size(57, 13)
        Me.lblNrVersao.TabIndex = 23
        '
        'ocxAbas_TabPage1
        '
        Me.ocxAbas_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.ocxAbas_TabPage1.Controls.Add(Me.txtScript)
        Me.ocxAbas_TabPage1.Controls.Add(Me.cmdMontaScript)
        Me.ocxAbas_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxAbas_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.ocxAbas_TabPage1.Name = "ocxAbas_TabPage1"
        Me.ocxAbas_TabPage1.Size = New System.Drawing.Size(669, 535)
        Me.ocxAbas_TabPage1.TabIndex = 1
        Me.ocxAbas_TabPage1.Text = "Script"
        '
        'txtScript
        '
        Me.txtScript.Enabled = False
        Me.txtScript.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtScript.Location = New System.Drawing.Point(12, 56)
        Me.txtScript.Multiline = True
        Me.txtScript.Name = "txtScript"
        Me.txtScript.ScrollBars = VBLibrary.VBRUN.ScrollBarConstants.vbBoth
        Me.txtScript.Size = New System.Drawing.Size(657, 485)
        Me.txtScript.TabIndex = 20
        Me.txtScript.WordWrap = False
        '
        'cmdMontaScript
        '
        Me.cmdMontaScript.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMontaScript.Enabled = False
        Me.cmdMontaScript.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMontaScript.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMontaScript.Location = New System.Drawing.Point(12, 28)
        Me.cmdMontaScript.Name = "cmdMontaScript"
        Me.cmdMontaScript.Size = New System.Drawing.Size(73, 21)
        Me.cmdMontaScript.TabIndex = 21
        Me.cmdMontaScript.Text = "Monta Script"
        Me.cmdMontaScript.UseVisualStyleBackColor = False
        '
        'ocxAbas_TabPage2
        '
        Me.ocxAbas_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.ocxAbas_TabPage2.Controls.Add(Me.trgHistorico)
        Me.ocxAbas_TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxAbas_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.ocxAbas_TabPage2.Name = "ocxAbas_TabPage2"
        Me.ocxAbas_TabPage2.Size = New System.Drawing.Size(669, 535)
        Me.ocxAbas_TabPage2.TabIndex = 2
        Me.ocxAbas_TabPage2.Text = "Histórico"
        '
        'trgHistorico
        '
        Me.trgHistorico.AutoRedraw = True
        Me.trgHistorico.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vb6FSSolid
        Me.trgHistorico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgHistorico.KeyPreview = True
        SuGridColumn11.Alignment = PrilaLio.SUGridAlignment.LeftAlign
        SuGridColumn11.Header = "Nome"
        SuGridColumn11.HeaderAlign = PrilaLio.SUGridAlignment.LeftAlign
        SuGridColumn11.Mask = "&&&&&"
        SuGridColumn11.Scrollbar = PrilaLio.SUGridScrollBar.None
        SuGridColumn11.VListStyle = 0
        SuGridColumn11.Width = 35
        SuGridColumn11.ZeroIsValid = False
        SuGridColumn12.Alignment = PrilaLio.SUGridAlignment.CenterAlign
        SuGridColumn12.DataType = PrilaLio.SUGridColumnDataType.NumericPositive
        SuGridColumn12.Header = "Versão"
        SuGridColumn12.HeaderAlign = PrilaLio.SUGridAlignment.CenterAlign
        SuGridColumn12.Length = 0
        SuGridColumn12.Mask = "####"
        SuGridColumn12.Scrollbar = PrilaLio.SUGridScrollBar.None
        SuGridColumn12.VListStyle = 0
        SuGridColumn12.Width = 8
        SuGridColumn12.ZeroIsValid = False
        SuGridColumn13.Header = "Data"
        SuGridColumn13.Scrollbar = PrilaLio.SUGridScrollBar.None
        SuGridColumn13.VListStyle = 0
        SuGridColumn13.Width = 20
        SuGridColumn13.ZeroIsValid = False
        SuGridColumn14.Alignment = PrilaLio.SUGridAlignment.LeftAlign
        SuGridColumn14.Header = "Usuário"
        SuGridColumn14.HeaderAlign = PrilaLio.SUGridAlignment.LeftAlign
        SuGridColumn14.Length = 0
        SuGridColumn14.Scrollbar = PrilaLio.SUGridScrollBar.None
        SuGridColumn14.VListStyle = 0
        SuGridColumn14.ZeroIsValid = False
        SuGridColumn15.Alignment = PrilaLio.SUGridAlignment.LeftAlign
        SuGridColumn15.Header = "Grupo"
        SuGridColumn15.HeaderAlign = PrilaLio.SUGridAlignment.LeftAlign
        SuGridColumn15.Scrollbar = PrilaLio.SUGridScrollBar.None
        SuGridColumn15.VListStyle = 0
        SuGridColumn15.Width = 22
        SuGridColumn15.ZeroIsValid = False
        SuGridLayout3.Columns.Add(SuGridColumn11)
        SuGridLayout3.Columns.Add(SuGridColumn12)
        SuGridLayout3.Columns.Add(SuGridColumn13)
        SuGridLayout3.Columns.Add(SuGridColumn14)
        SuGridLayout3.Columns.Add(SuGridColumn15)
        Me.trgHistorico.Layouts.Add(SuGridLayout3)
        Me.trgHistorico.Location = New System.Drawing.Point(8, 32)
        Me.trgHistorico.Name = "trgHistorico"
        Me.trgHistorico.Size = New System.Drawing.Size(661, 502)
        Me.trgHistorico.TabIndex = 7
        Me.trgHistorico.TabStop = False
        Me.trgHistorico.UserLayout = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "G"
        SuButtonBarButton1.Default = True
        SuButtonBarButton1.Enabled = False
        SuButtonBarButton1.Text = "Grava"
        SuButtonBarButton2.AccessKey = "N"
        SuButtonBarButton2.Enabled = False
        SuButtonBarButton2.Picture = CType(resources.GetObject("SuButtonBarButton2.Picture"), System.Drawing.Image)
        SuButtonBarButton2.Text = "Novo"
        SuButtonBarButton3.AccessKey = "D"
        SuButtonBarButton3.Enabled = False
        SuButtonBarButton3.Picture = CType(resources.GetObject("SuButtonBarButton3.Picture"), System.Drawing.Image)
        SuButtonBarButton3.Text = "Duplica"
        SuButtonBarButton4.AccessKey = "E"
        SuButtonBarButton4.CausesValidation = False
        SuButtonBarButton4.Default = True
        SuButtonBarButton4.Text = "Exclui"
        SuButtonBarButton5.AccessKey = "F"
        SuButtonBarButton5.Enabled = False
        SuButtonBarButton5.Picture = CType(resources.GetObject("SuButtonBarButton5.Picture"), System.Drawing.Image)
        SuButtonBarButton5.Text = "Filtro"
        SuButtonBarButton6.AccessKey = "V"
        SuButtonBarButton6.Enabled = False
        SuButtonBarButton6.Picture = CType(resources.GetObject("SuButtonBarButton6.Picture"), System.Drawing.Image)
        SuButtonBarButton6.Text = "Valida"
        SuButtonBarButton7.AccessKey = "I"
        SuButtonBarButton7.Picture = CType(resources.GetObject("SuButtonBarButton7.Picture"), System.Drawing.Image)
        SuButtonBarButton7.Text = "Importa"
        SuButtonBarButton8.AccessKey = "X"
        SuButtonBarButton8.Picture = CType(resources.GetObject("SuButtonBarButton8.Picture"), System.Drawing.Image)
        SuButtonBarButton8.Text = "Exporta"
        SuButtonBarButton9.AccessKey = "Z"
        SuButtonBarButton9.Enabled = False
        SuButtonBarButton9.Picture = CType(resources.GetObject("SuButtonBarButton9.Picture"), System.Drawing.Image)
        SuButtonBarButton9.Text = "Visualiza"
        SuButtonBarButton10.AccessKey = "L"
        SuButtonBarButton10.CausesValidation = False
        SuButtonBarButton10.Default = True
        SuButtonBarButton10.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton4)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton5)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton6)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton7)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton8)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton9)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton10)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(1008, 39)
        Me.sbbButtonBar.TabIndex = 6
        '
        'chkExportacao
        '
        Me.chkExportacao.BackColor = System.Drawing.SystemColors.Control
        Me.chkExportacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkExportacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkExportacao.Location = New System.Drawing.Point(16, 608)
        Me.chkExportacao.Name = "chkExportacao"
        Me.chkExportacao.Size = New System.Drawing.Size(137, 17)
        Me.chkExportacao.TabIndex = 18
        Me.chkExportacao.Text = "&Modo exportação"
        Me.chkExportacao.UseVisualStyleBackColor = False
        '
        'tvwRegras
        '
        Me.tvwRegras.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvwRegras.FullRowSelect = True
        Me.tvwRegras.HideSelection = False
        Me.tvwRegras.ImageIndex = 0
        Me.tvwRegras.ImageList = Me.ImageList1
        Me.tvwRegras.Indent = 20
        Me.tvwRegras.LabelEdit = VBLibrary.MSComctlLib.LabelEditConstants.tvwManual
        Me.tvwRegras.Location = New System.Drawing.Point(0, 68)
        Me.tvwRegras.Name = "tvwRegras"
        Me.tvwRegras.SelectedImageIndex = 0
        Me.tvwRegras.Size = New System.Drawing.Size(322, 533)
        Me.tvwRegras.TabIndex = 0
        '
        'chkSomenteAtivas
        '
        Me.chkSomenteAtivas.BackColor = System.Drawing.SystemColors.Control
        Me.chkSomenteAtivas.Checked = True
        Me.chkSomenteAtivas.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSomenteAtivas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSomenteAtivas.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSomenteAtivas.Location = New System.Drawing.Point(116, 44)
        Me.chkSomenteAtivas.Name = "chkSomenteAtivas"
        Me.chkSomenteAtivas.Size = New System.Drawing.Size(113, 17)
        Me.chkSomenteAtivas.TabIndex = 16
        Me.chkSomenteAtivas.Text = "Somente a&tivas"
        Me.chkSomenteAtivas.UseVisualStyleBackColor = False
        '
        'chkFiltro
        '
        Me.chkFiltro.BackColor = System.Drawing.SystemColors.Control
        Me.chkFiltro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFiltro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkFiltro.Location = New System.Drawing.Point(8, 44)
        Me.chkFiltro.Name = "chkFiltro"
        Me.chkFiltro.Size = New System.Drawing.Size(97, 17)
        Me.chkFiltro.TabIndex = 15
        Me.chkFiltro.Text = "A&plicar filtro"
        Me.chkFiltro.UseVisualStyleBackColor = False
        '
        'frmEditorRegras
        '
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(1008, 631)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.lvwRegras)
        Me.Controls.Add(Me.ocxAbas)
        Me.Controls.Add(Me.chkExportacao)
        Me.Controls.Add(Me.tvwRegras)
        Me.Controls.Add(Me.chkSomenteAtivas)
        Me.Controls.Add(Me.chkFiltro)
        Me.Controls.Add(Me.lvwRegras_Control)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(100, 92)
        Me.Name = "frmEditorRegras"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Editor de Regras"
        CType(Me.ImageList1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvwRegras, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ocxAbas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ocxAbas.ResumeLayout(False)
        Me.ocxAbas_TabPage0.ResumeLayout(False)
        CType(Me.picChamada, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picChamada.ResumeLayout(False)
        Me.fraChamada.ResumeLayout(False)
        Me.fraLimite.ResumeLayout(False)
        CType(Me.mskLimiteMinimo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskPeloMenos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskLimiteMaximo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRegra, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picRegra.ResumeLayout(False)
        CType(Me.mskNomeRegra, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgCondicoes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgAtribuicoes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ocxAbas_TabPage1.ResumeLayout(False)
        Me.ocxAbas_TabPage1.PerformLayout()
        Me.ocxAbas_TabPage2.ResumeLayout(False)
        CType(Me.trgHistorico, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
