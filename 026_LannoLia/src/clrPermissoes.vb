' Edits, for one user or group, which menu options it may open, write in and delete in, who must
' authorise those actions, and at which quarters of an hour of each weekday it may authenticate.
' Form_Load picks the entity from the GU fields, and zzzCarregaPermissoes and zzzCarregaHorario
' then fill glfLinhas and glfHorario. The grid holds no data of its own: its Fetch events read
' glfLinhas, and every edit changes only these arrays and enables Grava. sbbButtonBar_Grava writes
' both arrays back in one transaction by deleting the entity's rows and adding new ones, with
' clrGruposUsuarios' events and integrity check around the writes. Limpa reloads from the
' database, and Sincroniza saves pending changes before passing a group's permissions on to its
' users.
Imports PrilaLio
Imports VBLibrary

''' <summary>
''' Permissions of a user or group (frmPermissoes, opened by clrGruposUsuarios with the GU* fields). One grid row per
''' option of the menus (clsHierarquiaMenus): access (PermissaoNegada), write and delete, and authorisation by a user
''' or group (PermissaoGravacaoExclusao); the second tab is the authentication timetable (HorarioAcesso: a text of 96
''' quarters of an hour per weekday, "N" where it is refused). Rows are stored with tpPermissao 1 (user) or 2 (group)
''' under the user or group code. Rows are read whole and written through the recordset, so no value goes into SQL.
''' </summary>
Public Class clrPermissoes
    Inherits SUControlador

    ''' <summary>
    ''' The kind of a user, used for tpPermissao, tpHorarioAcesso and tpAutorizador; it is also the
    ''' kind an authoriser gets when none is stored.
    ''' </summary>
    Private Const TIPO_USUARIO As Short = 1
    Private Const TIPO_GRUPO As Short = 2

    ''' <summary>
    ''' Column indices as the grid reports them in Col; Fetch, FetchPicture and ClickExt select on
    ''' them.
    ''' </summary>
    Private Const COL_ACESSO As Short = 0
    Private Const COL_MENU As Short = 1
    Private Const COL_GRAVACAO As Short = 2
    Private Const COL_EXCLUSAO As Short = 3
    Private Const COL_AUTORIZACAO As Short = 4
    Private Const COL_TIPO_AUTORIZADOR As Short = 5
    Private Const COL_AUTORIZADOR As Short = 6

    ''' <summary>The timetable: 96 columns of 15 minutes and 7 lines (Sunday first), in pixels of picHorario.</summary>
    Private Const HORARIO_QUARTOS As Short = 96
    ''' <summary>
    ''' Each quarter is 5 pixels wide and each day 16 high, so the drawing is 480 by 112 pixels;
    ''' cells are drawn 2 pixels short so a gap separates them.
    ''' </summary>
    Private Const HORARIO_LARGURA As Short = 5
    Private Const HORARIO_ALTURA As Short = 16

    ''' <summary>
    ''' One grid row: the menu option plus its flags; the Gravacao and Exclusao authoriser fields
    ''' are changed only through mnuDuplaCustodia.
    ''' </summary>
    Private Structure tyfPermissao
        Dim Menu As typMenu
        Dim inAcesso As Boolean
        Dim inGravacao As Boolean
        Dim inExclusao As Boolean
        Dim inAutorizacao As Boolean
        Dim tpAutorizador As Short
        Dim cdAutorizador As Short
        Dim inAutorizacaoGravacao As Boolean
        Dim tpAutorizadorGravacao As Short
        Dim cdAutorizadorGravacao As Short
        Dim inAutorizacaoExclusao As Boolean
        Dim tpAutorizadorExclusao As Short
        Dim cdAutorizadorExclusao As Short
    End Structure

    ''' <summary>
    ''' Indexed from 1 so grid row n is glfLinhas(n); element 0 is never filled and UBound equals
    ''' the number of options.
    ''' </summary>
    Private glfLinhas() As tyfPermissao
    ''' <summary>
    ''' Days 1 to 7, Sunday first, element 0 unused; each holds 96 characters of "S" or "N".
    ''' </summary>
    Private glfHorario(7) As String
    ''' <summary>
    ''' The entity being edited, set once in Form_Load; every read filters on these two and every
    ''' write deletes and adds under them.
    ''' </summary>
    Private glfTipo As Short
    Private glfCodigo As Short
    ''' <summary>
    ''' The cell where the mouse drag started; glfHorarioValor is the value the drag paints, or ""
    ''' while no drag is under way.
    ''' </summary>
    Private glfHorarioDia As Short
    Private glfHorarioQuarto As Short
    Private glfHorarioValor As String = ""
    ''' <summary>
    ''' Cache keyed "kind:code", for example "2:15" for group 15; filled on the first call of
    ''' zzzNomeAutorizador and kept for the form's life, so Limpa does not reread it.
    ''' </summary>
    Private glfNomes As Dictionary(Of String, String)

    ''' <summary>
    ''' Set by the opener before Form_Load; with GUControlador left Nothing, Grava writes without
    ''' the events and integrity check and Sincroniza does nothing.
    ''' </summary>
    Public GUControlador As clrGruposUsuarios
    Public GUCdUsuario As String = ""
    Public GUNodoUsuario As Object
    Public GUNmGrupo As String = ""
    Public GUNmUsuario As String = ""

#Region "Form"

    Public Sub Form_Load()
        Try
            Call supAtribuiIcone(Form)
            Call supCentralizaForm(Form)

            ' A node whose parent is the "Grupos" node is a group whose Tag holds its code; any
            ' other node, or none, takes GUCdUsuario, and Val turns an empty text into 0.
            If GUNodoUsuario IsNot Nothing AndAlso GUNodoUsuario.Parent IsNot Nothing AndAlso GUNodoUsuario.Parent.Key = "Grupos" Then
                glfTipo = TIPO_GRUPO
                glfCodigo = CShort(Val(GUNodoUsuario.Tag & ""))
            Else
                glfTipo = TIPO_USUARIO
                glfCodigo = CShort(Val(GUCdUsuario))
            End If

            ' glfTipo and glfCodigo must be set before these loads, since both filter the stored
            ' rows on them.
            Call zzzCarregaPermissoes()
            Call zzzCarregaHorario()

            ' The grid shows as many rows as glfLinhas' upper bound, which maps rows 1 to n
            ' straight onto the array.
            trgPermissoes.Rows = VB6ArrayMethods.UBound6(glfLinhas, 1)
            trgPermissoes.Refresh(0)
            Call zzzDesenhaHorario()

            sbbButtonBar.Buttons("Grava").Enabled = False
            ' Passing permissions on to users applies only to a group; zzzSincroniza refuses a
            ' user as well.
            sbbButtonBar.Buttons("Sincroniza").Enabled = (glfTipo = TIPO_GRUPO)
            sbbButtonBar.Buttons("Sincroniza Única Opção").Enabled = (glfTipo = TIPO_GRUPO)
            ' Grava stays disabled until an edit; PermissionDenied is read again in Form_Unload so
            ' that someone who cannot write is not asked about unsaved changes.
            CObj(sbbButtonBar.Buttons("Grava")).PermissionDenied = Not (New clsSeguranca).VerificaPermissao("GruposUsuarios", suTipoPermissao.suPermissaoGravacao)
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Public Sub Form_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Call supForm_KeyDown(KeyCode, Shift, Form)
    End Sub

    ''' <summary>Changes not saved are given up only when the user agrees.</summary>
    Public Sub Form_Unload(ByRef Cancel As Short)
        ' Grava enabled means an edit happened after the last load or save.
        If sbbButtonBar.Buttons("Grava").Enabled AndAlso Not CObj(sbbButtonBar.Buttons("Grava")).PermissionDenied Then
            If glbGenericas.EmiteQuestionamento("As alterações das permissões não foram gravadas. Deseja sair assim mesmo?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then
                Cancel = 1
            End If
        End If
    End Sub

#End Region

#Region "Barra de botões e menus"

    Public Sub sbbButtonBar_Grava()
        Try
            ' Checked before the transaction opens, so a group authorisation without a group stops
            ' with nothing written and the cursor on that row.
            If Not zzzValidaAutorizadores() Then Exit Sub
            If Not supVerificaAutorizacao(mnuGrupoUsuarios, "Grava") Then Exit Sub

            Call supMouseHourglass()
            Call supBeginTrans()

            ' ChamaEventoAltera is called with 1 before the writes and with 2 after them; False
            ' from either rolls back everything.
            If GUControlador IsNot Nothing AndAlso Not GUControlador.ChamaEventoAltera(1, glfTipo, glfCodigo) Then
                Call supRollback()
                Call supMouseDefault()
                Exit Sub
            End If

            ' Both writers return False only when a recordset cannot be opened; with OrElse the
            ' timetable is not written once the permissions fail.
            If Not zzzGravaPermissoes() OrElse Not zzzGravaHorario() Then
                Call supRollback()
                Call supMouseDefault()
                Exit Sub
            End If

            If GUControlador IsNot Nothing Then
                If Not GUControlador.VerificaIntegridade("Não é possível gravar as permissões") OrElse
                   Not GUControlador.ChamaEventoAltera(2, glfTipo, glfCodigo) Then
                    Call supRollback()
                    Call supMouseDefault()
                    Exit Sub
                End If
            End If

            Call supCommitTrans()
            Call supMouseDefault()

            ' Grava is disabled only after the commit; zzzSincroniza reads this button to learn
            ' whether saving worked.
            sbbButtonBar.Buttons("Grava").Enabled = False
            Call supSMsgBox("As permissões foram gravadas.", vbInformation)
        Catch ex As Exception
            Call supRollback()
            Call supMouseDefault()
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Public Sub sbbButtonBar_Imprime()
        Call supImprimeTrueGrid(trgPermissoes, 0, "")
    End Sub

    ''' <summary>Goes back to what is stored.</summary>
    Public Sub sbbButtonBar_Limpa()
        Try
            ' Throws away every edit by reloading from the database in the same order as
            ' Form_Load.
            Call zzzCarregaPermissoes()
            Call zzzCarregaHorario()
            trgPermissoes.Rows = VB6ArrayMethods.UBound6(glfLinhas, 1)
            trgPermissoes.Refresh(0)
            Call zzzDesenhaHorario()
            sbbButtonBar.Buttons("Grava").Enabled = False
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Public Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String)
        Select Case parEvento
            Case "Sincroniza"
                Call zzzSincroniza("")
            Case "Sincroniza Única Opção"
                ' The current row's idMenu limits the passing on to that option; "" passes every
                ' option.
                If zzzLinhaAtual() > 0 Then Call zzzSincroniza(glfLinhas(zzzLinhaAtual()).Menu.idMenu)
            Case "Dupla Custódia por Ação"
                Call mnuDuplaCustodia_Click()
            Case "Exporta Estrutura"
                Call zzzExportaEstrutura()
        End Select
    End Sub

    ''' <summary>Authorisation per action (write, delete) of the option on the current row (clrDuplaCustodia).</summary>
    Public Sub mnuDuplaCustodia_Click()
        Dim locLinha As Integer = zzzLinhaAtual()
        ' Rows 1 to 5 hold title, whether the action is allowed, authorisation on, authoriser kind
        ' and code; column 1 is write and column 2 is delete, with index 0 of both unused. The
        ' dialog fills this same array, since arrays are passed as references.
        Dim locAcoes(5, 2) As String

        Try
            If locLinha = 0 Then Exit Sub

            With glfLinhas(locLinha)
                locAcoes(1, 1) = "Gravação"
                locAcoes(2, 1) = CStr(.inAcesso AndAlso .inGravacao)
                locAcoes(3, 1) = CStr(.inAutorizacaoGravacao)
                ' A kind of 0, as read from a null column, is offered as a user.
                locAcoes(4, 1) = CStr(If(.tpAutorizadorGravacao = 0, TIPO_USUARIO, .tpAutorizadorGravacao))
                locAcoes(5, 1) = CStr(.cdAutorizadorGravacao)
                locAcoes(1, 2) = "Exclusão"
                locAcoes(2, 2) = CStr(.inAcesso AndAlso .inExclusao)
                locAcoes(3, 2) = CStr(.inAutorizacaoExclusao)
                locAcoes(4, 2) = CStr(If(.tpAutorizadorExclusao = 0, TIPO_USUARIO, .tpAutorizadorExclusao))
                locAcoes(5, 2) = CStr(.cdAutorizadorExclusao)

                Dim locDuplaCustodia As clrDuplaCustodia = supInicializaFormModal(Of frmDuplaCustodia, clrDuplaCustodia)()
                locDuplaCustodia.CodigoUsuario = glfCodigo
                locDuplaCustodia.TipoUsuario = glfTipo
                locDuplaCustodia.IdentificacaoMenu = .Menu.idMenu
                locDuplaCustodia.TituloMenu = .Menu.nmMenu
                ' False, as when the dialog is left, keeps the row as it was and leaves Grava
                ' untouched.
                If Not locDuplaCustodia.ConfiguraDuplaCustodia(locAcoes) Then Exit Sub

                ' The answers come back as text in the same array; CBool and CShort turn them back
                ' into the row's types.
                .inAutorizacaoGravacao = CBool(locAcoes(3, 1))
                .tpAutorizadorGravacao = CShort(locAcoes(4, 1))
                .cdAutorizadorGravacao = CShort(locAcoes(5, 1))
                .inAutorizacaoExclusao = CBool(locAcoes(3, 2))
                .tpAutorizadorExclusao = CShort(locAcoes(4, 2))
                .cdAutorizadorExclusao = CShort(locAcoes(5, 2))
            End With

            sbbButtonBar.Buttons("Grava").Enabled = True
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>Lists the users who can use the option on the current row (those not denied it).</summary>
    Public Sub mnuRelatorioPermissoes_Click()
        Dim locLinha As Integer = zzzLinhaAtual()
        ' Users with a PermissaoNegada row for this option; only rows of the user kind count, so a
        ' denial set on a group does not drop that group's users from the list.
        Dim locNegados As New HashSet(Of Integer)
        Dim locRecordset As DAORecordset = Nothing
        Dim locTexto As New System.Text.StringBuilder

        Try
            If locLinha = 0 Then Exit Sub

            ' The whole table is read and filtered here, with chOpcao compared without case.
            If Not supConsultaSQL("SELECT tpPermissao, cdUsuario, chOpcao FROM PermissaoNegada", 512, Nothing, locRecordset) Then Exit Sub
            Do Until locRecordset.EOF
                If Val(locRecordset("tpPermissao").Value & "") = TIPO_USUARIO AndAlso
                   StrComp(locRecordset("chOpcao").Value & "", glfLinhas(locLinha).Menu.idMenu, CompareMethod.Text) = 0 Then
                    locNegados.Add(CInt(Val(locRecordset("cdUsuario").Value & "")))
                End If
                locRecordset.MoveNext()
            Loop
            locRecordset.Close()

            locTexto.AppendLine("Usuários com permissão para a função " & glfLinhas(locLinha).Menu.nmMenu)
            locTexto.AppendLine()
            If Not supConsultaSQL("SELECT cdUsuario, nmUsuario, nmCompletoUsuario FROM Usuario ORDER BY nmUsuario", 512, Nothing, locRecordset) Then Exit Sub
            Do Until locRecordset.EOF
                If Not locNegados.Contains(CInt(Val(locRecordset("cdUsuario").Value & ""))) Then
                    ' Login padded to 12 characters, then the full name, one user per line.
                    locTexto.AppendLine(CStr(locRecordset("nmUsuario").Value & "").PadRight(12) & locRecordset("nmCompletoUsuario").Value & "")
                End If
                locRecordset.MoveNext()
            Loop
            locRecordset.Close()

            Call supSMsgBox(locTexto.ToString(), vbInformation)
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

#End Region

#Region "Procura"

    Public Sub cmdProximo_Click()
        Dim locTexto As String = Trim(mskProcurar.Text)
        ' The last grid row; 0 when there are no options.
        Dim locTotal As Integer = VB6ArrayMethods.UBound6(glfLinhas, 1)

        If locTexto = "" OrElse locTotal = 0 Then Exit Sub

        For locPasso As Integer = 1 To locTotal
            ' Wraps round starting after the current row: with 10 rows and row 9 current, steps
            ' give rows 10, 1, 2 … and end on 9, so the current row is checked last; with no
            ' current row the search starts at row 1.
            Dim locLinha As Integer = (zzzLinhaAtual() + locPasso - 1) Mod locTotal + 1
            Dim locNome As String = glfLinhas(locLinha).Menu.nmMenu
            ' Checked means the text may appear anywhere in the name; otherwise the name must
            ' start with it. Both compare without case.
            If If(chkInteriorPalavras.Checked, InStr(1, locNome, locTexto, CompareMethod.Text) > 0, StrComp(Strings.Left(locNome, Len(locTexto)), locTexto, CompareMethod.Text) = 0) Then
                trgPermissoes.RowIndex = locLinha
                Call zzzMostraCaminho(locLinha)
                Exit Sub
            End If
        Next

        Call supSMsgBox("Não há opção com o texto informado.", vbInformation)
    End Sub

    Public Sub mskProcurar_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        ' KeyCode is cleared so that the form does not handle the same Enter again.
        If KeyCode = Keys.Return Then
            KeyCode = 0
            Call cmdProximo_Click()
        End If
    End Sub

#End Region

#Region "Grid"

    Public Sub trgPermissoes_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles trgPermissoes.Fetch
        ' The grid may ask for rows outside 1 to n, such as the header row; these are left as the
        ' grid has them.
        If Row < 1 OrElse Row > VB6ArrayMethods.UBound6(glfLinhas, 1) Then Exit Sub

        With glfLinhas(Row)
            Select Case Col
                Case COL_MENU
                    ' Three spaces per level show the menu tree: an option of level 2 is indented
                    ' 6 spaces.
                    Value = Space(.Menu.nrNivel * 3) & .Menu.nmMenu
                Case COL_AUTORIZADOR
                    ' Only the general authoriser is shown; the per-action ones live in the dupla
                    ' custódia dialog.
                    Value = If(.inAutorizacao, zzzNomeAutorizador(.tpAutorizador, .cdAutorizador), "")
                Case Else
                    ' The check box columns have no text; their pictures come from FetchPicture.
                    Value = ""
            End Select
        End With
    End Sub

    ''' <summary>Check boxes (CHECKED, UNCHECKED, GRAYED where the option cannot be used) and the authoriser's kind.</summary>
    Public Sub trgPermissoes_FetchPicture(ByVal Row As Integer, ByVal Col As Short, ByRef wPicture As System.Drawing.Image)
        If Row < 1 OrElse Row > VB6ArrayMethods.UBound6(glfLinhas, 1) Then Exit Sub

        With glfLinhas(Row)
            Select Case Col
                Case COL_ACESSO
                    wPicture = zzzImagem(If(.inAcesso, "CHECKED", "UNCHECKED"))
                Case COL_GRAVACAO
                    wPicture = zzzImagem(If(Not .inAcesso, "GRAYED", If(.inGravacao, "CHECKED", "UNCHECKED")))
                Case COL_EXCLUSAO
                    wPicture = zzzImagem(If(Not .inAcesso, "GRAYED", If(.inExclusao, "CHECKED", "UNCHECKED")))
                Case COL_AUTORIZACAO
                    wPicture = zzzImagem(If(Not .inAcesso, "GRAYED", If(.inAutorizacao, "CHECKED", "UNCHECKED")))
                Case COL_TIPO_AUTORIZADOR
                    ' No picture unless the row asks for authorisation.
                    wPicture = If(.inAutorizacao, zzzImagem(If(.tpAutorizador = TIPO_GRUPO, "GRUPO", "USUARIO")), Nothing)
            End Select
        End With
    End Sub

    ''' <summary>Menus (options with sub-options) in bold; options denied in grey.</summary>
    Public Sub trgPermissoes_FetchAttributes(ByVal Status As SUGridCellStatusFlags, ByVal Split As Short, ByVal Row As Integer, ByVal Col As Short, ByRef FgColor As Integer, ByRef BgColor As Integer, ByRef FontStyle As SUGridFontStyle)
        If Row < 1 OrElse Row > VB6ArrayMethods.UBound6(glfLinhas, 1) Then Exit Sub

        If glfLinhas(Row).Menu.inMenu Then FontStyle = SUGridFontStyle.ugrdFontStyleBold
        ' Rows without access get their own foreground colour; other rows keep the grid's.
        If Not glfLinhas(Row).inAcesso Then FgColor = &H80000011
    End Sub

    ''' <summary>
    ''' A click on a check box switches it. Access switched on a menu applies to everything under it; write, delete
    ''' and authorisation need the access. The authoriser's kind switches between user and group.
    ''' </summary>
    Public Sub trgPermissoes_ClickExt(ByVal Row As Integer, ByVal Col As Short, ByVal Botao As Short)
        Try
            ' Clicks outside the rows, such as on the header, change nothing.
            If Row < 1 OrElse Row > VB6ArrayMethods.UBound6(glfLinhas, 1) Then Exit Sub

            ' The menu path is shown for every click, even on a column that changes nothing.
            Call zzzMostraCaminho(Row)

            With glfLinhas(Row)
                Select Case Col
                    Case COL_ACESSO
                        Dim locAcesso As Boolean = Not .inAcesso
                        .inAcesso = locAcesso
                        ' The block under a menu is the rows after it with a deeper level, ending
                        ' at the first row at the same or a higher level: a level-1 menu on row 5
                        ' followed by level-2 rows 6 and 7 and a level-1 row 8 switches rows 6 and
                        ' 7. Switching access off leaves the write and delete flags as they were;
                        ' they show grey.
                        For locFilho As Integer = Row + 1 To VB6ArrayMethods.UBound6(glfLinhas, 1)
                            If glfLinhas(locFilho).Menu.nrNivel <= .Menu.nrNivel Then Exit For
                            glfLinhas(locFilho).inAcesso = locAcesso
                        Next
                        ' An option opened under a closed menu opens the menus above it.
                        If locAcesso Then Call zzzAbreMenusAcima(Row)
                    Case COL_GRAVACAO
                        If Not .inAcesso Then Exit Sub
                        .inGravacao = Not .inGravacao
                    Case COL_EXCLUSAO
                        If Not .inAcesso Then Exit Sub
                        .inExclusao = Not .inExclusao
                    Case COL_AUTORIZACAO
                        If Not .inAcesso Then Exit Sub
                        .inAutorizacao = Not .inAutorizacao
                        ' Switching authorisation either way resets it to a user with code 0; a
                        ' user of code 0 passes zzzValidaAutorizadores, only a group of 0 is
                        ' refused.
                        .tpAutorizador = TIPO_USUARIO
                        .cdAutorizador = 0
                    Case COL_TIPO_AUTORIZADOR
                        If Not .inAutorizacao Then Exit Sub
                        ' The code is dropped because a user code means nothing as a group code
                        ' and the reverse.
                        .tpAutorizador = If(.tpAutorizador = TIPO_GRUPO, TIPO_USUARIO, TIPO_GRUPO)
                        .cdAutorizador = 0
                    Case Else
                        Exit Sub
                End Select
            End With

            ' The authoriser column's button follows the clicked row; ButtonClick still checks the
            ' current row itself.
            trgPermissoes.Column(COL_AUTORIZADOR).HelpButton = glfLinhas(Row).inAutorizacao
            trgPermissoes.Refresh(0)
            sbbButtonBar.Buttons("Grava").Enabled = True
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>Chooses the authoriser (a user or a group, by the row's kind) of the current row.</summary>
    Public Sub trgPermissoes_ButtonClick()
        Dim locLinha As Integer = zzzLinhaAtual()

        Try
            ' Only a row that asks for authorisation has an authoriser to choose.
            If locLinha = 0 OrElse Not glfLinhas(locLinha).inAutorizacao Then Exit Sub

            glbConnect = glbDataBaseODBC.Connect
            glbNomeDatabase = ""
            glbNomeTabela = ""
            ' These globals set up the shared lookup dialog, which hands back the chosen code in
            ' glbItemSelect.
            glbCodigoConsulta = 1
            If glfLinhas(locLinha).tpAutorizador = TIPO_GRUPO Then
                glbTituloConsulta = "Selecione o grupo de usuários autorizador"
                glbCampo = "[cdGrupoUsuarios] [nmGrupoUsuarios]"
                glbRetorno = "[cdGrupoUsuarios]"
                glbNomeColunas = "[Código] [Nome]"
                Call supConsultaTabela2("", "SELECT cdGrupoUsuarios, nmGrupoUsuarios FROM GrupoUsuarios", 0, Nothing)
            Else
                glbTituloConsulta = "Selecione o usuário autorizador"
                glbCampo = "[cdUsuario] [nmUsuario] [nmCompletoUsuario]"
                glbRetorno = "[cdUsuario]"
                glbNomeColunas = "[Código] [Nome Abreviado] [Nome Completo]"
                Call supConsultaTabela2("", "SELECT cdUsuario, nmUsuario, nmCompletoUsuario FROM Usuario", 0, Nothing)
            End If

            ' Empty after a cancelled lookup; afterwards it is set to Null so that a later lookup
            ' does not find this answer.
            If glbItemSelect & "" <> "" Then
                glfLinhas(locLinha).cdAutorizador = CShort(Val(glbItemSelect))
                glbItemSelect = VB6VariantMethods.Null6
                sbbButtonBar.Buttons("Grava").Enabled = True
            End If

            trgPermissoes.Refresh(locLinha)
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>The space bar switches the check box of the current cell.</summary>
    Public Sub trgPermissoes_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        If KeyCode = Keys.Space Then
            KeyCode = 0
            ' Sends the current cell to ClickExt as a click, so keyboard and mouse keep the same
            ' rules.
            Call trgPermissoes_ClickExt(trgPermissoes.RowIndex, CShort(trgPermissoes.ColumnIndex), 1)
        End If
    End Sub

    ''' <summary>The legend pictures switch write or delete on every option with access.</summary>
    Public Sub picImgGrava_Click()
        Call zzzInverteColuna(COL_GRAVACAO)
    End Sub

    Public Sub picImgExclui_Click()
        Call zzzInverteColuna(COL_EXCLUSAO)
    End Sub

    Public Sub tabPermissoes_GotFocus()
        ' The timetable drawing is redone whenever the tab control gets focus with the timetable
        ' tab (index 1) showing.
        If tabPermissoes.Tab = 1 Then Call zzzDesenhaHorario()
    End Sub

#End Region

#Region "Horário"

    Public Sub picHorario_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single)
        ' A press outside the cells starts no drag: glfHorarioValor stays "", so MouseMove and
        ' MouseUp only show the label.
        If Not zzzCelulaHorario(x, y, glfHorarioDia, glfHorarioQuarto) Then Exit Sub

        ' The first cell decides: a permitted cell starts refusing, a refused one starts permitting.
        glfHorarioValor = If(Mid(glfHorario(glfHorarioDia), glfHorarioQuarto, 1) = "N", "S", "N")
        ' Painting the pressed cell at once shows the choice even if the mouse never moves.
        Call picHorario_MouseMove(Button, Shift, x, y)
    End Sub

    Public Sub picHorario_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single)
        Dim locDia As Short
        Dim locQuarto As Short

        If Not zzzCelulaHorario(x, y, locDia, locQuarto) Then
            lblHorario.Visible = False
            Exit Sub
        End If

        ' The label names the cell's quarter: quarter 37 gives zzzHora(36) to zzzHora(37), that is
        ' "09:00 - 09:15".
        lblHorario.Caption = WeekdayName(locDia, True, FirstDayOfWeek.Sunday) & " " & zzzHora(locQuarto - 1) & " - " & zzzHora(locQuarto)
        lblHorario.Visible = True

        ' Each move paints the rectangle from the start cell to this one; cells left behind when
        ' the rectangle shrinks stay painted until MouseUp redraws everything.
        If Button = 1 AndAlso glfHorarioValor <> "" Then Call zzzMarcaHorario(glfHorarioDia, glfHorarioQuarto, locDia, locQuarto, False)
    End Sub

    Public Sub picHorario_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single)
        Dim locDia As Short
        Dim locQuarto As Short

        ' Only a drag that began inside the cells is applied.
        If glfHorarioValor = "" Then Exit Sub
        ' A release outside the cells drops the drag: glfHorario is untouched and the redraw below
        ' wipes the preview.
        If zzzCelulaHorario(x, y, locDia, locQuarto) Then
            Call zzzMarcaHorario(glfHorarioDia, glfHorarioQuarto, locDia, locQuarto, True)
            sbbButtonBar.Buttons("Grava").Enabled = True
        End If
        ' Cleared so that moving with the button up paints nothing.
        glfHorarioValor = ""
        Call zzzDesenhaHorario()
    End Sub

    Private Shared Function zzzHora(ByVal parQuarto As Integer) As String
        ' Quarter n starts at n\4 hours and (n Mod 4)*15 minutes; quarter 96 gives "24:00", the
        ' end of the last cell.
        Return Format(parQuarto \ 4, "00") & ":" & Format((parQuarto Mod 4) * 15, "00")
    End Function

    Private Shared Function zzzCelulaHorario(ByVal x As Single, ByVal y As Single, ByRef parDia As Short, ByRef parQuarto As Short) As Boolean
        If x < 0 OrElse y < 0 Then Return False
        ' With x=23 and y=40, quarter Int(4.6)+1 = 5 and day Int(2.5)+1 = 3, Tuesday; points past
        ' 480 or 112 pixels fail the check below.
        parQuarto = CShort(Int(x / HORARIO_LARGURA) + 1)
        parDia = CShort(Int(y / HORARIO_ALTURA) + 1)
        Return parQuarto <= HORARIO_QUARTOS AndAlso parDia <= 7
    End Function

    ''' <summary>Sets the rectangle between two cells to the value chosen at MouseDown (only drawn until parGrava).</summary>
    Private Sub zzzMarcaHorario(ByVal parDia1 As Short, ByVal parQuarto1 As Short, ByVal parDia2 As Short, ByVal parQuarto2 As Short, ByVal parGrava As Boolean)
        Dim locCor As Integer = If(glfHorarioValor = "N", RGB(192, 0, 0), RGB(0, 160, 0))

        ' Min and Max make a drag up or to the left cover the same rectangle as one down or to the
        ' right.
        For locDia As Integer = Math.Min(parDia1, parDia2) To Math.Max(parDia1, parDia2)
            For locQuarto As Integer = Math.Min(parQuarto1, parQuarto2) To Math.Max(parQuarto1, parQuarto2)
                If parGrava Then
                    ' The Mid statement replaces one character in place, so each day keeps its 96
                    ' characters.
                    Mid(glfHorario(locDia), locQuarto, 1) = glfHorarioValor
                Else
                    ' Same rectangle as zzzDesenhaHorario draws for the cell, in the drag's
                    ' colour.
                    picHorario.Line(VBRUN.GraphicsOptions.BF, (locQuarto - 1) * HORARIO_LARGURA, (locDia - 1) * HORARIO_ALTURA,
                                    locQuarto * HORARIO_LARGURA - 2, locDia * HORARIO_ALTURA - 2, locCor)
                End If
            Next
        Next
    End Sub

    ''' <summary>Draws the timetable with its hours and weekdays: green where authentication is permitted, red where not.</summary>
    Private Sub zzzDesenhaHorario()
        picHorario.Cls()
        For locDia As Integer = 1 To 7
            For locQuarto As Integer = 1 To HORARIO_QUARTOS
                picHorario.Line(VBRUN.GraphicsOptions.BF, (locQuarto - 1) * HORARIO_LARGURA, (locDia - 1) * HORARIO_ALTURA,
                                locQuarto * HORARIO_LARGURA - 2, locDia * HORARIO_ALTURA - 2,
                                If(Mid(glfHorario(locDia), locQuarto, 1) = "N", RGB(192, 0, 0), RGB(0, 160, 0)))
            Next
        Next

        picHorarioHoras.Cls()
        ' Labels every two hours, 8 quarters or 40 pixels apart, shifted by the left offset
        ' between the two picture boxes so they sit over the matching cells.
        For locHora As Integer = 0 To 22 Step 2
            picHorarioHoras.CurrentX = (picHorario.Left - picHorarioHoras.Left) + locHora * 4 * HORARIO_LARGURA
            picHorarioHoras.CurrentY = 2
            picHorarioHoras.Print(Format(locHora, "00") & "h")
        Next

        picHorariaDiasSemana.Cls()
        For locDia As Integer = 1 To 7
            picHorariaDiasSemana.CurrentX = 4
            ' Each day's name sits at the top of its 16-pixel line.
            picHorariaDiasSemana.CurrentY = (locDia - 1) * HORARIO_ALTURA + 2
            picHorariaDiasSemana.Print(WeekdayName(locDia, False, FirstDayOfWeek.Sunday))
        Next
    End Sub

#End Region

#Region "Dados"

    ''' <summary>The options of the menus and, for each, what PermissaoNegada and PermissaoGravacaoExclusao hold for this entity.</summary>
    Private Sub zzzCarregaPermissoes()
        Dim locMenus() As typMenu = Nothing
        Dim locIndice As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        Dim locRecordset As DAORecordset = Nothing

        ' The options come back from index 1, in menu order, with their level.
        glbHierarquiaMenus.RetornaEstruturaMenus(locMenus)

        ' Same upper bound as the menus, so row n of the grid is menu n.
        ReDim glfLinhas(VB6ArrayMethods.UBound6(locMenus, 1))
        For locLinha As Integer = 1 To VB6ArrayMethods.UBound6(locMenus, 1)
            glfLinhas(locLinha).Menu = locMenus(locLinha)
            ' Everything starts permitted: stored rows only take rights away, so an option with no
            ' row is fully open.
            glfLinhas(locLinha).inAcesso = True
            glfLinhas(locLinha).inGravacao = True
            glfLinhas(locLinha).inExclusao = True
            glfLinhas(locLinha).tpAutorizador = TIPO_USUARIO
            ' Keys are compared without case, as chOpcao is in the stored rows; a repeated idMenu
            ' keeps its last row.
            locIndice(locMenus(locLinha).idMenu) = locLinha
        Next

        ' If the query fails, the defaults above stay.
        If supConsultaSQL("SELECT tpPermissao, cdUsuario, chOpcao FROM PermissaoNegada", 512, Nothing, locRecordset) Then
            Do Until locRecordset.EOF
                Dim locLinha As Integer
                ' Rows of other entities, and of options no longer in the menus, are skipped; the
                ' latter disappear at the next Grava, which deletes all of the entity's rows.
                If zzzDestaEntidade(locRecordset) AndAlso locIndice.TryGetValue(locRecordset("chOpcao").Value & "", locLinha) Then
                    glfLinhas(locLinha).inAcesso = False
                End If
                locRecordset.MoveNext()
            Loop
            locRecordset.Close()
        End If

        If supConsultaSQL("SELECT * FROM PermissaoGravacaoExclusao", 512, Nothing, locRecordset) Then
            Do Until locRecordset.EOF
                Dim locLinha As Integer
                If zzzDestaEntidade(locRecordset) AndAlso locIndice.TryGetValue(locRecordset("chOpcao").Value & "", locLinha) Then
                    With glfLinhas(locLinha)
                        ' Only "S" means denied; any other value, null included, reads as
                        ' permitted.
                        .inGravacao = (locRecordset("inGravacaoNegada").Value & "") <> "S"
                        .inExclusao = (locRecordset("inExclusaoNegada").Value & "") <> "S"
                        .inAutorizacao = Val(locRecordset("inAutorizacao").Value & "") <> 0
                        ' Any kind other than 2 reads as a user.
                        .tpAutorizador = CShort(If(Val(locRecordset("tpAutorizador").Value & "") = TIPO_GRUPO, TIPO_GRUPO, TIPO_USUARIO))
                        .cdAutorizador = CShort(Val(locRecordset("cdUsuarioAutorizador").Value & ""))
                        .inAutorizacaoGravacao = Val(locRecordset("inAutorizacaoGravacao").Value & "") <> 0
                        ' The per-action kinds are kept as stored, 0 when null; mnuDuplaCustodia
                        ' offers 0 as a user.
                        .tpAutorizadorGravacao = CShort(Val(locRecordset("tpAutorizadorGravacao").Value & ""))
                        .cdAutorizadorGravacao = CShort(Val(locRecordset("cdAutorizadorGravacao").Value & ""))
                        .inAutorizacaoExclusao = Val(locRecordset("inAutorizacaoExclusao").Value & "") <> 0
                        .tpAutorizadorExclusao = CShort(Val(locRecordset("tpAutorizadorExclusao").Value & ""))
                        .cdAutorizadorExclusao = CShort(Val(locRecordset("cdAutorizadorExclusao").Value & ""))
                    End With
                End If
                locRecordset.MoveNext()
            Loop
            locRecordset.Close()
        End If
    End Sub

    ''' <summary>The entity's timetable; a day with no row is permitted all day.</summary>
    Private Sub zzzCarregaHorario()
        Dim locRecordset As DAORecordset = Nothing

        For locDia As Integer = 1 To 7
            ' Every day starts all permitted, so days without a row allow access at any hour.
            glfHorario(locDia) = New String("S"c, HORARIO_QUARTOS)
        Next

        If supConsultaSQL("SELECT tpHorarioAcesso, cdGrupoUsuario, idDiaSemana, vlHorarioAcesso FROM HorarioAcesso", 512, Nothing, locRecordset) Then
            Do Until locRecordset.EOF
                Dim locDia As Integer = CInt(Val(locRecordset("idDiaSemana").Value & ""))
                If Val(locRecordset("tpHorarioAcesso").Value & "") = glfTipo AndAlso Val(locRecordset("cdGrupoUsuario").Value & "") = glfCodigo AndAlso
                   locDia >= 1 AndAlso locDia <= 7 Then
                    ' Padded with "S" and cut to 96: a stored text of 90 characters gains 6
                    ' permitted quarters at the end, and a null one becomes all "S".
                    glfHorario(locDia) = Strings.Left(locRecordset("vlHorarioAcesso").Value & New String("S"c, HORARIO_QUARTOS), HORARIO_QUARTOS)
                End If
                locRecordset.MoveNext()
            Loop
            locRecordset.Close()
        End If
    End Sub

    Private Function zzzDestaEntidade(ByVal parRecordset As DAORecordset) As Boolean
        ' Val of a null column joined to "" is 0, so such rows match only code 0.
        Return Val(parRecordset("tpPermissao").Value & "") = glfTipo AndAlso Val(parRecordset("cdUsuario").Value & "") = glfCodigo
    End Function

    ''' <summary>Replaces the entity's rows of PermissaoNegada and PermissaoGravacaoExclusao with the grid.</summary>
    Private Function zzzGravaPermissoes() As Boolean
        Dim locRecordset As DAORecordset = Nothing

        ' supCreateRecordset returns -1 when the recordset opened; any other value ends the write
        ' and the caller rolls back.
        If supCreateRecordset("SELECT * FROM PermissaoNegada", 512, Nothing, glbDataBaseODBC, TipoRecordset.RECORDSET_DYNASET, glbPlataforma, locRecordset) <> -1 Then Return False
        ' The entity's rows are deleted first, so an option switched back on simply gets no row.
        Call zzzApagaDaEntidade(locRecordset)
        For locLinha As Integer = 1 To VB6ArrayMethods.UBound6(glfLinhas, 1)
            ' One row for each option without access.
            If Not glfLinhas(locLinha).inAcesso Then
                locRecordset.AddNew()
                locRecordset("tpPermissao").Value = glfTipo
                locRecordset("cdUsuario").Value = glfCodigo
                locRecordset("chOpcao").Value = glfLinhas(locLinha).Menu.idMenu
                locRecordset.Update()
            End If
        Next
        locRecordset.Close()

        If supCreateRecordset("SELECT * FROM PermissaoGravacaoExclusao", 512, Nothing, glbDataBaseODBC, TipoRecordset.RECORDSET_DYNASET, glbPlataforma, locRecordset) <> -1 Then Return False
        Call zzzApagaDaEntidade(locRecordset)
        For locLinha As Integer = 1 To VB6ArrayMethods.UBound6(glfLinhas, 1)
            With glfLinhas(locLinha)
                ' A row goes in only for an option with access that differs from the defaults; an
                ' option without access gets none here, so its write, delete and authorisation
                ' settings are not stored.
                If .inAcesso AndAlso (Not .inGravacao OrElse Not .inExclusao OrElse .inAutorizacao OrElse .inAutorizacaoGravacao OrElse .inAutorizacaoExclusao) Then
                    locRecordset.AddNew()
                    locRecordset("tpPermissao").Value = glfTipo
                    locRecordset("cdUsuario").Value = glfCodigo
                    locRecordset("chOpcao").Value = .Menu.idMenu
                    locRecordset("inGravacaoNegada").Value = If(.inGravacao, "N", "S")
                    locRecordset("inExclusaoNegada").Value = If(.inExclusao, "N", "S")
                    ' Flags are stored as -1 or 0 and read back as any non-zero value.
                    locRecordset("inAutorizacao").Value = If(.inAutorizacao, -1, 0)
                    ' The authoriser columns are null whenever their authorisation is off.
                    locRecordset("tpAutorizador").Value = If(.inAutorizacao, CObj(.tpAutorizador), DBNull.Value)
                    locRecordset("cdUsuarioAutorizador").Value = If(.inAutorizacao, CObj(.cdAutorizador), DBNull.Value)
                    locRecordset("inAutorizacaoGravacao").Value = If(.inAutorizacaoGravacao, -1, 0)
                    locRecordset("tpAutorizadorGravacao").Value = If(.inAutorizacaoGravacao, CObj(.tpAutorizadorGravacao), DBNull.Value)
                    locRecordset("cdAutorizadorGravacao").Value = If(.inAutorizacaoGravacao, CObj(.cdAutorizadorGravacao), DBNull.Value)
                    locRecordset("inAutorizacaoExclusao").Value = If(.inAutorizacaoExclusao, -1, 0)
                    locRecordset("tpAutorizadorExclusao").Value = If(.inAutorizacaoExclusao, CObj(.tpAutorizadorExclusao), DBNull.Value)
                    locRecordset("cdAutorizadorExclusao").Value = If(.inAutorizacaoExclusao, CObj(.cdAutorizadorExclusao), DBNull.Value)
                    locRecordset.Update()
                End If
            End With
        Next
        locRecordset.Close()

        Return True
    End Function

    Private Function zzzGravaHorario() As Boolean
        Dim locRecordset As DAORecordset = Nothing

        If supCreateRecordset("SELECT * FROM HorarioAcesso", 512, Nothing, glbDataBaseODBC, TipoRecordset.RECORDSET_DYNASET, glbPlataforma, locRecordset) <> -1 Then Return False
        ' The entity's seven days are deleted, then all seven are added back, even days that allow
        ' every quarter.
        Do Until locRecordset.EOF
            If Val(locRecordset("tpHorarioAcesso").Value & "") = glfTipo AndAlso Val(locRecordset("cdGrupoUsuario").Value & "") = glfCodigo Then locRecordset.Delete()
            locRecordset.MoveNext()
        Loop
        For locDia As Integer = 1 To 7
            locRecordset.AddNew()
            locRecordset("tpHorarioAcesso").Value = glfTipo
            locRecordset("cdGrupoUsuario").Value = glfCodigo
            locRecordset("idDiaSemana").Value = locDia
            locRecordset("vlHorarioAcesso").Value = glfHorario(locDia)
            locRecordset.Update()
        Next
        locRecordset.Close()
        Return True
    End Function

    Private Sub zzzApagaDaEntidade(ByVal parRecordset As DAORecordset)
        Do Until parRecordset.EOF
            ' Deletes during the scan; rows of other entities are only stepped over.
            If zzzDestaEntidade(parRecordset) Then parRecordset.Delete()
            parRecordset.MoveNext()
        Loop
    End Sub

    ''' <summary>
    ''' Passes the group's permissions (all, or one option) on to the users of the group (clrGruposUsuarios'
    ''' CombinaPermissoes). Changes not saved are saved first.
    ''' </summary>
    Private Sub zzzSincroniza(ByVal parOpcao As String)
        Dim locUsuarios As New List(Of Short)
        Dim locRecordset As DAORecordset = Nothing

        Try
            If glfTipo <> TIPO_GRUPO OrElse GUControlador Is Nothing Then Exit Sub

            ' Pending changes are saved first; Grava still enabled afterwards means the save
            ' failed or was refused, so nothing is passed on.
            If sbbButtonBar.Buttons("Grava").Enabled Then
                Call sbbButtonBar_Grava()
                If sbbButtonBar.Buttons("Grava").Enabled Then Exit Sub
            End If

            If Not supConsultaSQL("SELECT cdGrupoUsuarios, cdUsuario FROM GrupoUsuarios_Usuario", 512, Nothing, locRecordset) Then Exit Sub
            Do Until locRecordset.EOF
                ' The group's users, found by reading the whole link table and filtering on the
                ' group code here.
                If Val(locRecordset("cdGrupoUsuarios").Value & "") = glfCodigo Then locUsuarios.Add(CShort(Val(locRecordset("cdUsuario").Value & "")))
                locRecordset.MoveNext()
            Loop
            locRecordset.Close()

            Call supMouseHourglass()
            Call supBeginTrans()
            For Each locUsuario In locUsuarios
                ' All users share one transaction, so one failure undoes the passing on for every
                ' user.
                If Not GUControlador.CombinaPermissoes(locUsuario, glfCodigo, TIPO_GRUPO, parOpcao) Then
                    Call supRollback()
                    Call supMouseDefault()
                    Exit Sub
                End If
            Next
            If Not GUControlador.VerificaIntegridade("Não é possível sincronizar as permissões") Then
                Call supRollback()
                Call supMouseDefault()
                Exit Sub
            End If
            Call supCommitTrans()
            Call supMouseDefault()

            Call supSMsgBox("As permissões do grupo de usuários foram passadas aos seus usuários.", vbInformation)
        Catch ex As Exception
            Call supRollback()
            Call supMouseDefault()
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>Writes the menus' structure as the web version reads it (menu\menu-&lt;sigla&gt;.json, clsHierarquiaMenus).</summary>
    Private Sub zzzExportaEstrutura()
        Dim locRaiz As New List(Of MenuModel)
        ' locPilha(n) is the list that takes items of level n, with locRaiz as level 0; each
        ' item's Items list becomes the next level. "Arquivo" at level 0 goes into locRaiz and
        ' "Imprimir" at level 1 into Arquivo's Items, while a later level-0 item cuts the stack
        ' back to locRaiz.
        Dim locPilha As New List(Of List(Of MenuModel)) From {locRaiz}
        ' A "menu" folder under the application's path, with one file per system named by its
        ' sigla.
        Dim locArquivo As String = IO.Path.Combine(supCaminhoAplicacao(), "menu", "menu-" & glbGenericas.SiglaSistema & ".json")

        Try
            For locLinha As Integer = 1 To VB6ArrayMethods.UBound6(glfLinhas, 1)
                Dim locMenu = glfLinhas(locLinha).Menu
                Dim locItem As New MenuModel With {.Label = locMenu.nmMenu, .ChOpcao = locMenu.idMenu}
                ' A level deeper than the stack allows is clamped, nesting the item under the
                ' previous one.
                Dim locNivel As Integer = Math.Min(locMenu.nrNivel, locPilha.Count - 1)
                locPilha(locNivel).Add(locItem)
                locPilha.RemoveRange(locNivel + 1, locPilha.Count - locNivel - 1)
                locPilha.Add(locItem.Items)
            Next

            ' Creates the folder when missing; WriteAllText replaces any earlier file.
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(locArquivo))
            IO.File.WriteAllText(locArquivo, Newtonsoft.Json.JsonConvert.SerializeObject(locRaiz, Newtonsoft.Json.Formatting.Indented))
            Call supSMsgBox("A estrutura de menus foi gravada em " & locArquivo & ".", vbInformation)
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

#End Region

#Region "Apoio"

    Private Function zzzLinhaAtual() As Integer
        Dim locLinha As Integer = trgPermissoes.RowIndex
        ' 0 means no valid current row, and every caller tests for 0.
        If locLinha < 1 OrElse locLinha > VB6ArrayMethods.UBound6(glfLinhas, 1) Then Return 0
        Return locLinha
    End Function

    Private Function zzzImagem(ByVal parChave As String) As System.Drawing.Image
        ' The images are keyed CHECKED, UNCHECKED, GRAYED, GRUPO and USUARIO in imgTrueGrid.
        Return imgTrueGrid.ListImages(parChave).Picture
    End Function

    ''' <summary>The names of users and groups, read once.</summary>
    Private Function zzzNomeAutorizador(ByVal parTipo As Short, ByVal parCodigo As Short) As String
        Dim locNome As String = ""

        ' Code 0 means no authoriser was chosen.
        If parCodigo = 0 Then Return ""
        If glfNomes Is Nothing Then
            Dim locRecordset As DAORecordset = Nothing
            glfNomes = New Dictionary(Of String, String)
            If supConsultaSQL("SELECT cdGrupoUsuarios, nmGrupoUsuarios FROM GrupoUsuarios", 512, Nothing, locRecordset) Then
                Do Until locRecordset.EOF
                    glfNomes(TIPO_GRUPO & ":" & Val(locRecordset("cdGrupoUsuarios").Value & "")) = locRecordset("nmGrupoUsuarios").Value & ""
                    locRecordset.MoveNext()
                Loop
                locRecordset.Close()
            End If
            If supConsultaSQL("SELECT cdUsuario, nmCompletoUsuario FROM Usuario", 512, Nothing, locRecordset) Then
                Do Until locRecordset.EOF
                    glfNomes(TIPO_USUARIO & ":" & Val(locRecordset("cdUsuario").Value & "")) = locRecordset("nmCompletoUsuario").Value & ""
                    locRecordset.MoveNext()
                Loop
                locRecordset.Close()
            End If
        End If
        ' The key is built as the cache's: kind 2 is a group, any other a user; a code not found
        ' gives "".
        glfNomes.TryGetValue(If(parTipo = TIPO_GRUPO, TIPO_GRUPO, TIPO_USUARIO) & ":" & parCodigo, locNome)
        Return locNome
    End Function

    ''' <summary>Shows where the option is in the menus ("Arquivo > Imprimir").</summary>
    Private Sub zzzMostraCaminho(ByVal parLinha As Integer)
        Dim locCaminho As String = glfLinhas(parLinha).Menu.nmMenu
        Dim locNivel As Short = glfLinhas(parLinha).Menu.nrNivel

        ' Walking up, each row with a lower level than the last one taken is the nearest ancestor
        ' at that level.
        For locAcima As Integer = parLinha - 1 To 1 Step -1
            If glfLinhas(locAcima).Menu.nrNivel < locNivel Then
                locCaminho = glfLinhas(locAcima).Menu.nmMenu & " > " & locCaminho
                locNivel = glfLinhas(locAcima).Menu.nrNivel
            End If
        Next
        lblCaminho.Caption = locCaminho
    End Sub

    Private Sub zzzAbreMenusAcima(ByVal parLinha As Integer)
        Dim locNivel As Short = glfLinhas(parLinha).Menu.nrNivel

        ' Same walk as zzzMostraCaminho; only the ancestors get access, not their other children.
        For locAcima As Integer = parLinha - 1 To 1 Step -1
            If glfLinhas(locAcima).Menu.nrNivel < locNivel Then
                glfLinhas(locAcima).inAcesso = True
                locNivel = glfLinhas(locAcima).Menu.nrNivel
            End If
        Next
    End Sub

    Private Sub zzzInverteColuna(ByVal parColuna As Short)
        ' Skip(1) passes over the unused element 0. If every option with access already has the
        ' flag, all are switched off; otherwise all are switched on.
        Dim locValor As Boolean = Not glfLinhas.Skip(1).Where(Function(x) x.inAcesso).All(Function(x) If(parColuna = COL_GRAVACAO, x.inGravacao, x.inExclusao))

        For locLinha As Integer = 1 To VB6ArrayMethods.UBound6(glfLinhas, 1)
            If glfLinhas(locLinha).inAcesso Then
                If parColuna = COL_GRAVACAO Then glfLinhas(locLinha).inGravacao = locValor Else glfLinhas(locLinha).inExclusao = locValor
            End If
        Next
        trgPermissoes.Refresh(0)
        sbbButtonBar.Buttons("Grava").Enabled = True
    End Sub

    ''' <summary>An authorisation by a group needs the group.</summary>
    Private Function zzzValidaAutorizadores() As Boolean
        For locLinha As Integer = 1 To VB6ArrayMethods.UBound6(glfLinhas, 1)
            With glfLinhas(locLinha)
                ' Only rows with access are checked; an authorising user of code 0 passes.
                If .inAcesso AndAlso .inAutorizacao AndAlso .tpAutorizador = TIPO_GRUPO AndAlso .cdAutorizador = 0 Then
                    glbGenericas.EmiteMensagem("Não é possível ser autorizado por um grupo de usuários sem que ele seja informado.", MsgBoxStyle.Exclamation)
                    ' Moves the cursor to the cell that must be filled in.
                    trgPermissoes.RowIndex = locLinha
                    trgPermissoes.ColumnIndex = COL_AUTORIZADOR
                    Return False
                End If
            End With
        Next
        Return True
    End Function

#End Region

#Region "Generated by SU Wizard"
    Public Sub New(parform As ISUForm)
        MyBase.New(parform)
    End Sub
    Public cmdProximo As SUCommandButton
    Public mskProcurar As BravoVex
    Public WithEvents trgPermissoes As SUGrid
    Public chkInteriorPalavras As SUCheckBox
    Public tabPermissoes As SUTab
    Public sbbButtonBar As SUButtonBar
    Public picHorariaDiasSemana As SUPictureBox
    Public picHorarioHoras As SUPictureBox
    Public picHorario As SUPictureBox
    Public lblHorario As SULabel
    Public mnuDuplaCustodia As SUMenu
    Public mnuRelatorioPermissoes As SUMenu
    Public picImgExclui As SUPictureBox
    Public picImgGrava As SUPictureBox
    Public mnuGrupoUsuarios As SUMenu
    Public mnuPermissoes As SUMenu
    Public imgTrueGrid As SUImageList
    Public lblCaminho As SULabel
#End Region
End Class
