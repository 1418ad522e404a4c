<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SoldeMexPanel
    Inherits System.Windows.Forms.UserControl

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
        Me.pnlTitle = New System.Windows.Forms.Panel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pbExpand = New System.Windows.Forms.PictureBox()
        Me.pnlBorda = New System.Windows.Forms.Panel()
        Me.pnlControls = New System.Windows.Forms.Panel()
        Me.pnlTitle.SuspendLayout()
        CType(Me.pbExpand, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBorda.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.lblTitle)
        Me.pnlTitle.Controls.Add(Me.pbExpand)
        Me.pnlTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitle.Location = New System.Drawing.Point(10, 0)
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(130, 24)
        Me.pnlTitle.TabIndex = 0
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblTitle.Location = New System.Drawing.Point(10, 5)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(39, 13)
        Me.lblTitle.TabIndex = 2
        Me.lblTitle.Text = "Titulo"
        '
        'pbExpand
        '
        Me.pbExpand.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbExpand.BackColor = System.Drawing.Color.Transparent
        Me.pbExpand.Image = Global.PrilaLio.My.Resources.Resources.ExpCima
        Me.pbExpand.Location = New System.Drawing.Point(110, 2)
        Me.pbExpand.Name = "pbExpand"
        Me.pbExpand.Size = New System.Drawing.Size(17, 18)
        Me.pbExpand.TabIndex = 1
        Me.pbExpand.TabStop = False
        '
        'pnlBorda
        '
        Me.pnlBorda.BackColor = System.Drawing.Color.White
        Me.pnlBorda.Controls.Add(Me.pnlControls)
        Me.pnlBorda.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBorda.Location = New System.Drawing.Point(10, 24)
        Me.pnlBorda.Name = "pnlBorda"
        Me.pnlBorda.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.pnlBorda.Size = New System.Drawing.Size(130, 116)
        Me.pnlBorda.TabIndex = 2
        '
        'pnlControls
        '
        Me.pnlControls.BackColor = System.Drawing.Color.GhostWhite
        Me.pnlControls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlControls.Location = New System.Drawing.Point(1, 0)
        Me.pnlControls.Name = "pnlControls"
        Me.pnlControls.Size = New System.Drawing.Size(128, 115)
        Me.pnlControls.TabIndex = 2
        '
        'ocxExplorerBarBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.pnlBorda)
        Me.Controls.Add(Me.pnlTitle)
        Me.Name = "ocxExplorerBarBar"
        Me.Padding = New System.Windows.Forms.Padding(10, 0, 10, 10)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        CType(Me.pbExpand, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBorda.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTitle As Panel
    Friend WithEvents pbExpand As PictureBox
    Friend WithEvents pnlBorda As Panel
    Friend WithEvents pnlControls As Panel
    Friend WithEvents lblTitle As Label
End Class
