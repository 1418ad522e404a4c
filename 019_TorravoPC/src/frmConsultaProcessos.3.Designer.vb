Partial Class frmConsultaProcessos
    Inherits PrilaLio.SUForm

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        picDadosGerais.Controls.Add(Me.Label32)
        picDadosGerais.Controls.Add(Me.Label33)
        picDadosGerais.Controls.Add(Me.Label34)
        picDadosGerais.Controls.Add(Me.Label35)
        picDadosGerais.Controls.Add(Me.Label36)
        picDadosGerais.Controls.Add(Me.Label37)
        picDadosGerais.Controls.Add(Me.Label38)
        picDadosGerais.Controls.Add(Me.Label39)
        picDadosGerais.Controls.Add(Me.Label40)
        picDadosGerais.Controls.Add(Me.lblFase)
        picDadosGerais.Controls.Add(Me.Label41)
        picDadosGerais.Controls.Add(Me.lblValorCustas)
        picDadosGerais.Controls.Add(Me.lblSituacao)
        picDadosGerais.Controls.Add(Me.lblProcedimento)
        picDadosGerais.Controls.Add(Me.lblNatureza)
        picDadosGerais.Controls.Add(Me.lblDsAssunto)
        picDadosGerais.Controls.Add(Me.lblDsArea)
        picDadosGerais.Controls.Add(Me.lblDsTipoAcao)
        picDadosGerais.Controls.Add(Me.lblDsOrgao)
        picDadosGerais.Controls.Add(Me.lblDsVara)
        picDadosGerais.Controls.Add(Me.lblDtInclusao)
        picDadosGerais.Controls.Add(Me.lblDtDistribuicao)
        picDadosGerais.Controls.Add(Me.lblFolhas)
        picDadosGerais.Controls.Add(Me.lblPasta)
        picDadosGerais.Controls.Add(Me.lblVolumes)
        picDadosGerais.Controls.Add(Me.lblValorSucumbRecebido)
        picDadosGerais.Controls.Add(Me.lblValorSucumbCalc)
        picDadosGerais.Controls.Add(Me.lblValorCausa)
        picDadosGerais.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        picDadosGerais.ForeColor = System.Drawing.SystemColors.Control
        picDadosGerais.Location = New System.Drawing.Point(12, -52)
        picDadosGerais.Name = "picDadosGerais"
        picDadosGerais.Size = New System.Drawing.Size(689, 267)
        picDadosGerais.TabIndex = 67
        '
        'frmSAJ
        '
        frmSAJ.BackColor = System.Drawing.SystemColors.Control
        frmSAJ.BorderStyle = VBLibrary.VB6BorderStyleConstants.VbBSNone
        frmSAJ.Controls.Add(Me.imgIntimacao)
        frmSAJ.Controls.Add(Me.imgPetIntermediaria)
        frmSAJ.Controls.Add(Me.imgPetInicial)
        frmSAJ.Controls.Add(Me.Label6_003)
        frmSAJ.Controls.Add(Me.Label6_002)
        frmSAJ.Controls.Add(Me.Label6_001)
        frmSAJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        frmSAJ.ForeColor = System.Drawing.SystemColors.Control
        frmSAJ.Location = New System.Drawing.Point(467, 90)
        frmSAJ.Name = "frmSAJ"
        frmSAJ.Size = New System.Drawing.Size(130, 53)
        frmSAJ.TabIndex = 218
        '
        'imgIntimacao
        '
        imgIntimacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        imgIntimacao.Location = New System.Drawing.Point(106, 36)
        imgIntimacao.Name = "imgIntimacao"
        imgIntimacao.Size = New System.Drawing.Size(16, 14)
        imgIntimacao.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        imgIntimacao.TabIndex = 0
        imgIntimacao.TabStop = False
        '
        'imgPetIntermediaria
        '
        imgPetIntermediaria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        imgPetIntermediaria.Location = New System.Drawing.Point(106, 17)
        imgPetIntermediaria.Name = "imgPetIntermediaria"
        imgPetIntermediaria.Size = New System.Drawing.Size(16, 15)
        imgPetIntermediaria.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        imgPetIntermediaria.TabIndex = 1
        imgPetIntermediaria.TabStop = False
        '
        'imgPetInicial
        '
        imgPetInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        imgPetInicial.Location = New System.Drawing.Point(106, 0)
        imgPetInicial.Name = "imgPetInicial"
        imgPetInicial.Size = New System.Drawing.Size(16, 15)
        imgPetInicial.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        imgPetInicial.TabIndex = 2
        imgPetInicial.TabStop = False
        '
        'Label6_003
        '
        Label6_003.BackColor = System.Drawing.SystemColors.Control
        Label6_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label6_003.ForeColor = System.Drawing.SystemColors.ControlText
        Label6_003.Location = New System.Drawing.Point(44, 36)
        Label6_003.Name = "Label6_003"
        Label6_003.Size = New System.Drawing.Size(61, 14)
        Label6_003.TabIndex = 221
        Label6_003.Text = "Intimação:"
        Label6_003.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6_002
        '
        Label6_002.BackColor = System.Drawing.SystemColors.Control
        Label6_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label6_002.ForeColor = System.Drawing.SystemColors.ControlText
        Label6_002.Location = New System.Drawing.Point(11, 4)
        Label6_002.Name = "Label6_002"
        Label6_002.Size = New System.Drawing.Size(94, 13)
        Label6_002.TabIndex = 220
        Label6_002.Text = "Petição Inicial:"
        Label6_002.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6_001
        '
        Label6_001.BackColor = System.Drawing.SystemColors.Control
        Label6_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label6_001.ForeColor = System.Drawing.SystemColors.ControlText
        Label6_001.Location = New System.Drawing.Point(-8, 18)
        Label6_001.Name = "Label6_001"
        Label6_001.Size = New System.Drawing.Size(114, 13)
        Label6_001.TabIndex = 219
        Label6_001.Text = "Petição Intermediária:"
        Label6_001.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'picEmailVara
        '
        picEmailVara.BackColor = System.Drawing.SystemColors.Control
        picEmailVara.BorderStyle = VBLibrary.VB6BorderStyleConstants.VbBSNone
        picEmailVara.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        picEmailVara.ForeColor = System.Drawing.SystemColors.Control
        picEmailVara.Location = New System.Drawing.Point(78, 114)
        picEmailVara.Name = "picEmailVara"
        picEmailVara.Size = New System.Drawing.Size(22, 16)
        picEmailVara.TabIndex = 141
        Me.ToolTip1.SetToolTip(Me.picEmailVara, "Prepara E-mail")
        '
        'picEmailHabilitado
        '
        picEmailHabilitado.BackColor = System.Drawing.SystemColors.Control
        picEmailHabilitado.BorderStyle = VBLibrary.VB6BorderStyleConstants.VbBSNone
        picEmailHabilitado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        picEmailHabilitado.ForeColor = System.Drawing.SystemColors.Control
        picEmailHabilitado.Location = New System.Drawing.Point(78, 93)
        picEmailHabilitado.Name = "picEmailHabilitado"
        picEmailHabilitado.Size = New System.Drawing.Size(22, 16)
        picEmailHabilitado.TabIndex = 136
        Me.ToolTip1.SetToolTip(Me.picEmailHabilitado, "Prepara E-mail")
        '
        'picSiteHabilitado
        '
        picSiteHabilitado.BackColor = System.Drawing.SystemColors.Control
        picSiteHabilitado.BorderStyle = VBLibrary.VB6BorderStyleConstants.VbBSNone
        picSiteHabilitado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        picSiteHabilitado.ForeColor = System.Drawing.SystemColors.Control
        picSiteHabilitado.Location = New System.Drawing.Point(105, 93)
        picSiteHabilitado.Name = "picSiteHabilitado"
        picSiteHabilitado.Size = New System.Drawing.Size(30, 17)
        picSiteHabilitado.TabIndex = 135
        Me.ToolTip1.SetToolTip(Me.picSiteHabilitado, "Consulta Página")
        '
        'lblProbabilidadePerda
        '
        lblProbabilidadePerda.BackColor = System.Drawing.Color.White
        lblProbabilidadePerda.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblProbabilidadePerda.ForeColor = System.Drawing.SystemColors.ControlText
        lblProbabilidadePerda.Location = New System.Drawing.Point(576, 228)
        lblProbabilidadePerda.Name = "lblProbabilidadePerda"
        lblProbabilidadePerda.Size = New System.Drawing.Size(93, 13)
        lblProbabilidadePerda.TabIndex = 229
        '
        'Label71
        '
        Label71.BackColor = System.Drawing.SystemColors.Control
        Label71.BackStyle = VBLibrary.VB6BackStyleConstants.VbTransparent
        Label71.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label71.ForeColor = System.Drawing.SystemColors.ControlText
        Label71.Location = New System.Drawing.Point(424, 228)
        Label71.Name = "Label71"
        Label71.Size = New System.Drawing.Size(147, 13)
        Label71.TabIndex = 228
        Label71.Text = "Probabilidade de Perda:"
        Label71.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblValorEstimado
        '
        lblValorEstimado.BackColor = System.Drawing.SystemColors.Window
        lblValorEstimado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblValorEstimado.ForeColor = System.Drawing.SystemColors.ControlText
        lblValorEstimado.Location = New System.Drawing.Point(576, 244)
        lblValorEstimado.Name = "lblValorEstimado"
        lblValorEstimado.Size = New System.Drawing.Size(93, 13)
        lblValorEstimado.TabIndex = 225
        lblValorEstimado.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label70
        '
        Label70.BackColor = System.Drawing.SystemColors.Control
        Label70.BackStyle = VBLibrary.VB6BackStyleConstants.VbTransparent
        Label70.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label70.ForeColor = System.Drawing.SystemColors.ControlText
        Label70.Location = New System.Drawing.Point(416, 244)
        Label70.Name = "Label70"
        Label70.Size = New System.Drawing.Size(155, 13)
        Label70.TabIndex = 224
        Label70.Text = "Valor Estimado:"
        Label70.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblValorPedidoCausa
        '
        lblValorPedidoCausa.BackColor = System.Drawing.SystemColors.Window
        lblValorPedidoCausa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblValorPedidoCausa.ForeColor = System.Drawing.SystemColors.ControlText
        lblValorPedidoCausa.Location = New System.Drawing.Point(576, 162)
        lblValorPedidoCausa.Name = "lblValorPedidoCausa"
        lblValorPedidoCausa.Size = New System.Drawing.Size(93, 13)
        lblValorPedidoCausa.TabIndex = 223
        lblValorPedidoCausa.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label68
        '
        Label68.BackColor = System.Drawing.SystemColors.Control
        Label68.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label68.ForeColor = System.Drawing.SystemColors.ControlText
        Label68.Location = New System.Drawing.Point(468, 160)
        Label68.Name = "Label68"
        Label68.Size = New System.Drawing.Size(105, 13)
        Label68.TabIndex = 222
        Label68.Text = "Valor Pedido Causa:"
        Label68.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblJulgamento
        '
        lblJulgamento.BackColor = System.Drawing.Color.White
        lblJulgamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblJulgamento.ForeColor = System.Drawing.SystemColors.ControlText
        lblJulgamento.Location = New System.Drawing.Point(78, 194)
        lblJulgamento.Name = "lblJulgamento"
        lblJulgamento.Size = New System.Drawing.Size(283, 13)
        lblJulgamento.TabIndex = 191
        '
        'Label57
        '
        Label57.BackColor = System.Drawing.SystemColors.Control
        Label57.BackStyle = VBLibrary.VB6BackStyleConstants.VbTransparent
        Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label57.ForeColor = System.Drawing.SystemColors.ControlText
        Label57.Location = New System.Drawing.Point(6, 194)
        Label57.Name = "Label57"
        Label57.Size = New System.Drawing.Size(67, 17)
        Label57.TabIndex = 190
        Label57.Text = "Julgamento:"
        Label57.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblNivelInstancia
        '
        lblNivelInstancia.BackColor = System.Drawing.Color.White
        lblNivelInstancia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblNivelInstancia.ForeColor = System.Drawing.SystemColors.ControlText
        lblNivelInstancia.Location = New System.Drawing.Point(78, 139)
        lblNivelInstancia.Name = "lblNivelInstancia"
        lblNivelInstancia.Size = New System.Drawing.Size(281, 13)
        lblNivelInstancia.TabIndex = 145
        '
        'Label63
        '
        Label63.BackColor = System.Drawing.SystemColors.Control
        Label63.BackStyle = VBLibrary.VB6BackStyleConstants.VbTransparent
        Label63.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label63.ForeColor = System.Drawing.SystemColors.ControlText
        Label63.Location = New System.Drawing.Point(6, 138)
        Label63.Name = "Label63"
        Label63.Size = New System.Drawing.Size(67, 13)
        Label63.TabIndex = 144
        Label63.Text = "Nível:"
        Label63.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label19
        '
        Label19.BackColor = System.Drawing.SystemColors.Control
        Label19.BackStyle = VBLibrary.VB6BackStyleConstants.VbTransparent
        Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Label19.Location = New System.Drawing.Point(6, 42)
        Label19.Name = "Label19"
        Label19.Size = New System.Drawing.Size(67, 17)
        Label19.TabIndex = 103
        Label19.Text = "Assunto:"
        Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label25
        '
        Label25.BackColor = System.Drawing.SystemColors.Control
        Label25.BackStyle = VBLibrary.VB6BackStyleConstants.VbTransparent
        Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Label25.Location = New System.Drawing.Point(-5, 24)
        Label25.Name = "Label25"
        Label25.Size = New System.Drawing.Size(78, 17)
        Label25.TabIndex = 102
        Label25.Text = "Tipo de Ação:"
        Label25.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label26_000
        '
        Label26_000.BackColor = System.Drawing.SystemColors.Control
        Label26_000.BackStyle = VBLibrary.VB6BackStyleConstants.VbTransparent
        Label26_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label26_000.ForeColor = System.Drawing.SystemColors.ControlText
        Label26_000.Location = New System.Drawing.Point(6, 6)
        Label26_000.Name = "Label26_000"
        Label26_000.Size = New System.Drawing.Size(67, 17)
        Label26_000.TabIndex = 101
        Label26_000.Text = "Área:"
        Label26_000.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label27
        '
        Label27.BackColor = System.Drawing.SystemColors.Control
        Label27.BackStyle = VBLibrary.VB6BackStyleConstants.VbTransparent
        Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Label27.Location = New System.Drawing.Point(6, 114)
        Label27.Name = "Label27"
        Label27.Size = New System.Drawing.Size(67, 17)
        Label27.TabIndex = 100
        Label27.Text = "Vara:"
        Label27.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label28
        '
        Label28.BackColor = System.Drawing.SystemColors.Control
        Label28.BackStyle = VBLibrary.VB6BackStyleConstants.VbTransparent
        Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Label28.Location = New System.Drawing.Point(6, 93)
        Label28.Name = "Label28"
        Label28.Size = New System.Drawing.Size(67, 17)
        Label28.TabIndex = 99
        Label28.Text = "Órgão:"
        Label28.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label29
        '
        Label29.BackColor = System.Drawing.SystemColors.Control
        Label29.BackStyle = VBLibrary.VB6BackStyleConstants.VbTransparent
        Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Label29.Location = New System.Drawing.Point(6, 158)
        Label29.Name = "Label29"
        Label29.Size = New System.Drawing.Size(67, 17)
        Label29.TabIndex = 98
        Label29.Text = "Natureza:"
        Label29.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label30
        '
        Label30.BackColor = System.Drawing.SystemColors.Control
        Label30.BackStyle = VBLibrary.VB6BackStyleConstants.VbTransparent
        Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label30.ForeColor = System.Drawing.SystemColors.ControlText
        Label30.Location = New System.Drawing.Point(-2, 176)
        Label30.Name = "Label30"
        Label30.Size = New System.Drawing.Size(75, 17)
        Label30.TabIndex = 97
        Label30.Text = "Procedimento:"
        Label30.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label31
        '
        Label31.BackColor = System.Drawing.SystemColors.Control
        Label31.BackStyle = VBLibrary.VB6BackStyleConstants.VbTransparent
        Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Label31.Location = New System.Drawing.Point(6, 212)
        Label31.Name = "Label31"
        Label31.Size = New System.Drawing.Size(67, 17)
        Label31.TabIndex = 96
        Label31.Text = "Situação:"
        Label31.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label32
        '
        Label32.BackColor = System.Drawing.SystemColors.Control
        Label32.BackStyle = VBLibrary.VB6BackStyleConstants.VbTransparent
        Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label32.ForeColor = System.Drawing.SystemColors.ControlText
        Label32.Location = New System.Drawing.Point(464, 6)
        Label32.Name = "Label32"
        Label32.Size = New System.Drawing.Size(107, 17)
        Label32.TabIndex = 95
        Label32.Text = "Data do Protocolo:"
        Label32.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label33
        '
        Label33.BackColor = System.Drawing.SystemColors.Control
        Label33.BackStyle = VBLibrary.VB6BackStyleConstants.VbTransparent
        Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label33.ForeColor = System.Drawing.SystemColors.ControlText
        Label33.Location = New System.Drawing.Point(464, 23)
        Label33.Name = "Label33"
        Label33.Size = New System.Drawing.Size(107, 17)
        Label33.TabIndex = 94
        Label33.Text = "Data da Distribuição:"
        Label33.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label34
        '
        Label34.BackColor = System.Drawing.SystemColors.Control
        Label34.BackStyle = VBLibrary.VB6BackStyleConstants.VbTransparent
        Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label34.ForeColor = System.Drawing.SystemColors.ControlText
        Label34.Location = New System.Drawing.Point(504, 73)
        Label34.Name = "Label34"
        Label34.Size = New System.Drawing.Size(67, 17)
        Label34.TabIndex = 93
        Label34.Text = "Pasta:"
        Label34.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label35
        '
        Label35.BackColor = System.Drawing.SystemColors.Control
        Label35.BackStyle = VBLibrary.VB6BackStyleConstants.VbTransparent
        Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label35.ForeColor = System.Drawing.SystemColors.ControlText
        Label35.Location = New System.Drawing.Point(504, 56)
        Label35.Name = "Label35"
        Label35.Size = New System.Drawing.Size(67, 17)
        Label35.TabIndex = 92
        Label35.Text = "Volumes:"
        Label35.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label36
        '
        Label36.BackColor = System.Drawing.SystemColors.Control
        Label36.BackStyle = VBLibrary.VB6BackStyleConstants.VbTransparent
        Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label36.ForeColor = System.Drawing.SystemColors.ControlText
        Label36.Location = New System.Drawing.Point(504, 39)
        Label36.Name = "Label36"
        Label36.Size = New System.Drawing.Size(67, 17)
        Label36.TabIndex = 91
        Label36.Text = "Folhas:"
        Label36.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label37
        '
        Label37.BackColor = System.Drawing.SystemColors.Control
        Label37.BackStyle = VBLibrary.VB6BackStyleConstants.VbTransparent
        Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label37.ForeColor = System.Drawing.SystemColors.ControlText
        Label37.Location = New System.Drawing.Point(384, 144)
        Label37.Name = "Label37"
        Label37.Size = New System.Drawing.Size(187, 17)
        Label37.TabIndex = 90
        Label37.Text = "Valor da Causa:"
        Label37.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label38
        '
        Label38.BackColor = System.Drawing.SystemColors.Control
        Label38.BackStyle = VBLibrary.VB6BackStyleConstants.VbTransparent
        Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label38.ForeColor = System.Drawing.SystemColors.ControlText
        Label38.Location = New System.Drawing.Point(384, 194)
        Label38.Name = "Label38"
        Label38.Size = New System.Drawing.Size(187, 17)
        Label38.TabIndex = 89
        Label38.Text = "Valor da Sucumbência Recebido:"
        Label38.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label39
        '
        Label39.BackColor = System.Drawing.SystemColors.Control
        Label39.BackStyle = VBLibrary.VB6BackStyleConstants.VbTransparent
        Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label39.ForeColor = System.Drawing.SystemColors.ControlText
        Label39.Location = New System.Drawing.Point(384, 178)
        Label39.Name = "Label39"
        Label39.Size = New System.Drawing.Size(187, 17)
        Label39.TabIndex = 88
        Label39.Text = "Valor da Sucumbência Calculado:"
        Label39.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label40
        '
        Label40.BackColor = System.Drawing.SystemColors.Control
        Label40.BackStyle = VBLibrary.VB6BackStyleConstants.VbTransparent
        Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label40.ForeColor = System.Drawing.SystemColors.ControlText
        Label40.Location = New System.Drawing.Point(6, 243)
        Label40.Name = "Label40"
        Label40.Size = New System.Drawing.Size(67, 13)
        Label40.TabIndex = 87
        Label40.Text = "Fase:"
        Label40.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFase
        '
        lblFase.BackColor = System.Drawing.Color.White
        lblFase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblFase.ForeColor = System.Drawing.SystemColors.ControlText
        lblFase.Location = New System.Drawing.Point(78, 244)
        lblFase.Name = "lblFase"
        lblFase.Size = New System.Drawing.Size(313, 13)
        lblFase.TabIndex = 86
        '
        'Label41
        '
        Label41.BackColor = System.Drawing.SystemColors.Control
        Label41.BackStyle = VBLibrary.VB6BackStyleConstants.VbTransparent
        Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label41.ForeColor = System.Drawing.SystemColors.ControlText
        Label41.Location = New System.Drawing.Point(416, 211)
        Label41.Name = "Label41"
        Label41.Size = New System.Drawing.Size(155, 17)
        Label41.TabIndex = 85
        Label41.Text = "Valor das Custas:"
        Label41.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblValorCustas
        '
        lblValorCustas.BackColor = System.Drawing.SystemColors.Window
        lblValorCustas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblValorCustas.ForeColor = System.Drawing.SystemColors.ControlText
        lblValorCustas.Location = New System.Drawing.Point(576, 212)
        lblValorCustas.Name = "lblValorCustas"
        lblValorCustas.Size = New System.Drawing.Size(93, 13)
        lblValorCustas.TabIndex = 84
        lblValorCustas.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblSituacao
        '
        lblSituacao.BackColor = System.Drawing.Color.White
        lblSituacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblSituacao.ForeColor = System.Drawing.SystemColors.ControlText
        lblSituacao.Location = New System.Drawing.Point(78, 212)
        lblSituacao.Name = "lblSituacao"
        lblSituacao.Size = New System.Drawing.Size(121, 13)
        lblSituacao.TabIndex = 83
        '
        'lblProcedimento
        '
        lblProcedimento.BackColor = System.Drawing.Color.White
        lblProcedimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblProcedimento.ForeColor = System.Drawing.SystemColors.ControlText
        lblProcedimento.Location = New System.Drawing.Point(78, 176)
        lblProcedimento.Name = "lblProcedimento"
        lblProcedimento.Size = New System.Drawing.Size(121, 13)
        lblProcedimento.TabIndex = 82
        '
        'lblNatureza
        '
        lblNatureza.BackColor = System.Drawing.Color.White
        lblNatureza.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblNatureza.ForeColor = System.Drawing.SystemColors.ControlText
        lblNatureza.Location = New System.Drawing.Point(78, 158)
        lblNatureza.Name = "lblNatureza"
        lblNatureza.Size = New System.Drawing.Size(121, 13)
        lblNatureza.TabIndex = 81
        '
        'lblDsAssunto
        '
        lblDsAssunto.BackColor = System.Drawing.SystemColors.Window
        lblDsAssunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblDsAssunto.ForeColor = System.Drawing.SystemColors.ControlText
        lblDsAssunto.Location = New System.Drawing.Point(78, 42)
        lblDsAssunto.Name = "lblDsAssunto"
        lblDsAssunto.Size = New System.Drawing.Size(345, 41)
        lblDsAssunto.TabIndex = 80
        '
        'lblDsArea
        '
        lblDsArea.BackColor = System.Drawing.Color.White
        lblDsArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblDsArea.ForeColor = System.Drawing.SystemColors.ControlText
        lblDsArea.Location = New System.Drawing.Point(78, 6)
        lblDsArea.Name = "lblDsArea"
        lblDsArea.Size = New System.Drawing.Size(345, 13)
        lblDsArea.TabIndex = 79
        '
        'lblDsTipoAcao
        '
        lblDsTipoAcao.BackColor = System.Drawing.Color.White
        lblDsTipoAcao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblDsTipoAcao.ForeColor = System.Drawing.SystemColors.ControlText
        lblDsTipoAcao.Location = New System.Drawing.Point(78, 24)
        lblDsTipoAcao.Name = "lblDsTipoAcao"
        lblDsTipoAcao.Size = New System.Drawing.Size(345, 13)
        lblDsTipoAcao.TabIndex = 78
        '
        'lblDsOrgao
        '
        lblDsOrgao.BackColor = System.Drawing.Color.White
        lblDsOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblDsOrgao.ForeColor = System.Drawing.SystemColors.ControlText
        lblDsOrgao.Location = New System.Drawing.Point(142, 93)
        lblDsOrgao.Name = "lblDsOrgao"
        lblDsOrgao.Size = New System.Drawing.Size(327, 13)
        lblDsOrgao.TabIndex = 77
        '
        'lblDsVara
        '
        lblDsVara.BackColor = System.Drawing.Color.White
        lblDsVara.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblDsVara.ForeColor = System.Drawing.SystemColors.ControlText
        lblDsVara.Location = New System.Drawing.Point(142, 115)
        lblDsVara.Name = "lblDsVara"
        lblDsVara.Size = New System.Drawing.Size(327, 13)
        lblDsVara.TabIndex = 76
        '
        'lblDtInclusao
        '
        lblDtInclusao.BackColor = System.Drawing.Color.White
        lblDtInclusao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblDtInclusao.ForeColor = System.Drawing.SystemColors.ControlText
        lblDtInclusao.Location = New System.Drawing.Point(576, 6)
        lblDtInclusao.Name = "lblDtInclusao"
        lblDtInclusao.Size = New System.Drawing.Size(73, 13)
        lblDtInclusao.TabIndex = 75
        '
        'lblDtDistribuicao
        '
        lblDtDistribuicao.BackColor = System.Drawing.Color.White
        lblDtDistribuicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblDtDistribuicao.ForeColor = System.Drawing.SystemColors.ControlText
        lblDtDistribuicao.Location = New System.Drawing.Point(576, 23)
        lblDtDistribuicao.Name = "lblDtDistribuicao"
        lblDtDistribuicao.Size = New System.Drawing.Size(73, 13)
        lblDtDistribuicao.TabIndex = 74
        '
        'lblFolhas
        '
        lblFolhas.BackColor = System.Drawing.Color.White
        lblFolhas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblFolhas.ForeColor = System.Drawing.SystemColors.ControlText
        lblFolhas.Location = New System.Drawing.Point(576, 39)
        lblFolhas.Name = "lblFolhas"
        lblFolhas.Size = New System.Drawing.Size(57, 13)
        lblFolhas.TabIndex = 73
        '
        'lblPasta
        '
        lblPasta.BackColor = System.Drawing.Color.White
        lblPasta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblPasta.ForeColor = System.Drawing.SystemColors.ControlText
        lblPasta.Location = New System.Drawing.Point(576, 73)
        lblPasta.Name = "lblPasta"
        lblPasta.Size = New System.Drawing.Size(113, 13)
        lblPasta.TabIndex = 72
        '
        'lblVolumes
        '
        lblVolumes.BackColor = System.Drawing.Color.White
        lblVolumes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblVolumes.ForeColor = System.Drawing.SystemColors.ControlText
        lblVolumes.Location = New System.Drawing.Point(576, 56)
        lblVolumes.Name = "lblVolumes"
        lblVolumes.Size = New System.Drawing.Size(33, 13)
        lblVolumes.TabIndex = 71
        '
        'lblValorSucumbRecebido
        '
        lblValorSucumbRecebido.BackColor = System.Drawing.SystemColors.Window
        lblValorSucumbRecebido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblValorSucumbRecebido.ForeColor = System.Drawing.SystemColors.ControlText
        lblValorSucumbRecebido.Location = New System.Drawing.Point(576, 195)
        lblValorSucumbRecebido.Name = "lblValorSucumbRecebido"
        lblValorSucumbRecebido.Size = New System.Drawing.Size(93, 13)
        lblValorSucumbRecebido.TabIndex = 70
        lblValorSucumbRecebido.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblValorSucumbCalc
        '
        lblValorSucumbCalc.BackColor = System.Drawing.SystemColors.Window
        lblValorSucumbCalc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblValorSucumbCalc.ForeColor = System.Drawing.SystemColors.ControlText
        lblValorSucumbCalc.Location = New System.Drawing.Point(576, 178)
        lblValorSucumbCalc.Name = "lblValorSucumbCalc"
        lblValorSucumbCalc.Size = New System.Drawing.Size(93, 13)
        lblValorSucumbCalc.TabIndex = 69
        lblValorSucumbCalc.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblValorCausa
        '
        lblValorCausa.BackColor = System.Drawing.SystemColors.Window
        lblValorCausa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblValorCausa.ForeColor = System.Drawing.SystemColors.ControlText
        lblValorCausa.Location = New System.Drawing.Point(576, 145)
        lblValorCausa.Name = "lblValorCausa"
        lblValorCausa.Size = New System.Drawing.Size(93, 13)
        lblValorCausa.TabIndex = 68
        lblValorCausa.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'picObservacoes
        '
        picObservacoes.AutoRedraw = True
        picObservacoes.BackColor = System.Drawing.SystemColors.Control
        picObservacoes.BorderStyle = VBLibrary.VB6BorderStyleConstants.VbFixedSingle
        picObservacoes.Controls.Add(Me.mskdsObservacao)
        picObservacoes.Controls.Add(Me.Label42)
        picObservacoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        picObservacoes.ForeColor = System.Drawing.SystemColors.Control
        picObservacoes.Location = New System.Drawing.Point(60, 41)
        picObservacoes.Name = "picObservacoes"
        picObservacoes.Size = New System.Drawing.Size(673, 240)
        picObservacoes.TabIndex = 64
        '
        'mskdsObservacao
        '
        mskdsObservacao.BackColor = System.Drawing.SystemColors.Control
        mskdsObservacao.ConsiderNullAsZero = False
        mskdsObservacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        mskdsObservacao.KeyPreview = True
        mskdsObservacao.Location = New System.Drawing.Point(26, 34)
        mskdsObservacao.Locked6 = True
        mskdsObservacao.MaxLength = 4000
        mskdsObservacao.MultiLine = True
        mskdsObservacao.Name = "mskdsObservacao"
        mskdsObservacao.Size = New System.Drawing.Size(640, 177)
        mskdsObservacao.TabIndex = 65
        '
        'Label42
        '
        Label42.BackColor = System.Drawing.SystemColors.Control
        Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label42.ForeColor = System.Drawing.SystemColors.ControlText
        Label42.Location = New System.Drawing.Point(26, 16)
        Label42.Name = "Label42"
        Label42.Size = New System.Drawing.Size(143, 17)
        Label42.TabIndex = 66
        Label42.Text = "Observações do Processo:"
        '
        'picCustas
        '
        picCustas.AutoRedraw = True
        picCustas.BackColor = System.Drawing.SystemColors.Control
        picCustas.BorderStyle = VBLibrary.VB6BorderStyleConstants.VbFixedSingle
        picCustas.Controls.Add(Me.trgCustasProcesso)
        picCustas.Controls.Add(Me.lblTotalCustas)
        picCustas.Controls.Add(Me.Label43)
        picCustas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        picCustas.ForeColor = System.Drawing.SystemColors.Control
        picCustas.Location = New System.Drawing.Point(42, 21)
        picCustas.Name = "picCustas"
        picCustas.Size = New System.Drawing.Size(673, 240)
        picCustas.TabIndex = 105
        '
        'trgCustasProcesso
        '
        trgCustasProcesso.AutoRedraw = True
        trgCustasProcesso.FillStyle = VBLibrary.VBRUN.FillStyleConstants.VbFSSolid
        trgCustasProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        trgCustasProcesso.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        trgCustasProcesso.KeyPreview = True
    End Sub

End Class
