' Loads the single system-parameter record into the customization form, validates the lookup codes
' the user types or picks, and saves everything back. Limpa_Form reads the row with a snapshot,
' sets locAlterou to whether a row exists, fills the descriptions in area → action type → subject
' order, and lets subHabilitaGuias pick the court tab from the default municipality's state.
' sbbButtonBar_Grava uses locAlterou to choose between updating the row and inserting it first. It
' then writes the remaining form data and the visible tab's parameters in one transaction, and
' stores the AR settings after the commit. The field handlers share glbItemSelect with
' funConsultaTabela to pass search input in and the chosen code out.
Option Strict Off
Option Explicit On

Imports IXRORA.Controlador
Imports IXRORA.Dominio
Imports PC.Parametro
Imports TORRAVO.Negocio
Imports TORRAVO.Utilitarios
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL

Partial Friend Class frmCustomizacao
	Inherits PrilaLio.SUForm
	
	''' <summary>
	''' Resets every field and reloads it from storage, so it serves both for opening the form and
	''' for refreshing after a save. If the parameter table cannot be opened, the form is unloaded
	''' instead of being shown empty.
	''' </summary>
	Private Sub Limpa_Form()
		On Error GoTo zzzLimpaForm
		
		
		' The code fields are blanked first, so a missing row leaves them empty rather than
		' holding stale values.
		mskcdProxProcesso.Text = ""
		mskcdPessoa.Text = ""
		mskcdMunPadrao.Text = ""
		mskcdArea.Text = ""
		mskcdTipoacao.Text = ""
		mskcdAssunto.Text = ""
		mskcdProxEnvio.Text = ""
		
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
		
		' Grava reads this flag to decide between UPDATE and INSERT; it stays False unless a row
		' is read below.
		locAlterou = False

		glbSQL = "SELECT * from PARAMETROSISTEMA"
		
		' A result greater than zero is treated as failure here: the pointer is restored and the
		' form closes.
		If supCreateRecordset("PARAMETROSISTEMA", 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpParametroSistema) > 0 Then
			VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
			VBLibrary.VB6Methods.Unload6(Me)
			Exit Sub
		End If

        ' Only the first row is read; with an empty table the fields stay blank and locAlterou
        ' stays False.
        If Not snpParametroSistema.EOF Then
			
			locAlterou = True
			
			mskcdProxProcesso.Text = snpParametroSistema("cdProximoProcesso").Value
			mskcdProxEnvio.Text = snpParametroSistema("cdProximoEnvio").Value
			
			mskcdMunPadrao.Text = snpParametroSistema("cdMunicipioPadrao").Value

            ' The in* flags are stored as "S"/"N": only "S" checks the box, and any other value
            ' unchecks it.
            If snpParametroSistema("inDigitoCadastro").Value = "S" Then
                chkUtilizaDigitoCadastro.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked
            Else
                chkUtilizaDigitoCadastro.Value = VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked
            End If

            ' The id* flags are numeric: 0 unchecks the box and any other value checks it. Grava
            ' writes them back as 1 or 0.
            chkNrDistribuicao.Value = If(snpParametroSistema("idAlteraNrDistribuicao").Value = 0, VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked, VBLibrary.VBRUN.CheckBoxConstants.vbChecked)
            chkCamposProcesso.Value = If(snpParametroSistema("idAlteraCamposProcesso").Value = 0, VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked, VBLibrary.VBRUN.CheckBoxConstants.vbChecked)
            chkImprimeLogo.Value = If(snpParametroSistema("idImprimeLogo").Value = 0, VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked, VBLibrary.VBRUN.CheckBoxConstants.vbChecked)
			
            mskcdArea.Text = snpParametroSistema("cdAreaExecucaoFiscal").Value
            mskcdTipoacao.Text = snpParametroSistema("cdTipoAcaoExecucaoFiscal").Value
            mskcdAssunto.Text = snpParametroSistema("cdAssuntoExecucaoFiscal").Value
            mskcdPessoa.Text = snpParametroSistema("cdPessoaAutorPadrao").Value
			
            If snpParametroSistema("inAnexaDocAutomaticamente").Value = "S" Then
                chkAnexaDocAutomaticamente.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked
            Else
                chkAnexaDocAutomaticamente.Value = VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked
            End If

            chkCertImportadas.Value = If(snpParametroSistema("inRetornoAR").Value = "S", VBLibrary.VBRUN.CheckBoxConstants.vbChecked, VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked)

            chkinAtuRegTabAcessoria.Value = If(snpParametroSistema("inAtuRegTabAcessoria").Value = "S", VBLibrary.VBRUN.CheckBoxConstants.vbChecked, VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked)

            chkinContrGlobal.Value = If(snpParametroSistema("inExeContrGlobal").Value = "S", VBLibrary.VBRUN.CheckBoxConstants.vbChecked, VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked)

            chkinCPFCNPJ.Value = If(snpParametroSistema("inExeCPFCNPJ").Value = "S", VBLibrary.VBRUN.CheckBoxConstants.vbChecked, VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked)

            chkinNome.Value = If(snpParametroSistema("inExeNome").Value = "S", VBLibrary.VBRUN.CheckBoxConstants.vbChecked, VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked)

            chkinMantemExecutado.Value = If(snpParametroSistema("inMantemExecutado").Value = "S", VBLibrary.VBRUN.CheckBoxConstants.vbChecked, VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked)

            chkinAtuRegCadastro.Value = If(snpParametroSistema("inAtuRegCadastro").Value = "S", VBLibrary.VBRUN.CheckBoxConstants.vbChecked, VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked)

            ' The AR server address and the CDA version check come from the IntegracaoAR parameter
            ' group through its controller, not from this recordset.
            txtServidorIntegracaoAR.Text = ParametroSistemaControlador.Carregar(Of Global.IXRORA.Controlador.DTOParametroSistemaIntegracaoAR)(ParametroSistemaGrupo.IntegracaoAR).EnderecoServidor

            cbVerificarAtualizacaoCDA.Checked = If(ParametroSistemaControlador.Carregar(Of Global.IXRORA.Controlador.DTOParametroSistemaIntegracaoAR)(ParametroSistemaGrupo.IntegracaoAR).VerificaVersaoCDAInicializacao = "S", 1, 0)
			
            mskcdAtosOficiaisJustica.Text = snpParametroSistema("cdAtosOficiaisJustica").Value
            mskcdAtosEscrivoesDividaAtiva.Text = snpParametroSistema("cdAtosEscDividaAtiva").Value
            mskcdAtosDistribuidores.Text = snpParametroSistema("cdAtosDistribuidores1").Value
            mskcdCAARJ.Text = snpParametroSistema("cdCAARJ").Value
            mskcdCCDistribuidor.Text = snpParametroSistema("cdAtosDistribuidores2").Value
            mskCCAcrescimo.Text = snpParametroSistema("nrContaCorrente").Value
            mskCCTaxaJudiciaria.Text = snpParametroSistema("cdTaxaJudiciaria").Value
            mskQdtParcelasAcordo.Text = snpParametroSistema("nrParcelasAcordo").Value
            mskCCTJERJ.Text = snpParametroSistema("nrContaCorrenteTJERJ").Value
            mskCCCAARJ.Text = snpParametroSistema("nrContaCorrenteCAARJ").Value
            mskCCFUNDPERJ_Tipo1.Text = snpParametroSistema("nrContaCorrenteFUNDPERJ").Value
            mskCCFUNPERJ_Tipo1.Text = snpParametroSistema("nrContaCorrenteFUNPERJ").Value
            mskContaFundPerj.Text = snpParametroSistema("cdContaFundPerj").Value
            mskContaFUNPERJ_Tipo3.Text = snpParametroSistema("cdContaFunPerj").Value

            ' inTpEnvioTJRJ = 1 selects option 0 and locks the login, password and link fields.
            ' Any other value selects option 1 and unlocks them. Grava stores option 0 as 1 and
            ' option 1 as 2.
            If snpParametroSistema("inTpEnvioTJRJ").Value = 1 Then
                mskLogin.Text = snpParametroSistema("nmLogin").Value
                mskSenha.Text = snpParametroSistema("nmSenha").Value
                ' When nmLink is null, a fixed default address is shown, so a save would then
                ' store that address.
                mskLink.Text = If(modRotinas.IsNull(snpParametroSistema("nmLink")), "https://seguro.tjrj.jus.br/satiexternows/satiexterno.asmx?WSDL", snpParametroSistema("nmLink").Value)

                mskLogin.Enabled = False
                mskSenha.Enabled = False
                mskLink.Enabled = False
                optTpEnvio(0).Value = True
            Else
                ' In this branch the fields are enabled before the values are assigned. The stored
                ' values and the link default are the same as in the branch above.
                mskLogin.Enabled = True
                mskSenha.Enabled = True
                mskLink.Enabled = True
                optTpEnvio(1).Value = True

                mskLogin.Text = snpParametroSistema("nmLogin").Value
                mskSenha.Text = snpParametroSistema("nmSenha").Value
                mskLink.Text = If(modRotinas.IsNull(snpParametroSistema("nmLink")), "https://seguro.tjrj.jus.br/satiexternows/satiexterno.asmx?WSDL", snpParametroSistema("nmLink").Value)
            End If
        End If
		
		' The recordset is closed before the lookups below, which only use the text already copied
		' into the fields.
		snpParametroSistema.Close()
		
		If mskcdArea.Text <> "" Then
			mskcdArea.Description = ProcuraArea(mskcdArea.Text)
		End If
		
		If mskcdTipoacao.Text <> "" Then
			' The action-type description is keyed by area plus type, and the subject by area,
			' type and subject. The lookups therefore run in this order, and an empty area can
			' leave both blank.
			mskcdTipoacao.Description = ProcuraTipoAcao(mskcdArea.Text, mskcdTipoacao.Text)
		End If
		
		If mskcdAssunto.Text <> "" Then
			mskcdAssunto.Description = ProcuraAssunto(mskcdArea.Text, mskcdTipoacao.Text, mskcdAssunto.Text)
		End If
		
		If mskcdPessoa.Text <> "" Then
			mskcdPessoa.Description = ProcuraPessoa(mskcdPessoa.Text)
		End If
		
		If mskcdMunPadrao.Text <> "" Then
			mskcdMunPadrao.Description = ProcuraMunicipio(mskcdMunPadrao.Text)
		End If
		
		' The state label shown comes from the municipality's state description, converted to its
		' abbreviation.
		If mskcdMunPadrao.Text <> "" Then
            lblUFPadrao.Caption = ProcuraSgUF(ProcuraDescricaoUFMunicipioPadrao(mskcdMunPadrao.Text))
        End If

        ' CarregaFormulario runs after the stored values are in place and before the court tabs
        ' are configured.
        CarregaFormulario()

        ' The state used to choose tabs comes from ProcuraUFMunicipioPadrao, not from lblUFPadrao.
        ' Editing the municipality therefore changes the tabs only when this routine runs again.
        subHabilitaGuias(modPCARCETIL.ProcuraUFMunicipioPadrao())
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		
		
Exit Sub

' Restores the normal pointer, then lets supVerificaErro decide: 1 resumes at the next statement,
' 2 calls zzzLimpaForm, and any other result leaves the routine.
zzzLimpaForm: 
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err())
			Case 1
				Resume Next
			Case 2
				Call zzzLimpaForm()
		End Select
		
	End Sub

    ''' <summary>
    ''' Stores the customization: the ParametroSistema row (inserted when there is none), the form
    ''' settings, the SAJ or TJE parameters of the tab shown, and the AR settings of the
    ''' IntegracaoAR group; then reloads the form from what was stored.
    ''' </summary>
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        On Error GoTo Trata_Erro

        ' Permission, the two required fields and the button authorization are all checked before
        ' the transaction starts, so an early exit needs no rollback.
        If Not supPermiteGravacao(Me, False, True) Then Exit Sub

        If Not supCampoPreenchido(mskcdProxProcesso) Then Exit Sub
        If Not supCampoPreenchido(mskcdMunPadrao) Then Exit Sub

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then Exit Sub

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        supBeginTrans()

        ' With no row yet, a minimal row is inserted with cdProximoProcesso, and the same UPDATE
        ' as the existing-row case then fills every column.
        If locAlterou Then
            glbSQL = "UPDATE ParametroSistema SET "
        Else
            ' Val converts leading digits and ignores what follows; for example, "150" gives 150
            ' and an empty field gives 0.
            glbSQL = "INSERT INTO ParametroSistema (cdProximoProcesso) VALUES (" & Val(mskcdProxProcesso.Text) & ")"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo Cancela
            glbSQL = "UPDATE ParametroSistema SET "
        End If
        ' The UPDATE has no WHERE clause, so it applies to every row of ParametroSistema.
        glbSQL = glbSQL & "cdProximoProcesso = " & Val(mskcdProxProcesso.Text)
        ' Optional numeric codes become SQL Null when empty; otherwise Val's number is written
        ' unquoted, for example "12" → 12.
        glbSQL = glbSQL & ", cdProximoEnvio = " & If(mskcdProxEnvio.Text = "", "Null", CStr(Val(mskcdProxEnvio.Text)))
        glbSQL = glbSQL & ", cdMunicipioPadrao = " & Val(mskcdMunPadrao.Text)
        ' In this dialect the doubled quotes produce "S" or "N" inside the SQL text.
        glbSQL = glbSQL & ", inDigitoCadastro = " & If(chkUtilizaDigitoCadastro.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked, """S""", """N""")
        ' The id* columns take 1 or 0, matching how Limpa_Form reads them.
        glbSQL = glbSQL & ", idAlteraNrDistribuicao = " & If(chkNrDistribuicao.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked, "1", "0")
        glbSQL = glbSQL & ", idAlteraCamposProcesso = " & If(chkCamposProcesso.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked, "1", "0")
        glbSQL = glbSQL & ", idImprimeLogo = " & If(chkImprimeLogo.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked, "1", "0")
        glbSQL = glbSQL & ", cdAreaExecucaoFiscal = " & If(mskcdArea.Text = "", "Null", CStr(Val(mskcdArea.Text)))
        glbSQL = glbSQL & ", cdTipoAcaoExecucaoFiscal = " & If(mskcdTipoacao.Text = "", "Null", CStr(Val(mskcdTipoacao.Text)))
        glbSQL = glbSQL & ", cdAssuntoExecucaoFiscal = " & If(mskcdAssunto.Text = "", "Null", CStr(Val(mskcdAssunto.Text)))
        glbSQL = glbSQL & ", cdPessoaAutorPadrao = " & If(mskcdPessoa.Text = "", "Null", CStr(Val(mskcdPessoa.Text)))
        glbSQL = glbSQL & ", inAnexaDocAutomaticamente = " & If(chkAnexaDocAutomaticamente.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked, """S""", """N""")
        glbSQL = glbSQL & ", inRetornoAR = " & If(chkCertImportadas.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked, """S""", """N""")
        glbSQL = glbSQL & ", inAtuRegTabAcessoria = " & If(chkinAtuRegTabAcessoria.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked, """S""", """N""")
        glbSQL = glbSQL & ", inExeContrGlobal = " & If(chkinContrGlobal.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked, """S""", """N""")
        glbSQL = glbSQL & ", inExeCPFCNPJ = " & If(chkinCPFCNPJ.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked, """S""", """N""")
        glbSQL = glbSQL & ", inExeNome = " & If(chkinNome.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked, """S""", """N""")
        glbSQL = glbSQL & ", inMantemExecutado = " & If(chkinMantemExecutado.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked, """S""", """N""")
        glbSQL = glbSQL & ", inAtuRegCadastro = " & If(chkinAtuRegCadastro.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked, """S""", """N""")
        ' zzzTextoSQL trims the text, writes Null when it is blank, and quotes it otherwise.
        glbSQL = glbSQL & ", cdAtosOficiaisJustica = " & zzzTextoSQL(mskcdAtosOficiaisJustica.Text)
        glbSQL = glbSQL & ", cdAtosEscDividaAtiva = " & zzzTextoSQL(mskcdAtosEscrivoesDividaAtiva.Text)
        glbSQL = glbSQL & ", cdAtosDistribuidores1 = " & zzzTextoSQL(mskcdAtosDistribuidores.Text)
        glbSQL = glbSQL & ", cdCAARJ = " & zzzTextoSQL(mskcdCAARJ.Text)
        glbSQL = glbSQL & ", cdAtosDistribuidores2 = " & zzzTextoSQL(mskcdCCDistribuidor.Text)
        glbSQL = glbSQL & ", nrContaCorrente = " & zzzTextoSQL(mskCCAcrescimo.Text)
        glbSQL = glbSQL & ", cdTaxaJudiciaria = " & zzzTextoSQL(mskCCTaxaJudiciaria.Text)
        ' The installment count is numeric like the codes above: "" → Null and "6" → 6.
        glbSQL = glbSQL & ", nrParcelasAcordo = " & If(mskQdtParcelasAcordo.Text = "", "Null", CStr(Val(mskQdtParcelasAcordo.Text)))
        glbSQL = glbSQL & ", nrContaCorrenteTJERJ = " & zzzTextoSQL(mskCCTJERJ.Text)
        glbSQL = glbSQL & ", nrContaCorrenteCAARJ = " & zzzTextoSQL(mskCCCAARJ.Text)
        glbSQL = glbSQL & ", nrContaCorrenteFUNDPERJ = " & zzzTextoSQL(mskCCFUNDPERJ_Tipo1.Text)
        glbSQL = glbSQL & ", nrContaCorrenteFUNPERJ = " & zzzTextoSQL(mskCCFUNPERJ_Tipo1.Text)
        glbSQL = glbSQL & ", cdContaFundPerj = " & zzzTextoSQL(mskContaFundPerj.Text)
        glbSQL = glbSQL & ", cdContaFunPerj = " & zzzTextoSQL(mskContaFUNPERJ_Tipo3.Text)
        ' Option 0 (file) is stored as 1, option 1 (web service) as 2.
        glbSQL = glbSQL & ", inTpEnvioTJRJ = " & If(optTpEnvio(0).Value, "1", "2")
        ' Login, password and link are saved whatever option is selected, even while their fields
        ' are disabled.
        glbSQL = glbSQL & ", nmLogin = " & zzzTextoSQL(mskLogin.Text)
        glbSQL = glbSQL & ", nmSenha = " & zzzTextoSQL(mskSenha.Text)
        glbSQL = glbSQL & ", nmLink = " & zzzTextoSQL(mskLink.Text)
        ' Any failing step from here to the log jumps to Cancela, which rolls back the UPDATE
        ' together with the rest.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then GoTo Cancela

        ' GravaFormulario stores the rest of the form inside the same transaction.
        If Not GravaFormulario() Then GoTo Cancela

        ' The court parameters of the tab that the default municipality's state shows.
        If tabCustomizacao.TabVisible(4) Then
            ' Only one of the two court parameter sets is saved, following the tab visibility that
            ' subHabilitaGuias set at load time.
            If Not funGravaParametrosSAJ() Then GoTo Cancela
        ElseIf tabCustomizacao.TabVisible(5) Then
            If Not funTJEGravaDados() Then GoTo Cancela
        End If

        ' For example, an existing row with next process 150 logs "ALT
        ' PARAMETROSISTEMA-cdProximoProcesso:150", and a new row logs "INC …".
        glbSqlLog = If(locAlterou, "ALT", "INC") & " PARAMETROSISTEMA-cdProximoProcesso:" & Val(mskcdProxProcesso.Text)
        If Not supLogAtualizacao(mdiPrincipal.mnuArqParCustomizacao, glbSqlLog) Then GoTo Cancela

        ' Everything above is committed together; the AR update below runs outside this
        ' transaction, so a rollback never covers it.
        supCommitTrans()

        ' The AR settings live in the IntegracaoAR parameter group, through its own controller.
        ParametroSistemaControlador.Atualizar(Of Global.IXRORA.Controlador.DTOParametroSistemaIntegracaoAR)(ParametroSistemaGrupo.IntegracaoAR,
            New Global.IXRORA.Controlador.DTOParametroSistemaIntegracaoAR With {
                .EnderecoServidor = txtServidorIntegracaoAR.Text,
                .VerificaVersaoCDAInicializacao = If(cbVerificarAtualizacaoCDA.Checked, "S", "N")})

        ' The form then reloads, so it shows the stored values and locAlterou becomes True for the
        ' next save.
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Call zzzLimpaForm()
        Exit Sub

Cancela:
        supRollback()
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Exit Sub

Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        ' Here result 1 uses Resume, which runs the failing statement again rather than skipping
        ' it as the field handlers do.
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call zzzLimpaForm()
        End Select
    End Sub

    ''' <summary>
    ''' A text column's value for the SQL: Null when empty, else quoted with its quotes doubled.
    ''' </summary>
    Private Function zzzTextoSQL(ByVal parTexto As String) As String
        ' For example, the input '  ab"c ' is trimmed to ab"c and returned as "ab""c", while "   "
        ' gives Null.
        Return If(Trim(parTexto) = "", "Null", """" & Replace(Trim(parTexto), """", """""") & """")
    End Function

    ''' <summary>
    ''' Shows the court tab that matches the default municipality's state and loads its data. Tabs 2
    ''' and 3 are hidden and trgCodigoProcessoSP is disabled in every branch.
    ''' </summary>
    Private Sub subHabilitaGuias(ByVal parUF As String)

        Select Case parUF
            ' These seven states and SP share the SAJ setup: tab 4 is shown and subCarregaDadosSAJ
            ' loads its data.
            Case "AC", "AL", "AM", "BA", "MS", "SC", "CE"
                tabDetalhesTJERJ.Enabled = False
                tabTJEParametros.Enabled = False
                tabSAJConfCert.Enabled = True
                trgCodigoProcessoSP.Enabled = False
                tabCustomizacao.TabVisible(2) = False
                tabCustomizacao.TabVisible(3) = False
                tabCustomizacao.TabVisible(4) = True
                tabCustomizacao.TabVisible(5) = False
                subCarregaDadosSAJ()
            ' RJ shows tab 5 on its first inner page and loads the TJE data; tab 4 is hidden.
            Case "RJ"
                tabCustomizacao.TabVisible(5) = True
                tabTJEParametros.Tab = 0
                tabTJEParametros.Enabled = True
                tabSAJConfCert.Enabled = False
                tabDetalhesTJERJ.Enabled = False
                trgCodigoProcessoSP.Enabled = False
                tabCustomizacao.TabVisible(2) = False
                tabCustomizacao.TabVisible(3) = False
                tabCustomizacao.TabVisible(4) = False
                subTJECarregaDados()
            Case "SP"
                tabDetalhesTJERJ.Enabled = False
                tabTJEParametros.Enabled = False
                tabSAJConfCert.Enabled = True
                trgCodigoProcessoSP.Enabled = False
                tabCustomizacao.TabVisible(2) = False
                tabCustomizacao.TabVisible(3) = False
                tabCustomizacao.TabVisible(4) = True
                tabCustomizacao.TabVisible(5) = False
                subCarregaDadosSAJ()
            ' Any other state, including an empty one, hides both court tabs, so Grava saves
            ' neither set of court parameters.
            Case Else
                tabDetalhesTJERJ.Enabled = False
                tabTJEParametros.Enabled = False
                tabSAJConfCert.Enabled = False
                trgCodigoProcessoSP.Enabled = False
                tabCustomizacao.TabVisible(2) = False
                tabCustomizacao.TabVisible(3) = False
                tabCustomizacao.TabVisible(4) = False
                tabCustomizacao.TabVisible(5) = False
        End Select

    End Sub

	''' <summary>
	''' Opens the area search and puts the chosen code into the field.
	''' </summary>
	Private Sub mskCdArea_ClickButton() Handles mskcdArea.ButtonClick
        On Error GoTo mskCdArea_CbExec
		
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
		
		' funConsultaTabela returns the user's choice in glbItemSelect; an empty value means
		' nothing was chosen, and focus goes back to the field.
		Call funConsultaTabela("Area")
		
		If Not String.IsNullOrEmpty(glbItemSelect) Then
			mskcdArea.Text = glbItemSelect
		Else
			Call supVoltaCampo(mskcdArea)
			Exit Sub
		End If
		
		' A Tab keystroke moves focus to the next control, so this field's Leave handler validates
		' the chosen code.
		If mskcdArea.Text <> "" Then
			Call supVoltaCampo(mskcdArea)
            modRotinas.SendKeys("{TAB}", False)
        End If
		
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		
Exit Sub

mskCdArea_CbExec: 
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err())
			Case 1
				Resume Next
			Case 2
				Call zzzLimpaForm()
		End Select
		
	End Sub
	
	''' <summary>
	''' Checks the typed area code against the area table when the field loses focus.
	''' </summary>
	Private Sub mskCdArea_Leave() Handles mskcdArea.Leave
        On Error GoTo mskCdArea_Err
		
		If Not supValidaCampo(mskcdArea) Then Exit Sub
		' An empty or zero code is accepted without a lookup.
		If Val(mskcdArea.Text) = 0 Then Exit Sub

        mskcdArea.Description = ProcuraArea(mskcdArea.Text)
		
		' An empty description means the code was not found; the user is warned and sent back to
		' the field.
		If Trim(mskcdArea.Description) = "" Then
			Call supSMsgBox("Área não cadastrada!", 48)
			Call supVoltaCampo(mskcdArea)
		End If
		
Exit Sub

mskCdArea_Err: 
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err())
			Case 1
				Resume Next
			Case 2
				Call zzzLimpaForm()
		End Select
		
	End Sub
	
	''' <summary>
	''' Opens the subject search limited to the current area and action type, both of which must be
	''' filled first.
	''' </summary>
	Private Sub mskcdAssunto_ClickButton() Handles mskcdAssunto.ButtonClick
        On Error GoTo mskCdAssunto_CbExec
		
		' Pending UI events are processed before the required-field checks.
		VBLibrary.VB6Methods.DoEvents6()
		If Not supCampoPreenchido(mskcdArea) Then Exit Sub
		If Not supCampoPreenchido(mskcdTipoacao) Then Exit Sub
		
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
		
		' The search input is passed as "area@type"; for example, area 3 and type 7 give "3@7".
		glbItemSelect = mskcdArea.Text & "@" & mskcdTipoacao.Text
		Call funConsultaTabela("Assunto")
		
		If glbItemSelect <> VBLibrary.VB6VariantMethods.Null6 Or glbItemSelect <> "" Then
			mskcdAssunto.Text = glbItemSelect
		Else
			Call supVoltaCampo(mskcdAssunto)
			Exit Sub
		End If
		
		' Focus returns to the subject field before the Tab keystroke moves it on to trigger
		' validation.
		Call supVoltaCampo(mskcdAssunto)
		If mskcdAssunto.Text <> "" Then
            modRotinas.SendKeys("{TAB}", False)
        End If
		
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		
Exit Sub

mskCdAssunto_CbExec: 
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err())
			Case 1
				Resume Next
			Case 2
				Call zzzLimpaForm()
		End Select
		
	End Sub
	
	''' <summary>
	''' Validates the subject only when area, type and subject together can identify it.
	''' </summary>
	Private Sub mskcdAssunto_Leave() Handles mskcdAssunto.Leave
        On Error GoTo mskCdAssunto_Err
		
		If Not supValidaCampo(mskcdAssunto) Then Exit Sub
		' When a subject is typed, both parents are required. A missing area clears type and
		' subject, and a missing type clears only the subject, so no orphan codes remain.
		If Val(mskcdAssunto.Text) > 0 Then
            If Not supValidaCampo(mskcdArea) Then Exit Sub

            ' For example, subject 5 with area empty clears the type and subject fields and skips
            ' the lookup.
            If Not supCampoPreenchido(mskcdArea) Then
                mskcdTipoacao.Clear()
                mskcdAssunto.Clear()
                Exit Sub
            End If
			
            If Not supCampoPreenchido(mskcdTipoacao) Then
                mskcdAssunto.Clear()
                Exit Sub
            End If
        ElseIf Val(mskcdTipoacao.Text) > 0 Then
            ' With a type but no subject, supCampoPreenchido decides on the empty subject, and the
            ' routine leaves when it is not filled. With neither subject nor type, there is
            ' nothing to check.
            If Not supCampoPreenchido(mskcdAssunto) Then Exit Sub
        Else
            Exit Sub
        End If
		
		' The lookup uses all three codes, so the same subject number can be valid under one area
		' and type and missing under another.
		mskcdAssunto.Description = ProcuraAssunto(mskcdArea.Text, mskcdTipoacao.Text, mskcdAssunto.Text)
		
		If Trim(mskcdAssunto.Description) = "" Then
			Call supSMsgBox("Assunto não cadastrado!", 48)
			Call supVoltaCampo(mskcdAssunto)
		End If
		
Exit Sub

mskCdAssunto_Err: 
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err())
			Case 1
				Resume Next
			Case 2
				Call zzzLimpaForm()
		End Select
		
	End Sub
	
	''' <summary>
	''' Opens the municipality search. Focus is returned to the field before the chosen code is set,
	''' and Tab then moves on to validate it.
	''' </summary>
	Private Sub mskcdMunPadrao_ClickButton() Handles mskcdMunPadrao.ButtonClick
        On Error GoTo mskcdMunPadrao_CbExec
		
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
		
		Call funConsultaTabela("Municipio")
		Call supVoltaCampo(mskcdMunPadrao)
		
		If Not String.IsNullOrEmpty(glbItemSelect) Then
			mskcdMunPadrao.Text = glbItemSelect
			modRotinas.SendKeys("{TAB}", False)
		Else
			Call supVoltaCampo(mskcdMunPadrao)
		End If
		
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		
Exit Sub

mskcdMunPadrao_CbExec: 
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err())
			Case 1
				Resume Next
			Case 2
				Call zzzLimpaForm()
		End Select
		
	End Sub
	
	''' <summary>
	''' Checks the default municipality and refreshes the state label beside it.
	''' </summary>
	Private Sub mskcdMunPadrao_Leave() Handles mskcdMunPadrao.Leave
        On Error GoTo mskcdMunPadrao_Err
		
		If Not supValidaCampo(mskcdMunPadrao) Then Exit Sub

        ' Zero or blank clears the state label and skips the lookup; the required-field check
        ' happens only on save.
        If Val(mskcdMunPadrao.Text) = 0 Then
            lblUFPadrao.Caption = ""
        Else
            mskcdMunPadrao.Description = ProcuraMunicipio(mskcdMunPadrao.Text)

            If Trim(mskcdMunPadrao.Description) = "" Then
                supSMsgBox("Municipio não cadastrado!", 48)
                supVoltaCampo(mskcdMunPadrao)
            Else
                ' Only a municipality that is found updates the label; a missing one keeps the
                ' previous label while focus returns to the field.
                lblUFPadrao.Caption = ProcuraSgUF(ProcuraDescricaoUFMunicipioPadrao(mskcdMunPadrao.Text))
            End If
        End If
		
Exit Sub

mskcdMunPadrao_Err: 
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err())
			Case 1
				Resume Next
			Case 2
				Call zzzLimpaForm()
		End Select
		
	End Sub
	
	''' <summary>
	''' Opens the person search with the current code as its input and moves focus on once a person
	''' is chosen.
	''' </summary>
	Private Sub mskcdPessoa_ClickButton() Handles mskcdPessoa.ButtonClick
        On Error GoTo mskcdPessoa_CbExec
		
		' glbItemSelect carries the current code into the search and the chosen code back out.
		glbItemSelect = mskcdPessoa.Text
		Call funConsultaTabela("Pessoa")
		
		If Not String.IsNullOrEmpty(glbItemSelect) Then
			mskcdPessoa.Text = glbItemSelect
			modRotinas.SendKeys("{TAB}", False)
		Else
			Call supVoltaCampo(mskcdPessoa)
			Exit Sub
		End If
		
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		
		
Exit Sub

mskcdPessoa_CbExec: 
		VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		Select Case supVerificaErro(Err())
			Case 1
				Resume Next
			Case 2
				Call zzzLimpaForm()
		End Select
		
	End Sub
End Class
