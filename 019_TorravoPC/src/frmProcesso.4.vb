' Loads and displays the parties and certificates linked to the current process, and handles focus
' and change events for the process editing controls. Each loader reads the process code from
' snpProcesso and copies rows into a form-level array indexed from 1. It then sets the matching
' grid's row count from that array's upper bound, refreshes the grid and enables the delete button
' when anything was found. Parties come from SQL run through supCreateRecordset into snpPessoa and
' are split by the incliente flag into clients and others; certificates come from the Controlador.
' On first paint the form is cleared and both party grids get their person-type drop-down lists.
' Field events bring the focused control's tab forward, validate the field on leave, and clear
' dependent codes when a parent code becomes zero.
Imports IXRORA.Controlador
Imports LannoLia
Imports VBLibrary
Imports PrilaLio
Imports IXRORA.Dominio

Partial Class frmProcesso
    Inherits PrilaLio.SUForm


    'Objetos de Acessos ao Banco de Dados

#Region " Métodos "

    ''' <summary>
    ''' Fills locProcesso_Certidao from the certificates linked to the current process. When none
    ''' are found, the array, the grid and the delete button are left as they were.
    ''' </summary>
    Sub subMostraDadosCertidão()
        'Exibe os dados da Certidão
        On Error GoTo Err_Form

        Dim dtoCertidoes = Controlador.ObterCertidoesVinculadasAoProcesso(snpProcesso("cdProcesso").Value)

        If dtoCertidoes.Count > 0 Then

            sbbButtonBar.ButtonEnabled("Exclui") = True

            ' ReDim to Count creates indices 0 through Count. Slot 0 stays unused so that grid row
            ' n matches array index n. The returned list is zero-based, which is why each read
            ' below uses locContador - 1.
            ReDim locProcesso_Certidao(dtoCertidoes.Count)

            For locContador = 1 To dtoCertidoes.Count

                locProcesso_Certidao(locContador).AnoCertidao = dtoCertidoes(locContador - 1).Ano
                locProcesso_Certidao(locContador).nrCertidao = dtoCertidoes(locContador - 1).Numero
                locProcesso_Certidao(locContador).dtCertidao = dtoCertidoes(locContador - 1).DataGeracao
                locProcesso_Certidao(locContador).nmPessoa = dtoCertidoes(locContador - 1).Nome
                locProcesso_Certidao(locContador).vlCertidao = dtoCertidoes(locContador - 1).Valor
                locProcesso_Certidao(locContador).vlCertidaoOriginal = dtoCertidoes(locContador - 1).ValorPrincipal
                locProcesso_Certidao(locContador).vlCertidaoJuro = dtoCertidoes(locContador - 1).ValorJuros
                locProcesso_Certidao(locContador).vlCertidaoCorrecao = dtoCertidoes(locContador - 1).ValorCorrecao
                locProcesso_Certidao(locContador).vlCertidaoMulta = dtoCertidoes(locContador - 1).ValorMulta

            Next 'locContador

            ' UBound6 returns the array's upper bound, which equals the certificate count. For
            ' example, 3 certificates give slots 0 to 3 and therefore 3 grid rows.
            trgCertidao.Rows = VB6ArrayMethods.UBound6(locProcesso_Certidao, 1)
            trgCertidao.Refresh(0)
            trgCertidao.Enabled = True

        End If

        Exit Sub

' supVerificaErro decides the outcome: 1 retries the failing statement with Resume, 2 clears the
' whole form, and any other value lets the routine end without further action.
Err_Form:

        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Loads the parties of the current process whose incliente flag is S into
    ''' locProcesso_PessoaClientes for the clients grid.
    ''' </summary>
    Sub subMostraDadosPessoaClientes()

        On Error GoTo Err_Form

        glbSQL = "SELECT PessoaProcesso.cdPessoa, Pessoa.naPessoa, Pessoa.dtNascimento, "
        glbSQL = glbSQL & "PessoaProcesso.inPrincipalPessoa, Pessoa.nrCnpjCpf, "
        glbSQL = glbSQL & "PessoaProcesso.inTipoPessoa, TipoPessoa.dsTipoPessoa "
        glbSQL = glbSQL & "FROM (Processo INNER JOIN PessoaProcesso ON "
        glbSQL = glbSQL & "Processo.cdProcesso = PessoaProcesso.cdProcesso) "
        glbSQL = glbSQL & "INNER JOIN Pessoa ON PessoaProcesso.cdPessoa = Pessoa.cdPessoa "
        glbSQL = glbSQL & "INNER JOIN TipoPessoa ON PessoaProcesso.inTipoPessoa = TipoPessoa.inTipoPessoa "
        ' The process code is concatenated straight into the SQL text, so it must be numeric for
        ' the WHERE clause to parse.
        glbSQL = glbSQL & "WHERE PessoaProcesso.cdProcesso = " & snpProcesso("cdProcesso").Value
        glbSQL = glbSQL & " AND PessoaProcesso.incliente = ""S"""

        ' If the recordset cannot be opened, the routine restores the mouse pointer and exits
        ' before touching the array or the grid.
        If Not supCreateRecordset(glbSQL, 0, _
        glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoa) Then

            Screen6.MousePointer = vbDefault

            Exit Sub

        End If

        With snpPessoa

            If Not .EOF Then

                sbbButtonBar.ButtonEnabled("Exclui") = True

                ' Moving to the last row and back makes the snapshot fetch every row, so
                ' RecordCount holds the full count before the array is sized from it.
                .MoveLast(0)
                .MoveFirst()

                ' As with certificates, index 0 is left unused and rows fill slots 1 to
                ' RecordCount in query order.
                ReDim locProcesso_PessoaClientes(.RecordCount)

                For locContador = 1 To .RecordCount

                    locProcesso_PessoaClientes(locContador).cdPessoa = snpPessoa("cdPessoa").Value
                    locProcesso_PessoaClientes(locContador).nmPessoa = Trim$(snpPessoa("naPessoa").Value)
                    ' A missing birth date becomes an empty string and a missing CPF/CNPJ becomes
                    ' 0, so the grid never receives a null in those columns.
                    If (IsNull(snpPessoa("dtNascimento"))) Then
                        locProcesso_PessoaClientes(locContador).dtNascimento = ""
                    Else
                        locProcesso_PessoaClientes(locContador).dtNascimento = CStr(snpPessoa("dtNascimento").Value)
                    End If
                    ' Only S and N are translated to Sim and Não; any other flag value leaves
                    ' inPrincipal unset for that slot.
                    If snpPessoa("inPrincipalPessoa").Value = "S" Then
                        locProcesso_PessoaClientes(locContador).inPrincipal = "Sim"
                    ElseIf snpPessoa("inPrincipalPessoa").Value = "N" Then
                        locProcesso_PessoaClientes(locContador).inPrincipal = "Não"
                    End If
                    If IsNull(snpPessoa("nrCnpjCpf")) Then
                        locProcesso_PessoaClientes(locContador).nrCpfCnpj = 0
                    Else
                        locProcesso_PessoaClientes(locContador).nrCpfCnpj = snpPessoa("nrCnpjCpf").Value
                    End If
                    locProcesso_PessoaClientes(locContador).dsTipoPessoa = snpPessoa("dsTipoPessoa").Value
                    locProcesso_PessoaClientes(locContador).inTipoPessoa = snpPessoa("inTipoPessoa").Value
                    ' A separate e-mail lookup runs through ProcuraEmailPessoa for every party
                    ' row.
                    locProcesso_PessoaClientes(locContador).dsEmail = ProcuraEmailPessoa(snpPessoa("cdPessoa").Value)

                    .MoveNext()

                Next 'locContador

                trgPessoaClientes.Rows = VB6ArrayMethods.UBound6(locProcesso_PessoaClientes, 1)
                trgPessoaClientes.Refresh(0)

            End If

        End With 'snpPessoa

        snpPessoa.Close()

        Exit Sub

Err_Form:

        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select


    End Sub

    ''' <summary>
    ''' Works like the clients loader, but selects parties whose incliente is null and can mark
    ''' individual rows as locked against editing.
    ''' </summary>
    Sub subMostraDadosPessoaOutras()

        On Error GoTo Err_Form

        glbSQL = "SELECT PessoaProcesso.cdPessoa, Pessoa.naPessoa, Pessoa.dtNascimento, "
        glbSQL = glbSQL & "PessoaProcesso.inPrincipalPessoa, Pessoa.nrCnpjCpf, "
        glbSQL = glbSQL & "PessoaProcesso.inTipoPessoa, TipoPessoa.dsTipoPessoa "
        glbSQL = glbSQL & "FROM (Processo INNER JOIN PessoaProcesso ON "
        glbSQL = glbSQL & "Processo.cdProcesso = PessoaProcesso.cdProcesso) "
        glbSQL = glbSQL & "INNER JOIN Pessoa ON PessoaProcesso.cdPessoa = Pessoa.cdPessoa "
        glbSQL = glbSQL & "INNER JOIN TipoPessoa ON PessoaProcesso.inTipoPessoa = TipoPessoa.inTipoPessoa "
        glbSQL = glbSQL & "WHERE PessoaProcesso.cdProcesso = " & snpProcesso("cdProcesso").Value
        ' This filter and the clients filter are disjoint, so no party row lands in both grids.
        ' Rows whose incliente holds any non-null value other than S appear in neither grid.
        glbSQL = glbSQL & " AND PessoaProcesso.incliente is Null"

        If Not supCreateRecordset(glbSQL, 0, _
        glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoa) Then

            Screen6.MousePointer = vbDefault

            Exit Sub

        End If

        With snpPessoa

            If Not .EOF Then

                sbbButtonBar.ButtonEnabled("Exclui") = True

                .MoveLast(0)
                .MoveFirst()

                ReDim locProcesso_PessoaOutras(.RecordCount)

                For locContador = 1 To .RecordCount

                    locProcesso_PessoaOutras(locContador).cdPessoa = snpPessoa("cdPessoa").Value
                    locProcesso_PessoaOutras(locContador).nmPessoa = Trim$(snpPessoa("naPessoa").Value)

                    If (IsNull(snpPessoa("dtNascimento"))) Then
                        locProcesso_PessoaOutras(locContador).dtNascimento = ""
                    Else
                        locProcesso_PessoaOutras(locContador).dtNascimento = CStr(snpPessoa("dtNascimento").Value)
                    End If
                    If snpPessoa("inPrincipalPessoa").Value = "S" Then
                        locProcesso_PessoaOutras(locContador).inPrincipal = "Sim"
                    ElseIf snpPessoa("inPrincipalPessoa").Value = "N" Then
                        locProcesso_PessoaOutras(locContador).inPrincipal = "Não"
                    End If
                    If IsNull(snpPessoa("nrCnpjCpf")) Then
                        locProcesso_PessoaOutras(locContador).nrCpfCnpj = 0
                    Else
                        locProcesso_PessoaOutras(locContador).nrCpfCnpj = snpPessoa("nrCnpjCpf").Value
                    End If
                    locProcesso_PessoaOutras(locContador).dsTipoPessoa = snpPessoa("dsTipoPessoa").Value
                    locProcesso_PessoaOutras(locContador).inTipoPessoa = snpPessoa("inTipoPessoa").Value
                    locProcesso_PessoaOutras(locContador).dsEmail = ProcuraEmailPessoa(snpPessoa("cdPessoa").Value)

                    ' A row is locked only when all four checks pass: the action, area and subject
                    ' codes mark a fiscal execution; the process code is above zero; the process
                    ' uses the new concept; and the party type is 2. AndAlso stops at the first
                    ' false test, so VerificaSeProcessoUsaNovoConceito is called only once a
                    ' nonzero process code is present.
                    If Controlador.VerificaSeProcessoEExecucaoFiscal(mskCdTipoAcao.Text, mskCdArea.Text, mskcdAssunto.Text) _
                        AndAlso Val(mskcdProcesso.Text) > 0 _
                        AndAlso Controlador.VerificaSeProcessoUsaNovoConceito(mskcdProcesso.Text) _
                        AndAlso snpPessoa("inTipoPessoa").Value = 2 Then

                        locProcesso_PessoaOutras(locContador).BloqueiaEdicao = True
                    End If

                    .MoveNext()

                Next 'locContador

                trgPessoaOutras.Rows = VB6ArrayMethods.UBound6(locProcesso_PessoaOutras, 1)
                trgPessoaOutras.Refresh(0)

            End If

        End With 'snpPessoa

        snpPessoa.Close()

        Exit Sub

Err_Form:

        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select


    End Sub

    ''' <summary>
    ''' Builds in glbSQL a query that totals one certificate's debt amounts (value, original,
    ''' interest, correction and fine), grouped by certificate, issue date, person name and data
    ''' origin.
    ''' </summary>
    Sub subPreencheGridCertidao(ParAnoCertidao As Short, ParNrCertidao As Double)

        ' The left joins keep a certificate that has no person or no debts, in which case its sums
        ' come out null. The year and number filter is placed in HAVING on grouped columns. For
        ' example, ParAnoCertidao 7 and ParNrCertidao 15 produce the tail "dtAnoCertidao = 7 And
        ' Certidao.nrCertidao = 15".
        glbSQL = String.Format(" SELECT  Certidao.dtAnoCertidao, 
                            Certidao.nrCertidao, 
                            Certidao.dtEmissao, 
                            Pessoa.naPessoa, 
                            Certidao.inOrigemDados, 
                            Sum(TributoDebito.vlTributo) As SomaDevlTributo, 
                            Sum(TributoDebito.vlTributoOriginal) AS SomaDevlTributoOriginal, 
                            Sum(TributoDebito.vlJuro) As SomaDevlJuro, 
                            Sum(TributoDebito.vlCorrecao) AS SomaDevlCorrecao, 
                            Sum(TributoDebito.vlMulta) As SomaDevlMulta 
                    FROM    (Certidao LEFT JOIN Pessoa ON 
                            Certidao.cdPessoa = Pessoa.cdPessoa) LEFT JOIN 
                            (DebitoCertidao LEFT JOIN TributoDebito ON 
                            (DebitoCertidao.nrParcela = TributoDebito.nrParcela) And 
                            (DebitoCertidao.cdSubDivida = TributoDebito.cdSubDivida) AND 
                            (DebitoCertidao.cdDivida = TributoDebito.cdDivida) And 
                            (DebitoCertidao.dtAnoDebito = TributoDebito.dtAnoDebito) AND 
                            (DebitoCertidao.nrCadastro = TributoDebito.nrCadastro) And 
                            (DebitoCertidao.cdTipoCadastro = TributoDebito.cdTipoCadastro) AND 
                            (DebitoCertidao.nrCertidao = TributoDebito.nrCertidao) And 
                            (DebitoCertidao.dtAnoCertidao = TributoDebito.dtAnoCertidao)) ON 
                            (Certidao.nrCertidao = DebitoCertidao.nrCertidao) And 
                            (Certidao.dtAnoCertidao = DebitoCertidao.dtAnoCertidao) 
                    GROUP BY    Certidao.dtAnoCertidao, 
                                Certidao.nrCertidao, 
                                Certidao.dtEmissao, Pessoa.naPessoa, Certidao.inOrigemDados    
                    HAVING      Certidao.dtAnoCertidao = {0}
                                And Certidao.nrCertidao =  {1}", ParAnoCertidao, ParNrCertidao)

    End Sub

#End Region

#Region " Eventos "

    ''' <summary>
    ''' Entering a main-data control switches tabProcesso to tab 0 so that the control is visible.
    ''' The other Enter handlers follow the same pattern with their own tab numbers.
    ''' </summary>
    Private Sub cmbInNatureza_Enter() Handles cmbInNatureza.Enter

        On Error GoTo Err_Form

        ' Assigning the tab is enough to show it. The error handler below is the same
        ' supVerificaErro pattern used by the loaders.
        tabProcesso.Tab = 0

        Exit Sub

Err_Form:

        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Leaving a field hands it to supValidaCampo for the shared field validation. The other Leave
    ''' handlers do the same for their own controls.
    ''' </summary>
    Private Sub cmbInNatureza_Leave() Handles cmbInNatureza.Leave

        Call supValidaCampo(cmbInNatureza)

    End Sub

    Private Sub cmbTipoProcedimento_Enter() Handles cmbTipoProcedimento.Enter

        On Error GoTo Err_Form

        tabProcesso.Tab = 0

        Exit Sub

Err_Form:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    Private Sub cmbTipoProcedimento_Leave() Handles cmbTipoProcedimento.Leave

        Call supValidaCampo(cmbTipoProcedimento)

    End Sub

    Private Sub cmbSituacaoProcesso_Enter() Handles cmbSituacaoProcesso.Enter

        On Error GoTo Err_Form

        tabProcesso.Tab = 0

        Exit Sub

Err_Form:

        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    Private Sub cmbSituacaoProcesso_Leave() Handles cmbSituacaoProcesso.Leave

        Call supValidaCampo(cmbSituacaoProcesso)

    End Sub

    ''' <summary>
    ''' A blank prefix also clears the folder number.
    ''' </summary>
    Private Sub cmbTipoPrefixoPasta_Leave() Handles cmbTipoPrefixoPasta.Leave
        If String.IsNullOrWhiteSpace(cmbTipoPrefixoPasta.Text) Then
            mskNrPasta.Text = String.Empty
        End If
        ' The last prefix is kept in glfdsTipoPrefixoPasta. A new sequence is fetched only when
        ' the prefix actually changes, so leaving the combo with the same prefix keeps the current
        ' sequence number.
        If cmbTipoPrefixoPasta.Text <> glfdsTipoPrefixoPasta Then
            glfdsTipoPrefixoPasta = cmbTipoPrefixoPasta.Text
            msknrSeqPasta.Text = funProximaSequencia()
        End If
    End Sub

    ''' <summary>
    ''' The TJE priority field lives on tab 4.
    ''' </summary>
    Private Sub cmbTJEPrioridade_Enter() Handles cmbTJEPrioridade.Enter

        tabProcesso.Tab = 4

    End Sub

    ''' <summary>
    ''' The setup runs only on the first paint. glfprimeiraVez is cleared before any other work, so
    ''' later paints skip the block even if this first pass exits early.
    ''' </summary>
    Private Sub Form_Paint()

        If glfprimeiraVez = True Then

            glfprimeiraVez = False

            Call supLimpaForm(Me)

            trgPessoaClientes.Editable = True
            ' Column 3 of each party grid becomes a value list. Its data is the person-type code
            ' as text and its displayed text is the type's description.
            trgPessoaClientes.VListColumn = 3
            trgPessoaClientes.VListStyle = 17

            ' Clients may only be assigned person types 1, 2, 14 and 15, listed in order of
            ' description.
            glbSQL = "SELECT inTipoPessoa, dsTipoPessoa from TipoPessoa "
            glbSQL = glbSQL & " WHERE inTipoPessoa = " & 1
            glbSQL = glbSQL & " OR inTipoPessoa = " & 2
            glbSQL = glbSQL & " OR inTipoPessoa = " & 14
            glbSQL = glbSQL & " OR inTipoPessoa = " & 15
            glbSQL = glbSQL & " ORDER BY dsTipoPessoa "

            If Not supCreateRecordset(glbSQL, 0, _
            glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTipoPessoa) Then

                Screen6.MousePointer = vbDefault

                Exit Sub

            End If

            ' Value-list entries are filled from index 1, one entry per person-type row, advancing
            ' the recordset after each entry.
            For locContador = 1 To snpTipoPessoa.RecordCount

                trgPessoaClientes.VListData(locContador) = CStr(snpTipoPessoa("inTipoPessoa").Value)
                trgPessoaClientes.VListText(locContador) = snpTipoPessoa("dsTipoPessoa").Value

                snpTipoPessoa.MoveNext()

            Next 'locContador

            snpTipoPessoa.Close()

            trgPessoaOutras.Editable = True
            trgPessoaOutras.VListColumn = 3
            trgPessoaOutras.VListStyle = 17


            ' The other-parties grid offers every person type, also sorted by description.
            glbSQL = "SELECT * from TipoPessoa "
            glbSQL = glbSQL & " ORDER BY dsTipoPessoa "

            If Not supCreateRecordset(glbSQL, 0, _
            glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTipoPessoa) Then

                Screen6.MousePointer = vbDefault

                Exit Sub

            End If

            For locContador = 1 To snpTipoPessoa.RecordCount

                trgPessoaOutras.VListData(locContador) = CStr(snpTipoPessoa("inTipoPessoa").Value)
                trgPessoaOutras.VListText(locContador) = snpTipoPessoa("dsTipoPessoa").Value

                snpTipoPessoa.MoveNext()

            Next 'locContador

            snpTipoPessoa.Close()

        End If

    End Sub

    ''' <summary>
    ''' A zero or non-numeric organ code makes Val return 0. In that case the organ and instance
    ''' captions are cleared, the e-mail and site icons switch to image 2 and are disabled, and the
    ''' court code, caption and e-mail icon are reset as well.
    ''' </summary>
    Private Sub mskcdOrgao_Change() Handles mskcdOrgao.Change

        If Val(mskcdOrgao.Text) = 0 Then

            lblOrgao.Caption = ""
            lblInstancia.Caption = ""

            picEmailHabilitado.Picture = imgEmail.ListImages(2).ExtractIcon
            picEmailHabilitado.Enabled = False

            picSiteHabilitado.Picture = imgSite.ListImages(2).ExtractIcon
            picSiteHabilitado.Enabled = False

            mskcdVara.Clear()

            lblVara.Caption = ""
            picEmailVara.Picture = imgVara.ListImages(2).ExtractIcon
            picEmailVara.Enabled = False

        End If

    End Sub

    Private Sub mskcdOrgao_Enter() Handles mskcdOrgao.Enter

        tabProcesso.Tab = 0

    End Sub

    ''' <summary>
    ''' The same reset is applied to the court alone when its code drops to zero.
    ''' </summary>
    Private Sub mskcdVara_Change() Handles mskcdVara.Change

        If Val(mskcdVara.Text) = 0 Then

            lblVara.Caption = ""
            picEmailVara.Picture = imgVara.ListImages(2).ExtractIcon
            picEmailVara.Enabled = False

        End If

    End Sub

    Private Sub mskcdVara_Enter() Handles mskcdVara.Enter

        tabProcesso.Tab = 0

    End Sub

    Private Sub mskcdArea_Enter() Handles mskCdArea.Enter

        tabProcesso.Tab = 0

    End Sub

    ''' <summary>
    ''' Area, action type and subject cascade: a zero area clears both the action type and the
    ''' subject, and a zero action type clears the subject.
    ''' </summary>
    Private Sub mskCdArea_Change() Handles mskCdArea.Change

        If Val(mskCdArea.Text) = 0 Then

            mskCdTipoAcao.Clear()
            mskcdAssunto.Clear()

        End If

    End Sub

    Private Sub mskcdTipoacao_Enter() Handles mskCdTipoAcao.Enter

        tabProcesso.Tab = 0

    End Sub

    Private Sub mskCdTipoAcao_Change() Handles mskCdTipoAcao.Change

        If Val(mskCdTipoAcao.Text) = 0 Then mskcdAssunto.Clear()

    End Sub

    Private Sub mskcdAssunto_Enter() Handles mskcdAssunto.Enter

        tabProcesso.Tab = 0

    End Sub

    Private Sub mskNrPasta_Enter() Handles mskNrPasta.Enter

        tabProcesso.Tab = 0

    End Sub

    Private Sub mskNrPasta_Leave() Handles mskNrPasta.Leave

        Call supValidaCampo(mskNrPasta)

    End Sub

    Private Sub mskNrFolhas_Enter() Handles mskNrFolhas.Enter

        tabProcesso.Tab = 0

    End Sub

    Private Sub mskNrFolhas_Leave() Handles mskNrFolhas.Leave

        Call supValidaCampo(mskNrFolhas)

    End Sub

    Private Sub mskDtDistribuicao_Enter() Handles mskDtDistribuicao.Enter

        tabProcesso.Tab = 0

    End Sub

    ''' <summary>
    ''' The observation field is on tab 3.
    ''' </summary>
    Private Sub mskdsObservacao_Enter() Handles mskdsObservacao.Enter

        tabProcesso.Tab = 3

    End Sub

    Private Sub mskdsObservacao_Leave() Handles mskdsObservacao.Leave

        Call supValidaCampo(mskdsObservacao)

    End Sub
#End Region

End Class
