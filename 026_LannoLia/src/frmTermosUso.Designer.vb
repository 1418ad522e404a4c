<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTermosUso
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
        Dim SbbButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.chkAceita = New PrilaLio.SUCheckBox()
        Me.txtTermosUso = New PrilaLio.SUTextBox()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SbbButton1.Text = "Grava"
        Me.sbbButtonBar.Buttons.Add(SbbButton1)
        Me.sbbButtonBar.ClosingMessage = False
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(784, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'chkAceita
        '
        Me.chkAceita.Location = New System.Drawing.Point(12, 531)
        Me.chkAceita.Name = "chkAceita"
        Me.chkAceita.Size = New System.Drawing.Size(254, 18)
        Me.chkAceita.TabIndex = 2
        Me.chkAceita.Text = "Li e concordo com os Termos de Uso"
        Me.chkAceita.UseVisualStyleBackColor = True
        '
        'txtTermosUso
        '
        Me.txtTermosUso.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTermosUso.Location = New System.Drawing.Point(12, 45)
        Me.txtTermosUso.Multiline = True
        Me.txtTermosUso.Name = "txtTermosUso"
        Me.txtTermosUso.ReadOnly = True
        Me.txtTermosUso.ScrollBars = VBLibrary.VBRUN.ScrollBarConstants.vbVertical
        Me.txtTermosUso.Size = New System.Drawing.Size(760, 480)
        Me.txtTermosUso.TabIndex = 1
        Me.txtTermosUso.Text = "TERMOS DE USO"
        '
        'frmTermosUso
        '
        Me.AutoRedraw = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.txtTermosUso)
        Me.Controls.Add(Me.chkAceita)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.KeyPreview = True
        Me.MaxButton = False
        Me.MinButton = False
        Me.MinimizeBox = False
        Me.Name = "frmTermosUso"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Termos de Uso"
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Friend WithEvents chkAceita As PrilaLio.SUCheckBox
    Friend WithEvents txtTermosUso As PrilaLio.SUTextBox

End Class
