' Maintains rows of the Municipio table, each holding a code, a name, a state abbreviation (UF)
' and an optional TJ code. Limpa_Form clears the screen and proposes the next free code through
' ProxSequencia. Leaving the code field looks the code up. A hit loads the row through MostraDados
' and sets locAlterou, so Grava issues an UPDATE; a miss leaves locAlterou False, so Grava issues
' an INSERT. Grava and Exclui each run inside a transaction and write a log entry, and every exit
' path clears the form. The handlers share the snpMunicipio recordset field and the globals
' glbSQL, glbSnapShot and glbItemSelect.
Imports LannoLia
Imports VisualBasic6_Support
Imports VBLibrary.VBRUN

Partial Friend Class frmMunicipio
    Inherits PrilaLio.SUForm
    ''' <summary>
    ''' The same recordset is reopened by the code lookup, by Grava's highest-code query and by
    ''' Exclui's existence check. MostraDados reads its current row, so it must run while the
    ''' recordset is still open on the looked-up record.
    ''' </summary>
    Private snpMunicipio As VBLibrary.DAORecordset
    ''' <summary>
    ''' True only after MostraDados has loaded an existing row. It selects UPDATE over INSERT in
    ''' Grava, and Limpa_Form resets it.
    ''' </summary>
    Dim locAlterou As Boolean
    ''' <summary>
    ''' Set to 2 before a delete, and to False or True in Grava before an insert or an update.
    ''' </summary>
    Dim locInAlteracao As Short

    ''' <summary>
    ''' Returns the highest cdMunicipio plus one, for example 57 gives 58. The call passes no
    ''' recordset argument, so the result is read from the global glbSnapShot.
    ''' </summary>
    Private Function ProxSequencia() As Integer
        On Error GoTo Trata_Erro
        Dim strSQL As String

        strSQL = "Select Max(cdMunicipio) as MaxcdMunicipio " & _
                 "from Municipio"
        ' Default for an empty table, where Max returns Null.
        ProxSequencia = 1
        ' A result above zero raises error 32000, which sends control to Trata_Erro with the
        ' default of 1 already set.
        If supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then Err.Raise(32000)
        If Not IsNull(glbSnapShot("MaxcdMunicipio")) Then
            ProxSequencia = glbSnapShot("MaxcdMunicipio").Value + 1
        End If
        glbSnapShot.Close()
        Exit Function
Trata_Erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        ' Result 1 retries the failing statement with Resume, and result 2 clears the form. Any
        ' other value simply leaves the routine.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Function

    ''' <summary>
    ''' Checks permission, user confirmation and button authorization before it touches the
    ''' database. It then re-reads the row inside a transaction, logs the delete and deletes the
    ''' row. Each failure rolls back and clears the form.
    ''' </summary>
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        On Error GoTo Trata_Erro
        If Not supPermiteExclusao(Me, False, True) Then Exit Sub
        If Not supConfirmaExclusao() Then Exit Sub
        Screen6.MousePointer = MousePointerConstants.vbHourglass
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If

        ' The transaction is opened only after the checks, so the early exits above need no
        ' rollback.
        supBeginTrans()
        glbSQL = "Select * from Municipio where cdMunicipio = " & Val(mskcdMunicipio.Text)
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpMunicipio) Then
            supRollback()
            supLimpaForm(Me)
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If
        ' EOF means the row disappeared after this screen loaded it.
        If snpMunicipio.EOF Then
            supSmsgBox("Registro foi excluído por outro usuário!", vbInformation)
            snpMunicipio.Close()
            supRollback()
            supLimpaForm(Me)
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If
        snpMunicipio.Close()

        locInAlteracao = 2
        ' The log entry is written before the DELETE. If either step fails, both are rolled back
        ' together.
        If Not supLogAtualizacao(mdiPrincipal.mnuArqTabLocMunicipio, "EXC MUNICIPIO-" & "cdMunicipio:" & mskcdMunicipio.Text) Then supRollback() : supLimpaForm(Me) : Screen6.MousePointer = MousePointerConstants.vbDefault : Exit Sub
        ' Val turns the text into a number, so "012" becomes 12 in the WHERE clause.
        glbSQL = "Delete from Municipio where cdMunicipio = " & Val(mskcdMunicipio.Text)
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then supRollback() : supLimpaForm(Me) : Screen6.MousePointer = MousePointerConstants.vbDefault : Exit Sub

        supCommitTrans()
        supLimpaForm(Me)
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub
Trata_Erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Requires code, name and UF, then locks Municipio and inserts or updates. Grava_Erro clears
    ''' the form without committing; Grava_Fim shows any message, commits and clears.
    ''' </summary>
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        On Error GoTo Trata_Erro
        Dim mcoder As VBLibrary.DAORecordset
        Dim strmsgerro As String

        strmsgerro = ""
        If Not supPermiteGravacao(Me, False, True) Then Exit Sub
        If Not supCampoPreenchido(mskcdMunicipio) Then Exit Sub
        If Not supCampoPreenchido(mskdsMunicipio) Then Exit Sub
        If Not supCampoPreenchido(msksguf) Then Exit Sub
        Screen6.MousePointer = MousePointerConstants.vbHourglass

        strmsgerro = ""
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If

        supBeginTrans()
        ' If the lock cannot be acquired, the transaction is rolled back and the save is dropped.
        If Not funBloqueiaQualquerBanco(Nothing, "Municipio") Then supRollback() : GoTo Grava_Erro
        Screen6.MousePointer = MousePointerConstants.vbHourglass
        ' New-record branch. If the proposed code is already taken, the record gets a new number.
        If Not locAlterou Then
            glbSQL = "Select * from Municipio where cdMunicipio=" & Val(mskcdMunicipio.Text)
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, mcoder) Then
                supRollback()
                GoTo Grava_Erro
            End If
            ' The code exists, so the highest code plus one is used instead. Example: the form
            ' holds 58 and the table holds up to 60, so 61 is written and the user is told.
            If Not mcoder.EOF Then
                glbSQL = "Select cdMunicipio from Municipio order by cdMunicipio"
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpMunicipio) Then
                    supRollback()
                    GoTo Grava_Erro
                End If
                If Not snpMunicipio.EOF Then
                    ' Moving to the last row of the ascending list reaches the highest code.
                    snpMunicipio.MoveLast(0)
                    If snpMunicipio("cdMunicipio").Value + 1 <> Val(mskcdMunicipio.Text) Then
                        mskcdMunicipio.Text = snpMunicipio("cdMunicipio").Value + 1
                        strmsgerro = "Novo código do Municipio: " & mskcdMunicipio.Text
                    End If
                End If
                snpMunicipio.Close()
            End If
            mcoder.Close()

            locInAlteracao = False
            If Not supLogAtualizacao(mdiPrincipal.mnuArqTabLocMunicipio, "INC MUNICIPIO-" & "cdMunicipio:" & mskcdMunicipio.Text) Then snpMunicipio.Close() : supRollback() : GoTo Grava_Erro

            glbSQL = "INSERT INTO Municipio ("
            glbSQL = glbSQL & "cdMunicipio, "
            glbSQL = glbSQL & "nmMunicipio, "
            glbSQL = glbSQL & "sgUf, "
            glbSQL = glbSQL & "cdMunicipioTJ) "
            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & Val(mskcdMunicipio.Text)
            ' Text values are wrapped in double quotes after supDuplicaAspas. The name is trimmed
            ' but the UF is not.
            glbSQL = glbSQL & ", """ & Trim(supDuplicaAspas(mskdsMunicipio.Text)) & """"
            glbSQL = glbSQL & ", """ & supDuplicaAspas(msksguf.Text) & """"
            ' An empty TJ code is stored as Null; otherwise Val applies, so "3550" gives 3550 and
            ' "abc" gives 0.
            glbSQL = glbSQL & ", " & If(mskcdMunTJ.Text = "", "Null", CStr(Val(mskcdMunTJ.Text)))
            glbSQL = glbSQL & ")"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then snpMunicipio.Close() : supRollback() : GoTo Grava_Erro
        Else
            ' Update branch. The key is the looked-up code, which stays fixed because the code
            ' field was disabled when it was loaded.
            locInAlteracao = True
            If Not supLogAtualizacao(mdiPrincipal.mnuArqTabLocMunicipio, "ALT MUNICIPIO-" & "cdMunicipio:" & mskcdMunicipio.Text) Then snpMunicipio.Close() : supRollback() : GoTo Grava_Erro

            glbSQL = "UPDATE Municipio SET "
            glbSQL = glbSQL & "nmMunicipio = """ & Trim(supDuplicaAspas(mskdsMunicipio.Text)) & """"
            glbSQL = glbSQL & ", sgUF = """ & supDuplicaAspas(msksguf.Text) & """"
            glbSQL = glbSQL & ", cdMunicipioTJ = " & If(mskcdMunTJ.Text = "", "Null", CStr(Val(mskcdMunTJ.Text)))
            glbSQL = glbSQL & " WHERE "
            glbSQL = glbSQL & "cdMunicipio = " & Val(mskcdMunicipio.Text)
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then snpMunicipio.Close() : supRollback() : GoTo Grava_Erro
        End If
' Reached by falling through after a successful INSERT or UPDATE.
Grava_Fim:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        ' The renumbering notice is shown before the commit.
        If strmsgerro <> "" Then supSmsgBox(strmsgerro, vbInformation)
        supCommitTrans()
        supLimpaForm(Me)
        Exit Sub
Grava_Erro:
        supLimpaForm(Me)
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub
Trata_Erro:
        ' Here the mouse pointer is reset only in case 2.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
                Screen6.MousePointer = MousePointerConstants.vbDefault
        End Select
    End Sub
    ''' <summary>
    ''' Clears the screen, proposes a new code and puts focus back on the code field.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        On Error GoTo Trata_Erro

        Limpa_Form()
        supVoltaCampo(mskcdMunicipio)
        Exit Sub
Trata_Erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Centers the form inside mdiPrincipal's client area. For example, a parent 6000 high and a
    ''' form 2000 high give Top = 3000 - 1000 = 2000.
    ''' </summary>
    Private Sub Form_Load()
        On Error GoTo Trata_Erro
        Screen6.MousePointer = MousePointerConstants.vbHourglass
        subPoeHelpContexIdObjetos(Me)
        supAtribuiPermissaoBotoes(Me)
        'centraliza 
        Me.Top = ((mdiPrincipal.ScaleHeight / 2) - (Me.Height / 2))
        Me.Left = ((mdiPrincipal.ScaleWidth / 2) - (Me.Width / 2))
        supTornaLabelTransparente(Me)
        Limpa_Form()
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub
Trata_Erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Save and delete stay disabled until a code lookup runs. The code field is re-enabled and
    ''' locAlterou is reset so the next save defaults to an insert.
    ''' </summary>
    Private Sub Limpa_Form()
        On Error GoTo Trata_Erro
        mskcdMunicipio.Text = ""
        mskcdMunTJ.Text = ""
        msksguf.Text = ""
        mskdsMunicipio.Text = ""
        lbldsUF.Caption = ""
        sbbButtonBar.ButtonEnabled("Grava") = False
        sbbButtonBar.ButtonEnabled("Exclui") = False
        mskcdMunicipio.Enabled = True
        locAlterou = False

        ' The proposed next code is shown as text.
        mskcdMunicipio.Text = ProxSequencia()

        Exit Sub
Trata_Erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)

    End Sub

    ''' <summary>
    ''' Opens the Municipio consultation, which returns its choice in glbItemSelect. The TAB moves
    ''' focus away so the Leave handler loads the chosen row. An empty choice clears the form.
    ''' </summary>
    Private Sub mskcdMunicipio_ClickButton() Handles mskcdMunicipio.ButtonClick
        On Error GoTo Trata_Erro
        Screen6.MousePointer = MousePointerConstants.vbHourglass
        funConsultaTabela("Municipio")
        supVoltaCampo(mskcdMunicipio)
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdMunicipio.Text = glbItemSelect
            SendKeys("{TAB}", False)
        Else
            supLimpaForm(Me)
        End If
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub
Trata_Erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Looks the code up, loads an existing row, enables Save for both new and existing codes, and
    ''' locks the code field so the save uses this code.
    ''' </summary>
    Private Sub mskcdMunicipio_Leave() Handles mskcdMunicipio.Leave
        On Error GoTo Trata_Erro
        If Not supValidaCampo(mskcdMunicipio) Then Exit Sub
        If Not supCampoPreenchido(mskcdMunicipio) Then Exit Sub

        glbSQL = "Select * from Municipio where cdMunicipio = " & Val(mskcdMunicipio.Text)
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpMunicipio) Then supRollback() : Exit Sub

        ' A found row puts the screen into edit mode, and only then is Exclui enabled.
        If Not snpMunicipio.EOF Then '' MODO_EDICAO
            MostraDados()
            sbbButtonBar.ButtonEnabled("Exclui") = True
        End If
        sbbButtonBar.ButtonEnabled("Grava") = True
        mskcdMunicipio.Enabled = False
        snpMunicipio.Close()
        Exit Sub
Trata_Erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub
    ''' <summary>
    ''' Copies the current snpMunicipio row into the fields. It also sets locAlterou so Grava issues
    ''' an UPDATE.
    ''' </summary>
    Private Sub MostraDados()
        On Error GoTo Trata_Erro
        mskdsMunicipio.Text = snpMunicipio("nmMunicipio").Value
        msksguf.Text = snpMunicipio("sgUF").Value
        ' The state description comes from the UF abbreviation.
        lbldsUF.Caption = ProcuraSgUF(msksguf.Text)
        mskcdMunTJ.Text = snpMunicipio("cdMunicipioTJ").Value

        locAlterou = True
        Exit Sub
Trata_Erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskdsMunicipio_Leave() Handles mskdsMunicipio.Leave
        On Error GoTo Trata_Erro
        If Not supValidaCampo(mskdsMunicipio) Then Exit Sub
        If supCampoPreenchido(mskdsMunicipio) Then Exit Sub
        Exit Sub
Trata_Erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Same lookup pattern as the code field, except an empty selection leaves the form untouched.
    ''' </summary>
    Private Sub msksguf_ClickButton() Handles msksguf.ButtonClick
        On Error GoTo Trata_Erro
        Screen6.MousePointer = MousePointerConstants.vbHourglass
        funConsultaTabela("UnidadeFederacao")
        supVoltaCampo(msksguf)
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            msksguf.Text = glbItemSelect
            SendKeys("{TAB}", False)
        End If
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub
Trata_Erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub
    ''' <summary>
    ''' Codes 8 and below, such as backspace, pass through. Other keys are upper-cased and kept only
    ''' if they are letters, so 'b' (98) becomes 'B' (66) and '5' is dropped with a beep.
    ''' </summary>
    Private Sub mskSguf_KeyPress(ByRef KeyAscii As Short) Handles msksguf.KeyPress
        On Error GoTo Trata_Erro
        If KeyAscii > 8 Then
            KeyAscii = Asc(UCase(Chr(KeyAscii)))
            If InStr("AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz", Chr(KeyAscii)) = 0 Then
                Beep()
                KeyAscii = 0
            End If
        End If
        Exit Sub
Trata_Erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' An empty description means the UF is not registered. The user is warned and focus returns to
    ''' the UF field.
    ''' </summary>
    Private Sub msksguf_Leave() Handles msksguf.Leave
        On Error GoTo Trata_Erro
        If Not supValidaCampo(msksguf) Then Exit Sub
        If Not supCampoPreenchido(msksguf) Then Exit Sub

        lbldsUF.Caption = ProcuraSgUF(msksguf.Text)
        If lbldsUF.Caption = "" Then
            supSmsgBox("Unidade da Federação não cadastrada!", 48)
            supVoltaCampo(msksguf)
            Exit Sub
        End If
        Exit Sub
Trata_Erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
