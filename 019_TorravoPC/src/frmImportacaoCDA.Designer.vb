<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportacaoCDA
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
        Dim SUGridLayout1 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SUGridColumn21 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SUButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton3 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImportacaoCDA))
        Me.tgrSelecaoCDA = New PrilaLio.SUGrid()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.lblTotalizador = New System.Windows.Forms.Label()
        Me.imgListCDA = New System.Windows.Forms.ImageList(Me.components)
        Me.imlImagens_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.imlImagens = New PrilaLio.SUImageList()
        Me.mskValorMaximo = New PrilaLio.BravoVex()
        Me.mskValorMinimo = New PrilaLio.BravoVex()
        Me.mskdtAnoFinal = New PrilaLio.BravoVex()
        Me.msknrCertidaoFinal = New PrilaLio.BravoVex()
        Me.msknrCertidaoInicial = New PrilaLio.BravoVex()
        Me.mskdtAnoInicial = New PrilaLio.BravoVex()
        Me.mskDtEmissaoIni = New PrilaLio.BravoVex()
        Me.mskDtEmissaoFin = New PrilaLio.BravoVex()
        CType(Me.tgrSelecaoCDA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imlImagens, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskValorMaximo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskValorMinimo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtAnoFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrCertidaoFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrCertidaoInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtAnoInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDtEmissaoIni, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDtEmissaoFin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tgrSelecaoCDA
        '
        Me.tgrSelecaoCDA.AutoRedraw = True
        Me.tgrSelecaoCDA.BackColor = System.Drawing.Color.White
        Me.tgrSelecaoCDA.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.tgrSelecaoCDA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tgrSelecaoCDA.KeyPreview = True
        SUGridColumn21.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridColumn21.VListStyle = 0
        SUGridColumn21.ZeroIsValid = False
        SUGridLayout1.Columns.Add(SUGridColumn21)
        Me.tgrSelecaoCDA.Layouts.Add(SUGridLayout1)
        Me.tgrSelecaoCDA.LineInsertType = PrilaLio.SUGridLineInsertType.TabOnly
        Me.tgrSelecaoCDA.Location = New System.Drawing.Point(5, 119)
        Me.tgrSelecaoCDA.Name = "tgrSelecaoCDA"
        Me.tgrSelecaoCDA.Size = New System.Drawing.Size(628, 358)
        Me.tgrSelecaoCDA.TabIndex = 11
        Me.tgrSelecaoCDA.UserLayout = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton1.AccessKey = "S"
        SUButtonBarButton1.Picture = CType(My.Resources.Resources.GroupSearchResults, System.Drawing.Image)
        SUButtonBarButton1.Text = "Solicita"
        SUButtonBarButton2.AccessKey = "G"
        SUButtonBarButton2.[Default] = True
        SUButtonBarButton2.Text = "Grava"
        SUButtonBarButton3.AccessKey = "L"
        SUButtonBarButton3.CausesValidation = False
        SUButtonBarButton3.[Default] = True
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
        Me.lblTotalizador.Text = "Quantidade: 0          Valor Total: 0,00"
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
        'mskValorMaximo
        '
        Me.mskValorMaximo.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskValorMaximo.Caption = "Valor Máximo:"
        Me.mskValorMaximo.ConsiderNullAsZero = False
        Me.mskValorMaximo.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskValorMaximo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskValorMaximo.HelpContextID = 4
        Me.mskValorMaximo.KeyPreview = True
        Me.mskValorMaximo.Location = New System.Drawing.Point(362, 69)
        Me.mskValorMaximo.Mask = "######0,00"
        Me.mskValorMaximo.Name = "mskValorMaximo"
        Me.mskValorMaximo.Size = New System.Drawing.Size(192, 20)
        Me.mskValorMaximo.TabIndex = 20
        Me.mskValorMaximo.Tag = "N 13,2"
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
        Me.mskValorMinimo.Location = New System.Drawing.Point(63, 69)
        Me.mskValorMinimo.Mask = "######0,00"
        Me.mskValorMinimo.Name = "mskValorMinimo"
        Me.mskValorMinimo.Size = New System.Drawing.Size(193, 20)
        Me.mskValorMinimo.TabIndex = 19
        Me.mskValorMinimo.Tag = "N 13,2"
        '
        'mskdtAnoFinal
        '
        Me.mskdtAnoFinal.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskdtAnoFinal.Caption = "Ano/CDA Final:"
        Me.mskdtAnoFinal.ConsiderNullAsZero = False
        Me.mskdtAnoFinal.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskdtAnoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtAnoFinal.KeyPreview = True
        Me.mskdtAnoFinal.Location = New System.Drawing.Point(354, 45)
        Me.mskdtAnoFinal.Mask = "####"
        Me.mskdtAnoFinal.Name = "mskdtAnoFinal"
        Me.mskdtAnoFinal.Scrollbars = PrilaLio.BravoVexScrollbars.Vertical
        Me.mskdtAnoFinal.Size = New System.Drawing.Size(120, 20)
        Me.mskdtAnoFinal.TabIndex = 17
        '
        'msknrCertidaoFinal
        '
        Me.msknrCertidaoFinal.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.msknrCertidaoFinal.ConsiderNullAsZero = False
        Me.msknrCertidaoFinal.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.msknrCertidaoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrCertidaoFinal.KeyPreview = True
        Me.msknrCertidaoFinal.Location = New System.Drawing.Point(473, 45)
        Me.msknrCertidaoFinal.Mask = "#########"
        Me.msknrCertidaoFinal.Name = "msknrCertidaoFinal"
        Me.msknrCertidaoFinal.Size = New System.Drawing.Size(81, 20)
        Me.msknrCertidaoFinal.TabIndex = 18
        '
        'msknrCertidaoInicial
        '
        Me.msknrCertidaoInicial.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.msknrCertidaoInicial.ConsiderNullAsZero = False
        Me.msknrCertidaoInicial.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.msknrCertidaoInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrCertidaoInicial.KeyPreview = True
        Me.msknrCertidaoInicial.Location = New System.Drawing.Point(175, 45)
        Me.msknrCertidaoInicial.Mask = "#########"
        Me.msknrCertidaoInicial.Name = "msknrCertidaoInicial"
        Me.msknrCertidaoInicial.Size = New System.Drawing.Size(81, 20)
        Me.msknrCertidaoInicial.TabIndex = 16
        '
        'mskdtAnoInicial
        '
        Me.mskdtAnoInicial.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskdtAnoInicial.Caption = "Ano/CDA Inicial:"
        Me.mskdtAnoInicial.ConsiderNullAsZero = False
        Me.mskdtAnoInicial.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskdtAnoInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtAnoInicial.KeyPreview = True
        Me.mskdtAnoInicial.Location = New System.Drawing.Point(51, 45)
        Me.mskdtAnoInicial.Mask = "####"
        Me.mskdtAnoInicial.Name = "mskdtAnoInicial"
        Me.mskdtAnoInicial.Scrollbars = PrilaLio.BravoVexScrollbars.Vertical
        Me.mskdtAnoInicial.Size = New System.Drawing.Size(125, 20)
        Me.mskdtAnoInicial.TabIndex = 15
        '
        'mskDtEmissaoIni
        '
        Me.mskDtEmissaoIni.Caption = "Data de Emissão Inicial:"
        Me.mskDtEmissaoIni.ConsiderNullAsZero = False
        Me.mskDtEmissaoIni.DataType = PrilaLio.BravoVexDataType.Date
        Me.mskDtEmissaoIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtEmissaoIni.KeyPreview = True
        Me.mskDtEmissaoIni.Location = New System.Drawing.Point(15, 93)
        Me.mskDtEmissaoIni.Mask = "DD/MM/YYYY"
        Me.mskDtEmissaoIni.Name = "mskDtEmissaoIni"
        Me.mskDtEmissaoIni.Scrollbars = PrilaLio.BravoVexScrollbars.Vertical
        Me.mskDtEmissaoIni.Size = New System.Drawing.Size(199, 20)
        Me.mskDtEmissaoIni.TabIndex = 21
        '
        'mskDtEmissaoFin
        '
        Me.mskDtEmissaoFin.Caption = "Data de Emissão Final:"
        Me.mskDtEmissaoFin.ConsiderNullAsZero = False
        Me.mskDtEmissaoFin.DataType = PrilaLio.BravoVexDataType.Date
        Me.mskDtEmissaoFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtEmissaoFin.KeyPreview = True
        Me.mskDtEmissaoFin.Location = New System.Drawing.Point(322, 93)
        Me.mskDtEmissaoFin.Mask = "DD/MM/YYYY"
        Me.mskDtEmissaoFin.Name = "mskDtEmissaoFin"
        Me.mskDtEmissaoFin.Scrollbars = PrilaLio.BravoVexScrollbars.Vertical
        Me.mskDtEmissaoFin.Size = New System.Drawing.Size(191, 20)
        Me.mskDtEmissaoFin.TabIndex = 22
        '
        'frmImportacaoCDA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(638, 508)
        Me.Controls.Add(Me.mskDtEmissaoIni)
        Me.Controls.Add(Me.mskDtEmissaoFin)
        Me.Controls.Add(Me.mskValorMaximo)
        Me.Controls.Add(Me.mskValorMinimo)
        Me.Controls.Add(Me.mskdtAnoFinal)
        Me.Controls.Add(Me.msknrCertidaoFinal)
        Me.Controls.Add(Me.msknrCertidaoInicial)
        Me.Controls.Add(Me.mskdtAnoInicial)
        Me.Controls.Add(Me.lblTotalizador)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.tgrSelecaoCDA)
        Me.HelpContextID = 991050000
        Me.KeyPreview = True
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmImportacaoCDA"
        Me.Text = "Certidão de Dívida Ativa - Importação"
        CType(Me.tgrSelecaoCDA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imlImagens, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskValorMaximo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskValorMinimo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtAnoFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrCertidaoFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrCertidaoInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtAnoInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDtEmissaoIni, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDtEmissaoFin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents tgrSelecaoCDA As PrilaLio.SUGrid
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Friend WithEvents lblTotalizador As System.Windows.Forms.Label
    Friend WithEvents imgListCDA As System.Windows.Forms.ImageList
    Public WithEvents imlImagens_Control As System.Windows.Forms.ImageList
    Public WithEvents imlImagens As PrilaLio.SUImageList
    Public WithEvents mskValorMaximo As PrilaLio.BravoVex
    Public WithEvents mskValorMinimo As PrilaLio.BravoVex
    Public WithEvents mskdtAnoFinal As PrilaLio.BravoVex
    Public WithEvents msknrCertidaoFinal As PrilaLio.BravoVex
    Public WithEvents msknrCertidaoInicial As PrilaLio.BravoVex
    Public WithEvents mskdtAnoInicial As PrilaLio.BravoVex
    Public WithEvents mskDtEmissaoIni As PrilaLio.BravoVex
    Public WithEvents mskDtEmissaoFin As PrilaLio.BravoVex
End Class
