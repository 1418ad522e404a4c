<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTpLogradouro
    Inherits PrilaLio.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTpLogradouro))
        Me.msknaTipoLograd = New PrilaLio.BravoVex()
        Me.msknmTipoLograd = New PrilaLio.BravoVex()
        Me.mskCdTipoLograd = New PrilaLio.BravoVex()
        Me.mskcdTpLogTJ = New PrilaLio.BravoVex()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.sbbButtonBar_B01 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B02 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B03 = New PrilaLio.SUButtonBarButton()
        CType(Me.msknaTipoLograd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknmTipoLograd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdTipoLograd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdTpLogTJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'msknaTipoLograd
        '
        Me.msknaTipoLograd.Caption = "Descrição Reduzida:"
        Me.msknaTipoLograd.ConsiderNullAsZero = False
        Me.msknaTipoLograd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknaTipoLograd.Location = New System.Drawing.Point(8, 91)
        Me.msknaTipoLograd.MaxLength = 5
        Me.msknaTipoLograd.Name = "msknaTipoLograd"
        Me.msknaTipoLograd.Size = New System.Drawing.Size(157, 19)
        Me.msknaTipoLograd.TabIndex = 3
        Me.msknaTipoLograd.Text = ""
        '
        'msknmTipoLograd
        '
        Me.msknmTipoLograd.Caption = "Descrição:"
        Me.msknmTipoLograd.ConsiderNullAsZero = False
        Me.msknmTipoLograd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknmTipoLograd.Location = New System.Drawing.Point(56, 67)
        Me.msknmTipoLograd.MaxLength = 20
        Me.msknmTipoLograd.Name = "msknmTipoLograd"
        Me.msknmTipoLograd.Size = New System.Drawing.Size(213, 19)
        Me.msknmTipoLograd.TabIndex = 2
        Me.msknmTipoLograd.Text = ""
        '
        'mskCdTipoLograd
        '
        Me.mskCdTipoLograd.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskCdTipoLograd.Caption = "Código:"
        Me.mskCdTipoLograd.ConsiderNullAsZero = False
        Me.mskCdTipoLograd.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCdTipoLograd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdTipoLograd.HelpButton = True
        Me.mskCdTipoLograd.Location = New System.Drawing.Point(72, 43)
        Me.mskCdTipoLograd.Mask = "####"
        Me.mskCdTipoLograd.Name = "mskCdTipoLograd"
        Me.mskCdTipoLograd.Scrollbars = PrilaLio.BravoVexScrollbars.Vertical
        Me.mskCdTipoLograd.Size = New System.Drawing.Size(101, 19)
        Me.mskCdTipoLograd.TabIndex = 1
        Me.mskCdTipoLograd.Text = ""
        '
        'mskcdTpLogTJ
        '
        Me.mskcdTpLogTJ.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdTpLogTJ.Caption = "Código TJ:"
        Me.mskcdTpLogTJ.ConsiderNullAsZero = False
        Me.mskcdTpLogTJ.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdTpLogTJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdTpLogTJ.Location = New System.Drawing.Point(56, 115)
        Me.mskcdTpLogTJ.Mask = "##"
        Me.mskcdTpLogTJ.Name = "mskcdTpLogTJ"
        Me.mskcdTpLogTJ.Scrollbars = PrilaLio.BravoVexScrollbars.Vertical
        Me.mskcdTpLogTJ.Size = New System.Drawing.Size(85, 19)
        Me.mskcdTpLogTJ.TabIndex = 4
        Me.mskcdTpLogTJ.Text = ""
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(291, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'sbbButtonBar_B01
        '
        Me.sbbButtonBar_B01.AccessKey = "G"
        Me.sbbButtonBar_B01.CausesValidation = True
        Me.sbbButtonBar_B01.[Default] = True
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
        Me.sbbButtonBar_B02.[Default] = True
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
        Me.sbbButtonBar_B03.[Default] = True
        Me.sbbButtonBar_B03.Enabled = True
        Me.sbbButtonBar_B03.Name = "sbbButtonBar_B03"
        Me.sbbButtonBar_B03.SeparatorAfter = False
        Me.sbbButtonBar_B03.Tag = ""
        Me.sbbButtonBar_B03.Text = "Limpa"
        Me.sbbButtonBar_B03.Visible = True
        '
        'frmTpLogradouro
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(291, 142)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(127, 233)
        Me.MDIChild = True
        Me.MaxButton = False
        Me.Name = "frmTpLogradouro"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Tipo de Logradouro"
        Me.Controls.Add(Me.msknaTipoLograd)
        Me.Controls.Add(Me.msknmTipoLograd)
        Me.Controls.Add(Me.mskCdTipoLograd)
        Me.Controls.Add(Me.mskcdTpLogTJ)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        CType(Me.msknaTipoLograd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknmTipoLograd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdTipoLograd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdTpLogTJ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents msknaTipoLograd As PrilaLio.BravoVex
    Public WithEvents msknmTipoLograd As PrilaLio.BravoVex
    Public WithEvents mskCdTipoLograd As PrilaLio.BravoVex
    Public WithEvents mskcdTpLogTJ As PrilaLio.BravoVex
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As PrilaLio.SUButtonBarButton
End Class
