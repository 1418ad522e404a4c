Imports VBLibrary

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTipoCompromisso
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub InitializeComponents()
		Me.ObjectIsInitializing = True
		InitializeComponent()
		Me.ObjectIsInitializing = False
	End Sub
	
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
    End Sub

	'Requerido pelo Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents cmbTipoCompromisso As PrilaLio.SUComboBox
	Public WithEvents mskcdCompromisso As PrilaLio.BravoVex
	Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
	Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
	Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As PrilaLio.SUButtonBarButton
    Public WithEvents mskdsCompromisso As PrilaLio.BravoVex
    Public WithEvents Label1 As PrilaLio.SULabel
    'NOTE: O código a seguir foi exigido pelo Windows Form Designer
	'Pode ser modificado usando o Windows Form Designer.  
	'Não o modifique usando o editor de códigos.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim TabButtons1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim TabButtons2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim TabButtons3 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTipoCompromisso))
        Me.cmbTipoCompromisso = New PrilaLio.SUComboBox
        Me.mskcdCompromisso = New PrilaLio.BravoVex
        Me.sbbButtonBar = New PrilaLio.SUButtonBar
        Me.mskdsCompromisso = New PrilaLio.BravoVex
        Me.Label1 = New PrilaLio.SULabel
        CType(Me.mskcdCompromisso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdsCompromisso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbTipoCompromisso
        '
        Me.cmbTipoCompromisso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTipoCompromisso.Location = New System.Drawing.Point(76, 42)
        Me.cmbTipoCompromisso.Name = "cmbTipoCompromisso"
        Me.cmbTipoCompromisso.Size = New System.Drawing.Size(191, 21)
        Me.cmbTipoCompromisso.TabIndex = 0
        '
        'mskcdCompromisso
        '
        Me.mskcdCompromisso.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdCompromisso.AutoRedraw = True
        Me.mskcdCompromisso.Caption = "Código:"
        Me.mskcdCompromisso.ConsiderNullAsZero = False
        Me.mskcdCompromisso.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdCompromisso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdCompromisso.HelpButton = True
        Me.mskcdCompromisso.KeyPreview = True
        Me.mskcdCompromisso.Location = New System.Drawing.Point(32, 69)
        Me.mskcdCompromisso.Mask = "###"
        Me.mskcdCompromisso.Name = "mskcdCompromisso"
        Me.mskcdCompromisso.Size = New System.Drawing.Size(97, 20)
        Me.mskcdCompromisso.TabIndex = 1
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.AutoRedraw = True
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        TabButtons1.AccessKey = "G"
        TabButtons1.Default = True
        TabButtons1.Enabled = False
        TabButtons1.Text = "Grava"
        TabButtons2.AccessKey = "E"
        TabButtons2.CausesValidation = False
        TabButtons2.Default = True
        TabButtons2.Enabled = False
        TabButtons2.Text = "Exclui"
        TabButtons3.AccessKey = "L"
        TabButtons3.CausesValidation = False
        TabButtons3.Default = True
        TabButtons3.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(TabButtons1)
        Me.sbbButtonBar.Buttons.Add(TabButtons2)
        Me.sbbButtonBar.Buttons.Add(TabButtons3)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(327, 39)
        Me.sbbButtonBar.TabIndex = 3
        '
        'mskdsCompromisso
        '
        Me.mskdsCompromisso.AutoRedraw = True
        Me.mskdsCompromisso.Caption = "Descrição:"
        Me.mskdsCompromisso.ConsiderNullAsZero = False
        Me.mskdsCompromisso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsCompromisso.KeyPreview = True
        Me.mskdsCompromisso.Location = New System.Drawing.Point(16, 93)
        Me.mskdsCompromisso.MaxLength = 30
        Me.mskdsCompromisso.Name = "mskdsCompromisso"
        Me.mskdsCompromisso.Size = New System.Drawing.Size(285, 20)
        Me.mskdsCompromisso.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(30, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 19)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Tipo:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmTipoCompromisso
        '
        Me.BorderStyle = VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(327, 123)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.cmbTipoCompromisso)
        Me.Controls.Add(Me.mskcdCompromisso)
        Me.Controls.Add(Me.mskdsCompromisso)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(33, 218)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmTipoCompromisso"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Tipo de Compromisso"
        CType(Me.mskcdCompromisso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdsCompromisso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
