' Maintains neighbourhood records, each keyed by a municipality code and a neighbourhood code. The
' user works in a fixed order. Leaving the municipality field looks up its name and locks that
' field. Entering the neighbourhood field proposes the next free code. Leaving the neighbourhood
' field loads any existing row, sets locAlteracao and enables the Grava and Exclui buttons. Grava
' then runs an UPDATE or an INSERT inside a transaction, and Exclui runs a DELETE. Each writes a
' log entry first and clears the form at the end, while glbSQL and glbSnapShot carry statements
' and results between these routines.
Imports LannoLia

Friend Class frmBairro
    Inherits PrilaLio.SUForm
    Private snpBairro As VBLibrary.DAORecordset
    ''' <summary>
    ''' Holds "INC" or "ALT", set by Grava just before the statement is built, and used as the
    ''' prefix of the log text.
    ''' </summary>
    Dim locInAlteracao As String
    ''' <summary>
    ''' Used as a flag: True only after mskcdBairro_Leave finds an existing row, and reset to False
    ''' by Limpa_Form, by a lookup that finds nothing and by the insert branch of Grava.
    ''' </summary>
    Dim locAlteracao As Short
    Dim locSqlLog As String

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        ObjectIsInitializing = True
        InitializeComponent()
        ObjectIsInitializing = False
    End Sub

    ''' <summary>
    ''' The permission, confirmation and authorization checks all run before any database work, so a
    ''' refusal at any of them leaves the data and the cursor untouched.
    ''' </summary>
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        On Error GoTo TrataErro

        If Not supPermiteExclusao(Me, False, True) Then Exit Sub

        If Not supConfirmaExclusao() Then Exit Sub

        If Not supVerificaAutorizacao(Me.sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then Exit Sub

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        ' An empty result from the lookup means the row for this municipality and neighbourhood
        ' pair no longer exists, so only a warning is shown and nothing is deleted.
        If procuraBairro(Me.mskcdMunicipio.Text, Me.mskcdBairro.Text) = "" Then
            Call supSMsgBox("M1227 - Registro foi excluído por outro usuário!", 48)
        Else
            ' The log entry is written inside the transaction; if logging fails, the transaction
            ' is rolled back and control jumps to the handler before the DELETE is ever built.
            supBeginTrans()
            locSqlLog = "EXC BAIRRO-cdMunicipio=:" & Me.mskcdMunicipio.Text
            locSqlLog = locSqlLog & ", cdBairro" & Me.mskcdBairro.Text
            If Not supLogAtualizacao(mdiPrincipal.mnuArqTabLocBairro, locSqlLog) Then
                supRollBack()
                GoTo TrataErro
            End If

            glbSQL = "DELETE FROM Bairro WHERE "
            ' CLng(Val(...)) turns the masked text into a number, so "12" gives 12 and an empty
            ' field gives 0.
            glbSQL = glbSQL & "cdMunicipio = " & CLng(Val(Me.mskcdMunicipio.Text))
            glbSQL = glbSQL & " AND cdBairro = " & CLng(Val(Me.mskcdBairro.Text))

            ' A return value above zero is treated as failure and rolls back; zero commits the
            ' delete.
            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) > 0 Then
                supRollBack()
            Else
                supCommitTrans()
            End If
        End If

        ' The form is cleared in both outcomes, whether the row was deleted or was already
        ' missing.
        supLimpaForm(Me)

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Exit Sub

TrataErro:
        ' A result of 1 resumes at the failing line, a result of 2 clears the form, and any other
        ' value leaves the routine with no further action.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        '---------------------------------------------
        'Rotina que verifica se os dados estão corretos
        'e então os grava no Banco de Dados.
        'Declara Variáveis
        Dim locSqlTemp As String = ""
        Dim locMsg As String = ""
        Dim locBairro As String = ""

        ' These checks come before On Error, so a failure in them is not routed to TrataErro.
        If Not supPermiteGravacao(Me, False, True) Then Exit Sub

        If Not supCampoPreenchido(mskcdBairro) Then
            Exit Sub
        End If

        If Not supCampoPreenchido(mskdsBairro) Then
            Exit Sub
        End If

        On Error GoTo TrataErro

        If Not supVerificaAutorizacao(Me.sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then Exit Sub

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
        locMsg = ""

        supBeginTrans()
        ' If the table cannot be locked, the transaction is rolled back and nothing is written;
        ' the form is still cleared afterwards.
        If Not funBloqueiaQualquerBanco(Nothing, "Bairro") Then
            supRollBack()
        Else
            ' For a new entry whose code is already taken, the code is replaced and the lookup is
            ' repeated. For example, if code 5 exists and the highest code is 7, ProxSequencia
            ' gives 8, the lookup for 8 comes back empty and the loop exits. An existing record
            ' (locAlteracao True) exits at once, with locBairro holding its current name.
            Do
                locBairro = ""
                locBairro = Trim(procuraBairro(mskcdMunicipio.Text, mskcdBairro.Text))
                If Not locAlteracao Then
                    If locBairro <> "" Then
                        Me.mskcdBairro.Text = CStr(ProxSequencia())
                        locMsg = "MXXX - Novo código do Bairro: " & Me.mskcdBairro.Text
                    Else
                        Exit Do
                    End If
                Else
                    Exit Do
                End If
            Loop While True

            ' A non-empty locBairro means the pair already exists, so its name is updated;
            ' otherwise a new row is inserted.
            If locBairro <> "" Then 'Se bairro existe, Atualiza Bairro
                locInAlteracao = "ALT"
                glbSQL = "UPDATE Bairro SET "
                ' The name passes through supDuplicaAspas and is then wrapped in double quotes
                ' with Chr(34) inside the SQL text.
                glbSQL = glbSQL & "nmBairro = " & Chr(34) & Trim(supDuplicaAspas(Me.mskdsBairro.Text)) & Chr(34)
                glbSQL = glbSQL & " WHERE "
                glbSQL = glbSQL & "cdMunicipio = " & CLng(Val(Me.mskcdMunicipio.Text))
                glbSQL = glbSQL & " AND cdBairro = " & CLng(Val(Me.mskcdBairro.Text))
            Else
                locAlteracao = False
                locInAlteracao = "INC"
                glbSQL = "INSERT INTO Bairro ("
                glbSQL = glbSQL & "cdMunicipio, "
                glbSQL = glbSQL & "cdBairro, "
                glbSQL = glbSQL & "nmBairro) "
                glbSQL = glbSQL & "VALUES ("
                glbSQL = glbSQL & CLng(Val(Me.mskcdMunicipio.Text))
                glbSQL = glbSQL & ", " & CLng(Val(Me.mskcdBairro.Text))
                glbSQL = glbSQL & ", " & Chr(34) & Trim(supDuplicaAspas(Me.mskdsBairro.Text)) & Chr(34)
                glbSQL = glbSQL & ")"
            End If

            ' glbSQL is a shared global, so the statement is saved before the log call and
            ' restored afterwards; this makes the executed statement the one built here.
            locSqlTemp = glbSQL

            locSqlLog = locInAlteracao & " BAIRRO-cdMunicipio:" & Me.mskcdMunicipio.Text
            locSqlLog = locSqlLog & ", cdBairro:" & Me.mskcdBairro.Text
            If Not supLogAtualizacao(mdiPrincipal.mnuArqTabLocBairro, locSqlLog) Then
                supRollBack()
                GoTo TrataErro
            End If

            glbSQL = locSqlTemp

            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) > 0 Then
                supRollBack()
            Else
                supCommitTrans()
            End If
        End If
        ' locMsg is set only when the code was renumbered, so the user is told the new code only
        ' in that case.
        If locMsg <> "" Then
            Call supSMsgBox(locMsg, 64)
        End If

        supLimpaForm(Me)
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Exit Sub

TrataErro:
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
                VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        End Select
    End Sub

    ''' <summary>
    ''' After the fields are reset, focus returns to the municipality field, which is where data
    ''' entry must start.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        '-------------------------------------------------------
        'Limpa os campos da Tela
        On Error GoTo TrataErro

        Limpa_Form()
        supVoltaCampo(mskcdMunicipio)
        Exit Sub

TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub Form_Load()
        '----------------------------------------------
        'Configurações Iniciais do Programa
        On Error GoTo TrataErro

        Call subPoeHelpContexIdObjetos(Me)

        supAtribuiPermissaoBotoes(Me)

        Call supTornaLabelTransparente(Me)

        ' Centres the form inside the main window: with ScaleHeight 600 and Height 200, Top
        ' becomes 300 - 100 = 200.
        Me.Top = (mdiPrincipal.ScaleHeight / 2) - (Me.Height / 2)
        Me.Left = (mdiPrincipal.ScaleWidth / 2) - (Me.Width / 2)

        If glbRetornoAR Then
            subExibeMensagemImportacaoTabAcessAR()
        End If

        Limpa_Form()
        Exit Sub

TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)
        'UPGRADE_ISSUE: O evento Form.Unload não aciona no Visual Basic .NET quando o aplicativo é terminado. Clique aqui para obter mais informações: 'ms-help://MS.VSCC/commoner/redir/redirect.htm?keyword="49A9D3AE-8551-44C1-A9EC-DCC3084EB46F"'

    End Sub

    ''' <summary>
    ''' Grava and Exclui stay disabled until mskcdBairro_Leave enables them, and locAlteracao is
    ''' reset so the next save starts as a new entry.
    ''' </summary>
    Private Sub Limpa_Form()
        On Error GoTo TrataErro

        Me.mskcdBairro.Text = ""
        Me.mskcdMunicipio.Text = ""
        Me.mskcdMunicipio.Description = ""
        Me.mskdsBairro.Text = ""

        Me.sbbButtonBar.ButtonEnabled("Grava") = False
        Me.sbbButtonBar.ButtonEnabled("Exclui") = False

        Me.mskcdMunicipio.Enabled = True
        Me.mskcdBairro.Enabled = True
        Me.mskcdMunicipio.Enabled = True
        locAlteracao = False
        Exit Sub

TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskcdMunicipio_ClickButton() Handles mskcdMunicipio.ButtonClick
        On Error GoTo TrataErro

        ' The lookup returns the chosen code in glbItemSelect. When a code comes back, the TAB
        ' moves focus out of the field, which fires mskcdMunicipio_Leave to validate it.
        Call funConsultaTabela("Municipio")
        supVoltaCampo(Me.mskcdMunicipio)
        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            Me.mskcdMunicipio.Text = CStr(glbItemSelect)
            SendKeys("{TAB}", False)
        Else
            supLimpaForm(Me)
        End If
        Exit Sub

TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskcdMunicipio_Leave() Handles mskcdMunicipio.Leave
        On Error GoTo TrataErro

        If Not supValidaCampo(Me.mskcdMunicipio) Then Exit Sub

        If Not supCampoPreenchido(Me.mskcdMunicipio) Then Exit Sub

        ' The municipality name is kept in Description, and mskcdBairro_Enter later relies on it
        ' to tell whether a valid municipality was chosen.
        Me.mskcdMunicipio.Description = ProcuraMunicipio(mskcdMunicipio.Text)

        If mskcdMunicipio.Description = "" Then
            Call supSMsgBox("Município não cadastrado!", 48)
            supVoltaCampo(Me.mskcdMunicipio)
            Exit Sub
        End If

        ' Disabling the field fixes the municipality until the form is cleared, so the
        ' neighbourhood code is always read against the same municipality.
        Me.mskcdMunicipio.Enabled = False

        Exit Sub

TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskcdBairro_ClickButton() Handles mskcdBairro.ButtonClick
        '-------------------------------------------------------
        'Chama Rotina de Pesquisa
        On Error GoTo TrataErro

        If Not supCampoPreenchido(mskcdMunicipio) Then Exit Sub
        ' The municipality code is placed in glbItemSelect before the lookup opens, and the same
        ' global carries the chosen neighbourhood code back.
        glbItemSelect = Me.mskcdMunicipio.Text

        Call funConsultaTabela("Bairro")

        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            Me.mskcdBairro.Text = CStr(glbItemSelect)
            SendKeys("{TAB}", False)
        End If
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Exit Sub

TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskcdBairro_Enter() Handles mskcdBairro.Enter
        '---------------------------------------------------------
        'Se o campo Local estiver vazio preencher o campo

        On Error GoTo TrataErro

        ' A code is proposed only when a municipality was accepted: the code must be non-zero and
        ' its name must have been found.
        If Val(Me.mskcdMunicipio.Text) = 0 Or Me.mskcdMunicipio.Description = "" Then Exit Sub


        ' An empty field gives Val = 0, so a code the user already typed is kept.
        If Val(Me.mskcdBairro.Text) = 0 Then
            Me.mskcdBairro.Text = CStr(ProxSequencia())
        End If
        Exit Sub

TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskcdBairro_Leave() Handles mskcdBairro.Leave
        '------------------------------------------------------------
        'Grava na variável os dados digitados
        On Error GoTo TrataErro

        If Not supValidaCampo(Me.mskcdBairro) Then Exit Sub

        If Not supCampoPreenchido(Me.mskcdBairro) Then Exit Sub

        glbSQL = "Select * from Bairro Where cdMunicipio = " & CLng(Val(mskcdMunicipio.Text)) & " AND cdBairro = " & CLng(Val(mskcdBairro.Text))

        ' A failed query raises error 32000, which sends control to TrataErro.
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then Err.Raise(32000)

        ' locAlteracao is set first and then cleared if no row came back. Grava is enabled in both
        ' cases, but Exclui only when a row exists.
        locAlteracao = True
        Me.mskcdBairro.Enabled = False

        Me.sbbButtonBar.ButtonEnabled("Grava") = True
        supVoltaCampo(Me.mskdsBairro)
        If Not glbSnapShot.EOF Then
            Me.mskdsBairro.Text = glbSnapShot("nmBairro").Value
            Me.sbbButtonBar.ButtonEnabled("Exclui") = True
        Else
            Me.sbbButtonBar.ButtonEnabled("Exclui") = False
            locAlteracao = False
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        glbSnapShot.Close()
        Exit Sub

TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Returns the highest code in the current municipality plus one, for example 15 when the
    ''' highest is 14.
    ''' </summary>
    Private Function ProxSequencia() As Integer
        '-----------------------------------------------------------------------------------
        'Verifica qual é o ultimo Bairro cadastrado no Bairro e devolve o proximo codigo de Bairro
        On Error GoTo TrataErro

        Dim locSql As String = "Select Max(cdBairro) as MaxcdBairro from Bairro where cdMunicipio = " & CLng(Val(mskcdMunicipio.Text))

        ' The default of 1 remains when MaxcdBairro is Null, which is the case when the
        ' municipality has no neighbourhoods yet.
        ProxSequencia = 1

        If supCreateRecordset(locSql, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then Err.Raise(32000)

        If Not IsNull(glbSnapShot("MaxcdBairro")) Then
            ProxSequencia = glbSnapShot("MaxcdBairro").Value + 1
        End If
        glbSnapShot.Close()
        Exit Function

TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Function

    ''' <summary>
    ''' Runs the field validation on the name when focus leaves it; both later branches only exit,
    ''' so form state is not changed here.
    ''' </summary>
    Private Sub mskdsBairro_Leave() Handles mskdsBairro.Leave
        On Error GoTo TrataErro

        If Not supValidaCampo(Me.mskdsBairro) Then Exit Sub

        If supCampoPreenchido(Me.mskdsBairro) Then Exit Sub
        Exit Sub

TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub
End Class
