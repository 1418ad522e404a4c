<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProgramasExternos
    Inherits PrilaLio.SUForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProgramasExternos))
        Dim SUButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.imlTreeView = New PrilaLio.SUImageList()
        Me.imlIcones = New PrilaLio.SUImageList()
        Me.picIcones = New PrilaLio.SUPictureBox()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.tvwProgramas = New PrilaLio.SUTreeView()
        Me.MenuStrip1 = New PrilaLio.SUMainMenu()
        Me.mnuProgramasExternos = New PrilaLio.SUMenu()
        Me.mnuPopUp = New PrilaLio.SUMenu()
        Me.mnuAdicionarNovo = New PrilaLio.SUMenu()
        Me.mnuAlterarPrograma = New PrilaLio.SUMenu()
        Me.mnuRemoverPrograma = New PrilaLio.SUMenu()
        Me.mnuPopupSeparador = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExecutar = New PrilaLio.SUMenu()
        Me.mnuDetalhesPrograma = New PrilaLio.SUMenu()
        Me.imlIcones_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.imlTreeView_Control = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.imlTreeView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imlIcones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picIcones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'imlTreeView
        '
        Me.imlTreeView.BackColor = System.Drawing.SystemColors.Window
        Me.imlTreeView.ImageList = Me.imlTreeView_Control
        Me.imlTreeView.MaskColor = System.Drawing.SystemColors.Control
        Me.imlTreeView.Name = "imlTreeView"
        Me.imlTreeView.Name6 = "imlTreeView"
        Me.imlTreeView.ParentForm = Me
        '
        'imlTreeView_Control
        '
        Me.imlTreeView_Control.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imlTreeView_Control.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlTreeView_Control.ImageStream = CType(resources.GetObject("imlTreeView_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlTreeView_Control.Images.SetKeyName(0, "Aplicativo")
        Me.imlTreeView_Control.Images.SetKeyName(1, "NovoPrograma")
        '
        'imlIcones
        '
        Me.imlIcones.BackColor = System.Drawing.SystemColors.Window
        Me.imlIcones.ImageList = Me.imlIcones_Control
        Me.imlIcones.MaskColor = System.Drawing.Color.Magenta
        Me.imlIcones.Name = "imlIcones"
        Me.imlIcones.Name6 = "imlIcones"
        Me.imlIcones.ParentForm = Me
        '
        'imlIcones_Control
        '
        Me.imlIcones_Control.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imlIcones_Control.ImageSize = New System.Drawing.Size(32, 32)
        Me.imlIcones_Control.ImageStream = CType(resources.GetObject("imlIcones_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlIcones_Control.Images.SetKeyName(0, "Aplicativo")
        '
        'picIcones
        '
        Me.picIcones.AutoRedraw = True
        Me.picIcones.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.picIcones.BackColor = System.Drawing.SystemColors.Control
        Me.picIcones.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picIcones.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picIcones.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picIcones.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picIcones.Location = New System.Drawing.Point(84, 327)
        Me.picIcones.Name = "picIcones"
        Me.picIcones.Size = New System.Drawing.Size(16, 16)
        Me.picIcones.TabIndex = 2
        Me.picIcones.TabStop = False
        Me.picIcones.Visible = False
        '
        'sbbButtonBar
        '
        Me.CancelButton = Me.sbbButtonBar
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.CausesValidation = False
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 24)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(237, 39)
        Me.sbbButtonBar.TabIndex = 1
        '
        'sbbButtonBar_B01
        '
        SUButtonBarButton1.AccessKey = "E"
        SUButtonBarButton1.CausesValidation = False
        SUButtonBarButton1.Default = True
        SUButtonBarButton1.Enabled = False
        SUButtonBarButton1.Name = "sbbButtonBar_B01"
        SUButtonBarButton1.SeparatorAfter = False
        SUButtonBarButton1.Tag = ""
        SUButtonBarButton1.Text = "Exclui"
        SUButtonBarButton1.Visible = True
        '
        'tvwProgramas
        '
        Me.tvwProgramas.CheckBoxes = False
        Me.tvwProgramas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvwProgramas.ImageList = Me.imlTreeView
        Me.tvwProgramas.Indentation = 37.7929!
        Me.tvwProgramas.LabelEdit = VBLibrary.MSComctlLib.LabelEditConstants.tvwManual
        Me.tvwProgramas.LineStyle = VBLibrary.MSComctlLib.TreeLineStyleConstants.tvwTreeLines
        Me.tvwProgramas.Location = New System.Drawing.Point(4, 68)
        Me.tvwProgramas.Name = "tvwProgramas"
        Me.tvwProgramas.Size = New System.Drawing.Size(228, 248)
        Me.tvwProgramas.Style = VBLibrary.MSComctlLib.TreeStyleConstants.tvwTreelinesPlusMinusPictureText
        Me.tvwProgramas.TabIndex = 0
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'mnuProgramasExternos
        '
        Me.mnuProgramasExternos.Caption = "ProgramasExternos"
        Me.mnuProgramasExternos.Enabled = False
        Me.mnuProgramasExternos.Name = "mnuProgramasExternos"
        Me.mnuProgramasExternos.Tag = "ProgramasExternos"
        Me.mnuProgramasExternos.Visible = False
        '
        'mnuPopUp
        '
        Me.mnuPopUp.Caption = "PopUp_ProgramasExternos"
        Me.mnuPopUp.Name = "mnuPopUp"
        Me.mnuPopUp.Visible = False
        '
        'mnuAdicionarNovo
        '
        Me.mnuAdicionarNovo.Caption = "Adicionar Novo"
        Me.mnuAdicionarNovo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuAdicionarNovo.Name = "mnuAdicionarNovo"
        '
        'mnuAlterarPrograma
        '
        Me.mnuAlterarPrograma.Caption = "Alterar Programa"
        Me.mnuAlterarPrograma.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuAlterarPrograma.Name = "mnuAlterarPrograma"
        '
        'mnuRemoverPrograma
        '
        Me.mnuRemoverPrograma.Caption = "Remover Programa"
        Me.mnuRemoverPrograma.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRemoverPrograma.Name = "mnuRemoverPrograma"
        '
        'mnuPopupSeparador
        '
        Me.mnuPopupSeparador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuPopupSeparador.Name = "mnuPopupSeparador"
        '
        'mnuExecutar
        '
        Me.mnuExecutar.Caption = "Executar Programa"
        Me.mnuExecutar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuExecutar.Name = "mnuExecutar"
        '
        'mnuDetalhesPrograma
        '
        Me.mnuDetalhesPrograma.Caption = "Detalhes do Programa"
        Me.mnuDetalhesPrograma.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuDetalhesPrograma.Name = "mnuDetalhesPrograma"
        '
        'imlIcones_Control
        '
        Me.imlIcones_Control.Tag = "Key1" & Global.Microsoft.VisualBasic.ChrW(13) & "Aplicativo" & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'imlTreeView_Control
        '
        Me.imlTreeView_Control.Tag = "Key1" & Global.Microsoft.VisualBasic.ChrW(13) & "Aplicativo" & Global.Microsoft.VisualBasic.ChrW(10) & "Key2" & Global.Microsoft.VisualBasic.ChrW(13) & "NovoPrograma" & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'frmProgramasExternos
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(237, 321)
        Me.Icon = Nothing
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(319, 201)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmProgramasExternos"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "frmProgramasExternos"
        Me.Controls.Add(Me.picIcones)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.tvwProgramas)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MenuStrip1.Items.Add(Me.mnuProgramasExternos)
        Me.MenuStrip1.Items.Add(Me.mnuPopUp)
        Me.mnuPopUp.DropDownItems.Add(Me.mnuAdicionarNovo)
        Me.mnuPopUp.DropDownItems.Add(Me.mnuAlterarPrograma)
        Me.mnuPopUp.DropDownItems.Add(Me.mnuRemoverPrograma)
        Me.mnuPopUp.DropDownItems.Add(Me.mnuPopupSeparador)
        Me.mnuPopUp.DropDownItems.Add(Me.mnuExecutar)
        Me.mnuPopUp.DropDownItems.Add(Me.mnuDetalhesPrograma)
        Me.Controls.SetChildIndex(Me.MenuStrip1, 0)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        CType(Me.imlTreeView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imlIcones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picIcones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents imlTreeView As PrilaLio.SUImageList
    Public WithEvents imlIcones As PrilaLio.SUImageList
    Public WithEvents picIcones As PrilaLio.SUPictureBox
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents tvwProgramas As PrilaLio.SUTreeView
    Public WithEvents MenuStrip1 As PrilaLio.SUMainMenu
    Public WithEvents mnuProgramasExternos As PrilaLio.SUMenu
    Public WithEvents mnuPopUp As PrilaLio.SUMenu
    Public WithEvents mnuAdicionarNovo As PrilaLio.SUMenu
    Public WithEvents mnuAlterarPrograma As PrilaLio.SUMenu
    Public WithEvents mnuRemoverPrograma As PrilaLio.SUMenu
    Public WithEvents mnuPopupSeparador As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuExecutar As PrilaLio.SUMenu
    Public WithEvents mnuDetalhesPrograma As PrilaLio.SUMenu
    Public WithEvents imlIcones_Control As System.Windows.Forms.ImageList
    Public WithEvents imlTreeView_Control As System.Windows.Forms.ImageList
End Class
