<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSubstituicaoPessoas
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
        Dim SuButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton3 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.panConsultaGeral = New PrilaLio.SUPictureBox()
        Me.optAgruparporCPF = New PrilaLio.SUOptionButton()
        Me.optListarPorNome = New PrilaLio.SUOptionButton()
        Me.cmdCancela = New PrilaLio.SUCommandButton()
        Me.cmdOk = New PrilaLio.SUCommandButton()
        Me.lblImpressao = New PrilaLio.SULabel()
        Me.mskCdPessoaSai = New PrilaLio.BravoVex()
        Me.mskCdPessoaFica = New PrilaLio.BravoVex()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        CType(Me.panConsultaGeral, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panConsultaGeral.SuspendLayout()
        CType(Me.mskCdPessoaSai, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdPessoaFica, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panConsultaGeral
        '
        Me.panConsultaGeral.BackColor = System.Drawing.SystemColors.Control
        Me.panConsultaGeral.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.panConsultaGeral.Controls.Add(Me.optAgruparporCPF)
        Me.panConsultaGeral.Controls.Add(Me.optListarPorNome)
        Me.panConsultaGeral.Controls.Add(Me.cmdCancela)
        Me.panConsultaGeral.Controls.Add(Me.cmdOk)
        Me.panConsultaGeral.Controls.Add(Me.lblImpressao)
        Me.panConsultaGeral.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panConsultaGeral.ForeColor = System.Drawing.SystemColors.Control
        Me.panConsultaGeral.Location = New System.Drawing.Point(132, 36)
        Me.panConsultaGeral.Name = "panConsultaGeral"
        Me.panConsultaGeral.Size = New System.Drawing.Size(319, 77)
        Me.panConsultaGeral.TabIndex = 3
        '
        'optAgruparporCPF
        '
        Me.optAgruparporCPF.BackColor = System.Drawing.SystemColors.Control
        Me.optAgruparporCPF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAgruparporCPF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAgruparporCPF.Location = New System.Drawing.Point(172, 24)
        Me.optAgruparporCPF.Name = "optAgruparporCPF"
        Me.optAgruparporCPF.Size = New System.Drawing.Size(141, 18)
        Me.optAgruparporCPF.TabIndex = 1
        Me.optAgruparporCPF.TabStop = True
        Me.optAgruparporCPF.Text = "Agrupar por CPF/CNPJ."
        Me.optAgruparporCPF.UseVisualStyleBackColor = False
        '
        'optListarPorNome
        '
        Me.optListarPorNome.BackColor = System.Drawing.SystemColors.Control
        Me.optListarPorNome.Checked = True
        Me.optListarPorNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optListarPorNome.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optListarPorNome.Location = New System.Drawing.Point(17, 27)
        Me.optListarPorNome.Name = "optListarPorNome"
        Me.optListarPorNome.Size = New System.Drawing.Size(161, 18)
        Me.optListarPorNome.TabIndex = 0
        Me.optListarPorNome.TabStop = True
        Me.optListarPorNome.Text = "Listar por Nome da Pessoa."
        Me.optListarPorNome.UseVisualStyleBackColor = False
        '
        'cmdCancela
        '
        Me.cmdCancela.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancela.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancela.Location = New System.Drawing.Point(156, 44)
        Me.cmdCancela.Name = "cmdCancela"
        Me.cmdCancela.Size = New System.Drawing.Size(85, 23)
        Me.cmdCancela.TabIndex = 3
        Me.cmdCancela.Text = "&Cancela"
        Me.cmdCancela.UseVisualStyleBackColor = False
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOk.Location = New System.Drawing.Point(68, 44)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(85, 23)
        Me.cmdOk.TabIndex = 2
        Me.cmdOk.Text = "&OK"
        Me.cmdOk.UseVisualStyleBackColor = False
        '
        'lblImpressao
        '
        Me.lblImpressao.BackColor = System.Drawing.SystemColors.Control
        Me.lblImpressao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpressao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpressao.Location = New System.Drawing.Point(55, 7)
        Me.lblImpressao.Name = "lblImpressao"
        Me.lblImpressao.Size = New System.Drawing.Size(211, 13)
        Me.lblImpressao.TabIndex = 8
        Me.lblImpressao.Text = "Impressão:"
        Me.lblImpressao.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'mskCdPessoaSai
        '
        Me.mskCdPessoaSai.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskCdPessoaSai.Caption = "Pessoa que Sai:"
        Me.mskCdPessoaSai.ConsiderNullAsZero = False
        Me.mskCdPessoaSai.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCdPessoaSai.DescriptionLength = 30
        Me.mskCdPessoaSai.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdPessoaSai.HelpButton = True
        Me.mskCdPessoaSai.KeyPreview = True
        Me.mskCdPessoaSai.Location = New System.Drawing.Point(12, 52)
        Me.mskCdPessoaSai.Mask = "##############"
        Me.mskCdPessoaSai.Name = "mskCdPessoaSai"
        Me.mskCdPessoaSai.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskCdPessoaSai.Size = New System.Drawing.Size(551, 20)
        Me.mskCdPessoaSai.TabIndex = 0
        '
        'mskCdPessoaFica
        '
        Me.mskCdPessoaFica.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskCdPessoaFica.Caption = "Pessoa que Fica:"
        Me.mskCdPessoaFica.ConsiderNullAsZero = False
        Me.mskCdPessoaFica.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCdPessoaFica.DescriptionLength = 30
        Me.mskCdPessoaFica.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdPessoaFica.HelpButton = True
        Me.mskCdPessoaFica.KeyPreview = True
        Me.mskCdPessoaFica.Location = New System.Drawing.Point(8, 84)
        Me.mskCdPessoaFica.Mask = "##############"
        Me.mskCdPessoaFica.Name = "mskCdPessoaFica"
        Me.mskCdPessoaFica.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskCdPessoaFica.Size = New System.Drawing.Size(555, 20)
        Me.mskCdPessoaFica.TabIndex = 1
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "G"
        SuButtonBarButton1.Default = True
        SuButtonBarButton1.Enabled = False
        SuButtonBarButton1.Text = "Grava"
        SuButtonBarButton2.AccessKey = "I"
        SuButtonBarButton2.CausesValidation = False
        SuButtonBarButton2.Default = True
        SuButtonBarButton2.Text = "Imprime"
        SuButtonBarButton3.AccessKey = "L"
        SuButtonBarButton3.CausesValidation = False
        SuButtonBarButton3.Default = True
        SuButtonBarButton3.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(578, 39)
        Me.sbbButtonBar.TabIndex = 2
        '
        'frmSubstituicaoPessoas
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(578, 120)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.panConsultaGeral)
        Me.Controls.Add(Me.mskCdPessoaSai)
        Me.Controls.Add(Me.mskCdPessoaFica)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(23, 369)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmSubstituicaoPessoas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Tag = "uu"
        Me.Text = "Substituição de Pessoas"
        CType(Me.panConsultaGeral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panConsultaGeral.ResumeLayout(False)
        CType(Me.mskCdPessoaSai, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdPessoaFica, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents panConsultaGeral As PrilaLio.SUPictureBox
    Public WithEvents optAgruparporCPF As PrilaLio.SUOptionButton
    Public WithEvents optListarPorNome As PrilaLio.SUOptionButton
    Public WithEvents cmdCancela As PrilaLio.SUCommandButton
    Public WithEvents cmdOk As PrilaLio.SUCommandButton
    Public WithEvents lblImpressao As PrilaLio.SULabel
    Public WithEvents mskCdPessoaSai As PrilaLio.BravoVex
    Public WithEvents mskCdPessoaFica As PrilaLio.BravoVex
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As PrilaLio.SUButtonBarButton
End Class
