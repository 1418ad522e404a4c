<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDetalhesExcecao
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

    Public WithEvents dlgSalvarComo As PrilaLio.SUCommonDialog
    Public WithEvents picMensagem As PrilaLio.SUPictureBox
    Public WithEvents lblErroODBC As PrilaLio.SULabel
    Public WithEvents rtbMensagem As PrilaLio.SURichTextBox
    Public WithEvents cmdDetalhes As PrilaLio.SUCommandButton
    Public WithEvents cmdOK As PrilaLio.SUCommandButton
    Public WithEvents cmdCopiarParaAreaTransferencia As PrilaLio.SUFocuslessButton
    Public WithEvents cmdExportarArquivoTexto As PrilaLio.SUFocuslessButton
    Public WithEvents cmdSalvarCapturaTela As PrilaLio.SUFocuslessButton
    Public WithEvents cmdEnviarEmail As PrilaLio.SUFocuslessButton
    Public WithEvents cmdRetentar As PrilaLio.SUCommandButton
    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDetalhesExcecao))
        Me.dlgSalvarComo = New PrilaLio.SUCommonDialog()
        Me.picMensagem = New PrilaLio.SUPictureBox()
        Me.lblErroODBC = New PrilaLio.SULabel()
        Me.rtbMensagem = New PrilaLio.SURichTextBox()
        Me.cmdDetalhes = New PrilaLio.SUCommandButton()
        Me.cmdOK = New PrilaLio.SUCommandButton()
        Me.cmdCopiarParaAreaTransferencia = New PrilaLio.SUFocuslessButton()
        Me.cmdExportarArquivoTexto = New PrilaLio.SUFocuslessButton()
        Me.cmdSalvarCapturaTela = New PrilaLio.SUFocuslessButton()
        Me.cmdEnviarEmail = New PrilaLio.SUFocuslessButton()
        Me.cmdRetentar = New PrilaLio.SUCommandButton()
        CType(Me.picMensagem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picMensagem.SuspendLayout()
        CType(Me.rtbMensagem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dlgSalvarComo
        '
        Me.dlgSalvarComo.Name = "dlgSalvarComo"
        Me.dlgSalvarComo.Name6 = "dlgSalvarComo"
        Me.dlgSalvarComo.ParentForm = Me
        '
        'picMensagem
        '
        Me.picMensagem.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.picMensagem.AutoRedraw = True
        Me.picMensagem.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.picMensagem.BackColor = System.Drawing.Color.White
        Me.picMensagem.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picMensagem.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picMensagem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picMensagem.Location = New System.Drawing.Point(0, 0)
        Me.picMensagem.Name = "picMensagem"
        Me.picMensagem.Size = New System.Drawing.Size(322, 57)
        Me.picMensagem.TabIndex = 3
        '
        'lblErroODBC
        '
        Me.lblErroODBC.AutoSize = True
        Me.lblErroODBC.BackColor = System.Drawing.SystemColors.Control
        Me.lblErroODBC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblErroODBC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblErroODBC.Location = New System.Drawing.Point(56, 20)
        Me.lblErroODBC.Name = "lblErroODBC"
        Me.lblErroODBC.Size = New System.Drawing.Size(208, 13)
        Me.lblErroODBC.TabIndex = 4
        Me.lblErroODBC.Text = "Ocorreu uma falha na execução do sistema."
        '
        'rtbMensagem
        '
        Me.rtbMensagem.Appearance = VBLibrary.VB6AppearanceConstants.vbFlat
        Me.rtbMensagem.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbMensagem.Location = New System.Drawing.Point(3, 64)
        Me.rtbMensagem.Name = "rtbMensagem"
        Me.rtbMensagem.OLEDragMode = VBLibrary.VBRUN.OLEDragConstants.vbOLEDragAutomatic
        Me.rtbMensagem.OLEDropMode = VBLibrary.VBRUN.OLEDropConstants.vbOLEDropAutomatic
        Me.rtbMensagem.ReadOnly = True
        Me.rtbMensagem.ScrollBars = VBLibrary.RichTextLib.ScrollBarsConstants.rtfBoth
        Me.rtbMensagem.Size = New System.Drawing.Size(445, 285)
        Me.rtbMensagem.TabIndex = 2
        Me.rtbMensagem.TextRTF = "{\rtf1\ansi\ansicpg1252\deff0{\fonttbl{\f0\fnil\fcharset0 Lucida Console;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\viewkind4\uc1\pard\lang1046\f0\fs17 mskMensagem" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\par }" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.rtbMensagem.Visible = False
        '
        'cmdDetalhes
        '
        Me.cmdDetalhes.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDetalhes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDetalhes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDetalhes.Location = New System.Drawing.Point(152, 69)
        Me.cmdDetalhes.Name = "cmdDetalhes"
        Me.cmdDetalhes.Size = New System.Drawing.Size(79, 25)
        Me.cmdDetalhes.TabIndex = 1
        Me.cmdDetalhes.Text = "&Detalhes"
        '
        'cmdOK
        '
        Me.AcceptButton = Me.cmdOK
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(236, 69)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(79, 25)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "&OK"
        '
        'cmdCopiarParaAreaTransferencia
        '
        Me.ToolTip1.SetToolTip(Me.cmdCopiarParaAreaTransferencia, "Copiar para a área de transferência")
        Me.cmdCopiarParaAreaTransferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCopiarParaAreaTransferencia.Location = New System.Drawing.Point(4, 353)
        Me.cmdCopiarParaAreaTransferencia.Name = "cmdCopiarParaAreaTransferencia"
        Me.cmdCopiarParaAreaTransferencia.Picture = CType(resources.GetObject("cmdCopiarParaAreaTransferencia.Picture"), System.Drawing.Image)
        Me.cmdCopiarParaAreaTransferencia.Size = New System.Drawing.Size(25, 25)
        '
        'cmdExportarArquivoTexto
        '
        Me.ToolTip1.SetToolTip(Me.cmdExportarArquivoTexto, "Exportar para um arquivo-texto")
        Me.cmdExportarArquivoTexto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExportarArquivoTexto.Location = New System.Drawing.Point(32, 353)
        Me.cmdExportarArquivoTexto.Name = "cmdExportarArquivoTexto"
        Me.cmdExportarArquivoTexto.Picture = CType(resources.GetObject("cmdExportarArquivoTexto.Picture"), System.Drawing.Image)
        Me.cmdExportarArquivoTexto.Size = New System.Drawing.Size(25, 25)
        '
        'cmdSalvarCapturaTela
        '
        Me.ToolTip1.SetToolTip(Me.cmdSalvarCapturaTela, "Salvar uma captura de tela")
        Me.cmdSalvarCapturaTela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSalvarCapturaTela.Location = New System.Drawing.Point(60, 353)
        Me.cmdSalvarCapturaTela.Name = "cmdSalvarCapturaTela"
        Me.cmdSalvarCapturaTela.Picture = CType(resources.GetObject("cmdSalvarCapturaTela.Picture"), System.Drawing.Image)
        Me.cmdSalvarCapturaTela.Size = New System.Drawing.Size(25, 25)
        '
        'cmdEnviarEmail
        '
        Me.ToolTip1.SetToolTip(Me.cmdEnviarEmail, "Enviar por e-mail")
        Me.cmdEnviarEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEnviarEmail.Location = New System.Drawing.Point(88, 353)
        Me.cmdEnviarEmail.Name = "cmdEnviarEmail"
        Me.cmdEnviarEmail.Picture = CType(resources.GetObject("cmdEnviarEmail.Picture"), System.Drawing.Image)
        Me.cmdEnviarEmail.Size = New System.Drawing.Size(25, 25)
        '
        'cmdRetentar
        '
        Me.cmdRetentar.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRetentar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRetentar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRetentar.Location = New System.Drawing.Point(4, 69)
        Me.cmdRetentar.Name = "cmdRetentar"
        Me.cmdRetentar.Size = New System.Drawing.Size(79, 25)
        Me.cmdRetentar.TabIndex = 5
        Me.cmdRetentar.Text = "&Retentar"
        '
        'frmDetalhesExcecao
        '
        Me.AutoRedraw = True
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedDouble
        Me.ClientSize = New System.Drawing.Size(322, 102)
        Me.Location = New System.Drawing.Point(432, 235)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmDetalhesExcecao"
        Me.ShowInTaskbar = False
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Mensagem de erro"
        Me.Controls.Add(Me.picMensagem)
        Me.picMensagem.Controls.Add(Me.lblErroODBC)
        Me.Controls.Add(Me.rtbMensagem)
        Me.Controls.Add(Me.cmdDetalhes)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCopiarParaAreaTransferencia)
        Me.Controls.Add(Me.cmdExportarArquivoTexto)
        Me.Controls.Add(Me.cmdSalvarCapturaTela)
        Me.Controls.Add(Me.cmdEnviarEmail)
        Me.Controls.Add(Me.cmdRetentar)
        Me.Controls.SetChildIndex(Me.picMensagem, 0)
        CType(Me.picMensagem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picMensagem.ResumeLayout(False)
        CType(Me.rtbMensagem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
