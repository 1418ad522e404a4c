<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAtualizacaoUsuario
    Inherits PrilaLio.SUForm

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SUButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.mskLoginAnterior = New PrilaLio.BravoVex()
        Me.mskNrCNPJCPF = New PrilaLio.BravoVex()
        Me.mskNmCompletoUsuario = New PrilaLio.BravoVex()
        Me.mskDsEmail = New PrilaLio.BravoVex()
        Me.mskNrCelular = New PrilaLio.BravoVex()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskLoginAnterior, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrCNPJCPF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNmCompletoUsuario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDsEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrCelular, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton1.AccessKey = "G"
        SUButtonBarButton1.Default = True
        SUButtonBarButton1.Text = "Grava"
        SUButtonBarButton2.AccessKey = "L"
        SUButtonBarButton2.CausesValidation = False
        SUButtonBarButton2.Default = True
        SUButtonBarButton2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(400, 40)
        Me.sbbButtonBar.TabIndex = 0
        '
        'mskLoginAnterior
        '
        Me.mskLoginAnterior.Caption = "Login:"
        Me.mskLoginAnterior.Enabled = False
        Me.mskLoginAnterior.Location = New System.Drawing.Point(12, 50)
        Me.mskLoginAnterior.MaxLength = 30
        Me.mskLoginAnterior.Name = "mskLoginAnterior"
        Me.mskLoginAnterior.Size = New System.Drawing.Size(376, 20)
        Me.mskLoginAnterior.TabIndex = 1
        '
        'mskNrCNPJCPF
        '
        Me.mskNrCNPJCPF.Caption = "CPF/CNPJ:"
        Me.mskNrCNPJCPF.Location = New System.Drawing.Point(12, 76)
        Me.mskNrCNPJCPF.MaxLength = 18
        Me.mskNrCNPJCPF.Name = "mskNrCNPJCPF"
        Me.mskNrCNPJCPF.Size = New System.Drawing.Size(376, 20)
        Me.mskNrCNPJCPF.TabIndex = 2
        '
        'mskNmCompletoUsuario
        '
        Me.mskNmCompletoUsuario.Caption = "Nome completo:"
        Me.mskNmCompletoUsuario.Location = New System.Drawing.Point(12, 102)
        Me.mskNmCompletoUsuario.MaxLength = 50
        Me.mskNmCompletoUsuario.Name = "mskNmCompletoUsuario"
        Me.mskNmCompletoUsuario.Size = New System.Drawing.Size(376, 20)
        Me.mskNmCompletoUsuario.TabIndex = 3
        '
        'mskDsEmail
        '
        Me.mskDsEmail.Caption = "E-mail:"
        Me.mskDsEmail.Location = New System.Drawing.Point(12, 128)
        Me.mskDsEmail.MaxLength = 60
        Me.mskDsEmail.Name = "mskDsEmail"
        Me.mskDsEmail.Size = New System.Drawing.Size(376, 20)
        Me.mskDsEmail.TabIndex = 4
        '
        'mskNrCelular
        '
        Me.mskNrCelular.Caption = "Celular:"
        Me.mskNrCelular.Location = New System.Drawing.Point(12, 154)
        Me.mskNrCelular.MaxLength = 30
        Me.mskNrCelular.Name = "mskNrCelular"
        Me.mskNrCelular.Size = New System.Drawing.Size(376, 20)
        Me.mskNrCelular.TabIndex = 5
        '
        'frmAtualizacaoUsuario
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 186)
        Me.Controls.Add(Me.mskNrCelular)
        Me.Controls.Add(Me.mskDsEmail)
        Me.Controls.Add(Me.mskNmCompletoUsuario)
        Me.Controls.Add(Me.mskNrCNPJCPF)
        Me.Controls.Add(Me.mskLoginAnterior)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.KeyPreview = True
        Me.MaxButton = False
        Me.MinButton = False
        Me.MinimizeBox = False
        Me.Name = "frmAtualizacaoUsuario"
        Me.Text = "Atualização Cadastral"
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskLoginAnterior, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrCNPJCPF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNmCompletoUsuario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDsEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrCelular, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents mskLoginAnterior As PrilaLio.BravoVex
    Public WithEvents mskNrCNPJCPF As PrilaLio.BravoVex
    Public WithEvents mskNmCompletoUsuario As PrilaLio.BravoVex
    Public WithEvents mskDsEmail As PrilaLio.BravoVex
    Public WithEvents mskNrCelular As PrilaLio.BravoVex

End Class
