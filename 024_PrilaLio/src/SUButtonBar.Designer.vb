<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SUButtonBar
    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SUButtonBar))
        Me.imgCapturaTela = New PrilaLio.SUImage()
        Me.imgPositioningBar = New PrilaLio.SUImage()
        Me.mnuPopUp = New System.Windows.Forms.ContextMenuStrip(Me.components)
        CType(Me.imgCapturaTela, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPositioningBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout
        '
        'imgCapturaTela
        '
        Me.imgCapturaTela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.imgCapturaTela.Image = CType(resources.GetObject("imgCapturaTela.Image"),System.Drawing.Image)
        Me.imgCapturaTela.Location = New System.Drawing.Point(131, 17)
        Me.imgCapturaTela.Name = "imgCapturaTela"
        Me.imgCapturaTela.Size = New System.Drawing.Size(12, 12)
        Me.imgCapturaTela.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgCapturaTela.TabIndex = 0
        Me.imgCapturaTela.TabStop = false
        '
        'imgPositioningBar
        '
        Me.imgPositioningBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.imgPositioningBar.Image = CType(resources.GetObject("imgPositioningBar.Image"),System.Drawing.Image)
        Me.imgPositioningBar.Location = New System.Drawing.Point(151, 17)
        Me.imgPositioningBar.Name = "imgPositioningBar"
        Me.imgPositioningBar.Size = New System.Drawing.Size(68, 12)
        Me.imgPositioningBar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgPositioningBar.TabIndex = 1
        Me.imgPositioningBar.TabStop = false
        '
        'mnuPopUp
        '
        Me.mnuPopUp.Name = "mnuPopUp"
        Me.mnuPopUp.Size = New System.Drawing.Size(181, 26)
        '
        'SUButtonBar
        '
        Me.Controls.Add(Me.imgCapturaTela)
        Me.Controls.Add(Me.imgPositioningBar)
        Me.KeyPreview = true
        Me.Name = "SUButtonBar"
        Me.Size = New System.Drawing.Size(227, 48)
        CType(Me.imgCapturaTela, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.imgPositioningBar, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout
    End Sub
    Private WithEvents imgCapturaTela As SUImage
    Private WithEvents imgPositioningBar As SUImage
    Private WithEvents mnuPopUp As System.Windows.Forms.ContextMenuStrip
End Class
