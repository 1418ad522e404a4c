<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogradouro
    Inherits PrilaLio.SUForm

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
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogradouro))
        Me.msknaLogradouro = New PrilaLio.BravoVex()
        Me.msknmLogradouro = New PrilaLio.BravoVex()
        Me.mskcdMunicipio = New PrilaLio.BravoVex()
        Me.mskcdLogradouro = New PrilaLio.BravoVex()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.sbbButtonBar_B01 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B02 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B03 = New PrilaLio.SUButtonBarButton()
        Me.trgPosicaoLogradouro = New PrilaLio.SUGrid()
        Me.trgPosicaoLogradouro_L01 = New PrilaLio.SUGridLayout()
        Me.trgPosicaoLogradouro_L01C01 = New PrilaLio.SUGridColumn()
        Me.trgPosicaoLogradouro_L01C02 = New PrilaLio.SUGridColumn()
        Me.trgPosicaoLogradouro_L01C03 = New PrilaLio.SUGridColumn()
        Me.trgPosicaoLogradouro_L01C04 = New PrilaLio.SUGridColumn()
        Me.trgPosicaoLogradouro_L01C05 = New PrilaLio.SUGridColumn()
        Me.trgPosicaoLogradouro_L01C06 = New PrilaLio.SUGridColumn()
        Me.trgPosicaoLogradouro_L01C07 = New PrilaLio.SUGridColumn()
        Me.Label5 = New PrilaLio.SULabel()
        CType(Me.msknaLogradouro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknmLogradouro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMunicipio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdLogradouro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        CType(Me.trgPosicaoLogradouro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.trgPosicaoLogradouro.SuspendLayout()
        Me.SuspendLayout()
        '
        'msknaLogradouro
        '
        Me.msknaLogradouro.Caption = "Descrição Reduzida:"
        Me.msknaLogradouro.ConsiderNullAsZero = False
        Me.msknaLogradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknaLogradouro.Location = New System.Drawing.Point(15, 115)
        Me.msknaLogradouro.MaxLength = 30
        Me.msknaLogradouro.Name = "msknaLogradouro"
        Me.msknaLogradouro.Size = New System.Drawing.Size(349, 19)
        Me.msknaLogradouro.TabIndex = 3
        Me.msknaLogradouro.Text = ""
        '
        'msknmLogradouro
        '
        Me.msknmLogradouro.Caption = "Descrição:"
        Me.msknmLogradouro.ConsiderNullAsZero = False
        Me.msknmLogradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknmLogradouro.Location = New System.Drawing.Point(63, 91)
        Me.msknmLogradouro.MaxLength = 50
        Me.msknmLogradouro.Name = "msknmLogradouro"
        Me.msknmLogradouro.Size = New System.Drawing.Size(437, 19)
        Me.msknmLogradouro.TabIndex = 2
        Me.msknmLogradouro.Text = ""
        '
        'mskcdMunicipio
        '
        Me.mskcdMunicipio.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdMunicipio.Caption = "Código do Município:"
        Me.mskcdMunicipio.ConsiderNullAsZero = False
        Me.mskcdMunicipio.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdMunicipio.DescriptionLength = 30
        Me.mskcdMunicipio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMunicipio.HelpButton = True
        Me.mskcdMunicipio.Location = New System.Drawing.Point(11, 43)
        Me.mskcdMunicipio.Mask = "#######"
        Me.mskcdMunicipio.Name = "mskcdMunicipio"
        Me.mskcdMunicipio.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdMunicipio.Size = New System.Drawing.Size(528, 19)
        Me.mskcdMunicipio.TabIndex = 0
        Me.mskcdMunicipio.Text = ""
        '
        'mskcdLogradouro
        '
        Me.mskcdLogradouro.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdLogradouro.Caption = "Código do Logradouro:"
        Me.mskcdLogradouro.ConsiderNullAsZero = False
        Me.mskcdLogradouro.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdLogradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdLogradouro.HelpButton = True
        Me.mskcdLogradouro.Location = New System.Drawing.Point(7, 67)
        Me.mskcdLogradouro.Mask = "#######"
        Me.mskcdLogradouro.Name = "mskcdLogradouro"
        Me.mskcdLogradouro.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdLogradouro.Size = New System.Drawing.Size(194, 19)
        Me.mskcdLogradouro.TabIndex = 1
        Me.mskcdLogradouro.Text = ""
        '
        'sbbButtonBar
        '
        Me.CancelButton = Me.sbbButtonBar
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B01)
        Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B02)
        Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B03)
        Me.sbbButtonBar.CausesValidation = False
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(622, 39)
        Me.sbbButtonBar.TabIndex = 5
        '
        'sbbButtonBar_B01
        '
        Me.sbbButtonBar_B01.AccessKey = "G"
        Me.sbbButtonBar_B01.CausesValidation = True
        Me.sbbButtonBar_B01.Default = True
        Me.sbbButtonBar_B01.Enabled = False
        Me.sbbButtonBar_B01.Name = "sbbButtonBar_B01"
        Me.sbbButtonBar_B01.SeparatorAfter = False
        Me.sbbButtonBar_B01.Tag = ""
        Me.sbbButtonBar_B01.Text = "Grava"
        Me.sbbButtonBar_B01.Visible = True
        '
        'sbbButtonBar_B02
        '
        Me.sbbButtonBar_B02.AccessKey = "E"
        Me.sbbButtonBar_B02.CausesValidation = False
        Me.sbbButtonBar_B02.Default = True
        Me.sbbButtonBar_B02.Enabled = False
        Me.sbbButtonBar_B02.Name = "sbbButtonBar_B02"
        Me.sbbButtonBar_B02.SeparatorAfter = False
        Me.sbbButtonBar_B02.Tag = ""
        Me.sbbButtonBar_B02.Text = "Exclui"
        Me.sbbButtonBar_B02.Visible = True
        '
        'sbbButtonBar_B03
        '
        Me.sbbButtonBar_B03.AccessKey = "L"
        Me.sbbButtonBar_B03.CausesValidation = False
        Me.sbbButtonBar_B03.Default = True
        Me.sbbButtonBar_B03.Enabled = True
        Me.sbbButtonBar_B03.Name = "sbbButtonBar_B03"
        Me.sbbButtonBar_B03.SeparatorAfter = False
        Me.sbbButtonBar_B03.Tag = ""
        Me.sbbButtonBar_B03.Text = "Limpa"
        Me.sbbButtonBar_B03.Visible = True
        '
        'trgPosicaoLogradouro
        '
        Me.trgPosicaoLogradouro.Editable = True
        Me.trgPosicaoLogradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgPosicaoLogradouro.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgPosicaoLogradouro.Layouts.Add(Me.trgPosicaoLogradouro_L01)
        Me.trgPosicaoLogradouro.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgPosicaoLogradouro.Location = New System.Drawing.Point(13, 160)
        Me.trgPosicaoLogradouro.MarqueeStyle = PrilaLio.SUGridMarqueeStyle.Cell
        Me.trgPosicaoLogradouro.Name = "trgPosicaoLogradouro"
        Me.trgPosicaoLogradouro.RemoveEmptyRowOnExit = True
        Me.trgPosicaoLogradouro.Size = New System.Drawing.Size(601, 142)
        Me.trgPosicaoLogradouro.TabIndex = 4
        '
        'trgPosicaoLogradouro_L01
        '
        Me.trgPosicaoLogradouro_L01.Columns.Add(Me.trgPosicaoLogradouro_L01C01)
        Me.trgPosicaoLogradouro_L01.Columns.Add(Me.trgPosicaoLogradouro_L01C02)
        Me.trgPosicaoLogradouro_L01.Columns.Add(Me.trgPosicaoLogradouro_L01C03)
        Me.trgPosicaoLogradouro_L01.Columns.Add(Me.trgPosicaoLogradouro_L01C04)
        Me.trgPosicaoLogradouro_L01.Columns.Add(Me.trgPosicaoLogradouro_L01C05)
        Me.trgPosicaoLogradouro_L01.Columns.Add(Me.trgPosicaoLogradouro_L01C06)
        Me.trgPosicaoLogradouro_L01.Columns.Add(Me.trgPosicaoLogradouro_L01C07)
        '
        'trgPosicaoLogradouro_L01C01
        '
        Me.trgPosicaoLogradouro_L01C01.Alignment = PrilaLio.SUGridAlignment.Center
        Me.trgPosicaoLogradouro_L01C01.ColumnType = PrilaLio.SUGridColumnType.Unbound
        Me.trgPosicaoLogradouro_L01C01.DataType = PrilaLio.SUGridColumnDataType.Numeric
        Me.trgPosicaoLogradouro_L01C01.Editable = False
        Me.trgPosicaoLogradouro_L01C01.FetchAttributes = False
        Me.trgPosicaoLogradouro_L01C01.Field = ""
        Me.trgPosicaoLogradouro_L01C01.FontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgPosicaoLogradouro_L01C01.Header = "Seg."
        Me.trgPosicaoLogradouro_L01C01.HeaderAlign = PrilaLio.SUGridAlignment.Center
        Me.trgPosicaoLogradouro_L01C01.HeaderFontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgPosicaoLogradouro_L01C01.HelpButton = False
        Me.trgPosicaoLogradouro_L01C01.HelpContextID = 0
        Me.trgPosicaoLogradouro_L01C01.LeaveIfEmpty = False
        Me.trgPosicaoLogradouro_L01C01.LeaveIfZero = False
        Me.trgPosicaoLogradouro_L01C01.Length = 2
        Me.trgPosicaoLogradouro_L01C01.Mask = "##"
        Me.trgPosicaoLogradouro_L01C01.Required = False
        Me.trgPosicaoLogradouro_L01C01.VListType = PrilaLio.SUGridVListType.Text
        Me.trgPosicaoLogradouro_L01C01.Visible = True
        Me.trgPosicaoLogradouro_L01C01.Width = 5
        '
        'trgPosicaoLogradouro_L01C02
        '
        Me.trgPosicaoLogradouro_L01C02.Alignment = PrilaLio.SUGridAlignment.Left
        Me.trgPosicaoLogradouro_L01C02.ColumnType = PrilaLio.SUGridColumnType.Unbound
        Me.trgPosicaoLogradouro_L01C02.DataType = PrilaLio.SUGridColumnDataType.Alphanumeric
        Me.trgPosicaoLogradouro_L01C02.Editable = True
        Me.trgPosicaoLogradouro_L01C02.FetchAttributes = False
        Me.trgPosicaoLogradouro_L01C02.Field = ""
        Me.trgPosicaoLogradouro_L01C02.FontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgPosicaoLogradouro_L01C02.Header = "Descrição do Segmento"
        Me.trgPosicaoLogradouro_L01C02.HeaderAlign = PrilaLio.SUGridAlignment.Center
        Me.trgPosicaoLogradouro_L01C02.HeaderFontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgPosicaoLogradouro_L01C02.HelpButton = False
        Me.trgPosicaoLogradouro_L01C02.HelpContextID = 0
        Me.trgPosicaoLogradouro_L01C02.LeaveIfEmpty = False
        Me.trgPosicaoLogradouro_L01C02.LeaveIfZero = False
        Me.trgPosicaoLogradouro_L01C02.Length = 20
        Me.trgPosicaoLogradouro_L01C02.Mask = ""
        Me.trgPosicaoLogradouro_L01C02.Required = False
        Me.trgPosicaoLogradouro_L01C02.VListType = PrilaLio.SUGridVListType.Text
        Me.trgPosicaoLogradouro_L01C02.Visible = True
        Me.trgPosicaoLogradouro_L01C02.Width = 21
        '
        'trgPosicaoLogradouro_L01C03
        '
        Me.trgPosicaoLogradouro_L01C03.Alignment = PrilaLio.SUGridAlignment.Right
        Me.trgPosicaoLogradouro_L01C03.ColumnType = PrilaLio.SUGridColumnType.Unbound
        Me.trgPosicaoLogradouro_L01C03.DataType = PrilaLio.SUGridColumnDataType.Numeric
        Me.trgPosicaoLogradouro_L01C03.Editable = True
        Me.trgPosicaoLogradouro_L01C03.FetchAttributes = False
        Me.trgPosicaoLogradouro_L01C03.Field = ""
        Me.trgPosicaoLogradouro_L01C03.FontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgPosicaoLogradouro_L01C03.Header = "Bairro"
        Me.trgPosicaoLogradouro_L01C03.HeaderAlign = PrilaLio.SUGridAlignment.Center
        Me.trgPosicaoLogradouro_L01C03.HeaderFontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgPosicaoLogradouro_L01C03.HelpButton = True
        Me.trgPosicaoLogradouro_L01C03.HelpContextID = 0
        Me.trgPosicaoLogradouro_L01C03.LeaveIfEmpty = False
        Me.trgPosicaoLogradouro_L01C03.LeaveIfZero = False
        Me.trgPosicaoLogradouro_L01C03.Length = 7
        Me.trgPosicaoLogradouro_L01C03.Mask = "#######"
        Me.trgPosicaoLogradouro_L01C03.Required = False
        Me.trgPosicaoLogradouro_L01C03.VListType = PrilaLio.SUGridVListType.Text
        Me.trgPosicaoLogradouro_L01C03.Visible = True
        Me.trgPosicaoLogradouro_L01C03.Width = 12
        '
        'trgPosicaoLogradouro_L01C04
        '
        Me.trgPosicaoLogradouro_L01C04.Alignment = PrilaLio.SUGridAlignment.Left
        Me.trgPosicaoLogradouro_L01C04.ColumnType = PrilaLio.SUGridColumnType.Unbound
        Me.trgPosicaoLogradouro_L01C04.DataType = PrilaLio.SUGridColumnDataType.Alphanumeric
        Me.trgPosicaoLogradouro_L01C04.Editable = False
        Me.trgPosicaoLogradouro_L01C04.FetchAttributes = False
        Me.trgPosicaoLogradouro_L01C04.Field = ""
        Me.trgPosicaoLogradouro_L01C04.FontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgPosicaoLogradouro_L01C04.Header = "Descrição do Bairro"
        Me.trgPosicaoLogradouro_L01C04.HeaderAlign = PrilaLio.SUGridAlignment.Center
        Me.trgPosicaoLogradouro_L01C04.HeaderFontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgPosicaoLogradouro_L01C04.HelpButton = False
        Me.trgPosicaoLogradouro_L01C04.HelpContextID = 0
        Me.trgPosicaoLogradouro_L01C04.LeaveIfEmpty = False
        Me.trgPosicaoLogradouro_L01C04.LeaveIfZero = False
        Me.trgPosicaoLogradouro_L01C04.Length = 20
        Me.trgPosicaoLogradouro_L01C04.Mask = ""
        Me.trgPosicaoLogradouro_L01C04.Required = False
        Me.trgPosicaoLogradouro_L01C04.VListType = PrilaLio.SUGridVListType.Text
        Me.trgPosicaoLogradouro_L01C04.Visible = True
        Me.trgPosicaoLogradouro_L01C04.Width = 23
        '
        'trgPosicaoLogradouro_L01C05
        '
        Me.trgPosicaoLogradouro_L01C05.Alignment = PrilaLio.SUGridAlignment.Center
        Me.trgPosicaoLogradouro_L01C05.ColumnType = PrilaLio.SUGridColumnType.Unbound
        Me.trgPosicaoLogradouro_L01C05.DataType = PrilaLio.SUGridColumnDataType.Numeric
        Me.trgPosicaoLogradouro_L01C05.Editable = True
        Me.trgPosicaoLogradouro_L01C05.FetchAttributes = False
        Me.trgPosicaoLogradouro_L01C05.Field = ""
        Me.trgPosicaoLogradouro_L01C05.FontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgPosicaoLogradouro_L01C05.Header = "CEP"
        Me.trgPosicaoLogradouro_L01C05.HeaderAlign = PrilaLio.SUGridAlignment.Center
        Me.trgPosicaoLogradouro_L01C05.HeaderFontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgPosicaoLogradouro_L01C05.HelpButton = False
        Me.trgPosicaoLogradouro_L01C05.HelpContextID = 0
        Me.trgPosicaoLogradouro_L01C05.LeaveIfEmpty = False
        Me.trgPosicaoLogradouro_L01C05.LeaveIfZero = False
        Me.trgPosicaoLogradouro_L01C05.Length = 8
        Me.trgPosicaoLogradouro_L01C05.Mask = "00000-000"
        Me.trgPosicaoLogradouro_L01C05.Required = False
        Me.trgPosicaoLogradouro_L01C05.VListType = PrilaLio.SUGridVListType.Text
        Me.trgPosicaoLogradouro_L01C05.Visible = True
        Me.trgPosicaoLogradouro_L01C05.Width = 11
        '
        'trgPosicaoLogradouro_L01C06
        '
        Me.trgPosicaoLogradouro_L01C06.Alignment = PrilaLio.SUGridAlignment.Right
        Me.trgPosicaoLogradouro_L01C06.ColumnType = PrilaLio.SUGridColumnType.Unbound
        Me.trgPosicaoLogradouro_L01C06.DataType = PrilaLio.SUGridColumnDataType.Numeric
        Me.trgPosicaoLogradouro_L01C06.Editable = True
        Me.trgPosicaoLogradouro_L01C06.FetchAttributes = False
        Me.trgPosicaoLogradouro_L01C06.Field = ""
        Me.trgPosicaoLogradouro_L01C06.FontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgPosicaoLogradouro_L01C06.Header = "T. Log."
        Me.trgPosicaoLogradouro_L01C06.HeaderAlign = PrilaLio.SUGridAlignment.Center
        Me.trgPosicaoLogradouro_L01C06.HeaderFontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgPosicaoLogradouro_L01C06.HelpButton = True
        Me.trgPosicaoLogradouro_L01C06.HelpContextID = 0
        Me.trgPosicaoLogradouro_L01C06.LeaveIfEmpty = False
        Me.trgPosicaoLogradouro_L01C06.LeaveIfZero = False
        Me.trgPosicaoLogradouro_L01C06.Length = 4
        Me.trgPosicaoLogradouro_L01C06.Mask = "####"
        Me.trgPosicaoLogradouro_L01C06.Required = False
        Me.trgPosicaoLogradouro_L01C06.VListType = PrilaLio.SUGridVListType.Text
        Me.trgPosicaoLogradouro_L01C06.Visible = True
        Me.trgPosicaoLogradouro_L01C06.Width = 9
        '
        'trgPosicaoLogradouro_L01C07
        '
        Me.trgPosicaoLogradouro_L01C07.Alignment = PrilaLio.SUGridAlignment.Left
        Me.trgPosicaoLogradouro_L01C07.ColumnType = PrilaLio.SUGridColumnType.Unbound
        Me.trgPosicaoLogradouro_L01C07.DataType = PrilaLio.SUGridColumnDataType.Alphanumeric
        Me.trgPosicaoLogradouro_L01C07.Editable = False
        Me.trgPosicaoLogradouro_L01C07.FetchAttributes = False
        Me.trgPosicaoLogradouro_L01C07.Field = ""
        Me.trgPosicaoLogradouro_L01C07.FontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgPosicaoLogradouro_L01C07.Header = "Descrição"
        Me.trgPosicaoLogradouro_L01C07.HeaderAlign = PrilaLio.SUGridAlignment.Center
        Me.trgPosicaoLogradouro_L01C07.HeaderFontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgPosicaoLogradouro_L01C07.HelpButton = False
        Me.trgPosicaoLogradouro_L01C07.HelpContextID = 0
        Me.trgPosicaoLogradouro_L01C07.LeaveIfEmpty = False
        Me.trgPosicaoLogradouro_L01C07.LeaveIfZero = False
        Me.trgPosicaoLogradouro_L01C07.Length = 5
        Me.trgPosicaoLogradouro_L01C07.Mask = ""
        Me.trgPosicaoLogradouro_L01C07.Required = False
        Me.trgPosicaoLogradouro_L01C07.VListType = PrilaLio.SUGridVListType.Text
        Me.trgPosicaoLogradouro_L01C07.Visible = True
        Me.trgPosicaoLogradouro_L01C07.Width = 11
        '
        'Label5
        '
        Me.Label5.AutoSize = False
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(15, 143)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(121, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Posição do Logradouro:"
        '
        'frmLogradouro
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(622, 311)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(48, 113)
        Me.MDIChild = True
        Me.MaxButton = False
        Me.Name = "frmLogradouro"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Logradouro"
        Me.Controls.Add(Me.msknaLogradouro)
        Me.Controls.Add(Me.msknmLogradouro)
        Me.Controls.Add(Me.mskcdMunicipio)
        Me.Controls.Add(Me.mskcdLogradouro)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.trgPosicaoLogradouro)
        Me.Controls.Add(Me.Label5)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        CType(Me.msknaLogradouro, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknmLogradouro, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMunicipio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdLogradouro, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        CType(Me.trgPosicaoLogradouro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.trgPosicaoLogradouro.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents msknaLogradouro As PrilaLio.BravoVex
    Public WithEvents msknmLogradouro As PrilaLio.BravoVex
    Public WithEvents mskcdMunicipio As PrilaLio.BravoVex
    Public WithEvents mskcdLogradouro As PrilaLio.BravoVex
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As PrilaLio.SUButtonBarButton
    Public WithEvents trgPosicaoLogradouro As PrilaLio.SUGrid
    Public trgPosicaoLogradouro_L01 As PrilaLio.SUGridLayout
    Public trgPosicaoLogradouro_L01C01 As PrilaLio.SUGridColumn
    Public trgPosicaoLogradouro_L01C02 As PrilaLio.SUGridColumn
    Public trgPosicaoLogradouro_L01C03 As PrilaLio.SUGridColumn
    Public trgPosicaoLogradouro_L01C04 As PrilaLio.SUGridColumn
    Public trgPosicaoLogradouro_L01C05 As PrilaLio.SUGridColumn
    Public trgPosicaoLogradouro_L01C06 As PrilaLio.SUGridColumn
    Public trgPosicaoLogradouro_L01C07 As PrilaLio.SUGridColumn
    Public WithEvents Label5 As PrilaLio.SULabel
End Class
