<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDetalhesAutorizacaoTemporaria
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDetalhesAutorizacaoTemporaria))
        Me.cmdCancela = New PrilaLio.SUCommandButton()
        Me.ocxContainer1 = New PrilaLio.SUPictureBox()
        Me.imgAssistente = New PrilaLio.SUImage()
        Me.lbldsEtapa = New PrilaLio.SULabel()
        Me.Shape1 = New PrilaLio.SUShape()
        Me.mskDetalhes = New PrilaLio.BravoVex()
        Me.lblSituacaoAutorizacao = New PrilaLio.SULabel()
        Me.Label4 = New PrilaLio.SULabel()
        Me.Label6 = New PrilaLio.SULabel()
        Me.Line1_001 = New PrilaLio.SULine()
        Me.Line2_001 = New PrilaLio.SULine()
        Me.Label9 = New PrilaLio.SULabel()
        Me.Label8 = New PrilaLio.SULabel()
        Me.Label7 = New PrilaLio.SULabel()
        Me.Label3 = New PrilaLio.SULabel()
        Me.Label2 = New PrilaLio.SULabel()
        Me.lblTitutoAcessos = New PrilaLio.SULabel()
        Me.lblnrAcessosAtual = New PrilaLio.SULabel()
        Me.lblnrAcessosOriginal = New PrilaLio.SULabel()
        Me.lblDtInicial = New PrilaLio.SULabel()
        Me.lblDtFinal = New PrilaLio.SULabel()
        Me.lblcdAutorizacao = New PrilaLio.SULabel()
        Me.lblnmAutorizador = New PrilaLio.SULabel()
        Me.lblcdAutorizador = New PrilaLio.SULabel()
        Me.Label5 = New PrilaLio.SULabel()
        Me.Line7 = New PrilaLio.SULine()
        Me.Line8 = New PrilaLio.SULine()
        Me.Line1_000 = New PrilaLio.SULine()
        Me.Line4 = New PrilaLio.SULine()
        Me.Label1 = New PrilaLio.SULabel()
        Me.lblnmCompleto = New PrilaLio.SULabel()
        Me.Label13 = New PrilaLio.SULabel()
        CType(Me.ocxContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ocxContainer1.SuspendLayout()
        CType(Me.imgAssistente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Shape1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDetalhes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Line1_001, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Line2_001, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Line7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Line8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Line1_000, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Line4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCancela
        '
        Me.cmdCancela.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancela.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancela.HelpContextID = 991030000
        Me.cmdCancela.Location = New System.Drawing.Point(272, 444)
        Me.cmdCancela.Name = "cmdCancela"
        Me.cmdCancela.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancela.TabIndex = 2
        Me.cmdCancela.Text = "&Cancela"
        '
        'ocxContainer1
        '
        Me.ocxContainer1.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ocxContainer1.BackColor = System.Drawing.SystemColors.Window
        Me.ocxContainer1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ocxContainer1.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.ocxContainer1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ocxContainer1.Name = "ocxContainer1"
        Me.ocxContainer1.Size = New System.Drawing.Size(349, 57)
        Me.ocxContainer1.TabIndex = 1
        '
        'imgAssistente
        '
        Me.imgAssistente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.imgAssistente.Location = New System.Drawing.Point(306, 14)
        Me.imgAssistente.Name = "imgAssistente"
        Me.imgAssistente.Picture = CType(resources.GetObject("imgAssistente.Picture"), System.Drawing.Image)
        Me.imgAssistente.Size = New System.Drawing.Size(26, 29)
        Me.imgAssistente.Stretch = False
        '
        'lbldsEtapa
        '
        Me.lbldsEtapa.AutoSize = False
        Me.lbldsEtapa.BackColor = System.Drawing.SystemColors.Window
        Me.lbldsEtapa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsEtapa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsEtapa.Location = New System.Drawing.Point(4, 12)
        Me.lbldsEtapa.Name = "lbldsEtapa"
        Me.lbldsEtapa.Size = New System.Drawing.Size(277, 19)
        Me.lbldsEtapa.TabIndex = 0
        Me.lbldsEtapa.Text = "Detalhes da autorização temporária"
        '
        'Shape1
        '
        Me.Shape1.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.Shape1.Container = Me.ocxContainer1
        Me.Shape1.FillColor = System.Drawing.SystemColors.Control
        Me.Shape1.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.Shape1.Height = 735.0!
        Me.Shape1.Left = 4380.0!
        Me.Shape1.Name = "Shape1"
        Me.Shape1.Name6 = "Shape1"
        Me.Shape1.ParentForm = Me
        Me.Shape1.Shape = VBLibrary.VBRUN.ShapeConstants.vbShapeCircle
        Me.Shape1.Top = 60.0!
        Me.Shape1.Width = 795.0!
        '
        'mskDetalhes
        '
        Me.mskDetalhes.BackColor = System.Drawing.SystemColors.Control
        Me.mskDetalhes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDetalhes.HelpContextID = 991030000
        Me.mskDetalhes.Location = New System.Drawing.Point(4, 332)
        Me.mskDetalhes.Locked6 = True
        Me.mskDetalhes.MultiLine = True
        Me.mskDetalhes.Name = "mskDetalhes"
        Me.mskDetalhes.Required = True
        Me.mskDetalhes.Size = New System.Drawing.Size(341, 105)
        Me.mskDetalhes.TabIndex = 21
        Me.mskDetalhes.TabStop = False
        Me.mskDetalhes.Text = ""
        '
        'lblSituacaoAutorizacao
        '
        Me.lblSituacaoAutorizacao.AutoSize = False
        Me.lblSituacaoAutorizacao.BackColor = System.Drawing.SystemColors.Control
        Me.lblSituacaoAutorizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSituacaoAutorizacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSituacaoAutorizacao.Location = New System.Drawing.Point(160, 280)
        Me.lblSituacaoAutorizacao.Name = "lblSituacaoAutorizacao"
        Me.lblSituacaoAutorizacao.Size = New System.Drawing.Size(185, 13)
        Me.lblSituacaoAutorizacao.TabIndex = 23
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(34, 280)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(119, 13)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "Situação da Autorização:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(4, 308)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(187, 13)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Usuários autorizados e suas permissões"
        '
        'Line1_001
        '
        Me.Line1_001.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.Line1_001.Name = "Line1_001"
        Me.Line1_001.Name6 = "Line1_001"
        Me.Line1_001.ParentForm = Me
        Me.Line1_001.X1 = 2940.0!
        Me.Line1_001.X2 = 7335.0!
        Me.Line1_001.Y1 = 4740.0!
        Me.Line1_001.Y2 = 4740.0!
        '
        'Line2_001
        '
        Me.Line2_001.BorderColor = System.Drawing.SystemColors.ControlLightLight
        Me.Line2_001.Name = "Line2_001"
        Me.Line2_001.Name6 = "Line2_001"
        Me.Line2_001.ParentForm = Me
        Me.Line2_001.X1 = 2940.0!
        Me.Line2_001.X2 = 7335.0!
        Me.Line2_001.Y1 = 4755.0!
        Me.Line2_001.Y2 = 4755.0!
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(67, 180)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(86, 13)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "Data e Hora Final:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(43, 140)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(110, 13)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "Código da Autorização:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(51, 220)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(102, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Nome do Autorizador:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(62, 160)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(91, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Data e Hora Inicial:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(25, 240)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(128, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Número Limite de Acessos:"
        '
        'lblTitutoAcessos
        '
        Me.lblTitutoAcessos.AutoSize = True
        Me.lblTitutoAcessos.BackColor = System.Drawing.SystemColors.Control
        Me.lblTitutoAcessos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitutoAcessos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitutoAcessos.Location = New System.Drawing.Point(4, 260)
        Me.lblTitutoAcessos.Name = "lblTitutoAcessos"
        Me.lblTitutoAcessos.Size = New System.Drawing.Size(149, 13)
        Me.lblTitutoAcessos.TabIndex = 14
        Me.lblTitutoAcessos.Text = "Número de Acessos Restantes:"
        '
        'lblnrAcessosAtual
        '
        Me.lblnrAcessosAtual.AutoSize = False
        Me.lblnrAcessosAtual.BackColor = System.Drawing.SystemColors.Control
        Me.lblnrAcessosAtual.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrAcessosAtual.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrAcessosAtual.Location = New System.Drawing.Point(160, 260)
        Me.lblnrAcessosAtual.Name = "lblnrAcessosAtual"
        Me.lblnrAcessosAtual.Size = New System.Drawing.Size(185, 13)
        Me.lblnrAcessosAtual.TabIndex = 13
        '
        'lblnrAcessosOriginal
        '
        Me.lblnrAcessosOriginal.AutoSize = False
        Me.lblnrAcessosOriginal.BackColor = System.Drawing.SystemColors.Control
        Me.lblnrAcessosOriginal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrAcessosOriginal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrAcessosOriginal.Location = New System.Drawing.Point(160, 240)
        Me.lblnrAcessosOriginal.Name = "lblnrAcessosOriginal"
        Me.lblnrAcessosOriginal.Size = New System.Drawing.Size(185, 13)
        Me.lblnrAcessosOriginal.TabIndex = 12
        '
        'lblDtInicial
        '
        Me.lblDtInicial.AutoSize = False
        Me.lblDtInicial.BackColor = System.Drawing.SystemColors.Control
        Me.lblDtInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDtInicial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDtInicial.Location = New System.Drawing.Point(160, 160)
        Me.lblDtInicial.Name = "lblDtInicial"
        Me.lblDtInicial.Size = New System.Drawing.Size(185, 13)
        Me.lblDtInicial.TabIndex = 11
        '
        'lblDtFinal
        '
        Me.lblDtFinal.AutoSize = False
        Me.lblDtFinal.BackColor = System.Drawing.SystemColors.Control
        Me.lblDtFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDtFinal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDtFinal.Location = New System.Drawing.Point(160, 180)
        Me.lblDtFinal.Name = "lblDtFinal"
        Me.lblDtFinal.Size = New System.Drawing.Size(185, 13)
        Me.lblDtFinal.TabIndex = 10
        '
        'lblcdAutorizacao
        '
        Me.lblcdAutorizacao.AutoSize = False
        Me.lblcdAutorizacao.BackColor = System.Drawing.SystemColors.Control
        Me.lblcdAutorizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcdAutorizacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblcdAutorizacao.Location = New System.Drawing.Point(160, 140)
        Me.lblcdAutorizacao.Name = "lblcdAutorizacao"
        Me.lblcdAutorizacao.Size = New System.Drawing.Size(185, 13)
        Me.lblcdAutorizacao.TabIndex = 9
        '
        'lblnmAutorizador
        '
        Me.lblnmAutorizador.AutoSize = False
        Me.lblnmAutorizador.BackColor = System.Drawing.SystemColors.Control
        Me.lblnmAutorizador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmAutorizador.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmAutorizador.Location = New System.Drawing.Point(160, 220)
        Me.lblnmAutorizador.Name = "lblnmAutorizador"
        Me.lblnmAutorizador.Size = New System.Drawing.Size(185, 13)
        Me.lblnmAutorizador.TabIndex = 8
        '
        'lblcdAutorizador
        '
        Me.lblcdAutorizador.AutoSize = False
        Me.lblcdAutorizador.BackColor = System.Drawing.SystemColors.Control
        Me.lblcdAutorizador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcdAutorizador.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblcdAutorizador.Location = New System.Drawing.Point(160, 200)
        Me.lblcdAutorizador.Name = "lblcdAutorizador"
        Me.lblcdAutorizador.Size = New System.Drawing.Size(185, 13)
        Me.lblcdAutorizador.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(46, 200)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(107, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Código do Autorizador:"
        '
        'Line7
        '
        Me.Line7.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.Line7.Name = "Line7"
        Me.Line7.Name6 = "Line7"
        Me.Line7.ParentForm = Me
        Me.Line7.X1 = 840.0!
        Me.Line7.X2 = 5340.0!
        Me.Line7.Y1 = 1860.0!
        Me.Line7.Y2 = 1860.0!
        '
        'Line8
        '
        Me.Line8.BorderColor = System.Drawing.SystemColors.ControlLightLight
        Me.Line8.Name = "Line8"
        Me.Line8.Name6 = "Line8"
        Me.Line8.ParentForm = Me
        Me.Line8.X1 = 840.0!
        Me.Line8.X2 = 5340.0!
        Me.Line8.Y1 = 1875.0!
        Me.Line8.Y2 = 1875.0!
        '
        'Line1_000
        '
        Me.Line1_000.BorderColor = System.Drawing.SystemColors.ControlLightLight
        Me.Line1_000.Name = "Line1_000"
        Me.Line1_000.Name6 = "Line1_000"
        Me.Line1_000.ParentForm = Me
        Me.Line1_000.X1 = 2880.0!
        Me.Line1_000.X2 = 7215.0!
        Me.Line1_000.Y1 = 1155.0!
        Me.Line1_000.Y2 = 1155.0!
        '
        'Line4
        '
        Me.Line4.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.Line4.Name = "Line4"
        Me.Line4.Name6 = "Line4"
        Me.Line4.ParentForm = Me
        Me.Line4.X1 = 2880.0!
        Me.Line4.X2 = 7215.0!
        Me.Line4.Y1 = 1140.0!
        Me.Line4.Y2 = 1140.0!
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(4, 116)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Detalhes"
        '
        'lblnmCompleto
        '
        Me.lblnmCompleto.AutoSize = False
        Me.lblnmCompleto.BackColor = System.Drawing.SystemColors.Control
        Me.lblnmCompleto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmCompleto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmCompleto.Location = New System.Drawing.Point(8, 90)
        Me.lblnmCompleto.Name = "lblnmCompleto"
        Me.lblnmCompleto.Size = New System.Drawing.Size(333, 13)
        Me.lblnmCompleto.TabIndex = 4
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(4, 68)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(181, 13)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Nome completo do usuário autorizador"
        '
        'frmDetalhesAutorizacaoTemporaria
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedDouble
        Me.ClientSize = New System.Drawing.Size(350, 473)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(411, 173)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmDetalhesAutorizacaoTemporaria"
        Me.ShowInTaskbar = False
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Detalhes da Autorização Temporária"
        Me.Controls.Add(Me.cmdCancela)
        Me.Controls.Add(Me.ocxContainer1)
        Me.ocxContainer1.Controls.Add(Me.imgAssistente)
        Me.ocxContainer1.Controls.Add(Me.lbldsEtapa)
        Me.Controls.Add(Me.mskDetalhes)
        Me.Controls.Add(Me.lblSituacaoAutorizacao)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblTitutoAcessos)
        Me.Controls.Add(Me.lblnrAcessosAtual)
        Me.Controls.Add(Me.lblnrAcessosOriginal)
        Me.Controls.Add(Me.lblDtInicial)
        Me.Controls.Add(Me.lblDtFinal)
        Me.Controls.Add(Me.lblcdAutorizacao)
        Me.Controls.Add(Me.lblnmAutorizador)
        Me.Controls.Add(Me.lblcdAutorizador)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblnmCompleto)
        Me.Controls.Add(Me.Label13)
        CType(Me.ocxContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ocxContainer1.ResumeLayout(False)
        CType(Me.imgAssistente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Shape1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDetalhes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line1_001, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line2_001, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line1_000, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Line4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cmdCancela As PrilaLio.SUCommandButton
    Public WithEvents ocxContainer1 As PrilaLio.SUPictureBox
    Public WithEvents imgAssistente As PrilaLio.SUImage
    Public WithEvents lbldsEtapa As PrilaLio.SULabel
    Public WithEvents Shape1 As PrilaLio.SUShape
    Public WithEvents mskDetalhes As PrilaLio.BravoVex
    Public WithEvents lblSituacaoAutorizacao As PrilaLio.SULabel
    Public WithEvents Label4 As PrilaLio.SULabel
    Public WithEvents Label6 As PrilaLio.SULabel
    Public WithEvents Line1_001 As PrilaLio.SULine
    Public WithEvents Line2_001 As PrilaLio.SULine
    Public WithEvents Label9 As PrilaLio.SULabel
    Public WithEvents Label8 As PrilaLio.SULabel
    Public WithEvents Label7 As PrilaLio.SULabel
    Public WithEvents Label3 As PrilaLio.SULabel
    Public WithEvents Label2 As PrilaLio.SULabel
    Public WithEvents lblTitutoAcessos As PrilaLio.SULabel
    Public WithEvents lblnrAcessosAtual As PrilaLio.SULabel
    Public WithEvents lblnrAcessosOriginal As PrilaLio.SULabel
    Public WithEvents lblDtInicial As PrilaLio.SULabel
    Public WithEvents lblDtFinal As PrilaLio.SULabel
    Public WithEvents lblcdAutorizacao As PrilaLio.SULabel
    Public WithEvents lblnmAutorizador As PrilaLio.SULabel
    Public WithEvents lblcdAutorizador As PrilaLio.SULabel
    Public WithEvents Label5 As PrilaLio.SULabel
    Public WithEvents Line7 As PrilaLio.SULine
    Public WithEvents Line8 As PrilaLio.SULine
    Public WithEvents Line1_000 As PrilaLio.SULine
    Public WithEvents Line4 As PrilaLio.SULine
    Public WithEvents Label1 As PrilaLio.SULabel
    Public WithEvents lblnmCompleto As PrilaLio.SULabel
    Public WithEvents Label13 As PrilaLio.SULabel
End Class
