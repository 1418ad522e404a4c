' Holds the desktop program's startup routine along with helpers for printers, field formats, form
' visibility and help IDs, and these share module-level globals such as GlbNomeImpressora,
' GlbnmImpressoraPadrao and glbParametrosImpressoraAtual. Main prepares the working folder, the
' INI file and the database, and checks the platform, licence and users. It then shows and enables
' the main MDI window and finally calls subVerificaAtualizacaoCDA. Service failures in that call
' come back as exceptions, and Main either reports them and carries on or treats them as fatal.
' FunFinalizaImpressora undoes the printer settings and default printer recorded in those globals
' and closes the print job. Most routines share one On Error pattern in which supVerificaErro
' decides whether to retry or to clear the form.
Imports IXRORA.Controlador
Imports IXRORA.Dominio
Imports DRAVIREL.Integracao.Contracts
Imports System.ServiceModel
Imports DRAVIREL.Integracao.Proxies

Partial Module modPCPROJET

    ''' <summary>
    ''' Returns True only on the normal path: saved printer settings, if any, are restored; the
    ''' recorded default printer, if any, is made default again; and EndDoc closes the job. Both
    ''' failure paths return False and skip EndDoc.
    ''' </summary>
    Function FunFinalizaImpressora() As Boolean

        On Error GoTo FunFinalizaImpressora_Err

        FunFinalizaImpressora = False

        'Volta os Parametros da Impressora
        If glbParametrosImpressoraAtual(1).nrOrientacao > 0 Then

            If Not LannoLia.modSUCFGPRN.supRestauraParametrosImpressora(GlbNomeImpressora, glbParametrosImpressoraAtual) Then

                GoTo FunFinalizaImpressora_Restaura

            End If

            ' ReDim without Preserve throws away the saved settings and leaves nrOrientacao at 0,
            ' so a later call skips the restore step.
            ReDim glbParametrosImpressoraAtual(1)

        End If

        ' An empty name means the default printer was never switched, so the function jumps
        ' straight to the success block.
        If GlbnmImpressoraPadrao = "" Then

            GoTo FunFinalizaImpressroa_TornaImpressoraPadrao

        End If

        If Not LannoLia.modSUCFGPRN.supTornaImpressoraPadrao(GlbnmImpressoraPadrao) Then

            GoTo FunFinalizaImpressora_TornaImpressraPadraoCancel

        End If

        ' Clearing the name marks the switch as undone, so a repeated call does not switch the
        ' default printer again.
        GlbnmImpressoraPadrao = ""

FunFinalizaImpressroa_TornaImpressoraPadrao:
        FunFinalizaImpressora = True

        LannoLia.modSUPRINT.Impressora.EndDoc()

        Exit Function

' After a failed restore the default printer is still switched back, and the function
' returns False.
FunFinalizaImpressora_Restaura:
        LannoLia.modTALMERIA.supSMsgBox("Não Consegui Voltar as Configurações da Impressora Atual", 16)
        ReDim glbParametrosImpressoraAtual(1)

        If GlbnmImpressoraPadrao <> "" Then
            If Not LannoLia.modSUCFGPRN.supTornaImpressoraPadrao(GlbnmImpressoraPadrao) Then
                GoTo FunFinalizaImpressora_TornaImpressraPadraoCancel
            End If
            GlbnmImpressoraPadrao = ""
        End If

        Exit Function

FunFinalizaImpressora_TornaImpressraPadraoCancel:
        LannoLia.modTALMERIA.supSMsgBox("Não Consegui Voltar para Impressora Padrão", 16)
        ' Both printer names are cleared even though the switch back failed, so later code starts
        ' with no selected printer and no pending default switch.
        GlbnmImpressoraPadrao = ""
        GlbNomeImpressora = ""

        Exit Function

FunFinalizaImpressora_Err:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        ' If supVerificaErro returns 1, Resume retries the failing statement. If it returns 2, the
        ' forms are cleared. Any other value leaves with whatever result was set before the error,
        ' which here is False unless the error came after the success line.
        Select Case LannoLia.modTALMERIA.supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                LannoLia.modTALMERIA.supLimpaForm(Nothing)

        End Select

        Exit Function

    End Function

    ''' <summary>
    ''' Builds a value of all nines that fills the field width, with one position given up to the
    ''' comma when there are decimals, and returns it formatted with pMascaraCampo. For width 7 and
    ''' 2 decimals, wlNrDecimais is 3, the integer part is 9999 and the text becomes 9999,99. With 0
    ''' decimals, all 7 positions are integer nines.
    ''' </summary>
    Function funFormataCampo(ByVal pvlTamanhoCampo As Short, ByVal pvlDecimaisCampo As Short, ByVal pMascaraCampo As String) As String

        On Error GoTo funFormataCampo_Err

        Dim vvlAuxTamCampo As String = "", wlNrDecimais As Short

        ' The +1 counts the comma as part of the total width.
        wlNrDecimais = If(pvlDecimaisCampo > 0, pvlDecimaisCampo + 1, 0)

        'Inicializo vvlAuxTamCampo para inserir no campo texto a máscara mais abaixo
        vvlAuxTamCampo = VBLibrary.VB6Methods.String6(pvlTamanhoCampo - wlNrDecimais, "9")

        'Montando o tamanho do campo total de char incluido na decimais
        If pvlDecimaisCampo > 0 Then
            vvlAuxTamCampo = vvlAuxTamCampo & "," & VBLibrary.VB6Methods.String6(pvlDecimaisCampo, "9")
        End If

        'Montando o campo com a format para exibir o valor contido no campo TexeBox na tela
        If pvlTamanhoCampo > 15 Then

            ' Above 15 positions the text is first turned into a number with Val and reduced by
            ' 10. Up to 15 positions the text itself is handed to Format6.
            funFormataCampo = VBLibrary.VB6Methods.Format6(Val(vvlAuxTamCampo) - 10, pMascaraCampo, 0, 0)

        Else

            funFormataCampo = VBLibrary.VB6Methods.Format6(vvlAuxTamCampo, pMascaraCampo, 0, 0)

        End If

        Exit Function

funFormataCampo_Err:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        ' Same retry-or-clear handling as FunFinalizaImpressora; an error that is not retried
        ' returns Nothing.
        Select Case LannoLia.modTALMERIA.supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                LannoLia.modTALMERIA.supLimpaForm(Nothing)

        End Select

        Exit Function

    End Function

    ''' <summary>
    ''' Scans the array from its lower to its upper bound and compares names without regard to case.
    ''' On the first match it stores the array's own spelling in GlbNomeImpressora and returns True,
    ''' so searching "printer a" in a list holding "Printer A" selects "Printer A". With no match it
    ''' returns False and leaves GlbNomeImpressora unchanged.
    ''' </summary>
    Function FunImpressoraCadastrada(ByRef ParImpressoras() As LannoLia.typImpressoras, ByVal parImpressora As String) As Boolean

        On Error GoTo FunImprimeRelatorio_Err

        Dim vli As Short

        vli = VBLibrary.VB6ArrayMethods.LBound6(ParImpressoras, 1)

        FunImpressoraCadastrada = False

        While vli <= VBLibrary.VB6ArrayMethods.UBound6(ParImpressoras, 1)

            If UCase(ParImpressoras(vli).nmImpressora) = UCase(parImpressora) Then
                GlbNomeImpressora = ParImpressoras(vli).nmImpressora
                FunImpressoraCadastrada = True
                Exit Function
            End If

            vli = vli + 1

        End While

        Exit Function

FunImprimeRelatorio_Err:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        ' Same retry-or-clear handling; an error that is not retried returns False.
        Select Case LannoLia.modTALMERIA.supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                LannoLia.modTALMERIA.supLimpaForm(Nothing)

        End Select

        Exit Function

    End Function

    ''' <summary>
    ''' Fills ParImpressoras through supCarregaImpressorasCadastradas and returns True only when
    ''' loading succeeds and the array has more than one slot.
    ''' </summary>
    Function FunImpressorasDisponiveis(ByRef ParImpressoras() As LannoLia.typImpressoras) As Boolean

        On Error GoTo FunImprimeRelatorio_Err

        FunImpressorasDisponiveis = False

        '************ Busca dados sobre as Impressoras do Windows
        If Not LannoLia.modSUCFGPRN.supCarregaImpressorasCadastradas(ParImpressoras) Then

            LannoLia.modTALMERIA.supSMsgBox(" ERRO - Erro Lendo Impressoras do Windows", 16)

            Exit Function

        Else

            ' Equal bounds, such as 0 to 0, are treated as an empty printer list and return False;
            ' bounds 0 to 2 pass.
            If VBLibrary.VB6ArrayMethods.LBound6(ParImpressoras, 1) = VBLibrary.VB6ArrayMethods.UBound6(ParImpressoras, 1) Then

                LannoLia.modTALMERIA.supSMsgBox(" Não Há Impressoras Cadastradas no Windows", 16)

                Exit Function

            End If

        End If

        FunImpressorasDisponiveis = True

        Exit Function

FunImprimeRelatorio_Err:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Select Case LannoLia.modTALMERIA.supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                LannoLia.modTALMERIA.supLimpaForm(Nothing)

        End Select

        Exit Function

    End Function

    ''' <summary>
    ''' Runs startup in a fixed order: instance check, working folder and INI file, database and
    ''' platform, support tables, licence, users and version control, then the main window, login
    ''' and post-login checks. Each failed step leaves with Exit Sub, and the Finally block then
    ''' decides whether a message loop runs.
    ''' </summary>
    Public Sub Main()
        Dim clsAbertura As LannoLia.clsAbertura
        Dim clsSeguranca As LannoLia.clsSeguranca
        Dim vcTabs As VBLibrary.DAORecordset
        Dim vcRegistros As VBLibrary.DAORecordset

        Try

            ' The silent-update flag is read first because it later changes which user is used and
            ' makes startup stop before the main window is shown.
            glbAtualizacaoSilenciosa = RetornaSeAtualizacaoSilenciosa()

            If Not modRotinas.glbRotinas.Inicializa("PCcetil", VERSAO_ATUAL) Then
                Application.Exit()
                End
            End If

            clsAbertura = New LannoLia.clsAbertura
            clsSeguranca = New LannoLia.clsSeguranca

            ' Unless the command line contains #DESENVOLVIMENTO# in any case, a second copy of the
            ' program activates the running window titled PC and quits.
            If Command().ToUpper().IndexOf("#DESENVOLVIMENTO#") < 0 Then
                modRotinas.glbGenericas.CodigoIdentificadorSistema = "PCcetil"
                If modRotinas.glbGenericas.VerificaExistenciaInstanciaAnterior() Then
                    AppActivate("PC")
                    modRotinas.glbGenericas = Nothing
                    Exit Sub
                End If
            End If

            ' A fresh clsGenericas replaces the one used for the instance check, which is why
            ' CodigoIdentificadorSistema is set again further down.
            modRotinas.glbGenericas = New LannoLia.clsGenericas

            ' The release is padded to three digits and appended to the version before conversion:
            ' release 7 becomes 007, so a version text of 5 gives 5007.
            LannoLia.modTALMERIA.glbVersaoRelease = CDbl(VERSAO_ATUAL & Right("000" & glbRelease, 3))

            If LannoLia.modTALMERIA.glbProtecaoTela.TempoEspera <> LannoLia.modTALMERIA.glbProtecaoTela.TempoEspera Then
                LannoLia.modTALMERIA.supSMsgBox("M0179 - Ocorreu um erro na chamada ao componente DORSABEX.DLL. Reinstale-o através do aplicativo SUREINST.EXE. (" & Trim(CStr(Err.Number)) & ")", 16)
                Application.Exit()
                End
            End If

            Dim vsDirSistema, vsDirCDRive, vsArquivoInicializacao As String

            'Pega informações sobre o caminho do sistema
            vsDirCDRive = IO.Path.GetPathRoot(Application.ExecutablePath).TrimEnd("\"c, "/"c) 'Pega o Drive
            vsDirSistema = IO.Path.GetDirectoryName(Application.ExecutablePath)   ' Pega o Path
            ChDrive(vsDirCDRive)  'Atribui o drive
            ChDir(vsDirSistema)  'Atribui o path

            'Habilita a Auditoria
            LannoLia.modSUSQL.glbPlataforma = LannoLia.Plataforma.Access
            LannoLia.modTALMERIA.glbnmSistema = "GARMETIX PC - Procuradoria"
            LannoLia.modTALMERIA.glbDiasPreservaLogSeguranca = 1
            vsArquivoInicializacao = vsDirSistema & "\" & "PCCETIL.INI"
            ' When the INI file is missing, a starter file is written with a DATABASE section that
            ' points at the program folder and an ODBC section whose values are meant to be
            ' edited.
            If Not IO.File.Exists(vsArquivoInicializacao) Then
                WritePrivateProfileString("DATABASE", "PATH", vsDirSistema, vsArquivoInicializacao)
                WritePrivateProfileString("DATABASE", "PLATAFORMA", "2", vsArquivoInicializacao)
                WritePrivateProfileString("ODBC", "DSN", "<NOME DO DSN>", vsArquivoInicializacao)
                WritePrivateProfileString("ODBC", "DATABASE", "<NOME DO BANCO>", vsArquivoInicializacao)
                WritePrivateProfileString("ODBC", "UID", "<NOME DO USUARIO>", vsArquivoInicializacao)
                WritePrivateProfileString("ODBC", "PWD", "<SENHA DO USUARIO>", vsArquivoInicializacao)
            End If
            'Pega os Caminhos a partir do arquivo PCCETIL.INI
            If Not LannoLia.modTALMERIA.supLePathSistema("", vsArquivoInicializacao, False) Then Exit Sub

            If Not LannoLia.modSUSQL.supAbreBancoDadosODBC("PCCETIL.INI") Then Exit Sub
            LannoLia.modSUSQL.glbDataBaseODBC.QueryTimeout = 3600
            If (LannoLia.modSUSQL.glbPlataforma <> LannoLia.Plataforma.Oracle) And _
                (LannoLia.modSUSQL.glbPlataforma <> LannoLia.Plataforma.SQLServer) Then
                LannoLia.modTALMERIA.supSMsgBox("O sistema GARMETIX PC está preparado para trabalhar apenas nas plataformas SQL-Server ou Oracle! Verifique o arquivo PCcetil.INI!", 48)
                Exit Sub
            End If

            Dim vlPadrao As Integer = 0

            ' The flag and vlPadrao produced here are passed on to funControleVersao, so this call
            ' must come before it.
            Dim FlgRetorno As Boolean = funZerada(vlPadrao)
            '   Condição: Verifica se o sistema esta utilizando uma base de dados zerada. Se não estiver, retorna uma mensagem de erro e para a utilização da aplicação.                                    
            If Not FlgRetorno Then
                LannoLia.modTALMERIA.supSMsgBox("Atenção! Essa base zerada não é compatível com os executáveis." & vbCr & "Utilize a base zerada que está no mesmo KIT dos executáveis!", 48)
                LannoLia.modTALMERIA.glbDatabase.Close()
                Exit Sub
            End If

            ' FIM Condição.

            modRotinas.glbGenericas.CodigoIdentificadorSistema = "PCcetil"

            'Mensagem bloqueia se sistema estiver em manutenção
            If Not LannoLia.modTALMERIA.supAtualizacaoTabelasSuporte(False) Then Exit Sub

            ' On a licence failure glbGenericas is released before leaving.
            If Not clsSeguranca.VerificaLicencaUsoChavePublica(False) Then
                modRotinas.glbGenericas = Nothing
                Exit Sub
            End If
            clsSeguranca = Nothing

            ''Verifica se existem usuários cadastrados
            If Not LannoLia.modTALMERIA.supUsuarioDisponivel Then Exit Sub

            'Obtem primeiro usuário cadastrado.
            If glbAtualizacaoSilenciosa Then
                ' In a silent update nobody logs in, so the first available user code is used
                ' instead.
                LannoLia.modTALMERIA.glbCdUsuario = RetornaPrimeiroUsuarioDisponivel()
            End If

            If Not funControleVersao(FlgRetorno, vlPadrao) Then Exit Sub

            'Previne que o Form procedimento seja inicilizado antes da tela inicial
            mdiPrincipal.Enabled = False
            modRotinas.glbGenericas.MDI = mdiPrincipal

            ' A silent update stops after version control: the main window is unloaded and success
            ' is reported. Because the window is no longer visible, the Finally block starts no
            ' message loop.
            If glbAtualizacaoSilenciosa Then
                VBLibrary.VB6Methods.Unload6(mdiPrincipal)
                LannoLia.modTALMERIA.supSMsgBox("Atualização silenciosa concluída com sucesso.", 64)

                Return
            End If

            clsAbertura.MostraJanelaAbertura()
            clsAbertura = Nothing

            ' The window is shown here but stays disabled until login succeeds and the news
            ' display has run.
            mdiPrincipal.Show(vbModeless, Nothing)

            If Not LannoLia.modTALMERIA.supAutenticacao Then Exit Sub

            ExibeNovidades(False)

            LannoLia.modTALMERIA.glbProtecaoTela.Habilitada = True

            mdiPrincipal.Enabled = True
            mdiPrincipal.SetFocus()

            'Variavel global definida para ter acesso aos relatórios
            modRotinas.glbGenericas.PropriedadeTemporaria("VisualizacaoRelatorios") = True

            '       Aplicar este parametro de acordo com definição do usuario, Dupla custodia na hora de fazer uma Acao, padrão existir.
            modRotinas.glbGenericas.PropriedadeTemporaria("DuplaCustodiaAcao") = True

            ' The agenda form opens at startup only when the logged-in user's person has an
            ' AgendaCustomizacao row whose inagendainicio is S.
            If Not LannoLia.modSUSQL.supCreateRecordset("SELECT * from PessoaUsuario WHERE cdUsuario = " & LannoLia.modTALMERIA.glbCdUsuario, 0, LannoLia.modTALMERIA.glbDatabase, LannoLia.modSUSQL.glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, LannoLia.modSUSQL.glbPlataforma, vcTabs) Then Exit Sub
            If Not vcTabs.EOF Then

                If Not LannoLia.modSUSQL.supCreateRecordset("Select * from AgendaCustomizacao WHERE cdPessoa = " & vcTabs("cdPessoa").Value, 0, LannoLia.modTALMERIA.glbDatabase, LannoLia.modSUSQL.glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, LannoLia.modSUSQL.glbPlataforma, vcRegistros) Then Exit Sub
                If Not vcRegistros.EOF Then
                    If vcRegistros("inagendainicio").Value = "S" Then
                        frmConsCompromissos.Show(vbModeless, Nothing)
                    End If
                End If
                vcRegistros.Close()
            End If

            vcTabs.Close()

            If Not funVerificaRetornoAR() Then
                Exit Sub
            End If

            ' Garante que o arquivo de configuração esteja com o endereço do servidor 
            '   de integração correto
            Dim parametroControlador As New ParametroSistemaControlador()
            ' Reading the integration address and rewriting the configuration file happens before
            ' subVerificaAtualizacaoCDA, which is the first step here that calls the integration
            ' service.
            Dim integracaoParametro As DTOParametroSistemaIntegracaoAR = _
                parametroControlador.Carregar(Of DTOParametroSistemaIntegracaoAR)( _
                    ParametroSistemaGrupo.Integracao)
            AtualizaArquivoDeConfiguracao(integracaoParametro.EnderecoServidor)

            ' Verifica se existem certidões de dívida ativa pendentes de consulta
            subVerificaAtualizacaoCDA(True)

            ' Grava rastro de segurança para o controle de acesso dos usuários
            subGravaLOGSAJ()

        Catch ex As System.Exception

            ' Exceptions whose Source carries the conexaoServidorAR marker come from
            ' subVerificaAtualizacaoCDA when the service endpoint cannot be found; they are shown
            ' as information and startup continues. Any other error is shown and the program
            ' exits.
            If ex.Source.Contains("conexaoServidorAR") Then
                LannoLia.modTALMERIA.supSMsgBox(ex.Message, 64)
            Else
                LannoLia.modTALMERIA.supSMsgBox("Erro: " & (Err.GetException.Message) & " - " & ErrorToString(Err.Number), 16)

                Application.Exit()
                End
            End If

        Finally
            ' VB6 runs on while a form is loaded: the main window, once shown, runs the program's message loop.
            Dim principal As Form = Application.OpenForms.OfType(Of mdiPrincipal)().FirstOrDefault()
            ' Application.Run blocks until the main window closes, so Main returns only then, and
            ' this happens after every Exit Sub that leaves the window visible.
            If principal IsNot Nothing AndAlso principal.Visible Then Application.Run(principal)
        End Try

    End Sub

    ''' <summary>
    ''' Verifica se existem certidões de dívida ativa pendentes de atualização.
    ''' </summary>
    ''' <param name="pInicializacao">Indica se a verificação é executada como parte 
    ''' da rotina de inicialização do sistema.</param>
    Public Sub subVerificaAtualizacaoCDA(ByVal pInicializacao As Boolean)

        ' Controles de Tela
        Dim prgBarra As New LannoLia.clsProgresso

        ' Compares the local CDAs with the latest versions held by the integration service and
        ' opens frmConsultaCDA with the ones the service returns.
        Try

            Dim certidoesPendentes As IEnumerable(Of DTOCertidaoDividaAtiva)
            Dim parametroControlador As New ParametroSistemaControlador()
            Dim CDAControlador As New CertidaoDividaAtivaControlador()

            ' Controles da tela inicializados.
            If pInicializacao AndAlso parametroControlador.Carregar(Of DTOParametroSistemaIntegracaoAR)(ParametroSistemaGrupo.Integracao).VerificaVersaoCDAInicializacao.ToUpper().Equals("N") Then
                ' Verificações não devem ocorrer
                Exit Sub
            End If

            ' Reached at startup only when VerificaVersaoCDAInicializacao is not N in any case;
            ' calls made outside startup always get here.
            prgBarra.Titulo = "Integração AR x PC:"
            prgBarra.Mensagem(1S) = "Consultando Certidões para atualização."
            prgBarra.Mensagem(2S) = "Aguarde, este processo pode demorar alguns minutos."
            prgBarra.Mensagem(3S) = ""
            prgBarra.TipoImagem = LannoLia.enuImagemProgresso.Informacao
            prgBarra.BotaoCancela = False
            ' The progress window has no cancel button and is hidden in Finally on every path,
            ' including the early exits and the user answering No.
            prgBarra.MostraJanela()

            ' Consulta as certidões.
            Dim processosControlador As New ProcessoControlador
            certidoesPendentes = CDAControlador.ObterListaCDAProcessos

            If certidoesPendentes Is Nothing OrElse certidoesPendentes.Count = 0 Then

                LannoLia.modTALMERIA.supSMsgBox("Não existem Certidões de Dívida Ativa para atualização.", 64)

                Exit Sub

            End If

            ' Prepara a lista de certidões para atualização
            Dim numerosCertidoes = From dtoCDA As DTOCertidaoDividaAtiva In certidoesPendentes Select New CertidaoDividaAtivaContract With { _
                .Ano = dtoCDA.Ano, _
                .Numero = dtoCDA.Numero, _
                .NumeroVersao = dtoCDA.NumeroVersao}

            ' Obtém dos dados atualizados das certidões no AR.
            Dim webServiceCDA As New CertidaoDividaAtivaProxy()
            ' Each local CDA is sent as year, number and version. The CDAs the service returns are
            ' the ones treated as needing an update, and only their year and number are kept.
            Dim ultimaVersaoCertidoesAR = webServiceCDA.ObterListaUltimaVersaoCDA(numerosCertidoes.ToList)

            ' numerosLista is a deferred query, so the Count below and the loop each enumerate the
            ' service result again.
            Dim numerosLista = From x As CertidaoDividaAtivaContract In ultimaVersaoCertidoesAR Select New With {x.Ano, x.Numero}

            ' Verifica os números das certidões para confirmar se existem certidões 
            If numerosLista Is Nothing OrElse numerosLista.Count <= 0 Then

                LannoLia.modTALMERIA.supSMsgBox("Não existem Certidões de Dívida Ativa para atualização.", 64)

                Exit Sub

            End If

            ' Only at startup is the user asked; a No leaves without showing anything, while calls
            ' made outside startup go straight on.
            If pInicializacao AndAlso LannoLia.modTALMERIA.supFMsgBox("Existem certidões de dívida ativa pendentes de atualização. Deseja atualizar as mesmas?", vbQuestion + vbYesNo, 0) = vbNo Then

                Return

            End If


            ' Carrega a consulta com as certidões que necessitam de atualização
            Dim certidoesAtualizacao As New List(Of DTOCertidaoDividaAtiva)

            For Each numerosCDA As Object In numerosLista

                ' numerosCDA is typed Object, so ano and numero are read by late binding. Each CDA
                ' is then reloaded from the local store with 0 as the third argument.
                Dim CDA = CDAControlador.ObterCDAProcesso(CInt(numerosCDA.ano), CInt(numerosCDA.numero), 0)

                certidoesAtualizacao.Add(CType(CDA, DTOCertidaoDividaAtiva))

            Next

            ' Exibe a tela com as certidões desatualizadas.
            Dim FormConsultaCDA As New frmConsultaCDA(certidoesAtualizacao)
            FormConsultaCDA.Show(vbModeless, Nothing)

        Catch exServico As EndpointNotFoundException

            ' The Source marker lets Main tell an unreachable service apart from other errors and
            ' keep running after the message. This handler has to come before the general one, or
            ' the general one would catch these too.
            Throw New System.Exception("O serviço GARMETIX AR - Integração não foi inicializado ou " & _
                  "o endereço de acesso não está configurado corretamente.") With {.Source = "conexaoServidorAR"}

        Catch exGeral As Exception

            ' Every other failure is rethrown with its message wrapped, and when it comes from
            ' startup Main treats it as fatal.
            Throw New System.Exception(String.Format("Não foi possível consultar as certidões de dívida ativa a serem " & _
                  "atualizadas.{0}Erro: {1}.", Environment.NewLine, exGeral.Message))

        Finally

            prgBarra.EscondeJanela()
            prgBarra = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Only shows a warning that these table values come from importing TABACESS.TXT; no data is
    ''' changed.
    ''' </summary>
    Public Sub subExibeMensagemImportacaoTabAcessAR()
        LannoLia.modTALMERIA.supSMsgBox("ATENÇÃO: As informações desta tabela podem ser obtidas a partir da " & _
            "importação do arquivo TABACESS.TXT gerado no sistema de Arrecadação, sendo assim, não há " & _
            "necessidade de digitação de dados nas mesmas." & vbCr & vbCr & _
            "Caso seja necessário alterar alguma informação, aconselha-se que esta alteração seja feita " & _
            "no sistema de Arrecadação e, consequentemente, que uma nova importação de dados seja " & _
            "realizada." & vbCr & vbCr & _
            "Consulte o responsável pelo sistema para maiores esclarecimentos.", 48)
    End Sub

    ''' <summary>
    ''' Only shows the warning; it does not check the customization option itself.
    ''' </summary>
    Public Sub subExibeMensagemSemRetornoAR()
        LannoLia.modTALMERIA.supSMsgBox("Para acessar esta função, é necessário que a opção " & Chr(34) & "Intercâmbio com a Arrecadação" & Chr(34) & " esteja " & _
            "customizada." & vbCr & vbCr & _
            "Consulte o responsável pelo sistema para maiores esclarecimentos.", 48)
    End Sub

    ''' <summary>
    ''' Hides or brings back the other forms whose HelpContextID is 99999, depending on the main
    ''' window's state. While the main window is minimized or normal, each such visible form is
    ''' hidden and tagged S. When it is maximized, only forms tagged S are untagged and shown again
    ''' through SetWindowPos, so forms hidden by other code stay hidden.
    ''' </summary>
    Sub subFechaForms()
        Dim vli As Short

        On Error GoTo subFechaForms_Err

        ' Each test compares the state first and then compares that result with True, so it works
        ' as a plain state check.
        If mdiPrincipal.WindowState = System.Windows.Forms.FormWindowState.Minimized = True Or mdiPrincipal.WindowState = System.Windows.Forms.FormWindowState.Normal = True Then

            For vli = 0 To VisualBasic6_Support.Forms6.Count - 1
                ' The main window is skipped by comparing window handles.
                If CObj(VisualBasic6_Support.Forms6(vli)).hwnd <> mdiPrincipal.hWnd Then
                    If TypeOf VisualBasic6_Support.Forms6(vli) Is VBLibrary.VB6Form Then
                        If CObj(VisualBasic6_Support.Forms6(vli)).HelpContextID = 99999 Then
                            If CBool(CObj(VisualBasic6_Support.Forms6(vli)).Visible) Then
                                CObj(VisualBasic6_Support.Forms6(vli)).Tag = "S"
                                CObj(VisualBasic6_Support.Forms6(vli)).Hide()
                            End If

                            ' DoEvents6 runs for every form marked 99999, visible or not, so
                            ' pending window messages are processed between forms.
                            VBLibrary.VB6Methods.DoEvents6()
                        End If
                    End If
                End If
            Next vli
        ElseIf mdiPrincipal.WindowState = System.Windows.Forms.FormWindowState.Maximized = True Then
            For vli = 0 To VisualBasic6_Support.Forms6.Count - 1
                If CObj(VisualBasic6_Support.Forms6(vli)).hwnd <> mdiPrincipal.hWnd Then
                    If TypeOf VisualBasic6_Support.Forms6(vli) Is VBLibrary.VB6Form Then
                        If CObj(VisualBasic6_Support.Forms6(vli)).HelpContextID = 99999 Then
                            If CObj(VisualBasic6_Support.Forms6(vli)).Tag = "S" Then
                                CObj(VisualBasic6_Support.Forms6(vli)).Tag = ""
                                SetWindowPos(CObj(VisualBasic6_Support.Forms6(vli)).hwnd, -1, 0, 0, 0, 0, 80)
                            End If

                            VBLibrary.VB6Methods.DoEvents6()
                        End If
                    End If
                End If
            Next vli
        End If

        Exit Sub

subFechaForms_Err:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        ' Same retry-or-clear handling as the other routines here.
        Select Case LannoLia.modTALMERIA.supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                LannoLia.modTALMERIA.supLimpaForm(Nothing)

        End Select

    End Sub

    ''' <summary>
    ''' Gives the form the current glbContextIDFuncao and turns each control's help ID into an
    ''' offset from it. With glbContextIDFuncao 500, a control whose ID is 3 becomes 503, and the
    ''' six standard buttons, reset to 0 first, become 500.
    ''' </summary>
    Sub subPoeHelpContexIdObjetos(ByVal parForm As VBLibrary.VB6Form)

        Dim vlIndex As Short

        On Error GoTo subPoeHelpContexIdObjetos_Err

        parForm.HelpContextID = glbContextIDFuncao

        '****************************Troca o Objeto Comando Botões Padrões
        On Error Resume Next
        CObj(parForm).cmdGrava.HelpContextID = 0
        CObj(parForm).cmdExclui.HelpContextID = 0
        CObj(parForm).cmdLimpa.HelpContextID = 0
        CObj(parForm).cmdFecha.HelpContextID = 0
        CObj(parForm).cmdImprime.HelpContextID = 0
        CObj(parForm).cmdAjuda.HelpContextID = 0

        '*******************Percorre os Objetos para Troca o cmdpadrões Por Genérico
        For vlIndex = 0 To parForm.Controls6.Count - 1

            '**************************troca os Objetos Comando Existente Pelo CmdGenerico
            CObj(parForm.Controls6(vlIndex)).HelpContextID = parForm.HelpContextID + CObj(parForm.Controls6(vlIndex)).HelpContextID

        Next vlIndex

        Exit Sub

subPoeHelpContexIdObjetos_Err:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Select Case LannoLia.modTALMERIA.supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                LannoLia.modTALMERIA.supLimpaForm(Nothing)

        End Select

    End Sub

End Module
