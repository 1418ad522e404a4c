Partial Class frmConsultaProcessos
    Inherits PrilaLio.SUForm

    'A instrução a seguir é exigida pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaProcessos))
		Dim SuButtonBarButton22 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
		Dim SuButtonBarButton23 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
		Dim SuButtonBarButton24 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
		Me.cmdR.Text = "&R"
		Me.cmdR.UseVisualStyleBackColor = False
		Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
		Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
		SuButtonBarButton22.AccessKey = "L"
		SuButtonBarButton22.CausesValidation = False
		SuButtonBarButton22.Default = True
		SuButtonBarButton22.Text = "Limpa"
		SuButtonBarButton23.AccessKey = "I"
		SuButtonBarButton23.CausesValidation = False
		SuButtonBarButton23.Default = True
		SuButtonBarButton23.Text = "Imprime"
		SuButtonBarButton24.AccessKey = "F"
		SuButtonBarButton24.CausesValidation = False
		SuButtonBarButton24.Picture = CType(resources.GetObject("SuButtonBarButton3.Picture"), System.Drawing.Image)
		SuButtonBarButton24.Text = "Favoritos"
		Me.sbbButtonBar.Buttons.Add(SuButtonBarButton22)
		Me.sbbButtonBar.Buttons.Add(SuButtonBarButton23)
		Me.sbbButtonBar.Buttons.Add(SuButtonBarButton24)
		Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
		Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.sbbButtonBar.KeyPreview = True
		Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
		Me.sbbButtonBar.Name = "sbbButtonBar"
		Me.sbbButtonBar.Size = New System.Drawing.Size(756, 39)
		Me.sbbButtonBar.TabIndex = 33
		Me.cmdG.BackColor = System.Drawing.SystemColors.Control
		Me.cmdG.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdG.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdG.Location = New System.Drawing.Point(80, 195)
		Me.cmdG.Name = "cmdG"
		Me.cmdG.Size = New System.Drawing.Size(33, 33)
		Me.cmdG.TabIndex = 182
		Me.cmdG.Text = "&G"
		Me.cmdG.UseVisualStyleBackColor = False
		Me.cmdE.BackColor = System.Drawing.SystemColors.Control
		Me.cmdE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdE.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdE.Location = New System.Drawing.Point(80, 235)
		Me.cmdE.Name = "cmdE"
		Me.cmdE.Size = New System.Drawing.Size(33, 33)
		Me.cmdE.TabIndex = 183
		Me.cmdE.Text = "&E"
		Me.cmdE.UseVisualStyleBackColor = False
		Me.cmdV.BackColor = System.Drawing.SystemColors.Control
		Me.cmdV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdV.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdV.Location = New System.Drawing.Point(80, 275)
		Me.cmdV.Name = "cmdV"
		Me.cmdV.Size = New System.Drawing.Size(33, 33)
		Me.cmdV.TabIndex = 184
		Me.cmdV.Text = "&V"
		Me.cmdV.UseVisualStyleBackColor = False
		Me.cmdM.BackColor = System.Drawing.SystemColors.Control
		Me.cmdM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdM.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdM.Location = New System.Drawing.Point(78, 318)
		Me.cmdM.Name = "cmdM"
		Me.cmdM.Size = New System.Drawing.Size(33, 33)
		Me.cmdM.TabIndex = 194
		Me.cmdM.Text = "&M"
		Me.cmdM.UseVisualStyleBackColor = False
		Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
		Me.CancelButton = Me.sbbButtonBar
		Me.ClientSize = New System.Drawing.Size(756, 479)
		Me.Controls.Add(Me.picTabs)
		Me.Controls.Add(Me.sbbButtonBar)
		Me.Controls.Add(Me.cmdA)
		Me.Controls.Add(Me.cmdS)
		Me.Controls.Add(Me.cmdN)
		Me.Controls.Add(Me.cmdU)
		Me.Controls.Add(Me.cmdO)
		Me.Controls.Add(Me.cmdT)
		Me.Controls.Add(Me.cmdP)
		Me.Controls.Add(Me.cmdD)
		Me.Controls.Add(Me.cmdC)
		Me.Controls.Add(Me.cmdR)
		Me.Controls.Add(Me.cmdG)
		Me.Controls.Add(Me.cmdE)
		Me.Controls.Add(Me.cmdV)
		Me.Controls.Add(Me.cmdM)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(343, 200)
		Me.MaxButton = False
		Me.MDIChild = True
		Me.Name = "frmConsultaProcessos"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Consulta de Processos"
		CType(Me.imgEmailVara, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.imgEmail, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.imgSite, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.imglstPetEletronico, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.imgDocAnexado, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.imgJuntada, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picTabs, System.ComponentModel.ISupportInitialize).EndInit()
		Me.picTabs.ResumeLayout(False)
		Me.picTabs.PerformLayout()
		CType(Me.picArgumentos, System.ComponentModel.ISupportInitialize).EndInit()
		Me.picArgumentos.ResumeLayout(False)
		Me.picArgumentos.PerformLayout()
		CType(Me.mskNrCadastro, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskcdTipoCadastro, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Frame1.ResumeLayout(False)
		Me.optPesquisaPalavra.ResumeLayout(False)
		Me.optPesquisaPalavra.PerformLayout()
		CType(Me.mskPesquisaOBS, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.msknrPasta, System.ComponentModel.ISupportInitialize).EndInit()
		Me.fraData.ResumeLayout(False)
		CType(Me.panDatas, System.ComponentModel.ISupportInitialize).EndInit()
		Me.panDatas.ResumeLayout(False)
		CType(Me.mskDtInicial, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskDtFinal, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskcdAssunto, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskCdTipoAcao, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskCdArea, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskcdVara, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskcdProcessoFinal, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskcdProcessoInicial, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskNrDistribuicao, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.msknrEnvio, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskCdPessoa, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picConsulta, System.ComponentModel.ISupportInitialize).EndInit()
		Me.picConsulta.ResumeLayout(False)
		CType(Me.picProcessos, System.ComponentModel.ISupportInitialize).EndInit()
		Me.picProcessos.ResumeLayout(False)
		Me.fraProcesso.ResumeLayout(False)
		CType(Me.picDocAnexado, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picJuntadaProcessos, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.panDetalhamentoJuntada, System.ComponentModel.ISupportInitialize).EndInit()
		Me.panDetalhamentoJuntada.ResumeLayout(False)
		CType(Me.trgProcessosJuntados, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picTabsInterna, System.ComponentModel.ISupportInitialize).EndInit()
		Me.picTabsInterna.ResumeLayout(False)
		CType(Me.picCertidoes, System.ComponentModel.ISupportInitialize).EndInit()
		Me.picCertidoes.ResumeLayout(False)
		CType(Me.trgCertidao, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picAndamentos, System.ComponentModel.ISupportInitialize).EndInit()
		Me.picAndamentos.ResumeLayout(False)
		CType(Me.picTabsInternaAndamentos, System.ComponentModel.ISupportInitialize).EndInit()
		Me.picTabsInternaAndamentos.ResumeLayout(False)
		CType(Me.picAndamentosDescFase, System.ComponentModel.ISupportInitialize).EndInit()
		Me.picAndamentosDescFase.ResumeLayout(False)
		CType(Me.mskDescFase, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picAndamentosObsFase, System.ComponentModel.ISupportInitialize).EndInit()
		Me.picAndamentosObsFase.ResumeLayout(False)
		CType(Me.mskObsFase, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picAndamentosDadosGerais, System.ComponentModel.ISupportInitialize).EndInit()
		Me.picAndamentosDadosGerais.ResumeLayout(False)
		CType(Me.picDadosGerais, System.ComponentModel.ISupportInitialize).EndInit()
		Me.picDadosGerais.ResumeLayout(False)
		CType(Me.frmSAJ, System.ComponentModel.ISupportInitialize).EndInit()
		Me.frmSAJ.ResumeLayout(False)
		Me.frmSAJ.PerformLayout()
		CType(Me.imgIntimacao, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.imgPetIntermediaria, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.imgPetInicial, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picEmailVara, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picEmailHabilitado, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picSiteHabilitado, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picObservacoes, System.ComponentModel.ISupportInitialize).EndInit()
		Me.picObservacoes.ResumeLayout(False)
		CType(Me.mskdsObservacao, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picCustas, System.ComponentModel.ISupportInitialize).EndInit()
		Me.picCustas.ResumeLayout(False)
		CType(Me.trgCustasProcesso, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picCompromissos, System.ComponentModel.ISupportInitialize).EndInit()
		Me.picCompromissos.ResumeLayout(False)
		CType(Me.trgAgenda, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picPessoas, System.ComponentModel.ISupportInitialize).EndInit()
		Me.picPessoas.ResumeLayout(False)
		CType(Me.trgPessoaClientes, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.trgPessoaOutras, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picTotais, System.ComponentModel.ISupportInitialize).EndInit()
		Me.picTotais.ResumeLayout(False)
		CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub


End Class
