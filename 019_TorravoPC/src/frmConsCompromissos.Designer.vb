<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsCompromissos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsCompromissos))
        Dim SUGridLayout1 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SUGridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Me.imgSetas = New PrilaLio.SUImageList()
        Me.imgSetas_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.picSetaBaixo = New PrilaLio.SUPictureBox()
        Me.picSetaCima = New PrilaLio.SUPictureBox()
        Me.SSPanel1 = New PrilaLio.SUSSPanel()
        Me.timAvisa = New PrilaLio.SUTimer(Me.components)
        Me.Frame1 = New PrilaLio.SUFrame()
        Me.lblDescricao = New PrilaLio.SULabel()
        Me.cmdAtualiza = New PrilaLio.SUCommandButton()
        Me.trgAgenda = New PrilaLio.SUGrid()
        CType(Me.imgSetas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSetaBaixo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSetaCima, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        CType(Me.trgAgenda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imgSetas
        '
        Me.imgSetas.ImageList = Me.imgSetas_Control
        Me.imgSetas.MaskColor = System.Drawing.Color.Silver
        Me.imgSetas.Name = "imgSetas"
        Me.imgSetas.Name6 = "imgSetas"
        Me.imgSetas.ParentForm = Me
        '
        'imgSetas_Control
        '
        Me.imgSetas_Control.ImageStream = CType(resources.GetObject("imgSetas_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgSetas_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.imgSetas_Control.Images.SetKeyName(0, "")
        Me.imgSetas_Control.Images.SetKeyName(1, "")
        '
        'picSetaBaixo
        '
        Me.picSetaBaixo.BackColor = System.Drawing.SystemColors.Control
        Me.picSetaBaixo.BackgroundImage = CType(resources.GetObject("picSetaBaixo.BackgroundImage"), System.Drawing.Image)
        Me.picSetaBaixo.BorderStyle = CType(0, VBLibrary.VB6BorderStyleConstants)
        Me.picSetaBaixo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picSetaBaixo.ForeColor = System.Drawing.SystemColors.Control
        Me.picSetaBaixo.Location = New System.Drawing.Point(40, 224)
        Me.picSetaBaixo.Name = "picSetaBaixo"
        Me.picSetaBaixo.Size = New System.Drawing.Size(17, 17)
        Me.picSetaBaixo.TabIndex = 0
        '
        'picSetaCima
        '
        Me.picSetaCima.BackColor = System.Drawing.SystemColors.Control
        Me.picSetaCima.BackgroundImage = CType(resources.GetObject("picSetaCima.BackgroundImage"), System.Drawing.Image)
        Me.picSetaCima.BorderStyle = CType(0, VBLibrary.VB6BorderStyleConstants)
        Me.picSetaCima.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picSetaCima.ForeColor = System.Drawing.SystemColors.Control
        Me.picSetaCima.Location = New System.Drawing.Point(16, 224)
        Me.picSetaCima.Name = "picSetaCima"
        Me.picSetaCima.Size = New System.Drawing.Size(17, 17)
        Me.picSetaCima.TabIndex = 5
        '
        'SSPanel1
        '
        Me.SSPanel1.Alignment = CType(1, VBLibrary.Threed.Constants_Alignment)
        Me.SSPanel1.BackColor = System.Drawing.SystemColors.Control
        Me.SSPanel1.BackStyle = CType(0, VBLibrary.Threed.Constants_BackStyle)
        Me.SSPanel1.BorderStyle = CType(1, VBLibrary.VB6BorderStyleConstants)
        Me.SSPanel1.FloodType = CType(0, VBLibrary.Threed.Constants_FloodType)
        Me.SSPanel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSPanel1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SSPanel1.Location = New System.Drawing.Point(8, 8)
        Me.SSPanel1.Name = "SSPanel1"
        Me.SSPanel1.PictureBackgroundStyle = CType(2, VBLibrary.Threed.Constants_PictureBackgroundStyle)
        Me.SSPanel1.Size = New System.Drawing.Size(237, 17)
        Me.SSPanel1.TabIndex = 4
        Me.SSPanel1.Text = "    Data      Hora        Descrição"
        Me.SSPanel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'timAvisa
        '
        Me.timAvisa.Interval = 30000
        Me.timAvisa.Name6 = "timAvisa"
        Me.timAvisa.ParentForm = Me
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.lblDescricao)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 160)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(241, 60)
        Me.Frame1.TabIndex = 2
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Descrição"
        '
        'lblDescricao
        '
        Me.lblDescricao.BackColor = System.Drawing.SystemColors.Control
        Me.lblDescricao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescricao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDescricao.Location = New System.Drawing.Point(8, 16)
        Me.lblDescricao.Name = "lblDescricao"
        Me.lblDescricao.Size = New System.Drawing.Size(225, 41)
        Me.lblDescricao.TabIndex = 3
        '
        'cmdAtualiza
        '
        Me.cmdAtualiza.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAtualiza.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAtualiza.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAtualiza.Location = New System.Drawing.Point(72, 220)
        Me.cmdAtualiza.Name = "cmdAtualiza"
        Me.cmdAtualiza.Size = New System.Drawing.Size(113, 23)
        Me.cmdAtualiza.TabIndex = 1
        Me.cmdAtualiza.Text = "&Atualiza Agenda (F5)"
        Me.cmdAtualiza.UseVisualStyleBackColor = False
        '
        'trgAgenda
        '
        Me.trgAgenda.AutoRedraw = True
        Me.trgAgenda.FillStyle = CType(0, VBLibrary.VBRUN.FillStyleConstants)
        Me.trgAgenda.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgAgenda.HeaderAlign = PrilaLio.SUGridAlignment.Left
        Me.trgAgenda.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgAgenda.HeaderFontStyle = PrilaLio.SUGridFontStyle.Bold
        Me.trgAgenda.HeaderVisible = False
        Me.trgAgenda.KeyPreview = True
        SUGridColumn1.Alignment = PrilaLio.SUGridAlignment.Left
        SUGridColumn1.Editable = True
        SUGridColumn1.Header = "Descrição"
        SUGridColumn1.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SUGridColumn1.Mask = "&&&&&"
        SUGridColumn1.Scrollbar = PrilaLio.SUGridScrollBar.Automatic
        SUGridColumn1.VListStyle = 0
        SUGridColumn1.ZeroIsValid = False
        SUGridLayout1.Columns.Add(SUGridColumn1)
        Me.trgAgenda.Layouts.Add(SUGridLayout1)
        Me.trgAgenda.LineInsertType = PrilaLio.SUGridLineInsertType.TabOnly
        Me.trgAgenda.Location = New System.Drawing.Point(8, 27)
        Me.trgAgenda.Name = "trgAgenda"
        Me.trgAgenda.RemoveEmptyRowOnExit = True
        Me.trgAgenda.Size = New System.Drawing.Size(249, 120)
        Me.trgAgenda.TabIndex = 6
        '
        'frmConsCompromissos
        '
        Me.BorderStyle = CType(1, VBLibrary.VBRUN.FormBorderStyleConstants)
        Me.ClientSize = New System.Drawing.Size(261, 245)
        Me.Controls.Add(Me.picSetaBaixo)
        Me.Controls.Add(Me.picSetaCima)
        Me.Controls.Add(Me.SSPanel1)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.cmdAtualiza)
        Me.Controls.Add(Me.trgAgenda)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(165, 225)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.MinButton = False
        Me.MinimizeBox = False
        Me.Name = "frmConsCompromissos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Compromissos"
        CType(Me.imgSetas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSetaBaixo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSetaCima, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        CType(Me.trgAgenda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents imgSetas As PrilaLio.SUImageList
    Public WithEvents picSetaBaixo As PrilaLio.SUPictureBox
    Public WithEvents picSetaCima As PrilaLio.SUPictureBox
    Public WithEvents SSPanel1 As PrilaLio.SUSSPanel
    Public WithEvents timAvisa As PrilaLio.SUTimer
    Public WithEvents Frame1 As PrilaLio.SUFrame
    Public WithEvents lblDescricao As PrilaLio.SULabel
    Public WithEvents cmdAtualiza As PrilaLio.SUCommandButton
    Public WithEvents trgAgenda As PrilaLio.SUGrid
    Public trgAgenda_L01 As PrilaLio.SUGridLayout
    Public trgAgenda_L01C01 As PrilaLio.SUGridColumn
    Public WithEvents imgSetas_Control As System.Windows.Forms.ImageList
End Class
