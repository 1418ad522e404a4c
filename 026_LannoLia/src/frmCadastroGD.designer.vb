<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCadastroGD
    Inherits PrilaLio.SUForm
    Implements ISUFormControlado(Of clrCadastroGD)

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
        Dim SUButtonBarButton3 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton4 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.SuLabel1 = New PrilaLio.SULabel()
        Me.cboSetor = New PrilaLio.SUComboBox()
        Me.mskFuncao = New PrilaLio.BravoVex()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskFuncao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton3.AccessKey = "G"
        SUButtonBarButton3.Default = True
        SUButtonBarButton3.Text = "Grava"
        SUButtonBarButton4.AccessKey = "L"
        SUButtonBarButton4.CausesValidation = False
        SUButtonBarButton4.Default = True
        SUButtonBarButton4.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton4)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(306, 40)
        Me.sbbButtonBar.TabIndex = 2
        '
        'SuLabel1
        '
        Me.SuLabel1.Location = New System.Drawing.Point(9, 49)
        Me.SuLabel1.Name = "SuLabel1"
        Me.SuLabel1.Size = New System.Drawing.Size(54, 18)
        Me.SuLabel1.TabIndex = 3
        Me.SuLabel1.Text = "Setor:"
        Me.SuLabel1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cboSetor
        '
        Me.cboSetor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSetor.FormattingEnabled = True
        Me.cboSetor.Location = New System.Drawing.Point(66, 46)
        Me.cboSetor.Name = "cboSetor"
        Me.cboSetor.Size = New System.Drawing.Size(220, 21)
        Me.cboSetor.TabIndex = 4
        '
        'mskFuncao
        '
        Me.mskFuncao.Caption = "Função:"
        Me.mskFuncao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskFuncao.KeyPreview = True
        Me.mskFuncao.Location = New System.Drawing.Point(18, 73)
        Me.mskFuncao.MaxLength = 32767
        Me.mskFuncao.Name = "mskFuncao"
        Me.mskFuncao.Size = New System.Drawing.Size(268, 20)
        Me.mskFuncao.TabIndex = 5
        '
        'frmCadastroGD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(306, 108)
        Me.Controls.Add(Me.mskFuncao)
        Me.Controls.Add(Me.cboSetor)
        Me.Controls.Add(Me.SuLabel1)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.KeyPreview = True
        Me.MaxButton = False
        Me.MinButton = False
        Me.MinimizeBox = False
        Me.Name = "frmCadastroGD"
        Me.Text = "Integrado ao Processo Digital"
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskFuncao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Friend WithEvents SuLabel1 As PrilaLio.SULabel
    Friend WithEvents cboSetor As PrilaLio.SUComboBox
    Friend WithEvents mskFuncao As PrilaLio.BravoVex

End Class
