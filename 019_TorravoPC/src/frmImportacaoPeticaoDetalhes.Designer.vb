<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportacaoPeticaoDetalhes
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
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SUButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImportacaoPeticaoDetalhes))
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.imgListCDA = New System.Windows.Forms.ImageList(Me.components)
        Me.imlImagens_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.imlImagens = New PrilaLio.SUImageList()
        Me.mskAssunto = New PrilaLio.BravoVex()
        Me.mskTipoAcao = New PrilaLio.BravoVex()
        Me.mskcdOrgao = New PrilaLio.BravoVex()
        Me.mskArea = New PrilaLio.BravoVex()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imlImagens, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskAssunto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskTipoAcao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskArea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton1.AccessKey = "G"
        SUButtonBarButton1.Default = True
        SUButtonBarButton1.Text = "Grava"
        SUButtonBarButton2.AccessKey = "L"
        SUButtonBarButton2.CausesValidation = False
        SUButtonBarButton2.Default = True
        SUButtonBarButton2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.ClosingMessage = False
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(497, 39)
        Me.sbbButtonBar.TabIndex = 4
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
        'mskAssunto
        '
        Me.mskAssunto.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskAssunto.Caption = "Assunto:"
        Me.mskAssunto.ConsiderNullAsZero = False
        Me.mskAssunto.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskAssunto.DescriptionLength = 30
        Me.mskAssunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskAssunto.HelpButton = True
        Me.mskAssunto.KeyPreview = True
        Me.mskAssunto.Location = New System.Drawing.Point(36, 98)
        Me.mskAssunto.Mask = "###"
        Me.mskAssunto.Name = "mskAssunto"
        Me.mskAssunto.Scrollbars = PrilaLio.BravoVexScrollbars.Vertical
        Me.mskAssunto.Size = New System.Drawing.Size(438, 20)
        Me.mskAssunto.TabIndex = 2
        '
        'mskTipoAcao
        '
        Me.mskTipoAcao.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskTipoAcao.Caption = "Tipo de Ação:"
        Me.mskTipoAcao.ConsiderNullAsZero = False
        Me.mskTipoAcao.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskTipoAcao.DescriptionLength = 30
        Me.mskTipoAcao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTipoAcao.HelpButton = True
        Me.mskTipoAcao.KeyPreview = True
        Me.mskTipoAcao.Location = New System.Drawing.Point(12, 74)
        Me.mskTipoAcao.Mask = "###"
        Me.mskTipoAcao.Name = "mskTipoAcao"
        Me.mskTipoAcao.Scrollbars = PrilaLio.BravoVexScrollbars.Vertical
        Me.mskTipoAcao.Size = New System.Drawing.Size(462, 20)
        Me.mskTipoAcao.TabIndex = 1
        '
        'mskcdOrgao
        '
        Me.mskcdOrgao.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdOrgao.Caption = "Órgão:"
        Me.mskcdOrgao.ConsiderNullAsZero = False
        Me.mskcdOrgao.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdOrgao.DescriptionLength = 30
        Me.mskcdOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdOrgao.HelpButton = True
        Me.mskcdOrgao.KeyPreview = True
        Me.mskcdOrgao.Location = New System.Drawing.Point(48, 123)
        Me.mskcdOrgao.Mask = "###"
        Me.mskcdOrgao.Name = "mskcdOrgao"
        Me.mskcdOrgao.Scrollbars = PrilaLio.BravoVexScrollbars.Vertical
        Me.mskcdOrgao.Size = New System.Drawing.Size(426, 20)
        Me.mskcdOrgao.TabIndex = 3
        '
        'mskArea
        '
        Me.mskArea.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskArea.Caption = "Área:"
        Me.mskArea.ConsiderNullAsZero = False
        Me.mskArea.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskArea.DescriptionLength = 30
        Me.mskArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskArea.HelpButton = True
        Me.mskArea.KeyPreview = True
        Me.mskArea.Location = New System.Drawing.Point(52, 48)
        Me.mskArea.Mask = "###"
        Me.mskArea.Name = "mskArea"
        Me.mskArea.Scrollbars = PrilaLio.BravoVexScrollbars.Vertical
        Me.mskArea.Size = New System.Drawing.Size(422, 20)
        Me.mskArea.TabIndex = 0
        '
        'frmImportacaoPeticaoDetalhes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(497, 157)
        Me.Controls.Add(Me.mskArea)
        Me.Controls.Add(Me.mskAssunto)
        Me.Controls.Add(Me.mskTipoAcao)
        Me.Controls.Add(Me.mskcdOrgao)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.HelpContextID = 991050000
        Me.KeyPreview = True
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmImportacaoPeticaoDetalhes"
        Me.Text = "Processo - Importação"
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imlImagens, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskAssunto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskTipoAcao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskArea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Friend WithEvents imgListCDA As System.Windows.Forms.ImageList
    Public WithEvents imlImagens_Control As System.Windows.Forms.ImageList
    Public WithEvents imlImagens As PrilaLio.SUImageList
    Public WithEvents mskAssunto As PrilaLio.BravoVex
    Public WithEvents mskTipoAcao As PrilaLio.BravoVex
    Public WithEvents mskcdOrgao As PrilaLio.BravoVex
    Public WithEvents mskArea As PrilaLio.BravoVex
End Class
