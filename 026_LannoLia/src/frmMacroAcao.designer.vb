<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMacroAcao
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
    Public WithEvents timComponentes As PrilaLio.SUTimer

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Control Designer
    'It can be modified using the Control Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMacroAcao))
        Dim SUButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton3 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton4 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.timComponentes = New PrilaLio.SUTimer(Me.components)
        Me.trvLog = New PrilaLio.SUTreeView()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'timComponentes
        '
        Me.timComponentes.Enabled = False
        Me.timComponentes.Interval = 50
        Me.timComponentes.Name = "timComponentes"
        Me.timComponentes.Name6 = "timComponentes"
        Me.timComponentes.ParentForm = Me
        '
        'trvLog
        '
        Me.trvLog.CheckBoxes = True
        Me.trvLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trvLog.FullRowSelect = True
        Me.trvLog.HideSelection = False
        Me.trvLog.Indentation = 6.651549!
        Me.trvLog.LabelEdit = VBLibrary.MSComctlLib.LabelEditConstants.tvwManual
        Me.trvLog.LineStyle = VBLibrary.MSComctlLib.TreeLineStyleConstants.tvwTreeLines
        Me.trvLog.Location = New System.Drawing.Point(2, 40)
        Me.trvLog.Name = "trvLog"
        Me.trvLog.Size = New System.Drawing.Size(219, 283)
        Me.trvLog.Style = VBLibrary.MSComctlLib.TreeStyleConstants.tvwPictureText
        Me.trvLog.TabIndex = 1
        '
        'sbbButtonBar
        '
        Me.CancelButton = Me.sbbButtonBar
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton4)
        Me.sbbButtonBar.CausesValidation = False
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.PositioningBar = False
        Me.sbbButtonBar.Size = New System.Drawing.Size(225, 39)
        Me.sbbButtonBar.TabIndex = 0
        SUButtonBarButton1.AccessKey = "A"
        SUButtonBarButton1.CausesValidation = False
        SUButtonBarButton1.Default = False
        SUButtonBarButton1.Enabled = True
        SUButtonBarButton1.Name = "sbbButtonBar_B01"
        SUButtonBarButton1.Picture = CType(resources.GetObject("sbbButtonBar_B01.Picture"), System.Drawing.Image)
        SUButtonBarButton1.SeparatorAfter = False
        SUButtonBarButton1.Tag = ""
        SUButtonBarButton1.Text = "Aceitar"
        SUButtonBarButton1.Visible = True
        SUButtonBarButton2.AccessKey = "P"
        SUButtonBarButton2.CausesValidation = False
        SUButtonBarButton2.Default = False
        SUButtonBarButton2.Enabled = True
        SUButtonBarButton2.Name = "sbbButtonBar_B02"
        SUButtonBarButton2.Picture = CType(resources.GetObject("sbbButtonBar_B02.Picture"), System.Drawing.Image)
        SUButtonBarButton2.SeparatorAfter = False
        SUButtonBarButton2.Tag = ""
        SUButtonBarButton2.Text = "Pausar"
        SUButtonBarButton2.Visible = True
        SUButtonBarButton3.AccessKey = "C"
        SUButtonBarButton3.CausesValidation = False
        SUButtonBarButton3.Default = False
        SUButtonBarButton3.Enabled = True
        SUButtonBarButton3.Name = "sbbButtonBar_B03"
        SUButtonBarButton3.Picture = CType(resources.GetObject("sbbButtonBar_B03.Picture"), System.Drawing.Image)
        SUButtonBarButton3.SeparatorAfter = False
        SUButtonBarButton3.Tag = ""
        SUButtonBarButton3.Text = "Cancelar"
        SUButtonBarButton3.Visible = True
        SUButtonBarButton4.AccessKey = "D"
        SUButtonBarButton4.CausesValidation = False
        SUButtonBarButton4.Default = False
        SUButtonBarButton4.Enabled = True
        SUButtonBarButton4.Name = "sbbButtonBar_B04"
        SUButtonBarButton4.Picture = CType(resources.GetObject("sbbButtonBar_B04.Picture"), System.Drawing.Image)
        SUButtonBarButton4.SeparatorAfter = False
        SUButtonBarButton4.Tag = ""
        SUButtonBarButton4.Text = "Depurar"
        SUButtonBarButton4.Visible = True
        '
        'frmMacroAcao
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbSizableToolWindow
        Me.ClientSize = New System.Drawing.Size(225, 325)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(923, 303)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmMacroAcao"
        Me.ShowInTaskbar = False
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Gravador"
        Me.Controls.Add(Me.trvLog)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents trvLog As PrilaLio.SUTreeView
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
End Class
