' Rebuilds the TJE party and representative tables of the process form from the client and
' other-person lists, keeps per-person options the user had already set, derives priority flags
' and refreshes both grids. subTJEAtualizaDadosGrid drives this: it snapshots the shared glfTJE
' tables, refills them through the add routines, copies saved options back, passes age and
' disability flags to the priority combo, then reloads the grids. Cell edits on the representative
' grid write straight into the shared table by row index. The other helpers fill the
' loss-probability and folder-prefix combos and compute the next folder sequence from the chosen
' prefix.
Imports LannoLia
Imports VBLibrary

Partial Class frmProcesso
    Inherits PrilaLio.SUForm

    'Required by the Windows Form Designer

    Private Sub subTJEAtualizaDadosGrid()

        ' Set when any added party has type 1 or 14. Together with the flag below, it decides
        ' whether fields are enabled at the end.
        Dim llfTJEParteMaiorProbabilidade As Boolean
        ' Set when any added party has type 2 or 15. Both flags start False by the Boolean
        ' default.
        Dim llfTJEParteBeneficiario As Boolean
        On Error GoTo er_supGridTJE
        ' Snapshots of the tables as they were before the rebuild. They are matched later by
        ' person and type so that user-set options survive.
        Dim lor_ParteProcesso() As ParteProcessoBLL
        Dim lor_RepresentanteProcesso() As RepresentanteProcessoBLL
        Dim llfTJENroMaiorProbabilidade As Boolean
        Dim llfTJEBeneficiarioFuncao As Boolean

        Dim llfCtx As Short
        Dim llfCty As Short

        llfTJENroMaiorProbabilidade = False
        llfTJEBeneficiarioFuncao = False

        ' The copy must be taken before the ReDim below, which discards every existing entry.
        lor_ParteProcesso = CloneArray6(glfTJETabParteProcesso)
        lor_RepresentanteProcesso = CloneArray6(glfTJETabRepresentanteProcesso)

        ' The tables are 1-based, so ReDim to 0 leaves them with no usable entries until the add
        ' routines append to them.
        ReDim glfTJETabParteProcesso(0)
        ReDim glfTJETabRepresentanteProcesso(0)

        'Autores/Réus
        For llfCtx = 1 To UBound6(locProcesso_PessoaClientes)
            If locProcesso_PessoaClientes(llfCtx).cdPessoa > 0 Then

                ' Every client with a positive code is added as a party, whatever its type.
                ' Entries whose code is 0 or less are skipped.
                Call subTJEAdicionaParteProcesso(CInt(Val(mskcdProcesso.Text)), locProcesso_PessoaClientes(llfCtx).cdPessoa, _
                                                locProcesso_PessoaClientes(llfCtx).inTipoPessoa, _
                                                 locProcesso_PessoaClientes(llfCtx).nmPessoa)
                llfTJEParteMaiorProbabilidade = llfTJEParteMaiorProbabilidade Or _
                                            (locProcesso_PessoaClientes(llfCtx).inTipoPessoa = 1 Or locProcesso_PessoaClientes(llfCtx).inTipoPessoa = 14)
                llfTJEParteBeneficiario = llfTJEParteBeneficiario Or _
                                         (locProcesso_PessoaClientes(llfCtx).inTipoPessoa = 2 Or locProcesso_PessoaClientes(llfCtx).inTipoPessoa = 15)

                ' This flag is only ever OR-ed and is never reset here, so once a type-1 client
                ' has been seen it stays True across rebuilds.
                glfTJEAutorReu = glfTJEAutorReu Or (locProcesso_PessoaClientes(llfCtx).inTipoPessoa = 1)

            End If
        Next llfCtx

        For llfCtx = 1 To UBound6(locProcesso_PessoaOutras)
            If locProcesso_PessoaOutras(llfCtx).cdPessoa > 0 Then
                ' Other persons are routed by type. Types 1, 2, 5, 6, 10, 14 and 15 become
                ' parties, 3 and 4 become representatives, and any other type is left out of both
                ' tables.
                Select Case locProcesso_PessoaOutras(llfCtx).inTipoPessoa
                    Case 1, 2, 5, 6, 10, 14, 15
                        Call subTJEAdicionaParteProcesso(CInt(Val(mskcdProcesso.Text)), locProcesso_PessoaOutras(llfCtx).cdPessoa, _
                                                         locProcesso_PessoaOutras(llfCtx).inTipoPessoa, _
                                                         locProcesso_PessoaOutras(llfCtx).nmPessoa)

                        llfTJEParteMaiorProbabilidade = llfTJEParteMaiorProbabilidade Or _
                                (locProcesso_PessoaOutras(llfCtx).inTipoPessoa = 1 Or locProcesso_PessoaOutras(llfCtx).inTipoPessoa = 14)
                        llfTJEParteBeneficiario = llfTJEParteBeneficiario Or _
                                 (locProcesso_PessoaOutras(llfCtx).inTipoPessoa = 2 Or locProcesso_PessoaOutras(llfCtx).inTipoPessoa = 15)
                    Case 3, 4
                        Call subTJEAdicionaRepresentanteProcesso(CInt(Val(mskcdProcesso.Text)), locProcesso_PessoaOutras(llfCtx).cdPessoa, _
                                                                 locProcesso_PessoaOutras(llfCtx).inTipoPessoa, _
                                                                 locProcesso_PessoaOutras(llfCtx).nmPessoa)
                End Select

            End If
        Next llfCtx

        For llfCtx = 1 To UBound6(glfTJETabParteProcesso)
            For llfCty = 1 To UBound6(lor_ParteProcesso)
                ' A new entry takes back its old options only when both the person code and the
                ' type match. For example, the same person moved from type 1 to type 2 starts with
                ' fresh options. If duplicates exist, the last match in the old table wins.
                If glfTJETabParteProcesso(llfCtx).cdPessoa = lor_ParteProcesso(llfCty).cdPessoa And _
                    glfTJETabParteProcesso(llfCtx).PessoaProcesso.inTipoPessoa = lor_ParteProcesso(llfCty).PessoaProcesso.inTipoPessoa Then
                    glfTJETabParteProcesso(llfCtx).inAssJud = lor_ParteProcesso(llfCty).inAssJud
                    glfTJETabParteProcesso(llfCtx).inIntPen = lor_ParteProcesso(llfCty).inIntPen
                    glfTJETabParteProcesso(llfCtx).inRelPar = lor_ParteProcesso(llfCty).inRelPar
                End If
            Next llfCty

            ' Age and disability checks apply only to natural persons (nature "F").
            If glfTJETabParteProcesso(llfCtx).PessoaProcesso.Pessoa.inNaturezaJuridica = "F" Then
                ' The date literal is the default Date value, so persons whose birth date was
                ' never set are never counted as 60 or over.
                If glfTJETabParteProcesso(llfCtx).PessoaProcesso.Pessoa.dtNascimento <> #12:00:00 AM# Then
                    ' The person counts as 60 or over when the 60th birthday falls on or before
                    ' the server date, not the local clock.
                    llfTJENroMaiorProbabilidade = llfTJENroMaiorProbabilidade _
                        Or (CDate(glfTJETabParteProcesso(llfCtx).PessoaProcesso.Pessoa.dtNascimento).AddYears(60) <=
                                     CDate(funRetornaDataServidor()))
                End If
                ' A single disabled natural person among the parties is enough to set the
                ' disability flag.
                llfTJEBeneficiarioFuncao = llfTJEBeneficiarioFuncao _
                        Or (glfTJETabParteProcesso(llfCtx).PessoaProcesso.Pessoa.inDeficienteFisico)
            End If
        Next llfCtx

        'Representantes
        For llfCtx = 1 To UBound6(glfTJETabRepresentanteProcesso)
            For llfCty = 1 To UBound6(lor_RepresentanteProcesso)
                ' Representatives keep only their notification option from the snapshot, matched
                ' by person code and type just as parties are.
                If glfTJETabRepresentanteProcesso(llfCtx).cdPessoa = lor_RepresentanteProcesso(llfCty).cdPessoa And _
                    glfTJETabRepresentanteProcesso(llfCtx).PessoaProcesso.inTipoPessoa = lor_RepresentanteProcesso(llfCty).PessoaProcesso.inTipoPessoa Then
                    glfTJETabRepresentanteProcesso(llfCtx).inIntimacao = lor_RepresentanteProcesso(llfCty).inIntimacao
                End If
            Next llfCty

            If glfTJETabRepresentanteProcesso(llfCtx).PessoaProcesso.Pessoa.inNaturezaJuridica = "F" Then
                If glfTJETabRepresentanteProcesso(llfCtx).PessoaProcesso.Pessoa.dtNascimento <> #12:00:00 AM# Then
                    ' Same 60-or-over test against the server date as for parties, so a
                    ' representative can also raise the age flag.
                    llfTJENroMaiorProbabilidade = llfTJENroMaiorProbabilidade _
                        Or (CDate(glfTJETabRepresentanteProcesso(llfCtx).PessoaProcesso.Pessoa.dtNascimento).AddYears(60) <=
                                     CDate(funRetornaDataServidor()))
                End If
                llfTJEBeneficiarioFuncao = llfTJEBeneficiarioFuncao Or (glfTJETabRepresentanteProcesso(llfCtx).PessoaProcesso.Pessoa.inDeficienteFisico)
            End If
        Next llfCtx

        ' The age and disability flags are computed over both tables and reach the priority combo
        ' together.
        Call subTJEAtualizaComboPrioridade(llfTJENroMaiorProbabilidade, llfTJEBeneficiarioFuncao)

        'grid ParteXProcesso
        Call subTJERecarregaGrids()

        ' Fields are enabled from the integration flag, and only if both a type 1/14 party and a
        ' type 2/15 party are present.
        Call subTJEHabilitaCampos(glfTJEPossuiIntegracao, (llfTJEParteMaiorProbabilidade And llfTJEParteBeneficiario))
        Exit Sub

er_supGridTJE:
        ' The pointer is reset before the error is handled. When supVerificaErro returns 1, Resume
        ' retries the failing line; when it returns 2, the form is cleared. Any other result just
        ' leaves the sub.
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Row counts equal each table's upper bound, which is its entry count because index 0 is
    ''' unused. Each grid then moves to its first row.
    ''' </summary>
    Private Sub subTJERecarregaGrids()
        'grid ParteXProcesso
        trgTJEParteProcesso.Rows = UBound6(glfTJETabParteProcesso)
        trgTJEParteProcesso.Refresh(0)
        trgTJEParteProcesso.RowIndex = 1

        trgTJERepresProcesso.Rows = UBound6(glfTJETabRepresentanteProcesso)
        trgTJERepresProcesso.Refresh(0)
        trgTJERepresProcesso.RowIndex = 1
    End Sub

    ''' <summary>
    ''' Maps a person type to a side code: 1, 5 or 14 gives 1, and 2, 6 or 15 gives 2. For example,
    ''' type 14 gives 1, while type 10 gives 0 even though it is added as a party.
    ''' </summary>
    Private Function funTJERelacaoParte(ByVal parinTipoPessoa As Short) As Short

        Select Case parinTipoPessoa
            Case 1, 5, 14
                funTJERelacaoParte = 1
            Case 2, 6, 15
                funTJERelacaoParte = 2
            Case Else
                funTJERelacaoParte = 0

        End Select

    End Function

    Private Sub trgTJERepresProcesso_ValidateCell(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgTJERepresProcesso.CellValidate
        On Error GoTo er_trgTJERepresProcesso

        ' Rows of 0 or less are not data rows. Row n maps directly to table entry n because the
        ' grid row count equals the table's upper bound.
        If Row <= 0 Then Exit Sub

        Select Case col
            Case 3
                ' Only column 3 is stored. The option is True only for the exact text "Sim", and
                ' any other text stores False.
                glfTJETabRepresentanteProcesso(Row).inIntimacao = (Value = "Sim")
        End Select

        Exit Sub

er_trgTJERepresProcesso:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' The texts match the combo items in the order they are added, so each listed item's code
    ''' equals its list index. For example, "Possível" at index 2 gives "2". Unlisted text gives the
    ''' word NULL instead of a digit.
    ''' </summary>
    Private Function funValorProbabilidade(ByVal pardsProbabilidade As String) As String
        Select Case pardsProbabilidade
            Case ""
                funValorProbabilidade = "0"
            Case "Provável"
                funValorProbabilidade = "1"
            Case "Possível"
                funValorProbabilidade = "2"
            Case "Remota"
                funValorProbabilidade = "3"
            Case Else
                funValorProbabilidade = "NULL"
        End Select
    End Function

    Private Sub subInicializaComboProbabilidade()
        cmbProbabilidadePerda.AddItem("")
        cmbProbabilidadePerda.AddItem("Provável")
        cmbProbabilidadePerda.AddItem("Possível")
        cmbProbabilidadePerda.AddItem("Remota")
        cmbProbabilidadePerda.ListIndex = 0
    End Sub

    Private Sub subInicializaComboTipoPrefixoPasta()
        Dim linSql As String
        Dim lorTipoPrefixoPasta As DAORecordset

        linSql = "SELECT * FROM TipoPrefixoPasta "

        ' Prefixes count as in use only when the table returns at least one row, which later gates
        ' the sequence lookup.
        inUsaPrefixoPasta = False

        ' The blank first item lets the user choose no prefix.
        cmbTipoPrefixoPasta.AddItem("")

        ' Work goes ahead when Not of the call's result is 0, which happens when it returns True.
        ' Only then is the recordset used and closed.
        If (Not supCreateRecordset(linSql, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, lorTipoPrefixoPasta)) = 0 Then
            If Not lorTipoPrefixoPasta.EOF Then
                inUsaPrefixoPasta = True
                Do While lorTipoPrefixoPasta.EOF = False
                    ' Items are built as code, hyphen, description. funProximaSequencia relies on
                    ' this format to read the code back.
                    cmbTipoPrefixoPasta.AddItem(lorTipoPrefixoPasta("cdTipoPrefixoPasta").Value & "-" _
                                         & lorTipoPrefixoPasta("dsTipoPrefixoPasta").Value)
                    lorTipoPrefixoPasta.MoveNext()
                Loop
            End If
            lorTipoPrefixoPasta.Close()
        End If
    End Sub

    Private Function funRetornaTipoPrefixoPasta(ByVal pcdTipoPrefixoPasta As Short) As String
        Dim linSql As String
        Dim lorTipoPrefixoPasta As DAORecordset
        Dim lnmTipoPrefixoPasta As String

        linSql = "SELECT * FROM TipoPrefixoPasta " & _
                 "WHERE cdTipoPrefixoPasta = " & pcdTipoPrefixoPasta

        ' A single space is returned when no row matches or the query does not succeed.
        lnmTipoPrefixoPasta = " "

        If (Not supCreateRecordset(linSql, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, lorTipoPrefixoPasta)) = 0 Then
            If Not lorTipoPrefixoPasta.EOF Then
                ' Uses the same code-hyphen-description format as the combo items, so the result
                ' can match one of them.
                lnmTipoPrefixoPasta = lorTipoPrefixoPasta("cdTipoPrefixoPasta").Value & "-" _
                                        & lorTipoPrefixoPasta("dsTipoPrefixoPasta").Value
            End If
            lorTipoPrefixoPasta.Close()
        End If

        funRetornaTipoPrefixoPasta = lnmTipoPrefixoPasta
    End Function

    Private Function funProximaSequencia() As Integer
        Dim wnrSeqPasta As Integer
        wnrSeqPasta = 0

        ' Returns 0 when no prefix is chosen or the prefix table was empty.
        If Not String.IsNullOrWhiteSpace(cmbTipoPrefixoPasta.Text) AndAlso inUsaPrefixoPasta Then
            ' The prefix code is the number before the first hyphen, so "3-X" gives 3. The result
            ' is one more than the highest sequence stored for that prefix; for example, a maximum
            ' of 7 gives 8.
            wnrSeqPasta = 1 + supValorSQL(
                    String.Format("SELECT MAX(nrSeqPasta) nrSeqPasta FROM Processo WHERE cdTipoPrefixoPasta = {0}",
                                  CInt(Val(cmbTipoPrefixoPasta.Text.Substring(0, cmbTipoPrefixoPasta.Text.IndexOf("-"))))),
                          512, glbDataBaseODBC, "nrSeqPasta", 0)
        End If

        Return wnrSeqPasta
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
