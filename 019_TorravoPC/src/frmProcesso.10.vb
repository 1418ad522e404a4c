' Handles editing of the certificate grid and the two person grids (Clientes and Outras) of
' frmProcesso. Each grid row N is backed by slot N of a form-level array: Fetch reads cell text
' from the array, ValidateCell checks input against the database and controller before writing it
' back, and Rows is set from the array's upper bound. Once a certificate number passes its checks,
' its amounts are copied into the row and, for fiscal execution processes, the default author is
' added to Clientes and the certificate's debtors to Outras. Lookup buttons pass their choice back
' through glbItemSelect and then send TAB so the chosen value goes through validation. Errors go
' to supVerificaErro, which can retry the failing statement or clear the form.
Option Strict Off
Option Explicit On
Imports IXRORA.Controlador
Imports LannoLia
Imports VBLibrary
Partial Friend Class frmProcesso
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Validates a certificate cell and fills the matching locProcesso_Certidao row. Column 1
    ''' (year) is only stored; column 2 (number) runs every check in order: non-zero, no duplicate
    ''' in the grid, registered, not linked to another process, status allowed, then loading values.
    ''' Setting Cancel keeps the edit open.
    ''' </summary>
    Private Sub trgCertidao_ValidateCell(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgCertidao.CellValidate

        On Error GoTo goTratErro
        ' When supValidaCampo fails, the handler exits without setting Cancel, so nothing is
        ' stored and the edit is not rejected.
        If Not supValidaCampo(trgCertidao) Then
            Exit Sub
        End If

        Select Case col

            Case 1
                ' A non-numeric year makes the Short conversion fail, which jumps to goTratErro.
                locProcesso_Certidao(Row).AnoCertidao = CType(Value, Short)

            Case 2
                ' Val returns 0 for empty text or text that does not start with a digit, so both
                ' count as a missing number.
                If Val(Value) = 0 Then
                    supSMsgBox("Número da certidão não informado!", MsgBoxStyle.Exclamation)
                    locProcesso_Certidao(Row).nrCertidao = CInt(Val(Value))
                    Cancel = True
                    Exit Sub
                Else
                    locProcesso_Certidao(Row).nrCertidao = CInt(Value)

                    Dim anoCertidao As Short
                    Dim nrCertidao As Double

                    ' Pending locAnoCertidao/locNrCertidao values, when this condition holds,
                    ' override the year the user typed and are also written into the row.
                    ' Otherwise the row's own year and number are used.
                    If locAnoCertidao And locNrCertidao <> 0 Then
                        anoCertidao = locAnoCertidao
                        nrCertidao = locNrCertidao
                        locProcesso_Certidao(Row).AnoCertidao = locAnoCertidao
                    Else
                        anoCertidao = locProcesso_Certidao(Row).AnoCertidao
                        nrCertidao = locProcesso_Certidao(Row).nrCertidao
                    End If

                    ' Writes both cells back to the grid. This assumes the year column sits just
                    ' left of the number column.
                    trgCertidao.ColumnText(trgCertidao.ColumnIndex - 1) = CStr(locProcesso_Certidao(Row).AnoCertidao)
                    trgCertidao.ColumnText(trgCertidao.ColumnIndex) = locProcesso_Certidao(Row).nrCertidao

                    ' Rows start at 1. A row is a duplicate when its year and trimmed number match
                    ' the edited row's. For example, an existing row 2020/15 blocks typing 15 in
                    ' another row whose year is 2020.
                    For locContador = 1 To VB6ArrayMethods.UBound6(locProcesso_Certidao, 1)
                        If locContador <> Row Then
                            If CType(Trim(locProcesso_Certidao(locContador).AnoCertidao), Double) = locProcesso_Certidao(Row).AnoCertidao And Trim(locProcesso_Certidao(locContador).nrCertidao) = Trim(Value) And (locContador <> Row) Then
                                supSMsgBox("Certidão já informada!", MsgBoxStyle.Exclamation)
                                Cancel = True
                                Exit Sub
                            End If
                        End If
                    Next locContador

                    ' Looks up the certificate by year and number. If it is not found, the edit is
                    ' rejected and the pending values stay in place.
                    If Not funProcuraCertidao(anoCertidao, nrCertidao) Then
                        supSMsgBox("Certidão não cadastrada!", MsgBoxStyle.Exclamation)
                        Cancel = True
                        Exit Sub
                    End If

                    ' The pending year and number are cleared once the certificate is found, so
                    ' they affect only one validation.
                    locAnoCertidao = 0
                    locNrCertidao = 0

                    ' A False result from funCertidaoVinculada means the certificate already
                    ' belongs to a process, so the edit is rejected.
                    If Not funCertidaoVinculada(anoCertidao, nrCertidao) Then
                        supSMsgBox("Esta certidão já está vinculada a um processo!", MsgBoxStyle.Exclamation)
                        Cancel = True
                        Exit Sub
                    End If

                    ' The key joins year and number with no separator. Year 2020 with number 15
                    ' gives "202015". Certificates in that set skip the status check.
                    If Not CertidoesOriginais.Contains(String.Format("{0}{1}", anoCertidao, nrCertidao)) Then
                        Dim situacao = Controlador.ObterSituacaoCertidao(anoCertidao, nrCertidao)
                        ' Rows marked IsOld skip the status check. New rows are rejected when the
                        ' status is Cancelada, Quitada or Ajuizada, and any other status passes.
                        If Not locProcesso_Certidao(Row).IsOld Then
                            Select Case situacao
                                Case SituacaoCertidaoDividaAtiva.Cancelada
                                    supSMsgBox("Certidão de Dívida Ativa possui a situação Cancelada", vbOKOnly)
                                    Cancel = True
                                    Exit Sub
                                Case SituacaoCertidaoDividaAtiva.Quitada
                                    supMsgBox("Certidão de Dívida Ativa possui a situação Quitada", MsgBoxStyle.Exclamation, "")
                                    Cancel = True
                                    Exit Sub
                                Case SituacaoCertidaoDividaAtiva.Ajuizada
                                    supMsgBox("Certidão de Dívida Ativa possui a situação Ajuizada", MsgBoxStyle.Exclamation, "")
                                    Cancel = True
                                    Exit Sub
                            End Select
                        End If
                    End If

                    'Carrega valores
                    Dim pCDA = CertidaoDividaAtivaControlador.ObterPeloAnoENumero(anoCertidao, nrCertidao)

                    ' Copies the date, debtor name and amount breakdown from the DTO. The "I" in
                    ' inOrigemDados marks the row as loaded from the certificate.
                    If pCDA IsNot Nothing Then
                        locProcesso_Certidao(Row).dtCertidao = pCDA.DataGeracao
                        locProcesso_Certidao(Row).nmPessoa = pCDA.Nome
                        locProcesso_Certidao(Row).vlCertidao = CDec(pCDA.Valor)
                        locProcesso_Certidao(Row).vlCertidaoCorrecao = CDec(pCDA.ValorCorrecao)
                        locProcesso_Certidao(Row).vlCertidaoJuro = CDec(pCDA.ValorJuros)
                        locProcesso_Certidao(Row).vlCertidaoMulta = CDec(pCDA.ValorMulta)
                        locProcesso_Certidao(Row).vlCertidaoOriginal = CDec(pCDA.ValorPrincipal)
                        locProcesso_Certidao(Row).inOrigemDados = "I"
                    End If

                    ' This runs only when certificate data was found.
                    If pCDA IsNot Nothing Then CarregarPessoasDaCertidao(pCDA)
                End If

        End Select

        ' Reached for every column, including the year-only case, so the grid redraws from the
        ' array.
        trgCertidao.Refresh(0)

        Exit Sub

' The cursor is reset first. A result of 1 resumes at the statement that failed, 2 clears the
' form, and any other value just leaves the handler.
goTratErro:
        VisualBasic6_Support.Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

#Region " Código das Certidões "

  ''' <summary>
  ''' Adds people only when the action type, area and subject make this a fiscal execution process.
  ''' The process must also be unsaved (code &lt;= 0) or one that uses the new concept, and the
  ''' certificate must carry XML. The author is loaded before the debtors.
  ''' </summary>
  Private Sub CarregarPessoasDaCertidao(pCDA As DTOCertidaoDividaAtiva)
    If (Controlador.VerificaSeProcessoEExecucaoFiscal(mskCdTipoAcao.Text, mskCdArea.Text, mskcdAssunto.Text)) Then
      If (Val(mskcdProcesso.Text) <= 0 OrElse Controlador.VerificaSeProcessoUsaNovoConceito(Val(mskcdProcesso.Text))) Then
        If (pCDA.XML IsNot Nothing) Then
          CarregarAutorPadrao()
          CarregarReusDaCDA(pCDA)
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' Adds each debtor of the certificate to the Outras array, skipping entries with no positive
  ''' code and people already in the array. Rows added here are marked BloqueiaEdicao.
  ''' </summary>
  Private Sub CarregarReusDaCDA(pCDA As DTOCertidaoDividaAtiva)
    Dim existe As Boolean
    Dim ind As Integer
    For Each rDevedor As DTOPessoaProcesso In CertidaoDividaAtivaControlador.ObterPessoas(pCDA.Ano, pCDA.Numero)
      If rDevedor IsNot Nothing AndAlso rDevedor.Codigo > 0 Then
        existe = False
        ' The duplicate scan starts at index 0, so it also covers slot 0, which no grid row uses.
        For ind = 0 To locProcesso_PessoaOutras.Length - 1
          If locProcesso_PessoaOutras(ind).cdPessoa = rDevedor.Codigo Then
            existe = True
            Exit For
          End If
        Next
        If Not existe Then
          ' The array grows by one when the grid has no rows or its last slot already holds a
          ' person. Otherwise the empty last slot (code 0) is filled. ReDim Preserve to the old
          ' Length adds one slot: length 3 (upper bound 2) becomes length 4 with upper bound 3.
          If (trgPessoaOutras.Rows = 0) OrElse locProcesso_PessoaOutras(locProcesso_PessoaOutras.Length - 1).cdPessoa <> 0 Then
            ReDim Preserve locProcesso_PessoaOutras(locProcesso_PessoaOutras.Length)
          End If
          With locProcesso_PessoaOutras(locProcesso_PessoaOutras.Length - 1)
            .cdPessoa = rDevedor.Codigo
            .nmPessoa = rDevedor.Nome
            .dsTipoPessoa = rDevedor.DescricaoTipoPessoa
            .inTipoPessoa = rDevedor.CodigoTipoPessoa
            .dtNascimento = rDevedor.DataNascimento
            .dsEmail = rDevedor.Email
            .inPrincipal = If(rDevedor.Principal, "Sim", "Não")
            ' CDbl on CpfCnpj fails on text that is not numeric, and the exception goes to the
            ' caller.
            .nrCpfCnpj = CDbl(rDevedor.CpfCnpj)
            .BloqueiaEdicao = True
          End With
          ' Rows equals the upper bound because grid rows are 1-based and map one-to-one to array
          ' slots.
          trgPessoaOutras.Rows = VB6ArrayMethods.UBound6(locProcesso_PessoaOutras, 1)
        End If
      End If
    Next
    trgPessoaOutras.Refresh(0)
  End Sub

  ''' <summary>
  ''' Adds the controller's default author to the Clientes array unless that person is already
  ''' present or has no positive code. Unlike debtors, the author row is not locked for editing.
  ''' </summary>
  Private Sub CarregarAutorPadrao()
    Dim rAutor As DTOPessoaProcesso
    Dim existe As Boolean
    Dim ind As Integer
    rAutor = Controlador.ObterAutorPadrao()
    If rAutor IsNot Nothing AndAlso rAutor.Codigo > 0 Then
      existe = False
      For ind = 0 To locProcesso_PessoaClientes.Length - 1
        If locProcesso_PessoaClientes(ind).cdPessoa = rAutor.Codigo Then
          existe = True
          Exit For
        End If
      Next

      If Not existe Then
        ' The array grows when the grid has no rows or the last slot already holds a person.
        ' Otherwise the empty last slot is reused for the author.
        If (trgPessoaClientes.Rows <= 0) OrElse locProcesso_PessoaClientes(locProcesso_PessoaClientes.Length - 1).cdPessoa <> 0 Then
          ReDim Preserve locProcesso_PessoaClientes(locProcesso_PessoaClientes.Length)
        End If
        With locProcesso_PessoaClientes(locProcesso_PessoaClientes.Length - 1)
          .cdPessoa = rAutor.Codigo
          .nmPessoa = rAutor.Nome
          .dsTipoPessoa = rAutor.DescricaoTipoPessoa
          .inTipoPessoa = rAutor.CodigoTipoPessoa
          .dtNascimento = rAutor.DataNascimento
          .dsEmail = rAutor.Email
          .inPrincipal = If(rAutor.Principal, "Sim", "Não")
          .nrCpfCnpj = CDbl(rAutor.CpfCnpj)
        End With
        ' Keeps the Clientes grid row count equal to the array's upper bound after a slot may have
        ' been added.
        trgPessoaClientes.Rows = VB6ArrayMethods.UBound6(locProcesso_PessoaClientes, 1)
      End If
    End If
    trgPessoaClientes.Refresh(0)
  End Sub

#End Region

#Region " Código da Pessoa de Clientes "

    ''' <summary>
    ''' Only column 1 has a lookup. When a person is chosen, the code is written into the cell and
    ''' TAB is sent so the cell is validated. Cancelling the lookup sends Home instead.
    ''' </summary>
    Private Sub trgPessoaClientes_ClickButton() Handles trgPessoaClientes.ButtonClick

        On Error GoTo goTratErro

        If trgPessoaClientes.ColumnIndex = 1 Then
            ' locClickButton stays True while the lookup dialog is open and is reset after it
            ' closes.
            locClickButton = True
            funConsultaTabela("Pessoa")
            If Not String.IsNullOrEmpty(glbItemSelect) Then
                trgPessoaClientes.ColumnText(trgPessoaClientes.ColumnIndex) = CType(glbItemSelect, String)
                SendKeys("{TAB}", False)
                ' glbItemSelect is cleared after use so the next lookup does not see a stale
                ' choice.
                glbItemSelect = VB6VariantMethods.Null6
            Else
                SendKeys("{Home}", False)
            End If
        End If
        locClickButton = False

        Exit Sub

goTratErro:

        VisualBasic6_Support.Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    Private Sub trgPessoaClientes_ClickExt(ByVal Row As Integer, ByVal col As Short, ByVal Botao As Short) Handles trgPessoaClientes.ClickExt

        Select Case col
            ' Column 7 is the e-mail flag column. Clicking it opens the person's address as a
            ' mailto link in the associated application, only when an address is stored.
            Case 7
                If locProcesso_PessoaClientes(Row).dsEmail <> "" Then
                    VisualBasic6_Support.Screen6.MousePointer = vbHourglass
                    Call funChamaAplicativoAssociado(Me, "mailto:" & locProcesso_PessoaClientes(Row).dsEmail, 0)
                    VisualBasic6_Support.Screen6.MousePointer = vbDefault
                End If
        End Select

    End Sub

    Private Sub trgPessoaClientes_ExcluirLinha(ByVal Row As Integer) Handles trgPessoaClientes.RowDelete
        ExcluiLinhaPessoaClientes()
    End Sub

    ''' <summary>
    ''' Supplies cell text for the Clientes grid from locProcesso_PessoaClientes(Row). The name in
    ''' column 2 is looked up again by code on each fetch rather than taken from nmPessoa.
    ''' </summary>
    Private Sub trgPessoaClientes_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgPessoaClientes.Fetch

        On Error GoTo goTratErro

        Select Case col
            Case 1
                Value = CType(locProcesso_PessoaClientes(Row).cdPessoa, String)
            Case 2
                Value = funProcuranmPessoa(Trim(CType(locProcesso_PessoaClientes(Row).cdPessoa, String)))
            Case 3
                Value = locProcesso_PessoaClientes(Row).dsTipoPessoa
            Case 4
                Value = locProcesso_PessoaClientes(Row).inPrincipal
            Case 5
                ' A stored value of 0 shows as blank. Up to 11 digits uses the 11-place mask and
                ' longer values use the 14-place mask, which match the CPF and CNPJ lengths.
                If locProcesso_PessoaClientes(Row).nrCpfCnpj = 0 Then
                    Value = ""
                ElseIf VB6Methods.Len6(Trim(CType(locProcesso_PessoaClientes(Row).nrCpfCnpj, String))) <= 11 Then
                    Value = VB6Methods.Format6(locProcesso_PessoaClientes(Row).nrCpfCnpj, "0##########", 0, 0)
                Else
                    Value = VB6Methods.Format6(locProcesso_PessoaClientes(Row).nrCpfCnpj, "0#############", 0, 0)
                End If
            Case 6
                Value = locProcesso_PessoaClientes(Row).dtNascimento
            Case 7
                ' Column 7 shows "1" when an e-mail exists and "0" otherwise. The click handler
                ' uses the same test.
                If locProcesso_PessoaClientes(Row).dsEmail <> "" Then
                    Value = CType(1, String)
                Else
                    Value = CType(0, String)
                End If
        End Select

        Exit Sub

goTratErro:

        VisualBasic6_Support.Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    Private Sub trgPessoaClientes_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgPessoaClientes.FetchToolTip

        Select Case col
            ' The tooltip for column 2 shows the full trimmed name text.
            Case 2
                Value = Trim(ColumnText)
        End Select

    End Sub

    Private Sub trgPessoaClientes_Enter() Handles trgPessoaClientes.Enter
        ' Switches the tab control to page 2 so the grid is visible when it gets focus.
        tabProcesso.Tab = 2
    End Sub

    ''' <summary>
    ''' Clears locClickButton before adding a row so a leftover lookup flag does not carry over to
    ''' the new row.
    ''' </summary>
    Private Sub trgPessoaClientes_InserirLinha(ByVal Row As Integer) Handles trgPessoaClientes.RowInsert
        locClickButton = False
        IncluiNovaLinhaPessoaClientes()
    End Sub

    Private Sub trgPessoaClientes_Leave() Handles trgPessoaClientes.Leave

        ' When the array's upper bound is 1 and row 1 has no person, the grid is empty. Focus is
        ' sent back to row 1, column 1, and the TJE refresh is skipped.
        If VB6ArrayMethods.UBound6(locProcesso_PessoaClientes, 1) = 1 AndAlso Val(CStr(locProcesso_PessoaClientes(1).cdPessoa)) = 0 Then
            supSMsgBox("É obrigatório informar no mínimo uma pessoa na grade Clientes.", vbOKOnly)
            tabProcesso.Tab = 2
            trgPessoaClientes.ColumnIndex = 1
            trgPessoaClientes.RowIndex = 1
            Exit Sub
        End If

        ' With TJE integration on, subTJEAtualizaDadosGrid refreshes grid data each time focus
        ' leaves this grid.
        If glfTJEPossuiIntegracao Then
            subTJEAtualizaDadosGrid()
        End If

    End Sub

    ''' <summary>
    ''' Validates Clientes cells. Column 1 resolves a code or CPF/CNPJ to a person code, rejects
    ''' duplicates in either grid, then loads birth date, document and e-mail. Column 3 requires the
    ''' same person type as every other filled row. Column 4 stores the principal flag as typed.
    ''' </summary>
    Private Sub trgPessoaClientes_ValidateCell(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgPessoaClientes.CellValidate

        On Error GoTo goTratErro

        If Not supValidaCampo(trgPessoaClientes) Then
            Exit Sub
        End If

        Select Case col
            Case 1
                ' Input longer than 7 characters is treated as a CPF/CNPJ and shorter input as a
                ' person code. "12345678901" searches by document, while "1234" is checked as a
                ' code.
                If Val(VB6Methods.Len6(Value)) > 7 Then

                    'Verifica se digitou CPF ou código da pessoa
                    glbSQL = "Select cdPessoa, naPessoa, nrCnpjCpf from Pessoa " & "WHERE nrCnpjCpf = " & If(IsNumeric(Value), Value, "0")

                    ' Non-numeric input is replaced by 0 in the query, so it matches only people
                    ' stored with document 0. If the recordset cannot be created, the handler
                    ' exits without cancelling the edit.
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoaCpfCpnj) Then
                        Exit Sub
                    End If

                    If snpPessoaCpfCpnj.EOF = False Then
                        'Se encontrou algum registro
                        If snpPessoaCpfCpnj.RecordCount > 1 Then
                            'Verifica se tem mais de uma linha com mesmo CPF (isso pode acontecer nos dados trazidos do CP)
                            glbItemSelect = Value
                            funConsultaTabela("Pessoa_CPFCNPJ")
                            If Not String.IsNullOrEmpty(glbItemSelect) Then
                                ' The chosen person's code replaces Value, so the duplicate checks
                                ' below compare codes, not the typed document.
                                locProcesso_PessoaClientes(Row).cdPessoa = CType(glbItemSelect, Integer)
                                Value = CType(locProcesso_PessoaClientes(Row).cdPessoa, String)
                                trgPessoaClientes.ColumnText(2) = funProcuranmPessoa(CType(locProcesso_PessoaClientes(Row).cdPessoa, String))
                                glbItemSelect = VB6VariantMethods.Null6
                            Else
                                SendKeys("{HOME}", False)
                                Cancel = True
                                snpPessoaCpfCpnj.Close()
                                Exit Sub
                            End If
                        Else
                            ' A single match sets the code in the array and in columns 1 and 2,
                            ' and Value becomes the code for the checks below.
                            locProcesso_PessoaClientes(Row).cdPessoa = CInt(snpPessoaCpfCpnj("cdPessoa").Value)
                            trgPessoaClientes.ColumnText(1) = CStr(snpPessoaCpfCpnj("cdPessoa").Value)
                            Value = CStr(snpPessoaCpfCpnj("cdPessoa").Value)
                            trgPessoaClientes.ColumnText(2) = CStr(snpPessoaCpfCpnj("naPessoa").Value)
                        End If
                    Else
                        'não encontrou
                        supSMsgBox("CPF/CNPJ não cadastrado!", vbOKOnly)
                        SendKeys("{HOME}", False)
                        Cancel = True
                        snpPessoaCpfCpnj.Close()
                        Exit Sub
                    End If
                    ' Reached only after one person was resolved from the document. Every
                    ' rejection path closes the recordset itself before leaving.
                    snpPessoaCpfCpnj.Close()
                Else
                    ' For short input, an empty name from funProcuranmPessoa means no person has
                    ' that code.
                    If funProcuranmPessoa(Value) = "" Then
                        'Não encontrou
                        supSMsgBox("Código da pessoa não Cadastrado!", vbOKOnly)
                        Cancel = True
                        Exit Sub
                    End If
                End If

                'Verifica se a pessoa já foi informada na mesma grade "Clientes"
                For locContador = 1 To VB6ArrayMethods.UBound6(locProcesso_PessoaClientes, 1)
                    ' Rows start at 1 and the row being edited is skipped, so re-entering the same
                    ' person in the same row is allowed.
                    If locContador <> Row Then
                        If Trim(CStr(locProcesso_PessoaClientes(locContador).cdPessoa)) = Trim(Value) And (locContador <> Row) Then
                            supSMsgBox("Código da pessoa já informado!", vbOKOnly)
                            Cancel = True
                            Exit Sub
                        End If
                    End If
                Next locContador

                'Verifica se a Pessoa já foi informada no grid "Outras Pessoas"
                For locContador = 1 To VB6ArrayMethods.UBound6(locProcesso_PessoaOutras, 1)
                    ' Unlike the Clientes scan above, this one has no row to skip. Any match in
                    ' Outras rejects the person.
                    If Trim(CStr(locProcesso_PessoaOutras(locContador).cdPessoa)) = Trim(Value) Then
                        supSMsgBox("Código da pessoa já informado como Outras Pessoas!", vbOKOnly)
                        Cancel = True
                        Exit Sub
                    End If
                Next locContador

                locProcesso_PessoaClientes(Row).cdPessoa = CInt(Value)
                trgPessoaClientes.ColumnText(2) = funProcuranmPessoa(Trim(CStr(locProcesso_PessoaClientes(Row).cdPessoa)))

                'Carrega dados referentes a pessoa
                glbSQL = "Select * from Pessoa where cdPessoa = " & CType(locProcesso_PessoaClientes(Row).cdPessoa, String)

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoa) Then
                    VisualBasic6_Support.Screen6.MousePointer = vbDefault
                    Exit Sub
                End If

                If snpPessoa.EOF = False Then
                    ' Null birth date becomes an empty string and a null document becomes 0, which
                    ' Fetch then shows as a blank cell.
                    If IsNull(snpPessoa("dtNascimento")) Then
                        locProcesso_PessoaClientes(Row).dtNascimento = ""
                    Else
                        locProcesso_PessoaClientes(Row).dtNascimento = CStr(snpPessoa("dtNascimento").Value)
                    End If

                    If IsNull(snpPessoa("nrCnpjCpf")) Then
                        locProcesso_PessoaClientes(Row).nrCpfCnpj = 0
                    Else
                        locProcesso_PessoaClientes(Row).nrCpfCnpj = CDbl(snpPessoa("nrCnpjCpf").Value)
                    End If
                End If

                'E-mail
                locProcesso_PessoaClientes(Row).dsEmail = ProcuraEmailPessoa(CInt(snpPessoa("cdPessoa").Value))

                snpPessoa.Close()

            Case 3
                'Verifica o tipo de pessoa digitado
                If Value = "" Then
                    supSMsgBox("Informe o Tipo de Pessoa!", vbOKOnly)
                    Cancel = True
                    Exit Sub
                Else
                    ' Only rows with a person (code <> 0) take part. If row 1 has type 1, typing a
                    ' different type in row 2 is rejected, so all clients keep a single side of
                    ' the process.
                    For locContador = 1 To VB6ArrayMethods.UBound6(locProcesso_PessoaClientes, 1)
                        If locContador <> Row Then
                            If locProcesso_PessoaClientes(locContador).cdPessoa <> 0 Then
                                If Trim(CStr(locProcesso_PessoaClientes(locContador).inTipoPessoa)) <> Trim(Value) And (locContador <> Row) Then
                                    supSMsgBox("Cliente somente pode ser Autor/Apelante ou Réu/Apelado no mesmo Processo!", vbOKOnly)
                                    Cancel = True
                                    Exit Sub
                                End If
                            End If
                        End If
                    Next locContador
                End If

                ' CType to Short fails on non-numeric text and goes to the error handler. The type
                ' description is stored with the code.
                locProcesso_PessoaClientes(Row).inTipoPessoa = CType(Value, Short)
                locProcesso_PessoaClientes(Row).dsTipoPessoa = ProcuraNmTipoPessoa(CType(Value, Short))

            Case 4
                locProcesso_PessoaClientes(Row).inPrincipal = Value

        End Select
        ' Refreshes after any column is accepted so fetched values such as the name and document
        ' show at once.
        trgPessoaClientes.Refresh(0)

        Exit Sub

goTratErro:

        VisualBasic6_Support.Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

#End Region

#Region " Código da Pessoa de Outras "

    ''' <summary>
    ''' Works like the Clientes lookup button, with a second lookup on column 3 that lists the
    ''' person types allowed in process maintenance.
    ''' </summary>
    Private Sub trgPessoaOutras_ClickButton() Handles trgPessoaOutras.ButtonClick

        On Error GoTo goTratErro

        If trgPessoaOutras.ColumnIndex = 1 Then
            locClickButton = True
            funConsultaTabela("Pessoa")
            If Not String.IsNullOrEmpty(glbItemSelect) Then
                trgPessoaOutras.ColumnText(trgPessoaOutras.ColumnIndex) = CType(glbItemSelect, String)
                SendKeys("{TAB}", False)
                glbItemSelect = VB6VariantMethods.Null6
            Else
                SendKeys("{Home}", False)
            End If

        ElseIf trgPessoaOutras.ColumnIndex = 3 Then
            locClickButton = True
            funConsultaTabela("TipoPessoa_ManutProcesso")
            If Not String.IsNullOrEmpty(glbItemSelect) Then
                trgPessoaOutras.ColumnText(trgPessoaOutras.ColumnIndex) = CType(glbItemSelect, String)
                SendKeys("{TAB}", False)
                glbItemSelect = VB6VariantMethods.Null6
            Else
                SendKeys("{Home}", False)
            End If

        End If
        locClickButton = False

        Exit Sub

goTratErro:

        VisualBasic6_Support.Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Mirrors the Clientes e-mail click on column 7, using the Outras array.
    ''' </summary>
    Private Sub trgPessoaOutras_ClickExt(ByVal Row As Integer, ByVal col As Short, ByVal Botao As Short) Handles trgPessoaOutras.ClickExt

        Select Case col
            Case 7
                If locProcesso_PessoaOutras(Row).dsEmail <> "" Then
                    VisualBasic6_Support.Screen6.MousePointer = vbHourglass
                    Call funChamaAplicativoAssociado(Me, "mailto:" & locProcesso_PessoaOutras(Row).dsEmail, 0)
                    VisualBasic6_Support.Screen6.MousePointer = vbDefault
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Row removal for Outras is handled by ExcluiLinhaPessoaOutras.
    ''' </summary>
    Private Sub trgPessoaOutras_ExcluirLinha(ByVal Row As Integer) Handles trgPessoaOutras.RowDelete
        ExcluiLinhaPessoaOutras()
    End Sub

#End Region
End Class
