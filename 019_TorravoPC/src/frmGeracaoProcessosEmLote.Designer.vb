<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGeracaoProcessosEmLote
    Inherits PrilaLio.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        ObjectIsInitializing = True
        InitializeComponent()
        ObjectIsInitializing = False
    End Sub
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
    'Pode ser modificado com o uso do Windows Form Designer.  
    'Não o modifique com o uso do editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuButtonBarButton11 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton12 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuGridLayout1 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn5 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn6 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn7 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem3 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem4 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridColumn8 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn9 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn10 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem5 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGeracaoProcessosEmLote))
        Dim SuGridVListItem6 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.Frame1 = New PrilaLio.SUFrame()
        Me.optAgrupaCertidoes_000 = New PrilaLio.SUOptionButton()
        Me.optAgrupaCertidoes_001 = New PrilaLio.SUOptionButton()
        Me.optAgrupaCertidoes_002 = New PrilaLio.SUOptionButton()
        Me.cmbInNatureza = New PrilaLio.SUComboBox()
        Me.cmbTipoProcedimento = New PrilaLio.SUComboBox()
        Me.mskAssunto = New PrilaLio.BravoVex()
        Me.mskTipoAcao = New PrilaLio.BravoVex()
        Me.mskArea = New PrilaLio.BravoVex()
        Me.mskdsObservacao = New PrilaLio.BravoVex()
        Me.mskcdOrgao = New PrilaLio.BravoVex()
        Me.Label11 = New PrilaLio.SULabel()
        Me.Label16 = New PrilaLio.SULabel()
        Me.Label19 = New PrilaLio.SULabel()
        Me.trgPessoaOutras = New PrilaLio.SUGrid()
        Me.mskValorMinimo = New PrilaLio.BravoVex()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        CType(Me.mskAssunto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskTipoAcao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdsObservacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgPessoaOutras, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskValorMinimo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton11.AccessKey = "G"
        SuButtonBarButton11.Picture = My.Resources.AddInManager
        SuButtonBarButton11.Text = "Gera"
        SuButtonBarButton12.AccessKey = "L"
        SuButtonBarButton12.CausesValidation = False
        SuButtonBarButton12.[Default] = True
        SuButtonBarButton12.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton11)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton12)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(672, 39)
        Me.sbbButtonBar.TabIndex = 10
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.optAgrupaCertidoes_000)
        Me.Frame1.Controls.Add(Me.optAgrupaCertidoes_001)
        Me.Frame1.Controls.Add(Me.optAgrupaCertidoes_002)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(14, 342)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(646, 81)
        Me.Frame1.TabIndex = 9
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Agrupa Certidões"
        '
        'optAgrupaCertidoes_000
        '
        Me.optAgrupaCertidoes_000.BackColor = System.Drawing.SystemColors.Control
        Me.optAgrupaCertidoes_000.Checked = True
        Me.optAgrupaCertidoes_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAgrupaCertidoes_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAgrupaCertidoes_000.Location = New System.Drawing.Point(24, 16)
        Me.optAgrupaCertidoes_000.Name = "optAgrupaCertidoes_000"
        Me.optAgrupaCertidoes_000.Size = New System.Drawing.Size(275, 18)
        Me.optAgrupaCertidoes_000.TabIndex = 0
        Me.optAgrupaCertidoes_000.TabStop = True
        Me.optAgrupaCertidoes_000.Text = "Não Agrupa (Cada Certidão Gera um Processo)"
        Me.optAgrupaCertidoes_000.UseVisualStyleBackColor = False
        '
        'optAgrupaCertidoes_001
        '
        Me.optAgrupaCertidoes_001.BackColor = System.Drawing.SystemColors.Control
        Me.optAgrupaCertidoes_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAgrupaCertidoes_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAgrupaCertidoes_001.Location = New System.Drawing.Point(24, 34)
        Me.optAgrupaCertidoes_001.Name = "optAgrupaCertidoes_001"
        Me.optAgrupaCertidoes_001.Size = New System.Drawing.Size(499, 18)
        Me.optAgrupaCertidoes_001.TabIndex = 1
        Me.optAgrupaCertidoes_001.TabStop = True
        Me.optAgrupaCertidoes_001.Text = "Agrupa as Certidões da Mesma Pessoa e do Mesmo Cadastro em um Único Processo"
        Me.optAgrupaCertidoes_001.UseVisualStyleBackColor = False
        '
        'optAgrupaCertidoes_002
        '
        Me.optAgrupaCertidoes_002.BackColor = System.Drawing.SystemColors.Control
        Me.optAgrupaCertidoes_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAgrupaCertidoes_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAgrupaCertidoes_002.Location = New System.Drawing.Point(24, 53)
        Me.optAgrupaCertidoes_002.Name = "optAgrupaCertidoes_002"
        Me.optAgrupaCertidoes_002.Size = New System.Drawing.Size(363, 18)
        Me.optAgrupaCertidoes_002.TabIndex = 2
        Me.optAgrupaCertidoes_002.TabStop = True
        Me.optAgrupaCertidoes_002.Text = "Agrupa as Certidões da Mesma Pessoa em um Único Processo"
        Me.optAgrupaCertidoes_002.UseVisualStyleBackColor = False
        '
        'cmbInNatureza
        '
        Me.cmbInNatureza.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInNatureza.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbInNatureza.Location = New System.Drawing.Point(86, 154)
        Me.cmbInNatureza.Locked6 = True
        Me.cmbInNatureza.Name = "cmbInNatureza"
        Me.cmbInNatureza.Size = New System.Drawing.Size(121, 21)
        Me.cmbInNatureza.TabIndex = 4
        '
        'cmbTipoProcedimento
        '
        Me.cmbTipoProcedimento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoProcedimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTipoProcedimento.Location = New System.Drawing.Point(87, 182)
        Me.cmbTipoProcedimento.Locked6 = True
        Me.cmbTipoProcedimento.Name = "cmbTipoProcedimento"
        Me.cmbTipoProcedimento.Size = New System.Drawing.Size(121, 21)
        Me.cmbTipoProcedimento.TabIndex = 5
        '
        'mskAssunto
        '
        Me.mskAssunto.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskAssunto.Caption = "Assunto:"
        Me.mskAssunto.ConsiderNullAsZero = False
        Me.mskAssunto.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskAssunto.DescriptionLength = 40
        Me.mskAssunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskAssunto.HelpButton = True
        Me.mskAssunto.KeyPreview = True
        Me.mskAssunto.Location = New System.Drawing.Point(34, 103)
        Me.mskAssunto.Mask = "###"
        Me.mskAssunto.Name = "mskAssunto"
        Me.mskAssunto.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskAssunto.Size = New System.Drawing.Size(548, 20)
        Me.mskAssunto.TabIndex = 2
        '
        'mskTipoAcao
        '
        Me.mskTipoAcao.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskTipoAcao.Caption = "Tipo de Ação:"
        Me.mskTipoAcao.ConsiderNullAsZero = False
        Me.mskTipoAcao.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskTipoAcao.DescriptionLength = 30
        Me.mskTipoAcao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTipoAcao.HelpButton = True
        Me.mskTipoAcao.KeyPreview = True
        Me.mskTipoAcao.Location = New System.Drawing.Point(10, 79)
        Me.mskTipoAcao.Mask = "###"
        Me.mskTipoAcao.Name = "mskTipoAcao"
        Me.mskTipoAcao.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskTipoAcao.Size = New System.Drawing.Size(462, 20)
        Me.mskTipoAcao.TabIndex = 1
        '
        'mskArea
        '
        Me.mskArea.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskArea.Caption = "Área:"
        Me.mskArea.ConsiderNullAsZero = False
        Me.mskArea.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskArea.DescriptionLength = 30
        Me.mskArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskArea.HelpButton = True
        Me.mskArea.KeyPreview = True
        Me.mskArea.Location = New System.Drawing.Point(50, 55)
        Me.mskArea.Mask = "###"
        Me.mskArea.Name = "mskArea"
        Me.mskArea.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskArea.Size = New System.Drawing.Size(422, 20)
        Me.mskArea.TabIndex = 0
        '
        'mskdsObservacao
        '
        Me.mskdsObservacao.Caption = "Observação:"
        Me.mskdsObservacao.ConsiderNullAsZero = False
        Me.mskdsObservacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsObservacao.KeyPreview = True
        Me.mskdsObservacao.Location = New System.Drawing.Point(234, 154)
        Me.mskdsObservacao.MaxLength = 4000
        Me.mskdsObservacao.MultiLine = True
        Me.mskdsObservacao.Name = "mskdsObservacao"
        Me.mskdsObservacao.Size = New System.Drawing.Size(425, 75)
        Me.mskdsObservacao.TabIndex = 7
        '
        'mskcdOrgao
        '
        Me.mskcdOrgao.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdOrgao.Caption = "Órgão:"
        Me.mskcdOrgao.ConsiderNullAsZero = False
        Me.mskcdOrgao.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdOrgao.DescriptionLength = 30
        Me.mskcdOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdOrgao.HelpButton = True
        Me.mskcdOrgao.KeyPreview = True
        Me.mskcdOrgao.Location = New System.Drawing.Point(46, 128)
        Me.mskcdOrgao.Mask = "###"
        Me.mskcdOrgao.Name = "mskcdOrgao"
        Me.mskcdOrgao.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdOrgao.Size = New System.Drawing.Size(426, 20)
        Me.mskcdOrgao.TabIndex = 3
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(14, 252)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(91, 13)
        Me.Label11.TabIndex = 60
        Me.Label11.Text = "Outras Pessoas:"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label16.Enabled = False
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(17, 157)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(67, 17)
        Me.Label16.TabIndex = 62
        Me.Label16.Text = "Natureza:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label19.Enabled = False
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(-5, 185)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(89, 17)
        Me.Label19.TabIndex = 61
        Me.Label19.Text = "Procedimento:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'trgPessoaOutras
        '
        Me.trgPessoaOutras.AutoRedraw = True
        Me.trgPessoaOutras.Editable = True
        Me.trgPessoaOutras.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgPessoaOutras.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgPessoaOutras.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgPessoaOutras.KeyPreview = True
        SuGridColumn1.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn1.Editable = True
        SuGridColumn1.Header = "Código"
        SuGridColumn1.HelpButton = True
        SuGridColumn1.LeaveIfEmpty = True
        SuGridColumn1.LeaveIfZero = True
        SuGridColumn1.Length = 7
        SuGridColumn1.Mask = "##############"
        SuGridColumn1.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn1.VListStyle = 0
        SuGridColumn1.Width = 8
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn5.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn5.Header = "Nome da Pessoa"
        SuGridColumn5.Length = 30
        SuGridColumn5.Mask = "&&&&&"
        SuGridColumn5.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn5.VListStyle = 0
        SuGridColumn5.Width = 30
        SuGridColumn5.ZeroIsValid = False
        SuGridColumn6.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn6.Editable = True
        SuGridColumn6.Header = "Tipo de Pessoa"
        SuGridColumn6.Length = 22
        SuGridColumn6.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn6.VListStyle = 0
        SuGridColumn6.Width = 22
        SuGridColumn6.ZeroIsValid = False
        SuGridColumn7.Editable = True
        SuGridColumn7.Header = "Principal"
        SuGridColumn7.Length = 1
        SuGridColumn7.Mask = "&&&&&"
        SuGridColumn7.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridVListItem3.Data = "Sim"
        SuGridVListItem3.Text = ""
        SuGridVListItem4.Data = "Não"
        SuGridVListItem4.Text = ""
        SuGridColumn7.VList.Add(SuGridVListItem3)
        SuGridColumn7.VList.Add(SuGridVListItem4)
        SuGridColumn7.VListDefault = 1
        SuGridColumn7.VListStyle = 1
        SuGridColumn7.VListType = PrilaLio.SUGridVListType.Combo
        SuGridColumn7.Width = 9
        SuGridColumn7.ZeroIsValid = False
        SuGridColumn8.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn8.Header = "CPF/CNPJ"
        SuGridColumn8.Length = 15
        SuGridColumn8.Mask = "&&&&&"
        SuGridColumn8.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn8.VListStyle = 0
        SuGridColumn8.ZeroIsValid = False
        SuGridColumn9.DataType = PrilaLio.SUGridColumnDataType.[Date]
        SuGridColumn9.Header = "Nasc./Abertura"
        SuGridColumn9.Mask = "DD/MM/YYYY"
        SuGridColumn9.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn9.VListStyle = 0
        SuGridColumn9.Width = 13
        SuGridColumn9.ZeroIsValid = False
        SuGridColumn10.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn10.Header = "E-mail"
        SuGridColumn10.Mask = "&&&&&"
        SuGridColumn10.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridVListItem5.Data = "0"
        SuGridVListItem5.Picture = CType(resources.GetObject("SuGridVListItem3.Picture"), System.Drawing.Image)
        SuGridVListItem5.Text = ""
        SuGridVListItem6.Data = "1"
        SuGridVListItem6.Picture = CType(resources.GetObject("SuGridVListItem4.Picture"), System.Drawing.Image)
        SuGridVListItem6.Text = ""
        SuGridColumn10.VList.Add(SuGridVListItem5)
        SuGridColumn10.VList.Add(SuGridVListItem6)
        SuGridColumn10.VListDefault = 1
        SuGridColumn10.VListStyle = 16
        SuGridColumn10.VListTranslate = True
        SuGridColumn10.Width = 3
        SuGridColumn10.ZeroIsValid = False
        SuGridLayout1.Columns.Add(SuGridColumn1)
        SuGridLayout1.Columns.Add(SuGridColumn5)
        SuGridLayout1.Columns.Add(SuGridColumn6)
        SuGridLayout1.Columns.Add(SuGridColumn7)
        SuGridLayout1.Columns.Add(SuGridColumn8)
        SuGridLayout1.Columns.Add(SuGridColumn9)
        SuGridLayout1.Columns.Add(SuGridColumn10)
        Me.trgPessoaOutras.Layouts.Add(SuGridLayout1)
        Me.trgPessoaOutras.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgPessoaOutras.Location = New System.Drawing.Point(13, 267)
        Me.trgPessoaOutras.Name = "trgPessoaOutras"
        Me.trgPessoaOutras.RemoveEmptyRowOnExit = True
        Me.trgPessoaOutras.Size = New System.Drawing.Size(646, 70)
        Me.trgPessoaOutras.TabIndex = 8
        '
        'mskValorMinimo
        '
        Me.mskValorMinimo.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskValorMinimo.Caption = "Valor Mínimo:"
        Me.mskValorMinimo.ConsiderNullAsZero = False
        Me.mskValorMinimo.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskValorMinimo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskValorMinimo.HelpContextID = 4
        Me.mskValorMinimo.KeyPreview = True
        Me.mskValorMinimo.Location = New System.Drawing.Point(10, 209)
        Me.mskValorMinimo.Mask = "######0,00"
        Me.mskValorMinimo.Name = "mskValorMinimo"
        Me.mskValorMinimo.Size = New System.Drawing.Size(198, 20)
        Me.mskValorMinimo.TabIndex = 6
        Me.mskValorMinimo.Tag = "N 13,2"
        Me.mskValorMinimo.Text = "0"
        '
        'frmGeracaoProcessosEmLote
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(672, 432)
        Me.Controls.Add(Me.mskValorMinimo)
        Me.Controls.Add(Me.trgPessoaOutras)
        Me.Controls.Add(Me.cmbInNatureza)
        Me.Controls.Add(Me.cmbTipoProcedimento)
        Me.Controls.Add(Me.mskAssunto)
        Me.Controls.Add(Me.mskTipoAcao)
        Me.Controls.Add(Me.mskArea)
        Me.Controls.Add(Me.mskdsObservacao)
        Me.Controls.Add(Me.mskcdOrgao)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.HelpContextID = 100065000
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmGeracaoProcessosEmLote"
        Me.Text = "Geração de Processos em Lote"
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        CType(Me.mskAssunto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskTipoAcao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdsObservacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgPessoaOutras, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskValorMinimo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#Region "Centro Privado: Componentes Suportados"
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents Frame1 As PrilaLio.SUFrame
    Public WithEvents optAgrupaCertidoes_000 As PrilaLio.SUOptionButton
    Public WithEvents optAgrupaCertidoes_001 As PrilaLio.SUOptionButton
    Public WithEvents optAgrupaCertidoes_002 As PrilaLio.SUOptionButton
    Public WithEvents cmbInNatureza As PrilaLio.SUComboBox
    Public WithEvents cmbTipoProcedimento As PrilaLio.SUComboBox
    Public WithEvents mskAssunto As PrilaLio.BravoVex
    Public WithEvents mskTipoAcao As PrilaLio.BravoVex
    Public WithEvents mskArea As PrilaLio.BravoVex
    Public WithEvents mskdsObservacao As PrilaLio.BravoVex
    Public WithEvents mskcdOrgao As PrilaLio.BravoVex
    Public WithEvents Label11 As PrilaLio.SULabel
    Public WithEvents Label16 As PrilaLio.SULabel
    Public WithEvents Label19 As PrilaLio.SULabel
    Public WithEvents trgPessoaOutras As PrilaLio.SUGrid
    Public WithEvents mskValorMinimo As PrilaLio.BravoVex
#End Region
End Class
