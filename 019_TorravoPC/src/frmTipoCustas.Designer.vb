<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTipoCustas
    Inherits PrilaLio.SUForm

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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTipoCustas))
        Me.mskdsTipoCustas = New PrilaLio.BravoVex
        Me.mskCdTipoCustas = New PrilaLio.BravoVex
        Me.sbbButtonBar = New PrilaLio.SUButtonBar
        Me.sbbButtonBar_B01 = New PrilaLio.SUButtonBarButton
        Me.sbbButtonBar_B02 = New PrilaLio.SUButtonBarButton
        Me.sbbButtonBar_B03 = New PrilaLio.SUButtonBarButton
        CType(Me.mskdsTipoCustas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdTipoCustas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'mskdsTipoCustas
        '
        Me.mskdsTipoCustas.Caption = "Descrição:"
        Me.mskdsTipoCustas.ConsiderNullAsZero = False
        Me.mskdsTipoCustas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsTipoCustas.Location = New System.Drawing.Point(20, 70)
        Me.mskdsTipoCustas.MaxLength = 50
        Me.mskdsTipoCustas.Name = "mskdsTipoCustas"
        Me.mskdsTipoCustas.Size = New System.Drawing.Size(437, 19)
        Me.mskdsTipoCustas.TabIndex = 1
        Me.mskdsTipoCustas.Text = ""
        '
        'mskCdTipoCustas
        '
        Me.mskCdTipoCustas.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskCdTipoCustas.Caption = "Código:"
        Me.mskCdTipoCustas.ConsiderNullAsZero = False
        Me.mskCdTipoCustas.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCdTipoCustas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdTipoCustas.HelpButton = True
        Me.mskCdTipoCustas.Location = New System.Drawing.Point(36, 46)
        Me.mskCdTipoCustas.Mask = "###"
        Me.mskCdTipoCustas.Name = "mskCdTipoCustas"
        Me.mskCdTipoCustas.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskCdTipoCustas.Size = New System.Drawing.Size(93, 19)
        Me.mskCdTipoCustas.TabIndex = 0
        Me.mskCdTipoCustas.Text = ""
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(464, 39)
        Me.sbbButtonBar.TabIndex = 2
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
        'frmTipoCustas
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(464, 96)
        Me.ForeColor = System.Drawing.Color.Gray
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(87, 193)
        Me.MDIChild = True
        Me.MaxButton = False
        Me.Name = "frmTipoCustas"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Tipo de Custas"
        Me.Controls.Add(Me.mskdsTipoCustas)
        Me.Controls.Add(Me.mskCdTipoCustas)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        CType(Me.mskdsTipoCustas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdTipoCustas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents mskdsTipoCustas As PrilaLio.BravoVex
    Public WithEvents mskCdTipoCustas As PrilaLio.BravoVex
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As PrilaLio.SUButtonBarButton
End Class
