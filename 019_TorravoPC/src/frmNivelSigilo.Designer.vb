<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNivelSigilo
    Inherits PrilaLio.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNivelSigilo))
        Me.mskdsNivelSigilo = New PrilaLio.BravoVex()
        Me.mskcdNivelSigilo = New PrilaLio.BravoVex()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.sbbButtonBar_B01 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B02 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B03 = New PrilaLio.SUButtonBarButton()
        Me.mskcdNivelSigiloTJE = New PrilaLio.BravoVex()
        CType(Me.mskdsNivelSigilo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdNivelSigilo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        CType(Me.mskcdNivelSigiloTJE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mskdsNivelSigilo
        '
        Me.mskdsNivelSigilo.Caption = "Descrição:"
        Me.mskdsNivelSigilo.ConsiderNullAsZero = False
        Me.mskdsNivelSigilo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsNivelSigilo.Location = New System.Drawing.Point(20, 72)
        Me.mskdsNivelSigilo.MaxLength = 20
        Me.mskdsNivelSigilo.Name = "mskdsNivelSigilo"
        Me.mskdsNivelSigilo.Size = New System.Drawing.Size(437, 19)
        Me.mskdsNivelSigilo.TabIndex = 1
        Me.mskdsNivelSigilo.Text = ""
        '
        'mskcdNivelSigilo
        '
        Me.mskcdNivelSigilo.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdNivelSigilo.Caption = "Código:"
        Me.mskcdNivelSigilo.ConsiderNullAsZero = False
        Me.mskcdNivelSigilo.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdNivelSigilo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdNivelSigilo.HelpButton = True
        Me.mskcdNivelSigilo.Location = New System.Drawing.Point(36, 46)
        Me.mskcdNivelSigilo.Mask = "###"
        Me.mskcdNivelSigilo.Name = "mskcdNivelSigilo"
        Me.mskcdNivelSigilo.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskcdNivelSigilo.Size = New System.Drawing.Size(93, 19)
        Me.mskcdNivelSigilo.TabIndex = 0
        Me.mskcdNivelSigilo.Text = ""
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(467, 39)
        Me.sbbButtonBar.TabIndex = 3
        '
        'sbbButtonBar_B01
        '
        Me.sbbButtonBar_B01.AccessKey = "G"
        Me.sbbButtonBar_B01.CausesValidation = True
        Me.sbbButtonBar_B01.Default = True
        Me.sbbButtonBar_B01.Enabled = True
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
        Me.sbbButtonBar_B02.Enabled = True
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
        'mskcdNivelSigiloTJE
        '
        Me.mskcdNivelSigiloTJE.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdNivelSigiloTJE.Caption = "Sigilo TJ:"
        Me.mskcdNivelSigiloTJE.ConsiderNullAsZero = False
        Me.mskcdNivelSigiloTJE.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdNivelSigiloTJE.DescriptionLength = 25
        Me.mskcdNivelSigiloTJE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdNivelSigiloTJE.HelpButton = True
        Me.mskcdNivelSigiloTJE.Location = New System.Drawing.Point(28, 98)
        Me.mskcdNivelSigiloTJE.Mask = "#######0"
        Me.mskcdNivelSigiloTJE.Name = "mskcdNivelSigiloTJE"
        Me.mskcdNivelSigiloTJE.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskcdNivelSigiloTJE.Size = New System.Drawing.Size(427, 19)
        Me.mskcdNivelSigiloTJE.TabIndex = 2
        Me.mskcdNivelSigiloTJE.Text = ""
        '
        'frmNivelSigilo
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(467, 126)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(85, 172)
        Me.MDIChild = True
        Me.MaxButton = False
        Me.Name = "frmNivelSigilo"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Nível Sigilo"
        Me.Controls.Add(Me.mskdsNivelSigilo)
        Me.Controls.Add(Me.mskcdNivelSigilo)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskcdNivelSigiloTJE)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        CType(Me.mskdsNivelSigilo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdNivelSigilo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        CType(Me.mskcdNivelSigiloTJE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents mskdsNivelSigilo As PrilaLio.BravoVex
    Public WithEvents mskcdNivelSigilo As PrilaLio.BravoVex
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As PrilaLio.SUButtonBarButton
    Public WithEvents mskcdNivelSigiloTJE As PrilaLio.BravoVex
End Class
