<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SUTabAssist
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
        Me.lblTab = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblTab
        '
        Me.lblTab.AutoSize = True
        Me.lblTab.Location = New System.Drawing.Point(-3, 0)
        Me.lblTab.Name = "lblTab"
        Me.lblTab.Size = New System.Drawing.Size(39, 13)
        Me.lblTab.TabIndex = 0
        Me.lblTab.Text = "Label1"
        '
        'SUTabAssist
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblTab)
        Me.Name = "SUTabAssist"
        Me.Size = New System.Drawing.Size(132, 40)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblTab As System.Windows.Forms.Label
End Class
