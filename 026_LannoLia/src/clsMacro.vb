' Stores, edits, saves and replays recorded macros: ordered lists of UI actions that drive the
' application's own forms through keystrokes, combo selection, mouse clicks and logging. Macros
' and their actions load from SU_Macro/SU_MacroAcao into nested clsContainer rows, and Grava
' writes them back in one transaction. Executa starts playback. Each tick of a shared VB6Timer
' then runs one action at glfMacro, and every branch that wants to continue must re-enable the
' timer. Sequence actions loop the actions between them over rows of a recordset keyed by
' data-source name. FMsgBox lets expected message boxes be answered from Mensagem actions.
' glbMacroExecucao holds the running instance, and clearing it stops playback.
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6FileMethods

Friend Class clsMacro

    Private Declare Sub keybd_event Lib "user32" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)
    Private Declare Function GetKeyboardState Lib "user32" (ByRef pbKeyState As Byte) As Integer

    ''' <summary>
    ''' Set by CapturaMouse and cleared by KeyboardProc when F12 is pressed; while True, F12 records
    ''' the cursor position.
    ''' </summary>
    Private glfCapturandoMouse As Boolean
    ''' <summary>
    ''' The next three fields hold the control that had focus when an action targeted a different
    ''' field. Their LostFocus events run the pending action once focus has left that control.
    ''' </summary>
    Private WithEvents glfFieldComboBox As VB6ComboBox
    Private WithEvents glfFieldTextBox As VB6TextBox
    Private WithEvents glfFieldUserControl As VB6VBControlExtender
    Private glfDatabase As DAODatabase
    ''' <summary>
    ''' True while zzzExecutaAcao runs an action, False at the start of each tick; tells FMsgBox
    ''' whether to look forward or backward for Mensagem actions.
    ''' </summary>
    Private glfDepoisLostFocus As Boolean
    ''' <summary>
    ''' Pending playback error text; non-empty means the next tick jumps via zzzLevantaExcecao, and
    ''' zzzFinalizaSequencia writes it into the current row.
    ''' </summary>
    Private glfErro As String = ""
    Private glfInicio As String = ""
    Private glfLogFile As Integer
    Private glfLogFilename As String = ""
    ''' <summary>
    ''' 1-based index of the next action to run in the current macro's Acoes; past Count means
    ''' playback is finished.
    ''' </summary>
    Private glfMacro As Short
    Private glfMacros As clsContainer
    Private glfMinTime As Integer
    Private glfPausado As Boolean
    Private WithEvents glfTimer As VB6Timer
    Private glfScript As VB6ScriptControl
    ''' <summary>
    ''' Per data source, the 1-based number of the row being processed, used only in log lines.
    ''' </summary>
    Private glfSequenciasCount As clsContainer = New clsContainer
    ''' <summary>
    ''' glfSequenciasInicio/glfSequenciasFinal map a data-source name to the action index of its
    ''' Sequencia and matching FimSequencia; glfSequenciasRec maps it to its open recordset.
    ''' </summary>
    Private glfSequenciasFinal As clsContainer
    Private glfSequenciasInicio As clsContainer
    Private glfSequenciasRec As clsContainer

    Public Sub New()
        Class_Initialize_VB6()
    End Sub

    Private Sub Class_Initialize_VB6()
        ' Loading happens in the constructor, so a new instance already holds every macro stored
        ' in the database, or none if the connection fails.
        Call zzzCarrega()
    End Sub

    Friend ReadOnly Property Database As DAODatabase
        Get
            Database = glfDatabase
        End Get
    End Property

    Friend ReadOnly Property EnuCountMacroAcaoTipo As Short
        Get
            ' Returns the enum member MacroAcaoMouse itself as the count of action types, so it
            ' only covers every type while Mouse is the highest one.
            EnuCountMacroAcaoTipo = enuMacroAcao.MacroAcaoMouse
        End Get
    End Property

    Friend ReadOnly Property EnuCountMacroAcaoTipoValor As Short
        Get
            ' Same pattern as above for value types, with MacroTipoValorExpressao used as the
            ' count.
            EnuCountMacroAcaoTipoValor = enuMacroTipoValor.MacroTipoValorExpressao
        End Get
    End Property

    Friend ReadOnly Property Macros As clsContainer
        Get
            Macros = glfMacros
        End Get
    End Property

    Friend Property Pausado As Boolean
        Get
            Pausado = glfPausado
        End Get
        Set(ByVal Value As Boolean)
            glfPausado = Value
        End Set
    End Property

    ''' <summary>
    ''' Minimum timer interval in milliseconds between actions; zzzCarrega sets it to 10, and each
    ''' tick resets the interval to it before an action's Espera can raise it.
    ''' </summary>
    Friend Property TempoMinimo As Integer
        Get
            TempoMinimo = glfMinTime
        End Get
        Set(ByVal Value As Integer)
            glfMinTime = Value
        End Set
    End Property

    Friend Function AcaoDescricao(ByVal parAcao As clsContainer) As String
        ' An unknown type matches no Case and the function returns Nothing; Sequencia shows the
        ' data-source name and FimSequencia a fixed text instead of Valor.
        Select Case parAcao.Fields("Tipo").AsInteger

            Case enuMacroAcao.MacroAcaoNenhum : AcaoDescricao = "..." & parAcao.Fields("Valor").AsString
            Case enuMacroAcao.MacroAcaoDigitacao : AcaoDescricao = parAcao.Fields("Valor").AsString
            Case enuMacroAcao.MacroAcaoCaixaCombo : AcaoDescricao = parAcao.Fields("Valor").AsString
            Case enuMacroAcao.MacroAcaoAtalho : AcaoDescricao = parAcao.Fields("Valor").AsString
            Case enuMacroAcao.MacroAcaoSequencia : AcaoDescricao = parAcao.Fields("FonteDados").AsString
            Case enuMacroAcao.MacroAcaoFimSequencia : AcaoDescricao = "Fim Sequência"
            Case enuMacroAcao.MacroAcaoMensagem : AcaoDescricao = parAcao.Fields("Valor").AsString
            Case enuMacroAcao.MacroAcaoLog : AcaoDescricao = parAcao.Fields("Valor").AsString
            Case enuMacroAcao.MacroAcaoGrid : AcaoDescricao = parAcao.Fields("Valor").AsString
            Case enuMacroAcao.MacroAcaoMouse : AcaoDescricao = parAcao.Fields("Valor").AsString
        End Select
    End Function

    Friend Sub CapturaMouse()
        ' Arms coordinate capture and publishes this instance in glbMacroExecucao, so KeyboardProc
        ' can react to the next F12 press.
        glfCapturandoMouse = True
        glbMacroExecucao = Me
    End Sub

    Friend Function EnuTextMacroAcaoTipo(ByVal Value As enuMacroAcao) As String
        Select Case Value
            Case enuMacroAcao.MacroAcaoNenhum : EnuTextMacroAcaoTipo = "Nenhum"
            Case enuMacroAcao.MacroAcaoAtalho : EnuTextMacroAcaoTipo = "Atalho"
            Case enuMacroAcao.MacroAcaoDigitacao : EnuTextMacroAcaoTipo = "Digitação"
            Case enuMacroAcao.MacroAcaoCaixaCombo : EnuTextMacroAcaoTipo = "Caixa Combo"
            Case enuMacroAcao.MacroAcaoSequencia : EnuTextMacroAcaoTipo = "Sequência"
            Case enuMacroAcao.MacroAcaoFimSequencia : EnuTextMacroAcaoTipo = "Fim Sequência"
            Case enuMacroAcao.MacroAcaoMensagem : EnuTextMacroAcaoTipo = "Mensagem"
            Case enuMacroAcao.MacroAcaoLog : EnuTextMacroAcaoTipo = "Log"
            Case enuMacroAcao.MacroAcaoGrid : EnuTextMacroAcaoTipo = "Grid"
            Case enuMacroAcao.MacroAcaoMouse : EnuTextMacroAcaoTipo = "Mouse"
        End Select
    End Function

    Friend Function EnuTextMacroAcaoTipoValor(ByVal Value As enuMacroTipoValor) As String
        Select Case Value
            Case enuMacroTipoValor.MacroTipoValorFixo : EnuTextMacroAcaoTipoValor = "Valor Fixo"
            Case enuMacroTipoValor.MacroTipoValorCampo : EnuTextMacroAcaoTipoValor = "Campo"
            Case enuMacroTipoValor.MacroTipoValorExpressao : EnuTextMacroAcaoTipoValor = "Expressão"
        End Select
    End Function

    ''' <summary>
    ''' parIndice is the 1-based row of the macro to play. On Error Resume Next stays active for the
    ''' rest of this method once the timer block is entered.
    ''' </summary>
    Friend Sub Executa(ByVal parIndice As Short)
        ' Caps Lock is forced off before any keys are sent.
        Call zzzDesligaCapsLock()

        glfMacros.Index = parIndice
        glfMacros.Fields("Acoes").AsContainer.Index = 1
        glfInicio = Now
        If glfTimer Is Nothing Then
            On Error Resume Next
            ' Reuses the MDI form's timer control by name and adds it only when the lookup leaves
            ' the field Nothing, so every clsMacro shares one timer.
            glfTimer = glbMDI.Controls6("timMacroControle")
            If glfTimer Is Nothing Then
                glfTimer = glbMDI.Controls6.Add("VB.Timer", "timMacroControle", Nothing)
            End If
            glfTimer.Interval = glfMinTime
            glfTimer.Enabled = False
        End If
        ' Sequence start/end positions must be computed before the first tick, because sequence
        ' actions and zzzLevantaExcecao look them up.
        Call zzzCarregaPosicoesSequencias()
        glfLogFilename = ""
        If glfMacros.Fields("Log").AsString <> "" Then
            ' Log path is Log folder + cleaned name [+ "-" + Slice] + ".log.txt"; for example Nome
            ' "Cad/Cli" and Slice "2" give the file name "CadCli-2.log.txt". Any existing file is
            ' deleted, so each run starts a fresh log.
            glfLogFilename = supPathCombine(glfMacros.Fields("Log").AsString, zzzRemoveCaracteresNomeArquivo(glfMacros.Fields("Nome").AsString))
            If glfMacros.Fields("Slice").AsString <> "" Then glfLogFilename = glfLogFilename & "-" & glfMacros.Fields("Slice").AsString
            glfLogFilename = glfLogFilename & ".log.txt"
            glfLogFile = FreeFile6(0)
            If supArquivoExiste(glfLogFilename) Then supExcluiArquivo(glfLogFilename)
        End If
        ' Playback starts with action 1. Enabling the timer is the last step, so the first tick
        ' sees all state already reset.
        glfMacro = 1
        glfErro = ""
        glbMacroExecucao = Me
        glfTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Answers a message box the application would show. It scans Mensagem actions next to the
    ''' current one and returns the answer of the first whose pattern matches parMsg. Without a
    ''' match it returns the default result, or raises error 999 when the current action has Excecao
    ''' set. The Acoes index is restored before returning.
    ''' </summary>
    Public Function FMsgBox(ByVal parMsg As String, ByVal parOpcoes As Integer) As MsgBoxResult
        Dim xAcoes As clsContainer
        Dim xi As Short
        Dim xMatch() As String

        xAcoes = glfMacros.Fields("Acoes").AsContainer
        ' Only scans when the current action is not the last one; xi keeps the position so the
        ' caller's index is unchanged afterwards.
        If xAcoes.Count > xAcoes.Index Then
            xi = xAcoes.Index
            ' After an executed action (glfDepoisLostFocus) the scan starts at the following
            ' action and moves forward; otherwise it starts at the preceding one and moves
            ' backward.
            xAcoes.Index += If(glfDepoisLostFocus, 1, -1)
            ' The scan stops at a Sequencia action or at the first action that is not Mensagem, so
            ' only adjacent Mensagem actions count.
            While xAcoes.Fields("Tipo").AsString <> enuMacroAcao.MacroAcaoSequencia
                If xAcoes.Fields("Tipo").AsInteger <> enuMacroAcao.MacroAcaoMensagem Then Exit While
                If xAcoes.Fields("Valor").AsString <> "" Then
                    ' Valor has the form "pattern;answer". For example "Deseja salvar*;S" matches
                    ' "Deseja salvar o registro?" and returns Yes; without an answer part the
                    ' result is Ok.
                    xMatch = Split6(xAcoes.Fields("Valor").AsString, ";", -1, CompareMethod.Binary)
                    If zzzValidaMensagem(xMatch(0), parMsg) Then
                        FMsgBox = MsgBoxResult.Ok
                        If UBound6(xMatch, 1) >= 1 Then
                            Select Case UCase(xMatch(1))
                                Case "OK", "O" : FMsgBox = MsgBoxResult.Ok
                                Case "NÃO", "NAO", "NO", "N" : FMsgBox = MsgBoxResult.No
                                Case "SIM", "YES", "S" : FMsgBox = MsgBoxResult.Yes
                                Case "CANCELAR", "CANCEL", "C" : FMsgBox = MsgBoxResult.Cancel
                            End Select
                        End If
                        xAcoes.Index = xi
                        Exit Function
                    End If
                End If
                If glfDepoisLostFocus Then
                    If xAcoes.Index >= xAcoes.Count Then
                        Exit While
                    End If
                    xAcoes.Index += 1
                Else
                    If xAcoes.Index <= 1 Then
                        Exit While
                    End If
                    xAcoes.Index -= 1
                End If
            End While
            xAcoes.Index = xi
        End If
        ' Reached only when no pattern matched. The error text also goes to glfErro, so playback
        ' diverts to exception handling on the next tick even if the raise is swallowed.
        If xAcoes.Fields("Excecao").AsInteger <> 0 Then
            glfErro = "Mensagem não esperada: " & parMsg
            Err.Raise(999, , glfErro)
        End If
    End Function

    ''' <summary>
    ''' Writes every macro in one transaction and then reloads everything from the database, so Ids
    ''' and order in memory match the stored rows. Any failed statement rolls back and re-raises the
    ''' current error.
    ''' </summary>
    Friend Sub Grava()
        Dim xAcoes As clsContainer
        Dim xCmd As String = ""
        Dim xi As Short
        Dim xj As Short
        Dim xRec As DAORecordset

        On Error GoTo errError

        Call supBeginTrans()
        For xi = 1 To glfMacros.Count
            glfMacros.Index = xi
            ' Macros flagged Excluida are deleted with their actions only if they were ever stored
            ' (Id > 0); unsaved deleted ones are simply dropped by the reload.
            If glfMacros.Fields("Excluida").AsInteger = 1 Then
                If glfMacros.Fields("Id").AsInteger > 0 Then
                    xCmd = "DELETE FROM SU_Macro WHERE cdMacro = " & glfMacros.Fields("Id").AsInteger
                    If Not supExecutaSQL(xCmd, 512, Nothing) Then GoTo errError

                    xCmd = "DELETE FROM SU_MacroAcao WHERE cdMacro = " & glfMacros.Fields("Id").AsInteger
                    If Not supExecutaSQL(xCmd, 512, Nothing) Then GoTo errError
                End If
            Else
                If glfMacros.Fields("Id").AsInteger = 0 Then
                    xCmd = "INSERT INTO SU_Macro (nmMacro, dsLog) VALUES (" & glfMacros.Fields("Nome").SQLString2
                    xCmd = xCmd & ", " & glfMacros.Fields("Log").SQLString2 & ")"
                Else
                    xCmd = "UPDATE SU_Macro SET nmMacro = " & glfMacros.Fields("Nome").SQLString2
                    xCmd = xCmd & ", dsLog = " & glfMacros.Fields("Log").SQLString2
                    xCmd = xCmd & " WHERE cdMacro = " & glfMacros.Fields("Id").AsInteger
                End If
                If Not supExecutaSQL(xCmd, 512, Nothing) Then GoTo errError
                ' A newly inserted macro gets its Id from MAX(cdMacro) inside the same
                ' transaction, and that Id is then used as the foreign key for its actions.
                If glfMacros.Fields("Id").AsInteger = 0 Then
                    xCmd = "SELECT MAX(cdMacro) AS NovoID FROM SU_Macro"
                    If Not supConsultaSQL(xCmd, 512, Nothing, xRec) Then GoTo errError
                    glfMacros.Fields("Id").AsInteger = xRec("NovoID").Value
                    xRec.Close()
                End If
                ' Detaches all stored actions of this macro by setting cdMacro to 0. Updates below
                ' reattach the ones still in memory, and the final DELETE removes the rest, which
                ' are the actions the user removed.
                xCmd = "UPDATE SU_MacroAcao SET cdMacro = 0 WHERE cdMacro = " & glfMacros.Fields("Id").AsInteger
                If Not supExecutaSQL(xCmd, 512, Nothing) Then GoTo errError

                xAcoes = glfMacros.Fields("Acoes").AsContainer
                For xj = 1 To xAcoes.Count
                    xAcoes.Index = xj
                    If xAcoes.Fields("Id").AsInteger = 0 Then
                        ' Only Nome and Log are stored for a macro; Slice and Excluida exist only
                        ' in memory.
                        xCmd = "INSERT INTO SU_MacroAcao (cdMacro, tpAcao, nmFormulario, nmCampo, nmFonteDados, dsValor, tpValor, nrEspera, nrOrdem, dsCondicoes, flExcessao, tpDado)"
                        xCmd = xCmd & " VALUES (" & glfMacros.Fields("Id").AsInteger
                        xCmd = xCmd & " ," & xAcoes.Fields("Tipo").AsInteger
                        xCmd = xCmd & " ," & xAcoes.Fields("NomeFormulario").SQLString2
                        xCmd = xCmd & " ," & xAcoes.Fields("NomeCampo").SQLString2
                        xCmd = xCmd & " ," & xAcoes.Fields("FonteDados").SQLString2
                        xCmd = xCmd & " ," & xAcoes.Fields("Valor").SQLString2
                        xCmd = xCmd & " ," & xAcoes.Fields("TipoValor").AsInteger
                        xCmd = xCmd & " ," & xAcoes.Fields("Espera").AsInteger
                        xCmd = xCmd & " ," & xAcoes.Fields("Ordem").AsInteger
                        xCmd = xCmd & " ," & xAcoes.Fields("Condicoes").SQLString2
                        xCmd = xCmd & " ," & xAcoes.Fields("Excecao").AsInteger
                        xCmd = xCmd & " ," & xAcoes.Fields("TipoDado").SQLString2
                        xCmd = xCmd & ")"
                    Else
                        xCmd = "UPDATE SU_MacroAcao SET"
                        xCmd = xCmd & "  cdMacro = " & glfMacros.Fields("Id").AsInteger
                        xCmd = xCmd & ", tpAcao = " & xAcoes.Fields("Tipo").AsInteger
                        xCmd = xCmd & ", nmFormulario = " & xAcoes.Fields("NomeFormulario").SQLString2
                        xCmd = xCmd & ", nmCampo = " & xAcoes.Fields("NomeCampo").SQLString2
                        xCmd = xCmd & ", nmFonteDados = " & xAcoes.Fields("FonteDados").SQLString2
                        xCmd = xCmd & ", dsValor = " & xAcoes.Fields("Valor").SQLString2
                        xCmd = xCmd & ", tpValor = " & xAcoes.Fields("TipoValor").AsInteger
                        xCmd = xCmd & ", nrEspera = " & xAcoes.Fields("Espera").AsInteger
                        xCmd = xCmd & ", nrOrdem = " & xAcoes.Fields("Ordem").AsInteger
                        xCmd = xCmd & ", dsCondicoes = " & xAcoes.Fields("Condicoes").SQLString2
                        xCmd = xCmd & ", flExcessao = " & xAcoes.Fields("Excecao").AsInteger
                        xCmd = xCmd & ", tpDado = " & xAcoes.Fields("TipoDado").SQLString2
                        ' Restricting to cdMacro = 0 means an action row is only reattached if it
                        ' was detached just above for this macro.
                        xCmd = xCmd & " WHERE cdMacro = 0"
                        xCmd = xCmd & " AND cdAcao = " & xAcoes.Fields("Id").AsInteger
                    End If
                    If Not supExecutaSQL(xCmd, 512, Nothing) Then GoTo errError
                Next
                xCmd = "DELETE FROM SU_MacroAcao WHERE cdMacro = 0"
                If Not supExecutaSQL(xCmd, 512, Nothing) Then GoTo errError
            End If
        Next

        Call supCommitTrans()

        Call zzzCarrega()

        Exit Sub
errError:
        Call supRollback()
        Err.Raise(Err.Number, Err.Source, Err.Description, Err.HelpFile, Err.HelpContext)
    End Sub

    ''' <summary>
    ''' Appends a row to parAcoes and fills it; the returned container is parAcoes positioned on the
    ''' new row. Ordem comes from zzzProximaOrdem, which counts the actions of glfMacros' current
    ''' row, so parAcoes must be that macro's Acoes. For example, a third action gets Ordem 3.
    ''' </summary>
    Friend Function IncluiAcao(ByVal parAcoes As clsContainer, ByVal Id As Short, ByVal tpAcao As Short, ByVal nmFormulario As String, ByVal nmCampo As String, ByVal nmFonteDados As String, ByVal dsValor As String, ByVal tpValor As Short, ByVal nrEspera As Integer, ByVal dsCondicoes As String, ByVal flExcecao As Boolean, ByVal tpDado As String) As clsContainer
        parAcoes.Insert()
        parAcoes.Fields("Id").AsInteger = Id
        parAcoes.Fields("Ordem").AsInteger = zzzProximaOrdem()
        parAcoes.Fields("Tipo").AsInteger = tpAcao
        parAcoes.Fields("NomeFormulario").AsString = Trim(nmFormulario)
        parAcoes.Fields("NomeCampo").AsString = Trim(nmCampo)
        parAcoes.Fields("FonteDados").AsString = nmFonteDados
        parAcoes.Fields("Valor").AsString = dsValor
        parAcoes.Fields("TipoValor").AsInteger = tpValor
        parAcoes.Fields("Espera").AsInteger = nrEspera
        parAcoes.Fields("Condicoes").AsString = Trim(dsCondicoes)
        ' A Boolean True is stored as -1 in the integer field.
        parAcoes.Fields("Excecao").AsInteger = flExcecao
        parAcoes.Fields("TipoDado").AsString = tpDado
        IncluiAcao = parAcoes
    End Function

    ''' <summary>
    ''' wParam is the virtual key and lParam the hook flags; bit 31 clear means a key-down
    ''' transition, so the capture happens once per F12 press rather than again on release.
    ''' </summary>
    Friend Sub KeyboardProc(ByVal wParam As Integer, ByVal lParam As Integer)
        Dim xPoint As POINTAPI
        Dim xMsg As String
        Dim xForm As VB6Form

        xMsg = ""
        If glfCapturandoMouse And wParam = vbKeyF12 And (lParam And &H80000000) = 0 Then
            glfCapturandoMouse = False
            GetCursorPos(xPoint)
            xForm = zzzFormAtivo()
            ' Converts the cursor position to the active form's client coordinates and copies it
            ' as "x;y", the same format zzzAcaoMouse parses for Mouse actions.
            ScreenToClient(xForm.hWnd, xPoint)
            xMsg = xPoint.x & ";" & xPoint.y
            Clipboard6.Clear()
            Clipboard6.SetText(xMsg, -1)
            ' Clearing glbMacroExecucao ends capture mode and hands the global slot back.
            glbMacroExecucao = Nothing
            Call MsgBox6("A posição " & xMsg & " no formulário " & xForm.Name & " foi copiada para área de transferência.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Mensagem informativa")
        End If
    End Sub

    Friend Function NovaAcao(ByVal parTipo As enuMacroAcao, Optional ByVal parValor As String = "") As clsContainer
        ' Adds the action to the current macro with Id 0, so Grava inserts it. New actions default
        ' to Excecao True and data type VARCHAR(100).
        NovaAcao = IncluiAcao(glfMacros.Fields("Acoes").AsContainer, 0, parTipo, "", "", "", parValor, 0, 0, "", True, "VARCHAR(100)")
    End Function

    Friend Sub NovaMacro(ByVal nmMacro As String, ByVal dsLog As String, Optional ByVal Id As Short = 0)

        ' The inserted macro becomes the current row of glfMacros, which zzzCarrega and NovaAcao
        ' depend on.
        glfMacros.Insert()
        glfMacros.Fields("Id").AsInteger = Id
        glfMacros.Fields("Nome").AsString = nmMacro
        glfMacros.Fields("Log").AsString = dsLog
        glfMacros.Fields("Slice").AsString = ""
        glfMacros.Fields("Excluida").AsInteger = 0
        glfMacros.Fields("Acoes").AsContainer = New clsContainer

    End Sub

    ''' <summary>
    ''' Version of FMsgBox with no result. It is skipped while an error is pending, and On Error
    ''' Resume Next swallows the unexpected-message raise, while glfErro still records it.
    ''' </summary>
    Public Sub SMsgBox(ByVal parMsg As String)

        On Error Resume Next
        If glfErro = "" Then
            Call FMsgBox(parMsg, vbOKOnly)
        End If

    End Sub

    ''' <summary>
    ''' The three LostFocus handlers run the deferred action once focus leaves the control saved by
    ''' zzzExecutaAcaoCampos.
    ''' </summary>
    Private Sub glfFieldComboBox_LostFocus() Handles glfFieldComboBox.LostFocus
        Call zzzExecutaAcao()
    End Sub

    Private Sub glfFieldTextBox_LostFocus() Handles glfFieldTextBox.LostFocus
        Call zzzExecutaAcao()
    End Sub

    Private Sub glfFieldUserControl_LostFocus() Handles glfFieldUserControl.LostFocus
        Call zzzExecutaAcao()
    End Sub

    Private Sub glfTimer_Timer() Handles glfTimer.Timer
        Dim xAcoes As clsContainer

        Try
            ' supMoveMouse is called with +15 and then -15 before every tick's work.
            Call supMoveMouse(15, 0, True)
            Call supMoveMouse(-15, 0, True)

            ' The timer is stopped first, so one action runs at a time. Every path below that
            ' wants playback to continue must set Enabled back to True, or playback stops.
            glfTimer.Enabled = False
            glfTimer.Interval = glfMinTime
            glfDepoisLostFocus = False

            ' A cleared glbMacroExecucao is how other code stops playback; the tick only closes
            ' the sequence recordsets.
            If glbMacroExecucao Is Nothing Then
                Call zzzFechaConexoes()
                Exit Sub
            End If

            ' While paused the tick only re-arms itself at 1 second, without advancing glfMacro.
            If glfPausado Then
                glfTimer.Interval = 1000
                glfTimer.Enabled = True
                Exit Sub
            End If

            ' A pending error moves glfMacro to the end of the innermost enclosing sequence that
            ' handles it, or past the last action.
            If glfErro <> "" Then glfMacro = zzzLevantaExcecao()
            xAcoes = glfMacros.Fields("Acoes").AsContainer
            If glfMacro <= xAcoes.Count Then
                xAcoes.Index = glfMacro
                ' glfMacro advances before the action runs, so an action skipped below (wrong
                ' form, disabled control, false condition) is not retried.
                glfMacro += 1
                If zzzValidaCondicao(xAcoes) Then
                    Call zzzDefineEspera(xAcoes.Fields("Espera").AsInteger)
                    ' On an unexpected form the action is skipped. With Excecao set, glfErro is
                    ' also recorded and handled on the next tick.
                    If Not zzzValidaFormAtivo(xAcoes.Fields("NomeFormulario").AsString, xAcoes.Fields("Excecao").AsInteger <> 0) Then
                        glfTimer.Enabled = True
                        Exit Sub
                    End If
                    Select Case xAcoes.Fields("Tipo").AsInteger
                        Case enuMacroAcao.MacroAcaoSequencia : Call zzzAbreSequencia(xAcoes)
                        Case enuMacroAcao.MacroAcaoFimSequencia : Call zzzFinalizaSequencia(xAcoes)
                        Case enuMacroAcao.MacroAcaoGrid : Call zzzExecutaAcao()
                        ' The remaining types need a target field focused first; Grid runs
                        ' directly on whatever has focus.
                        Case Else : Call zzzExecutaAcaoCampos(xAcoes)
                    End Select
                Else
                    ' A Sequencia whose condition is false skips its whole block. For example,
                    ' with its FimSequencia at action 8, playback resumes at action 9.
                    If xAcoes.Fields("Tipo").AsInteger = enuMacroAcao.MacroAcaoSequencia Then
                        glfMacro = glfSequenciasFinal.Fields(xAcoes.Fields("FonteDados").AsString).AsInteger + 1
                    End If
                    glfTimer.Enabled = True
                End If
            Else
                ' Past the last action, playback ends: the global is cleared, start and end times
                ' are logged and recordsets are closed.
                glbMacroExecucao = Nothing
                Call zzzLog("Inicio: " & glfInicio & ", Fim: " & Now)
                Call zzzFechaConexoes()
            End If
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    Private Sub zzzAcaoMouse(ByVal parAcoes As clsContainer)
        Dim xPoint As POINTAPI
        Dim xMatch() As String

        ' Only a value with exactly two ";" parts is accepted; "120;45" clicks client point
        ' (120,45) of the active form, while "120" or "1;2;3" does nothing.
        xMatch = Split6(zzzRetornaValor(parAcoes), ";", -1, CompareMethod.Binary)
        If UBound6(xMatch, 1) <> 1 Then Exit Sub
        xPoint.x = Val(xMatch(0))
        xPoint.y = Val(xMatch(1))
        ClientToScreen(zzzFormAtivo().hWnd, xPoint)
        SetCursorPos(xPoint.x, xPoint.y)
        ' A left button down followed by up gives a single click at the new cursor position.
        Call mouse_event(MOUSEEVENTF_LEFTDOWN, 0, 0, 0, 0)
        Call mouse_event(MOUSEEVENTF_LEFTUP, 0, 0, 0, 0)
    End Sub

    Private Sub zzzAbreSequencia(ByVal parAcoes As clsContainer)
        Call zzzAlteraSequencia(parAcoes)
        ' A missing recordset (open failed) stops playback without re-enabling the timer.
        If glfSequenciasRec.Fields(parAcoes.Fields("FonteDados").AsString).AsObject Is Nothing Then
            glbMacroExecucao = Nothing
            Exit Sub
        Else
            glfSequenciasCount.Fields(parAcoes.Fields("FonteDados").AsString).AsInteger = 1
            glfErro = ""
            ' An empty recordset jumps straight to the matching FimSequencia, which then sees EOF
            ' and closes it. Without a recorded end (0) playback stops, because the timer is not
            ' re-enabled.
            If glfSequenciasRec.Fields(parAcoes.Fields("FonteDados").AsString).AsObject.EOF Then
                If glfSequenciasFinal.Fields(parAcoes.Fields("FonteDados").AsString).AsInteger = 0 Then Exit Sub
                glfMacro = glfSequenciasFinal.Fields(parAcoes.Fields("FonteDados").AsString).AsInteger
            End If
            glfTimer.Enabled = True
        End If
    End Sub

    Private Sub zzzAlteraSequencia(ByVal parAcoes As clsContainer)
        Dim xRec As DAORecordset
        Dim xSQL As String

        ' Placeholders in the SQL are resolved first, so an inner sequence's query can use the
        ' current row of an outer one.
        xSQL = zzzConverteChaveFonteDados(parAcoes.Fields("Valor").AsString)
        Call zzzLog(parAcoes.Fields("FonteDados").AsString & " - SQL: " & xSQL)
        ' An empty query is replaced by SELECT 1, giving a sequence that runs its block once.
        If xSQL = "" Then xSQL = "SELECT 1"
        If Not supCreateRecordset(xSQL, 0, Nothing, glfDatabase, TipoRecordset.RECORDSET_DYNAMIC, 0, xRec) Then
            glfErro = "Falha ao abrir a conexão com o banco de dados. Fonte de dados: " & parAcoes.Fields("FonteDados").AsString
        Else
            ' Errors are ignored here, because on the first run no recordset is stored yet for
            ' this source.
            On Error Resume Next
            glfSequenciasRec.Fields(parAcoes.Fields("FonteDados").AsString).AsObject.Close()
            glfSequenciasRec.Fields(parAcoes.Fields("FonteDados").AsString).AsObject = xRec
            Call zzzLog(parAcoes.Fields("FonteDados").AsString & " - RecordCount: " & xRec.RecordCount)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds glfMacros from the database and resets the minimum interval to 10 ms. A failed
    ''' connection leaves the list empty, and a failed query leaves the macros read so far.
    ''' </summary>
    Private Sub zzzCarrega()
        Dim xAcoes As clsContainer
        Dim xRecAcao As DAORecordset
        Dim xRecMacro As DAORecordset

        glfMacros = New clsContainer
        glfSequenciasRec = New clsContainer
        glfMinTime = 10
        If supAbreBancoDadosODBC(glbObjetoApp.Path & "\Migracao.ini", "Migracao", glfDatabase) Then
            If Not supConsultaSQL("SELECT cdMacro, nmMacro, dsLog FROM SU_Macro", 512, Nothing, xRecMacro) Then Exit Sub
            Do While Not xRecMacro.EOF
                Call NovaMacro(xRecMacro("nmMacro").Value, xRecMacro("dsLog").Value, xRecMacro("cdMacro").Value)
                ' Actions are read in nrOrdem order, so reloaded actions get Ordem 1..n without
                ' gaps after each save.
                If Not supConsultaSQL("SELECT cdAcao, tpAcao, nmFormulario, nmCampo, nmFonteDados, dsValor, tpValor, nrEspera, dsCondicoes, flExcessao, tpDado" & " FROM SU_MacroAcao WHERE cdMacro = " & xRecMacro("cdMacro").Value & " ORDER BY nrOrdem", 512, Nothing, xRecAcao) Then
                    xRecMacro.Close()
                    Exit Sub
                End If
                xAcoes = glfMacros.Fields("Acoes").AsContainer
                Do While Not xRecAcao.EOF
                    Call IncluiAcao(xAcoes, xRecAcao("cdAcao").Value, xRecAcao("tpAcao").Value, xRecAcao("nmFormulario").Value, xRecAcao("nmCampo").Value, xRecAcao("nmFonteDados").Value, xRecAcao("dsValor").Value, xRecAcao("tpValor").Value, xRecAcao("nrEspera").Value, xRecAcao("dsCondicoes").Value, xRecAcao("flExcessao").Value, xRecAcao("tpDado").Value)
                    xRecAcao.MoveNext()
                Loop
                xRecAcao.Close()
                xRecMacro.MoveNext()
            Loop
            xRecMacro.Close()
        End If
    End Sub

    ''' <summary>
    ''' Pairs each FimSequencia with the most recent unclosed Sequencia using a stack of source
    ''' names; element 0 is a sentinel, so an unmatched FimSequencia is ignored. For example, 1 Seq
    ''' A, 2 Seq B, 3 Fim, 4 Fim gives Inicio A=1, B=2 and Final B=3, A=4.
    ''' </summary>
    Private Sub zzzCarregaPosicoesSequencias()
        Dim xAcoes As clsContainer
        Dim xi As Short
        Dim xNomeAcao() As String
        Dim xtp As Short

        xAcoes = glfMacros.Fields("Acoes").AsContainer
        ReDim xNomeAcao(0)
        glfSequenciasInicio = New clsContainer
        glfSequenciasFinal = New clsContainer
        For xi = 1 To xAcoes.Count
            xAcoes.Index = xi
            xtp = xAcoes.Fields("Tipo").AsInteger
            If xtp = enuMacroAcao.MacroAcaoSequencia Then
                glfSequenciasInicio.Fields(xAcoes.Fields("FonteDados").AsString).AsInteger = xi
                ReDim Preserve xNomeAcao(UBound6(xNomeAcao, 1) + 1)
                xNomeAcao(UBound6(xNomeAcao, 1)) = xAcoes.Fields("FonteDados").AsString
            ElseIf xtp = enuMacroAcao.MacroAcaoFimSequencia Then
                If UBound6(xNomeAcao, 1) > 0 Then
                    glfSequenciasFinal.Fields(xNomeAcao(UBound6(xNomeAcao, 1))).AsInteger = xi
                    ' The end action receives its source name here, which is how
                    ' zzzFinalizaSequencia and the timer find the matching recordset.
                    xAcoes.Fields("FonteDados").AsString = xNomeAcao(UBound6(xNomeAcao, 1))
                    ReDim Preserve xNomeAcao(UBound6(xNomeAcao, 1) - 1)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Replaces "{Fonte:Campo}" with that field of the current row of Fonte's recordset and
    ''' "{Fonte.Count}" with that entry's Count. For example, "WHERE id = {A:cod}" with cod 5 gives
    ''' "WHERE id = 5". Other brace texts are kept as written, and a "{" with no closing "}" is
    ''' dropped, keeping the text after it.
    ''' </summary>
    Private Function zzzConverteChaveFonteDados(ByVal parSQL As String) As String
        Dim xChave() As String
        Dim xi As Short
        Dim xMatch1() As String
        Dim xMatch2() As String
        Dim xRetorno As String

        xRetorno = ""
        xChave = Split6(parSQL, "{", -1, CompareMethod.Binary)
        xRetorno = xChave(0)
        If UBound6(xChave, 1) > 0 Then
            For xi = 1 To UBound6(xChave, 1)
                xMatch1 = Split6(xChave(xi), "}", 2, CompareMethod.Binary)
                If UBound6(xMatch1, 1) > 0 Then
                    xMatch2 = Split6(xMatch1(0), ":", -1, CompareMethod.Binary)
                    If UBound6(xMatch2, 1) > 0 Then
                        xRetorno = xRetorno & glfSequenciasRec.Fields(xMatch2(0)).AsObject(xMatch2(1)) & xMatch1(1)
                    Else
                        xMatch2 = Split6(xMatch1(0), ".", -1, CompareMethod.Binary)
                        If UBound6(xMatch2, 1) > 0 Then
                            Select Case xMatch2(1)
                                Case "Count" : xRetorno = xRetorno & glfSequenciasRec.Fields(xMatch2(0)).Count & xMatch1(1)
                                Case Else : xRetorno = xRetorno & "{" & xChave(xi)
                            End Select
                        Else
                            xRetorno = xRetorno & "{" & xChave(xi)
                        End If
                    End If
                Else
                    xRetorno = xRetorno & xChave(xi)
                End If
            Next
        End If
        zzzConverteChaveFonteDados = xRetorno
    End Function

    Private Sub zzzDefineEspera(ByVal parTempo As Integer)
        ' The interval only grows within a tick: with a minimum of 10, Espera 500 makes it 500,
        ' while Espera 5 leaves 10. The next tick resets it to the minimum.
        If parTempo > glfTimer.Interval Then glfTimer.Interval = parTempo
    End Sub

    Private Sub zzzDesligaCapsLock()
        Dim xKeyState(0 To 255) As Byte
        Call GetKeyboardState(xKeyState(0))
        ' Checks the state byte of virtual key 0x14 (Caps Lock). When it is set, a press and
        ' release are sent to toggle it off.
        If xKeyState(&H14) Then
            Call keybd_event(&H14, &H45, KEYEVENTF_EXTENDEDKEY, &H0)
            Call keybd_event(&H14, &H45, CShort(KEYEVENTF_EXTENDEDKEY Or KEYEVENTF_KEYUP), &H0)
        End If
    End Sub

    Private Sub zzzDigitaValor(ByVal parAcoes As clsContainer)
        Dim xValor As String

        xValor = zzzRetornaValor(parAcoes)
        ' SendKeys treats these characters as commands, so each one is wrapped in braces to be
        ' typed literally; "50%" becomes "50{%}".
        xValor = Regex.Replace(xValor, "[{}~()%^+]", "{$0}")
        ' DEL first, then the value, then TAB to move on, so leaving the field triggers the
        ' application's own validation.
        My.Computer.Keyboard.SendKeys("{DEL}")
        My.Computer.Keyboard.SendKeys(xValor)
        My.Computer.Keyboard.SendKeys("{TAB}")
        Call DoEvents6()
    End Sub

    ''' <summary>
    ''' Evaluates a VBScript expression in a control that is created once and reset on every call.
    ''' On an evaluation error the result stays "".
    ''' </summary>
    Private Function zzzEval(ByVal parExpressao As String) As Object
        If glfScript Is Nothing Then
            glfScript = New VB6ScriptControl()
            glfScript.Language = "VBScript"
        End If
        glfScript.Reset()

        zzzEval = ""
        On Error Resume Next
        zzzEval = glfScript.Eval(parExpressao)
    End Function

    Private Sub zzzExecutaAcao()
        Dim xAcoes As clsContainer

        ' Dropping the saved controls detaches their LostFocus handlers, so the action runs only
        ' once.
        glfFieldUserControl = Nothing
        glfFieldTextBox = Nothing
        glfFieldComboBox = Nothing

        Call DoEvents6()

        ' Actions run on the current Acoes row, the one the timer selected, and any message box
        ' they cause is matched forward from it by FMsgBox.
        glfDepoisLostFocus = True

        xAcoes = glfMacros.Fields("Acoes").AsContainer
        Select Case xAcoes.Fields("Tipo").AsInteger
            Case enuMacroAcao.MacroAcaoCaixaCombo : Call zzzSelecionaCombo(xAcoes)
            Case enuMacroAcao.MacroAcaoDigitacao : Call zzzDigitaValor(xAcoes)
            Case enuMacroAcao.MacroAcaoAtalho : Call zzzPressionaAtalho(xAcoes)
            Case enuMacroAcao.MacroAcaoGrid : Call zzzDigitaValor(xAcoes)
            Case enuMacroAcao.MacroAcaoLog : Call zzzLog(zzzRetornaValor(xAcoes))
            Case enuMacroAcao.MacroAcaoMouse : Call zzzAcaoMouse(xAcoes)
        End Select

        glfTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Moves focus to the target field before running the action. If another text box, combo or
    ''' user control had focus, the action is deferred to that control's LostFocus, so the
    ''' application's leave-field logic runs first.
    ''' </summary>
    Private Sub zzzExecutaAcaoCampos(ByVal parAcoes As clsContainer)
        Dim xFormActive As VB6Form
        Dim xControlAtivo As Object = Nothing
        Dim xControlNome As Object = Nothing
        Dim xCampoAtivo As Boolean

        Try
            glfFieldUserControl = Nothing
            glfFieldTextBox = Nothing
            glfFieldComboBox = Nothing

            If parAcoes.Fields("NomeCampo").AsString <> "" Then
                xFormActive = zzzFormAtivo()
                xControlAtivo = xFormActive.ActiveControl6
                xControlNome = xFormActive.Controls6(parAcoes.Fields("NomeCampo").AsString)
                ' A disabled or hidden target skips the action, and playback continues with the
                ' next one.
                If Not xControlNome.Enabled Or Not xControlNome.Visible Then
                    glfTimer.Enabled = True
                    Exit Sub
                End If
                If Not xControlAtivo Is Nothing Then
                    ' If Windows focus has drifted from the form's active control, focus goes back
                    ' to it first so its LostFocus will fire.
                    If xControlAtivo.hWnd <> GetFocus() Then
                        Call supVoltaCampo(xControlAtivo)
                    End If
                    If xControlAtivo.hWnd <> xControlNome.hWnd Then
                        If supTypeOfComboBox(xControlAtivo) Then
                            glfFieldComboBox = xControlAtivo
                            xCampoAtivo = True
                        ElseIf supTypeOfTextBox(xControlAtivo) Then
                            glfFieldTextBox = xControlAtivo
                            xCampoAtivo = True
                        ElseIf TypeOf xControlAtivo Is VB6VBControlExtender Then
                            glfFieldUserControl = xControlAtivo
                            xCampoAtivo = True
                        End If
                        ' Deferred case: focusing the target raises LostFocus on the saved
                        ' control, which calls zzzExecutaAcao.
                        If xCampoAtivo Then
                            Call supVoltaCampo(xControlNome)
                            Exit Sub
                        End If
                    End If
                End If
                Call supVoltaCampo(xControlNome)
            End If

            Call zzzExecutaAcao()
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Private Sub zzzFechaConexoes()
        Dim xi As Short
        Dim xRec As DAORecordset

        On Error Resume Next
        ' Closes every stored recordset; errors are ignored, for example for one already closed at
        ' the end of its sequence.
        For xi = 1 To glfSequenciasRec.FieldCount
            xRec = glfSequenciasRec(xi).AsObject
            xRec.Close()
        Next
    End Sub

    Private Sub zzzFinalizaSequencia(ByRef parAcoes As clsContainer)
        Dim xRec As DAORecordset
        Dim xi As Short
        Dim xcSeq As String = ""

        ' The parameter is replaced by the current macro's Acoes, the same container the timer
        ' passes.
        parAcoes = glfMacros.Fields("Acoes").AsContainer

        xRec = glfSequenciasRec.Fields(parAcoes.Fields("FonteDados").AsString).AsObject
        If Not xRec.EOF Then
            xi = parAcoes.Index
            parAcoes.Index = glfSequenciasInicio.Fields(parAcoes.Fields("FonteDados").AsString).AsInteger
            xcSeq = parAcoes.Fields("NomeCampo").AsString
            parAcoes.Index = xi
            ' The start action's NomeCampo names a column of the source row that receives the
            ' pending error text, or "X" when the pass had no error.
            If xcSeq <> "" Then
                Call xRec.Edit()
                xRec(xcSeq).Value = If(glfErro <> "", glfErro, "X")
                Call xRec.Update(1, False)
            End If
            Call xRec.MoveNext()
        End If

        glfErro = ""

        ' At EOF the recordset is closed and playback continues after the FimSequencia, since
        ' glfMacro already points there. Otherwise it loops back to the first action after the
        ' Sequencia.
        If xRec.EOF Then
            Call xRec.Close()
        Else
            glfMacro = glfSequenciasInicio.Fields(parAcoes.Fields("FonteDados").AsString).AsInteger + 1
            glfSequenciasCount.Fields(parAcoes.Fields("FonteDados").AsString).AsInteger += 1

            Call zzzLog(parAcoes.Fields("FonteDados").AsString & " - Item " & glfSequenciasCount.Fields(parAcoes.Fields("FonteDados").AsString).AsInteger)
        End If

        Call zzzLog("--------------------------- Fim de Sequencia ---------------------------")

        glfTimer.Enabled = True
    End Sub

    Private Function zzzFormAtivo() As VB6Form
        zzzFormAtivo = supActiveForm()
    End Function

    ''' <summary>
    ''' Finds the innermost sequence containing the failed action (start &lt; glfMacro &lt;= end)
    ''' and returns its end index, so FimSequencia records the error and moves to the next row.
    ''' Without such a sequence it returns Count+1, which ends playback.
    ''' </summary>
    Private Function zzzLevantaExcecao() As Short
        Dim xiAux As Short
        Dim xAcoes As clsContainer
        Dim xFonteDados As String = ""
        Dim xi As Short
        Dim xii As Short
        Dim xiiAux As Short
        Dim xfAux As Short
        Dim xfinal As Short

        xAcoes = glfMacros.Fields("Acoes").AsContainer

        xiAux = xAcoes.Index

        xfinal = xAcoes.Count
        zzzLevantaExcecao = xfinal + 1

        For xi = 1 To glfSequenciasInicio.FieldCount
            xFonteDados = glfSequenciasInicio(xi).Name
            xiiAux = glfSequenciasInicio.Fields(xFonteDados).AsInteger
            xfAux = glfSequenciasFinal.Fields(xFonteDados).AsInteger

            ' A larger start and an end no later than the best one so far select the innermost
            ' pair. For example, with A at 1..10 and B at 3..6, an error at 5 picks B (6),
            ' whatever order the sources are listed in.
            If xiiAux < glfMacro And xfAux >= glfMacro And xiiAux > xii And xfAux <= xfinal Then
                xAcoes.Index = xiiAux
                ' Not is bitwise on the integer, so only a start action whose Excecao is exactly
                ' -1 (True) is passed over to an outer sequence.
                If Not xAcoes.Fields("Excecao").AsInteger Then
                    xii = xiiAux
                    xfinal = xfAux
                    zzzLevantaExcecao = xfAux
                End If
            End If
        Next

        xAcoes.Index = xiAux
    End Function

    Private Sub zzzLog(ByVal parTexto As String)
        ' The file is opened in append mode and closed for each line, so the log stays complete
        ' even if playback stops midway; with no log configured, nothing is written.
        If glfLogFilename <> "" Then
            Call FileOpen6(glfLogFile, glfLogFilename, OpenMode.Append, OpenAccess.Default, OpenShare.Default, -1)
            Call FilePrintLine6(glfLogFile, parTexto)
            Call FileClose6(glfLogFile)
        End If
    End Sub

    Private Sub zzzPressionaAtalho(ByVal parAcao As clsContainer)
        Dim xAtalho As String

        xAtalho = zzzRetornaValor(parAcao)
        My.Computer.Keyboard.SendKeys(xAtalho)
    End Sub

    Private Function zzzProximaOrdem() As Short
        ' Numbers from the action count of glfMacros' current row, not from any container passed
        ' to IncluiAcao.
        zzzProximaOrdem = glfMacros.Fields("Acoes").AsContainer.Count + 1
    End Function

    Private Function zzzRemoveCaracteresNomeArquivo(ByVal parNome As String) As String
        Const xCaracIn As String = "\/:*?""<>|"
        Dim xi As Short

        ' Removes each character not allowed in Windows file names; "Cad/Cliente" becomes
        ' "CadCliente".
        For xi = 1 To Len6(xCaracIn)
            parNome = Replace(parNome, Mid(xCaracIn, xi, 1), "")
        Next
        zzzRemoveCaracteresNomeArquivo = parNome
    End Function

    Private Function zzzRetornaValor(ByVal parAcoes As clsContainer) As String
        zzzRetornaValor = ""
        Select Case parAcoes.Fields("TipoValor").AsInteger
            Case enuMacroTipoValor.MacroTipoValorFixo : zzzRetornaValor = parAcoes.Fields("Valor").AsString
            ' Reads column Valor from the current row of the FonteDados recordset; appending ""
            ' turns a Null into an empty string.
            Case enuMacroTipoValor.MacroTipoValorCampo : zzzRetornaValor = glfSequenciasRec.Fields(parAcoes.Fields("FonteDados").AsString).AsObject(parAcoes.Fields("Valor").AsString) & ""
            Case enuMacroTipoValor.MacroTipoValorExpressao
                ' Placeholders are replaced before evaluation; "{A:preco} * 2" with preco 10
                ' becomes "10 * 2", which evaluates to 20.
                zzzRetornaValor = zzzConverteChaveFonteDados(parAcoes.Fields("Valor").AsString)
                zzzRetornaValor = zzzEval(zzzRetornaValor)
        End Select
    End Function

    Private Sub zzzSelecionaCombo(ByVal parAcoes As clsContainer)
        Dim xi As Short
        Dim xForm As VB6Form
        Dim xComboBox As VB6ComboBox
        Dim xValor As String
        Dim xNomeCombo As String

        xNomeCombo = parAcoes.Fields("NomeCampo").AsString
        xValor = zzzRetornaValor(parAcoes)
        xForm = zzzFormAtivo()
        xComboBox = xForm.Controls6(xNomeCombo)
        ' Matches the value against trimmed list texts first; TAB then leaves the combo so its
        ' leave-field logic runs.
        For xi = 0 To xComboBox.ListCount - 1
            If Trim(xComboBox.List(xi)) = xValor Then
                xComboBox.ListIndex = xi
                My.Computer.Keyboard.SendKeys("{TAB}")
                Call DoEvents6()
                Exit Sub
            End If
        Next xi
        ' Otherwise a numeric value is a 1-based position: "3" selects ListIndex 2, and "0" sets
        ' ListIndex -1.
        If IsNumeric6(xValor) Then
            If CShort(xValor) <= xComboBox.ListCount And CShort(xValor) >= 0 Then
                xComboBox.ListIndex = CShort(xValor) - 1
                My.Computer.Keyboard.SendKeys("{TAB}")
                Call DoEvents6()
            End If
        End If
    End Sub

    Private Function zzzValidaCondicao(ByVal parAcoes As clsContainer) As Boolean
        Dim xCondicao As String = ""

        Try
            xCondicao = parAcoes.Fields("Condicoes").AsString
            ' FimSequencia always runs, even with a condition, so a sequence cannot lose its
            ' loop-back step.
            If xCondicao = "" Or parAcoes.Fields("Tipo").AsInteger = enuMacroAcao.MacroAcaoFimSequencia Then
                zzzValidaCondicao = True
                Exit Function
            End If
            xCondicao = zzzConverteChaveFonteDados(xCondicao)
            ' A result that cannot be converted to Boolean (including "" from a failed evaluation)
            ' goes to the Catch, which stops playback and logs the condition.
            zzzValidaCondicao = zzzEval(xCondicao)
        Catch ex As Exception
            zzzValidaCondicao = False
            glbMacroExecucao = Nothing
            Call zzzLog("----- ERRO: Condição Inválida: " & xCondicao)
        End Try
    End Function

    Private Function zzzValidaFormAtivo(ByVal parNomeForm As String, ByVal parExcecao As Boolean) As Boolean
        Dim xForm As VB6Form

        ' An empty form name accepts any active form.
        If parNomeForm <> "" Then
            xForm = zzzFormAtivo()
            If xForm.Name <> parNomeForm Then
                If parExcecao Then
                    glfErro = "Formulário ativo inesperado." & vbCrLf & "Esperado: " & parNomeForm & vbCrLf & "Ativo: " & xForm.Name
                End If
                zzzValidaFormAtivo = False
                Exit Function
            End If
        End If

        zzzValidaFormAtivo = True

    End Function

    ''' <summary>
    ''' Wildcard match where "*" or "%" stands for any text: the first segment must start the text,
    ''' and a non-empty last segment is searched from the right. For example, "Deseja*salvar?"
    ''' matches "Deseja realmente salvar?": the prefix is at 1, the remainder " realmente salvar?"
    ''' has "salvar?" at 12, and nothing is left.
    ''' </summary>
    Private Function zzzValidaMensagem(ByVal parMatch As String, ByVal parTexto As String) As Boolean
        Dim xMatch() As String
        Dim xiMatch As Short
        Dim xPosicao As Short

        parMatch = Replace(parMatch, "%", "*")
        xMatch = Split6(parMatch, "*", -1, CompareMethod.Binary)
        For xiMatch = 0 To UBound6(xMatch, 1)
            xPosicao = If(xiMatch > 0 AndAlso xiMatch = UBound6(xMatch, 1) AndAlso xMatch(xiMatch) <> "", InStrRev(parTexto, xMatch(xiMatch)), InStr(parTexto, xMatch(xiMatch)))
            If xPosicao = 0 Then
                zzzValidaMensagem = False
                Exit Function
            ElseIf xPosicao <> 1 And xiMatch = 0 Then
                zzzValidaMensagem = False
                Exit Function
            End If
            parTexto = Mid(parTexto, xPosicao + Len6(xMatch(xiMatch)))
        Next
        ' The match succeeds when the text is used up, or when the pattern ends with a wildcard,
        ' which allows any trailing text.
        zzzValidaMensagem = parTexto = "" Or xMatch(UBound6(xMatch, 1)) = ""
    End Function

End Class
