' Keeps three grids on the process form (other persons, clients and debt certificates) in step
' with the arrays locProcesso_PessoaOutras, locProcesso_PessoaClientes and locProcesso_Certidao.
' Every method here that resizes an array then sets the grid's Rows to the array's upper bound, so
' grid row n reads element n and element 0 is not shown as a row. Deleting a row shifts the later
' elements down field by field and shrinks the array by one; inserting grows it by one empty
' element. Deleting a certificate can rebuild the defendants from the certificates that remain,
' through RemoverReus and CarregarReusDaCDA. The lookup functions query the database through
' supCreateRecordset and the shared glbSQL and glbSnapShot, and every error handler passes the
' error to supVerificaErro, where 1 retries the failing statement and 2 clears the form.
Imports IXRORA.Controlador
Imports LannoLia
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6Methods
Imports VBLibrary.VBRUN
Imports VisualBasic6_Support

Partial Friend Class frmProcesso
    Inherits PrilaLio.SUForm



    ''' <summary>
    ''' Removes the selected row of the other-persons grid by shifting every later element up one
    ''' slot and dropping the last slot; for example with UBound 3 and row 2 selected, element 3 is
    ''' copied into 2 and the array shrinks to UBound 2.
    ''' </summary>
    Private Sub ExcluiLinhaPessoaOutras()

        On Error GoTo TrataErro

        'Verifica se a linha selecionada não é a da 1a pessoa aparecida
        If trgPessoaOutras.RowIndex > 0 Then

            'Realiza a exclusão da pessoa selecionada e traz as demais caso haja uma em baixo
            'Verifica se o processo é de execução fiscal e tenta inativar o réu removido
            If Not String.IsNullOrWhiteSpace(mskCdTipoAcao.Text) AndAlso Not String.IsNullOrWhiteSpace(Me.mskCdArea.Text) AndAlso
                Not String.IsNullOrWhiteSpace(mskcdAssunto.Text) AndAlso
                Controlador.VerificaSeProcessoEExecucaoFiscal(mskCdTipoAcao.Text, mskCdArea.Text, mskcdAssunto.Text) Then

                ' The lock only applies to new processes (code empty or zero) or to processes that
                ' use the new concept; older saved processes can delete any row.
                If Val(Me.mskcdProcesso.Text) <= 0 OrElse Controlador.VerificaSeProcessoUsaNovoConceito(mskcdProcesso.Text) Then
                    ' Rows flagged BloqueiaEdicao cannot be deleted in a fiscal execution process,
                    ' so the method stops before touching the array.
                    If locProcesso_PessoaOutras(trgPessoaOutras.RowIndex).BloqueiaEdicao Then
                        supMsgBox("Não é possível excluir os réus de um processo de Execução Fiscal.", MsgBoxStyle.Exclamation, "")
                        Exit Sub
                    End If
                End If
            End If

            Dim vllContador As Short
            ' Fields are copied one by one, including BloqueiaEdicao, so the flag moves with its
            ' person.
            For vllContador = trgPessoaOutras.RowIndex + 1 To trgPessoaOutras.Rows

                locProcesso_PessoaOutras(vllContador - 1).cdPessoa = locProcesso_PessoaOutras(vllContador).cdPessoa
                locProcesso_PessoaOutras(vllContador - 1).dtNascimento = locProcesso_PessoaOutras(vllContador).dtNascimento
                locProcesso_PessoaOutras(vllContador - 1).inPrincipal = locProcesso_PessoaOutras(vllContador).inPrincipal
                locProcesso_PessoaOutras(vllContador - 1).nmPessoa = locProcesso_PessoaOutras(vllContador).nmPessoa
                locProcesso_PessoaOutras(vllContador - 1).nrCpfCnpj = locProcesso_PessoaOutras(vllContador).nrCpfCnpj
                locProcesso_PessoaOutras(vllContador - 1).inTipoPessoa = locProcesso_PessoaOutras(vllContador).inTipoPessoa
                locProcesso_PessoaOutras(vllContador - 1).dsTipoPessoa = locProcesso_PessoaOutras(vllContador).dsTipoPessoa
                locProcesso_PessoaOutras(vllContador - 1).dsEmail = locProcesso_PessoaOutras(vllContador).dsEmail
                locProcesso_PessoaOutras(vllContador - 1).BloqueiaEdicao = locProcesso_PessoaOutras(vllContador).BloqueiaEdicao

            Next vllContador

            ' Drops the now duplicated last element; the loop above has already moved its values
            ' one slot down.
            ReDim Preserve locProcesso_PessoaOutras(UBound6(locProcesso_PessoaOutras, 1) - 1)

            ' An upper bound of 0 would leave the grid with no rows, so an empty row is added back
            ' instead.
            If UBound6(locProcesso_PessoaOutras, 1) = 0 Then

                IncluiNovaLinhaPessoaOutras()
            Else

                trgPessoaOutras.Rows = UBound6(locProcesso_PessoaOutras, 1)
            End If
        End If

        Exit Sub

TrataErro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        ' Result 1 retries the statement that failed, 2 clears the form; any other result just
        ' leaves the method.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Same shift-and-shrink deletion as for other persons, on the clients array, without the
    ''' fiscal execution lock and without copying BloqueiaEdicao.
    ''' </summary>
    Private Sub ExcluiLinhaPessoaClientes()

        On Error GoTo TrataErro

        'Verifica se a linha selecionada não é a da 1a pessoa aparecida
        If trgPessoaClientes.RowIndex > 0 Then

            Dim vllContador As Short
            For vllContador = trgPessoaClientes.RowIndex + 1 To trgPessoaClientes.Rows

                locProcesso_PessoaClientes(vllContador - 1).cdPessoa = locProcesso_PessoaClientes(vllContador).cdPessoa
                locProcesso_PessoaClientes(vllContador - 1).dtNascimento = locProcesso_PessoaClientes(vllContador).dtNascimento
                locProcesso_PessoaClientes(vllContador - 1).inPrincipal = locProcesso_PessoaClientes(vllContador).inPrincipal
                locProcesso_PessoaClientes(vllContador - 1).nmPessoa = locProcesso_PessoaClientes(vllContador).nmPessoa
                locProcesso_PessoaClientes(vllContador - 1).nrCpfCnpj = locProcesso_PessoaClientes(vllContador).nrCpfCnpj
                locProcesso_PessoaClientes(vllContador - 1).inTipoPessoa = locProcesso_PessoaClientes(vllContador).inTipoPessoa
                locProcesso_PessoaClientes(vllContador - 1).dsTipoPessoa = locProcesso_PessoaClientes(vllContador).dsTipoPessoa
                locProcesso_PessoaClientes(vllContador - 1).dsEmail = locProcesso_PessoaClientes(vllContador).dsEmail

            Next vllContador

            ReDim Preserve locProcesso_PessoaClientes(UBound6(locProcesso_PessoaClientes, 1) - 1)

            ' Keeps at least one editable row in the clients grid after the last client is
            ' deleted.
            If UBound6(locProcesso_PessoaClientes, 1) = 0 Then

                IncluiNovaLinhaPessoaClientes()
            Else

                trgPessoaClientes.Rows = UBound6(locProcesso_PessoaClientes, 1)
            End If
        End If

        Exit Sub

TrataErro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Deletes the selected certificate row and then, for new processes or processes using the new
    ''' concept, rebuilds the defendants from the certificates that remain.
    ''' </summary>
    Private Sub ExcluiLinhaCertidao()

        On Error GoTo TrataErro

        Dim contador As Short

        'Verifica se a linha selecionada não é a da 1a pessoa aparecida
        If trgCertidao.RowIndex > 0 Then

            For contador = trgCertidao.RowIndex + 1 To trgCertidao.Rows

                locProcesso_Certidao(contador - 1).AnoCertidao = locProcesso_Certidao(contador).AnoCertidao
                locProcesso_Certidao(contador - 1).nrCertidao = locProcesso_Certidao(contador).nrCertidao
                locProcesso_Certidao(contador - 1).dtCertidao = locProcesso_Certidao(contador).dtCertidao
                locProcesso_Certidao(contador - 1).nmPessoa = locProcesso_Certidao(contador).nmPessoa
                locProcesso_Certidao(contador - 1).vlCertidao = locProcesso_Certidao(contador).vlCertidao
                locProcesso_Certidao(contador - 1).vlCertidaoCorrecao = locProcesso_Certidao(contador).vlCertidaoCorrecao
                locProcesso_Certidao(contador - 1).vlCertidaoJuro = locProcesso_Certidao(contador).vlCertidaoJuro
                locProcesso_Certidao(contador - 1).vlCertidaoMulta = locProcesso_Certidao(contador).vlCertidaoMulta
                locProcesso_Certidao(contador - 1).inOrigemDados = locProcesso_Certidao(contador).inOrigemDados

            Next contador

            ' Removes the last element after the shift, so the grid loses exactly one row.
            ReDim Preserve locProcesso_Certidao(UBound6(locProcesso_Certidao, 1) - 1)

            If UBound6(locProcesso_Certidao, 1) = 0 Then
                IncluiNovaLinhaCertidao()
            Else
                trgCertidao.Rows = UBound6(locProcesso_Certidao, 1)
            End If
        End If

        ' This check sits outside the row test, so for a new or new-concept process the defendant
        ' rebuild runs even when no row was deleted.
        If Val(Me.mskcdProcesso.Text) > 0 AndAlso Not Controlador.VerificaSeProcessoUsaNovoConceito(Val(Me.mskcdProcesso.Text)) Then
            Exit Sub
        End If

        ' Clears every person of type 2 first, so defendants from the deleted certificate do not
        ' survive the reload below.
        RemoverReus()

        'recarregar os dados
        For contador = 1 To locProcesso_Certidao.Length - 1
            ' Starts at element 1 and skips rows with a zero year or number, such as the trailing
            ' empty row, so only complete certificates are looked up and their defendants
            ' reloaded.
            If locProcesso_Certidao(contador).AnoCertidao > 0 AndAlso locProcesso_Certidao(contador).nrCertidao > 0 Then
                Dim dtoCertidao = CertidaoDividaAtivaControlador.ObterPeloAnoENumero(locProcesso_Certidao(contador).AnoCertidao, locProcesso_Certidao(contador).nrCertidao)
                CarregarReusDaCDA(dtoCertidao)
            End If
        Next

        ' Handles the case where slot 1 was left empty after the reload by shifting every person
        ' one slot toward the top; the array size is not changed here.
        If locProcesso_PessoaOutras.Length > 2 And locProcesso_PessoaOutras(1).cdPessoa = 0 Then
            ' então o loop do CarregarReusDaCDA não trouxe reu
            'quer dizer que o 1º réu embora tenha sido adicionado depois da primeira linha, esta vaga
            'vou mandar ele pra primeira linha na mão para manter a consistencia dos dados visuais
            For contador = 2 To trgPessoaOutras.Rows
                ' Copies the same fields as the row deletion, BloqueiaEdicao included.
                locProcesso_PessoaOutras(contador - 1).cdPessoa = locProcesso_PessoaOutras(contador).cdPessoa
                locProcesso_PessoaOutras(contador - 1).dtNascimento = locProcesso_PessoaOutras(contador).dtNascimento
                locProcesso_PessoaOutras(contador - 1).inPrincipal = locProcesso_PessoaOutras(contador).inPrincipal
                locProcesso_PessoaOutras(contador - 1).nmPessoa = locProcesso_PessoaOutras(contador).nmPessoa
                locProcesso_PessoaOutras(contador - 1).nrCpfCnpj = locProcesso_PessoaOutras(contador).nrCpfCnpj
                locProcesso_PessoaOutras(contador - 1).inTipoPessoa = locProcesso_PessoaOutras(contador).inTipoPessoa
                locProcesso_PessoaOutras(contador - 1).dsTipoPessoa = locProcesso_PessoaOutras(contador).dsTipoPessoa
                locProcesso_PessoaOutras(contador - 1).dsEmail = locProcesso_PessoaOutras(contador).dsEmail
                locProcesso_PessoaOutras(contador - 1).BloqueiaEdicao = locProcesso_PessoaOutras(contador).BloqueiaEdicao
            Next
        End If

        Exit Sub

        TrataErro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the other-persons array without any element whose inTipoPessoa is 2, keeping the
    ''' order of the others.
    ''' </summary>
    Private Sub RemoverReus()
        Dim lista As New List(Of typProcesso_Pessoa)

        For i = 0 To locProcesso_PessoaOutras.Length - 1
            ' Element 0 is scanned too; whatever it holds stays at index 0 when its type is not 2.
            If locProcesso_PessoaOutras(i).inTipoPessoa <> 2 Then
                lista.Add(locProcesso_PessoaOutras(i))
            End If
        Next

        ' Sizing to lista.Count gives one more slot than items, and that last slot stays empty as
        ' the grid's blank row; with two kept items the upper bound is 2 and the grid shows rows 1
        ' and 2.
        ReDim locProcesso_PessoaOutras(lista.Count)

        For i = 0 To lista.Count - 1
            locProcesso_PessoaOutras(i) = lista(i)
        Next
        'o último item incluído é sempre uma linha vazia

        trgPessoaOutras.Rows = UBound6(locProcesso_PessoaOutras, 1)

    End Sub

    ''' <summary>
    ''' Supplies each cell of the other-persons grid from the array element at the same index as the
    ''' row.
    ''' </summary>
    Private Sub trgPessoaOutras_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgPessoaOutras.Fetch

        On Error GoTo TrataErro


        Select Case col

            Case 1
                Value = locProcesso_PessoaOutras(Row).cdPessoa

            Case 2
                ' The name is read from the Pessoa table on every fetch of this column, using the
                ' stored code.
                Value = funProcuranmPessoa(Trim(locProcesso_PessoaOutras(Row).cdPessoa))

            Case 3
                Value = locProcesso_PessoaOutras(Row).dsTipoPessoa

            Case 4
                Value = locProcesso_PessoaOutras(Row).inPrincipal

            Case 5
                ' A zero number is shown as a blank cell instead of a formatted zero.
                If locProcesso_PessoaOutras(Row).nrCpfCnpj = 0 Then

                    Value = ""
                Else

                    ' Up to 11 digits is formatted with the 11-position mask, longer numbers with
                    ' the 14-position mask; the leading 0 placeholder pads with zeros, so
                    ' 1234567890 prints as 01234567890.
                    If Len6(Trim(locProcesso_PessoaOutras(Row).nrCpfCnpj)) <= 11 Then

                        Value = Format6(locProcesso_PessoaOutras(Row).nrCpfCnpj, "0##########", 0, 0)
                    Else
                        Value = Format6(locProcesso_PessoaOutras(Row).nrCpfCnpj, "0#############", 0, 0)
                    End If
                End If

            Case 6
                Value = locProcesso_PessoaOutras(Row).dtNascimento

            Case 7
                ' The column only shows whether an e-mail exists, as the text of True or False.
                If locProcesso_PessoaOutras(Row).dsEmail <> "" Then
                    Value = CStr(True)
                Else
                    Value = CStr(False)
                End If

        End Select

        Exit Sub

        TrataErro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    'Função para buscar o nome de uma pessoa, passando o seu codigo como paramentro
    Public Function funProcuranmPessoa(PPESSOA As String) As String

        On Error GoTo TrataErro

        ' Returns an empty string when the code matches no person or the query cannot be opened.
        funProcuranmPessoa = ""

        'Carrega os dados da Pessoa passada como parametro
        glbSQL = "SELECT naPessoa " &
                 "FROM Pessoa " &
                 "WHERE cdPessoa = " & Val(PPESSOA)

        ' Val turns the parameter into a number before it goes into the SQL, so non-numeric text
        ' looks up code 0.
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) = True Then

            If Not glbSnapShot.EOF Then
                funProcuranmPessoa = glbSnapShot("naPessoa").Value
            End If
            glbSnapShot.Close()
        End If

        Exit Function

        TrataErro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Function
    ''' <summary>
    ''' Returns True when a debt certificate with the given year and number exists; Val and CLng
    ''' keep the SQL numeric.
    ''' </summary>
    Public Function funProcuraCertidao(ByVal pAnoCertidao As String, ByVal pNumeroCertidao As String) As Boolean

        On Error GoTo TrataErro

        funProcuraCertidao = False

        glbSQL = String.Format("SELECT TOP 1 1 FROM CERTIDAO_DIVIDA_ATIVA WHERE ANO = {0} AND NUMERO = {1}", CLng(Val(pAnoCertidao)), CLng(Val(pNumeroCertidao)))

        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) = True Then
            If Not glbSnapShot.EOF Then
                funProcuraCertidao = True
            End If
            glbSnapShot.Close()

        End If

        Exit Function

        TrataErro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)

            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Function

    ''' <summary>
    ''' Returns False when the certificate is linked to another process that still counts, and True
    ''' when no such link is found, so the result is True when the certificate is free to use.
    ''' </summary>
    Public Function funCertidaoVinculada(pAnoCertidao As String, pnrCertidao As String) As Boolean

        On Error GoTo trataerro

        ' False is also the result when the query raises an error that supVerificaErro does not
        ' answer with 1.
        funCertidaoVinculada = False

        Dim SQL = String.Format(" SELECT	TOP 1 1
                        FROM    CERTIDAO_DIVIDA_ATIVA_PROCESSO CP LEFT JOIN
                                CERTIDAO_DIVIDA_ATIVA C ON C.ID = CP.ID_CERTIDAO_DIVIDA_ATIVA
                                INNER JOIN Processo P ON
                                P.cdProcesso = CP.ID_PROCESSO_CDPROCESSO
                        WHERE   C.ANO = {0} AND
                                C.NUMERO = {1}
                                AND (P.INSITUACAOPROCESSO <> 'B'
                                OR (P.CDJULGAMENTO NOT IN (4,5) OR P.CDJULGAMENTO IS NULL))", CLng(Val(pAnoCertidao)), CLng(Val(pnrCertidao)))

        ' When a process code is on the form, its own links are excluded, so a certificate already
        ' tied to this process is not reported.
        If Not String.IsNullOrWhiteSpace(mskcdProcesso.Text) Then
            SQL &= $" AND CP.ID_PROCESSO_CDPROCESSO <> {CLng(Val(mskcdProcesso.Text))}"
        End If

        If supCreateRecordset(SQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) = True Then
            ' A row means a counting link exists; the function leaves with the default False.
            If Not glbSnapShot.EOF Then

                glbSnapShot.Close()
                Exit Function
            End If
            glbSnapShot.Close()
        End If

        ' Reached when there is no matching row or the recordset could not be created.
        Return True

        trataerro:
        Screen6.MousePointer = MousePointerConstants.vbDefault

        ' Only result 1 is handled here; the form is not cleared on error.
        Select Case supVerificaErro(Err)

            Case 1
                Resume
        End Select

    End Function

    ''' <summary>
    ''' Shows the trimmed name text as the tooltip of the name column.
    ''' </summary>
    Private Sub trgPessoaOutras_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgPessoaOutras.FetchToolTip

        If col = 2 Then

            'Traz o nome da Pessoa selecionada para a mesma apareça na mensagem de dica 
            Value = Trim(ColumnText)
        End If

    End Sub

    Private Sub trgPessoaOutras_Enter() Handles trgPessoaOutras.Enter

        ' Entering the grid switches the form to tab index 2.
        tabProcesso.Tab = 2

    End Sub

    ''' <summary>
    ''' Resets locClickButton before adding the row.
    ''' </summary>
    Private Sub trgPessoaOutras_InserirLinha(ByVal Row As Integer) Handles trgPessoaOutras.RowInsert

        locClickButton = False

        'Chamada da função de inserção da nova linha
        IncluiNovaLinhaPessoaOutras()

    End Sub

    ''' <summary>
    ''' Adds one empty element at the end and shows it as a new grid row.
    ''' </summary>
    Private Sub IncluiNovaLinhaPessoaOutras()

        On Error GoTo TrataErro

        ' ReDim Preserve keeps the existing people; the new element starts with default values.
        ReDim Preserve locProcesso_PessoaOutras(UBound6(locProcesso_PessoaOutras, 1) + 1)

        trgPessoaOutras.Rows = UBound6(locProcesso_PessoaOutras, 1)

        Exit Sub

        TrataErro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Same as the other-persons insert, for the clients array and grid.
    ''' </summary>
    Private Sub IncluiNovaLinhaPessoaClientes()

        On Error GoTo TrataErro

        ReDim Preserve locProcesso_PessoaClientes(UBound6(locProcesso_PessoaClientes, 1) + 1)

        trgPessoaClientes.Rows = UBound6(locProcesso_PessoaClientes, 1)

        Exit Sub

        TrataErro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Same as the other-persons insert, for the certificate array and grid.
    ''' </summary>
    Private Sub IncluiNovaLinhaCertidao()

        On Error GoTo TrataErro

        ReDim Preserve locProcesso_Certidao(UBound6(locProcesso_Certidao, 1) + 1)

        trgCertidao.Rows = UBound6(locProcesso_Certidao, 1)

        Exit Sub

        TrataErro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub


    ''' <summary>
    ''' When the TJE integration flag is set, leaving the grid runs subTJEAtualizaDadosGrid with the
    ''' grid's current contents.
    ''' </summary>
    Private Sub trgPessoaOutras_Leave() Handles trgPessoaOutras.Leave

        If glfTJEPossuiIntegracao Then
            subTJEAtualizaDadosGrid()
        End If


    End Sub

End Class
