Imports VBLibrary

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLicencaUsoChavePublica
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

    'OBSERVAÇÃO: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLicencaUsoChavePublica))
        Dim SUButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.fraValidacao = New PrilaLio.SUFrame()
        Me.mskDtExpiracao = New PrilaLio.BravoVex()
        Me.mskArquivoLicenca = New PrilaLio.BravoVex()
        Me.fraDados = New PrilaLio.SUFrame()
        Me.mskNrUsuarios = New PrilaLio.BravoVex()
        Me.mskNrSerie = New PrilaLio.BravoVex()
        Me.mskNmPrefeitura = New PrilaLio.BravoVex()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.dlgNomeArquivo = New PrilaLio.SUCommonDialog()
        Me.fraValidacao.SuspendLayout()
        CType(Me.mskDtExpiracao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskArquivoLicenca, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraDados.SuspendLayout()
        CType(Me.mskNrUsuarios, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrSerie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNmPrefeitura, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'fraValidacao
        '
        Me.fraValidacao.BackColor = System.Drawing.SystemColors.Control
        Me.fraValidacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraValidacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraValidacao.Location = New System.Drawing.Point(4, 108)
        Me.fraValidacao.Name = "fraValidacao"
        Me.fraValidacao.Size = New System.Drawing.Size(515, 69)
        Me.fraValidacao.TabIndex = 3
        Me.fraValidacao.Text = "Validação da Licença"
        '
        'mskDtExpiracao
        '
        Me.mskDtExpiracao.BackColor = System.Drawing.SystemColors.Control
        Me.mskDtExpiracao.Caption = "Data de Expiração:"
        Me.mskDtExpiracao.ConsiderNullAsZero = False
        Me.mskDtExpiracao.DataType = PrilaLio.BravoVexDataType.sudtDate
        Me.mskDtExpiracao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtExpiracao.HelpContextID = 990300003
        Me.mskDtExpiracao.Location = New System.Drawing.Point(16, 18)
        Me.mskDtExpiracao.Locked6 = True
        Me.mskDtExpiracao.Mask = "DD/MM/YYYY"
        Me.mskDtExpiracao.Name = "mskDtExpiracao"
        Me.mskDtExpiracao.Size = New System.Drawing.Size(170, 19)
        Me.mskDtExpiracao.TabIndex = 3
        Me.mskDtExpiracao.Text = ""
        '
        'mskArquivoLicenca
        '
        Me.mskArquivoLicenca.Caption = "Arquivo de Licença:"
        Me.mskArquivoLicenca.ConsiderNullAsZero = False
        Me.mskArquivoLicenca.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskArquivoLicenca.HelpButton = True
        Me.mskArquivoLicenca.HelpContextID = 990300005
        Me.mskArquivoLicenca.Location = New System.Drawing.Point(12, 40)
        Me.mskArquivoLicenca.MaxLength = 230
        Me.mskArquivoLicenca.Name = "mskArquivoLicenca"
        Me.mskArquivoLicenca.Size = New System.Drawing.Size(493, 19)
        Me.mskArquivoLicenca.TabIndex = 4
        Me.mskArquivoLicenca.Text = ""
        Me.mskArquivoLicenca.Version = PrilaLio.BravoVexButton.sumbSearch
        '
        'fraDados
        '
        Me.fraDados.BackColor = System.Drawing.SystemColors.Control
        Me.fraDados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraDados.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraDados.Location = New System.Drawing.Point(4, 38)
        Me.fraDados.Name = "fraDados"
        Me.fraDados.Size = New System.Drawing.Size(515, 68)
        Me.fraDados.TabIndex = 0
        Me.fraDados.Text = "Dados da Licença"
        '
        'mskNrUsuarios
        '
        Me.mskNrUsuarios.BackColor = System.Drawing.SystemColors.Control
        Me.mskNrUsuarios.Caption = "Número de Usuários:"
        Me.mskNrUsuarios.ConsiderNullAsZero = False
        Me.mskNrUsuarios.DataType = PrilaLio.BravoVexDataType.sudtNumeric
        Me.mskNrUsuarios.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrUsuarios.HelpContextID = 990300004
        Me.mskNrUsuarios.Location = New System.Drawing.Point(230, 39)
        Me.mskNrUsuarios.Locked6 = True
        Me.mskNrUsuarios.Mask = "000"
        Me.mskNrUsuarios.Name = "mskNrUsuarios"
        Me.mskNrUsuarios.Size = New System.Drawing.Size(134, 19)
        Me.mskNrUsuarios.TabIndex = 2
        Me.mskNrUsuarios.Text = ""
        '
        'mskNrSerie
        '
        Me.mskNrSerie.BackColor = System.Drawing.SystemColors.Control
        Me.mskNrSerie.Caption = "Número de Série:"
        Me.mskNrSerie.ConsiderNullAsZero = False
        Me.mskNrSerie.DataType = PrilaLio.BravoVexDataType.sudtNumeric
        Me.mskNrSerie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrSerie.HelpContextID = 990300002
        Me.mskNrSerie.Location = New System.Drawing.Point(24, 39)
        Me.mskNrSerie.Locked6 = True
        Me.mskNrSerie.Mask = "00000000000"
        Me.mskNrSerie.Name = "mskNrSerie"
        Me.mskNrSerie.Size = New System.Drawing.Size(164, 19)
        Me.mskNrSerie.TabIndex = 1
        Me.mskNrSerie.Text = ""
        '
        'mskNmPrefeitura
        '
        Me.mskNmPrefeitura.BackColor = System.Drawing.SystemColors.Control
        Me.mskNmPrefeitura.Caption = "Cliente:"
        Me.mskNmPrefeitura.ConsiderNullAsZero = False
        Me.mskNmPrefeitura.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNmPrefeitura.HelpContextID = 990300001
        Me.mskNmPrefeitura.Location = New System.Drawing.Point(72, 16)
        Me.mskNmPrefeitura.Locked6 = True
        Me.mskNmPrefeitura.MaxLength = 100
        Me.mskNmPrefeitura.Name = "mskNmPrefeitura"
        Me.mskNmPrefeitura.Size = New System.Drawing.Size(435, 19)
        Me.mskNmPrefeitura.TabIndex = 0
        Me.mskNmPrefeitura.Text = ""
        '
        'sbbButtonBar
        '
        Me.CancelButton = Me.sbbButtonBar
        Me.sbbButtonBar.Align = VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.CausesValidation = False
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(522, 39)
        Me.sbbButtonBar.TabIndex = 7
        SUButtonBarButton1.AccessKey = "G"
        SUButtonBarButton1.CausesValidation = True
        SUButtonBarButton1.Default = True
        SUButtonBarButton1.Enabled = True
        SUButtonBarButton1.Name = "sbbButtonBar_B01"
        SUButtonBarButton1.SeparatorAfter = False
        SUButtonBarButton1.Tag = ""
        SUButtonBarButton1.Text = "Grava"
        SUButtonBarButton1.Visible = True
        SUButtonBarButton2.AccessKey = "L"
        SUButtonBarButton2.CausesValidation = False
        SUButtonBarButton2.Default = True
        SUButtonBarButton2.Enabled = True
        SUButtonBarButton2.Name = "sbbButtonBar_B02"
        SUButtonBarButton2.SeparatorAfter = False
        SUButtonBarButton2.Tag = ""
        SUButtonBarButton2.Text = "Limpa"
        SUButtonBarButton2.Visible = True
        '
        'dlgNomeArquivo
        '
        Me.dlgNomeArquivo.Name = "dlgNomeArquivo"
        Me.dlgNomeArquivo.Name6 = "dlgNomeArquivo"
        Me.dlgNomeArquivo.ParentForm = Me
        '
        'frmLicencaUsoChavePublica
        '
        Me.BorderStyle = VBRUN.FormBorderStyleConstants.vbFixedDialog
        Me.ClientSize = New System.Drawing.Size(522, 180)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HelpContextID = 990300000
        Me.Icon = Nothing
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(200, 247)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmLicencaUsoChavePublica"
        Me.StartUpPosition = VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Licença de Uso"
        Me.Controls.Add(Me.fraValidacao)
        Me.fraValidacao.Controls.Add(Me.mskDtExpiracao)
        Me.fraValidacao.Controls.Add(Me.mskArquivoLicenca)
        Me.Controls.Add(Me.fraDados)
        Me.fraDados.Controls.Add(Me.mskNrUsuarios)
        Me.fraDados.Controls.Add(Me.mskNrSerie)
        Me.fraDados.Controls.Add(Me.mskNmPrefeitura)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        Me.fraValidacao.ResumeLayout(False)
        CType(Me.mskDtExpiracao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskArquivoLicenca, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraDados.ResumeLayout(False)
        CType(Me.mskNrUsuarios, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrSerie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNmPrefeitura, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents fraValidacao As PrilaLio.SUFrame
    Public WithEvents mskDtExpiracao As PrilaLio.BravoVex
    Public WithEvents mskArquivoLicenca As PrilaLio.BravoVex
    Public WithEvents fraDados As PrilaLio.SUFrame
    Public WithEvents mskNrUsuarios As PrilaLio.BravoVex
    Public WithEvents mskNrSerie As PrilaLio.BravoVex
    Public WithEvents mskNmPrefeitura As PrilaLio.BravoVex
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents dlgNomeArquivo As PrilaLio.SUCommonDialog
End Class
