<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTipoPrefixoPasta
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTipoPrefixoPasta))
        Me.mskdsTipoPrefixoPasta = New PrilaLio.BravoVex()
        Me.mskcdTipoPrefixoPasta = New PrilaLio.BravoVex()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.sbbButtonBar_B01 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B02 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B03 = New PrilaLio.SUButtonBarButton()
        CType(Me.mskdsTipoPrefixoPasta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdTipoPrefixoPasta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'mskdsTipoPrefixoPasta
        '
        Me.mskdsTipoPrefixoPasta.Caption = "Descrição:"
        Me.mskdsTipoPrefixoPasta.ConsiderNullAsZero = False
        Me.mskdsTipoPrefixoPasta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsTipoPrefixoPasta.Location = New System.Drawing.Point(20, 70)
        Me.mskdsTipoPrefixoPasta.MaxLength = 6
        Me.mskdsTipoPrefixoPasta.Name = "mskdsTipoPrefixoPasta"
        Me.mskdsTipoPrefixoPasta.Size = New System.Drawing.Size(240, 19)
        Me.mskdsTipoPrefixoPasta.TabIndex = 1
        Me.mskdsTipoPrefixoPasta.Text = ""
        '
        'mskcdTipoPrefixoPasta
        '
        Me.mskcdTipoPrefixoPasta.Alignment = PrilaLio.BravoVexAlignment.Center
        Me.mskcdTipoPrefixoPasta.Caption = "Código:"
        Me.mskcdTipoPrefixoPasta.ConsiderNullAsZero = False
        Me.mskcdTipoPrefixoPasta.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdTipoPrefixoPasta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdTipoPrefixoPasta.HelpButton = True
        Me.mskcdTipoPrefixoPasta.Location = New System.Drawing.Point(36, 46)
        Me.mskcdTipoPrefixoPasta.Mask = "####"
        Me.mskcdTipoPrefixoPasta.Name = "mskcdTipoPrefixoPasta"
        Me.mskcdTipoPrefixoPasta.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdTipoPrefixoPasta.Size = New System.Drawing.Size(103, 19)
        Me.mskcdTipoPrefixoPasta.TabIndex = 0
        Me.mskcdTipoPrefixoPasta.Text = ""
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(280, 39)
        Me.sbbButtonBar.TabIndex = 2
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
        'frmTipoPrefixoPasta
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(280, 98)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(65, 102)
        Me.MDIChild = True
        Me.MaxButton = False
        Me.Name = "frmTipoPrefixoPasta"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Tipo de Prefixo de Pasta"
        Me.Controls.Add(Me.mskdsTipoPrefixoPasta)
        Me.Controls.Add(Me.mskcdTipoPrefixoPasta)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        CType(Me.mskdsTipoPrefixoPasta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdTipoPrefixoPasta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents mskdsTipoPrefixoPasta As PrilaLio.BravoVex
    Public WithEvents mskcdTipoPrefixoPasta As PrilaLio.BravoVex
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As PrilaLio.SUButtonBarButton
End Class
