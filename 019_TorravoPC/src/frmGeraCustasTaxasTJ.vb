' Sends the custas and taxas of AcordoValores rows to the TJ, either as a ";"-separated text file
' or one row at a time through a SOAP web service, depending on the inTpEnvioTJRJ parameter.
' Form_Load reads that parameter into locGeracaoWS, and subLimpaForm and the checkbox handler use
' it to enable or disable the path field. sbbButtonBar_Grava does the work. In web-service mode it
' connects and logs in through funConectaWebServiceTJ and funLogarSistemaTJ, then sends each row
' and logs any nonzero return code as text from TrataRetornoEnvioDadosTJ. Several routines share
' snpMunicipioTJ: subMontaSQLMunicipioTJ opens it, and each caller must read it and close it
' afterwards.
Option Explicit On
Imports LannoLia
Imports VBLibrary
Imports VisualBasic6_Support

Friend Class frmGeraCustasTaxasTJ
    Inherits PrilaLio.SUForm
    ''' <summary>
    ''' Folder where the log file is created, including the trailing backslash: the output file's
    ''' folder in file mode, the application folder in web-service mode.
    ''' </summary>
    Dim locPath As String
    ''' <summary>
    ''' Opened by subMontaSQLMunicipioTJ and left open; the routine that calls it reads
    ''' cdMunicipioTJ and closes it.
    ''' </summary>
    Dim snpMunicipioTJ As VBLibrary.DAORecordset
    Dim snpParametroSistema As VBLibrary.DAORecordset

    ''' <summary>
    ''' Holds the file number returned by FreeFile6 for the log, not a file name.
    ''' </summary>
    Dim locNomeArquivoLog As Short
    ''' <summary>
    ''' Path of the ".tmp" file that collects lines in file mode; it is set back to "" once renamed
    ''' so Finaliza does not delete the finished output.
    ''' </summary>
    Dim locNomeArquivoTemporario As String
    Dim locnomeArqLOG As String
    ''' <summary>
    ''' Becomes True only when the web service returns a nonzero code, which decides whether the log
    ''' is kept or deleted.
    ''' </summary>
    Dim locGerouLOG As Boolean
    ''' <summary>
    ''' Copy of ParametroSistema.inTpEnvioTJRJ; 2 selects web-service sending, any other value
    ''' selects file generation.
    ''' </summary>
    Dim locGeracaoWS As Short

    Public Sub New()
        MyBase.New()
        ' Routes the button bar's Grava event to the generation routine in addition to the Exporta
        ' path in sbbButtonBar_OutrosEventos.
        AddHandler sbbButtonBar.Grava, AddressOf sbbButtonBar_Grava
    End Sub

    Public Function funConectaWebServiceTJ(ByVal locClienteWSTJ) As Boolean
        On Error GoTo label
        ' Stays False on every failure path: no parameter row, failed query, or an error caught by
        ' the handler.
        funConectaWebServiceTJ = False
        Dim snpLinkTJ As VBLibrary.DAORecordset
        Dim locLink As String
        locLink = ""
        glbSQL = "SELECT nmLink FROM ParametroSistema"
        ' When the query itself fails, execution falls through to the label and the connection
        ' message is shown.
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpLinkTJ) Then
            If Not snpLinkTJ.EOF Then
                locLink = snpLinkTJ("nmLink").Value
            Else
                ' Without a parameter row there is no endpoint, so the form is closed and False is
                ' returned without a message.
                VB6Methods.Unload6(Me)
                Exit Function
            End If
            snpLinkTJ.Close()
            ' MSSoapInit loads the service description from the stored link, and the endpoint is
            ' then set to the same address.
            locClienteWSTJ.MSSoapInit(locLink)
            If Err.Number Then
            End If
            locClienteWSTJ.ConnectorProperty("EndPointURL") = locLink
            funConectaWebServiceTJ = True
            Exit Function
        End If
label:
        supSMsgBox("Não foi possível conectar ao Web Service do TJ", 16)
    End Function
    Public Function funLogarSistemaTJ(ByVal locClienteWSTJ) As Boolean
        On Error GoTo label
        funLogarSistemaTJ = False
        Dim snpLoginTJ As VBLibrary.DAORecordset
        Dim locLoginTJ As String
        Dim locSenhaTJ As String
        Dim intCodMunicipio As Short
        locLoginTJ = ""
        locSenhaTJ = ""
        ' Fills snpMunicipioTJ; it must run before the EOF check below, which reads that field.
        Call subMontaSQLMunicipioTJ()
        glbSQL = "SELECT * FROM ParametroSistema"
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpLoginTJ) Then
            If Not snpLoginTJ.EOF Then
                locLoginTJ = snpLoginTJ("nmLogin").Value
                locSenhaTJ = snpLoginTJ("nmSenha").Value
                ' If the default municipality has no joined row, both recordsets are closed before
                ' jumping to the message, so nothing stays open.
                If snpMunicipioTJ.EOF Then
                    snpLoginTJ.Close()
                    snpMunicipioTJ.Close()
                    GoTo label
                End If
                ' The TJ code is read into a Short, so it must be numeric and fit in 16 bits.
                intCodMunicipio = snpMunicipioTJ("cdMunicipioTJ").Value
            Else
                VB6Methods.Unload6(Me)
                Exit Function
            End If
            snpLoginTJ.Close()
            snpMunicipioTJ.Close()
            ' The login runs only after both recordsets are closed; any error it raises goes to
            ' the handler and leaves the result False.
            locClienteWSTJ.LogarSistema(locLoginTJ, locSenhaTJ, intCodMunicipio)
            If Err.Number Then
                Exit Function
            End If
            funLogarSistemaTJ = True
            Exit Function
        End If
label:
        supSMsgBox("Não foi possível conectar ao Web Service do TJ. Verifique login e/ou senha", 16)
    End Function
    Public Function TrataRetornoEnvioDadosTJ(ByVal codErro As Short) As String
        Try
            ' Default for codes outside 0 to 22; unlike the known codes, it has no trailing
            ' carriage return.
            TrataRetornoEnvioDadosTJ = "Código de retorno inexistente"

            ' Each known code maps to a two-digit prefix plus text and a Chr(13), so several
            ' messages can be joined. For example, 3 gives "03 - Nosso número já cadastrado"
            ' followed by CR.
            Select Case codErro
                Case 0
                    TrataRetornoEnvioDadosTJ = "00 - Envio sem nenhuma verificação de pendência " & Chr(13)
                Case 1
                    TrataRetornoEnvioDadosTJ = "01 - Código do município inválido" & Chr(13)
                Case 2
                    TrataRetornoEnvioDadosTJ = "02 - Nosso número com tamanho diferente do permitido" & Chr(13)
                Case 3
                    TrataRetornoEnvioDadosTJ = "03 - Nosso número já cadastrado" & Chr(13)
                Case 4
                    TrataRetornoEnvioDadosTJ = "04 - Data de vencimento nulo ou inválido" & Chr(13)
                Case 5
                    TrataRetornoEnvioDadosTJ = "05 - Valor do documento nulo ou inválido" & Chr(13)
                Case 6
                    TrataRetornoEnvioDadosTJ = "06 - Número de processo nulo ou inválido" & Chr(13)
                Case 7
                    TrataRetornoEnvioDadosTJ = "07 - Número de processo e certidão nulos" & Chr(13)
                Case 8
                    TrataRetornoEnvioDadosTJ = "08 - Data de distribuição nula ou inválida" & Chr(13)
                Case 9
                    TrataRetornoEnvioDadosTJ = "09 - Valor total da dívida nula ou inválida" & Chr(13)
                Case 10
                    TrataRetornoEnvioDadosTJ = "10 - Número de parcela inválido" & Chr(13)
                Case 11
                    TrataRetornoEnvioDadosTJ = "11 - Total de parcelas inválido" & Chr(13)
                Case 12
                    TrataRetornoEnvioDadosTJ = "12 - Valor Atos dos Oficiais de Justiça Avaliadores distinto da tabela de custas atual" & Chr(13)
                Case 13
                    TrataRetornoEnvioDadosTJ = "13 - Valor Citação pelo Correio distinto da tabela de custas atual" & Chr(13)
                Case 14
                    TrataRetornoEnvioDadosTJ = "14 - Valor Atos doe Escrivães distinto da tabela de custas atual" & Chr(13)
                Case 15
                    TrataRetornoEnvioDadosTJ = "15 - Valor CAARJ distinto" & Chr(13)
                Case 16
                    TrataRetornoEnvioDadosTJ = "16 - Valor Atos dos Distribuidores distinto da tabela de custas atual" & Chr(13)
                Case 17
                    TrataRetornoEnvioDadosTJ = "17 - Valor Acréscimo de 20% distinto da tabela de custas atual" & Chr(13)
                Case 18
                    TrataRetornoEnvioDadosTJ = "18 - Valor FUNDPERJ distinto da tabela de custas atual" & Chr(13)
                Case 19
                    TrataRetornoEnvioDadosTJ = "19 - Valor FUNPERJ distinto da tabela de custas atual" & Chr(13)
                Case 20
                    TrataRetornoEnvioDadosTJ = "20 - Valor da Taxa Judiciária abaixo do mínimo da tabela de custas atual" & Chr(13)
                Case 21
                    TrataRetornoEnvioDadosTJ = "21 - Valor da Taxa Judiciária acima do máximo da tabela de custas atual" & Chr(13)
                Case 22
                    TrataRetornoEnvioDadosTJ = "22 - Valor da Taxa Judiciária incorreto" & Chr(13)
            End Select
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    Public Function funProcuraProcesso(ByVal PnrDistribuicao As String) As Integer
        On Error GoTo label
        funProcuraProcesso = 0
        ' The distribution number is trimmed and embedded quotes are doubled inside the quoted
        ' literal; for example, 12"3 becomes "12""3".
        glbSQL = "SELECT cdProcesso FROM PROCESSO WHERE nrDistribuicao = " & Chr(34) & Replace(Trim(PnrDistribuicao), Chr(34), Chr(34) & Chr(34)) & Chr(34)
        ' No recordset argument is passed, so the result is read from the global glbSnapShot.
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
            If Not glbSnapShot.EOF Then
                ' Returns the first matching cdProcesso, or 0 when no process has that number.
                funProcuraProcesso = glbSnapShot("cdProcesso").Value
            End If
            glbSnapShot.Close()
        End If
        Exit Function
label:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' supVerificaErro returning 1 retries the failing statement; any other value leaves the
        ' function returning 0.
        If supVerificaErro(Err) = 1 Then
            Resume
        End If
    End Function
    Public Sub subLimpaForm()
        ' Default file name is "tj" plus a four-digit year and two-digit month and day, placed in
        ' the application folder.
        mskCaminhoGeracao.Text = App6.Path & "\tj" & Year(Now) & VB6Methods.Format6(Month(Now), "00", 0, 0) & VB6Methods.Format6(DateAndTime.Day(Now), "00", 0, 0) & ".txt"
        mskCaminhoGeracao.Enabled = True
        mskdtRegeracao.Text = ""
        mskdtRegeracao.Enabled = False
        chkRegerarArquivo.Value = VBRUN.CheckBoxConstants.vbUnchecked
        lblSituacao.Caption = ""

        ' In web-service mode there is no output file, so the path stays disabled and the captions
        ' refer to resending and send date.
        If locGeracaoWS = 2 Then
            mskCaminhoGeracao.Enabled = False
            chkRegerarArquivo.Caption = "Reenvio dos dados"
            mskdtRegeracao.Caption = "Data do envio"
        End If
    End Sub
    Public Sub subMontaSQLMunicipioTJ()
        On Error GoTo label
        ' Joins Municipio to the single ParametroSistema row through cdMunicipioPadrao, so at most
        ' the default municipality is returned.
        glbSQL = "SELECT Municipio.cdMunicipio, Municipio.cdMunicipioTJ, Municipio.nmMunicipio FROM Municipio "
        glbSQL = glbSQL & "INNER JOIN ParametroSistema ON "
        glbSQL = glbSQL & "Municipio.cdMunicipio = ParametroSistema.cdMunicipioPadrao"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpMunicipioTJ) Then
            Exit Sub
        End If
        Exit Sub
label:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' Shared error handling: 1 retries the statement, 2 clears the form, and other values
        ' simply leave the routine.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub chkRegerarArquivo_Click() Handles chkRegerarArquivo.Click
        ' Unchecked means a new generation: the date is locked and the path is editable only in
        ' file mode. Checked means regeneration: the date is required and the path is locked.
        If chkRegerarArquivo.Value = VBRUN.CheckBoxConstants.vbUnchecked Then
            If locGeracaoWS = 2 Then
                mskCaminhoGeracao.Enabled = False
            Else
                mskCaminhoGeracao.Enabled = True
            End If

            mskdtRegeracao.Enabled = False
        Else
            mskCaminhoGeracao.Enabled = False
            mskdtRegeracao.Enabled = True
        End If
    End Sub

    Private Sub mskCaminhoGeracao_ClickButton() Handles mskCaminhoGeracao.ButtonClick
        cmdialog.FileName = App6.Path & "\tj" & Year(Now) & VB6Methods.Format6(Month(Now), "00", 0, 0) & VB6Methods.Format6(DateAndTime.Day(Now), "00", 0, 0) & ".txt"
        ' The filter lists only files matching TJ*.txt in the save dialog.
        cmdialog.Filter = "Arquivo texto (*.txt)|TJ*.txt|"
        cmdialog.ShowSave()
        mskCaminhoGeracao.Text = Trim(cmdialog.FileName)
        supVoltaCampo(mskCaminhoGeracao)
    End Sub
    Private Sub mskCaminhoGeracao_Enter() Handles mskCaminhoGeracao.Enter
        If Trim(mskCaminhoGeracao.Text) = "" Then
            ' Adds a backslash only when App6.Path lacks one, avoiding a doubled separator when
            ' the application runs from a drive root.
            mskCaminhoGeracao.Text = App6.Path & If(Strings.Right(App6.Path, 1) = "\", "", "\") & "tj" & Year(Now) & VB6Methods.Format6(Month(Now), "00", 0, 0) & VB6Methods.Format6(DateAndTime.Day(Now), "00", 0, 0) & ".txt"
        End If
    End Sub

    Private Sub mskCaminhoGeracao_KeyPress(ByRef KeyAscii As Short) Handles mskCaminhoGeracao.KeyPress
        ' Discards every keystroke, so the path changes only through the save dialog or the
        ' default set on entry.
        KeyAscii = 0
    End Sub
    Private Sub mskdtRegeracao_ClickButton() Handles mskdtRegeracao.ButtonClick
        On Error GoTo label
        ' The lookup puts the chosen value in glbItemSelect; an empty value means nothing was
        ' picked and the field is left unchanged.
        funConsultaTabela("Data_Regeracao_Arquivo")
        supVoltaCampo(mskdtRegeracao)
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskdtRegeracao.Text = glbItemSelect
            ' Tab moves focus onward, just as if the user had confirmed the field.
            SendKeys("{Tab}", False)
        End If
        Exit Sub
label:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskdtRegeracao_KeyPress(ByRef KeyAscii As Short) Handles mskdtRegeracao.KeyPress
        ' Typing is blocked, so the date can only come from the lookup list of past generation
        ' dates.
        KeyAscii = 0
    End Sub

    ''' <summary>
    ''' Hands the TJ the custas and taxas of the agreements (AcordoValores) not yet generated, or,
    ''' with Regeração, those generated on the date chosen: in file mode (inTpEnvioTJRJ 1) one line
    ''' per agreement in the file given, fields separated by ";" in the order of the TJ's checks
    ''' (município, nosso número, vencimento, valor do documento, processo, certidão, distribuição,
    ''' total da dívida, parcela, total de parcelas, atos dos oficiais, atos dos escrivães, CAARJ,
    ''' distribuidores, acréscimo, FUNDPERJ, FUNPERJ, taxa judiciária); in web-service mode (2) each
    ''' one through EnviarDados, whose return code goes to the log. New agreements are stamped with
    ''' the generation date.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()
        Dim snpAcordoValores As VBLibrary.DAORecordset
        Dim locClienteWSTJ As Object = Nothing
        Dim locArquivo As Short
        Dim locLinha As String
        Dim locCodMunicipioTJ As String
        Dim locRetornoTJ As Short
        Dim locQuantidade As Integer
        Dim locDtGeracao As Date

        On Error GoTo label

        ' Regeneration needs a date. A new generation in file mode needs a path. A new generation
        ' in web-service mode needs no input.
        If chkRegerarArquivo.Value = VBRUN.CheckBoxConstants.vbChecked Then
            If Not supCampoPreenchido(mskdtRegeracao) Then Exit Sub
        ElseIf locGeracaoWS <> 2 Then
            If Not supCampoPreenchido(mskCaminhoGeracao) Then Exit Sub
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' The TJ code of the default municipality goes with every agreement.
        Call subMontaSQLMunicipioTJ()
        If snpMunicipioTJ.EOF Then
            snpMunicipioTJ.Close()
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox("Município padrão sem código do TJ na Customização!", vbExclamation)
            Exit Sub
        End If
        ' Concatenating "" turns a Null code into an empty string instead of raising an error.
        locCodMunicipioTJ = snpMunicipioTJ("cdMunicipioTJ").Value & ""
        snpMunicipioTJ.Close()

        glbSQL = "SELECT AcordoValores.*, Processo.dtDistribuicao FROM AcordoValores"
        glbSQL = glbSQL & " LEFT JOIN Processo ON AcordoValores.cdProcesso = Processo.cdProcesso"
        If chkRegerarArquivo.Value = VBRUN.CheckBoxConstants.vbChecked Then
            ' The regeneration date comes from the masked text, and CDate raises an error that
            ' reaches the handler if the text is not a date.
            locDtGeracao = CDate(mskdtRegeracao.Text)
            ' Access-style # literal in MM/DD/YYYY, so the match does not depend on the regional
            ' date format.
            glbSQL = glbSQL & " WHERE AcordoValores.dtGeracaoTJ = #" & VB6Methods.Format6(locDtGeracao, "MM/DD/YYYY", 0, 0) & "#"
        Else
            locDtGeracao = Today
            glbSQL = glbSQL & " WHERE AcordoValores.dtGeracaoTJ Is Null"
        End If
        ' This order fixes nrSequencialGeracao: rows are numbered by process, then by nosso número
        ' within the process.
        glbSQL = glbSQL & " ORDER BY AcordoValores.cdProcesso, AcordoValores.nrNossoNumero"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAcordoValores) Then
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If
        If snpAcordoValores.EOF Then
            snpAcordoValores.Close()
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox("Não há custas e taxas a serem enviadas ao TJ!", vbExclamation)
            Exit Sub
        End If

        If locGeracaoWS = 2 Then
            ' Late-bound SOAP client; every call on it below is resolved at run time.
            locClienteWSTJ = VB6Methods.CreateObject6("MSSOAP.SoapClient30")
            ' Either failure has already shown its message, so Finaliza only restores the cursor
            ' and closes what is open.
            If Not funConectaWebServiceTJ(locClienteWSTJ) Then GoTo Finaliza
            If Not funLogarSistemaTJ(locClienteWSTJ) Then GoTo Finaliza
            locPath = App6.Path & "\"
        Else
            ' The lines go to a temporary file beside the one given, which takes its name only
            ' when every line was written.
            locPath = Strings.Left(mskCaminhoGeracao.Text, InStrRev(mskCaminhoGeracao.Text, "\"))
            locNomeArquivoTemporario = mskCaminhoGeracao.Text & ".tmp"
            locArquivo = VB6FileMethods.FreeFile6(0)
            VB6FileMethods.FileOpen6(locArquivo, locNomeArquivoTemporario, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)
        End If

        ' The log lists what the TJ answered for each agreement sent by the web service.
        locGerouLOG = False
        ' The timestamp runs down to seconds, so runs started in different seconds get different
        ' log names.
        locnomeArqLOG = locPath & "tj" & VB6Methods.Format6(Now, "yyyymmddhhnnss", 0, 0) & ".log"
        locNomeArquivoLog = VB6FileMethods.FreeFile6(0)
        VB6FileMethods.FileOpen6(locNomeArquivoLog, locnomeArqLOG, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)

        ' The dtGeracaoTJ updates share one transaction, so a failed update rolls back the stamps
        ' of every row in this run.
        supBeginTrans()
        locQuantidade = 0
        Do While Not snpAcordoValores.EOF
            locQuantidade = locQuantidade + 1
            lblSituacao.Caption = "Processo " & snpAcordoValores("cdProcesso").Value & " (" & locQuantidade & ")"
            ' Lets the status label repaint and keeps the window responsive during long runs.
            VB6Methods.DoEvents6()

            If locGeracaoWS = 2 Then
                ' Arguments follow the same field order as the file line below. Certidão is sent
                ' as year/number, and amounts are formatted with two decimals.
                locRetornoTJ = locClienteWSTJ.EnviarDados(locCodMunicipioTJ, _
                    snpAcordoValores("nrNossoNumero").Value & "", _
                    VB6Methods.Format6(snpAcordoValores("dtVencimento").Value, "dd/mm/yyyy", 0, 0), _
                    VB6Methods.Format6(snpAcordoValores("vlTotalBoletoBancario").Value, "0.00", 0, 0), _
                    snpAcordoValores("nrDistribuicao").Value & "", _
                    snpAcordoValores("anCertidao").Value & "/" & snpAcordoValores("nrCertidao").Value, _
                    VB6Methods.Format6(snpAcordoValores("dtDistribuicao").Value, "dd/mm/yyyy", 0, 0), _
                    VB6Methods.Format6(snpAcordoValores("vlTotalTributo").Value, "0.00", 0, 0), _
                    snpAcordoValores("nrParcela").Value, snpAcordoValores("nrTotalParcelas").Value, _
                    VB6Methods.Format6(snpAcordoValores("VlAtosOficiaisjustica").Value, "0.00", 0, 0), _
                    VB6Methods.Format6(snpAcordoValores("vlAtosEscDividaAtiva").Value, "0.00", 0, 0), _
                    VB6Methods.Format6(snpAcordoValores("vlCAARJ").Value, "0.00", 0, 0), _
                    VB6Methods.Format6(snpAcordoValores("vlAtosDistribuidores1").Value, "0.00", 0, 0), _
                    VB6Methods.Format6(snpAcordoValores("vlAtosDistribuidores2").Value, "0.00", 0, 0), _
                    VB6Methods.Format6(snpAcordoValores("vlAcrescimo").Value, "0.00", 0, 0), _
                    VB6Methods.Format6(snpAcordoValores("VlFUNDPERJ").Value, "0.00", 0, 0), _
                    VB6Methods.Format6(snpAcordoValores("VlFUNPERJ").Value, "0.00", 0, 0), _
                    VB6Methods.Format6(snpAcordoValores("vlTaxajudiciaria").Value, "0.00", 0, 0))
                ' Code 0 is not logged. Any other code writes one line naming the process and
                ' nosso número, for example "...: 03 - Nosso número já cadastrado".
                If locRetornoTJ <> 0 Then
                    locGerouLOG = True
                    VB6FileMethods.FilePrintLine6(locNomeArquivoLog, "Processo " & snpAcordoValores("nrDistribuicao").Value & " - nosso número " & snpAcordoValores("nrNossoNumero").Value & ": " & TrataRetornoEnvioDadosTJ(locRetornoTJ))
                End If
            Else
                ' Produces one line per row, such as code;nossoNumero;dd/mm/yyyy;123.45;...; Null
                ' fields become empty between separators.
                locLinha = locCodMunicipioTJ
                locLinha = locLinha & ";" & snpAcordoValores("nrNossoNumero").Value
                locLinha = locLinha & ";" & VB6Methods.Format6(snpAcordoValores("dtVencimento").Value, "dd/mm/yyyy", 0, 0)
                locLinha = locLinha & ";" & VB6Methods.Format6(snpAcordoValores("vlTotalBoletoBancario").Value, "0.00", 0, 0)
                locLinha = locLinha & ";" & snpAcordoValores("nrDistribuicao").Value
                locLinha = locLinha & ";" & snpAcordoValores("anCertidao").Value & "/" & snpAcordoValores("nrCertidao").Value
                locLinha = locLinha & ";" & VB6Methods.Format6(snpAcordoValores("dtDistribuicao").Value, "dd/mm/yyyy", 0, 0)
                locLinha = locLinha & ";" & VB6Methods.Format6(snpAcordoValores("vlTotalTributo").Value, "0.00", 0, 0)
                locLinha = locLinha & ";" & snpAcordoValores("nrParcela").Value
                locLinha = locLinha & ";" & snpAcordoValores("nrTotalParcelas").Value
                locLinha = locLinha & ";" & VB6Methods.Format6(snpAcordoValores("VlAtosOficiaisjustica").Value, "0.00", 0, 0)
                locLinha = locLinha & ";" & VB6Methods.Format6(snpAcordoValores("vlAtosEscDividaAtiva").Value, "0.00", 0, 0)
                locLinha = locLinha & ";" & VB6Methods.Format6(snpAcordoValores("vlCAARJ").Value, "0.00", 0, 0)
                locLinha = locLinha & ";" & VB6Methods.Format6(snpAcordoValores("vlAtosDistribuidores1").Value, "0.00", 0, 0)
                locLinha = locLinha & ";" & VB6Methods.Format6(snpAcordoValores("vlAtosDistribuidores2").Value, "0.00", 0, 0)
                locLinha = locLinha & ";" & VB6Methods.Format6(snpAcordoValores("vlAcrescimo").Value, "0.00", 0, 0)
                locLinha = locLinha & ";" & VB6Methods.Format6(snpAcordoValores("VlFUNDPERJ").Value, "0.00", 0, 0)
                locLinha = locLinha & ";" & VB6Methods.Format6(snpAcordoValores("VlFUNPERJ").Value, "0.00", 0, 0)
                locLinha = locLinha & ";" & VB6Methods.Format6(snpAcordoValores("vlTaxajudiciaria").Value, "0.00", 0, 0)
                VB6FileMethods.FilePrintLine6(locArquivo, locLinha)
            End If

            ' Only a new generation stamps rows; a regeneration resends the rows of the chosen
            ' date and leaves their stamps as they are.
            If chkRegerarArquivo.Value <> VBRUN.CheckBoxConstants.vbChecked Then
                glbSQL = "UPDATE AcordoValores SET dtGeracaoTJ = #" & VB6Methods.Format6(locDtGeracao, "MM/DD/YYYY", 0, 0) & "#"
                ' The sequence is the row's position in this run; for example, the third row
                ' processed gets 3.
                glbSQL = glbSQL & ", nrSequencialGeracao = " & locQuantidade
                glbSQL = glbSQL & " WHERE cdProcesso = " & snpAcordoValores("cdProcesso").Value
                ' The nosso número is quoted with embedded quotes doubled, in the same way as in
                ' funProcuraProcesso.
                glbSQL = glbSQL & " AND nrNossoNumero = """ & Replace(snpAcordoValores("nrNossoNumero").Value & "", """", """""") & """"
                ' Process, nosso número and the bank send time with seconds together select the
                ' row just sent.
                glbSQL = glbSQL & " AND dtEnvioBanco = #" & VB6Methods.Format6(snpAcordoValores("dtEnvioBanco").Value, "MM/DD/YYYY hh:nn:ss", 0, 0) & "#"
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                    supRollback()
                    GoTo Finaliza
                End If
            End If

            snpAcordoValores.MoveNext()
        Loop
        ' The commit is reached only after every row was sent or written and stamped.
        supCommitTrans()

        If locGeracaoWS <> 2 Then
            VB6FileMethods.FileClose6(locArquivo)
            ' The existing target is deleted first because Rename raises an error when the
            ' destination already exists.
            If VB6Methods.Dir6(mskCaminhoGeracao.Text, FileAttribute.Normal) <> "" Then Kill(mskCaminhoGeracao.Text)
            Rename(locNomeArquivoTemporario, mskCaminhoGeracao.Text)
            locNomeArquivoTemporario = ""
        End If
        VB6FileMethods.FileClose6(locNomeArquivoLog)
        snpAcordoValores.Close()
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        lblSituacao.Caption = locQuantidade & " acordo(s) enviado(s) ao TJ."

        ' File mode never sets locGerouLOG, so its empty log is always deleted; in web-service
        ' mode the log is kept only when the TJ reported pending issues.
        If locGerouLOG Then
            If supFMsgBox("O TJ apontou pendências. O arquivo " & locnomeArqLOG & " de LOG foi gerado." & vbLf & "Deseja abrir este arquivo agora?", vbQuestion + vbYesNo, 0) = vbYes Then
                funChamaAplicativoAssociado(Me, locnomeArqLOG, 0)
            End If
        Else
            Kill(locnomeArqLOG)
            supSMsgBox("Geração das custas e taxas para o TJ finalizada!", 64)
        End If
        ' Resets the fields and captions for the next run, keeping the current sending mode.
        subLimpaForm()
        Exit Sub

Finaliza:
        ' Anything left open by a failed step is closed; a partial file is discarded.
        On Error Resume Next
        ' With Resume Next, closing a file that was never opened is ignored, so this block is safe
        ' to reach from both the connection failure and the update failure.
        VB6FileMethods.FileClose6(locArquivo)
        VB6FileMethods.FileClose6(locNomeArquivoLog)
        ' Deletes the partial output so a failed run leaves no half-written file under the
        ' temporary name.
        If locNomeArquivoTemporario <> "" Then Kill(locNomeArquivoTemporario)
        snpAcordoValores.Close()
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

label:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' 1 retries the failing statement; 2 clears the form. The files and recordset opened here
        ' stay as they are on this path.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        Try
            ' The Exporta button runs the same generation as Grava.
            Select Case parEvento
                Case "Exporta"
                    Call sbbButtonBar_Grava()
            End Select
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        subLimpaForm()
    End Sub

    Public Sub Form_Load()
        On Error GoTo label
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        subPoeHelpContexIdObjetos(Me)
        supAtribuiPermissaoBotoes(Me)
        supTornaLabelTransparente(Me)

        ' Centers the form in the MDI client area; for example, with ScaleHeight 9000 and Height
        ' 3000, Top becomes 3000.
        Me.Top = (mdiPrincipal.ScaleHeight / 2) - (Me.Height / 2)
        Me.Left = (mdiPrincipal.ScaleWidth / 2) - (Me.Width / 2)
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        'Carga para identificar o tipo de Geração
        Dim snpLocaModeloTJ As VBLibrary.DAORecordset

        glbSQL = "SELECT inTpEnvioTJRJ FROM ParametroSistema"
        ' A failed query leaves the form open with locGeracaoWS at 0, which means file mode.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpLocaModeloTJ) Then
            Exit Sub
        End If
        If snpLocaModeloTJ.EOF Then
            VB6Methods.Unload6(Me)
            Exit Sub
        End If
        ' Must be read before subLimpaForm, which uses locGeracaoWS to set captions and enable the
        ' path field.
        locGeracaoWS = snpLocaModeloTJ("inTpEnvioTJRJ").Value
        snpLocaModeloTJ.Close()

        subLimpaForm()
        ' When glbRetornoAR is False, a message is shown and the form closes after being prepared.
        If Not glbRetornoAR Then
            subExibeMensagemSemRetornoAR()
            VB6Methods.Unload6(Me)
        End If
        Exit Sub
label:
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        End Select
    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
