' Splits a set of legal processes among lawyers and records each pairing as a PessoaProcesso row.
' The arrays carry the state: locProcessosParaDistribuir holds the processes, locSimulacao holds
' one entry per lawyer with percentage, quotas and value totals, and locDistribuicao holds the
' process-to-lawyer pairs. funMontaPorQuantidade fills locDistribuicao by process count, and
' funMontaPorValor fills it by cause value. cmdDistribuir_Click writes whatever locDistribuicao
' holds, so one of the two must run first. The event handlers also switch tabs and toggle process
' selection.
Imports VBLibrary
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6Methods
Imports VBLibrary.VBRUN.MousePointerConstants
Imports VisualBasic6_Support
Imports TORRAVO.Utils
Imports IXRORA.Controlador
Imports LannoLia
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmDistribuicaoProcessos
    Inherits PrilaLio.SUForm

    Private snpProcesso As DAORecordset 'Nome do dynaset que irá capturar os Processos que foram solicitados.
    Private snpPessoaProcesso As DAORecordset 'Nome do dynaset que irá capturar os Advogados que foram solicitados.
    Private snpAdvogado As DAORecordset 'Nome do dynaset que irá Informar antes da Distribuição a quantidade de Processos para o Advogado.
    Private snpParametroSistema As DAORecordset
    ''' <summary>
    ''' Every For loop in the shown methods uses this field as its counter, so none of those loops
    ''' can call another of them from inside its body.
    ''' </summary>
    Private locContador As Long 'Nome de variável que será utilizada como contador.
    Private locTotaisProcessos As Long
    ''' <summary>
    ''' funMontaPorQuantidade uses the value this holds on entry as the first locSimulacao index its
    ''' quota loop writes, then resets it to 1 before assigning processes.
    ''' </summary>
    Private locContQuantProcuradores As Short 'Nome de variável que será utilizada para contar o número de Advogados.
    ''' <summary>
    ''' Sum of the cause values assigned during the current round-robin pass in
    ''' funMontaPorQuantidade; it goes back to 0 each time the lawyer index wraps to 1.
    ''' </summary>
    Private locTotalValorCausa As Double
    ''' <summary>
    ''' Index of the next process to assign in funMontaPorQuantidade; it advances once per
    ''' assignment and is not reset there. cmdDistribuir_Click also uses it as the progress bar
    ''' maximum.
    ''' </summary>
    Private locContQuantProcessos As Short 'Nome de variável que será utilizada para contar o total de Processos.
    Private locProcessosSelecionados() As typDistribuicaoProcessos 'Nome de array que vai conter os Processos que devem ser distribuídos entre os Advogados.
    Private locProcessosParaDistribuir() As typDistribuicaoProcessos 'Nome de array que vai conter os Processos que devem ser distribuídos entre os Advogados.
    ''' <summary>
    ''' In quantity mode, quantidade is a lawyer's quota, totquantidade is the quota still open and
    ''' vlCausa accumulates assigned value. In value mode, vlCausa is the target value and
    ''' totvlCausa accumulates assigned value.
    ''' </summary>
    Private locSimulacao() As typDistribuicaoProcessos 'Nome de array que vai conter a Simulação que devem ser distribuídos entre os Advogados.
    Private locDistribuicao() As typDistribuicaoProcessos 'Nome de array que vai conter a Distribuição que devem ser distribuídos entre os Advogados.
    Private locORDERSimulacao As Short
    ''' <summary>
    ''' Total cause value that funMontaPorValor splits among the lawyers by their percentages.
    ''' </summary>
    Private locSomaValores As Double
    Private locSomaQuantidade As Short
    Private locExisteProcessoSelecionado As Boolean
    ''' <summary>
    ''' When True, funMontaPorQuantidade skips the percentage-based quotas and uses the quantidade
    ''' and totquantidade values already in locSimulacao.
    ''' </summary>
    Private locDistribuicaoAutomatica As Boolean

    Private _controleProgresso As ControleProgresso
    Private _controlador As ICertidaoDividaAtivaControlador

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public optOrigem As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)
    Public trgProcessosSelecionados_L01 As PrilaLio.SUGridLayout
    Public trgProcessosSelecionados_L01C01 As PrilaLio.SUGridColumn
    Public trgProcessosSelecionados_L01C01V01 As PrilaLio.SUGridVListItem
    Public trgProcessosSelecionados_L01C01V02 As PrilaLio.SUGridVListItem
    Public trgProcessosSelecionados_L01C02 As PrilaLio.SUGridColumn
    Public trgProcessosSelecionados_L01C03 As PrilaLio.SUGridColumn
    Public trgProcessosSelecionados_L01C04 As PrilaLio.SUGridColumn
    Public trgSimulacao_L01 As PrilaLio.SUGridLayout
    Public trgSimulacao_L01C01 As PrilaLio.SUGridColumn
    Public trgSimulacao_L01C02 As PrilaLio.SUGridColumn
    Public trgSimulacao_L01C03 As PrilaLio.SUGridColumn
    Public trgSimulacao_L01C04 As PrilaLio.SUGridColumn
    Public trgSimulacao_L01C05 As PrilaLio.SUGridColumn
    Public trgDistribuicao_L01 As PrilaLio.SUGridLayout
    Public trgDistribuicao_L01C01 As PrilaLio.SUGridColumn
    Public trgDistribuicao_L01C02 As PrilaLio.SUGridColumn
    Public trgDistribuicao_L01C03 As PrilaLio.SUGridColumn
    Public trgDistribuicao_L01C04 As PrilaLio.SUGridColumn

    ''' <summary>
    ''' Created on first use and reused afterwards; cmdDistribuir_Click calls AtualizaAR through it
    ''' once for each inserted row.
    ''' </summary>
    Private ReadOnly Property Controlador As ICertidaoDividaAtivaControlador
        Get
            If _controlador Is Nothing Then _controlador = New CertidaoDividaAtivaControlador
            Return _controlador
        End Get
    End Property

    ''' <summary>
    ''' Created and added to the form's Controls only on first access, so every later access reuses
    ''' the same progress control.
    ''' </summary>
    Public ReadOnly Property ControleProgresso As ControleProgresso
        Get
            If _controleProgresso Is Nothing Then
                _controleProgresso = New ControleProgresso
                Controls.Add(_controleProgresso)
            End If
            Return _controleProgresso
        End Get
    End Property

    'Funcao que irá Montar por Quantidade
    Public Function funMontaPorQuantidade() As Boolean

        On Error GoTo erro_funMontaPorQuantidade

        funMontaPorQuantidade = False
        locSomaQuantidade = 0

        ' Each lawyer's quota is their percentage of the process count, rounded to 0 decimals.
        ' Rounding can leave the sum off by a few, so the Do loop below moves the whole difference
        ' onto entry 1.
        If Not locDistribuicaoAutomatica Then
            For locContador = 1 To UBound6(locSimulacao, 1)
                'Informe o total de processos para o primeiro Advogado
                locSimulacao(locContQuantProcuradores).quantidade = Round6(Val(locSimulacao(locContQuantProcuradores).percentual) * UBound6(locProcessosParaDistribuir, 1) / 100, 0)
                locSimulacao(locContQuantProcuradores).totquantidade = Val(locSimulacao(locContQuantProcuradores).quantidade)
                locSomaQuantidade += Val(locSimulacao(locContQuantProcuradores).quantidade)
                locContQuantProcuradores += 1
            Next

            ' Ends only when the quotas add up exactly to the number of processes to distribute.
            Do
                If UBound6(locProcessosParaDistribuir, 1) = locSomaQuantidade Then
                    Exit Do
                End If

                If locSomaQuantidade < UBound6(locProcessosParaDistribuir, 1) Then
                    locSimulacao(1).quantidade += 1
                    locSimulacao(1).totquantidade += 1
                    locSomaQuantidade += 1
                Else
                    locSimulacao(1).quantidade -= 1
                    locSimulacao(1).totquantidade -= 1
                    locSomaQuantidade -= 1
                End If
            Loop
        End If

        locContQuantProcuradores = 1

        ' Round-robin: each process goes to the next lawyer who still has open quota. With quotas
        ' 4, 3 and 3, processes 1 to 9 cycle A, B, C three times and process 10 goes to A.
        For locContador = 1 To UBound6(locProcessosParaDistribuir, 1)

            'Null está bloqueando a carga de Processos pela rodada da carga dos Advogados ser maior.
            Dim processoDistribuido As Boolean = False

            ' Wrap back to the first lawyer and start a new pass, so the per-pass value total also
            ' restarts.
            If locContQuantProcuradores > UBound6(locSimulacao, 1) Then
                locTotalValorCausa = 0
                locContQuantProcuradores = 1
            End If

            Do

                If locContQuantProcuradores <= UBound6(locSimulacao, 1) Then

                    'Se o Advogado não tiver Processos para carregar, vai o próximo.
                    If locSimulacao(locContQuantProcuradores).totquantidade = 0 Then
                        If locContQuantProcuradores > UBound6(locSimulacao, 1) Then
                            locContQuantProcuradores = 1
                        End If
                        locContQuantProcuradores += 1
                        Continue Do
                    End If

                    processoDistribuido = True

                    'Gravando os Processos que serão amarrados a cada Advogado.
                    locDistribuicao(locContQuantProcessos).cdProcesso = locProcessosParaDistribuir(locContQuantProcessos).cdProcesso
                    locDistribuicao(locContQuantProcessos).cdPessoaReu = locProcessosParaDistribuir(locContQuantProcessos).cdPessoaReu
                    locDistribuicao(locContQuantProcessos).cdPessoaAdvogado = locSimulacao(locContQuantProcuradores).cdPessoaAdvogado
                    locDistribuicao(locContQuantProcessos).vlCausa = locProcessosParaDistribuir(locContQuantProcessos).vlCausa

                    'Retirando o Processo que já foi Amarrado para o próximo Advogado.
                    locSimulacao(locContQuantProcuradores).totquantidade -= 1
                    locTotalValorCausa += locProcessosParaDistribuir(locContQuantProcessos).vlCausa
                    locSimulacao(locContQuantProcuradores).vlCausa += locProcessosParaDistribuir(locContQuantProcessos).vlCausa

                    locContQuantProcessos += 1
                    locContQuantProcuradores += 1

                End If

                ' A pass that ran off the end without assigning wraps to entry 1 and the Do loop
                ' tries again for the same process.
                If Not processoDistribuido Then
                    If locContQuantProcuradores > UBound6(locSimulacao, 1) Then
                        locTotalValorCausa = 0
                        locContQuantProcuradores = 1
                    End If
                Else
                    Exit Do
                End If

            Loop

        Next

        funMontaPorQuantidade = True

        Exit Function

erro_funMontaPorQuantidade:
        Screen6.MousePointer = vbDefault

        ' supVerificaErro decides the outcome: 1 retries the failing statement via Resume,
        ' vbCancel clears the form, and any other result simply leaves with the function still
        ' False.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case vbCancel
                Call supLimpaForm(Me)
        End Select

        Exit Function

    End Function

    'Funcao que irá Montar por Valor.
    Public Function funMontaPorValor() As Boolean

        On Error GoTo erro_funMontaPorValor

        funMontaPorValor = False

        Dim varContador As Short
        Dim blnSuperiorMaior As Boolean

        blnSuperiorMaior = False

        ' Target value for each lawyer: the total times their percentage. For example, 1000 at 60%
        ' and 40% gives 600 and 400.
        For locContador = 1 To UBound6(locSimulacao, 1)
            locSimulacao(locContador).vlCausa = locSomaValores * locSimulacao(locContador).percentual / 100
        Next

        ' blnSuperiorMaior ends True only when every target is below the largest single process
        ' value shown in lblMaiorValor. If any target reaches it, the loop stops with False, so
        ' that process can still be placed.
        For locContador = 1 To UBound6(locSimulacao, 1)
            If locSimulacao(locContador).vlCausa < CDbl(Format6(CDbl(lblMaiorValor.Caption), "###,###,##0.00", 0, 0)) Then
                blnSuperiorMaior = True
            Else
                blnSuperiorMaior = False
                Exit For
            End If
        Next

        sstDistProcessos.TabEnabled(3) = True

        ' In that case tab 3 is disabled again and nothing is assigned.
        If blnSuperiorMaior = True Then
            Call supSMsgBox("Existe um processo no valor de " & lblMaiorValor.Caption & ". Informe para um dos advogados um percentual para que o valor do processo seja igual ou superior!", vbExclamation)
            sstDistProcessos.TabEnabled(3) = False
        Else

            varContador = 1
            Dim varMontaCarga As Integer
            varMontaCarga = 0

            ' Processes are offered round-robin. A failed offer moves to the next lawyer and
            ' counts a failure in varMontaCarga, which restarts at 0 after each assignment.
            For locContador = 1 To UBound6(locProcessosParaDistribuir, 1)
VoltaLaco:
                If varContador > UBound6(locSimulacao, 1) Then
                    varContador = 1
                End If

                ' A process never goes to a lawyer whose target is smaller than the process value,
                ' even after repeated failures.
                If locProcessosParaDistribuir(locContador).vlCausa <= locSimulacao(varContador).vlCausa Then

                    ' After three failed offers, the cumulative limit is dropped. Example with
                    ' targets 600 and 400 and values 300, 300 and 400: A and B each take 300. The
                    ' 400 is then refused by A, B and A, and goes to B on the fourth offer, giving
                    ' B a total of 700.
                    If locSimulacao(varContador).totvlCausa + locProcessosParaDistribuir(locContador).vlCausa <= locSimulacao(varContador).vlCausa Or varMontaCarga > 2 Then
                        locSimulacao(varContador).quantidade += 1
                        locDistribuicao(locContador).cdProcesso = locProcessosParaDistribuir(locContador).cdProcesso
                        locDistribuicao(locContador).cdPessoaReu = locProcessosParaDistribuir(locContador).cdPessoaReu
                        locDistribuicao(locContador).cdPessoaAdvogado = locSimulacao(varContador).cdPessoaAdvogado
                        locDistribuicao(locContador).vlCausa = locProcessosParaDistribuir(locContador).vlCausa

                        locSimulacao(varContador).totvlCausa += locDistribuicao(locContador).vlCausa

                        varContador += 1

                    Else
                        varContador += 1
                        varMontaCarga += 1
                        GoTo VoltaLaco
                    End If

                Else
                    varContador = varContador + 1
                    varMontaCarga = varMontaCarga + 1
                    GoTo VoltaLaco
                End If

                varMontaCarga = 0

            Next

        End If

        funMontaPorValor = True

        Exit Function

erro_funMontaPorValor:
        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case vbCancel
                Call supLimpaForm(Me)
        End Select

        Exit Function

    End Function

    Private Sub cmbSituacaoProcesso_Enter() Handles cmbSituacaoProcesso.Enter

        On Error GoTo erro_cmbSituacaoProcesso_Enter

        ' Shows the first tab when the situation combo gets focus.
        sstDistProcessos.Tab = 0

        Exit Sub

erro_cmbSituacaoProcesso_Enter:
        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case vbCancel
                Call supLimpaForm(Me)
        End Select

        Exit Sub

    End Sub


    Private Sub cmdDistribuir_Click() Handles cmdDistribuir.Click

        On Error GoTo erro_cmdDistribuir_Click

        Dim blnOK As Boolean
        blnOK = False

        ' Only a warning; the distribution proceeds whatever the count.
        If Val(lblQtdProcessos.Caption) > 5000 Then
            Call supSMsgBox("Processo de distribuição será iniciado. Como a quantidade de processos selecionados é grande, o processo poderá ser um pouco demorado!", vbExclamation)
        End If

        Screen6.MousePointer = vbHourglass

        ControleProgresso.TipoControle = TipoControleProgresso.BarraProgresso
        ControleProgresso.Informacao = "Realizando a Distribuição de Processos."
        ControleProgresso.ValorMaximo = Me.locContQuantProcessos
        ControleProgresso.ValorIncremento = 1
        ControleProgresso.Show()

        For locContador = 1 To UBound6(locDistribuicao, 1)

            ' Entries marked inbloqueada are skipped but still advance the progress bar.
            If locDistribuicao(locContador).inbloqueada = False Then

                'Montando instrução SQL para inserir novo Processo.
                glbSQL = "INSERT INTO PessoaProcesso ("
                glbSQL = glbSQL & "cdProcesso, "
                glbSQL = glbSQL & "cdPessoa, "
                glbSQL = glbSQL & "inPrincipalPessoa, "
                glbSQL = glbSQL & "inCliente, "
                glbSQL = glbSQL & "intipoPessoa) "

                glbSQL = glbSQL & "VALUES ("
                glbSQL = glbSQL & locDistribuicao(locContador).cdProcesso
                glbSQL = glbSQL & ", " & locDistribuicao(locContador).cdPessoaAdvogado
                ' inPrincipalPessoa is written as the literal "S" in double quotes, built with
                ' Chr(34); inCliente is left Null and intipoPessoa is 3.
                glbSQL = glbSQL & ", " & Chr(34) & "S" & Chr(34)
                glbSQL = glbSQL & ", " & "Null"
                glbSQL = glbSQL & ", " & 3
                glbSQL = glbSQL & ")"

                'Executando instrução SQL.
                '--------------------------------------------------------------------------------------------------
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 4, glbPlataforma) Then
                    GoTo erro_cmdDistribuir_Click
                End If
                '--------------------------------------------------------------------------------------------------

                blnOK = True

                'Atualiza a Advocacia Reversa do Processo incluído
                Controlador.AtualizaAR(locDistribuicao(locContador).cdProcesso)

                'Log de Atualização.
                If supLogAtualizacao(mdiPrincipal.mnuDistribProcessos,
                    String.Format("INC PessoaProcesso-cdProcesso: {0}, cdPessoa: {1}",
                                  locDistribuicao(locContador).cdProcesso,
                                  locDistribuicao(locContador).cdPessoaAdvogado)) = False Then
                    GoTo erro_cmdDistribuir_Click
                End If

            End If

            ControleProgresso.Incrementar()
        Next

        Screen6.MousePointer = vbDefault
        ControleProgresso.Fechar()

        If blnOK = True Then
            Call supSMsgBox("A distribuição ocorreu com Sucesso!", vbExclamation)
        End If

        ' The form is cleared and focus returns to the first process field, so locDistribuicao is
        ' not reused for a second run.
        Call Limpa_Form()

        Call supVoltaCampo(mskcdProcessoInicial)
        Exit Sub

erro_cmdDistribuir_Click:
        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case vbCancel
                Call supLimpaForm(Me)
        End Select

        Exit Sub

    End Sub

    Private Sub cmdMarcador_Click() Handles cmdMarcador.Click

        On Error GoTo erro_cmdMarcador_Click

        'Verificando o Foco do Botão Marcador.
        If cmdMarcador.Caption = "&Marcar todos os processos" Then

            Screen6.MousePointer = vbHourglass

            cmdMarcador.Caption = "D&esmarcar todos os processos"

            For locContador = 1 To Me.trgProcessosSelecionados.Rows
                ' -1 marks a row as selected and 0 clears it. Both loops cover grid rows 1 to
                ' Rows, so locProcessosSelecionados must have at least that many entries.
                locProcessosSelecionados(locContador).inSelecionado = -1
            Next locContador

        Else
            Screen6.MousePointer = vbHourglass

            cmdMarcador.Caption = "&Marcar todos os processos"

            For locContador = 1 To Me.trgProcessosSelecionados.Rows
                locProcessosSelecionados(locContador).inSelecionado = 0
            Next locContador

        End If

        ' Refresh makes the grid show the new selection flags.
        Me.trgProcessosSelecionados.Refresh(0)

        Screen6.MousePointer = vbDefault

        Exit Sub

erro_cmdMarcador_Click:

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case vbCancel
                Call supLimpaForm(Me)
        End Select

        Exit Sub

    End Sub


    Private Sub cmdMarcador_Enter() Handles cmdMarcador.Enter
        ' Shows the selected-processes tab when the marker button gets focus.
        Me.sstDistProcessos.Tab = 1
    End Sub

End Class
