Imports PrilaLio.SUForm
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL
Imports VBLibrary.VBRUN
Imports VBLibrary
Imports IXRORA.Negocio
Imports IXRORA.Controlador
Imports IXRORA.Dominio
Imports System.ServiceModel
Imports DRAVIREL.Integracao.Contracts
Imports DRAVIREL.Integracao.Proxies
Imports DRAVIREL.Integracao.Contracts.DTO

Partial Class frmPessoa
    Inherits PrilaLio.SUForm


#Region " Declarações Globais "

#End Region

#Region " Geral - Comuns aos Ativos e Passivos "

    ''' <summary>
    ''' Saves the person in a fixed order: field checks, case and court links, address,
    ''' authorization, then one transaction. Every check before supBeginTrans leaves with a plain
    ''' Exit Sub because nothing is open yet. After it, every failure path must call supRollback
    ''' before CancelaGravacao.
    ''' </summary>
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Dim snpPessoa As DAORecordset

        On Error GoTo TrataErro

        'verifica a permissão de gravação do usuário

        If Not supPermiteGravacao(Me, False, True) Then
            Exit Sub
        End If

        'verifica o nome da pessoa 

        If Not supCampoPreenchido(msknmPessoa) Then
            Exit Sub
        End If

        'verifica o apelido

        If Not supCampoPreenchido(msknaPessoa) Then
            Exit Sub
        End If

        'verifica se é pessoa física

        If optFisica.Value Then

            'verifica se o cpf foi informado e se é válido

            If msknrCPF.Text <> "" Then

                If Not supValidaCPF(msknrCPF) Then

                    supSMsgBox("Número do CPF inválido!", vbExclamation)

                    Call supVoltaCampo(msknrCPF)

                    Exit Sub
                End If
            End If
            ' OAB number and OAB state must be given together: either one filled makes the other
            ' mandatory.
            If msknrOAB.Text <> "" Then
                'se o mskrOAB estiver preenchido é obrigatório informar o estado
                If Not supCampoPreenchido(msksgOAB) Then
                    Exit Sub
                End If
            End If
            If msksgOAB.Text <> "" Then
                'se o sgOAB estiver preenchido é obrigatório informar o numero
                If Not supCampoPreenchido(msknrOAB) Then
                    Exit Sub
                End If

            End If
            ' A procurador needs both the OAB number and the OAB state, even when both are blank.
            If chkProcurador.Value = CheckBoxConstants.vbChecked Then
                'se é procurador
                If Not supCampoPreenchido(msknrOAB) Then
                    Exit Sub
                End If
                If Not supCampoPreenchido(msksgOAB) Then
                    Exit Sub
                End If
            End If
            'se o combo nacionalidade estiver nulo
            If cmbNacionalidade.ListIndex = 0 Then
                'atrubui o codigo 3=Ignorada
                cmbNacionalidade.ListIndex = 3
            End If

            'verifica a naturalidade
            If msksgEstadoNaturalidade.Text = "" Then
                'pega o codigo da uf ni
                glbSQL = "SELECT sgUF FROM UnidadeFederacao WHERE SgUF = ""NI"""

                'criar snapshot
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpUF) Then
                    Exit Sub
                End If

                ' When the NI state row exists it becomes the default birthplace; without that row
                ' the field is mandatory.
                If Not snpUF.EOF Then
                    msksgEstadoNaturalidade.Text = snpUF("sgUF").Value
                Else
                    'se o codigo ni nao estiver no banco coloca a msg
                    supSMsgBox("É obrigatório informar a naturalidade!", vbExclamation)
                    Call supVoltaCampo(msksgEstadoNaturalidade)
                    Exit Sub
                End If
            End If

            'se o sexo não estiver preenchido grava Ignorado
            If cmbSexo.ListIndex = 0 Then
                cmbSexo.ListIndex = 3
            End If
            'se o estado civil não estiver preenchido grava não informado
            If cmbEstadoCivil.ListIndex = 0 Then
                cmbEstadoCivil.ListIndex = 6
            End If
            'verifica se a pessoa é advogado e se ja existe pessoa advogado cadastrada com este número de OAB
            glbSQL = "Select * from Advogado where nrOAB = """ & Replace(Trim(msknrOAB.Text), """", """""") & """"
            ' When editing, the person's own row is excluded so an unchanged OAB number does not
            ' match itself.
            If mskcdPessoa.Text <> "" Then
                glbSQL = glbSQL & " AND cdPessoa <> " & Val(mskcdPessoa.Text)
            End If
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoa) Then
                Exit Sub
            End If
            If Not snpPessoa.EOF Then
                supSMsgBox("Este número de OAB já pertence a pessoa com o código número " & snpPessoa("cdPessoa").Value & "!", vbExclamation)
                snpPessoa.Close()
                Call supVoltaCampo(msknrOAB)
                Exit Sub
            Else
                snpPessoa.Close()
                If Not locNovoRegistro Then
                    ' For an existing person, clearing both OAB fields is refused while the person
                    ' is linked as lawyer (InTipoPessoa 4) in any case.
                    If Trim(msknrOAB.Text) = "" And Trim(msksgOAB.Text) = "" Then
                        'verifica se está vinculada como advogado no processo 
                        glbSQL = "SELECT CdProcesso FROM PessoaProcesso"
                        glbSQL = glbSQL & " WHERE CdPessoa = " & Val(mskcdPessoa.Text)
                        glbSQL = glbSQL & " AND InTipoPessoa = 4"

                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
                            ' These lookups run before supBeginTrans, so leaving here needs no
                            ' rollback.
                            GoTo TrataErro
                        End If

                        If Not glbSnapShot.EOF Then
                            supSMsgBox("Alteração não permitida. A pessoa informada está definida como Advogado no processo " & glbSnapShot("cdProcesso").Value & ".", vbExclamation)
                            Call glbSnapShot.Close()
                            VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
                            Call supVoltaCampo(msknrOAB)
                            Exit Sub
                        Else
                            Call glbSnapShot.Close()
                        End If
                    End If

                    'verifica se esta vinculada como procurador no processo 
                    If chkProcurador.Value = CheckBoxConstants.vbUnchecked Then
                        glbSQL = "SELECT CdProcesso FROM PessoaProcesso"
                        glbSQL = glbSQL & " WHERE CdPessoa = " & Val(mskcdPessoa.Text)
                        glbSQL = glbSQL & " AND InTipoPessoa = 3"

                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
                            GoTo TrataErro
                        End If

                        If Not glbSnapShot.EOF Then
                            supSMsgBox("Alteração não permitida. A pessoa informada está definida como Procurador no processo " & glbSnapShot("cdProcesso").Value & ".", vbExclamation)
                            Call glbSnapShot.Close()
                            VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
                            Call supVoltaCampo(chkProcurador)
                            Exit Sub
                        Else
                            Call glbSnapShot.Close()
                        End If
                    End If

                    'verificar se essa pessoa é vinculada ao juiz

                    If cmbJuiz.ListIndex = 0 Then
                        glbSQL = "SELECT CdPessoa FROM JuizVara WHERE CdPessoa = " & Val(mskcdPessoa.Text)
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
                            GoTo TrataErro
                        End If
                        If Not glbSnapShot.EOF Then
                            supSMsgBox("Alteração não permitida. A pessoa informada está definida como Juiz na funcionalidade Vara.", vbExclamation)
                            Call glbSnapShot.Close()
                            VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
                            Call supVoltaCampo(cmbJuiz)
                            Exit Sub
                        Else
                            Call glbSnapShot.Close()
                        End If
                    End If
                End If
            End If
        End If
        ' Only a pessoa jurídica is checked for the state registration. The check names tab 0 of
        ' tabPessoa so the user is taken to the page holding the field.
        If optJuridica.Value Then

            'verifica se o número da inscrição estadual foi apontado

            If Not supCampoPreenchidoTab(mskinscEstadual, tabPessoa, 0) Then
                Exit Sub
            End If
        End If

        ' The address is checked before the authorization prompt, so an incomplete address never
        ' asks for authorization.
        If Not funVerificaEnderPreenchido Then
            Exit Sub
        End If
        'verifica se a autorização para incluir ou alterar Pessoas foi concedida

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then
            Exit Sub
        End If

        ' From here on, any failed step rolls back and then clears the whole form, so the typed
        ' data is lost and must be entered again.
        supBeginTrans()

        'bloqueia todas as tabelas do banco
        If Not funBloqueiaQualquerBanco(Nothing, "Pessoa") Then
            supRollback()
            GoTo CancelaGravacao
        End If

        If locNovoRegistro Then
            'verifica se o codigo da pessoa é nulo
            If Val(mskcdPessoa.Text) = 0 Then

                ' A code is generated only when the field is blank or zero; a typed code is kept.
                ' Example: highest stored code 41 gives 42.
                mskcdPessoa.Text = ProxSequencia()

            End If

            Call subIncluirPessoas()

            ' glbSQL here holds the statement built by subIncluirPessoas, so nothing may reassign
            ' glbSQL between that call and this one.
            If Not supCreateRecordset(glbSQL, 0, _
                                  glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_DYNASET, glbPlataforma) Then
                supRollback()
                GoTo CancelaGravacao
            End If

            'Log de Atualizacao!
            If Not supLogAtualizacao(mdiPrincipal.mnuManPessoas, "INC Pessoa-cdPessoa:" & mskcdPessoa.Text) Then
                supRollback()
                GoTo CancelaGravacao
            End If

        Else

            Call subAlterarPessoas()

            ' Same rule as the insert path: glbSQL must still hold the statement built by
            ' subAlterarPessoas.
            If Not supCreateRecordset(glbSQL, 0, _
                                  glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_DYNASET, glbPlataforma) Then
                supRollback()
                GoTo CancelaGravacao
            End If

            'Log de Atualizacao!
            If Not supLogAtualizacao(mdiPrincipal.mnuManPessoas, "ALT Pessoa-cdPessoa:" & mskcdPessoa.Text) Then
                supRollback()
                GoTo CancelaGravacao
            End If
        End If

        'Inclui endereco
        If Not funIncluirEnderecos() Then
            supRollback()
            GoTo CancelaGravacao
        End If

        ' Lawyer rows are written only for a pessoa física; a pessoa jurídica never reaches
        ' funIncluirAdvogados.
        If optFisica.Value Then

            'Inclui advogado
            If Not funIncluirAdvogados() Then

                supRollback()
                GoTo CancelaGravacao
            End If

        End If

        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbHourglass

        supCommitTrans()
        ' The generated code is shown only for new records where locNovaPessoaInformada is False.
        ' It is shown before supLimpaForm, while the field still holds the code.
        If locNovoRegistro And Not locNovaPessoaInformada Then
            supSMsgBox("Código da Pessoa: " & Me.mskcdPessoa.Text & "!", vbExclamation)

        End If

        Call supLimpaForm(Me)

        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        locNovaPessoaInformada = False

        Exit Sub

' Reached only after supRollback; the form is cleared so the user starts again from an empty
' screen.
CancelaGravacao:
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        Call supLimpaForm(Me)
        Exit Sub

TrataErro:
        'amarrar o tratamento padrão de erro do visual basic

        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault

        ' Result 1 resumes at the failing statement, 2 clears the form, and any other value leaves
        ' the form as it is.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault

    End Sub

#End Region


    ''' <summary>
    ''' Returns the highest cdPessoa plus one, or 1 when the table is empty and MAX gives Null.
    ''' Example: codes 1, 5 and 9 give 10.
    ''' </summary>
    Private Function ProxSequencia() As Integer
        On Error GoTo TrataErro


        Dim sSQL As String

        sSQL = "Select Max(cdPessoa) as MaxcdPessoa from Pessoa "

        ProxSequencia = 1

        ' A nonzero result from supCreateRecordset is raised as error 32000 so it goes through
        ' TrataErro.
        If supCreateRecordset(sSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then
            Err.Raise(32000)
        End If

        If Not IsNull(glbSnapShot("MaxcdPessoa")) Then
            ProxSequencia = glbSnapShot("MaxcdPessoa").Value + 1
        End If

        glbSnapShot.Close()

        Exit Function
TrataErro:

        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)

        End Select
    End Function

    ''' <summary>
    ''' Resets the screen to a blank pessoa física entry. Grava and Exclui stay disabled until the
    ''' normal flow enables them again.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        On Error GoTo TrataErro

        'disabilita os botoes abaixo do fluxo normal ao limpar o form
        sbbButtonBar.ButtonEnabled("Grava") = False
        'Botao Exclui
        sbbButtonBar.ButtonEnabled("Exclui") = False
        'limpar todos os campos
        mskcdPessoa.Clear()
        msknmPessoa.Clear()
        msknaPessoa.Clear()
        ' Física is selected before the jurídica frame is hidden and its fields are disabled, so
        ' the visible frame matches the option.
        optFisica.Value = True
        'torna o frame de Fisica visible
        frmDadosCadFisica.Visible = True
        'torna o frame de documentos fisica visible
        frmDocFisica.Visible = True
        'torna o frame de juridica invisivel
        frmDadosCadJuridica.Visible = False
        'torna os campos juridica inabilitados
        msknrCNPJ.Enabled = False
        mskdtAbertura.Enabled = False
        mskinscEstadual.Enabled = False

        chkProcurador.Value = CheckBoxConstants.vbUnchecked
        msknrCPF.Clear()
        msknrCNPJ.Clear()
        msknrIdentidade.Clear()
        msknmOrgaoIdentidade.Clear()
        msksgIdentidade.Clear()
        msknrCartProfissional.Clear()
        msknrSerieCartProfissional.Clear()
        mskdtCartProfissional.Clear()
        msknrPIS.Clear()
        mskdtCadastroPIS.Clear()
        msknrTitulo.Clear()
        msknrZona.Clear()
        msknrSecao.Clear()
        cmbEstadoCivil.ListIndex = 0
        cmbNacionalidade.ListIndex = 0
        msksgEstadoNaturalidade.Clear()
        cmbSexo.ListIndex = 0
        'limpa os campos de data
        mskdtNascimento.Clear()
        mskdtAbertura.Clear()
        msknmMae.Clear()
        msknmPai.Clear()

        lbldtultimaAtualFisica.Caption = ""
        lbldtultimaAtualJuridica.Caption = ""

        'Inicializacao dos campos do AdvogadoJudex
        mskinscEstadual.Clear()
        cmbJuiz.ListIndex = 0
        cmbDefienteFisico.ListIndex = 0
        msknrOAB.Clear()
        msksgOAB.Clear()
        mskContrGlobal.Clear()

        locNovaPessoaInformada = False

        tabEndereco.Tab = 0

        ' Indexes 0 to 2 cover the three address slots; every address control array is cleared for
        ' each of them.
        For glfContador = 0 To 2
            mskcdMunicipio(glfContador).Clear()
            mskdsComplemento(glfContador).Clear()
            msknrImovel(glfContador).Clear()
            msknrImovelExtra(glfContador).Clear()
            msknrTelResidencial(glfContador).Clear()
            msknrTelComercial(glfContador).Clear()
            msknrCel(glfContador).Clear()
            msknrFax(glfContador).Clear()
            mskdsEmail(glfContador).Clear()
            mskdsBairroExtra(glfContador).Clear()
            mskdsLogradouroExtra(glfContador).Clear()
            mskcdCep(glfContador).Clear()
            mskcdLogradouro(glfContador).Clear()
            msknrSegmento(glfContador).Clear()
            lblCep(glfContador).Caption = ""
            lblnmBairro(glfContador).Caption = ""
            lbldsSegmento(glfContador).Caption = ""
            panLocalExtra(glfContador).Visible = False
            panLogradouro(glfContador).Visible = True
            ' Each slot's e-mail picture is reset to the second image of its list and disabled.
            picEmailHabilitado(glfContador).Picture = imgEmail(glfContador).ListImages(2).ExtractIcon
            picEmailHabilitado(glfContador).Enabled = False
        Next

        ' The code field is enabled again so the next person can be typed or looked up.
        mskcdPessoa.Enabled = True

        Call supVoltaCampo(mskcdPessoa)
        tabPessoa.Tab = 0

        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub

TrataErro:
        'amarrar o tratamento padrão de erro do visual basic

        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)

        End Select

    End Sub

    Private Sub Form_Load()

        On Error GoTo TrataErro

        Call subPoeHelpContexIdObjetos(Me)

        Call supAtribuiPermissaoBotoes(Me)

        Call supTornaLabelTransparente(Me)

        Call supCentralizaForm(Me)

        glfprimeiraVez = True ' Este obj é o que mantem o controle para mudança de aba.

        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub

TrataErro:
        'amarrar o tratamento padrão de erro do visual basic

        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)

        End Select

    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)
    End Sub

    ''' <summary>
    ''' The street list is filtered by municipality, so a municipality code is required first.
    ''' glbItemSelect carries the municipality code into funConsultaTabela and the chosen street
    ''' code back out. Empty means nothing was picked.
    ''' </summary>
    Private Sub mskcdLogradouro_ButtonClick(ByRef Index As Short)

        On Error GoTo TrataErro

        'veifica se o código do município foi preenchido

        If Not supCampoPreenchido(mskcdMunicipio(Index)) Then
            Exit Sub
        End If
        'atribui uma referência à variável global
        'para que a lista seja apontada para o código do
        'municipio

        glbItemSelect = mskcdMunicipio(Index).Text

        funConsultaTabela("Logradouro")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdLogradouro(Index).Text = glbItemSelect
            ' Tab moves focus off the field, so its Leave handling validates the picked code.
            Call SendKeys("{Tab}", False)
        End If

        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub
TrataErro:

        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)

        End Select

    End Sub

    ''' <summary>
    ''' A blank or zero street code switches the slot to free-text address entry. A positive code
    ''' loads the street from the registry. A negative code matches neither branch and leaves the
    ''' panels unchanged.
    ''' </summary>
    Private Sub mskcdLogradouro_Leave(ByRef Index As Short)
        Dim snpLogradouro, snpSegmento, snpTpLogradouro, snpBairro As DAORecordset

        On Error GoTo TrataErro

        'FUNÇÃO VERIFICARÁ SE O CÓDIGO DO LOGRADOURO É VALIDO

        If Not supValidaCampo(mskcdLogradouro(Index)) Then
            Exit Sub
        End If

        ' A street code without a municipality is discarded and focus goes back to the
        ' municipality.
        If mskcdLogradouro(Index).Text <> "" Then

            'VERIFICA SE O CÓDIGO DO MUNICÍPIO FOI PREENCHIDO

            If mskcdMunicipio(Index).Text = "" Then
                supSMsgBox("M0001 - Este campo tem conteúdo obrigatório!", vbExclamation)
                mskcdLogradouro(Index).Text = ""
                Call supVoltaCampo(mskcdMunicipio(Index))
                Exit Sub
            End If
        End If

        If Val(mskcdLogradouro(Index).Text) = 0 Then
            mskcdLogradouro(Index).Text = ""
            'torna o painel do local extra visivel
            panLocalExtra(Index).Visible = True
            'torna o painel do logradouro invisivel
            panLogradouro(Index).Visible = False
            'inicializa o codigo do logradouro
            mskcdLogradouro(Index).Text = ""
            'inicializa o numero do segmento
            msknrSegmento(Index).Text = ""
            'inicializa o numero do imovel
            msknrImovel(Index).Text = ""
            'volta o foco para logradouro extra
            Call supVoltaCampo(mskdsLogradouroExtra(Index))
        ElseIf Val(mskcdLogradouro(Index).Text) > 0 Then
            'torna o painel do local extra invisivel
            panLocalExtra(Index).Visible = False
            'torna o painel do logradouro visivel
            panLogradouro(Index).Visible = True
            'inicializa o local extra caso tenha sido mudado
            mskdsLogradouroExtra(Index).Text = ""
            ' Free-text values are cleared so they do not stay beside a street chosen from the
            ' registry.
            msknrImovelExtra(Index).Text = ""
            mskdsBairroExtra(Index).Text = ""
            mskcdCep(Index).Text = ""
            'atribui ao glbsql o código do município e do logradouro
            'para ver se já existe na tabela logradouro
            glbSQL = "Select naLogradouro from Logradouro where cdMunicipio = " & Val(mskcdMunicipio(Index).Text)
            glbSQL = glbSQL & " AND cdLogradouro = " & Val(mskcdLogradouro(Index).Text)

            'cria o recordset de logradouro
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, _
                                LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpLogradouro) Then
                ' If the street lookup fails, the handler simply returns and leaves the panels as
                ' set above.
                Exit Sub
            End If
            'quando existir o registro que veio da tabela de logradouro ele
            'executa a leitura das tabelas de segmento e bairro

            If Not snpLogradouro.EOF Then
                'armazena na variável o nome do logradouro
                loclblLogradouro = snpLogradouro("naLogradouro").Value
                'fecha o recordset logradouro
                Call snpLogradouro.Close()
                'pega o numero do segmento a descrição do segmento  o codigo do
                'tipo do logradouro o codigo do bairro e o codigo do cep
                'A FUNÇÃO DEVERÁ LER OS NOMES DE BAIRROS PELO CÓDIGO DO BAIRRO
                'Montar o sql para pegar o numero do segmento a descrição do segmento  o codigo do
                'tipo do logradouro o codigo do bairro e o codigo do cep
                glbSQL = "Select NrSegmento,DsSegmento,cdTpLogradouro,CdBairro,cdCep from PosicaoLogradouro where cdmunicipio = " & Val(mskcdMunicipio(Index).Text)
                glbSQL = glbSQL & " AND cdLogradouro = " & Val(mskcdLogradouro(Index).Text) & " order by nrSegmento"

                'monta o snapshot com a tabela segmento
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, _
                                    LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpSegmento) Then
                    Exit Sub
                End If
                'verificar se o segmento existe
                If snpSegmento.EOF Then
                    supSMsgBox("Não existe segmento para este logradouro!", vbExclamation)
                    Call supVoltaCampo(mskcdLogradouro(Index))
                    'fecha o recordset segmento caso a consulta não for bem sucedida
                    Call snpSegmento.Close()
                ElseIf snpSegmento.RecordCount = 1 Then
                    'pega o nro do segmento
                    msknrSegmento(Index).Text = snpSegmento("nrSegmento").Value
                    'pega a descrição do segmento
                    lbldsSegmento(Index).Caption = If(snpSegmento("DsSegmento").Value <> "", _
                                                        Trim(snpSegmento("DsSegmento").Value), "")
                    'pega o cep do logradouro
                    lblCep(Index).Caption = VB6Methods.Format6(snpSegmento("cdCep").Value, "#####-###", 0, 0)
                    'pega o nome do tipo do logradouro
                    glbSQL = "Select naTpLogradouro from TipoLogradouro where cdTpLogradouro = " & snpSegmento("cdTpLogradouro").Value
                    'monta o Recordset com a tabela tipo Logradouro
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, _
                                        LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTpLogradouro) Then
                        Exit Sub
                    End If
                    ' An unknown street type leaves the type name empty instead of stopping the
                    ' lookup.
                    If snpTpLogradouro.EOF Then
                        loclblTpLogradouro = ""
                    Else
                        loclblTpLogradouro = snpTpLogradouro("naTpLogradouro").Value
                    End If

                    'A FUNÇÃO DEVERÁ LER OS NOMES DE BAIRROS PELO CÓDIGO DO BAIRRO
                    'para pegar o nome do bairro
                    glbSQL = "Select nmBairro From Bairro where cdMunicipio = " & Val(mskcdMunicipio(Index).Text)
                    glbSQL = glbSQL & " AND cdBairro = " & snpSegmento("cdBairro").Value

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, _
                                        LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpBairro) Then
                        Exit Sub
                    End If

                    ' An unknown neighbourhood code shows a placeholder text instead of stopping
                    ' the lookup.
                    If snpBairro.EOF Then
                        lblnmBairro(Index).Caption = "Bairro não cadastrado"
                    Else
                        lblnmBairro(Index).Caption = snpBairro("nmBairro").Value
                    End If
                    'atribui à variavel o nome do logradouro e o tipo do logradouro,
                    'pois se busca logradouro com um codigo não temos a descrição
                    mskcdLogradouro(Index).Description = loclblLogradouro & " " & loclblTpLogradouro
                    Call snpBairro.Close()
                    Call snpSegmento.Close()
                    ' With the segment resolved, the next entry is the house number.
                    Call msknrImovel(Index).SetFocus()
                ElseIf snpSegmento.RecordCount > 1 Then
                    Call snpSegmento.Close()

                    ' With several segments, the picker opens only when no segment is filled in
                    ' yet; otherwise focus goes to the existing number so the user can confirm it.
                    If Val(msknrSegmento(Index).Text()) = 0 Then
                        Call msknrSegmento_ButtonClick(Index)
                    Else
                        Call supVoltaCampo(msknrSegmento(Index))
                    End If

                Else
                    supSMsgBox("Segmento não cadastrado!", vbExclamation)
                    Call supVoltaCampo(msknrSegmento(Index))
                End If
            Else
                ' A street code not registered for this municipality keeps focus on the code
                ' field.
                supSMsgBox("Logradouro não cadastrado!", vbExclamation)
                Call supVoltaCampo(mskcdLogradouro(Index))
            End If
        End If


        Exit Sub

TrataErro:
        'amarrar o tratamento padrão de erro do visual basic

        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

#Region " Tratamento das Variáveis "

#End Region
End Class
