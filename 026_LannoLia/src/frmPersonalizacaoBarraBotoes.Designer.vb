<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPersonalizacaoBarraBotoes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPersonalizacaoBarraBotoes))
        Dim SUButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton3 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.cmdMoverParaCima = New PrilaLio.SUCommandButton()
        Me.cmdMoverParaBaixo = New PrilaLio.SUCommandButton()
        Me.lvwBotoes = New PrilaLio.SUListView()
        Me.cmdRemover = New PrilaLio.SUCommandButton()
        Me.cmdAdicionar = New PrilaLio.SUCommandButton()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.lvwFuncionalidades = New PrilaLio.SUListView()
        Me.Label2 = New PrilaLio.SULabel()
        Me.Label1 = New PrilaLio.SULabel()
        Me.MenuStrip1 = New PrilaLio.SUMainMenu()
        Me.mnuPopUp = New PrilaLio.SUMenu()
        Me.mnuSeparadorApos = New PrilaLio.SUMenu()
        Me.mnuSeparador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMoverParaCima = New PrilaLio.SUMenu()
        Me.mnuMoverParaBaixo = New PrilaLio.SUMenu()
        Me.mnuSeparador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRemover = New PrilaLio.SUMenu()
        Me.mnuAdicionar = New PrilaLio.SUMenu()
        Me.lvwBotoes_Control = New System.Windows.Forms.ListView()
        Me.lvwBotoes_Column1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvwFuncionalidades_Control = New System.Windows.Forms.ListView()
        Me.lvwFuncionalidades_Column1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        CType(Me.lvwBotoes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        CType(Me.lvwFuncionalidades, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        'cmdMoverParaCima
        Me.ToolTip1.SetToolTip(Me.cmdMoverParaCima, "Mover para Cima")
        Me.cmdMoverParaCima.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMoverParaCima.Font = New System.Drawing.Font("Wingdings", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdMoverParaCima.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMoverParaCima.HelpContextID = 990260016
        Me.cmdMoverParaCima.Location = New System.Drawing.Point(340, 352)
        Me.cmdMoverParaCima.MaskColor = System.Drawing.Color.Magenta
        Me.cmdMoverParaCima.Name = "cmdMoverParaCima"
        Me.cmdMoverParaCima.Picture = CType(resources.GetObject("cmdMoverParaCima.Picture"), System.Drawing.Image)
        Me.cmdMoverParaCima.Size = New System.Drawing.Size(21, 21)
        Me.cmdMoverParaCima.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdMoverParaCima.TabIndex = 4
        Me.cmdMoverParaCima.UseMaskColor = True
        'cmdMoverParaBaixo
        Me.ToolTip1.SetToolTip(Me.cmdMoverParaBaixo, "Mover para Baixo")
        Me.cmdMoverParaBaixo.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMoverParaBaixo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMoverParaBaixo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMoverParaBaixo.HelpContextID = 990260016
        Me.cmdMoverParaBaixo.Location = New System.Drawing.Point(361, 352)
        Me.cmdMoverParaBaixo.MaskColor = System.Drawing.Color.Magenta
        Me.cmdMoverParaBaixo.Name = "cmdMoverParaBaixo"
        Me.cmdMoverParaBaixo.Picture = CType(resources.GetObject("cmdMoverParaBaixo.Picture"), System.Drawing.Image)
        Me.cmdMoverParaBaixo.Size = New System.Drawing.Size(21, 21)
        Me.cmdMoverParaBaixo.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdMoverParaBaixo.TabIndex = 5
        Me.cmdMoverParaBaixo.UseMaskColor = True
        'lvwBotoes
        Me.lvwBotoes.HelpContextID = 990260016
        Me.lvwBotoes.ListView = Me.lvwBotoes_Control
        Me.lvwBotoes.Location = New System.Drawing.Point(339, 84)
        Me.lvwBotoes.Name = "lvwBotoes"
        Me.lvwBotoes.Size = New System.Drawing.Size(2, 2)
        Me.lvwBotoes_Control.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvwBotoes_Column1})
        'cmdRemover
        Me.cmdRemover.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRemover.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemover.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRemover.HelpContextID = 990260016
        Me.cmdRemover.Location = New System.Drawing.Point(238, 229)
        Me.cmdRemover.Name = "cmdRemover"
        Me.cmdRemover.Size = New System.Drawing.Size(96, 25)
        Me.cmdRemover.TabIndex = 2
        Me.cmdRemover.Text = "<< R&emover"
        'cmdAdicionar
        Me.cmdAdicionar.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAdicionar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdicionar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAdicionar.HelpContextID = 990260016
        Me.cmdAdicionar.Location = New System.Drawing.Point(238, 204)
        Me.cmdAdicionar.Name = "cmdAdicionar"
        Me.cmdAdicionar.Size = New System.Drawing.Size(96, 25)
        Me.cmdAdicionar.TabIndex = 1
        Me.cmdAdicionar.Text = "&Adicionar >>"
        'sbbButtonBar
        Me.CancelButton = Me.sbbButtonBar
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton3)
        Me.sbbButtonBar.CausesValidation = False
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.HelpContextID = 990260016
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 24)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(572, 39)
        Me.sbbButtonBar.TabIndex = 6
        SUButtonBarButton1.AccessKey = "G"
        SUButtonBarButton1.CausesValidation = True
        SUButtonBarButton1.Default = True
        SUButtonBarButton1.Enabled = False
        SUButtonBarButton1.Name = "sbbButtonBar_B01"
        SUButtonBarButton1.SeparatorAfter = False
        SUButtonBarButton1.Tag = ""
        SUButtonBarButton1.Text = "Grava"
        SUButtonBarButton1.Visible = True
        SUButtonBarButton2.AccessKey = "R"
        SUButtonBarButton2.CausesValidation = False
        SUButtonBarButton2.Default = False
        SUButtonBarButton2.Enabled = False
        SUButtonBarButton2.Name = "sbbButtonBar_B02"
        SUButtonBarButton2.Picture = CType(resources.GetObject("sbbButtonBar_B02.Picture"), System.Drawing.Image)
        SUButtonBarButton2.SeparatorAfter = False
        SUButtonBarButton2.Tag = ""
        SUButtonBarButton2.Text = "Restaura"
        SUButtonBarButton2.Visible = True
        SUButtonBarButton3.AccessKey = "P"
        SUButtonBarButton3.CausesValidation = False
        SUButtonBarButton3.Default = False
        SUButtonBarButton3.Enabled = True
        SUButtonBarButton3.Name = "sbbButtonBar_B03"
        SUButtonBarButton3.Picture = CType(resources.GetObject("sbbButtonBar_B03.Picture"), System.Drawing.Image)
        SUButtonBarButton3.SeparatorAfter = False
        SUButtonBarButton3.Tag = ""
        SUButtonBarButton3.Text = "Padrão"
        SUButtonBarButton3.Visible = True
        'lvwFuncionalidades
        Me.lvwFuncionalidades.HelpContextID = 990260016
        Me.lvwFuncionalidades.ListView = Me.lvwFuncionalidades_Control
        Me.lvwFuncionalidades.Location = New System.Drawing.Point(4, 84)
        Me.lvwFuncionalidades.Name = "lvwFuncionalidades"
        Me.lvwFuncionalidades.Size = New System.Drawing.Size(2, 2)
        Me.lvwFuncionalidades_Control.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvwFuncionalidades_Column1})
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(339, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(185, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Botões a serem apresentados na barra:"
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(4, 66)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Funcionalidades:"
        'MenuStrip1
        Me.MenuStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuStrip1.Name = "MenuStrip1"
        'mnuPopUp
        Me.mnuPopUp.Caption = "mnuPopUp"
        Me.mnuPopUp.Name = "mnuPopUp"
        Me.mnuPopUp.Visible = False
        'mnuSeparadorApos
        Me.mnuSeparadorApos.Caption = "Separador após"
        Me.mnuSeparadorApos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuSeparadorApos.Name = "mnuSeparadorApos"
        'mnuSeparador1
        Me.mnuSeparador1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuSeparador1.Name = "mnuSeparador1"
        'mnuMoverParaCima
        Me.mnuMoverParaCima.Caption = "Mover para Cima"
        Me.mnuMoverParaCima.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuMoverParaCima.Name = "mnuMoverParaCima"
        'mnuMoverParaBaixo
        Me.mnuMoverParaBaixo.Caption = "Mover para Baixo"
        Me.mnuMoverParaBaixo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuMoverParaBaixo.Name = "mnuMoverParaBaixo"
        'mnuSeparador2
        Me.mnuSeparador2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuSeparador2.Name = "mnuSeparador2"
        'mnuRemover
        Me.mnuRemover.Caption = "Remover"
        Me.mnuRemover.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRemover.Name = "mnuRemover"
        'mnuAdicionar
        Me.mnuAdicionar.Caption = "Adicionar"
        Me.mnuAdicionar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuAdicionar.Name = "mnuAdicionar"
        'lvwBotoes_Control
        Me.lvwBotoes_Control.Alignment = System.Windows.Forms.ListViewAlignment.[Default]
        Me.lvwBotoes_Control.BackColor = System.Drawing.SystemColors.Window
        Me.lvwBotoes_Control.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.lvwBotoes_Control.BackgroundImageTiled = False
        Me.lvwBotoes_Control.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lvwBotoes_Control.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwBotoes_Control.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvwBotoes_Control.FullRowSelect = True
        Me.lvwBotoes_Control.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvwBotoes_Control.HideSelection = False
        Me.lvwBotoes_Control.LabelEdit = False
        Me.lvwBotoes_Control.LabelWrap = True
        Me.lvwBotoes_Control.Location = New System.Drawing.Point(339, 84)
        Me.lvwBotoes_Control.MultiSelect = False
        Me.lvwBotoes_Control.Name = "lvwBotoes_Control"
        Me.lvwBotoes_Control.ShowItemToolTips = True
        Me.lvwBotoes_Control.Size = New System.Drawing.Size(229, 263)
        Me.lvwBotoes_Control.TabIndex = 3
        Me.lvwBotoes_Control.View = System.Windows.Forms.View.Details
        'lvwBotoes_Column1
        Me.lvwBotoes_Column1.Name = "lvwBotoes_Column1"
        Me.lvwBotoes_Column1.Text = "Botão"
        Me.lvwBotoes_Column1.Width = 223
        'lvwFuncionalidades_Control
        Me.lvwFuncionalidades_Control.Alignment = System.Windows.Forms.ListViewAlignment.[Default]
        Me.lvwFuncionalidades_Control.BackColor = System.Drawing.SystemColors.Window
        Me.lvwFuncionalidades_Control.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.lvwFuncionalidades_Control.BackgroundImageTiled = False
        Me.lvwFuncionalidades_Control.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lvwFuncionalidades_Control.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwFuncionalidades_Control.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvwFuncionalidades_Control.FullRowSelect = True
        Me.lvwFuncionalidades_Control.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvwFuncionalidades_Control.HideSelection = False
        Me.lvwFuncionalidades_Control.LabelEdit = False
        Me.lvwFuncionalidades_Control.LabelWrap = True
        Me.lvwFuncionalidades_Control.Location = New System.Drawing.Point(4, 84)
        Me.lvwFuncionalidades_Control.MultiSelect = False
        Me.lvwFuncionalidades_Control.Name = "lvwFuncionalidades_Control"
        Me.lvwFuncionalidades_Control.ShowItemToolTips = True
        Me.lvwFuncionalidades_Control.Size = New System.Drawing.Size(229, 290)
        Me.lvwFuncionalidades_Control.TabIndex = 0
        Me.lvwFuncionalidades_Control.View = System.Windows.Forms.View.Details
        'lvwFuncionalidades_Column1
        Me.lvwFuncionalidades_Column1.Name = "lvwFuncionalidades_Column1"
        Me.lvwFuncionalidades_Column1.Width = 223
        'frmPersonalizacaoBarraBotoes
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedDouble
        Me.ClientSize = New System.Drawing.Size(572, 378)
        Me.HelpContextID = 990260016
        Me.Icon = Nothing
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(134, 176)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmPersonalizacaoBarraBotoes"
        Me.ShowInTaskbar = False
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Personalização da Barra de Botões"
        Me.Controls.Add(Me.cmdMoverParaCima)
        Me.Controls.Add(Me.cmdMoverParaBaixo)
        Me.Controls.Add(Me.lvwBotoes)
        Me.Controls.Add(Me.cmdRemover)
        Me.Controls.Add(Me.cmdAdicionar)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.lvwFuncionalidades)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MenuStrip1.Items.Add(Me.mnuPopUp)
        Me.mnuPopUp.DropDownItems.Add(Me.mnuSeparadorApos)
        Me.mnuPopUp.DropDownItems.Add(Me.mnuSeparador1)
        Me.mnuPopUp.DropDownItems.Add(Me.mnuMoverParaCima)
        Me.mnuPopUp.DropDownItems.Add(Me.mnuMoverParaBaixo)
        Me.mnuPopUp.DropDownItems.Add(Me.mnuSeparador2)
        Me.mnuPopUp.DropDownItems.Add(Me.mnuRemover)
        Me.mnuPopUp.DropDownItems.Add(Me.mnuAdicionar)
        Me.Controls.Add(Me.lvwBotoes_Control)
        Me.Controls.Add(Me.lvwFuncionalidades_Control)
        Me.Controls.SetChildIndex(Me.MenuStrip1, 0)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        CType(Me.lvwBotoes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        CType(Me.lvwFuncionalidades, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cmdMoverParaCima As PrilaLio.SUCommandButton
    Public WithEvents cmdMoverParaBaixo As PrilaLio.SUCommandButton
    Public WithEvents lvwBotoes As PrilaLio.SUListView
    Public WithEvents cmdRemover As PrilaLio.SUCommandButton
    Public WithEvents cmdAdicionar As PrilaLio.SUCommandButton
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents lvwFuncionalidades As PrilaLio.SUListView
    Public WithEvents Label2 As PrilaLio.SULabel
    Public WithEvents Label1 As PrilaLio.SULabel
    Public WithEvents MenuStrip1 As PrilaLio.SUMainMenu
    Public WithEvents mnuPopUp As PrilaLio.SUMenu
    Public WithEvents mnuSeparadorApos As PrilaLio.SUMenu
    Public WithEvents mnuSeparador1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuMoverParaCima As PrilaLio.SUMenu
    Public WithEvents mnuMoverParaBaixo As PrilaLio.SUMenu
    Public WithEvents mnuSeparador2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuRemover As PrilaLio.SUMenu
    Public WithEvents mnuAdicionar As PrilaLio.SUMenu
    Public WithEvents lvwBotoes_Control As System.Windows.Forms.ListView
    Public WithEvents lvwBotoes_Column1 As System.Windows.Forms.ColumnHeader
    Public WithEvents lvwFuncionalidades_Control As System.Windows.Forms.ListView
    Public WithEvents lvwFuncionalidades_Column1 As System.Windows.Forms.ColumnHeader
End Class
