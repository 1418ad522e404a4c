<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIntegraProcSAJ
    Inherits PrilaLio.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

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
        Dim SuGridLayout3 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn5 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem5 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem6 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridColumn16 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem3 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIntegraProcSAJ))
        Dim SuGridColumn17 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem4 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridColumn18 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem8 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn3 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn4 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn29 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.tabDados = New PrilaLio.SUSSTab()
        Me.tabDados_TabPage0 = New System.Windows.Forms.TabPage()
        Me.optPetIntermediaria = New PrilaLio.SUOptionButton()
        Me.optPetInicial = New PrilaLio.SUOptionButton()
        Me.mskdtInclusaoInicial = New PrilaLio.BravoVex()
        Me.mskcdProcessoInicial = New PrilaLio.BravoVex()
        Me.mskcdProcessoFinal = New PrilaLio.BravoVex()
        Me.mskdtInclusaoFinal = New PrilaLio.BravoVex()
        Me.Label = New PrilaLio.SULabel()
        Me.tabDados_TabPage1 = New System.Windows.Forms.TabPage()
        Me.trgProcessos = New PrilaLio.SUGrid()
        Me.cmdTodos = New PrilaLio.SUCommandButton()
        Me.cmdIntegra = New PrilaLio.SUCommandButton()
        Me.pgbIntegracao = New PrilaLio.SUProgressBar()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.imgListOpcoes = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.tabDados,System.ComponentModel.ISupportInitialize).BeginInit
        Me.tabDados.SuspendLayout()
        Me.tabDados_TabPage0.SuspendLayout()
        CType(Me.mskdtInclusaoInicial,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.mskcdProcessoInicial,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.mskcdProcessoFinal,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.mskdtInclusaoFinal,System.ComponentModel.ISupportInitialize).BeginInit
        Me.tabDados_TabPage1.SuspendLayout()
        CType(Me.trgProcessos,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.sbbButtonBar,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'tabDados
        '
        Me.tabDados.Controls.Add(Me.tabDados_TabPage0)
        Me.tabDados.Controls.Add(Me.tabDados_TabPage1)
        Me.tabDados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.tabDados.ItemSize = New System.Drawing.Size(62, 20)
        Me.tabDados.Location = New System.Drawing.Point(1, 45)
        Me.tabDados.Multiline = true
        Me.tabDados.Name = "tabDados"
        Me.tabDados.SelectedIndex = 0
        Me.tabDados.ShowToolTips = true
        Me.tabDados.Size = New System.Drawing.Size(713, 275)
        Me.tabDados.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabDados.Tab = 0
        Me.tabDados.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.tabDados.TabIndex = 10
        Me.tabDados.TabMaxWidth = 0!
        '
        'tabDados_TabPage0
        '
        Me.tabDados_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.tabDados_TabPage0.Controls.Add(Me.optPetIntermediaria)
        Me.tabDados_TabPage0.Controls.Add(Me.optPetInicial)
        Me.tabDados_TabPage0.Controls.Add(Me.mskdtInclusaoInicial)
        Me.tabDados_TabPage0.Controls.Add(Me.mskcdProcessoInicial)
        Me.tabDados_TabPage0.Controls.Add(Me.mskcdProcessoFinal)
        Me.tabDados_TabPage0.Controls.Add(Me.mskdtInclusaoFinal)
        Me.tabDados_TabPage0.Controls.Add(Me.Label)
        Me.tabDados_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.tabDados_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.tabDados_TabPage0.Name = "tabDados_TabPage0"
        Me.tabDados_TabPage0.Size = New System.Drawing.Size(705, 247)
        Me.tabDados_TabPage0.TabIndex = 0
        Me.tabDados_TabPage0.Text = "Argumentos de Consulta"
        '
        'optPetIntermediaria
        '
        Me.optPetIntermediaria.BackColor = System.Drawing.SystemColors.Control
        Me.optPetIntermediaria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.optPetIntermediaria.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPetIntermediaria.Location = New System.Drawing.Point(393, 48)
        Me.optPetIntermediaria.Name = "optPetIntermediaria"
        Me.optPetIntermediaria.Size = New System.Drawing.Size(245, 23)
        Me.optPetIntermediaria.TabIndex = 1
        Me.optPetIntermediaria.TabStop = true
        Me.optPetIntermediaria.Text = "Peticionamento Intermediário"
        Me.optPetIntermediaria.UseVisualStyleBackColor = false
        '
        'optPetInicial
        '
        Me.optPetInicial.BackColor = System.Drawing.SystemColors.Control
        Me.optPetInicial.Checked = true
        Me.optPetInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.optPetInicial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPetInicial.Location = New System.Drawing.Point(223, 50)
        Me.optPetInicial.Name = "optPetInicial"
        Me.optPetInicial.Size = New System.Drawing.Size(135, 23)
        Me.optPetInicial.TabIndex = 0
        Me.optPetInicial.TabStop = true
        Me.optPetInicial.Text = "Peticionamento Inicial"
        Me.optPetInicial.UseVisualStyleBackColor = false
        '
        'mskdtInclusaoInicial
        '
        Me.mskdtInclusaoInicial.Caption = "Data inicial de inclusão:"
        Me.mskdtInclusaoInicial.ConsiderNullAsZero = false
        Me.mskdtInclusaoInicial.DataType = PrilaLio.BravoVexDataType.Date
        Me.mskdtInclusaoInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mskdtInclusaoInicial.KeyPreview = true
        Me.mskdtInclusaoInicial.Location = New System.Drawing.Point(105, 144)
        Me.mskdtInclusaoInicial.Mask = "DD/MM/YYYY"
        Me.mskdtInclusaoInicial.Name = "mskdtInclusaoInicial"
        Me.mskdtInclusaoInicial.Size = New System.Drawing.Size(201, 20)
        Me.mskdtInclusaoInicial.TabIndex = 4
        '
        'mskcdProcessoInicial
        '
        Me.mskcdProcessoInicial.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdProcessoInicial.Caption = "Processo inicial:"
        Me.mskcdProcessoInicial.ConsiderNullAsZero = false
        Me.mskcdProcessoInicial.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdProcessoInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mskcdProcessoInicial.HelpButton = true
        Me.mskcdProcessoInicial.KeyPreview = true
        Me.mskcdProcessoInicial.Location = New System.Drawing.Point(141, 84)
        Me.mskcdProcessoInicial.Mask = "#######"
        Me.mskcdProcessoInicial.Name = "mskcdProcessoInicial"
        Me.mskcdProcessoInicial.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdProcessoInicial.Size = New System.Drawing.Size(167, 20)
        Me.mskcdProcessoInicial.TabIndex = 2
        '
        'mskcdProcessoFinal
        '
        Me.mskcdProcessoFinal.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdProcessoFinal.Caption = "Processo final:"
        Me.mskcdProcessoFinal.ConsiderNullAsZero = false
        Me.mskcdProcessoFinal.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdProcessoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mskcdProcessoFinal.HelpButton = true
        Me.mskcdProcessoFinal.KeyPreview = true
        Me.mskcdProcessoFinal.Location = New System.Drawing.Point(145, 108)
        Me.mskcdProcessoFinal.Mask = "#######"
        Me.mskcdProcessoFinal.Name = "mskcdProcessoFinal"
        Me.mskcdProcessoFinal.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdProcessoFinal.Size = New System.Drawing.Size(163, 20)
        Me.mskcdProcessoFinal.TabIndex = 3
        '
        'mskdtInclusaoFinal
        '
        Me.mskdtInclusaoFinal.Caption = "Data final de inclusão:"
        Me.mskdtInclusaoFinal.ConsiderNullAsZero = false
        Me.mskdtInclusaoFinal.DataType = PrilaLio.BravoVexDataType.Date
        Me.mskdtInclusaoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mskdtInclusaoFinal.KeyPreview = true
        Me.mskdtInclusaoFinal.Location = New System.Drawing.Point(109, 168)
        Me.mskdtInclusaoFinal.Mask = "DD/MM/YYYY"
        Me.mskdtInclusaoFinal.Name = "mskdtInclusaoFinal"
        Me.mskdtInclusaoFinal.Size = New System.Drawing.Size(197, 20)
        Me.mskdtInclusaoFinal.TabIndex = 5
        '
        'Label
        '
        Me.Label.BackColor = System.Drawing.SystemColors.Control
        Me.Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label.Location = New System.Drawing.Point(157, 53)
        Me.Label.Name = "Label"
        Me.Label.Size = New System.Drawing.Size(58, 23)
        Me.Label.TabIndex = 12
        Me.Label.Text = "Operação:"
        '
        'tabDados_TabPage1
        '
        Me.tabDados_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.tabDados_TabPage1.Controls.Add(Me.trgProcessos)
        Me.tabDados_TabPage1.Controls.Add(Me.cmdTodos)
        Me.tabDados_TabPage1.Controls.Add(Me.cmdIntegra)
        Me.tabDados_TabPage1.Controls.Add(Me.pgbIntegracao)
        Me.tabDados_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.tabDados_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.tabDados_TabPage1.Name = "tabDados_TabPage1"
        Me.tabDados_TabPage1.Size = New System.Drawing.Size(705, 247)
        Me.tabDados_TabPage1.TabIndex = 1
        Me.tabDados_TabPage1.Text = "Processos Disponíveis para Integração"
        '
        'trgProcessos
        '
        Me.trgProcessos.AutoRedraw = true
        Me.trgProcessos.Editable = true
        Me.trgProcessos.FillStyle = VBRUN.FillStyleConstants.vbFSSolid
        Me.trgProcessos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.trgProcessos.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgProcessos.KeyPreview = true
        SuGridColumn5.Editable = true
        SuGridColumn5.Header = "Processar?"
        SuGridColumn5.Length = 0
        SuGridColumn5.Scrollbar = PrilaLio.SUGridScrollBar.Aways
        SuGridVListItem5.Data = "Não"
        SuGridVListItem5.Text = ""
        SuGridVListItem6.Data = "Sim"
        SuGridVListItem6.Text = ""
        SuGridColumn5.VList.Add(SuGridVListItem5)
        SuGridColumn5.VList.Add(SuGridVListItem6)
        SuGridColumn5.VListStyle = PrilaLio.SUGridVListStyle.Translate
        SuGridColumn5.VListType = PrilaLio.SUGridVListType.Combo
        SuGridColumn5.Width = 10
        SuGridColumn5.ZeroIsValid = false
        SuGridColumn16.Header = "Anexar"
        SuGridColumn16.Mask = "&&&&&"
        SuGridColumn16.Scrollbar = PrilaLio.SUGridScrollBar.Aways
        SuGridColumn16.Visible = false
        SuGridVListItem3.Data = " "
        SuGridVListItem3.Picture = CType(resources.GetObject("SuGridVListItem3.Picture"),System.Drawing.Image)
        SuGridVListItem3.Text = ""
        SuGridColumn16.VList.Add(SuGridVListItem3)
        SuGridColumn16.VListDefault = 1
        SuGridColumn16.VListStyle = PrilaLio.SUGridVListStyle.Text
        SuGridColumn16.VListTranslate = true
        SuGridColumn16.Width = 6
        SuGridColumn16.ZeroIsValid = false
        SuGridColumn17.Header = "Descartar"
        SuGridColumn17.Mask = "&&&&&"
        SuGridColumn17.Scrollbar = PrilaLio.SUGridScrollBar.Aways
        SuGridColumn17.Visible = false
        SuGridVListItem4.Data = " "
        SuGridVListItem4.Picture = CType(resources.GetObject("SuGridVListItem4.Picture"),System.Drawing.Image)
        SuGridVListItem4.Text = ""
        SuGridColumn17.VList.Add(SuGridVListItem4)
        SuGridColumn17.VListDefault = 1
        SuGridColumn17.VListStyle = PrilaLio.SUGridVListStyle.Text
        SuGridColumn17.VListTranslate = true
        SuGridColumn17.Width = 8
        SuGridColumn17.ZeroIsValid = false
        SuGridColumn18.Header = "Visualizar"
        SuGridColumn18.Mask = "&&&&&"
        SuGridColumn18.Scrollbar = PrilaLio.SUGridScrollBar.Aways
        SuGridColumn18.Visible = false
        SuGridVListItem8.Data = " "
        SuGridVListItem8.Picture = CType(resources.GetObject("SuGridVListItem5.Picture"),System.Drawing.Image)
        SuGridVListItem8.Text = ""
        SuGridColumn18.VList.Add(SuGridVListItem8)
        SuGridColumn18.VListDefault = 1
        SuGridColumn18.VListStyle = PrilaLio.SUGridVListStyle.Text
        SuGridColumn18.VListTranslate = true
        SuGridColumn18.Width = 10
        SuGridColumn18.ZeroIsValid = false
        SuGridColumn1.Alignment = PrilaLio.SUGridAlignment.Right
        SuGridColumn1.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn1.Header = "Código"
        SuGridColumn1.HeaderAlign = PrilaLio.SUGridAlignment.Right
        SuGridColumn1.Length = 0
        SuGridColumn1.Mask = "#######"
        SuGridColumn1.Scrollbar = PrilaLio.SUGridScrollBar.Aways
        SuGridColumn1.VListStyle = PrilaLio.SUGridVListStyle.Combo
        SuGridColumn1.Width = 10
        SuGridColumn1.ZeroIsValid = false
        SuGridColumn3.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn3.DataType = PrilaLio.SUGridColumnDataType.Date
        SuGridColumn3.Header = "Data de inclusão"
        SuGridColumn3.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn3.Mask = "DD/MM/YYYY"
        SuGridColumn3.Scrollbar = PrilaLio.SUGridScrollBar.Aways
        SuGridColumn3.VListStyle = PrilaLio.SUGridVListStyle.Combo
        SuGridColumn3.ZeroIsValid = false
        SuGridColumn4.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn4.Header = "Pasta"
        SuGridColumn4.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn4.Scrollbar = PrilaLio.SUGridScrollBar.Aways
        SuGridColumn4.VListStyle = PrilaLio.SUGridVListStyle.Combo
        SuGridColumn4.ZeroIsValid = false
        SuGridColumn29.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn29.Header = "Réu"
        SuGridColumn29.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn29.Scrollbar = PrilaLio.SUGridScrollBar.Aways
        SuGridColumn29.VListStyle = PrilaLio.SUGridVListStyle.Combo
        SuGridColumn29.Width = 30
        SuGridColumn29.ZeroIsValid = false
        SuGridLayout3.Columns.Add(SuGridColumn5)
        SuGridLayout3.Columns.Add(SuGridColumn16)
        SuGridLayout3.Columns.Add(SuGridColumn17)
        SuGridLayout3.Columns.Add(SuGridColumn18)
        SuGridLayout3.Columns.Add(SuGridColumn1)
        SuGridLayout3.Columns.Add(SuGridColumn3)
        SuGridLayout3.Columns.Add(SuGridColumn4)
        SuGridLayout3.Columns.Add(SuGridColumn29)
        Me.trgProcessos.Layouts.Add(SuGridLayout3)
        Me.trgProcessos.LineInsertType = PrilaLio.SUGridLineInsertType.TabOnly
        Me.trgProcessos.Location = New System.Drawing.Point(9, 12)
        Me.trgProcessos.Name = "trgProcessos"
        Me.trgProcessos.Size = New System.Drawing.Size(684, 160)
        Me.trgProcessos.TabIndex = 6
        '
        'cmdTodos
        '
        Me.cmdTodos.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTodos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cmdTodos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTodos.Location = New System.Drawing.Point(8, 179)
        Me.cmdTodos.Name = "cmdTodos"
        Me.cmdTodos.Size = New System.Drawing.Size(129, 25)
        Me.cmdTodos.TabIndex = 7
        Me.cmdTodos.Text = "Marcar todos"
        Me.cmdTodos.UseVisualStyleBackColor = false
        '
        'cmdIntegra
        '
        Me.cmdIntegra.BackColor = System.Drawing.SystemColors.Control
        Me.cmdIntegra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cmdIntegra.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdIntegra.Location = New System.Drawing.Point(301, 177)
        Me.cmdIntegra.Name = "cmdIntegra"
        Me.cmdIntegra.Size = New System.Drawing.Size(391, 25)
        Me.cmdIntegra.TabIndex = 8
        Me.cmdIntegra.Text = "Integrar com Tgalnovio de Justiça"
        Me.cmdIntegra.UseVisualStyleBackColor = false
        '
        'pgbIntegracao
        '
        Me.pgbIntegracao.Align = VBRUN.AlignConstants.vbAlignNone
        Me.pgbIntegracao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.pgbIntegracao.Location = New System.Drawing.Point(9, 212)
        Me.pgbIntegracao.Name = "pgbIntegracao"
        Me.pgbIntegracao.Size = New System.Drawing.Size(682, 25)
        Me.pgbIntegracao.TabIndex = 11
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "L"
        SuButtonBarButton1.CausesValidation = false
        SuButtonBarButton1.Default = true
        SuButtonBarButton1.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.sbbButtonBar.KeyPreview = true
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(714, 39)
        Me.sbbButtonBar.TabIndex = 9
        '
        'imgListOpcoes
        '
        Me.imgListOpcoes.ImageStream = CType(resources.GetObject("imgListOpcoes.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.imgListOpcoes.TransparentColor = System.Drawing.Color.Transparent
        Me.imgListOpcoes.Images.SetKeyName(0, "Anexar")
        Me.imgListOpcoes.Images.SetKeyName(1, "Descartar")
        Me.imgListOpcoes.Images.SetKeyName(2, "Visualizar")
        '
        'frmIntegraProcSAJ
        '
        Me.BorderStyle = VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(714, 324)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.tabDados)
        Me.HelpContextID = 100084000
        Me.KeyPreview = true
        Me.Location = New System.Drawing.Point(0, 1)
        Me.MaxButton = false
        Me.MDIChild = true
        Me.Name = "frmIntegraProcSAJ"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Integra Processos SAJ"
        CType(Me.tabDados,System.ComponentModel.ISupportInitialize).EndInit
        Me.tabDados.ResumeLayout(false)
        Me.tabDados_TabPage0.ResumeLayout(false)
        CType(Me.mskdtInclusaoInicial,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.mskcdProcessoInicial,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.mskcdProcessoFinal,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.mskdtInclusaoFinal,System.ComponentModel.ISupportInitialize).EndInit
        Me.tabDados_TabPage1.ResumeLayout(false)
        CType(Me.trgProcessos,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.sbbButtonBar,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Public WithEvents tabDados As PrilaLio.SUSSTab
    Public WithEvents tabDados_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents optPetIntermediaria As PrilaLio.SUOptionButton
    Public WithEvents optPetInicial As PrilaLio.SUOptionButton
    Public WithEvents mskdtInclusaoInicial As PrilaLio.BravoVex
    Public WithEvents mskcdProcessoInicial As PrilaLio.BravoVex
    Public WithEvents mskcdProcessoFinal As PrilaLio.BravoVex
    Public WithEvents mskdtInclusaoFinal As PrilaLio.BravoVex
    Public WithEvents Label As PrilaLio.SULabel
    Public WithEvents tabDados_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents trgProcessos As PrilaLio.SUGrid
    Public trgProcessos_L01 As PrilaLio.SUGridLayout
    Public trgProcessos_L01C01 As PrilaLio.SUGridColumn
    Public trgProcessos_L01C01V01 As PrilaLio.SUGridVListItem
    Public trgProcessos_L01C01V02 As PrilaLio.SUGridVListItem
    Public trgProcessos_L01C02 As PrilaLio.SUGridColumn
    Public trgProcessos_L01C02V01 As PrilaLio.SUGridVListItem
    Public trgProcessos_L01C03 As PrilaLio.SUGridColumn
    Public trgProcessos_L01C03V01 As PrilaLio.SUGridVListItem
    Public trgProcessos_L01C04 As PrilaLio.SUGridColumn
    Public trgProcessos_L01C04V01 As PrilaLio.SUGridVListItem
    Public trgProcessos_L01C05 As PrilaLio.SUGridColumn
    Public trgProcessos_L01C06 As PrilaLio.SUGridColumn
    Public trgProcessos_L01C07 As PrilaLio.SUGridColumn
    Public trgProcessos_L01C08 As PrilaLio.SUGridColumn
    Public WithEvents cmdTodos As PrilaLio.SUCommandButton
    Public WithEvents cmdIntegra As PrilaLio.SUCommandButton
    Public WithEvents pgbIntegracao As PrilaLio.SUProgressBar
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Friend WithEvents imgListOpcoes As System.Windows.Forms.ImageList
End Class
