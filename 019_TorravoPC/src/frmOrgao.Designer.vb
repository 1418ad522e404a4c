<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOrgao
    Inherits PrilaLio.SUForm

    'O Form substitui o método Dispose para limpar a lista de componentes.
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
    'Não o modifique usando o editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOrgao))
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.sbbButtonBar_B01 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B02 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B03 = New PrilaLio.SUButtonBarButton()
        Me.imgSite = New PrilaLio.SUImageList()
        Me.imgSite_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.imgEmail = New PrilaLio.SUImageList()
        Me.imgEmail_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.picEmailHabilitado = New PrilaLio.SUPictureBox()
        Me.picSiteHabilitado = New PrilaLio.SUPictureBox()
        Me.cmbnrInstancia = New PrilaLio.SUComboBox()
        Me.mskdsHomePage = New PrilaLio.BravoVex()
        Me.mskcdOrgao = New PrilaLio.BravoVex()
        Me.mskdsOrgao = New PrilaLio.BravoVex()
        Me.mskdsEmail = New PrilaLio.BravoVex()
        Me.mskcdForoSAJ = New PrilaLio.BravoVex()
        Me.Label3 = New PrilaLio.SULabel()
        CType(Me.imgSite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picEmailHabilitado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSiteHabilitado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdsHomePage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdsOrgao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdsEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdForoSAJ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imgSite
        '
        Me.imgSite.ImageList = Me.imgSite_Control
        Me.imgSite.MaskColor = System.Drawing.Color.Black
        Me.imgSite.Name = "imgSite"
        Me.imgSite.Name6 = "imgSite"
        Me.imgSite.ParentForm = Me
        '
        'imgSite_Control
        '
        Me.imgSite_Control.ImageStream = CType(resources.GetObject("imgSite_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgSite_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.imgSite_Control.Images.SetKeyName(0, "")
        Me.imgSite_Control.Images.SetKeyName(1, "")
        '
        'imgEmail
        '
        Me.imgEmail.BackColor = System.Drawing.SystemColors.Control
        Me.imgEmail.ImageList = Me.imgEmail_Control
        Me.imgEmail.MaskColor = System.Drawing.Color.Magenta
        Me.imgEmail.Name = "imgEmail"
        Me.imgEmail.Name6 = "imgEmail"
        Me.imgEmail.ParentForm = Me
        '
        'imgEmail_Control
        '
        Me.imgEmail_Control.ImageStream = CType(resources.GetObject("imgEmail_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgEmail_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.imgEmail_Control.Images.SetKeyName(0, "")
        Me.imgEmail_Control.Images.SetKeyName(1, "")
        '
        'picEmailHabilitado
        '
        Me.picEmailHabilitado.BackColor = System.Drawing.SystemColors.Control
        Me.picEmailHabilitado.BackgroundImage = CType(resources.GetObject("picEmailHabilitado.BackgroundImage"), System.Drawing.Image)
        Me.picEmailHabilitado.BorderStyle = VBLibrary.VB6BorderStyleConstants.vb6None
        Me.picEmailHabilitado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picEmailHabilitado.ForeColor = System.Drawing.SystemColors.Control
        Me.picEmailHabilitado.Location = New System.Drawing.Point(462, 124)
        Me.picEmailHabilitado.Name = "picEmailHabilitado"
        Me.picEmailHabilitado.Size = New System.Drawing.Size(22, 16)
        Me.picEmailHabilitado.TabIndex = 6
        Me.picEmailHabilitado.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picEmailHabilitado, "Prepara E-mail")
        '
        'picSiteHabilitado
        '
        Me.picSiteHabilitado.BackColor = System.Drawing.SystemColors.Control
        Me.picSiteHabilitado.BackgroundImage = CType(resources.GetObject("picSiteHabilitado.BackgroundImage"), System.Drawing.Image)
        Me.picSiteHabilitado.BorderStyle = VBLibrary.VB6BorderStyleConstants.vb6None
        Me.picSiteHabilitado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picSiteHabilitado.ForeColor = System.Drawing.SystemColors.Control
        Me.picSiteHabilitado.Location = New System.Drawing.Point(462, 142)
        Me.picSiteHabilitado.Name = "picSiteHabilitado"
        Me.picSiteHabilitado.Size = New System.Drawing.Size(39, 17)
        Me.picSiteHabilitado.TabIndex = 7
        Me.picSiteHabilitado.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picSiteHabilitado, "Consulta Página")
        '
        'cmbnrInstancia
        '
        Me.cmbnrInstancia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbnrInstancia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbnrInstancia.Location = New System.Drawing.Point(77, 94)
        Me.cmbnrInstancia.Locked6 = True
        Me.cmbnrInstancia.Name = "cmbnrInstancia"
        Me.cmbnrInstancia.Size = New System.Drawing.Size(121, 21)
        Me.cmbnrInstancia.TabIndex = 2
        '
        'mskdsHomePage
        '
        Me.mskdsHomePage.AutoRedraw = True
        Me.mskdsHomePage.Caption = "Home Page:"
        Me.mskdsHomePage.ConsiderNullAsZero = False
        Me.mskdsHomePage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsHomePage.KeyPreview = True
        Me.mskdsHomePage.Location = New System.Drawing.Point(9, 144)
        Me.mskdsHomePage.MaxLength = 50
        Me.mskdsHomePage.Name = "mskdsHomePage"
        Me.mskdsHomePage.Size = New System.Drawing.Size(450, 20)
        Me.mskdsHomePage.TabIndex = 4
        '
        'mskcdOrgao
        '
        Me.mskcdOrgao.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdOrgao.AutoRedraw = True
        Me.mskcdOrgao.Caption = "Código:"
        Me.mskcdOrgao.ConsiderNullAsZero = False
        Me.mskcdOrgao.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdOrgao.HelpButton = True
        Me.mskcdOrgao.KeyPreview = True
        Me.mskcdOrgao.Location = New System.Drawing.Point(33, 45)
        Me.mskcdOrgao.Mask = "###"
        Me.mskcdOrgao.Name = "mskcdOrgao"
        Me.mskcdOrgao.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdOrgao.Size = New System.Drawing.Size(94, 20)
        Me.mskcdOrgao.TabIndex = 0
        '
        'mskdsOrgao
        '
        Me.mskdsOrgao.AutoRedraw = True
        Me.mskdsOrgao.Caption = "Descrição:"
        Me.mskdsOrgao.ConsiderNullAsZero = False
        Me.mskdsOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsOrgao.KeyPreview = True
        Me.mskdsOrgao.Location = New System.Drawing.Point(17, 69)
        Me.mskdsOrgao.MaxLength = 50
        Me.mskdsOrgao.Name = "mskdsOrgao"
        Me.mskdsOrgao.Size = New System.Drawing.Size(380, 20)
        Me.mskdsOrgao.TabIndex = 1
        '
        'mskdsEmail
        '
        Me.mskdsEmail.AutoRedraw = True
        Me.mskdsEmail.Caption = "E-mail:"
        Me.mskdsEmail.ConsiderNullAsZero = False
        Me.mskdsEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsEmail.KeyPreview = True
        Me.mskdsEmail.Location = New System.Drawing.Point(37, 120)
        Me.mskdsEmail.MaxLength = 50
        Me.mskdsEmail.Name = "mskdsEmail"
        Me.mskdsEmail.Size = New System.Drawing.Size(422, 20)
        Me.mskdsEmail.TabIndex = 3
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(514, 39)
        Me.sbbButtonBar.TabIndex = 8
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
        'mskcdForoSAJ
        '
        Me.mskcdForoSAJ.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdForoSAJ.AutoRedraw = True
        Me.mskcdForoSAJ.Caption = "Código TJ:"
        Me.mskcdForoSAJ.ConsiderNullAsZero = False
        Me.mskcdForoSAJ.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdForoSAJ.DescriptionLength = 25
        Me.mskcdForoSAJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdForoSAJ.HelpButton = True
        Me.mskcdForoSAJ.KeyPreview = True
        Me.mskcdForoSAJ.Location = New System.Drawing.Point(16, 170)
        Me.mskcdForoSAJ.Mask = "###0"
        Me.mskcdForoSAJ.Name = "mskcdForoSAJ"
        Me.mskcdForoSAJ.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdForoSAJ.Size = New System.Drawing.Size(400, 20)
        Me.mskcdForoSAJ.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(24, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Instância:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmOrgao
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(514, 195)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(62, 152)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmOrgao"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Órgão"
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.picEmailHabilitado)
        Me.Controls.Add(Me.picSiteHabilitado)
        Me.Controls.Add(Me.cmbnrInstancia)
        Me.Controls.Add(Me.mskdsHomePage)
        Me.Controls.Add(Me.mskcdOrgao)
        Me.Controls.Add(Me.mskdsOrgao)
        Me.Controls.Add(Me.mskdsEmail)
        Me.Controls.Add(Me.mskcdForoSAJ)
        Me.Controls.Add(Me.Label3)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        CType(Me.imgSite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picEmailHabilitado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSiteHabilitado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdsHomePage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdsOrgao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdsEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdForoSAJ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents imgSite As PrilaLio.SUImageList
    Public WithEvents imgEmail As PrilaLio.SUImageList
    Public WithEvents picEmailHabilitado As PrilaLio.SUPictureBox
    Public WithEvents picSiteHabilitado As PrilaLio.SUPictureBox
    Public WithEvents cmbnrInstancia As PrilaLio.SUComboBox
    Public WithEvents mskdsHomePage As PrilaLio.BravoVex
    Public WithEvents mskcdOrgao As PrilaLio.BravoVex
    Public WithEvents mskdsOrgao As PrilaLio.BravoVex
    Public WithEvents mskdsEmail As PrilaLio.BravoVex
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As PrilaLio.SUButtonBarButton
    Public WithEvents mskcdForoSAJ As PrilaLio.BravoVex
    Public WithEvents Label3 As PrilaLio.SULabel
    Public WithEvents imgEmail_Control As System.Windows.Forms.ImageList
    Public WithEvents imgSite_Control As System.Windows.Forms.ImageList
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
