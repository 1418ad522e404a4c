Imports System
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInputBox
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
    Private components As IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInputBox))
        Dim SUButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.mskInputBox = New PrilaLio.BravoVex()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        CType(Me.mskInputBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sbbButtonBar
        '
        Me.CancelButton = Me.sbbButtonBar
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.AlignTop
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.CausesValidation = False
        Me.sbbButtonBar.ClosingMessage = False
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(403, 39)
        Me.sbbButtonBar.TabIndex = 1
        SUButtonBarButton1.AccessKey = "G"
        SUButtonBarButton1.CausesValidation = True
        SUButtonBarButton1.Default = True
        SUButtonBarButton1.Enabled = True
        SUButtonBarButton1.Name = "sbbButtonBar_B01"
        SUButtonBarButton1.SeparatorAfter = False
        SUButtonBarButton1.Tag = ""
        SUButtonBarButton1.Text = "Grava"
        SUButtonBarButton1.Visible = True
        '
        'mskInputBox
        '
        Me.mskInputBox.ConsiderNullAsZero = False
        Me.mskInputBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskInputBox.Location = New System.Drawing.Point(8, 48)
        Me.mskInputBox.Name = "mskInputBox"
        Me.mskInputBox.Size = New System.Drawing.Size(389, 19)
        Me.mskInputBox.TabIndex = 0
        Me.mskInputBox.Text = ""
        '
        'frmInputBox
        '
        Me.AutoRedraw = True
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.FixedSingle
        Me.ClientSize = New System.Drawing.Size(403, 80)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(475, 293)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmInputBox"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.Manual
        Me.Text = "Entrada de dados"
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskInputBox)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        CType(Me.mskInputBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

End Sub
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents mskInputBox As PrilaLio.BravoVex

End Class
