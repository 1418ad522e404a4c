<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTipoArquivo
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

    Friend WithEvents mskdsArquivo As PrilaLio.BravoVex
    Friend WithEvents mskcdArquivo As PrilaLio.BravoVex
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Friend WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Friend WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Friend WithEvents sbbButtonBar_B03 As PrilaLio.SUButtonBarButton
    Friend WithEvents mskExtensao As PrilaLio.BravoVex

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTipoArquivo))
        Me.mskdsArquivo = New PrilaLio.BravoVex()
        Me.mskcdArquivo = New PrilaLio.BravoVex()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.sbbButtonBar_B01 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B02 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B03 = New PrilaLio.SUButtonBarButton()
        Me.mskExtensao = New PrilaLio.BravoVex()
        CType(Me.mskdsArquivo,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.mskcdArquivo,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.sbbButtonBar,System.ComponentModel.ISupportInitialize).BeginInit
        Me.sbbButtonBar.SuspendLayout
        CType(Me.mskExtensao,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'mskdsArquivo
        '
        Me.mskdsArquivo.Caption = "Descrição:"
        Me.mskdsArquivo.ConsiderNullAsZero = false
        Me.mskdsArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mskdsArquivo.Location = New System.Drawing.Point(20, 73)
        Me.mskdsArquivo.MaxLength = 15
        Me.mskdsArquivo.Name = "mskdsArquivo"
        Me.mskdsArquivo.Size = New System.Drawing.Size(204, 19)
        Me.mskdsArquivo.TabIndex = 1
        Me.mskdsArquivo.Text = ""
        '
        'mskcdArquivo
        '
        Me.mskcdArquivo.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdArquivo.Caption = "Código:"
        Me.mskcdArquivo.ConsiderNullAsZero = false
        Me.mskcdArquivo.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mskcdArquivo.HelpButton = true
        Me.mskcdArquivo.Location = New System.Drawing.Point(36, 46)
        Me.mskcdArquivo.Mask = "##"
        Me.mskcdArquivo.Name = "mskcdArquivo"
        Me.mskcdArquivo.Scrollbars = PrilaLio.BravoVexScrollbars.Vertical
        Me.mskcdArquivo.Size = New System.Drawing.Size(87, 19)
        Me.mskcdArquivo.TabIndex = 0
        Me.mskcdArquivo.Text = ""
        '
        'sbbButtonBar
        '
        Me.CancelButton = Me.sbbButtonBar
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B01)
        Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B02)
        Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B03)
        Me.sbbButtonBar.CausesValidation = false
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(233, 39)
        Me.sbbButtonBar.TabIndex = 3
        '
        'sbbButtonBar_B01
        '
        Me.sbbButtonBar_B01.AccessKey = "G"
        Me.sbbButtonBar_B01.CausesValidation = true
        Me.sbbButtonBar_B01.Default = true
        Me.sbbButtonBar_B01.Enabled = false
        Me.sbbButtonBar_B01.Name = "sbbButtonBar_B01"
        Me.sbbButtonBar_B01.SeparatorAfter = false
        Me.sbbButtonBar_B01.Tag = ""
        Me.sbbButtonBar_B01.Text = "Grava"
        Me.sbbButtonBar_B01.Visible = true
        '
        'sbbButtonBar_B02
        '
        Me.sbbButtonBar_B02.AccessKey = "E"
        Me.sbbButtonBar_B02.CausesValidation = false
        Me.sbbButtonBar_B02.Default = true
        Me.sbbButtonBar_B02.Enabled = false
        Me.sbbButtonBar_B02.Name = "sbbButtonBar_B02"
        Me.sbbButtonBar_B02.SeparatorAfter = false
        Me.sbbButtonBar_B02.Tag = ""
        Me.sbbButtonBar_B02.Text = "Exclui"
        Me.sbbButtonBar_B02.Visible = true
        '
        'sbbButtonBar_B03
        '
        Me.sbbButtonBar_B03.AccessKey = "L"
        Me.sbbButtonBar_B03.CausesValidation = false
        Me.sbbButtonBar_B03.Default = true
        Me.sbbButtonBar_B03.Enabled = true
        Me.sbbButtonBar_B03.Name = "sbbButtonBar_B03"
        Me.sbbButtonBar_B03.SeparatorAfter = false
        Me.sbbButtonBar_B03.Tag = ""
        Me.sbbButtonBar_B03.Text = "Limpa"
        Me.sbbButtonBar_B03.Visible = true
        '
        'mskExtensao
        '
        Me.mskExtensao.Caption = "Extensão:"
        Me.mskExtensao.ConsiderNullAsZero = false
        Me.mskExtensao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mskExtensao.Location = New System.Drawing.Point(24, 99)
        Me.mskExtensao.MaxLength = 4
        Me.mskExtensao.Name = "mskExtensao"
        Me.mskExtensao.Size = New System.Drawing.Size(113, 19)
        Me.mskExtensao.TabIndex = 2
        Me.mskExtensao.Text = ""
        '
        'frmTipoArquivo
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(233, 127)
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.KeyPreview = true
        Me.Location = New System.Drawing.Point(125, 153)
        Me.MDIChild = true
        Me.MaxButton = false
        Me.Name = "frmTipoArquivo"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Tipo de Arquivo"
        Me.Controls.Add(Me.mskdsArquivo)
        Me.Controls.Add(Me.mskcdArquivo)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskExtensao)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        CType(Me.mskdsArquivo,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.mskcdArquivo,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.sbbButtonBar,System.ComponentModel.ISupportInitialize).EndInit
        Me.sbbButtonBar.ResumeLayout(false)
        CType(Me.mskExtensao,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub

End Class
