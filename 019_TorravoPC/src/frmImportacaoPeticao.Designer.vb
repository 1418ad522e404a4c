<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportacaoPeticao
    Inherits PrilaLio.SUForm

#Region "Windows Form Designer generated code "

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Layout1 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout
        Dim GridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim SUButtonBarButton5 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim SUButtonBarButton6 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim SUButtonBarButton7 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImportacaoPeticao))
        Me.tgrSelecaoPeticao = New PrilaLio.SUGrid
        Me.sbbButtonBar = New PrilaLio.SUButtonBar
        Me.lblTotalizador = New System.Windows.Forms.Label
        Me.imgListCDA = New System.Windows.Forms.ImageList(Me.components)
        Me.imlImagens_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.imlImagens = New PrilaLio.SUImageList
        Me.mskNrDistribuicaoFinal = New PrilaLio.BravoVex
        Me.mskNrDistribuicaoInicial = New PrilaLio.BravoVex
        Me.mskdtAnoFinal = New PrilaLio.BravoVex
        Me.msknrProcessoFinal = New PrilaLio.BravoVex
        Me.msknrProcessoInicial = New PrilaLio.BravoVex
        Me.mskdtAnoInicial = New PrilaLio.BravoVex
        Me.mskdtDistribuicaoInicial = New PrilaLio.BravoVex
        Me.mskdtDistribuicaoFinal = New PrilaLio.BravoVex
        CType(Me.tgrSelecaoPeticao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imlImagens, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrDistribuicaoFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrDistribuicaoInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtAnoFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrProcessoFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrProcessoInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtAnoInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtDistribuicaoInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtDistribuicaoFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tgrSelecaoPeticao
        '
        Me.tgrSelecaoPeticao.AutoRedraw = True
        Me.tgrSelecaoPeticao.BackColor = System.Drawing.Color.White
        Me.tgrSelecaoPeticao.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.tgrSelecaoPeticao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tgrSelecaoPeticao.KeyPreview = True
        GridColumn1.Scrollbar = PrilaLio.SUGridScrollBar.Never
        GridColumn1.VListStyle = 0
        GridColumn1.ZeroIsValid = False
        Layout1.Columns.Add(GridColumn1)
        Me.tgrSelecaoPeticao.Layouts.Add(Layout1)
        Me.tgrSelecaoPeticao.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.tgrSelecaoPeticao.Location = New System.Drawing.Point(5, 119)
        Me.tgrSelecaoPeticao.Name = "tgrSelecaoPeticao"
        Me.tgrSelecaoPeticao.Size = New System.Drawing.Size(628, 358)
        Me.tgrSelecaoPeticao.TabIndex = 11
        Me.tgrSelecaoPeticao.UserLayout = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton5.AccessKey = "S"
        SUButtonBarButton5.Picture = Global.Torravo.PC.My.Resources.Resources.GroupSearchResults
        SUButtonBarButton5.Text = "Solicita"
        SUButtonBarButton6.AccessKey = "I"
        SUButtonBarButton6.Picture = Global.Torravo.PC.My.Resources.Resources.LowImportance
        SUButtonBarButton6.Text = "Importar"
        SUButtonBarButton7.AccessKey = "L"
        SUButtonBarButton7.CausesValidation = False
        SUButtonBarButton7.Default = True
        SUButtonBarButton7.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton5)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton6)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton7)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(638, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'lblTotalizador
        '
        Me.lblTotalizador.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotalizador.Location = New System.Drawing.Point(5, 480)
        Me.lblTotalizador.Name = "lblTotalizador"
        Me.lblTotalizador.Size = New System.Drawing.Size(628, 23)
        Me.lblTotalizador.TabIndex = 14
        Me.lblTotalizador.Text = "Quantidade: 0"
        Me.lblTotalizador.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'imgListCDA
        '
        Me.imgListCDA.ImageStream = CType(resources.GetObject("imgListCDA.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgListCDA.TransparentColor = System.Drawing.Color.Transparent
        Me.imgListCDA.Images.SetKeyName(0, "Normal.png")
        Me.imgListCDA.Images.SetKeyName(1, "Cancelada.png")
        Me.imgListCDA.Images.SetKeyName(2, "Atualizada")
        '
        'imlImagens_Control
        '
        Me.imlImagens_Control.ImageStream = CType(resources.GetObject("imlImagens_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlImagens_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.imlImagens_Control.Images.SetKeyName(0, "")
        '
        'imlImagens
        '
        Me.imlImagens.ImageList = Me.imlImagens_Control
        Me.imlImagens.MaskColor = System.Drawing.Color.Silver
        Me.imlImagens.Name = "imlImagens"
        Me.imlImagens.Name6 = "imlImagens"
        Me.imlImagens.ParentForm = Nothing
        '
        'mskNrDistribuicaoFinal
        '
        Me.mskNrDistribuicaoFinal.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskNrDistribuicaoFinal.Caption = "Nr. distribuição Final:"
        Me.mskNrDistribuicaoFinal.ConsiderNullAsZero = False
        Me.mskNrDistribuicaoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrDistribuicaoFinal.HelpContextID = 4
        Me.mskNrDistribuicaoFinal.KeyPreview = True
        Me.mskNrDistribuicaoFinal.Location = New System.Drawing.Point(330, 69)
        Me.mskNrDistribuicaoFinal.MaxLength = 32767
        Me.mskNrDistribuicaoFinal.Name = "mskNrDistribuicaoFinal"
        Me.mskNrDistribuicaoFinal.Size = New System.Drawing.Size(288, 20)
        Me.mskNrDistribuicaoFinal.TabIndex = 20
        Me.mskNrDistribuicaoFinal.Tag = "N 13,2"
        '
        'mskNrDistribuicaoInicial
        '
        Me.mskNrDistribuicaoInicial.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskNrDistribuicaoInicial.Caption = "Nr. distribuição Inicial:"
        Me.mskNrDistribuicaoInicial.ConsiderNullAsZero = False
        Me.mskNrDistribuicaoInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrDistribuicaoInicial.HelpContextID = 4
        Me.mskNrDistribuicaoInicial.KeyPreview = True
        Me.mskNrDistribuicaoInicial.Location = New System.Drawing.Point(27, 69)
        Me.mskNrDistribuicaoInicial.MaxLength = 25
        Me.mskNrDistribuicaoInicial.Name = "mskNrDistribuicaoInicial"
        Me.mskNrDistribuicaoInicial.Size = New System.Drawing.Size(284, 20)
        Me.mskNrDistribuicaoInicial.TabIndex = 19
        Me.mskNrDistribuicaoInicial.Tag = "N 13,2"
        '
        'mskdtAnoFinal
        '
        Me.mskdtAnoFinal.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskdtAnoFinal.Caption = "Ano/Processo Final:"
        Me.mskdtAnoFinal.ConsiderNullAsZero = False
        Me.mskdtAnoFinal.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskdtAnoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtAnoFinal.KeyPreview = True
        Me.mskdtAnoFinal.Location = New System.Drawing.Point(334, 45)
        Me.mskdtAnoFinal.Mask = "####"
        Me.mskdtAnoFinal.Name = "mskdtAnoFinal"
        Me.mskdtAnoFinal.Scrollbars = PrilaLio.BravoVexScrollbars.Vertical
        Me.mskdtAnoFinal.Size = New System.Drawing.Size(140, 20)
        Me.mskdtAnoFinal.TabIndex = 17
        '
        'msknrProcessoFinal
        '
        Me.msknrProcessoFinal.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.msknrProcessoFinal.ConsiderNullAsZero = False
        Me.msknrProcessoFinal.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.msknrProcessoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrProcessoFinal.KeyPreview = True
        Me.msknrProcessoFinal.Location = New System.Drawing.Point(473, 45)
        Me.msknrProcessoFinal.Mask = "#########"
        Me.msknrProcessoFinal.Name = "msknrProcessoFinal"
        Me.msknrProcessoFinal.Size = New System.Drawing.Size(81, 20)
        Me.msknrProcessoFinal.TabIndex = 18
        '
        'msknrProcessoInicial
        '
        Me.msknrProcessoInicial.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.msknrProcessoInicial.ConsiderNullAsZero = False
        Me.msknrProcessoInicial.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.msknrProcessoInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrProcessoInicial.KeyPreview = True
        Me.msknrProcessoInicial.Location = New System.Drawing.Point(175, 45)
        Me.msknrProcessoInicial.Mask = "#########"
        Me.msknrProcessoInicial.Name = "msknrProcessoInicial"
        Me.msknrProcessoInicial.Size = New System.Drawing.Size(81, 20)
        Me.msknrProcessoInicial.TabIndex = 16
        '
        'mskdtAnoInicial
        '
        Me.mskdtAnoInicial.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskdtAnoInicial.Caption = "Ano/Processo Inicial:"
        Me.mskdtAnoInicial.ConsiderNullAsZero = False
        Me.mskdtAnoInicial.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskdtAnoInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtAnoInicial.KeyPreview = True
        Me.mskdtAnoInicial.Location = New System.Drawing.Point(27, 45)
        Me.mskdtAnoInicial.Mask = "####"
        Me.mskdtAnoInicial.Name = "mskdtAnoInicial"
        Me.mskdtAnoInicial.Scrollbars = PrilaLio.BravoVexScrollbars.Vertical
        Me.mskdtAnoInicial.Size = New System.Drawing.Size(149, 20)
        Me.mskdtAnoInicial.TabIndex = 15
        '
        'mskdtDistribuicaoInicial
        '
        Me.mskdtDistribuicaoInicial.Caption = "Data distribuição Inicial:"
        Me.mskdtDistribuicaoInicial.ConsiderNullAsZero = False
        Me.mskdtDistribuicaoInicial.DataType = PrilaLio.BravoVexDataType.[Date]
        Me.mskdtDistribuicaoInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtDistribuicaoInicial.KeyPreview = True
        Me.mskdtDistribuicaoInicial.Location = New System.Drawing.Point(19, 93)
        Me.mskdtDistribuicaoInicial.Mask = "DD/MM/YYYY"
        Me.mskdtDistribuicaoInicial.Name = "mskdtDistribuicaoInicial"
        Me.mskdtDistribuicaoInicial.Scrollbars = PrilaLio.BravoVexScrollbars.Vertical
        Me.mskdtDistribuicaoInicial.Size = New System.Drawing.Size(195, 20)
        Me.mskdtDistribuicaoInicial.TabIndex = 21
        '
        'mskdtDistribuicaoFinal
        '
        Me.mskdtDistribuicaoFinal.Caption = "Data distribuição Final:"
        Me.mskdtDistribuicaoFinal.ConsiderNullAsZero = False
        Me.mskdtDistribuicaoFinal.DataType = PrilaLio.BravoVexDataType.[Date]
        Me.mskdtDistribuicaoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtDistribuicaoFinal.KeyPreview = True
        Me.mskdtDistribuicaoFinal.Location = New System.Drawing.Point(322, 93)
        Me.mskdtDistribuicaoFinal.Mask = "DD/MM/YYYY"
        Me.mskdtDistribuicaoFinal.Name = "mskdtDistribuicaoFinal"
        Me.mskdtDistribuicaoFinal.Scrollbars = PrilaLio.BravoVexScrollbars.Vertical
        Me.mskdtDistribuicaoFinal.Size = New System.Drawing.Size(191, 20)
        Me.mskdtDistribuicaoFinal.TabIndex = 22
        '
        'frmImportacaoPeticao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(638, 508)
        Me.Controls.Add(Me.mskdtDistribuicaoInicial)
        Me.Controls.Add(Me.mskdtDistribuicaoFinal)
        Me.Controls.Add(Me.mskNrDistribuicaoFinal)
        Me.Controls.Add(Me.mskNrDistribuicaoInicial)
        Me.Controls.Add(Me.mskdtAnoFinal)
        Me.Controls.Add(Me.msknrProcessoFinal)
        Me.Controls.Add(Me.msknrProcessoInicial)
        Me.Controls.Add(Me.mskdtAnoInicial)
        Me.Controls.Add(Me.lblTotalizador)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.tgrSelecaoPeticao)
        Me.HelpContextID = 991050000
        Me.KeyPreview = True
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmImportacaoPeticao"
        Me.Text = "Processo - Importação"
        CType(Me.tgrSelecaoPeticao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imlImagens, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrDistribuicaoFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrDistribuicaoInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtAnoFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrProcessoFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrProcessoInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtAnoInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtDistribuicaoInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtDistribuicaoFinal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents tgrSelecaoPeticao As PrilaLio.SUGrid
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Friend WithEvents lblTotalizador As System.Windows.Forms.Label
    Friend WithEvents imgListCDA As System.Windows.Forms.ImageList
    Public WithEvents imlImagens_Control As System.Windows.Forms.ImageList
    Public WithEvents imlImagens As PrilaLio.SUImageList
    Public WithEvents mskNrDistribuicaoFinal As PrilaLio.BravoVex
    Public WithEvents mskNrDistribuicaoInicial As PrilaLio.BravoVex
    Public WithEvents mskdtAnoFinal As PrilaLio.BravoVex
    Public WithEvents msknrProcessoFinal As PrilaLio.BravoVex
    Public WithEvents msknrProcessoInicial As PrilaLio.BravoVex
    Public WithEvents mskdtAnoInicial As PrilaLio.BravoVex
    Public WithEvents mskdtDistribuicaoInicial As PrilaLio.BravoVex
    Public WithEvents mskdtDistribuicaoFinal As PrilaLio.BravoVex
#End Region
End Class
