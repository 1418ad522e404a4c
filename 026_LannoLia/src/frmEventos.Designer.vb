<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEventos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEventos))
        Dim SuGridLayout1 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn2 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn3 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn4 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn5 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridLayout2 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn6 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn7 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn8 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridLayout3 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn9 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn10 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn11 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn12 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn13 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn14 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn15 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn16 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn17 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn18 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn19 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn20 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn21 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn22 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton3 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton4 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton5 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton6 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.trgEventos_M00 = New PrilaLio.SUMenu()
        Me.trgEventos_M01 = New PrilaLio.SUMenu()
        Me.imltpEvento = New PrilaLio.SUImageList()
        Me.imltpEvento_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.imlEventos = New PrilaLio.SUImageList()
        Me.imlEventos_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.conEstatistica = New PrilaLio.SUPictureBox()
        Me.optUsuario = New PrilaLio.SUOptionButton()
        Me.optFuncao = New PrilaLio.SUOptionButton()
        Me.trgEstatistica = New PrilaLio.SUGrid()
        Me.Label3 = New PrilaLio.SULabel()
        Me.conListagem = New PrilaLio.SUPictureBox()
        Me.trgEventos = New PrilaLio.SUGrid()
        Me.Label2 = New PrilaLio.SULabel()
        Me.conCondicoes = New PrilaLio.SUPictureBox()
        Me.mskFiltroTexto = New PrilaLio.BravoVex()
        Me.mskFiltroIP = New PrilaLio.BravoVex()
        Me.mskDataFinal = New PrilaLio.BravoVex()
        Me.mskDataInicial = New PrilaLio.BravoVex()
        Me.tvwEventos = New PrilaLio.SUTreeView()
        Me.Label1 = New PrilaLio.SULabel()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.MenuStrip1 = New PrilaLio.SUMainMenu()
        Me.mnuEventos = New PrilaLio.SUMenu()
        Me.mnuTreeView = New PrilaLio.SUMenu()
        Me.mnuSelecionaTodos = New PrilaLio.SUMenu()
        Me.mnuRemoveSelecao = New PrilaLio.SUMenu()
        Me.mnuRestauraPadrao = New PrilaLio.SUMenu()
        CType(Me.imltpEvento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imlEventos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.conEstatistica, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.conEstatistica.SuspendLayout()
        CType(Me.trgEstatistica, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.conListagem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.conListagem.SuspendLayout()
        CType(Me.trgEventos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.conCondicoes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.conCondicoes.SuspendLayout()
        CType(Me.mskFiltroTexto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskFiltroIP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDataFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDataInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'trgEventos_M00
        '
        Me.trgEventos_M00.Name = "trgEventos_M00"
        Me.trgEventos_M00.Size = New System.Drawing.Size(32, 19)
        Me.trgEventos_M00.Text = "Detalhes"
        '
        'trgEventos_M01
        '
        Me.trgEventos_M01.Name = "trgEventos_M01"
        Me.trgEventos_M01.Size = New System.Drawing.Size(32, 19)
        Me.trgEventos_M01.Text = "Remove"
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
        'imlEventos
        '
        Me.imlEventos.ImageList = Me.imlEventos_Control
        Me.imlEventos.MaskColor = System.Drawing.Color.Magenta
        Me.imlEventos.Name = "imlEventos"
        Me.imlEventos.Name6 = "imlEventos"
        Me.imlEventos.ParentForm = Me
        '
        'imlEventos_Control
        '
        Me.imlEventos_Control.ImageStream = CType(resources.GetObject("imlEventos_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlEventos_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.imlEventos_Control.Images.SetKeyName(0, "")
        Me.imlEventos_Control.Images.SetKeyName(1, "")
        Me.imlEventos_Control.Images.SetKeyName(2, "")
        Me.imlEventos_Control.Images.SetKeyName(3, "")
        Me.imlEventos_Control.Images.SetKeyName(4, "")
        Me.imlEventos_Control.Images.SetKeyName(5, "")
        Me.imlEventos_Control.Images.SetKeyName(6, "")
        Me.imlEventos_Control.Images.SetKeyName(7, "")
        Me.imlEventos_Control.Images.SetKeyName(8, "")
        Me.imlEventos_Control.Images.SetKeyName(9, "")
        Me.imlEventos_Control.Images.SetKeyName(10, "")
        Me.imlEventos_Control.Images.SetKeyName(11, "")
        Me.imlEventos_Control.Images.SetKeyName(12, "")
        Me.imlEventos_Control.Images.SetKeyName(13, "")
        Me.imlEventos_Control.Images.SetKeyName(14, "")
        Me.imlEventos_Control.Images.SetKeyName(15, "")
        Me.imlEventos_Control.Images.SetKeyName(16, "")
        Me.imlEventos_Control.Images.SetKeyName(17, "")
        Me.imlEventos_Control.Images.SetKeyName(18, "")
        Me.imlEventos_Control.Images.SetKeyName(19, "")
        Me.imlEventos_Control.Images.SetKeyName(20, "")
        Me.imlEventos_Control.Images.SetKeyName(21, "")
        Me.imlEventos_Control.Images.SetKeyName(22, "")
        Me.imlEventos_Control.Images.SetKeyName(23, "")
        Me.imlEventos_Control.Images.SetKeyName(24, "")
        Me.imlEventos_Control.Images.SetKeyName(25, "")
        Me.imlEventos_Control.Images.SetKeyName(26, "")
        Me.imlEventos_Control.Images.SetKeyName(27, "")
        '
        'conEstatistica
        '
        Me.conEstatistica.BackColor = System.Drawing.SystemColors.Control
        Me.conEstatistica.BorderStyle = VBLibrary.VB6BorderStyleConstants.veFixedSingle
        Me.conEstatistica.Controls.Add(Me.optUsuario)
        Me.conEstatistica.Controls.Add(Me.optFuncao)
        Me.conEstatistica.Controls.Add(Me.trgEstatistica)
        Me.conEstatistica.Controls.Add(Me.Label3)
        Me.conEstatistica.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.conEstatistica.ForeColor = System.Drawing.SystemColors.Control
        Me.conEstatistica.Location = New System.Drawing.Point(272, 204)
        Me.conEstatistica.Name = "conEstatistica"
        Me.conEstatistica.Size = New System.Drawing.Size(668, 392)
        Me.conEstatistica.TabIndex = 5
        Me.conEstatistica.Visible = False
        '
        'optUsuario
        '
        Me.optUsuario.BackColor = System.Drawing.SystemColors.Control
        Me.optUsuario.Checked = True
        Me.optUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optUsuario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optUsuario.HelpContextID = 990120013
        Me.optUsuario.Location = New System.Drawing.Point(62, 5)
        Me.optUsuario.MaskColor = System.Drawing.Color.White
        Me.optUsuario.Name = "optUsuario"
        Me.optUsuario.Size = New System.Drawing.Size(69, 17)
        Me.optUsuario.TabIndex = 5
        Me.optUsuario.TabStop = True
        Me.optUsuario.Text = "U&suário"
        Me.optUsuario.UseVisualStyleBackColor = False
        '
        'optFuncao
        '
        Me.optFuncao.BackColor = System.Drawing.SystemColors.Control
        Me.optFuncao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFuncao.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optFuncao.HelpContextID = 990120013
        Me.optFuncao.Location = New System.Drawing.Point(138, 5)
        Me.optFuncao.Name = "optFuncao"
        Me.optFuncao.Size = New System.Drawing.Size(71, 17)
        Me.optFuncao.TabIndex = 4
        Me.optFuncao.Text = "Funçã&o"
        Me.optFuncao.UseVisualStyleBackColor = False
        '
        'trgEstatistica
        '
        Me.trgEstatistica.AutoRedraw = True
        Me.trgEstatistica.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSTransparent
        Me.trgEstatistica.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgEstatistica.HeaderFontStyle = PrilaLio.SUGridFontStyle.pgFontStyleBold Or PrilaLio.SUGridFontStyle.pgFontStyleUnderline
        Me.trgEstatistica.HelpContextID = 990120013
        Me.trgEstatistica.KeyPreview = True
        SuGridColumn1.Alignment = PrilaLio.SUGridAlignment.pgAlignmentDefault
        SuGridColumn1.DataType = PrilaLio.SUGridColumnDataType.pgCharacter
        SuGridColumn1.Header = "Usuário"
        SuGridColumn1.HeaderAlign = PrilaLio.SUGridAlignment.pgAlignmentDefault
        SuGridColumn1.Length = 0
        SuGridColumn1.Mask = "0"
        SuGridColumn1.Scrollbar = PrilaLio.SUGridScrollBar.pgScrollbarNone
        SuGridColumn1.VListStyle = 0
        SuGridColumn1.Width = 50
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn2.Alignment = PrilaLio.SUGridAlignment.pgAlignmentCenter
        SuGridColumn2.Header = "Acessos ao sistema"
        SuGridColumn2.HeaderAlign = PrilaLio.SUGridAlignment.pgAlignmentCenter
        SuGridColumn2.Length = 40
        SuGridColumn2.Scrollbar = PrilaLio.SUGridScrollBar.pgScrollbarNone
        SuGridColumn2.VListStyle = 0
        SuGridColumn2.Width = 20
        SuGridColumn2.ZeroIsValid = False
        SuGridColumn3.DataType = PrilaLio.SUGridColumnDataType.pgCharacter
        SuGridColumn3.Header = "%"
        SuGridColumn3.Length = 0
        SuGridColumn3.Mask = "0.00"
        SuGridColumn3.Scrollbar = PrilaLio.SUGridScrollBar.pgScrollbarNone
        SuGridColumn3.VListStyle = 0
        SuGridColumn3.Width = 8
        SuGridColumn3.ZeroIsValid = False
        SuGridColumn4.Alignment = PrilaLio.SUGridAlignment.pgAlignmentCenter
        SuGridColumn4.DataType = PrilaLio.SUGridColumnDataType.pgCharacter
        SuGridColumn4.Header = "Acessos a funções"
        SuGridColumn4.HeaderAlign = PrilaLio.SUGridAlignment.pgAlignmentCenter
        SuGridColumn4.Length = 0
        SuGridColumn4.Mask = "0"
        SuGridColumn4.Scrollbar = PrilaLio.SUGridScrollBar.pgScrollbarNone
        SuGridColumn4.VListStyle = 0
        SuGridColumn4.Width = 20
        SuGridColumn4.ZeroIsValid = False
        SuGridColumn5.DataType = PrilaLio.SUGridColumnDataType.pgCharacter
        SuGridColumn5.Header = "%"
        SuGridColumn5.Length = 0
        SuGridColumn5.Mask = "0.00"
        SuGridColumn5.Scrollbar = PrilaLio.SUGridScrollBar.pgScrollbarNone
        SuGridColumn5.VListStyle = 0
        SuGridColumn5.Width = 8
        SuGridColumn5.ZeroIsValid = False
        SuGridLayout1.Columns.Add(SuGridColumn1)
        SuGridLayout1.Columns.Add(SuGridColumn2)
        SuGridLayout1.Columns.Add(SuGridColumn3)
        SuGridLayout1.Columns.Add(SuGridColumn4)
        SuGridLayout1.Columns.Add(SuGridColumn5)
        SuGridColumn6.Alignment = PrilaLio.SUGridAlignment.pgAlignmentDefault
        SuGridColumn6.Header = "Operação/Opção"
        SuGridColumn6.Length = 40
        SuGridColumn6.Scrollbar = PrilaLio.SUGridScrollBar.pgScrollbarNone
        SuGridColumn6.VListStyle = 0
        SuGridColumn6.Width = 63
        SuGridColumn6.ZeroIsValid = False
        SuGridColumn7.Alignment = PrilaLio.SUGridAlignment.pgAlignmentCenter
        SuGridColumn7.DataType = PrilaLio.SUGridColumnDataType.pgCharacter
        SuGridColumn7.Header = "Acessos"
        SuGridColumn7.Mask = "0"
        SuGridColumn7.Scrollbar = PrilaLio.SUGridScrollBar.pgScrollbarNone
        SuGridColumn7.VListStyle = 0
        SuGridColumn7.Width = 10
        SuGridColumn7.ZeroIsValid = False
        SuGridColumn8.DataType = PrilaLio.SUGridColumnDataType.pgCharacter
        SuGridColumn8.Header = "Percentual"
        SuGridColumn8.Mask = "0.00"
        SuGridColumn8.Scrollbar = PrilaLio.SUGridScrollBar.pgScrollbarNone
        SuGridColumn8.VListStyle = 0
        SuGridColumn8.Width = 10
        SuGridColumn8.ZeroIsValid = False
        SuGridLayout2.Columns.Add(SuGridColumn6)
        SuGridLayout2.Columns.Add(SuGridColumn7)
        SuGridLayout2.Columns.Add(SuGridColumn8)
        Me.trgEstatistica.Layouts.Add(SuGridLayout1)
        Me.trgEstatistica.Layouts.Add(SuGridLayout2)
        Me.trgEstatistica.LineInsertType = PrilaLio.SUGridLineInsertType.pgInsertAfter
        Me.trgEstatistica.Location = New System.Drawing.Point(1, 24)
        Me.trgEstatistica.Name = "trgEstatistica"
        Me.trgEstatistica.RemoveEmptyRowOnExit = True
        Me.trgEstatistica.Size = New System.Drawing.Size(664, 358)
        Me.trgEstatistica.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(2, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Listar por:"
        '
        'conListagem
        '
        Me.conListagem.BackColor = System.Drawing.SystemColors.Control
        Me.conListagem.BorderStyle = VBLibrary.VB6BorderStyleConstants.veFixedSingle
        Me.conListagem.Controls.Add(Me.trgEventos)
        Me.conListagem.Controls.Add(Me.Label2)
        Me.conListagem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.conListagem.ForeColor = System.Drawing.SystemColors.Control
        Me.conListagem.Location = New System.Drawing.Point(160, 128)
        Me.conListagem.Name = "conListagem"
        Me.conListagem.Size = New System.Drawing.Size(668, 392)
        Me.conListagem.TabIndex = 9
        Me.conListagem.Visible = False
        '
        'trgEventos
        '
        Me.trgEventos.AutoRedraw = True
        Me.trgEventos.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSTransparent
        Me.trgEventos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgEventos.HasPopUpMenu = True
        Me.trgEventos.HeaderFontStyle = PrilaLio.SUGridFontStyle.pgFontStyleBold Or PrilaLio.SUGridFontStyle.pgFontStyleUnderline
        Me.trgEventos.HelpContextID = 990120013
        Me.trgEventos.KeyPreview = True
        SuGridColumn9.ColumnType = PrilaLio.SUGridColumnType.pgCharacter
        SuGridColumn9.Field = "nrEvento"
        SuGridColumn9.Header = "Número do Evento"
        SuGridColumn9.Scrollbar = PrilaLio.SUGridScrollBar.pgScrollbarNone
        SuGridColumn9.Visible = False
        SuGridColumn9.VListStyle = 0
        SuGridColumn9.Width = 16
        SuGridColumn9.ZeroIsValid = False
        SuGridColumn10.ColumnType = PrilaLio.SUGridColumnType.pgCharacter
        SuGridColumn10.DataType = PrilaLio.SUGridColumnDataType.pgCharacter
        SuGridColumn10.Field = "tpEvento"
        SuGridColumn10.Header = "Tipo do Evento"
        SuGridColumn10.Length = 0
        SuGridColumn10.Mask = "0"
        SuGridColumn10.Scrollbar = PrilaLio.SUGridScrollBar.pgScrollbarNone
        SuGridColumn10.Visible = False
        SuGridColumn10.VListStyle = 0
        SuGridColumn10.ZeroIsValid = False
        SuGridColumn11.ColumnType = PrilaLio.SUGridColumnType.pgCharacter
        SuGridColumn11.Field = "chOpcao"
        SuGridColumn11.Header = "Chave da Opção"
        SuGridColumn11.Scrollbar = PrilaLio.SUGridScrollBar.pgScrollbarNone
        SuGridColumn11.Visible = False
        SuGridColumn11.VListStyle = 0
        SuGridColumn11.ZeroIsValid = False
        SuGridColumn12.ColumnType = PrilaLio.SUGridColumnType.pgCharacter
        SuGridColumn12.Field = "dsOpcao"
        SuGridColumn12.Header = "Descrição da Opção"
        SuGridColumn12.Scrollbar = PrilaLio.SUGridScrollBar.pgScrollbarNone
        SuGridColumn12.Visible = False
        SuGridColumn12.VListStyle = 0
        SuGridColumn12.Width = 60
        SuGridColumn12.ZeroIsValid = False
        SuGridColumn13.DataType = PrilaLio.SUGridColumnDataType.pgPicture
        SuGridColumn13.Length = 0
        SuGridColumn13.Scrollbar = PrilaLio.SUGridScrollBar.pgScrollbarNone
        SuGridColumn13.VListStyle = 0
        SuGridColumn13.Width = 3
        SuGridColumn13.ZeroIsValid = False
        SuGridColumn14.ColumnType = PrilaLio.SUGridColumnType.pgCharacter
        SuGridColumn14.Field = "dtLog"
        SuGridColumn14.Header = "Data e hora"
        SuGridColumn14.Scrollbar = PrilaLio.SUGridScrollBar.pgScrollbarNone
        SuGridColumn14.VListStyle = 0
        SuGridColumn14.Width = 20
        SuGridColumn14.ZeroIsValid = False
        SuGridColumn15.Alignment = PrilaLio.SUGridAlignment.pgAlignmentDefault
        SuGridColumn15.ColumnType = PrilaLio.SUGridColumnType.pgCharacter
        SuGridColumn15.DataType = PrilaLio.SUGridColumnDataType.pgCharacter
        SuGridColumn15.Field = "nmUsuario"
        SuGridColumn15.Header = "Usuário"
        SuGridColumn15.HeaderAlign = PrilaLio.SUGridAlignment.pgAlignmentDefault
        SuGridColumn15.Length = 0
        SuGridColumn15.Scrollbar = PrilaLio.SUGridScrollBar.pgScrollbarNone
        SuGridColumn15.VListStyle = 0
        SuGridColumn15.Width = 40
        SuGridColumn15.ZeroIsValid = False
        SuGridColumn16.Alignment = PrilaLio.SUGridAlignment.pgAlignmentDefault
        SuGridColumn16.Editable = True
        SuGridColumn16.Header = "Ação"
        SuGridColumn16.HeaderAlign = PrilaLio.SUGridAlignment.pgAlignmentDefault
        SuGridColumn16.Scrollbar = PrilaLio.SUGridScrollBar.pgScrollbarNone
        SuGridColumn16.VListStyle = 0
        SuGridColumn16.ZeroIsValid = False
        SuGridColumn17.ColumnType = PrilaLio.SUGridColumnType.pgCharacter
        SuGridColumn17.Field = "nrMatricula"
        SuGridColumn17.Header = "Número da Matrícula"
        SuGridColumn17.Scrollbar = PrilaLio.SUGridScrollBar.pgScrollbarNone
        SuGridColumn17.Visible = False
        SuGridColumn17.VListStyle = 0
        SuGridColumn17.Width = 19
        SuGridColumn17.ZeroIsValid = False
        SuGridColumn18.ColumnType = PrilaLio.SUGridColumnType.pgCharacter
        SuGridColumn18.DataType = PrilaLio.SUGridColumnDataType.pgCharacter
        SuGridColumn18.Field = "nrCPFCGC"
        SuGridColumn18.Length = 0
        SuGridColumn18.Mask = "##############"
        SuGridColumn18.Scrollbar = PrilaLio.SUGridScrollBar.pgScrollbarNone
        SuGridColumn18.Visible = False
        SuGridColumn18.VListStyle = 0
        SuGridColumn18.ZeroIsValid = False
        SuGridColumn19.ColumnType = PrilaLio.SUGridColumnType.pgCharacter
        SuGridColumn19.Field = "nmUsuarioAutorizador"
        SuGridColumn19.Scrollbar = PrilaLio.SUGridScrollBar.pgScrollbarNone
        SuGridColumn19.Visible = False
        SuGridColumn19.VListStyle = 0
        SuGridColumn19.ZeroIsValid = False
        SuGridColumn20.ColumnType = PrilaLio.SUGridColumnType.pgCharacter
        SuGridColumn20.Field = "dsAtualizacao"
        SuGridColumn20.Scrollbar = PrilaLio.SUGridScrollBar.pgScrollbarNone
        SuGridColumn20.Visible = False
        SuGridColumn20.VListStyle = 0
        SuGridColumn20.Width = 35
        SuGridColumn20.ZeroIsValid = False
        SuGridColumn21.ColumnType = PrilaLio.SUGridColumnType.pgCharacter
        SuGridColumn21.Field = "nmComputador"
        SuGridColumn21.Scrollbar = PrilaLio.SUGridScrollBar.pgScrollbarNone
        SuGridColumn21.Visible = False
        SuGridColumn21.VListStyle = 0
        SuGridColumn21.Width = 12
        SuGridColumn21.ZeroIsValid = False
        SuGridColumn22.ColumnType = PrilaLio.SUGridColumnType.pgCharacter
        SuGridColumn22.Field = "dsEnderecoIP"
        SuGridColumn22.Scrollbar = PrilaLio.SUGridScrollBar.pgScrollbarNone
        SuGridColumn22.Visible = False
        SuGridColumn22.VListStyle = 0
        SuGridColumn22.ZeroIsValid = False
        SuGridLayout3.Columns.Add(SuGridColumn9)
        SuGridLayout3.Columns.Add(SuGridColumn10)
        SuGridLayout3.Columns.Add(SuGridColumn11)
        SuGridLayout3.Columns.Add(SuGridColumn12)
        SuGridLayout3.Columns.Add(SuGridColumn13)
        SuGridLayout3.Columns.Add(SuGridColumn14)
        SuGridLayout3.Columns.Add(SuGridColumn15)
        SuGridLayout3.Columns.Add(SuGridColumn16)
        SuGridLayout3.Columns.Add(SuGridColumn17)
        SuGridLayout3.Columns.Add(SuGridColumn18)
        SuGridLayout3.Columns.Add(SuGridColumn19)
        SuGridLayout3.Columns.Add(SuGridColumn20)
        SuGridLayout3.Columns.Add(SuGridColumn21)
        SuGridLayout3.Columns.Add(SuGridColumn22)
        Me.trgEventos.Layouts.Add(SuGridLayout3)
        Me.trgEventos.LineInsertType = PrilaLio.SUGridLineInsertType.pgInsertAfter
        Me.trgEventos.Location = New System.Drawing.Point(0, 24)
        Me.trgEventos.Menus.Add(Me.trgEventos_M00)
        Me.trgEventos.Menus.Add(Me.trgEventos_M01)
        Me.trgEventos.Name = "trgEventos"
        Me.trgEventos.RemoveEmptyRowOnExit = True
        Me.trgEventos.Size = New System.Drawing.Size(664, 358)
        Me.trgEventos.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(0, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(321, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Listagem dos eventos de acordo com as condições especificadas:"
        '
        'conCondicoes
        '
        Me.conCondicoes.BackColor = System.Drawing.SystemColors.Control
        Me.conCondicoes.BorderStyle = VBLibrary.VB6BorderStyleConstants.veFixedSingle
        Me.conCondicoes.Controls.Add(Me.mskFiltroTexto)
        Me.conCondicoes.Controls.Add(Me.mskFiltroIP)
        Me.conCondicoes.Controls.Add(Me.mskDataFinal)
        Me.conCondicoes.Controls.Add(Me.mskDataInicial)
        Me.conCondicoes.Controls.Add(Me.tvwEventos)
        Me.conCondicoes.Controls.Add(Me.Label1)
        Me.conCondicoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.conCondicoes.ForeColor = System.Drawing.SystemColors.Control
        Me.conCondicoes.Location = New System.Drawing.Point(3, 64)
        Me.conCondicoes.Name = "conCondicoes"
        Me.conCondicoes.Size = New System.Drawing.Size(668, 392)
        Me.conCondicoes.TabIndex = 0
        '
        'mskFiltroTexto
        '
        Me.mskFiltroTexto.Caption = "Texto:"
        Me.mskFiltroTexto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskFiltroTexto.KeyPreview = True
        Me.mskFiltroTexto.Location = New System.Drawing.Point(27, 46)
        Me.mskFiltroTexto.MaxLength = 32767
        Me.mskFiltroTexto.MultiLine = True
        Me.mskFiltroTexto.Name = "mskFiltroTexto"
        Me.mskFiltroTexto.Size = New System.Drawing.Size(634, 47)
        Me.mskFiltroTexto.TabIndex = 4
        '
        'mskFiltroIP
        '
        Me.mskFiltroIP.Caption = "IP:"
        Me.mskFiltroIP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskFiltroIP.KeyPreview = True
        Me.mskFiltroIP.Location = New System.Drawing.Point(299, 20)
        Me.mskFiltroIP.MaxLength = 15
        Me.mskFiltroIP.Name = "mskFiltroIP"
        Me.mskFiltroIP.Size = New System.Drawing.Size(166, 20)
        Me.mskFiltroIP.TabIndex = 3
        '
        'mskDataFinal
        '
        Me.mskDataFinal.Caption = "Data Inicial:"
        Me.mskDataFinal.ConsiderNullAsZero = False
        Me.mskDataFinal.DataType = PrilaLio.BravoVexDataType.pgDataIsString
        Me.mskDataFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDataFinal.KeyPreview = True
        Me.mskDataFinal.Location = New System.Drawing.Point(151, 20)
        Me.mskDataFinal.Mask = "DD/MM/YYYY"
        Me.mskDataFinal.Name = "mskDataFinal"
        Me.mskDataFinal.Scrollbars = PrilaLio.BravoVexScrollbars.pgScrollbarsVertical
        Me.mskDataFinal.Size = New System.Drawing.Size(142, 20)
        Me.mskDataFinal.TabIndex = 2
        '
        'mskDataInicial
        '
        Me.mskDataInicial.Caption = "Data Inicial:"
        Me.mskDataInicial.ConsiderNullAsZero = False
        Me.mskDataInicial.DataType = PrilaLio.BravoVexDataType.pgDataIsString
        Me.mskDataInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDataInicial.KeyPreview = True
        Me.mskDataInicial.Location = New System.Drawing.Point(3, 20)
        Me.mskDataInicial.Mask = "DD/MM/YYYY"
        Me.mskDataInicial.Name = "mskDataInicial"
        Me.mskDataInicial.Scrollbars = PrilaLio.BravoVexScrollbars.pgScrollbarsVertical
        Me.mskDataInicial.Size = New System.Drawing.Size(142, 20)
        Me.mskDataInicial.TabIndex = 1
        '
        'tvwEventos
        '
        Me.tvwEventos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvwEventos.HelpContextID = 990120013
        Me.tvwEventos.ImageIndex = 0
        Me.tvwEventos.ImageList = Me.imlEventos
        Me.tvwEventos.Indent = 20
        Me.tvwEventos.LabelEdit = VBLibrary.MSComctlLib.LabelEditConstants.vbLabelEditManual
        Me.tvwEventos.Location = New System.Drawing.Point(0, 99)
        Me.tvwEventos.Name = "tvwEventos"
        Me.tvwEventos.SelectedImageIndex = 0
        Me.tvwEventos.ShowPlusMinus = False
        Me.tvwEventos.ShowRootLines = False
        Me.tvwEventos.Size = New System.Drawing.Size(665, 284)
        Me.tvwEventos.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(0, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(199, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Condições para a pesquisa dos eventos:"
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "C"
        SuButtonBarButton1.CausesValidation = False
        SuButtonBarButton1.Default = True
        SuButtonBarButton1.Text = "Consulta"
        SuButtonBarButton2.AccessKey = "O"
        SuButtonBarButton2.CausesValidation = False
        SuButtonBarButton2.Picture = CType(resources.GetObject("SuButtonBarButton8.Picture"), System.Drawing.Image)
        SuButtonBarButton2.Text = "Condições"
        SuButtonBarButton3.AccessKey = "R"
        SuButtonBarButton3.CausesValidation = False
        SuButtonBarButton3.Picture = CType(resources.GetObject("SuButtonBarButton9.Picture"), System.Drawing.Image)
        SuButtonBarButton3.Text = "Reapresenta"
        SuButtonBarButton4.AccessKey = "E"
        SuButtonBarButton4.CausesValidation = False
        SuButtonBarButton4.Default = True
        SuButtonBarButton4.Text = "Exclui"
        SuButtonBarButton5.AccessKey = "I"
        SuButtonBarButton5.CausesValidation = False
        SuButtonBarButton5.Default = True
        SuButtonBarButton5.Text = "Imprime"
        SuButtonBarButton6.AccessKey = "S"
        SuButtonBarButton6.CausesValidation = False
        SuButtonBarButton6.Picture = CType(resources.GetObject("SuButtonBarButton12.Picture"), System.Drawing.Image)
        SuButtonBarButton6.Text = "Estatísticas"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton4)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton5)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton6)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 24)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(672, 39)
        Me.sbbButtonBar.TabIndex = 11
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEventos, Me.mnuTreeView})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(672, 24)
        Me.MenuStrip1.TabIndex = 12
        '
        'mnuEventos
        '
        Me.mnuEventos.Enabled = False
        Me.mnuEventos.Name = "mnuEventos"
        Me.mnuEventos.Size = New System.Drawing.Size(58, 20)
        Me.mnuEventos.Tag = "Eventos"
        Me.mnuEventos.Text = "Eventos"
        Me.mnuEventos.Visible = False
        '
        'mnuTreeView
        '
        Me.mnuTreeView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSelecionaTodos, Me.mnuRemoveSelecao, Me.mnuRestauraPadrao})
        Me.mnuTreeView.Name = "mnuTreeView"
        Me.mnuTreeView.Size = New System.Drawing.Size(91, 20)
        Me.mnuTreeView.Text = "MenuTreeView"
        Me.mnuTreeView.Visible = False
        '
        'mnuSelecionaTodos
        '
        Me.mnuSelecionaTodos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuSelecionaTodos.Name = "mnuSelecionaTodos"
        Me.mnuSelecionaTodos.Size = New System.Drawing.Size(156, 22)
        Me.mnuSelecionaTodos.Text = "&Seleciona Todos"
        '
        'mnuRemoveSelecao
        '
        Me.mnuRemoveSelecao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRemoveSelecao.Name = "mnuRemoveSelecao"
        Me.mnuRemoveSelecao.Size = New System.Drawing.Size(156, 22)
        Me.mnuRemoveSelecao.Text = "Remove &Seleção"
        '
        'mnuRestauraPadrao
        '
        Me.mnuRestauraPadrao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRestauraPadrao.Name = "mnuRestauraPadrao"
        Me.mnuRestauraPadrao.Size = New System.Drawing.Size(156, 22)
        Me.mnuRestauraPadrao.Text = "Restaura &Padrão"
        '
        'frmEventos
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(672, 454)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.conEstatistica)
        Me.Controls.Add(Me.conListagem)
        Me.Controls.Add(Me.conCondicoes)
        Me.HelpContextID = 991000000
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(187, 139)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaxButton = False
        Me.MinButton = False
        Me.MinimizeBox = False
        Me.Name = "frmEventos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Eventos"
        CType(Me.imltpEvento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imlEventos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.conEstatistica, System.ComponentModel.ISupportInitialize).EndInit()
        Me.conEstatistica.ResumeLayout(False)
        Me.conEstatistica.PerformLayout()
        CType(Me.trgEstatistica, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.conListagem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.conListagem.ResumeLayout(False)
        Me.conListagem.PerformLayout()
        CType(Me.trgEventos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.conCondicoes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.conCondicoes.ResumeLayout(False)
        Me.conCondicoes.PerformLayout()
        CType(Me.mskFiltroTexto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskFiltroIP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDataFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDataInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents imltpEvento As PrilaLio.SUImageList
    Public WithEvents imlEventos As PrilaLio.SUImageList
    Public WithEvents conEstatistica As PrilaLio.SUPictureBox
    Public WithEvents optUsuario As PrilaLio.SUOptionButton
    Public WithEvents optFuncao As PrilaLio.SUOptionButton
    Public WithEvents trgEstatistica As PrilaLio.SUGrid
    Public WithEvents Label3 As PrilaLio.SULabel
    Public WithEvents conListagem As PrilaLio.SUPictureBox
    Public WithEvents trgEventos As PrilaLio.SUGrid
    Public WithEvents Label2 As PrilaLio.SULabel
    Public WithEvents conCondicoes As PrilaLio.SUPictureBox
    Public WithEvents tvwEventos As PrilaLio.SUTreeView
    Public WithEvents Label1 As PrilaLio.SULabel
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents MenuStrip1 As PrilaLio.SUMainMenu
    Public WithEvents mnuEventos As PrilaLio.SUMenu
    Public WithEvents mnuTreeView As PrilaLio.SUMenu
    Public WithEvents mnuSelecionaTodos As PrilaLio.SUMenu
    Public WithEvents mnuRemoveSelecao As PrilaLio.SUMenu
    Public WithEvents mnuRestauraPadrao As PrilaLio.SUMenu
    Public WithEvents imlEventos_Control As System.Windows.Forms.ImageList
    Public WithEvents imltpEvento_Control As System.Windows.Forms.ImageList
    Friend WithEvents trgEventos_M00 As PrilaLio.SUMenu
    Friend WithEvents trgEventos_M01 As PrilaLio.SUMenu
    Friend WithEvents mskFiltroTexto As PrilaLio.BravoVex
    Friend WithEvents mskFiltroIP As PrilaLio.BravoVex
    Public WithEvents mskDataFinal As PrilaLio.BravoVex
    Public WithEvents mskDataInicial As PrilaLio.BravoVex
End Class
