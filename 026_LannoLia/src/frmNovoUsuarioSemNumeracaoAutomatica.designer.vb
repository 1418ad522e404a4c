<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNovoUsuarioSemNumeracaoAutomatica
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNovoUsuarioSemNumeracaoAutomatica))
        Dim SUButtonBarButton15 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton16 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.mskNovoCodigo = New PrilaLio.BravoVex()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        CType(Me.mskNovoCodigo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sbbButtonBar
        '
        Me.CancelButton = Me.sbbButtonBar
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.Align_Top
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton15)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton16)
        Me.sbbButtonBar.CausesValidation = False
        Me.sbbButtonBar.ClosingMessage = False
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(224, 39)
        Me.sbbButtonBar.TabIndex = 1
        '
        'SUButtonBarButton15
        '
        SUButtonBarButton15.AccessKey = "G"
        SUButtonBarButton15.CausesValidation = True
        SUButtonBarButton15.Default = True
        SUButtonBarButton15.Enabled = False
        SUButtonBarButton15.Name = "sbbButtonBar_B01"
        SUButtonBarButton15.SeparatorAfter = False
        SUButtonBarButton15.Tag = ""
        SUButtonBarButton15.Text = "Grava"
        SUButtonBarButton15.Visible = True
        '
        'SUButtonBarButton16
        '
        SUButtonBarButton16.AccessKey = "L"
        SUButtonBarButton16.CausesValidation = False
        SUButtonBarButton16.Default = True
        SUButtonBarButton16.Enabled = True
        SUButtonBarButton16.Name = "sbbButtonBar_B02"
        SUButtonBarButton16.SeparatorAfter = False
        SUButtonBarButton16.Tag = ""
        SUButtonBarButton16.Text = "Limpa"
        SUButtonBarButton16.Visible = True
        '
        'mskNovoCodigo
        '
        Me.mskNovoCodigo.Caption = "Informe o código do usuário:"
        Me.mskNovoCodigo.ConsiderNullAsZero = False
        Me.mskNovoCodigo.DataType = CType(1, PrilaLio.BravoVexDataType)
        Me.mskNovoCodigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNovoCodigo.Location = New System.Drawing.Point(24, 44)
        Me.mskNovoCodigo.Mask = "###0"
        Me.mskNovoCodigo.Name = "mskNovoCodigo"
        Me.mskNovoCodigo.Size = New System.Drawing.Size(180, 19)
        Me.mskNovoCodigo.TabIndex = 0
        Me.mskNovoCodigo.Text = ""
        '
        'frmNovoUsuarioSemNumeracaoAutomatica
        '
        Me.ClientSize = New System.Drawing.Size(224, 66)
        Me.Icon = Nothing
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(355, 253)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmNovoUsuarioSemNumeracaoAutomatica"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Código do Usuário"
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskNovoCodigo)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        CType(Me.mskNovoCodigo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents mskNovoCodigo As PrilaLio.BravoVex
End Class
