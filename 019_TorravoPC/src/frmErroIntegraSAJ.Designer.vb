<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmErroIntegraSAJ
    Inherits PrilaLio.SUForm

    Public WithEvents tabDados As PrilaLio.SUSSTab
    Public WithEvents tabDados_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents mskdtInclusaoInicial As PrilaLio.BravoVex
    Public WithEvents mskcdProcessoInicial As PrilaLio.BravoVex
    Public WithEvents mskcdProcessoFinal As PrilaLio.BravoVex
    Public WithEvents mskdtInclusaoFinal As PrilaLio.BravoVex
    Public WithEvents tabDados_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents trgProcessos As PrilaLio.SUGrid
    Public trgProcessos_L01 As PrilaLio.SUGridLayout
    Public trgProcessos_L01C01 As PrilaLio.SUGridColumn
    Public trgProcessos_L01C02 As PrilaLio.SUGridColumn
    Public trgProcessos_L01C03 As PrilaLio.SUGridColumn
    Public trgProcessos_L01C04 As PrilaLio.SUGridColumn
    Public trgProcessos_L01C05 As PrilaLio.SUGridColumn
    Public trgProcessos_L01C06 As PrilaLio.SUGridColumn
    Public trgProcessos_L01C07 As PrilaLio.SUGridColumn
    Public trgProcessos_L01C07V01 As PrilaLio.SUGridVListItem
    Public trgProcessos_L01C07V02 As PrilaLio.SUGridVListItem
    Public trgProcessos_L01C08 As PrilaLio.SUGridColumn
    Public trgProcessos_L01C08V01 As PrilaLio.SUGridVListItem
    Public trgProcessos_L01C08V02 As PrilaLio.SUGridVListItem
    Public WithEvents trgListaErros As PrilaLio.SUGrid
    Public trgListaErros_L01 As PrilaLio.SUGridLayout
    Public trgListaErros_L01C01 As PrilaLio.SUGridColumn
    Public trgListaErros_L01C02 As PrilaLio.SUGridColumn
    Public WithEvents lblListaErros As PrilaLio.SULabel
    Public WithEvents lblProcessos As PrilaLio.SULabel
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim trgProcessos_Layout01 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout
        Dim trgProcessos_Col01 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim trgProcessos_Col02 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim trgProcessos_Col03 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim trgProcessos_Col04 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim trgProcessos_Col05 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim trgProcessos_Col06 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim trgProcessos_Col07 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim trgProcessos_Col07_VListItem01 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
        Dim trgProcessos_Col07_VListItem02 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmErroIntegraSAJ))
        Dim trgProcessos_Col08 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim trgProcessos_Col08_VListItem01 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
        Dim trgProcessos_Col08_VListItem02 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
        Dim trgProcessos_Col08_1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim trgProcessos_Col08_1_VListItem01 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
        Dim trgProcessos_Col08_1_VListItem02 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
        Dim trgProcessos_Col08_2 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim trgProcessos_Col08_2_VListItem01 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
        Dim trgProcessos_Col08_2_VListItem02 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
        Dim trgListaErros_Layout01 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout
        Dim trgListaErros_Col01 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim trgListaErros_Col02 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim sbbButtonBar_Limpa As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Me.tabDados = New PrilaLio.SUSSTab
        Me.tabDados_TabPage0 = New System.Windows.Forms.TabPage
        Me.mskdtInclusaoInicial = New PrilaLio.BravoVex
        Me.mskcdProcessoInicial = New PrilaLio.BravoVex
        Me.mskcdProcessoFinal = New PrilaLio.BravoVex
        Me.mskdtInclusaoFinal = New PrilaLio.BravoVex
        Me.tabDados_TabPage1 = New System.Windows.Forms.TabPage
        Me.trgProcessos = New PrilaLio.SUGrid
        Me.trgListaErros = New PrilaLio.SUGrid
        Me.lblListaErros = New PrilaLio.SULabel
        Me.lblProcessos = New PrilaLio.SULabel
        Me.sbbButtonBar = New PrilaLio.SUButtonBar
        CType(Me.tabDados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDados.SuspendLayout()
        Me.tabDados_TabPage0.SuspendLayout()
        CType(Me.mskdtInclusaoInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdProcessoInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdProcessoFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtInclusaoFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDados_TabPage1.SuspendLayout()
        CType(Me.trgProcessos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgListaErros, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabDados
        '
        Me.tabDados.Controls.Add(Me.tabDados_TabPage0)
        Me.tabDados.Controls.Add(Me.tabDados_TabPage1)
        Me.tabDados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabDados.ItemSize = New System.Drawing.Size(62, 20)
        Me.tabDados.Location = New System.Drawing.Point(4, 40)
        Me.tabDados.Multiline = True
        Me.tabDados.Name = "tabDados"
        Me.tabDados.SelectedIndex = 0
        Me.tabDados.ShowToolTips = True
        Me.tabDados.Size = New System.Drawing.Size(697, 273)
        Me.tabDados.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabDados.Tab = 0
        Me.tabDados.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.tabDados.TabIndex = 7
        Me.tabDados.TabMaxWidth = 0.0!
        '
        'tabDados_TabPage0
        '
        Me.tabDados_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.tabDados_TabPage0.Controls.Add(Me.mskdtInclusaoInicial)
        Me.tabDados_TabPage0.Controls.Add(Me.mskcdProcessoInicial)
        Me.tabDados_TabPage0.Controls.Add(Me.mskcdProcessoFinal)
        Me.tabDados_TabPage0.Controls.Add(Me.mskdtInclusaoFinal)
        Me.tabDados_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabDados_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.tabDados_TabPage0.Name = "tabDados_TabPage0"
        Me.tabDados_TabPage0.Size = New System.Drawing.Size(689, 245)
        Me.tabDados_TabPage0.TabIndex = 0
        Me.tabDados_TabPage0.Text = "Argumentos de Consulta"
        '
        'mskdtInclusaoInicial
        '
        Me.mskdtInclusaoInicial.Caption = "Data inicial de inclusão:"
        Me.mskdtInclusaoInicial.ConsiderNullAsZero = False
        Me.mskdtInclusaoInicial.DataType = PrilaLio.BravoVexDataType.[Date]
        Me.mskdtInclusaoInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInclusaoInicial.KeyPreview = True
        Me.mskdtInclusaoInicial.Location = New System.Drawing.Point(105, 108)
        Me.mskdtInclusaoInicial.Mask = "DD/MM/YYYY"
        Me.mskdtInclusaoInicial.Name = "mskdtInclusaoInicial"
        Me.mskdtInclusaoInicial.Size = New System.Drawing.Size(201, 20)
        Me.mskdtInclusaoInicial.TabIndex = 2
        '
        'mskcdProcessoInicial
        '
        Me.mskcdProcessoInicial.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdProcessoInicial.Caption = "Processo inicial:"
        Me.mskcdProcessoInicial.ConsiderNullAsZero = False
        Me.mskcdProcessoInicial.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdProcessoInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProcessoInicial.HelpButton = True
        Me.mskcdProcessoInicial.KeyPreview = True
        Me.mskcdProcessoInicial.Location = New System.Drawing.Point(141, 48)
        Me.mskcdProcessoInicial.Mask = "#######"
        Me.mskcdProcessoInicial.Name = "mskcdProcessoInicial"
        Me.mskcdProcessoInicial.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskcdProcessoInicial.Size = New System.Drawing.Size(167, 20)
        Me.mskcdProcessoInicial.TabIndex = 0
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
        Me.mskcdProcessoFinal.Location = New System.Drawing.Point(145, 72)
        Me.mskcdProcessoFinal.Mask = "#######"
        Me.mskcdProcessoFinal.Name = "mskcdProcessoFinal"
        Me.mskcdProcessoFinal.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskcdProcessoFinal.Size = New System.Drawing.Size(163, 20)
        Me.mskcdProcessoFinal.TabIndex = 1
        '
        'mskdtInclusaoFinal
        '
        Me.mskdtInclusaoFinal.Caption = "Data final de inclusão:"
        Me.mskdtInclusaoFinal.ConsiderNullAsZero = False
        Me.mskdtInclusaoFinal.DataType = PrilaLio.BravoVexDataType.[Date]
        Me.mskdtInclusaoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInclusaoFinal.KeyPreview = True
        Me.mskdtInclusaoFinal.Location = New System.Drawing.Point(109, 132)
        Me.mskdtInclusaoFinal.Mask = "DD/MM/YYYY"
        Me.mskdtInclusaoFinal.Name = "mskdtInclusaoFinal"
        Me.mskdtInclusaoFinal.Size = New System.Drawing.Size(197, 20)
        Me.mskdtInclusaoFinal.TabIndex = 3
        '
        'tabDados_TabPage1
        '
        Me.tabDados_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.tabDados_TabPage1.Controls.Add(Me.trgProcessos)
        Me.tabDados_TabPage1.Controls.Add(Me.trgListaErros)
        Me.tabDados_TabPage1.Controls.Add(Me.lblListaErros)
        Me.tabDados_TabPage1.Controls.Add(Me.lblProcessos)
        Me.tabDados_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabDados_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.tabDados_TabPage1.Name = "tabDados_TabPage1"
        Me.tabDados_TabPage1.Size = New System.Drawing.Size(689, 245)
        Me.tabDados_TabPage1.TabIndex = 1
        Me.tabDados_TabPage1.Text = "Processos com Erro de Integração"
        '
        'trgProcessos
        '
        Me.trgProcessos.AutoRedraw = True
        Me.trgProcessos.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgProcessos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgProcessos.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgProcessos.KeyPreview = True
        trgProcessos_Col01.Alignment = PrilaLio.SUGridAlignment.Center
        trgProcessos_Col01.DataType = PrilaLio.SUGridColumnDataType.Numeric
        trgProcessos_Col01.Header = "Código"
        trgProcessos_Col01.HeaderAlign = PrilaLio.SUGridAlignment.Center
        trgProcessos_Col01.Length = 0
        trgProcessos_Col01.Mask = "#######"
        trgProcessos_Col01.Scrollbar = PrilaLio.SUGridScrollBar.Never
        trgProcessos_Col01.VListStyle = 0
        trgProcessos_Col01.Width = 7
        trgProcessos_Col01.ZeroIsValid = False
        trgProcessos_Col02.Alignment = PrilaLio.SUGridAlignment.Center
        trgProcessos_Col02.DataType = PrilaLio.SUGridColumnDataType.Numeric
        trgProcessos_Col02.Header = "Envio"
        trgProcessos_Col02.HeaderAlign = PrilaLio.SUGridAlignment.Center
        trgProcessos_Col02.Length = 0
        trgProcessos_Col02.Mask = "#######"
        trgProcessos_Col02.Scrollbar = PrilaLio.SUGridScrollBar.Never
        trgProcessos_Col02.VListStyle = 0
        trgProcessos_Col02.Width = 8
        trgProcessos_Col02.ZeroIsValid = False
        trgProcessos_Col03.Alignment = PrilaLio.SUGridAlignment.Left
        trgProcessos_Col03.DataType = PrilaLio.SUGridColumnDataType.[Date]
        trgProcessos_Col03.Header = "Inclusão"
        trgProcessos_Col03.HeaderAlign = PrilaLio.SUGridAlignment.Left
        trgProcessos_Col03.Mask = "DD/MM/YYYY"
        trgProcessos_Col03.Scrollbar = PrilaLio.SUGridScrollBar.Never
        trgProcessos_Col03.VListStyle = 0
        trgProcessos_Col03.Width = 11
        trgProcessos_Col03.ZeroIsValid = False
        trgProcessos_Col04.Alignment = PrilaLio.SUGridAlignment.Left
        trgProcessos_Col04.Header = "Pasta"
        trgProcessos_Col04.HeaderAlign = PrilaLio.SUGridAlignment.Left
        trgProcessos_Col04.Scrollbar = PrilaLio.SUGridScrollBar.Never
        trgProcessos_Col04.VListStyle = 0
        trgProcessos_Col04.Width = 14
        trgProcessos_Col04.ZeroIsValid = False
        trgProcessos_Col05.Alignment = PrilaLio.SUGridAlignment.Left
        trgProcessos_Col05.Header = "Réu"
        trgProcessos_Col05.HeaderAlign = PrilaLio.SUGridAlignment.Left
        trgProcessos_Col05.Scrollbar = PrilaLio.SUGridScrollBar.Never
        trgProcessos_Col05.VListStyle = 0
        trgProcessos_Col05.Width = 24
        trgProcessos_Col05.ZeroIsValid = False
        trgProcessos_Col06.Alignment = PrilaLio.SUGridAlignment.Left
        trgProcessos_Col06.Editable = True
        trgProcessos_Col06.Header = "Fase"
        trgProcessos_Col06.HeaderAlign = PrilaLio.SUGridAlignment.Left
        trgProcessos_Col06.Length = 0
        trgProcessos_Col06.Scrollbar = PrilaLio.SUGridScrollBar.Never
        trgProcessos_Col06.VListStyle = 0
        trgProcessos_Col06.Width = 16
        trgProcessos_Col06.ZeroIsValid = False
        trgProcessos_Col07.Editable = True
        trgProcessos_Col07.Header = "Visualizar"
        trgProcessos_Col07.Length = 0
        trgProcessos_Col07.Scrollbar = PrilaLio.SUGridScrollBar.Never
        trgProcessos_Col07_VListItem01.Data = "-1"
        trgProcessos_Col07_VListItem01.Text = ""
        trgProcessos_Col07_VListItem02.Data = "0"
        trgProcessos_Col07_VListItem02.Picture = CType(resources.GetObject("SuGridVListItem2.Picture"), System.Drawing.Image)
        trgProcessos_Col07_VListItem02.Text = ""
        trgProcessos_Col07.VList.Add(trgProcessos_Col07_VListItem01)
        trgProcessos_Col07.VList.Add(trgProcessos_Col07_VListItem02)
        trgProcessos_Col07.VListDefault = 1
        trgProcessos_Col07.VListStyle = CType(16, Short)
        trgProcessos_Col07.VListTranslate = True
        trgProcessos_Col07.Width = 8
        trgProcessos_Col07.ZeroIsValid = False
        trgProcessos_Col08.Editable = True
        trgProcessos_Col08.Header = "XML"
        trgProcessos_Col08.Length = 0
        trgProcessos_Col08.Scrollbar = PrilaLio.SUGridScrollBar.Never
        trgProcessos_Col08_VListItem01.Data = "-1"
        trgProcessos_Col08_VListItem01.Text = ""
        trgProcessos_Col08_VListItem02.Data = "0"
        trgProcessos_Col08_VListItem02.Picture = CType(resources.GetObject("SuGridVListItem4.Picture"), System.Drawing.Image)
        trgProcessos_Col08_VListItem02.Text = ""
        trgProcessos_Col08.VList.Add(trgProcessos_Col08_VListItem01)
        trgProcessos_Col08.VList.Add(trgProcessos_Col08_VListItem02)
        trgProcessos_Col08.VListDefault = 1
        trgProcessos_Col08.VListStyle = CType(16, Short)
        trgProcessos_Col08.VListTranslate = True
        trgProcessos_Col08.Width = 8
        trgProcessos_Col08.ZeroIsValid = False
        trgProcessos_Col08_1.Editable = True
        trgProcessos_Col08_1.Header = "Descartar"
        trgProcessos_Col08_1.Length = 0
        trgProcessos_Col08_1.Scrollbar = PrilaLio.SUGridScrollBar.Never
        trgProcessos_Col08_1_VListItem01.Data = "-1"
        trgProcessos_Col08_1_VListItem01.Text = ""
        trgProcessos_Col08_1_VListItem02.Data = "0"
        trgProcessos_Col08_1_VListItem02.Picture = CType(resources.GetObject("SuGridVListItem6.Picture"), System.Drawing.Image)
        trgProcessos_Col08_1_VListItem02.Text = ""
        trgProcessos_Col08_1.VList.Add(trgProcessos_Col08_1_VListItem01)
        trgProcessos_Col08_1.VList.Add(trgProcessos_Col08_1_VListItem02)
        trgProcessos_Col08_1.VListDefault = 1
        trgProcessos_Col08_1.VListStyle = CType(16, Short)
        trgProcessos_Col08_1.VListTranslate = True
        trgProcessos_Col08_1.Width = 8
        trgProcessos_Col08_1.ZeroIsValid = False
        trgProcessos_Col08_2.Editable = True
        trgProcessos_Col08_2.Header = "XML Retorno"
        trgProcessos_Col08_2.Length = 0
        trgProcessos_Col08_2.Scrollbar = PrilaLio.SUGridScrollBar.Never
        trgProcessos_Col08_2_VListItem01.Data = "-1"
        trgProcessos_Col08_2_VListItem01.Text = ""
        trgProcessos_Col08_2_VListItem02.Data = "0"
        trgProcessos_Col08_2_VListItem02.Picture = My.Resources.XmlExport
        trgProcessos_Col08_2_VListItem02.Text = ""
        trgProcessos_Col08_2.VList.Add(trgProcessos_Col08_2_VListItem01)
        trgProcessos_Col08_2.VList.Add(trgProcessos_Col08_2_VListItem02)
        trgProcessos_Col08_2.VListDefault = 1
        trgProcessos_Col08_2.VListStyle = CType(16, Short)
        trgProcessos_Col08_2.VListTranslate = True
        trgProcessos_Col08_2.Width = 13
        trgProcessos_Col08_2.ZeroIsValid = False
        trgProcessos_Layout01.Columns.Add(trgProcessos_Col01)
        trgProcessos_Layout01.Columns.Add(trgProcessos_Col02)
        trgProcessos_Layout01.Columns.Add(trgProcessos_Col03)
        trgProcessos_Layout01.Columns.Add(trgProcessos_Col04)
        trgProcessos_Layout01.Columns.Add(trgProcessos_Col05)
        trgProcessos_Layout01.Columns.Add(trgProcessos_Col06)
        trgProcessos_Layout01.Columns.Add(trgProcessos_Col07)
        trgProcessos_Layout01.Columns.Add(trgProcessos_Col08)
        trgProcessos_Layout01.Columns.Add(trgProcessos_Col08_1)
        trgProcessos_Layout01.Columns.Add(trgProcessos_Col08_2)
        Me.trgProcessos.Layouts.Add(trgProcessos_Layout01)
        Me.trgProcessos.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgProcessos.Location = New System.Drawing.Point(8, 36)
        Me.trgProcessos.Name = "trgProcessos"
        Me.trgProcessos.RemoveEmptyRowOnExit = True
        Me.trgProcessos.Size = New System.Drawing.Size(680, 106)
        Me.trgProcessos.TabIndex = 4
        '
        'trgListaErros
        '
        Me.trgListaErros.AutoRedraw = True
        Me.trgListaErros.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgListaErros.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgListaErros.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgListaErros.KeyPreview = True
        trgListaErros_Col01.Alignment = PrilaLio.SUGridAlignment.Center
        trgListaErros_Col01.DataType = PrilaLio.SUGridColumnDataType.Numeric
        trgListaErros_Col01.Header = "Código"
        trgListaErros_Col01.HeaderAlign = PrilaLio.SUGridAlignment.Center
        trgListaErros_Col01.Length = 0
        trgListaErros_Col01.Mask = "#######"
        trgListaErros_Col01.Scrollbar = PrilaLio.SUGridScrollBar.Never
        trgListaErros_Col01.VListStyle = 0
        trgListaErros_Col01.Width = 10
        trgListaErros_Col01.ZeroIsValid = False
        trgListaErros_Col02.Alignment = PrilaLio.SUGridAlignment.Left
        trgListaErros_Col02.Header = "Mensagem"
        trgListaErros_Col02.HeaderAlign = PrilaLio.SUGridAlignment.Left
        trgListaErros_Col02.Scrollbar = PrilaLio.SUGridScrollBar.Never
        trgListaErros_Col02.ToolTipType = PrilaLio.SUGridToolTipType.Column
        trgListaErros_Col02.VListStyle = 0
        trgListaErros_Col02.Width = 50
        trgListaErros_Col02.ZeroIsValid = False
        trgListaErros_Layout01.Columns.Add(trgListaErros_Col01)
        trgListaErros_Layout01.Columns.Add(trgListaErros_Col02)
        Me.trgListaErros.Layouts.Add(trgListaErros_Layout01)
        Me.trgListaErros.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgListaErros.Location = New System.Drawing.Point(8, 172)
        Me.trgListaErros.Name = "trgListaErros"
        Me.trgListaErros.RemoveEmptyRowOnExit = True
        Me.trgListaErros.Size = New System.Drawing.Size(680, 70)
        Me.trgListaErros.TabIndex = 5
        '
        'lblListaErros
        '
        Me.lblListaErros.BackColor = System.Drawing.SystemColors.Control
        Me.lblListaErros.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblListaErros.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblListaErros.Location = New System.Drawing.Point(8, 152)
        Me.lblListaErros.Name = "lblListaErros"
        Me.lblListaErros.Size = New System.Drawing.Size(81, 13)
        Me.lblListaErros.TabIndex = 9
        Me.lblListaErros.Text = "Lista de Erros:"
        '
        'lblProcessos
        '
        Me.lblProcessos.BackColor = System.Drawing.SystemColors.Control
        Me.lblProcessos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProcessos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProcessos.Location = New System.Drawing.Point(8, 16)
        Me.lblProcessos.Name = "lblProcessos"
        Me.lblProcessos.Size = New System.Drawing.Size(65, 13)
        Me.lblProcessos.TabIndex = 8
        Me.lblProcessos.Text = "Processos:"
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        sbbButtonBar_Limpa.AccessKey = "L"
        sbbButtonBar_Limpa.CausesValidation = False
        sbbButtonBar_Limpa.Default = True
        sbbButtonBar_Limpa.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_Limpa)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(707, 39)
        Me.sbbButtonBar.TabIndex = 6
        '
        'frmErroIntegraSAJ
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(707, 318)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.tabDados)
        Me.HelpContextID = 100085000
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(335, 401)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmErroIntegraSAJ"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Consulta Erros de Integração"
        CType(Me.tabDados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDados.ResumeLayout(False)
        Me.tabDados_TabPage0.ResumeLayout(False)
        CType(Me.mskdtInclusaoInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdProcessoInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdProcessoFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtInclusaoFinal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDados_TabPage1.ResumeLayout(False)
        CType(Me.trgProcessos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgListaErros, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
