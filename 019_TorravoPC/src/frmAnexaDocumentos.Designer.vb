<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAnexaDocumentos
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub InitializeComponents()
		MyBase.ObjectIsInitializing = True
		InitializeComponent()
		Label13 = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {Label13_000})
		Label6 = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {Label6_000})
		MyBase.ObjectIsInitializing = False
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public Label13 As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
	Public Label6 As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
	Public WithEvents picTabs As PrilaLio.SUTab
	Public WithEvents picTabs_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents picGravaSeq As PrilaLio.SUPictureBox
	Public WithEvents cmdVisualizaDoc As PrilaLio.SUCommandButton
	Public WithEvents cmbTpformato As PrilaLio.SUComboBox
	Public WithEvents msknrpagInicial As PrilaLio.BravoVex
	Public WithEvents mskdsDocumento As PrilaLio.BravoVex
	Public WithEvents msknrSequencia As PrilaLio.BravoVex
	Public WithEvents mskcamArquivo As PrilaLio.BravoVex
	Public WithEvents msknrpagFinal As PrilaLio.BravoVex
	Public WithEvents mskdtDocumento As PrilaLio.BravoVex
	Public WithEvents mskTJEidNivelSigilo As PrilaLio.BravoVex
	Public WithEvents mskTJEcdTipoDocumentoSAJ As PrilaLio.BravoVex
	Public WithEvents Label8 As PrilaLio.SULabel
	Public WithEvents picTabs_TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents picConsultaSeq As PrilaLio.SUPictureBox
	Public WithEvents cmdVisualizaDocGravado As PrilaLio.SUCommandButton
	Public WithEvents trgSequencias As PrilaLio.SUGrid
	Public trgSequencias_L01 As PrilaLio.SUGridLayout
	Public trgSequencias_L01C01 As PrilaLio.SUGridColumn
	Public trgSequencias_L01C02 As PrilaLio.SUGridColumn
	Public trgSequencias_L01C03 As PrilaLio.SUGridColumn
	Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
	Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
	Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
	Public WithEvents sbbButtonBar_B03 As PrilaLio.SUButtonBarButton
    Public WithEvents mskProcesso As PrilaLio.BravoVex
    Public WithEvents Label2 As PrilaLio.SULabel
    Public WithEvents lblnrDistribuicao As PrilaLio.SULabel
    Public WithEvents lblnmReu As PrilaLio.SULabel
    Public WithEvents Label4 As PrilaLio.SULabel
    Public WithEvents lblnmAutor As PrilaLio.SULabel
    Public WithEvents Label1 As PrilaLio.SULabel
    Public WithEvents lbldsAssunto As PrilaLio.SULabel
    Public WithEvents Label13_000 As PrilaLio.SULabel
    Public WithEvents lbldsTipo As PrilaLio.SULabel
    Public WithEvents lbldsArea As PrilaLio.SULabel
    Public WithEvents Label6_000 As PrilaLio.SULabel
    Public WithEvents Label5 As PrilaLio.SULabel
#End Region 
    'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        Dim SUGridLayout1 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout
        Dim SUGridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim SUGridColumn2 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim SUGridColumn3 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim SUButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim SUButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim SUButtonBarButton3 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Me.picTabs = New PrilaLio.SUTab
        Me.picTabs_TabPage0 = New System.Windows.Forms.TabPage
        Me.picGravaSeq = New PrilaLio.SUPictureBox
        Me.cmdVisualizaDoc = New PrilaLio.SUCommandButton
        Me.cmbTpformato = New PrilaLio.SUComboBox
        Me.msknrpagInicial = New PrilaLio.BravoVex
        Me.mskdsDocumento = New PrilaLio.BravoVex
        Me.msknrSequencia = New PrilaLio.BravoVex
        Me.mskcamArquivo = New PrilaLio.BravoVex
        Me.msknrpagFinal = New PrilaLio.BravoVex
        Me.mskdtDocumento = New PrilaLio.BravoVex
        Me.mskTJEidNivelSigilo = New PrilaLio.BravoVex
        Me.mskTJEcdTipoDocumentoSAJ = New PrilaLio.BravoVex
        Me.Label8 = New PrilaLio.SULabel
        Me.picTabs_TabPage1 = New System.Windows.Forms.TabPage
        Me.picConsultaSeq = New PrilaLio.SUPictureBox
        Me.cmdVisualizaDocGravado = New PrilaLio.SUCommandButton
        Me.trgSequencias = New PrilaLio.SUGrid
        Me.sbbButtonBar = New PrilaLio.SUButtonBar
        Me.mskProcesso = New PrilaLio.BravoVex
        Me.Label2 = New PrilaLio.SULabel
        Me.lblnrDistribuicao = New PrilaLio.SULabel
        Me.lblnmReu = New PrilaLio.SULabel
        Me.Label4 = New PrilaLio.SULabel
        Me.lblnmAutor = New PrilaLio.SULabel
        Me.Label1 = New PrilaLio.SULabel
        Me.lbldsAssunto = New PrilaLio.SULabel
        Me.Label13_000 = New PrilaLio.SULabel
        Me.lbldsTipo = New PrilaLio.SULabel
        Me.lbldsArea = New PrilaLio.SULabel
        Me.Label6_000 = New PrilaLio.SULabel
        Me.Label5 = New PrilaLio.SULabel
        CType(Me.picTabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picTabs.SuspendLayout()
        Me.picTabs_TabPage0.SuspendLayout()
        CType(Me.picGravaSeq, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picGravaSeq.SuspendLayout()
        CType(Me.msknrpagInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdsDocumento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrSequencia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcamArquivo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrpagFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtDocumento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskTJEidNivelSigilo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskTJEcdTipoDocumentoSAJ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picTabs_TabPage1.SuspendLayout()
        CType(Me.picConsultaSeq, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picConsultaSeq.SuspendLayout()
        CType(Me.trgSequencias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskProcesso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picTabs
        '
        Me.picTabs.Controls.Add(Me.picTabs_TabPage0)
        Me.picTabs.Controls.Add(Me.picTabs_TabPage1)
        Me.picTabs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picTabs.ItemSize = New System.Drawing.Size(62, 20)
        Me.picTabs.Location = New System.Drawing.Point(4, 167)
        Me.picTabs.Multiline = True
        Me.picTabs.Name = "picTabs"
        Me.picTabs.SelectedIndex = 0
        Me.picTabs.ShowToolTips = True
        Me.picTabs.Size = New System.Drawing.Size(537, 263)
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
        Me.picTabs_TabPage0.Size = New System.Drawing.Size(529, 235)
        Me.picTabs_TabPage0.TabIndex = 0
        Me.picTabs_TabPage0.Text = "Grava Documentos"
        '
        'picGravaSeq
        '
        Me.picGravaSeq.AutoRedraw = True
        Me.picGravaSeq.BackColor = System.Drawing.SystemColors.Control
        Me.picGravaSeq.BorderStyle = 1
        Me.picGravaSeq.Controls.Add(Me.cmdVisualizaDoc)
        Me.picGravaSeq.Controls.Add(Me.cmbTpformato)
        Me.picGravaSeq.Controls.Add(Me.msknrpagInicial)
        Me.picGravaSeq.Controls.Add(Me.mskdsDocumento)
        Me.picGravaSeq.Controls.Add(Me.msknrSequencia)
        Me.picGravaSeq.Controls.Add(Me.mskcamArquivo)
        Me.picGravaSeq.Controls.Add(Me.msknrpagFinal)
        Me.picGravaSeq.Controls.Add(Me.mskdtDocumento)
        Me.picGravaSeq.Controls.Add(Me.mskTJEidNivelSigilo)
        Me.picGravaSeq.Controls.Add(Me.mskTJEcdTipoDocumentoSAJ)
        Me.picGravaSeq.Controls.Add(Me.Label8)
        Me.picGravaSeq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picGravaSeq.ForeColor = System.Drawing.SystemColors.Control
        Me.picGravaSeq.Location = New System.Drawing.Point(4, 4)
        Me.picGravaSeq.Name = "picGravaSeq"
        Me.picGravaSeq.Size = New System.Drawing.Size(521, 230)
        Me.picGravaSeq.TabIndex = 14
        '
        'cmdVisualizaDoc
        '
        Me.cmdVisualizaDoc.BackColor = System.Drawing.SystemColors.Control
        Me.cmdVisualizaDoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdVisualizaDoc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdVisualizaDoc.Location = New System.Drawing.Point(444, 62)
        Me.cmdVisualizaDoc.Name = "cmdVisualizaDoc"
        Me.cmdVisualizaDoc.Size = New System.Drawing.Size(66, 19)
        Me.cmdVisualizaDoc.TabIndex = 15
        Me.cmdVisualizaDoc.Text = "Visuali&za"
        Me.cmdVisualizaDoc.UseVisualStyleBackColor = False
        '
        'cmbTpformato
        '
        Me.cmbTpformato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTpformato.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTpformato.Location = New System.Drawing.Point(109, 33)
        Me.cmbTpformato.Locked6 = True
        Me.cmbTpformato.Name = "cmbTpformato"
        Me.cmbTpformato.Size = New System.Drawing.Size(165, 21)
        Me.cmbTpformato.TabIndex = 2
        '
        'msknrpagInicial
        '
        Me.msknrpagInicial.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.msknrpagInicial.AutoRedraw = True
        Me.msknrpagInicial.Caption = "Página Inicial:"
        Me.msknrpagInicial.ConsiderNullAsZero = False
        Me.msknrpagInicial.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.msknrpagInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrpagInicial.KeyPreview = True
        Me.msknrpagInicial.Location = New System.Drawing.Point(33, 158)
        Me.msknrpagInicial.Mask = "######"
        Me.msknrpagInicial.Name = "msknrpagInicial"
        Me.msknrpagInicial.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.msknrpagInicial.Size = New System.Drawing.Size(125, 20)
        Me.msknrpagInicial.TabIndex = 6
        '
        'mskdsDocumento
        '
        Me.mskdsDocumento.AutoRedraw = True
        Me.mskdsDocumento.Caption = "Descrição:"
        Me.mskdsDocumento.ConsiderNullAsZero = False
        Me.mskdsDocumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsDocumento.KeyPreview = True
        Me.mskdsDocumento.Location = New System.Drawing.Point(49, 87)
        Me.mskdsDocumento.MaxLength = 200
        Me.mskdsDocumento.MultiLine = True
        Me.mskdsDocumento.Name = "mskdsDocumento"
        Me.mskdsDocumento.Size = New System.Drawing.Size(465, 65)
        Me.mskdsDocumento.TabIndex = 5
        '
        'msknrSequencia
        '
        Me.msknrSequencia.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.msknrSequencia.AutoRedraw = True
        Me.msknrSequencia.Caption = "Seqüência:"
        Me.msknrSequencia.ConsiderNullAsZero = False
        Me.msknrSequencia.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.msknrSequencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrSequencia.HelpButton = True
        Me.msknrSequencia.KeyPreview = True
        Me.msknrSequencia.Location = New System.Drawing.Point(45, 8)
        Me.msknrSequencia.Mask = "#######"
        Me.msknrSequencia.Name = "msknrSequencia"
        Me.msknrSequencia.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.msknrSequencia.Size = New System.Drawing.Size(137, 20)
        Me.msknrSequencia.TabIndex = 1
        '
        'mskcamArquivo
        '
        Me.mskcamArquivo.AutoRedraw = True
        Me.mskcamArquivo.Caption = "Arquivo:"
        Me.mskcamArquivo.ConsiderNullAsZero = False
        Me.mskcamArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcamArquivo.HelpButton = True
        Me.mskcamArquivo.KeyPreview = True
        Me.mskcamArquivo.Location = New System.Drawing.Point(61, 61)
        Me.mskcamArquivo.MaxLength = 150
        Me.mskcamArquivo.Name = "mskcamArquivo"
        Me.mskcamArquivo.Size = New System.Drawing.Size(377, 20)
        Me.mskcamArquivo.TabIndex = 4
        '
        'msknrpagFinal
        '
        Me.msknrpagFinal.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.msknrpagFinal.AutoRedraw = True
        Me.msknrpagFinal.Caption = "Página Final:"
        Me.msknrpagFinal.ConsiderNullAsZero = False
        Me.msknrpagFinal.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.msknrpagFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrpagFinal.KeyPreview = True
        Me.msknrpagFinal.Location = New System.Drawing.Point(231, 158)
        Me.msknrpagFinal.Mask = "######"
        Me.msknrpagFinal.Name = "msknrpagFinal"
        Me.msknrpagFinal.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.msknrpagFinal.Size = New System.Drawing.Size(121, 20)
        Me.msknrpagFinal.TabIndex = 7
        '
        'mskdtDocumento
        '
        Me.mskdtDocumento.AutoRedraw = True
        Me.mskdtDocumento.Caption = "Data:"
        Me.mskdtDocumento.ConsiderNullAsZero = False
        Me.mskdtDocumento.DataType = PrilaLio.BravoVexDataType.Date
        Me.mskdtDocumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtDocumento.KeyPreview = True
        Me.mskdtDocumento.Location = New System.Drawing.Point(319, 32)
        Me.mskdtDocumento.Mask = "DD/MM/YYYY"
        Me.mskdtDocumento.Name = "mskdtDocumento"
        Me.mskdtDocumento.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskdtDocumento.Size = New System.Drawing.Size(109, 20)
        Me.mskdtDocumento.TabIndex = 3
        '
        'mskTJEidNivelSigilo
        '
        Me.mskTJEidNivelSigilo.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskTJEidNivelSigilo.AutoRedraw = True
        Me.mskTJEidNivelSigilo.Caption = "Nível de Sigilo:"
        Me.mskTJEidNivelSigilo.ConsiderNullAsZero = False
        Me.mskTJEidNivelSigilo.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskTJEidNivelSigilo.DescriptionLength = 30
        Me.mskTJEidNivelSigilo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTJEidNivelSigilo.HelpButton = True
        Me.mskTJEidNivelSigilo.KeyPreview = True
        Me.mskTJEidNivelSigilo.Location = New System.Drawing.Point(29, 182)
        Me.mskTJEidNivelSigilo.Mask = "####"
        Me.mskTJEidNivelSigilo.Name = "mskTJEidNivelSigilo"
        Me.mskTJEidNivelSigilo.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskTJEidNivelSigilo.Size = New System.Drawing.Size(471, 20)
        Me.mskTJEidNivelSigilo.TabIndex = 8
        '
        'mskTJEcdTipoDocumentoSAJ
        '
        Me.mskTJEcdTipoDocumentoSAJ.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskTJEcdTipoDocumentoSAJ.AutoRedraw = True
        Me.mskTJEcdTipoDocumentoSAJ.Caption = "Tipo Documento TJ:"
        Me.mskTJEcdTipoDocumentoSAJ.ConsiderNullAsZero = False
        Me.mskTJEcdTipoDocumentoSAJ.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskTJEcdTipoDocumentoSAJ.DescriptionLength = 30
        Me.mskTJEcdTipoDocumentoSAJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTJEcdTipoDocumentoSAJ.HelpButton = True
        Me.mskTJEcdTipoDocumentoSAJ.KeyPreview = True
        Me.mskTJEcdTipoDocumentoSAJ.Location = New System.Drawing.Point(1, 205)
        Me.mskTJEcdTipoDocumentoSAJ.Mask = "####"
        Me.mskTJEcdTipoDocumentoSAJ.Name = "mskTJEcdTipoDocumentoSAJ"
        Me.mskTJEcdTipoDocumentoSAJ.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskTJEcdTipoDocumentoSAJ.Size = New System.Drawing.Size(499, 20)
        Me.mskTJEcdTipoDocumentoSAJ.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(3, 36)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(103, 17)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Formato do Arquivo:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'picTabs_TabPage1
        '
        Me.picTabs_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.picTabs_TabPage1.Controls.Add(Me.picConsultaSeq)
        Me.picTabs_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picTabs_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.picTabs_TabPage1.Name = "picTabs_TabPage1"
        Me.picTabs_TabPage1.Size = New System.Drawing.Size(529, 235)
        Me.picTabs_TabPage1.TabIndex = 1
        Me.picTabs_TabPage1.Text = "Consulta Documentos Anexados"
        '
        'picConsultaSeq
        '
        Me.picConsultaSeq.AutoRedraw = True
        Me.picConsultaSeq.BackColor = System.Drawing.SystemColors.Control
        Me.picConsultaSeq.BorderStyle = 1
        Me.picConsultaSeq.Controls.Add(Me.cmdVisualizaDocGravado)
        Me.picConsultaSeq.Controls.Add(Me.trgSequencias)
        Me.picConsultaSeq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsultaSeq.ForeColor = System.Drawing.SystemColors.Control
        Me.picConsultaSeq.Location = New System.Drawing.Point(4, 4)
        Me.picConsultaSeq.Name = "picConsultaSeq"
        Me.picConsultaSeq.Size = New System.Drawing.Size(521, 217)
        Me.picConsultaSeq.TabIndex = 17
        '
        'cmdVisualizaDocGravado
        '
        Me.cmdVisualizaDocGravado.BackColor = System.Drawing.SystemColors.Control
        Me.cmdVisualizaDocGravado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdVisualizaDocGravado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdVisualizaDocGravado.Location = New System.Drawing.Point(225, 192)
        Me.cmdVisualizaDocGravado.Name = "cmdVisualizaDocGravado"
        Me.cmdVisualizaDocGravado.Size = New System.Drawing.Size(66, 19)
        Me.cmdVisualizaDocGravado.TabIndex = 10
        Me.cmdVisualizaDocGravado.Text = "Visuali&za"
        Me.cmdVisualizaDocGravado.UseVisualStyleBackColor = False
        '
        'trgSequencias
        '
        Me.trgSequencias.AutoRedraw = True
        Me.trgSequencias.FillStyle = 0
        Me.trgSequencias.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgSequencias.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgSequencias.KeyPreview = True
        SUGridColumn1.Editable = True
        SUGridColumn1.Header = "Seqüência"
        SUGridColumn1.Mask = "&&&&&"
        SUGridColumn1.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridColumn1.VListStyle = PrilaLio.SUGridVListStyle.Text
        SUGridColumn1.Width = 10
        SUGridColumn1.ZeroIsValid = False
        SUGridColumn2.Alignment = PrilaLio.SUGridAlignment.Left
        SUGridColumn2.Editable = True
        SUGridColumn2.Header = "Formato de Arquivo"
        SUGridColumn2.Mask = "&&&&&"
        SUGridColumn2.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridColumn2.VListStyle = PrilaLio.SUGridVListStyle.Text
        SUGridColumn2.Width = 24
        SUGridColumn2.ZeroIsValid = False
        SUGridColumn3.Alignment = PrilaLio.SUGridAlignment.Left
        SUGridColumn3.Editable = True
        SUGridColumn3.Header = "Descrição"
        SUGridColumn3.Mask = "&&&&&"
        SUGridColumn3.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridColumn3.VListStyle = PrilaLio.SUGridVListStyle.Text
        SUGridColumn3.ZeroIsValid = False
        SUGridLayout1.Columns.Add(SUGridColumn1)
        SUGridLayout1.Columns.Add(SUGridColumn2)
        SUGridLayout1.Columns.Add(SUGridColumn3)
        Me.trgSequencias.Layouts.Add(SUGridLayout1)
        Me.trgSequencias.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgSequencias.Location = New System.Drawing.Point(16, 24)
        Me.trgSequencias.Name = "trgSequencias"
        Me.trgSequencias.RemoveEmptyRowOnExit = True
        Me.trgSequencias.Size = New System.Drawing.Size(497, 160)
        Me.trgSequencias.TabIndex = 18
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = 1
        Me.sbbButtonBar.AutoRedraw = True
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton1.AccessKey = "G"
        SUButtonBarButton1.Default = True
        SUButtonBarButton1.Enabled = False
        SUButtonBarButton1.Text = "Grava"
        SUButtonBarButton2.AccessKey = "E"
        SUButtonBarButton2.CausesValidation = False
        SUButtonBarButton2.Default = True
        SUButtonBarButton2.Enabled = False
        SUButtonBarButton2.Text = "Exclui"
        SUButtonBarButton3.AccessKey = "L"
        SUButtonBarButton3.CausesValidation = False
        SUButtonBarButton3.Default = True
        SUButtonBarButton3.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton3)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(548, 39)
        Me.sbbButtonBar.TabIndex = 11
        '
        'mskProcesso
        '
        Me.mskProcesso.AutoRedraw = True
        Me.mskProcesso.Caption = "Processo:"
        Me.mskProcesso.ConsiderNullAsZero = False
        Me.mskProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskProcesso.HelpButton = True
        Me.mskProcesso.KeyPreview = True
        Me.mskProcesso.Location = New System.Drawing.Point(50, 44)
        Me.mskProcesso.MaxLength = 25
        Me.mskProcesso.Name = "mskProcesso"
        Me.mskProcesso.Size = New System.Drawing.Size(243, 20)
        Me.mskProcesso.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.BackStyle = 0
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(0, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 13)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "Nº da Distribuição:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblnrDistribuicao
        '
        Me.lblnrDistribuicao.BackColor = System.Drawing.Color.White
        Me.lblnrDistribuicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrDistribuicao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrDistribuicao.Location = New System.Drawing.Point(107, 67)
        Me.lblnrDistribuicao.Name = "lblnrDistribuicao"
        Me.lblnrDistribuicao.Size = New System.Drawing.Size(380, 13)
        Me.lblnrDistribuicao.TabIndex = 28
        '
        'lblnmReu
        '
        Me.lblnmReu.BackColor = System.Drawing.Color.White
        Me.lblnmReu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmReu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmReu.Location = New System.Drawing.Point(107, 149)
        Me.lblnmReu.Name = "lblnmReu"
        Me.lblnmReu.Size = New System.Drawing.Size(377, 13)
        Me.lblnmReu.TabIndex = 12
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(50, 149)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 17)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "Réu:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblnmAutor
        '
        Me.lblnmAutor.BackColor = System.Drawing.Color.White
        Me.lblnmAutor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmAutor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmAutor.Location = New System.Drawing.Point(107, 132)
        Me.lblnmAutor.Name = "lblnmAutor"
        Me.lblnmAutor.Size = New System.Drawing.Size(377, 13)
        Me.lblnmAutor.TabIndex = 26
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(50, 132)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 17)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Autor:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbldsAssunto
        '
        Me.lbldsAssunto.BackColor = System.Drawing.Color.White
        Me.lbldsAssunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsAssunto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsAssunto.Location = New System.Drawing.Point(107, 115)
        Me.lbldsAssunto.Name = "lbldsAssunto"
        Me.lbldsAssunto.Size = New System.Drawing.Size(377, 13)
        Me.lbldsAssunto.TabIndex = 24
        '
        'Label13_000
        '
        Me.Label13_000.BackColor = System.Drawing.SystemColors.Control
        Me.Label13_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13_000.Location = New System.Drawing.Point(50, 115)
        Me.Label13_000.Name = "Label13_000"
        Me.Label13_000.Size = New System.Drawing.Size(47, 17)
        Me.Label13_000.TabIndex = 23
        Me.Label13_000.Text = "Assunto:"
        Me.Label13_000.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbldsTipo
        '
        Me.lbldsTipo.BackColor = System.Drawing.Color.White
        Me.lbldsTipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsTipo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsTipo.Location = New System.Drawing.Point(107, 100)
        Me.lbldsTipo.Name = "lbldsTipo"
        Me.lbldsTipo.Size = New System.Drawing.Size(377, 13)
        Me.lbldsTipo.TabIndex = 22
        '
        'lbldsArea
        '
        Me.lbldsArea.BackColor = System.Drawing.Color.White
        Me.lbldsArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsArea.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsArea.Location = New System.Drawing.Point(107, 84)
        Me.lbldsArea.Name = "lbldsArea"
        Me.lbldsArea.Size = New System.Drawing.Size(377, 13)
        Me.lbldsArea.TabIndex = 21
        '
        'Label6_000
        '
        Me.Label6_000.BackColor = System.Drawing.SystemColors.Control
        Me.Label6_000.BackStyle = 0
        Me.Label6_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6_000.Location = New System.Drawing.Point(50, 100)
        Me.Label6_000.Name = "Label6_000"
        Me.Label6_000.Size = New System.Drawing.Size(47, 13)
        Me.Label6_000.TabIndex = 20
        Me.Label6_000.Text = "Tipo:"
        Me.Label6_000.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.BackStyle = 0
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(50, 84)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 13)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "Área:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmAnexaDocumentos
        '
        Me.BorderStyle = 1
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(548, 434)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.picTabs)
        Me.Controls.Add(Me.mskProcesso)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblnrDistribuicao)
        Me.Controls.Add(Me.lblnmReu)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblnmAutor)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbldsAssunto)
        Me.Controls.Add(Me.Label13_000)
        Me.Controls.Add(Me.lbldsTipo)
        Me.Controls.Add(Me.lbldsArea)
        Me.Controls.Add(Me.Label6_000)
        Me.Controls.Add(Me.Label5)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(53, 150)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmAnexaDocumentos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Anexação de Documentos"
        CType(Me.picTabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picTabs.ResumeLayout(False)
        Me.picTabs_TabPage0.ResumeLayout(False)
        CType(Me.picGravaSeq, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picGravaSeq.ResumeLayout(False)
        CType(Me.msknrpagInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdsDocumento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrSequencia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcamArquivo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrpagFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtDocumento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskTJEidNivelSigilo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskTJEcdTipoDocumentoSAJ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picTabs_TabPage1.ResumeLayout(False)
        CType(Me.picConsultaSeq, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picConsultaSeq.ResumeLayout(False)
        CType(Me.trgSequencias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskProcesso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
