#Region " Option "

Option Strict Off
Option Explicit On

#End Region

#Region " Imports "

Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports VBLibrary
Imports VBLibrary.VBRUN
Imports LannoLia
Imports VisualBasic6_Support

#End Region

#Region " Classe "

Partial Friend Class frmConsultaProcessos
    Inherits PrilaLio.SUForm

#Region " Atributos "

    ' Objetos de acesso a dados

    ' Coleções

    ' Constantes locais

#End Region

#Region " Controles "

#End Region

    Private Sub mskcdOrgao_ClickButton() Handles mskcdOrgao.ButtonClick
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Evento....: mskcdOrgao_ClickButton
        ' Objetivo..: Procura por cdorgao ou /nmorgao
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''
        On Error GoTo L0

        ' Chama procura Tabela
        funConsultaTabela("Orgao")

        ' Volta ao campo
        supVoltaCampo(mskcdOrgao)

        ' Coloca resultado no campo
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdOrgao.Text = glbItemSelect
            ' Faz Tab
            SendKeys("{Tab}", False)
        End If

        Exit Sub
L0:
        ' The cursor is reset before the error dialog, so the hourglass is not left on screen.
        Screen6.MousePointer = MousePointerConstants.vbDefault

        ' supVerificaErro picks the recovery. 1 runs Resume, which executes the failing statement
        ' again, so an error that keeps recurring repeats while 1 is returned. 2 clears the whole
        ' form. Any other value just leaves the event.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskcdOrgao_Leave() Handles mskcdOrgao.Leave
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Evento....: mskcdOrgao_Leave
        ' Objetivo..: Valida informação de orgao
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''
        On Error GoTo L0

        ' Valida Mascara
        If Not supValidaCampo(mskCdArea) Then Exit Sub
        If Not supValidaCampo(mskCdTipoAcao) Then Exit Sub
        If Not supValidaCampo(mskcdOrgao) Then Exit Sub

        If mskcdOrgao.Text <> "" Then
            ' Tenta achar o Nome do orgao
            lblOrgao.Caption = ProcuraOrgao(mskcdOrgao.Text)

            ' An empty name from ProcuraOrgao means the code is not on file.
            If lblOrgao.Caption = "" Then
                supSMsgBox("Órgão não cadastrado!", vbExclamation + vbOKOnly)

                ' Volta foco para o campo
                supVoltaCampo(mskcdOrgao)
            End If
        Else
            lblOrgao.Caption = ""
        End If

        Exit Sub
L0:
        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskcdPessoa_ClickButton() Handles mskCdPessoa.ButtonClick
        On Error GoTo L0

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Carrega o procurador de Pessoa
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        ' Chama proc da tabela
        funConsultaTabela("Pessoa")
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskCdPessoa.Text = glbItemSelect
            ' Faz Tab
            SendKeys("{Tab}", False)
        End If

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub
L0:
        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskcdPessoa_Leave() Handles mskCdPessoa.Leave
        Dim snpPessoa As DAORecordset
        Dim lngCdPessoa As Long
        On Error GoTo L0

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Na saida do campo , procura por codigo ou cpf/cnpj caso seja encontrado o CPF/CNPJ 
        ' será substituido pelo codigo da pessoa para fins de selecao
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        ' Limpa informações 
        lstTipoPessoa.Clear()
        lblNmPessoa.Caption = ""

        If Not supValidaCampo(mskCdPessoa) Then Exit Sub

        If mskCdPessoa.Text <> "" Then
            ' Verifica se foi passado o cpf/cnpj
            If mskCdPessoa.Text.Length > 7 Then

                ' Aceita somente valor numérico no SQL
                If Not Long.TryParse(mskCdPessoa.Text, lngCdPessoa) Then
                    Screen6.MousePointer = MousePointerConstants.vbDefault
                    Exit Sub
                End If

                ' Formata o SQL para verificar se existe somente um codigo para o CPF/CNPJ
                glbSQL = "SELECT cdPessoa FROM Pessoa WHERE nrCnpjCpf = " & lngCdPessoa
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoa) Then
                    Screen6.MousePointer = MousePointerConstants.vbDefault
                    Exit Sub
                End If

                If Not snpPessoa.EOF Then
                    ' More than one row means the number is ambiguous. The chooser is opened,
                    ' seeded with the typed text through glbItemSelect.
                    If snpPessoa.RecordCount > 1 Then

                        ' fecha a tabela de banco de dados
                        snpPessoa.Close()

                        ' glbItemSelect works both ways. It is set before funConsultaTabela as the
                        ' search argument and read afterwards as the chosen value.
                        glbItemSelect = mskCdPessoa.Text
                        funConsultaTabela("Pessoa_CPFCNPJ")
                        If Not String.IsNullOrEmpty(glbItemSelect) Then
                            ' If the chooser returns nothing, the typed text stays in the field
                            ' and is checked by ProcuraPessoa below.
                            mskCdPessoa.Text = glbItemSelect
                        End If

                    Else
                        ' Substitui o Cpfcgc pelo codigo da pessoa
                        mskCdPessoa.Text = snpPessoa("cdPessoa").Value

                        ' fecha a tabela de banco de dados
                        snpPessoa.Close()

                    End If
                Else
                    ' fecha a tabela de banco de dados
                    snpPessoa.Close()

                    ' CPF não encontrado apresenta a mensagem abaixo.
                    supSMsgBox("CPF/CNPJ não encontrado!", vbExclamation + vbOKOnly)

                    ' Volta foco para o campo
                    supVoltaCampo(mskCdPessoa)
                    Exit Sub
                End If
            End If

            ' Pega o Nome da pessoa
            lblNmPessoa.Caption = ProcuraPessoa(mskCdPessoa.Text)

            ' The name check is repeated after any CPF/CNPJ swap, because the field may now hold a
            ' code from the chooser.
            If lblNmPessoa.Caption = "" And mskCdPessoa.Text <> "" Then
                supSMsgBox("Pessoa não cadastrada!", vbExclamation + vbOKOnly)

                ' Volta foco para o campo
                supVoltaCampo(mskCdPessoa)
                Exit Sub
            
            Else
                ' Monta a listbox com os tipos de pessoa
                Call MontaListBoxTipoPessoa()

            End If
        Else
            lblNmPessoa.Caption = ""
        End If

        Exit Sub
L0:
        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Appends one list entry per TipoPessoa row, in dsTipoPessoa order. The code inTipoPessoa is
    ''' kept in ItemData. There is no handler here, so a runtime error goes to the active handler of
    ''' the calling event.
    ''' </summary>
    Sub MontaListBoxTipoPessoa()
        Dim snpTabela As DAORecordset

        glbSQL = "SELECT * FROM TipoPessoa ORDER BY dsTipoPessoa"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTabela) Then
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If

        Do While Not snpTabela.EOF
            lstTipoPessoa.AddItem(snpTabela("dsTipoPessoa").Value, -1)
            ' NewIndex is the position of the item just added, which pairs each description with
            ' its own code.
            lstTipoPessoa.ItemData(lstTipoPessoa.NewIndex) = snpTabela("inTipoPessoa").Value
            snpTabela.MoveNext()
        Loop

        ' fecha a tabela de banco de dados
        snpTabela.Close()
    End Sub

    Private Sub mskCdTipoAcao_ClickButton() Handles mskCdTipoAcao.ButtonClick
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Evento....: mskCdTipoAcao_ClickButton
        ' Objetivo..: Procura por cdTipoAcao ou /nmTipoAcao
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''
        On Error GoTo L0

        ' Verifica preenchimento do código da Area
        If Not supCampoPreenchido(mskCdArea) Then Exit Sub

        ' Passa o código da Area para a procura
        glbItemSelect = mskCdArea.Text

        ' Chama procura Tabela TipoAcao
        funConsultaTabela("TipoAcao")

        ' Coloca resultado no campo
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskCdTipoAcao.Text = glbItemSelect
            ' Faz Tab
            SendKeys("{TAB}", False)
        End If

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub
L0:
        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskCdTipoAcao_Leave() Handles mskCdTipoAcao.Leave
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Evento....: mskCdTipoAcao_Leave
        ' Objetivo..: Valida informação de cdTipoAcao
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''
        On Error GoTo L1

        ' Valida Mascara
        If Not supValidaCampo(mskCdArea) Then Exit Sub
        If Not supValidaCampo(mskCdTipoAcao) Then Exit Sub

        If mskCdTipoAcao.Text <> "" Then

            ' Verifica se codigo da area esta preenchido
            If Not supCampoPreenchido(mskCdArea) Then
                mskCdTipoAcao.Text = ""
                Exit Sub
            End If
        Else
            lblTipoAcao.Caption = ""
        End If

        If mskCdTipoAcao.Text <> "" Then
            ' Chama procura Tabela TipoAcao
            lblTipoAcao.Caption = ProcuraTipoAcao(mskCdArea.Text, mskCdTipoAcao.Text)

            If lblTipoAcao.Caption = "" Then
                supSMsgBox("Tipo de Ação não cadastrado!", vbExclamation + vbOKOnly)

                ' Volta foco para o campo
                supVoltaCampo(mskCdTipoAcao)
            End If
        End If

        Exit Sub
L1:
        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskcdVara_ClickButton() Handles mskcdVara.ButtonClick
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'Carrega procura de Vara
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        On Error GoTo L0

        ' verifica a existencia do preenchimento anterior
        If Not supCampoPreenchido(mskcdOrgao) Then
            Exit Sub
        End If

        ' The orgao code goes to the chooser through glbItemSelect to limit the list.
        glbItemSelect = mskcdOrgao.Text

        'Chama proc da tabela
        funConsultaTabela("Vara")
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdVara.Text = glbItemSelect
            ' Faz Tab
            SendKeys("{TAB}", False)
        End If

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Exit Sub
L0:
        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskcdVara_Leave() Handles mskcdVara.Leave
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Na saida do campo , procura por codigo ou Nome
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        On Error GoTo L0

        ' Valida Mascara
        If Not supValidaCampo(mskcdVara) Then Exit Sub

        If mskcdVara.Text <> "" Then

            ' Verifica entrada de dados na unidade administrativa
            If Not supCampoPreenchido(mskcdOrgao) Then
                mskcdVara.Text = ""
                Exit Sub
            End If

            ' Procura o nome da vara
            lblVara.Caption = ProcuraVara(mskcdOrgao.Text, mskcdVara.Text)

            If lblVara.Caption = "" Then
                supSMsgBox("Vara não cadastrada!", vbExclamation + vbOKOnly)

                ' Volta foco para o campo
                supVoltaCampo(mskcdVara)
            End If
        Else
            lblVara.Caption = ""
        End If

        Exit Sub
L0:
        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskcdProcessoFinal_ClickButton() Handles mskcdProcessoFinal.ButtonClick
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Evento....: mskcdProcessoFinal_ClickButton
        ' Objetivo..: Procura pelo código externo do processo.
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        On Error GoTo L1

        ' Verifica o processo inicial
        If Not supCampoPreenchido(mskcdProcessoInicial) Then Exit Sub

        'Chama proc da Pessoa_Processo
        funConsultaTabela("Pessoa_Processo")
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdProcessoFinal.Text = glbItemSelect
            ' Faz Tab
            SendKeys("{TAB}", False)
            ' Both branches leave here, so L1 is reached only through an error.
            Exit Sub
        Else
            ' Volta foco para o campo
            supVoltaCampo(mskcdProcessoFinal)

            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If
L1:
        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskcdProcessoInicial_ClickButton() Handles mskcdProcessoInicial.ButtonClick
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Evento....: mskcdProcessoInicial_ClickButton
        ' Objetivo..: Procura pelo código externo do processo.
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        On Error GoTo L1

        'Chama proc da Pessoa_Processo
        funConsultaTabela("Pessoa_Processo")
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdProcessoInicial.Text = glbItemSelect
            ' Faz Tab
            SendKeys("{TAB}", False)
            ' Both branches exit, so L1 runs only on an error.
            Exit Sub
        Else
            ' Volta foco para o campo
            supVoltaCampo(mskcdProcessoInicial)

            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If
L1:
        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskcdProcessoInicial_Leave() Handles mskcdProcessoInicial.Leave
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Evento....: mskcdProcessoInicial_Leave
        ' Objetivo..: Recusa processo inicial maior que o processo final.
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        On Error GoTo L1

        If Not supValidaCampo(mskcdProcessoInicial) Then Exit Sub

        ' Checked only against a final number already given, as subSelecionaProcessos does.
        If Val(mskcdProcessoFinal.Text) > 0 And Val(mskcdProcessoInicial.Text) > Val(mskcdProcessoFinal.Text) Then
            supSMsgBox("Processo inicial não pode ser maior que processo final!", vbExclamation)
            supVoltaCampo(mskcdProcessoInicial)
        End If
        Exit Sub
L1:
        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskcdProcessoFinal_Leave() Handles mskcdProcessoFinal.Leave
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Evento....: mskcdProcessoFinal_Leave
        ' Objetivo..: Recusa processo final menor que o processo inicial.
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        On Error GoTo L1

        If Not supValidaCampo(mskcdProcessoFinal) Then Exit Sub

        If mskcdProcessoFinal.Text <> "" And Val(mskcdProcessoInicial.Text) > Val(mskcdProcessoFinal.Text) Then
            supSMsgBox("Processo inicial não pode ser maior que processo final!", vbExclamation)
            supVoltaCampo(mskcdProcessoFinal)
        End If
        Exit Sub
L1:
        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

#Region "Abas Consulta"

    Private Sub cmdSequenciaAnterior_Click() Handles cmdSequenciaAnterior.Click
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Evento....cmdSequenciaAnterior_Click
        ' Objetivo..: Le o andamento anterior da pessoa carregada
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        On Error GoTo L0

        ' The move only runs while this button holds the keyboard focus. A Click raised while
        ' focus is on another control returns at once and leaves the cursor where it is.
        If GetFocus() <> cmdSequenciaAnterior.hWnd Then Exit Sub

        Screen6.MousePointer = MousePointerConstants.vbHourglass

        If Not snpAndamento.BOF Then
            snpAndamento.MovePrevious()
            
            ' Verifica se chegou no inicio da tabela
            If Not snpAndamento.BOF Then

                ' Formata campos do andamento
                PreencheCamposAndamento()
            Else
                ' MovePrevious from the first row leaves the cursor at BOF. MoveFirst puts it back
                ' on a real row, so the next Anterior or Posterior works and the shown movement
                ' stays the first.
                snpAndamento.MoveFirst()
                supSMsgBox("Inicio de arquivo!", vbExclamation)
            End If
        Else
            supSMsgBox("Inicio de arquivo!", vbExclamation)
        End If

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub
L0:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub cmdSequenciaPosterior_Click() Handles cmdSequenciaPosterior.Click
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Evento....: cmdSequenciaPosterior_Click
        ' Objetivo..: Le o Proximo andamento da pessoa relacionada
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        On Error GoTo L1

        ' A Click raised while another control holds the focus is ignored, so the cursor only
        ' advances on a direct use of this button.
        If GetFocus() <> cmdSequenciaPosterior.hWnd Then Exit Sub

        Screen6.MousePointer = MousePointerConstants.vbHourglass

        ' Verifica se esta no final do arquivo 
        If Not snpAndamento.EOF Then

            ' le o proximo andamento
            snpAndamento.MoveNext()

            ' Verifica se esta no final de arquivo 
            If Not snpAndamento.EOF Then
                ' Formata campos do andamento
                PreencheCamposAndamento()

            Else
                supSMsgBox("Final de arquivo!", vbExclamation)
                ' MoveNext past the last row leaves the cursor at EOF. MoveLast puts it back on
                ' the last row, which is still the one on screen.
                snpAndamento.MoveLast(0)

                Screen6.MousePointer = MousePointerConstants.vbDefault
                Exit Sub
            End If
        Else
            supSMsgBox("Final de arquivo!", vbExclamation)
        End If

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub
L1:
        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub cmdUltimaSequencia_Click() Handles cmdUltimaSequencia.Click
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Evento....: cmdUltimaSequencia_Click
        ' Objetivo..: Le o ultimo andamento da pessoa relacionada
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        On Error GoTo L0

        ' Same focus rule as the other sequence buttons: no jump to the last row unless this
        ' button has the focus.
        If GetFocus() <> cmdUltimaSequencia.hWnd Then Exit Sub

        Screen6.MousePointer = MousePointerConstants.vbHourglass

        ' EOF here is taken to mean the process has no movements.
        If snpAndamento.EOF Then
            supSMsgBox("Não existe(m) andamentos(s) para este processo!", vbExclamation)
        Else
            Call snpAndamento.MoveLast(0)
            ' Formata campos do andamento
            PreencheCamposAndamento()
        End If

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub
L0:
        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

#End Region

    Private Sub mskDtFinal_Leave() Handles mskDtFinal.Leave
        If Not supValidaCampo(mskDtFinal) Then Exit Sub

        If mskDtFinal.Text <> "" Then
            ' The same control is passed as both arguments of supValidaData.
            Call supValidaData(mskDtFinal, mskDtFinal)

        End If
    End Sub

    Private Sub mskDtInicial_Leave() Handles mskDtInicial.Leave
        If Not supValidaCampo(mskDtInicial) Then Exit Sub

        If mskDtInicial.Text <> "" Then
            Call supValidaData(mskDtInicial, mskDtInicial)

        End If
    End Sub

    Private Sub msknrEnvio_ClickButton() Handles msknrEnvio.ButtonClick
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Evento.....: msknrEnvio_ClickButton
        ' Objetivo...: Faz a procura do Numero de Envio
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        On Error GoTo L0

        Screen6.MousePointer = MousePointerConstants.vbHourglass

        'Chama proc da tabela
        funConsultaTabela("Envio")
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            msknrEnvio.Text = glbItemSelect
        Else
            ' An empty choice puts the focus back on the field without changing it.
            supVoltaCampo(msknrEnvio)
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If

        If msknrEnvio.Text <> "" Then
            ' Volta foco para o campo
            supVoltaCampo(msknrEnvio)

            ' Faz tab
            SendKeys("{TAB}", False)
        End If

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub
L0:
        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub msknrEnvio_Leave() Handles msknrEnvio.Leave
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Evento.....: msknrEnvio_Leave
        ' Objetivo...: Valida o número de envio
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim intFind As Integer

        On Error GoTo L0

        ' Valida Mascara
        If Not supValidaCampo(msknrEnvio) Then Exit Sub

        If msknrEnvio.Text <> "" Then

            ' Procura o número de envio na base
            intFind = ProcuraNrEnvio(msknrEnvio.Text)

            ' A result of 0 from ProcuraNrEnvio means the number is not on file.
            If intFind = 0 Then
                supSMsgBox("Número de envio não encontrado!", vbExclamation + vbOKOnly)

                ' Volta foco para o campo
                supVoltaCampo(msknrEnvio)
            End If
        End If

        Exit Sub
L0:
        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskPesquisaOBS_KeyPress(ByRef KeyAscii As Short) Handles mskPesquisaOBS.KeyPress
        'nao permite abrir [ , pois , na montagem do SQL o sistema entendera como uma coluna que faz parte do SQL
        If KeyAscii = Asc("[") Then KeyAscii = 0
    End Sub

    Private Sub picConsulta_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single) Handles picConsulta.MouseUp
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Evento.....: PicConsulta_MouseUp
        ' Objetivo...: Chama a aba selecionada
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        On Error GoTo L0

        Dim intTab As Short

        ' Button 9999 is a marker used only by calls from inside this form, such as the one in
        ' picTabs_MouseUp. With it, Shift carries the tab number instead of a key state, and the
        ' hit test in supTabDialog is skipped. A real mouse button never sends 9999, so the two
        ' paths cannot mix.
        If Button = 9999 Then
            intTab = Shift
        Else
            'Re-exibe o dialogo
            supTabDialog(picConsulta, locTabItensConsulta, intTab, CInt(x), CInt(Y))
        End If

        Select Case intTab
            ' 0 means the click hit no tab, and the current panels stay as they are.
            Case 0 ' Nenhum item selecionado
            Case 1 ' Processos
                ' Formata/ display das abas dados gerais 
                picProcessos.Visible = True
                picDadosGerais.Visible = True
                picPessoas.Visible = False
                picCertidoes.Visible = False
                picObservacoes.Visible = False
                picCompromissos.Visible = False
                picCustas.Visible = False
                picAndamentos.Visible = False
                picTotais.Visible = False

                ' The inner tab strip is forced to tab 1. The call with marker 9999 then runs the
                ' same panel layout a user click on that tab would.
                supTabDialog(picTabsInterna, locTabItem, 1, 0, 0)
                picTabsInterna_MouseUp(9999, 1, 0, 0)

            Case 2 ' Pessoas
                ' Formata/ display das abas Dados Pessoais
                picTotais.Visible = True
                picProcessos.Visible = False
                picDadosGerais.Visible = False
                picPessoas.Visible = True
                picCertidoes.Visible = False
                picObservacoes.Visible = False
                picCompromissos.Visible = False
                picCustas.Visible = False
                picAndamentos.Visible = False

        End Select

        Exit Sub
L0:
        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub picDocAnexado_Click() Handles picDocAnexado.Click
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Evento.....:ProcessoDocAnexado_Click
        ' Objetivo...: Mostra os documentos digitalizados anexado ao processo
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        On Error GoTo L0

        ' Chama o formulario que mostra o documento anexado 
        frmConsultaDocAnexado.Top = (mdiPrincipal.ScaleHeight / 2) + 50
        frmConsultaDocAnexado.Left = mdiPrincipal.ScaleWidth / 2 - 1070
        ' Style 1 opens the form modally, so this handler waits until the documents form is
        ' closed.
        frmConsultaDocAnexado.Show(vbModal, Nothing)

        Exit Sub
L0:
        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub picEmailHabilitado_Click() Handles picEmailHabilitado.Click
        Screen6.MousePointer = MousePointerConstants.vbHourglass

        ' Manda um email para pessoa no resumo
        funChamaAplicativoAssociado(Me, "mailto:" & locEmail, vbHide)

        Screen6.MousePointer = MousePointerConstants.vbDefault
    End Sub

    Private Sub picEmailVara_Click() Handles picEmailVara.Click
        Screen6.MousePointer = MousePointerConstants.vbHourglass

        ' Manda um email para vara no resumo
        funChamaAplicativoAssociado(Me, "mailto:" & locEmailVara, vbHide)

        Screen6.MousePointer = MousePointerConstants.vbDefault
    End Sub

    Private Sub picSiteHabilitado_Click() Handles picSiteHabilitado.Click
        Screen6.MousePointer = MousePointerConstants.vbHourglass

        ' abre o site passado
        funChamaAplicativoAssociado(Me, lochomepage, vbHide)

        Screen6.MousePointer = MousePointerConstants.vbDefault
    End Sub

    Private Sub picTabs_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single) Handles picTabs.MouseUp
        Dim intTab As Short

        On Error GoTo L0

        ' Button 9999 marks a call made from code. Shift then holds the tab number to open, and
        ' the click position is not looked up through supTabDialog.
        If Button = 9999 Then
            intTab = Shift
        Else
            'Re-exibe o dialogo
            supTabDialog(picTabs, locTabItens, intTab, CInt(x), CInt(Y))
        End If

        Select Case intTab
            ' 0 means no tab was hit, and nothing changes.
            Case 0 ' Nenhum item selecionado
            Case 1 ' Argumentos
                ' Formata/ display das abas de argumentos
                picArgumentos.Visible = True
                picConsulta.Visible = False

                ' Going back to the arguments tab clears the form.
                Call Limpa_Form()

            Case 2 ' Consultas
                ' Formata/ display das abas de cadastro
                Call subLimpaDadosGerais()
                picArgumentos.Visible = False
                picConsulta.Visible = True

                ' Pending paint messages are handled so the results panel is drawn before the
                ' process query starts.
                VB6Methods.DoEvents6()

                'Chama tabs Consulta
                supTabDialog(picConsulta, locTabItensConsulta, 1, 0, 0)
                ' Opens the first results tab before subSelecionaProcessos runs, so rows are
                ' loaded with Processos/Dados Gerais visible.
                picConsulta_MouseUp(9999, 1, 0, 0)

                ' Seleciona os processos
                subSelecionaProcessos()

                ' Habilita o botao de imprimir na Consulta
                sbbButtonBar.ButtonEnabled("Imprime") = True

        End Select

        Exit Sub
L0:
        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

End Class
#End Region
