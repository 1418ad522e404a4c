' Gathers shared helpers of the TALMERIA module: an error dialog that offers a retry for a fixed
' list of error numbers and otherwise rolls back, license and installer checks, arrow and delete
' key handling for fields whose Tag starts with N, and refocus wrappers. The remaining functions
' are query builders. They concatenate T-SQL text, doubling single quotes in most string arguments
' and appending numeric arguments as they are. Each passes the text to supExecutaSQL,
' supConsultaSQL, supContaSQL, supExisteSQL, supValorSQL, supCreateRecordset or
' clsContainer.LoadFromSQL and returns that helper's result. The builders share no state with each
' other.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Security.AccessControl
Imports PrilaLio
Imports VBLibrary

Partial Public Module modTALMERIA

  ''' <summary>
  ''' Returns 1 only when the error number is in the listed set and the user answers Yes to retry,
  ''' in which case supRollback is skipped. Every other path shows the message, calls supRollback
  ''' and returns 2. parErro may be the VB Err object or a bare error number.
  ''' </summary>
  Public Function supVerificaErro(parErro As Object) As Short
    ' 2 means give up and roll back, 1 means the caller may retry; starting at 2 lets unlisted
    ' numbers fall through to the plain error box.
    Dim xisCorrigivel As Short = 2
    Dim xnrErro As Integer
    Dim xdsErro As String = supRetornaErroTraduzido(parErro, True)

    If TypeOf parErro Is ErrObject Then
      xnrErro = parErro.Number
    Else
      ' A non-Err argument is converted implicitly to Integer, so a number or numeric string is
      ' expected here.
      xnrErro = parErro
    End If

    Select Case xnrErro
      ' For example, error 3260 appends the retry question and marks the error correctable; any
      ' number outside this list keeps 2.
      Case 3158, 3186, 3187, 3188, 3202, 3218, 3260, 3261, 3262
        xdsErro &= vbCr & "Deseja tentar novamente?"
        xisCorrigivel = 1
    End Select

    If xisCorrigivel = 1 Then
      ' No is the default button; answering Yes leaves the function before supRollback runs.
      If supFMsgBox(xdsErro, vbYesNo + vbQuestion, vbNo) = vbYes Then
        supVerificaErro = xisCorrigivel
        Exit Function
      Else
        ' Declining the retry is handled like an uncorrectable error and continues to the
        ' rollback.
        xisCorrigivel = 2
      End If
    Else
      supSMsgBox(xdsErro, 16)
    End If

    ' Errors raised inside supRollback are ignored so the function still returns its code.
    On Error Resume Next
    supRollback()
    supVerificaErro = xisCorrigivel
  End Function

  ''' <summary>
  ''' Verifica se os componentes estão instalados
  ''' </summary>
  Public Function supVerificaInstalacaoComponentes() As Boolean
    Return zzzVerificaMutexInstalador()
  End Function

  ''' <param name="parExibeMensagem">Apresenta, somente quando ocorrer bloqueio de licença de uso, mensagem solicitando para o usuário contatar o fornecedor do sistema</param>
  Public Function supVerificaLicencaUso(Optional parRequerLicencaModulos As Boolean = True,
                                        Optional parExibeMensagem As Boolean = True) As Boolean
    Dim lObjeto As New clsSeguranca

    ' A blocked system fails the check without consulting the public key license.
    If Not zzzVerificaBloqueioSistema() Then
      Return False
    End If

    ' Both flags are passed through unchanged, and the clsSeguranca result is the answer.
    Return lObjeto.VerificaLicencaUsoChavePublica2(parRequerLicencaModulos, parExibeMensagem)
  End Function

  <Obsolete("Usar [supVerificaLicencaUso]")>
  Public Function supVerificaLicencaUso2(Optional parRequerLicencaModulos As Boolean = True,
                                         Optional parExibeMensagem As Boolean = True) As Boolean
    ' Forwards both flags by name, so the result matches supVerificaLicencaUso.
    Return supVerificaLicencaUso(parRequerLicencaModulos:=parRequerLicencaModulos, parExibeMensagem:=parExibeMensagem)
  End Function

  ''' <summary>
  ''' Verifica as teclas especiais para as máscaras tipo 999,99-A, por exemplo, SHIFT+8
  ''' </summary>
  ''' <param name="parCampo">Objeto</param>
  ''' <param name="KeyCode">Código da tecla</param>
  Public Sub supVerificaTeclasEspeciais(parCampo As Object, ByRef KeyCode As Short)
    Dim xdsRetorno As String
    Dim xPosPonto As Short

    ' Holds the text the field would have after a Delete; it stays empty when the caret is at the
    ' end.
    xdsRetorno = ""

    Try
      ' Arguments that are not controls are ignored and KeyCode is left unchanged.
      If Not supTypeOfControl(parCampo) Then Exit Sub

      ' The inner TextBox receives the outer Tag so the mask checks below read the same format,
      ' and parCampo then points to the TextBox for the rest of the method.
      If supTypeOfBravoVex(parCampo) Then
        parCampo.TextBox.Tag = parCampo.Tag
        parCampo = parCampo.TextBox
      End If

      ' Down or Right with the caret at the end of the text is swallowed by setting KeyCode to 0,
      ' whatever the mask.
      If (KeyCode = virVK_DOWN Or KeyCode = virVK_RIGHT) _
       AndAlso parCampo.SelStart = Len6(parCampo.Text) Then
        KeyCode = 0

      ElseIf Mid(parCampo.Tag, 1, 1) = "N" Then

        ' In numeric masks, Down/Right send an asterisk keystroke and Up/Left send a minus sign to
        ' the focused control, while KeyCode itself is kept.
        If KeyCode = virVK_DOWN Or KeyCode = virVK_RIGHT Then
          My.Computer.Keyboard.SendKeys("*")
        ElseIf KeyCode = virVK_UP Or KeyCode = virVK_LEFT Then
          My.Computer.Keyboard.SendKeys("-")
        ElseIf KeyCode = virVK_DELETE Then

          ' Builds the text with the character at the caret removed: "12,50" with SelStart 2 gives
          ' Left "12" plus Right(5-2-1=2) "50" = "1250".
          If parCampo.SelStart < Len6(parCampo.Text) Then
            xdsRetorno = Left(parCampo.Text, parCampo.SelStart) & Right(parCampo.Text, Len6(parCampo.Text) - parCampo.SelStart - 1)
          End If

          ' Reads the digits between the first space and the first comma of the Tag: for "N 3,2",
          ' InStr gives 2 and 4, so this is Mid(Tag, 3, 1) = "3". A Tag without a comma yields a
          ' negative length, and the resulting error reaches the Catch.
          xPosPonto = Mid(parCampo.Tag, InStr(parCampo.Tag, " ") + 1, InStr(parCampo.Tag, ",") - InStr(parCampo.Tag, " ") - 1)
          ' Deleting the decimal comma is refused when the remaining digits exceed that count:
          ' "123,45" with the caret on the comma leaves "12345", and 3 < 5, so KeyCode becomes 0.
          If Mid(parCampo.Text, parCampo.SelStart + 1, 1) = "," AndAlso xPosPonto < Len6(xdsRetorno) Then
            KeyCode = 0
          End If

        ElseIf KeyCode = Keys.Insert Then
          ' Insert is swallowed in numeric fields.
          KeyCode = 0
        End If

      End If
    Catch lException As Exception
      ' In a Catch block VB fills Err with the caught exception; a True result from supTrataErro
      ' stops in the debugger.
      If supTrataErro(Err, "") Then
        Stop
      End If
    End Try
  End Sub

  Public Sub supVoltaCampo(
                           parCampo As Object
                           )
    ' Delegates to the TALMERIA class member of the same name.
    TALMERIA.supVoltaCampo(parCampo)
  End Sub

  ''' <param name="parCampo">Form.Campo</param>
  Public Sub supVoltaCampo(
                           parCampo As PrilaLio.SUGrid,
                           parColumnIndex As Short
                           )
    ' Refocuses the grid first. The column change is posted with BeginInvoke, so it runs from the
    ' message loop after the current handler returns.
    supVoltaCampo(parCampo)

    parCampo.FindForm.BeginInvoke(
    Sub()
      parCampo.ColumnIndex = parColumnIndex
    End Sub)
  End Sub

  <Obsolete("Utilizar o método supVoltaCampo pois o mesmo já possui tratamento para tab.")>
  Public Sub supVoltaCampoComSSTab(
                                   parObjetoTab As Object,
                                   parCampo As Object,
                                   parIndiceTab As Short
                                   )
    ' The target takes the field before the tab object, the reverse of this method's parameter
    ' order.
    TALMERIA.supVoltaCampoTab(parCampo, parObjetoTab, parIndiceTab)
  End Sub

  Private Function xxxAltera_Log_Seguranca(parnrDias As Integer) As Boolean
    Dim xSQL As String

    ' Marks old login, logout and recovery entries by negating cdUsuario. Rows already negated
    ' fail cdUsuario > 0, so rerunning does not flip them back.
    xSQL = "UPDATE Log SET cdUsuario = (cdUsuario * -1)"
    xSQL &= " WHERE cdUsuario > 0"
    ' Counts back from today's date at midnight: with 30, entries dated before today minus 30 days
    ' are changed.
    xSQL &= " AND dtLog < DATEADD(DAY, -" & parnrDias & ", CONVERT(DATE, GETDATE()))"
    xSQL &= " AND (chOpcao = 'ENTRADA NO SISTEMA' OR chOpcao = 'SAIDA DO SISTEMA' OR chOpcao = 'RECUPERACAO DO BD')"

    Return supExecutaSQL(xSQL, 512, Nothing)
  End Function

  Private Function xxxAltera_Parametros_dtAcesso_dsIntegridade(pardtAcesso As String, pardsIntegridade As String) As Boolean
    Dim xSQL As String

    ' Both values are quoted with single quotes doubled; there is no WHERE, so every Parametros
    ' row is updated.
    xSQL = "UPDATE Parametros SET dtAcesso = '" & Replace(pardtAcesso, "'", "''") & "', dsIntegridade = '" & Replace(pardsIntegridade, "'", "''") & "'"

    Return supExecutaSQL(xSQL, 640, Nothing)
  End Function

  Private Function xxxAltera_Parametros_dtUltimaRemocaoLog() As Boolean
    Dim xSQL As String

    xSQL = "UPDATE Parametros SET dtUltimaRemocaoLog = CONVERT(DATE, GETDATE())"

    Return supExecutaSQL(xSQL, 512, Nothing)
  End Function

  Private Function xxxAltera_Parametros_inLicencaModulos(parinLicencaModulos As String, pardsSenhaAtivacaoModulos As String) As Boolean
    Dim xSQL As String

    ' Both arguments are inserted verbatim, so the caller must pass text that is already a valid
    ' SQL literal.
    xSQL = "UPDATE Parametros SET inLicencaModulos = " & parinLicencaModulos
    xSQL &= ", dsSenhaAtivacaoModulos = " & pardsSenhaAtivacaoModulos

    Return supExecutaSQL(xSQL, 512, Nothing)
  End Function

  Private Function xxxAltera_Parametros_nrVersao(parnrVersao As Integer) As Boolean
    Dim xSQL As String

    xSQL = "UPDATE Parametros SET nrVersao = " & parnrVersao

    Return supExecutaSQL(xSQL, 512, Nothing)
  End Function

  Private Function xxxAltera_SU_Parametros(pardsChave As String, pardsValor As String) As Boolean
    Dim xdsValor As String
    Dim xSQL As String

    ' supSQLStringNull produces the finished literal, which is used unquoted in both branches
    ' below.
    xdsValor = supSQLStringNull(pardsValor)

    ' Upsert in one batch: updates the key's row when it exists, otherwise inserts it.
    xSQL = "IF EXISTS (SELECT 1 FROM SU_Parametros WHERE dsChave = '" & Replace(pardsChave, "'", "''") & "')"
    xSQL &= " BEGIN"
    xSQL &= "   UPDATE SU_Parametros SET dsValor = " & xdsValor & " WHERE dsChave = '" & Replace(pardsChave, "'", "''") & "'"
    xSQL &= " END ELSE BEGIN"
    xSQL &= "   INSERT INTO SU_Parametros (dsChave, dsValor) VALUES ('" & Replace(pardsChave, "'", "''") & "', " & xdsValor & ")"
    xSQL &= " END"

    Return supExecutaSQL(xSQL, 512, Nothing)
  End Function

  Private Function xxxApaga_Log(parLogPreservado As Boolean,
                                parnrDias As Integer) As Boolean
    Dim xSQL As String

    xSQL = "DELETE FROM Log"
    ' True deletes rows whose cdUsuario was negated by xxxAltera_Log_Seguranca, and False deletes
    ' positive rows; rows with cdUsuario 0 match neither.
    xSQL &= " WHERE cdUsuario " & If(parLogPreservado, "<", ">") & " 0"
    xSQL &= " AND dtLog < DATEADD(DAY, -" & parnrDias & ", CONVERT(DATE, GETDATE()))"

    Return supExecutaSQL(xSQL, 512, Nothing)
  End Function

  Private Function xxxApaga_SU_Arquivo(parcdArquivo As Object) As Boolean
    Dim xSQL As String

    ' parcdArquivo is an Object appended through its string form, so it must render as a number.
    xSQL = "DELETE FROM SU_Arquivo WHERE cdArquivo = " & parcdArquivo

    Return supExecutaSQL(xSQL, 512, Nothing)
  End Function

  Private Function xxxConsulta_Parametros_Integridade(parRetorno As clsContainer) As Boolean
    Dim xSQL As String

    ' Returns the server clock with the stored access date so callers can compare against the
    ' server's time. NOLOCK reads without waiting on locks and may see uncommitted values.
    xSQL = "SELECT GETDATE() AS dtServidor, dtAcesso, dsIntegridade"
    xSQL &= " FROM Parametros WITH (NOLOCK)"

    Return parRetorno.LoadFromSQL(xSQL, Nothing, 512, False)
  End Function

  Private Function xxxConsulta_Parametros_Log(parRetorno As clsContainer) As Boolean
    Dim xSQL As String

    xSQL = "SELECT inUtilizacaoLog, inLimpezaAutomatica, nrDias,"
    ' Counts the day boundaries crossed since the last cleanup; it is NULL when dtUltimaRemocaoLog
    ' is NULL.
    xSQL &= " DATEDIFF(DAY, dtUltimaRemocaoLog, GETDATE()) AS nrDiasUltimaRemocao"
    xSQL &= " FROM Parametros"

    Return parRetorno.LoadFromSQL(xSQL, Nothing, 512, False)
  End Function

  Private Function xxxConsulta_Parametros_Modulo(parRetorno As clsContainer) As Boolean
    Dim xSQL As String

    xSQL = "SELECT nrSerie, inLicencaModulos, dsSenhaAtivacaoModulos"
    xSQL &= " FROM Parametros"

    Return parRetorno.LoadFromSQL(xSQL, Nothing, 512, False)
  End Function

  Private Function xxxConsulta_PermissaoGravacaoExclusao(parcdUsuario As Integer,
                                                         parchOpcao As String,
                                                         ByRef parRetorno As DAORecordset) As Boolean
    Dim xSQL As String

    xSQL = "SELECT inGravacaoNegada, inExclusaoNegada"
    xSQL &= " FROM PermissaoGravacaoExclusao"
    ' Only tpPermissao 1 rows are read, and the recordset comes back through the ByRef parameter.
    xSQL &= " WHERE tpPermissao = 1"
    xSQL &= " AND cdUsuario = " & parcdUsuario
    xSQL &= " AND chOpcao = '" & Replace(parchOpcao, "'", "''") & "'"

    Return supConsultaSQL(xSQL, 512, Nothing, parRetorno)
  End Function

  Private Function xxxConsulta_PermissaoGravacaoExclusao_Extra(parcdUsuario As Integer,
                                                               parchOpcao As String,
                                                               parCampoTipo As String,
                                                               parCampoCodigo As String,
                                                               parCampoIndica As String,
                                                               parDuplaCustodiaAcao As Boolean,
                                                               parRetorno As clsContainer) As Boolean
    Dim xSQL As String

    ' Column names are spliced in as given, and parCampoIndica names a flag column that is
    ' compared with -1.
    xSQL = "SELECT " & parCampoTipo & ", " & parCampoCodigo
    xSQL &= " FROM PermissaoGravacaoExclusao"
    xSQL &= " WHERE cdUsuario = " & parcdUsuario
    xSQL &= " AND chOpcao = '" & Replace(parchOpcao, "'", "''") & "'"
    xSQL &= " AND " & parCampoIndica & " = -1"

    ' With parDuplaCustodiaAcao True, rows of every tpPermissao are returned.
    If Not parDuplaCustodiaAcao Then
      xSQL &= " AND tpPermissao = 1"
    End If

    Return parRetorno.LoadFromSQL(xSQL, Nothing, 512, False)
  End Function

  Private Function xxxConsulta_PermissaoNegada(parcdUsuario As Integer,
                                               parRetorno As clsContainer) As Boolean
    Dim xSQL As String

    xSQL = "SELECT chOpcao FROM PermissaoNegada"
    xSQL &= " WHERE tpPermissao = 1"
    ' Rows with an empty chOpcao are skipped.
    xSQL &= " AND chOpcao <> ''"
    xSQL &= " AND cdUsuario = " & parcdUsuario

    Return parRetorno.LoadFromSQL(xSQL, Nothing, 512, False)
  End Function

  Private Function xxxConsulta_SU_Arquivo(parcdArquivo As Integer,
                                          ByRef parRetorno As DAORecordset) As Boolean
    Dim xSQL As String

    xSQL = "SELECT nmArquivo, sbArquivo FROM SU_Arquivo WHERE cdArquivo = " & parcdArquivo

    Return supConsultaSQL(xSQL, 512, Nothing, parRetorno)
  End Function

  Private Function xxxConsulta_SU_Arquivo_Dynamic(parcdArquivo As Integer,
                                                  ByRef parRetorno As DAORecordset) As Boolean
    Dim xSQL As String

    xSQL = "SELECT cdArquivo, nmArquivo, dsArquivo, dtArquivo, tmArquivo, sbArquivo"
    xSQL &= " FROM SU_Arquivo"
    xSQL &= " WHERE cdArquivo = " & parcdArquivo

    ' supCreateRecordset reports success as -1, which becomes True here; a dynamic recordset is
    ' requested.
    Return supCreateRecordset(xSQL, 512, Nothing, Nothing, TipoRecordset.RECORDSET_DYNAMIC, 0, parRetorno) = -1
  End Function

  ''' <summary>
  ''' Public but hidden from the editor's member lists.
  ''' </summary>
  <EditorBrowsable(EditorBrowsableState.Never)>
  Public Function xxxConsulta_Usuario(parcdUsuario As Integer,
                                      parRetorno As clsContainer) As Boolean
    Dim xSQL As String

    xSQL = "SELECT cdUsuario, nmUsuario, nmCompletoUsuario, nrMatricula, nrCPFCGC, dsSenha"
    xSQL &= " FROM Usuario WHERE cdUsuario = " & parcdUsuario

    Return parRetorno.LoadFromSQL(xSQL, Nothing, 512, False)
  End Function

  Private Function xxxConsulta_Usuario_Por_Nome_Senha(parnmUsuario As String, pardsSenha As String, parRetorno As clsContainer) As Boolean
    Dim xSQL As String

    xSQL = "SELECT TOP 1 cdUsuario, nmUsuario, nmCompletoUsuario"
    xSQL &= " FROM Usuario"
    ' supSQLString supplies the quoting for both user name and password.
    xSQL &= " WHERE nmUsuario = " & supSQLString(parnmUsuario)
    xSQL &= " AND dsSenha = " & supSQLString(pardsSenha)

    Return parRetorno.LoadFromSQL(xSQL, Nothing, 512, False)
  End Function

  Private Function xxxConta_Conexoes_Banco() As Integer
    Dim xSQL As String

    ' Lists distinct client hostnames on the same database as the current session, found through
    ' @@spid, and excludes blank hostnames; supContaSQL's count is the number of hosts.
    xSQL = "SELECT DISTINCT(hostname) FROM master.dbo.sysprocesses"
    xSQL &= " WHERE hostname <> ''"
    xSQL &= " AND dbid = ("
    xSQL &= "   SELECT dbid"
    xSQL &= "   FROM master.dbo.sysprocesses "
    xSQL &= "   WHERE spid = @@spid"
    xSQL &= " )"

    Return supContaSQL(xSQL, 512, Nothing)
  End Function

  Private Function xxxConta_Conexoes_Banco_program_name(parprogram_name As String) As Integer
    Dim xSQL As String

    xSQL = "SELECT distinct(hostname) FROM master.dbo.sysprocesses"
    xSQL &= " WHERE hostname <> ''"
    ' Like xxxConta_Conexoes_Banco, but restricted to sessions reporting this program_name.
    xSQL &= " AND program_name = '" & Replace(parprogram_name, "'", "''") & "'"
    xSQL &= " AND dbid = ("
    xSQL &= "   SELECT dbid"
    xSQL &= "   FROM master.dbo.sysprocesses "
    xSQL &= "   WHERE spid = @@spid"
    xSQL &= " )"

    Return supContaSQL(xSQL, 640, Nothing)
  End Function

  Private Function xxxExecuta_ALTER_DATABASE_SET_X_USER(parNome As String, parExclusivo As Boolean) As Boolean
    Dim xSQL As String

    ' Switches to master to alter the database, then back. SINGLE_USER WITH ROLLBACK IMMEDIATE
    ' rolls back and disconnects other sessions, and MULTI_USER reopens it. parNome is inserted
    ' unquoted.
    xSQL = "USE MASTER; ALTER DATABASE " & parNome
    xSQL &= " SET " & If(parExclusivo, "SINGLE", "MULTI") & "_USER WITH ROLLBACK IMMEDIATE;"
    xSQL &= " USE " & parNome

    Return supExecutaSQL(xSQL, 640, Nothing)
  End Function

  Private Function xxxExiste_AutorizacaoTemporaria_Menu(parcdUsuario As Integer, parchOpcao As String) As Boolean
    Dim xSQL As String

    xSQL = "SELECT tpAutorizacao FROM AutorizacaoTemporaria_Menu"
    xSQL &= " WHERE cdUsuario = " & parcdUsuario
    xSQL &= " AND chOpcao = '" & Replace(parchOpcao, "'", "''") & "'"

    ' Only the existence of a row matters, not tpAutorizacao's value.
    Return supExisteSQL(xSQL, 512, Nothing)
  End Function

  Private Function xxxExiste_GrupoUsuarios_Usuario_inAdministrador(parcdUsuario As Integer) As Boolean
    Dim xSQL As String

    xSQL = "SELECT cdUsuario FROM GrupoUsuarios_Usuario"
    xSQL &= " INNER JOIN GrupoUsuarios"
    xSQL &= " ON GrupoUsuarios.cdGrupoUsuarios = GrupoUsuarios_Usuario.cdGrupoUsuarios"
    ' -1 is the true value of the inAdministrador flag.
    xSQL &= " WHERE inAdministrador = -1"
    xSQL &= " AND cdUsuario = " & parcdUsuario

    Return supExisteSQL(xSQL, 512, Nothing)
  End Function

  Private Function xxxInsere_Log(parDados As clsContainer) As Boolean
    Dim xSQL As String

    xSQL = "INSERT INTO Log (cdUsuario, nmCompletoUsuario, nrMatricula"
    xSQL &= ", nrCPFCGC, nmUsuarioAutorizador, chOpcao, dsOpcao"
    xSQL &= ", tpEvento, nmComputador, dsEnderecoIP, dsAtualizacao"

    xSQL &= ", dtLog, hrLog"

    xSQL &= ") VALUES ("

    ' The integer fields are appended unquoted, and the others use each field's own literal
    ' formatter.
    xSQL &= parDados.FieldByName("cdUsuario").AsInteger

    xSQL &= ", " & parDados.FieldByName("nmCompletoUsuario").SQLString2
    xSQL &= ", " & parDados.FieldByName("nrMatricula").SQLStringNull
    xSQL &= ", " & parDados.FieldByName("nrCPFCGC").SQLCurrency
    xSQL &= ", " & parDados.FieldByName("nmUsuarioAutorizador").SQLString2
    xSQL &= ", " & parDados.FieldByName("chOpcao").SQLString2
    xSQL &= ", " & parDados.FieldByName("dsOpcao").SQLString2

    xSQL &= ", " & parDados.FieldByName("tpEvento").AsInteger
    xSQL &= ", " & parDados.FieldByName("nmComputador").SQLString2
    xSQL &= ", " & parDados.FieldByName("dsEnderecoIP").SQLString2
    xSQL &= ", " & parDados.FieldByName("dsAtualizacao").SQLStringNull

    ' dtLog and hrLog come from the server clock. hrLog keeps HH:MM without the colon, so 14:07:33
    ' becomes 1407.
    xSQL &= ", GETDATE()"

    xSQL &= ", REPLACE(CONVERT(VARCHAR(5), GETDATE(), 108), ':', '')"

    xSQL &= ")"

    Return supExecutaSQL(xSQL, 512, Nothing)
  End Function

  Private Function xxxInsere_VersoesSistema(parnrVersao As Integer, pardtVersao As Date) As Boolean
    Dim xSQL As String

    ' The date is sent as MM/DD/YYYY text, which the server parses according to its own date
    ' settings.
    xSQL = "INSERT INTO VersoesSistema (nrVersao, dtVersao) VALUES (" & parnrVersao & ", '" & Format6(pardtVersao, "MM/DD/YYYY", 0, 0) & "')"

    Return supExecutaSQL(xSQL, 512, Nothing)
  End Function

  Private Function xxxRetorna_Parametros_dtExpiracao() As String
    ' "01/01/1900" is passed as the fallback value.
    Return supValorSQL("SELECT dtExpiracao FROM Parametros", 640, Nothing, "dtExpiracao", "01/01/1900")
  End Function

  Private Function xxxRetorna_Parametros_inUtilizacaoLog(parValorPadrao As Boolean) As Boolean
    Return supValorSQL("SELECT inUtilizacaoLog FROM Parametros", 512, Nothing, "inUtilizacaoLog", parValorPadrao)
  End Function

  Private Function xxxRetorna_Parametros_nrSerie() As String
    Return supValorSQL("SELECT nrSerie FROM Parametros", 512, Nothing, "nrSerie", "")
  End Function

  Private Function xxxRetorna_Parametros_nrUsuarios() As Integer
    Return supValorSQL("SELECT nrUsuarios FROM Parametros", 512, Nothing, "nrUsuarios", 0)
  End Function

  Private Function xxxRetorna_Parametros_nrVersao() As Integer
    Const _PADRAO As Integer = -1

    ' -1 is passed as the fallback, so it is not mistaken for a real version number.
    Return supValorSQL("SELECT nrVersao FROM Parametros", 512, Nothing, "nrVersao", _PADRAO)
  End Function

  Private Function xxxRetorna_SU_Arquivo_MAX_cdArquivo() As Integer
    ' 0 is passed as the fallback, for example for an empty table where MAX gives NULL.
    Return supValorSQL("SELECT MAX(cdArquivo) AS Maior FROM SU_Arquivo", 512, Nothing, "Maior", 0)
  End Function

  Private Function xxxRetorna_Usuario_dsDadosAcesso(parcdUsuario As Integer) As String
    Return supValorSQL("SELECT dsDadosAcesso FROM Usuario WHERE cdUsuario = " & parcdUsuario, 512, Nothing, "dsDadosAcesso", "")
  End Function

  Private Function xxxRetorna_Usuario_nmCompletoUsuario(parcdUsuario As Integer) As String
    Return supValorSQL("SELECT nmCompletoUsuario FROM Usuario WHERE cdUsuario = " & parcdUsuario, 512, Nothing, "nmCompletoUsuario", "")
  End Function

  Friend Function xxxRetorna_Usuario_nmUsuario(parcdUsuario As Integer) As String
    Return supValorSQL("SELECT nmUsuario FROM Usuario WHERE cdUsuario = " & parcdUsuario, 512, Nothing, "nmUsuario", "")
  End Function

  ''' <summary>
  ''' Writes to the control's Text when parObjeto is a Control or ISUControl; otherwise it replaces
  ''' the caller's variable through ByRef.
  ''' </summary>
  Private Sub zzzAtribuiByRef(ByRef parObjeto As Object, parValor As Object)

    If TypeOf parObjeto Is Control OrElse
     TypeOf parObjeto Is ISUControl Then

      parObjeto.Text = parValor
    Else
      parObjeto = parValor
    End If
  End Sub

End Module
