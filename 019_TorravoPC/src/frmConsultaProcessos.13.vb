' Drives a lawsuit lookup form whose panels switch on two rows of tabs and whose virtual grids
' pull cell text from form-level arrays (locAgenda, locCertidao, locCustas, locPessoaClientes,
' locPessoaOutras, locProcessosJuntados) one cell at a time. Tab handlers accept either a real
' click or a call with Button 9999, where Shift carries the tab number; the Andamentos tab uses
' this to reset its inner tabs. Grid handlers open e-mail links, open agenda entries after access
' checks, or reload the form from a joined process. Every handler with an error trap resets the
' mouse pointer and lets supVerificaErro choose between retrying the failing statement and
' clearing the form.
#Region "Imports"

Imports IXRORA.Dominio
Imports IXRORA.Negocio
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL
Imports VBLibrary
Imports VisualBasic6_Support
Imports System.Text

#End Region

Partial Friend Class frmConsultaProcessos
    Inherits PrilaLio.SUForm



    ''' <summary>
    ''' Label2_002 is one of the labels that InitializeComponents groups into the Label2 control
    ''' array.
    ''' </summary>
    Public WithEvents Label2_002 As PrilaLio.SULabel
    ''' <summary>
    ''' Panel for the first outer tab; picTabsInterna_MouseUp shows it for option 1 and hides it for
    ''' every other option.
    ''' </summary>
    Public WithEvents picDadosGerais As PrilaLio.SUPictureBox
    ''' <summary>
    ''' Label6_003, Label6_002 and Label6_001 are grouped with Label6_000 into the Label6 control
    ''' array in InitializeComponents.
    ''' </summary>
    Public WithEvents Label6_003 As PrilaLio.SULabel
    Public WithEvents Label6_002 As PrilaLio.SULabel
    Public WithEvents Label6_001 As PrilaLio.SULabel
    ''' <summary>
    ''' Label26_000 is the first element of the Label26 control array built in InitializeComponents.
    ''' </summary>
    Public WithEvents Label26_000 As PrilaLio.SULabel
    ''' <summary>
    ''' Panel shown only for outer tab option 4.
    ''' </summary>
    Public WithEvents picObservacoes As PrilaLio.SUPictureBox
    ''' <summary>
    ''' mskNrCadastro_Leave blanks this field when it is left holding exactly "0".
    ''' </summary>
    Public WithEvents mskNrCadastro As PrilaLio.BravoVex
    ''' <summary>
    ''' mskcdTipoCadastro_Leave blanks this field when it is left holding exactly "0".
    ''' </summary>
    Public WithEvents mskcdTipoCadastro As PrilaLio.BravoVex

    ''' <summary>
    ''' Shows exactly one of the seven outer panels for the chosen tab. Button = 9999 marks a call
    ''' from code, and Shift then holds the option directly. Otherwise LocOpcao is passed to
    ''' supTabDialog along with the click point. If LocOpcao ends up 0 or above 7, no Case matches
    ''' and every panel keeps its current visibility.
    ''' </summary>
    Private Sub picTabsInterna_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single) Handles picTabsInterna.MouseUp
        Dim LocOpcao As Short

        On Error GoTo TrataErro

        If Button = 9999 Then
            LocOpcao = Shift
        Else
            Call supTabDialog(picTabsInterna, locTabItem, LocOpcao, x, Y)
        End If

        ' Option numbers do not follow panel declaration order: 5 shows picCustas and 7 shows
        ' picCompromissos.
        Select Case LocOpcao
            Case 1
                picDadosGerais.Visible = True

                picPessoas.Visible = False

                picCertidoes.Visible = False

                picObservacoes.Visible = False

                picCompromissos.Visible = False
                picCustas.Visible = False

                picAndamentos.Visible = False
            Case 2
                picDadosGerais.Visible = False

                picPessoas.Visible = True

                picCertidoes.Visible = False

                picObservacoes.Visible = False

                picCompromissos.Visible = False
                picCustas.Visible = False

                picAndamentos.Visible = False
            Case 3
                picDadosGerais.Visible = False

                picPessoas.Visible = False

                picCertidoes.Visible = True

                picObservacoes.Visible = False

                picCompromissos.Visible = False
                picCustas.Visible = False

                picAndamentos.Visible = False
            Case 4
                picDadosGerais.Visible = False

                picPessoas.Visible = False

                picCertidoes.Visible = False

                picObservacoes.Visible = True

                picCompromissos.Visible = False
                picCustas.Visible = False

                picAndamentos.Visible = False
            Case 5
                picDadosGerais.Visible = False

                picPessoas.Visible = False

                picCertidoes.Visible = False

                picObservacoes.Visible = False

                picCompromissos.Visible = False
                picCustas.Visible = True

                picAndamentos.Visible = False
            ' Besides showing picAndamentos, this option resets the inner tab strip to its first
            ' tab, so the inner panels never show a state left over from an earlier visit.
            Case 6

                picDadosGerais.Visible = False

                picPessoas.Visible = False

                picCertidoes.Visible = False

                picObservacoes.Visible = False

                picCompromissos.Visible = False
                picCustas.Visible = False

                picAndamentos.Visible = True

                ' Selects inner tab 1 on the strip itself. The next call then makes the matching
                ' inner panel visible.
                Call supTabDialog(picTabsInternaAndamentos, locTabItemAndamentos, 1, 0, 0)
                ' &H270F is 9999, the value the inner handler treats as a call from code, so Shift
                ' = 1 selects its first option without needing a click position.
                Call picTabsInternaAndamentos_MouseUp(&H270F, 1, 0, 0)
            Case 7
                picDadosGerais.Visible = False

                picPessoas.Visible = False

                picCertidoes.Visible = False

                picObservacoes.Visible = False

                picCompromissos.Visible = True
                picCustas.Visible = False

                picAndamentos.Visible = False
        End Select
        Exit Sub

' Resets the pointer in case an hourglass was left on. A result of 1 from supVerificaErro re-runs
' the failing statement with Resume, and 2 clears the form. Any other result simply leaves the
' handler.
TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Switches among the three Andamentos sub-panels, using the same 9999 rule as the outer
    ''' handler. Option 2 shows picAndamentosDescFase and option 3 shows picAndamentosObsFase. Any
    ''' other option leaves visibility unchanged.
    ''' </summary>
    Private Sub picTabsInternaAndamentos_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single) Handles picTabsInternaAndamentos.MouseUp
        Dim LocOpcao As Short

        On Error GoTo TrataErro

        If Button = 9999 Then
            LocOpcao = Shift
        Else
            Call supTabDialog(picTabsInternaAndamentos, locTabItemAndamentos, LocOpcao, x, Y)
        End If

        Select Case LocOpcao
            Case 1
                picAndamentosDadosGerais.Visible = True
                picAndamentosObsFase.Visible = False
                picAndamentosDescFase.Visible = False
            Case 2
                picAndamentosDadosGerais.Visible = False
                picAndamentosObsFase.Visible = False
                picAndamentosDescFase.Visible = True
            Case 3
                picAndamentosDadosGerais.Visible = False
                picAndamentosObsFase.Visible = True
                picAndamentosDescFase.Visible = False
        End Select
        Exit Sub

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub
    ''' <summary>
    ''' Only the "Favoritos" button event is handled here; every other event name is ignored. It
    ''' sets the form-level favourites flag, clears the form, then runs the cmdC_Click search, so
    ''' the search sees the flag and an empty form.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos

        Select Case parEvento
            Case "Favoritos"
                locConsultaProcFavoritosPressionado = True
                Limpa_Form()
                Call cmdC_Click()
        End Select
    End Sub

    ''' <summary>
    ''' Opens the agenda entry for the double-clicked row only when the logged-in user may see it.
    ''' Three checks run in order. The user must be linked to a person in PessoaUsuario. That person
    ''' must have an AgendaCustomizacao row. Then the entry must exist either in the person's own
    ''' agenda or in an agenda authorised for them. Each failed check shows its own message and
    ''' stops. Each query failure exits at once.
    ''' </summary>
    Private Sub trgAgenda_dblClickExt(ByVal Row As Integer, ByVal col As Short, ByVal Botao As Short) Handles trgAgenda.DblClickExt
        On Error GoTo TrataErro
        Dim locSnpPessoaUsuario As DAORecordset
        Dim locSnpAgendaCustomizacao As DAORecordset
        Dim locSnpAgendaAutorizacao As DAORecordset


        ' Resolves the logged-in user to a person code, which every later query filters on.
        glbSQL = "SELECT cdPessoa from PessoaUsuario WHERE cdUsuario = " & glbCdUsuario

        If Not supCreateRecordset( _
                               glbSQL, _
                               0, _
                               glbDatabase, _
                               glbDataBaseODBC, _
                               LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, _
                               glbPlataforma, _
                               locSnpPessoaUsuario) Then
            Exit Sub
        Else
            If locSnpPessoaUsuario.EOF = True Then
                Call supSMsgBox("Para se ter acesso a esta função, é necessário que usuário logado " & ProcuraUsuario(CStr(glbCdUsuario)) & " esteja vinculado a uma pessoa. Este vínculo pode ser feito através da função ""Arquivos/Parâmetros/Vincula Pessoa x Usuário"".", vbExclamation)
                locSnpPessoaUsuario.Close()
                Exit Sub
            End If
            ' Only checks whether a customisation row exists; its columns are never read, and the
            ' recordset is closed right after.
            glbSQL = "SELECT * from AgendaCustomizacao WHERE cdPessoa = " & locSnpPessoaUsuario("cdPessoa").Value

            If Not supCreateRecordset( _
                                   glbSQL, _
                                   0, _
                                   glbDatabase, _
                                   glbDataBaseODBC, _
                                   LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, _
                                   glbPlataforma, _
                                   locSnpAgendaCustomizacao) Then
                Exit Sub
            Else
                If locSnpAgendaCustomizacao.EOF = True Then
                    Call supSMsgBox("Para se ter acesso a esta função, é necessário que a Agenda do usuário logado " & Trim(ProcuraPessoa(CStr(locSnpPessoaUsuario("cdPessoa").Value))) & " seja customizada. Este procedimento pode ser feito através da função ""Arquivos/Parâmetros/Customização da Agenda.""", vbExclamation)
                    locSnpAgendaCustomizacao.Close()
                    locSnpPessoaUsuario.Close()
                    Exit Sub
                End If
            End If
            locSnpAgendaCustomizacao.Close()

            ' First tries the user's own agenda: a row matching both the user's cdPessoa and the
            ' cdAgenda taken from locAgenda at the clicked Row.
            glbSQL = "SELECT * from Agenda "
            glbSQL = glbSQL & " WHERE cdPessoa = " & locSnpPessoaUsuario("cdPessoa").Value
            glbSQL = glbSQL & "   AND cdAgenda = " & locAgenda(Row).cdAgenda
            glbSQL = glbSQL & " ORDER BY dtcompromisso"

            ' The result goes into the form-level snpAgenda rather than a local, so it still holds
            ' the matched rows when subAbreAgenda runs.
            If Not supCreateRecordset( _
                                   glbSQL, _
                                   0, _
                                   glbDatabase, _
                                   glbDataBaseODBC, _
                                   LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, _
                                   glbPlataforma, _
                                   snpAgenda) Then
                Exit Sub
            Else
                If snpAgenda.EOF = False Then
                    Call subAbreAgenda(CShort(Row))
                    locSnpPessoaUsuario.Close()

                Else
                    ' The entry is not in the user's own agenda, so the query joins the user's
                    ' customisation row to every AgendaAutorizacao row where this person is the
                    ' authorised one. Each returned cdPessoaAgenda is an agenda owner whose
                    ' entries the user may open.
                    glbSQL = "SELECT * "
                    glbSQL = glbSQL & " FROM AgendaCustomizacao "
                    glbSQL = glbSQL & " INNER JOIN AgendaAutorizacao "
                    glbSQL = glbSQL & " ON AgendaCustomizacao.cdPessoa = AgendaAutorizacao.cdPessoaAutorizada "
                    glbSQL = glbSQL & " WHERE AgendaCustomizacao.cdPessoa = " & locSnpPessoaUsuario("cdPessoa").Value


                    If Not supCreateRecordset( _
                                           glbSQL, _
                                           0, _
                                           glbDatabase, _
                                           glbDataBaseODBC, _
                                           LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, _
                                           glbPlataforma, _
                                           locSnpAgendaAutorizacao) Then
                        Exit Sub
                    Else
                        If locSnpAgendaAutorizacao.EOF = False Then
                            ' Checks each authorising owner in turn and opens the entry at the
                            ' first owner whose agenda has this cdAgenda. For example, with owners
                            ' 10 and 20 where only 20 holds the entry, the query for 10 returns
                            ' EOF and the loop moves on. The query for 20 then matches, and the
                            ' handler opens it and returns.
                            Do While locSnpAgendaAutorizacao.EOF = False
                                glbSQL = "SELECT * from Agenda "
                                glbSQL = glbSQL & " WHERE cdPessoa = " & locSnpAgendaAutorizacao("cdPessoaAgenda").Value
                                glbSQL = glbSQL & " AND cdAgenda = " & locAgenda(Row).cdAgenda

                                If Not supCreateRecordset( _
                                                       glbSQL, _
                                                       0, _
                                                       glbDatabase, _
                                                       glbDataBaseODBC, _
                                                       LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, _
                                                       glbPlataforma, _
                                                       snpAgenda) Then
                                    Exit Sub
                                Else
                                    If snpAgenda.EOF = False Then
                                        Call subAbreAgenda(CShort(Row))
                                        locSnpAgendaAutorizacao.Close()
                                        locSnpPessoaUsuario.Close()
                                        Exit Sub
                                    End If
                                End If

                                locSnpAgendaAutorizacao.MoveNext()
                            Loop
                        End If
                    End If

                    ' Reached when there are no authorisations or no authorised agenda holds the
                    ' entry, so the user is refused.
                    locSnpAgendaAutorizacao.Close()
                    locSnpPessoaUsuario.Close()

                    supSMsgBox("Você não está autorizado a verificar este compromisso!", vbExclamation)
                End If
            End If
        End If

        Exit Sub

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub
    ''' <summary>
    ''' Virtual-grid callback: the grid asks for one cell at a time, and the handler copies the
    ''' matching field of locAgenda(Row) into Value. A column outside 1 to 6 leaves Value as the
    ''' grid passed it.
    ''' </summary>
    Private Sub trgAgenda_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgAgenda.Fetch
        On Error GoTo TrataErro

        Select Case col
            Case 1
                Value = locAgenda(Row).inbaixado
            Case 2
                Value = locAgenda(Row).dtAgenda
            Case 3
                Value = locAgenda(Row).hrAgenda
            Case 4
                Value = locAgenda(Row).inTipoCompromisso
            Case 5
                Value = locAgenda(Row).dsCompromisso
            Case 6
                Value = locAgenda(Row).nmPessoa
        End Select

        Exit Sub

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Supplies certificate grid cells from locCertidao(Row). Columns 6 to 10 carry the original
    ''' amount, interest, fine, correction and total in that order.
    ''' </summary>
    Private Sub trgCertidao_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgCertidao.Fetch
        On Error GoTo TrataErro

        Select Case col
            Case 1
                Value = locCertidao(Row).AnoCertidao
            Case 2
                Value = locCertidao(Row).nrCertidao
            Case 3
                Value = locCertidao(Row).nrCadastro
            Case 4
                Value = locCertidao(Row).dtEmissao
            Case 5
                Value = locCertidao(Row).naPessoa
            Case 6
                Value = locCertidao(Row).ValorOriginal
            Case 7
                Value = locCertidao(Row).ValorJuro
            Case 8
                Value = locCertidao(Row).ValorMulta
            Case 9
                Value = locCertidao(Row).ValorCorrecao
            Case 10
                Value = locCertidao(Row).Valor
        End Select

        Exit Sub

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub
    ''' <summary>
    ''' Supplies the four costs grid columns from locCustas(Row); any other column is left
    ''' untouched.
    ''' </summary>
    Private Sub trgCustasProcesso_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgCustasProcesso.Fetch
        On Error GoTo TrataErro

        Select Case col
            Case 1
                Value = locCustas(Row).cdTipoCustas
            Case 2
                Value = locCustas(Row).dstpCustas
            Case 3
                Value = locCustas(Row).dtTipoCustas
            Case 4
                Value = locCustas(Row).vlCustas
        End Select

        Exit Sub

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Column 7 of the clients grid is the e-mail column. Clicking it hands a mailto: address to
    ''' the associated application, with an hourglass while the call runs. A row with an empty
    ''' dsEmail does nothing.
    ''' </summary>
    Private Sub trgPessoaClientes_ClickExt(ByVal Row As Integer, ByVal col As Short, ByVal Botao As Short) Handles trgPessoaClientes.ClickExt
        Select Case col
            Case 7
                If locPessoaClientes(Row).dsEmail <> "" Then
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
                    funChamaAplicativoAssociado(Me, "mailto:" & locPessoaClientes(Row).dsEmail, 0)
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Supplies client grid cells from locPessoaClientes(Row). Column 5 formats the document number
    ''' and column 7 returns a flag rather than the address.
    ''' </summary>
    Private Sub trgPessoaClientes_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgPessoaClientes.Fetch
        On Error GoTo TrataErro

        Select Case col
            Case 1
                Value = locPessoaClientes(Row).cdPessoa
            Case 2
                Value = locPessoaClientes(Row).naPessoa
            Case 3
                Value = locPessoaClientes(Row).inTipoPessoa
            Case 4
                Value = locPessoaClientes(Row).inPrincipal
            Case 5
                ' Chooses the mask by the trimmed text length. A value of 11 characters or fewer
                ' gets the 11-place mask "0##########", and anything longer gets the 14-place mask
                ' "0#############".
                If locPessoaClientes(Row).nrCpfCnpj.ToString().Trim().Length() <= 11 Then
                    Value = VB6Methods.Format6(locPessoaClientes(Row).nrCpfCnpj, "0##########", 0, 0)
                Else
                    Value = VB6Methods.Format6(locPessoaClientes(Row).nrCpfCnpj, "0#############", 0, 0)
                End If
            Case 6
                Value = locPessoaClientes(Row).dtNascimento
            Case 7
                ' Returns 1 when an address exists and 0 when it is empty. This is the same test
                ' the ClickExt handler uses before opening mail.
                If locPessoaClientes(Row).dsEmail <> "" Then
                    Value = 1
                Else
                    Value = 0
                End If
        End Select

        Exit Sub

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Same e-mail behaviour as the clients grid, applied to the other-parties list
    ''' locPessoaOutras.
    ''' </summary>
    Private Sub trgPessoaOutras_ClickExt(ByVal Row As Integer, ByVal col As Short, ByVal Botao As Short) Handles trgPessoaOutras.ClickExt

        Select Case col
            Case 7
                If locPessoaOutras(Row).dsEmail <> "" Then
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
                    funChamaAplicativoAssociado(Me, "mailto:" & locPessoaOutras(Row).dsEmail, 0)
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Mirrors trgPessoaClientes_Fetch column for column, reading from locPessoaOutras instead.
    ''' </summary>
    Private Sub trgPessoaOutras_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgPessoaOutras.Fetch
        On Error GoTo TrataErro

        Select Case col
            Case 1
                Value = locPessoaOutras(Row).cdPessoa
            Case 2
                Value = locPessoaOutras(Row).naPessoa
            Case 3
                Value = locPessoaOutras(Row).inTipoPessoa
            Case 4
                Value = locPessoaOutras(Row).inPrincipal
            Case 5
                If locPessoaOutras(Row).nrCpfCnpj.ToString().Trim().Length() <= 11 Then
                    Value = VB6Methods.Format6(locPessoaOutras(Row).nrCpfCnpj, "0##########", 0, 0)
                Else
                    Value = VB6Methods.Format6(locPessoaOutras(Row).nrCpfCnpj, "0#############", 0, 0)
                End If
            Case 6
                Value = locPessoaOutras(Row).dtNascimento
            Case 7
                If locPessoaOutras(Row).dsEmail <> "" Then
                    Value = 1
                Else
                    Value = 0
                End If
        End Select

        Exit Sub

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Entering this field runs the same search as the cmdC button.
    ''' </summary>
    Private Sub txtSaiArgumentos_Enter()
        Call cmdC_Click()
    End Sub
    ''' <summary>
    ''' Replaces the process shown on the form with the joined process at the grid's current row.
    ''' snpProcesso is closed before it is reopened on the new cdProcesso. The general-data fields
    ''' are cleared before PreencheCampos fills them, so no value from the previous process remains.
    ''' The join detail panel is then hidden.
    ''' </summary>
    Private Sub trgProcessosJuntados_DblClick() Handles trgProcessosJuntados.DblClick

        snpProcesso.Close()

        glbSQL = "Select * from Processo Where cdProcesso = " & locProcessosJuntados(trgProcessosJuntados.RowIndex).cdProcesso
        If Not supCreateRecordset( _
            glbSQL, _
            0, _
            glbDatabase, _
            glbDataBaseODBC, _
            LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, _
            glbPlataforma, _
            snpProcesso) Then
            Exit Sub
        End If
        Call subLimpaDadosGerais()
        Call PreencheCampos()
        panDetalhamentoJuntada.Visible = False

    End Sub
    ''' <summary>
    ''' Supplies joined-process grid cells from locProcessosJuntados(Row), trimming every value so
    ''' padded fields line up in the grid.
    ''' </summary>
    Private Sub trgProcessosJuntados_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgProcessosJuntados.Fetch
        On Error GoTo TrataErro

        Select Case col
            Case 1
                Value = Trim(locProcessosJuntados(Row).nmTipoJuntada)
            Case 2
                Value = Trim(locProcessosJuntados(Row).DtJuntada)
            Case 3
                Value = Trim(locProcessosJuntados(Row).cdProcesso)
            Case 4
                Value = Trim(locProcessosJuntados(Row).nrDistribuicao)
            Case 5
                Value = Trim(locProcessosJuntados(Row).dsFase)
            Case 6
                Value = Trim(locProcessosJuntados(Row).dsArea)
            Case 7
                Value = Trim(locProcessosJuntados(Row).dsTipAcao)
            Case 8
                Value = Trim(locProcessosJuntados(Row).dsAssunto)
            Case 9
                Value = Trim(locProcessosJuntados(Row).nmAutor)
            Case 10
                Value = Trim(locProcessosJuntados(Row).nmReu)
        End Select

        Exit Sub

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub
    ''' <summary>
    ''' Maps a loss-probability code to its label, with 0 giving an empty string and 4 giving
    ''' "Todas". A code outside 0 to 4 matches no Case, so the function returns its default String
    ''' value, Nothing.
    ''' </summary>
    Private Function funProbabilidadePerda(ByVal pcdProbabilidadePerda As Short) As String

        Select Case pcdProbabilidadePerda
            Case 0
                funProbabilidadePerda = ""
            Case 1
                funProbabilidadePerda = "Provável"
            Case 2
                funProbabilidadePerda = "Possivel"
            Case 3
                funProbabilidadePerda = "Remota"
            Case 4
                funProbabilidadePerda = "Todas"
        End Select

    End Function

    ''' <summary>
    ''' Appends a connector such as " AND " only when the builder already holds a condition, so a
    ''' clause never starts with a connector. An empty builder stays empty; a builder holding "a=1"
    ''' becomes "a=1 AND ".
    ''' </summary>
    Private Sub AdicionarANDouOR(ByVal where As StringBuilder, ByVal clausula As String)
        If where.Length > 0 Then
            where.Append(clausula)
        End If
    End Sub

    ''' <summary>
    ''' A lone "0" left in the field is turned into an empty string on leaving it; any other text,
    ''' "00" included, is kept.
    ''' </summary>
    Private Sub mskcdTipoCadastro_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mskcdTipoCadastro.Leave
        If mskcdTipoCadastro.Text = "0" Then
            mskcdTipoCadastro.Text = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Same rule as mskcdTipoCadastro_Leave: exactly "0" becomes empty when focus leaves.
    ''' </summary>
    Private Sub mskNrCadastro_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mskNrCadastro.Leave
        If mskNrCadastro.Text = "0" Then
            mskNrCadastro.Text = String.Empty
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        Label2 = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {Label2_000, Label2_002, Label2_001})
        Label6 = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {Label6_003, Label6_002, Label6_001, Label6_000})
        Label26 = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {Label26_000, Label26_003, Label26_004, Label26_005, Label26_001})
        optTipoData = New VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optTipoData_000, optTipoData_001, optTipoData_002})
        MyBase.ObjectIsInitializing = False
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
