' Imports the court's (TJ) return file for the default municipality's state and writes the court
' data it returns (vara, distribution number and date) into the matching Processo rows. The state
' picks the layout: SP files are split on "[" by funAtualizaReg_SP, and RJ files are fixed-width
' records read by funAtualizaReg_RJ. Both readers fill the form-level loc* fields for one record
' at a time and call funAtualizaRetornoDoTJ, which validates them, finds the local process and
' updates it in a transaction; a process it refuses is marked by subAtualizaProcessoRejeitado.
' Problems go through the subGravaLOG* routines to a log that funAbreArquivoLOG must open first,
' and that log is deleted when a run that read lines had none. An RJ file's shipment number is
' stored on each updated process, and funVerificaRetorno refuses a file whose number is already
' stored.
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6FileMethods
Imports VBLibrary.VBRUN.MousePointerConstants
Imports LannoLia
Imports VisualBasic6_Support

Partial Friend Class frmAtualizaEntradaTJ
    Inherits PrilaLio.SUForm
    ''' <summary>
    ''' Holds cdMunicipioTJ of the default municipality; subMontaSQLMunicipioTJ or Form_Load opens
    ''' it, and the routine that reads it closes it.
    ''' </summary>
    Private snpMunicipioTJ As DAORecordset
    Private snpParametroSistema As DAORecordset
    ''' <summary>
    ''' Application folder with exactly one trailing backslash, set by funAbreArquivoLOG and used by
    ''' subProximaSequenciaLOG to search for the day's logs.
    ''' </summary>
    Dim locPath As String
    ''' <summary>
    ''' Text of the log entry being built; each subGravaLOG routine overwrites it and prints it in a
    ''' single call.
    ''' </summary>
    Dim locRegistro As String
    Dim locLinha As String
    ''' <summary>
    ''' Set to 600 spaces on each import and appended to every RJ line, so Mid on a short line
    ''' returns blanks instead of a shorter string.
    ''' </summary>
    Dim locVazio As String
    ''' <summary>
    ''' File numbers from FreeFile6 are kept here as text and passed back to the file calls;
    ''' locArquivoLOG does the same for the log.
    ''' </summary>
    Dim locArqEntradaTJ As String
    Dim locArquivoLOG As String
    ''' <summary>
    ''' Full path of the log opened for the current run; the readers delete this file when nothing
    ''' went wrong and clear the name when the run ends.
    ''' </summary>
    Dim locnomeArqLOG As String
    ''' <summary>
    ''' Two-digit suffix of the log name, from 1 to 99.
    ''' </summary>
    Dim locSequenciaLOG As Short

    ''' <summary>
    ''' State of the default municipality, "RJ" or "SP" for the two known layouts; it picks the
    ''' reader and the default file name, and for SP it makes the local process be found through the
    ''' certificate.
    ''' </summary>
    Dim locSGUFMunicipio As String
    Dim locValores() As String
    ''' <summary>
    ''' Process code read from the current record: the local cdProcesso for RJ, or the code compared
    ''' with Processo.cdProcessoSP for SP.
    ''' </summary>
    Dim locCdProcesso As Integer
    ''' <summary>
    ''' Exercício printed in the log entries for missing processes and varas; only SP lines fill it.
    ''' </summary>
    Dim locAnProtocolo As Short
    Dim locCdVara As Integer
    Dim locNmVara As String
    Dim locDtDistribuicao As String
    Dim locnrDistribuicao As String
    Dim locCdOrgaoExecFiscal As Integer
    Dim loccdVaraExecFiscal As Integer
    ''' <summary>
    ''' Together with locAnoCertidao, identifies the SP certificate through which the local process
    ''' is found.
    ''' </summary>
    Dim locNrCertidao As Integer
    ''' <summary>
    ''' Set when a record is rejected or a trailer count differs; it decides whether the log is kept
    ''' and offered to the user, and it is reset when the run ends.
    ''' </summary>
    Dim locMensagemProblemasAtualizacao As Boolean
    Dim loccdMunicipioPadrao As Short

    'Variaveis do Registro de Retorno do Judiciario pela ultima vez Acesesada:
    Dim locNrRetorno As Integer
    ''' <summary>
    ''' Record type of the current RJ line, taken from its first column.
    ''' </summary>
    Dim locTpRegistro As Short
    Dim locMensagem As String
    Dim locdtInclusao As String
    Dim locVlCausa As Double
    Dim locnrCartorio As Integer
    Dim locMoeda As Short
    Dim locQtUfir As Double
    Dim locTpLogradouroTJ As Short
    Dim locnmLogradouro As String
    Dim locnrLogradouro As String
    Dim locdsComplemento As String
    Dim locnmBairro As String
    Dim locnmCidade As String
    Dim locnrCEP As Integer
    Dim locUF As String
    Dim locnmExecutado As String
    Dim locnrCPF As String
    Dim locnrCGC As String
    Dim locnrRG As String
    Dim locOrgaoExpRG As String
    Dim locnmPai As String
    Dim locnmMae As String
    Dim locdtNascimento As String
    Dim locNaturalidade As String
    Dim locAnoCertidao As Short
    Dim locVlCertidao As Double
    Dim locNatureza As Short
    Dim locInscImovel As String
    Dim locnmDevedor As String
    Dim locProblemasAtualizacao As Boolean

    ''' <summary>
    ''' Layout of the current record: PRODESP and SAJPG5 are told apart on each SP line, and RJ is
    ''' set once per RJ run. SAJPG5 identifies the vara by name and the others by code, and the log
    ''' entries and funAtualizaRetornoDoTJ follow that choice.
    ''' </summary>
    Dim locTipoLeiaute As Enum_Leiaute

    ''' <summary>
    ''' PRODESP is 0 and SAJPG5 is 1 implicitly; RJ is pinned to 3.
    ''' </summary>
    Friend Enum Enum_Leiaute
        PRODESP
        SAJPG5
        RJ = 3
    End Enum

    'Como no leitaute inicial de retorno, um Processo pode
    'responder mais de uma certidão, estas certidões são armazenadas
    'em um array:
    Dim locCertidoesAjuizadas() As typCertidoesAjuizadas
    Dim locContador As Short

    ''' <summary>
    ''' Creates the run's log in the application folder as ret, then today's date as ddmmyyyy, then
    ''' a two-digit sequence, then .log, and writes its header. Sequence 01 is used when that name
    ''' is free; otherwise subProximaSequenciaLOG picks the next one, and past 99 the run is
    ''' refused. Returns True only when the log is open, and callers stop without reading the input
    ''' when it returns False.
    ''' </summary>
    Public Function funAbreArquivoLOG() As Boolean

        On Error GoTo funAbreArquivoLOG_Erro

        Dim locArquivoExistente As String
        Dim locFileName As String

        'Enquanto existir arquivo, aumenta a sequencia
        'Sequencia maior que 99. Excluir todos os arquivos
        'e reiniciar o processo
        locSequenciaLOG = 1
        locPath = App6.Path & If(Strings.Right(App6.Path, 1) = "\", "", "\")
        locFileName = App6.Path _
                      & If(Strings.Right(App6.Path, 1) = "\", "", "\") _
                      & "ret" _
                      & Format6(Now, "ddmmyyyy", 0, 0) _
                      & Format6(locSequenciaLOG, "00", 0, 0) _
                      & ".log"

        ' Cleared so that the test below reflects only the Dir6 call.
        Err.Number = 0
        locArquivoExistente = Dir6(locFileName, FileAttribute.Normal)

        If Err.Number > 0 Then
            ' Choosing OK goes on and creates the log anyway; any other answer cancels the run.
            If supFMsgBox("M0035 - " & supRetornaErroTraduzido(Err, True), vbOKCancel + vbCritical, 0) <> vbOK Then
                funAbreArquivoLOG = False
                Exit Function
            End If
        Else
            ' A non-empty result means sequence 01 is already taken today.
            If locArquivoExistente <> "" Then
                subProximaSequenciaLOG()
                If locSequenciaLOG > 99 Then
                    supSMsgBox("Número de logs superior a 99 arquivos. Exclua os arquivos de log do diretório e processo novamente!", vbExclamation)
                    funAbreArquivoLOG = False
                    Exit Function
                End If
            End If
        End If

        ' Rebuilt with the sequence that the search above settled on.
        locnomeArqLOG = locPath _
                        & "ret" _
                        & Format6(Now, "ddmmyyyy", 0, 0) _
                        & Format6(locSequenciaLOG, "00", 0, 0) _
                        & ".log"

        ' Opened for output, so a file of the same name would be truncated; the sequence search
        ' above keeps the name new.
        locArquivoLOG = FreeFile6(0)
        FileOpen6(locArquivoLOG, locnomeArqLOG, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)
        FilePrintLine6(locArquivoLOG, "ATENÇÃO: Foram encontradas as seguintes ocorrências " _
                                     & "na atualização do Arquivo de Retorno do TJ")
        FilePrintLine6(locArquivoLOG, "----------------------------------------------------------------------------------------------")
        FilePrintLine6(locArquivoLOG, "")

        funAbreArquivoLOG = True

        Exit Function

funAbreArquivoLOG_Erro:

        ' A result of 1 retries the failing statement with Resume, and 2 clears the form through
        ' supLimpaForm; a function that ends through this handler returns False, its default.
        ' Every routine of this form ends with this pattern.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Screen6.MousePointer = vbDefault
        End Select

    End Function

    ''' <summary>
    ''' Reads the SP return file (exprod.txt by default), one "["-separated line per certificate,
    ''' and applies each line through funAtualizaRetornoDoTJ. For a line that succeeds, each
    ''' imported certificate of the process whose cdProcessoSP matches the line's code gets a
    ''' "process included" occurrence; a line that fails marks its process rejected. Returns False
    ''' only when the log cannot be opened or a query or occurrence fails; a run with rejected lines
    ''' still returns True after reporting them.
    ''' </summary>
    Public Function funAtualizaReg_SP() As Boolean

        On Error GoTo funImportaReg2_SP_Erro

        Dim snpAtualizaEntradaTJ As DAORecordset
        ' Shadows the form field, so subGravaLOGRetornoTJ, which prints the field, never sees this
        ' value.
        Dim locMensagem As String

        Dim locDTAnoCertidao As Short
        ' Lines read; it shadows the form field of the same name, and 0 after the loop means the
        ' file was empty.
        Dim locContador As Double

        If Not funAbreArquivoLOG() Then
            funAtualizaReg_SP = False
            Exit Function
        End If

        locArqEntradaTJ = FreeFile6(0)
        FileOpen6(locArqEntradaTJ, mskCaminhoArqImportacao.Text, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)

        Do While Not EOF6(locArqEntradaTJ)

            'Captura a linha do arquvio de entrada
            locLinha = FileLineInput6(locArqEntradaTJ)
            locContador = locContador + 1

            ReDim locValores(0)
            ' Element 0 is the text before the first "[" and is never read; the fields start at
            ' index 1.
            locValores = Split6(locLinha, "[", -1, CompareMethod.Binary)

            ' Field 1 joins the certificate's year and number: the first four digits of its
            ' numeric value are the year and the rest the number, so 1234000056 gives year 1234
            ' and number 56.
            locAnoCertidao = Val(Strings.Left(Val(locValores(1)), 4))
            locNrCertidao = Val(Mid(Val(locValores(1)), 5, 20))
            locCdProcesso = Val(locValores(2))
            locAnProtocolo = Val(locValores(3))

            ' A "/" as the seventh character of field 5 marks the SAJPG5 layout, where field 5
            ' starts with a six-character distribution number and field 6 carries the vara name;
            ' otherwise the line is PRODESP.
            If Mid(locValores(5), 7, 1) = "/" Then

                'Para o estado de São Paulo
                locTipoLeiaute = Enum_Leiaute.SAJPG5
                ' Drops the last character of field 6 before trimming, as the PRODESP branch does
                ' for field 5.
                locNmVara = Trim(Mid(locValores(6), 1, Len6(locValores(6)) - 1))
                locnrDistribuicao = Mid(locValores(5), 1, 6)
            Else
                locTipoLeiaute = Enum_Leiaute.PRODESP
                locNmVara = ""
                locnrDistribuicao = Mid(locValores(5), 1, Len6(locValores(5)) - 1)
                ' A string used as a condition is converted to a number, so only a non-zero
                ' numeric distribution number gives the vara code from its fourth and fifth
                ' characters; "0030412345" gives vara 4.
                If locnrDistribuicao Then
                    locCdVara = Mid(locnrDistribuicao, 4, 2)
                End If
            End If

            ' Field 7 is dd/mm/yyyy; characters 1–2, 4–5 and 7–10 give the eight digits ddmmyyyy
            ' that funAtualizaRetornoDoTJ and the log entries use.
            locDtDistribuicao = Mid(locValores(7), 1, 2) _
                                & Mid(locValores(7), 4, 2) _
                                & Mid(locValores(7), 7, 4)

            locMensagem = Val(locValores(8))

            ' Characters 5–8 of ddmmyyyy are the distribution year, which is recorded as the
            ' occurrence's year.
            If locDtDistribuicao Then
                locDTAnoCertidao = Mid(locDtDistribuicao, 5, 4)
            End If

            ' The record's fields are all in the form-level variables now; when
            ' funAtualizaRetornoDoTJ returns False it has already logged the reason.
            If Not funAtualizaRetornoDoTJ() Then
                locMensagemProblemasAtualizacao = True
                subAtualizaProcessoRejeitado()
            Else
                locMensagem = "Confirmado processo de ajuizamento da Certidão"
                locDtDistribuicao = (Mid(locDtDistribuicao, 1, 2)) & "/" & (Mid(locDtDistribuicao, 3, 2)) & "/" & (Mid(locDtDistribuicao, 5, 4))
                ' Only certificates with inOrigemDados 'I' are matched, and their process is found
                ' through its cdProcessoSP, not its local key.
                glbSQL = "SELECT * FROM Certidao,Processo " _
                         & "WHERE Certidao.cdProcesso = Processo.cdProcesso"
                glbSQL = glbSQL _
                         & " And Processo.cdProcessoSP = " & locCdProcesso
                glbSQL = glbSQL _
                         & " And Certidao.inOrigemDados = 'I' "
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAtualizaEntradaTJ) Then
                    funAtualizaReg_SP = False
                    Exit Function
                End If

                ' Each matching certificate gets one occurrence, and the first failure ends the
                ' run with False.
                Do Until snpAtualizaEntradaTJ.EOF

                    locMensagem = "Processo enviado para ajuizamento"

                    If Not funGravaOcorrenciaCertidao(Now, snpAtualizaEntradaTJ("dtAnoCertidao").Value, _
                                                      snpAtualizaEntradaTJ("nrCertidao").Value, _
                                                      locDTAnoCertidao, _
                                                      snpAtualizaEntradaTJ("cdProcesso").Value, _
                                                      Now, locnrDistribuicao, "", _
                                                      ModRotinas.enuOcorrenciaCertidao.ProcessoIncluidoFase, _
                                                      locMensagem, "M", glbDataBaseODBC) Then
                        funAtualizaReg_SP = False
                        Exit Function
                    End If

                    snpAtualizaEntradaTJ.MoveNext()

                Loop

            End If

        Loop
        ' Without problems the log holds only its header and is deleted after both files are
        ' closed; with problems the user is offered the log before the files are closed.
        If locContador > 0 Then
            If Not locMensagemProblemasAtualizacao Then
                lblSituacao.Caption = "Atualização ocorrida com sucesso!"
                FileClose6(locArqEntradaTJ)
                FileClose6(locArquivoLOG)
                Kill(locnomeArqLOG)
            Else
                lblSituacao.Caption = "Problemas na Atualização!"
                subPerguntaAbreLOG()
                FileClose6(locArqEntradaTJ)
                FileClose6(locArquivoLOG)
            End If
        Else
            ' Reached only when the file has no lines at all; the log is deleted, and the message
            ' names exprod.txt whichever file was chosen.
            supSMsgBox("O arquivo exprod.txt que está no diretório " & App6.Path & " está vazio!", vbExclamation)
            lblSituacao.Caption = "Problemas na Atualização!"
            FileClose6(locArqEntradaTJ)
            FileClose6(locArquivoLOG)
            Kill(locnomeArqLOG)
        End If

        ' Cleared so that the next import starts with a fresh log name and no pending problem.
        locnomeArqLOG = ""
        locMensagemProblemasAtualizacao = False

        funAtualizaReg_SP = True

        Exit Function

funImportaReg2_SP_Erro:
        ' Both the input and the log are closed before the error is reported.
        FileClose6(locArqEntradaTJ)
        FileClose6(locArquivoLOG)
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Screen6.MousePointer = vbDefault
        End Select

    End Function

    ''' <summary>Asks whether to open the log of the TJ return's problems, and opens it with its associated program.</summary>
    Private Sub subPerguntaAbreLOG()
        If supFMsgBox("ATENÇÃO! Ocorreram problemas no arquivo de retorno do TJ. Um arquivo de LOG foi gerado com o nome " & _
            locnomeArqLOG & " no diretório " & App6.Path & ". Deseja abrir este arquivo agora?", _
            vbQuestion + vbYesNo, 0) = vbYes Then
            Screen6.MousePointer = vbHourglass
            ' The log opens in the program associated with its extension, and the hourglass shows
            ' while that program starts.
            funChamaAplicativoAssociado(Me, locnomeArqLOG, 0)
            Screen6.MousePointer = vbDefault
        End If
    End Sub

    ''' <summary>
    ''' Imports the RJ return file (retexecfiscal&lt;município TJ&gt;_&lt;envio&gt;.txt): the shipment that
    ''' frmGeraExecucaoFiscal.funGeraRJ wrote, fixed-width and typed in column 1, with the court's answer in
    ''' each process record (type 2): process code (2, 10), vara (20, 5), distribuição ddmmyyyy (25, 8),
    ''' número da distribuição (65, 20), cartório (85, 5) and a rejection message (90, 100). A process with a
    ''' message is rejected and logged with its certificates; the others go through funAtualizaRetornoDoTJ,
    ''' and each of their certificates gets its occurrence. The trailer (type 9) must count the records of
    ''' types 2, 3 and 4 (2, 6 each). Each process is applied in its own transaction.
    ''' </summary>
    Public Function funAtualizaReg_RJ() As Boolean

        On Error GoTo funAtualizaReg_RJ_Erro

        Dim snpCertidao As DAORecordset
        ' Counters per record type; only indexes 2, 3 and 4 are used, to be compared with the
        ' trailer.
        Dim locQtRegistros(4) As Integer
        Dim locTipo As Short
        ' Lines read: 0 means an empty file.
        Dim locContador As Double

        If Not funAbreArquivoLOG() Then
            funAtualizaReg_RJ = False
            Exit Function
        End If

        locTipoLeiaute = Enum_Leiaute.RJ

        locArqEntradaTJ = FreeFile6(0)
        FileOpen6(locArqEntradaTJ, mskCaminhoArqImportacao.Text, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)

        Do While Not EOF6(locArqEntradaTJ)

            ' Padded to the layout's width, so short lines read blank fields.
            locLinha = FileLineInput6(locArqEntradaTJ) & locVazio
            locContador = locContador + 1
            ' Val of the first column; a blank or non-digit gives 0, which no Case handles, so
            ' lines of other types are skipped.
            locTpRegistro = Val(Strings.Left(locLinha, 1))

            Select Case locTpRegistro
                Case 2
                    locQtRegistros(2) = locQtRegistros(2) + 1
                    locCdProcesso = Val(Mid(locLinha, 2, 10))
                    locdtInclusao = Mid(locLinha, 12, 8)
                    locCdVara = Val(Mid(locLinha, 20, 5))
                    locDtDistribuicao = Trim(Mid(locLinha, 25, 8))
                    ' The value of the cause comes in cents: fifteen digits reading
                    ' 000000000012345 give 123.45.
                    locVlCausa = Val(Mid(locLinha, 33, 15)) / 100
                    locMoeda = Val(Mid(locLinha, 48, 2))
                    locQtUfir = Val(Mid(locLinha, 50, 15))
                    locnrDistribuicao = Trim(Mid(locLinha, 65, 20))
                    locnrCartorio = Val(Mid(locLinha, 85, 5))
                    locMensagem = Trim(Mid(locLinha, 90, 100))

                    ' A non-blank message means the court rejected the process: its certificates
                    ' and the message are logged, and funAtualizaRetornoDoTJ is not called.
                    If locMensagem <> "" Then
                        subGravaLOGRetornoTJ()
                        locMensagemProblemasAtualizacao = True
                        subAtualizaProcessoRejeitado()
                    ElseIf Not funAtualizaRetornoDoTJ() Then
                        locMensagemProblemasAtualizacao = True
                        subAtualizaProcessoRejeitado()
                    Else
                        ' Unlike SP, the certificates are found directly by the local process code
                        ' from the file.
                        glbSQL = "SELECT dtAnoCertidao, nrCertidao FROM Certidao WHERE cdProcesso = " & locCdProcesso
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpCertidao) Then
                            funAtualizaReg_RJ = False
                            Exit Function
                        End If
                        Do Until snpCertidao.EOF
                            If Not funGravaOcorrenciaCertidao(Now, snpCertidao("dtAnoCertidao").Value, _
                                                              snpCertidao("nrCertidao").Value, _
                                                              Mid(locDtDistribuicao, 5, 4), _
                                                              locCdProcesso, _
                                                              Now, locnrDistribuicao, "", _
                                                              ModRotinas.enuOcorrenciaCertidao.ProcessoIncluidoFase, _
                                                              "Processo enviado para ajuizamento", "M", glbDataBaseODBC) Then
                                snpCertidao.Close()
                                funAtualizaReg_RJ = False
                                Exit Function
                            End If
                            snpCertidao.MoveNext()
                        Loop
                        snpCertidao.Close()
                    End If

                Case 3, 4
                    ' Types 3 and 4 are only counted, and their contents are not read.
                    locQtRegistros(locTpRegistro) = locQtRegistros(locTpRegistro) + 1

                Case 9
                    For locTipo = 2 To 4
                        ' For type t the count sits in the six columns starting at 2 + (t - 2) *
                        ' 6: type 2 at columns 2–7, type 3 at 8–13 and type 4 at 14–19. A trailer
                        ' reading 000005000010000000 passes for five type 2 lines, ten type 3
                        ' lines and no type 4 lines.
                        If Val(Mid(locLinha, 2 + (locTipo - 2) * 6, 6)) <> locQtRegistros(locTipo) Then
                            subGravaLOGQtdeRegInvalido(locTipo)
                            locMensagemProblemasAtualizacao = True
                        End If
                    Next
            End Select

        Loop

        ' Both files are closed before the log is deleted or offered, so the program that opens it
        ' sees every entry.
        FileClose6(locArqEntradaTJ)
        FileClose6(locArquivoLOG)
        If locContador > 0 Then
            If Not locMensagemProblemasAtualizacao Then
                lblSituacao.Caption = "Atualização ocorrida com sucesso!"
                Kill(locnomeArqLOG)
            Else
                lblSituacao.Caption = "Problemas na Atualização!"
                subPerguntaAbreLOG()
            End If
        Else
            ' The file is named by the text after the last backslash of the chosen path.
            supSMsgBox("O arquivo " & Mid(mskCaminhoArqImportacao.Text, InStrRev(mskCaminhoArqImportacao.Text, "\") + 1) & _
                       " que está no diretório " & App6.Path & " está vazio!", vbExclamation)
            lblSituacao.Caption = "Problemas na Atualização!"
            Kill(locnomeArqLOG)
        End If

        locnomeArqLOG = ""
        locMensagemProblemasAtualizacao = False

        ' True means the run finished, with or without rejected records; False is kept for
        ' failures that stop it.
        funAtualizaReg_RJ = True

        Exit Function

funAtualizaReg_RJ_Erro:
        FileClose6(locArqEntradaTJ)
        FileClose6(locArquivoLOG)
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Screen6.MousePointer = vbDefault
        End Select
    End Function

    ''' <summary>
    ''' Returns False, after telling the user, when some Processo already stores parRetorno as its
    ''' nrRetornoTJ. funAtualizaRetornoDoTJ writes that number on every RJ process it updates, so a
    ''' shipment can be applied once.
    ''' </summary>
    Public Function funVerificaRetorno(ByVal parRetorno As Integer) As Boolean

        'Esta rotina visa impedir que um arquivo ja importado
        'possa ser importado novamente

        On Error GoTo funVerificaRetorno_Err

        Dim locSQL As String

        locSQL = "Select nrRetornoTj from Processo where " _
                 & "nrRetornoTJ = " & parRetorno

        funVerificaRetorno = False
        ' The query result is read through glbSnapShot; a positive return from this call is raised
        ' as error 32000 and goes to the handler.
        If supCreateRecordset(locSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then
            Err.Raise(32000)
        End If

        ' Any row means that some process already came from this shipment number.
        If Not glbSnapShot.EOF Then
            supSMsgBox("Este arquivo já foi importado!", vbExclamation)
            glbSnapShot.Close()
            Exit Function
        Else
            glbSnapShot.Close()
        End If

        funVerificaRetorno = True

        Exit Function

funVerificaRetorno_Err:
        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Function

    ''' <summary>
    ''' Sets inRejeitadoTJ to "S" on the process of the current record, using the same key that
    ''' funAtualizaRetornoDoTJ uses; the caller has already logged the reason. A failed statement
    ''' ends the routine without a message.
    ''' </summary>
    Public Sub subAtualizaProcessoRejeitado()

        On Error GoTo subAtualizaProcessoRejeitado_Erro

        glbSQL = "UPDATE Processo SET "

        'Marca como processo problemático:
        glbSQL = glbSQL & "inRejeitadoTJ = """ & "S" & """"

        ' For SP the file's code is not the local key: the process is the one of the certificate,
        ' as funAtualizaRetornoDoTJ finds it.
        If locSGUFMunicipio <> "SP" Then
            glbSQL = glbSQL _
                     & " WHERE cdProcesso = " & locCdProcesso
        Else
            glbSQL = glbSQL _
                     & " WHERE cdProcesso = (select cdProcesso from certidao where nrCertidao = " & locNrCertidao _
                     & " and dtAnoCertidao = " & locAnoCertidao & ")"
        End If
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Sub
        End If

        Exit Sub

subAtualizaProcessoRejeitado_Erro:

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Screen6.MousePointer = vbDefault
        End Select

    End Sub

    'Esta rotina faz um log
    Public Sub subGravaLOGQtdeRegInvalido(ByVal PTipoRegistro As Short)

        ' Writes a two-line entry naming the record type whose trailer count differs from the
        ' lines read; funAtualizaReg_RJ calls it only with 2, 3 or 4.
        On Error GoTo subGravaLOGQtdeRegInvalido_Err

        If PTipoRegistro = 2 Then
            locRegistro = "Tipo de Registro 2" & vbNewLine
            locRegistro = locRegistro & "Problemas no Registro Tipo 2. A quantidade de registros é inválida!" & vbNewLine
        ElseIf PTipoRegistro = 3 Then
            locRegistro = "Tipo de Registro 3" & vbNewLine
            locRegistro = locRegistro & "Problemas no Registro Tipo 3. A quantidade de registros é inválida!" & vbNewLine
        ElseIf PTipoRegistro = 4 Then
            locRegistro = "Tipo de Registro 4" & vbNewLine
            locRegistro = locRegistro & "Problemas no Registro Tipo 4. A quantidade de registros é inválida!" & vbNewLine
        End If

        FilePrintLine6(locArquivoLOG, locRegistro)

        Exit Sub

subGravaLOGQtdeRegInvalido_Err:

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Screen6.MousePointer = vbDefault
        End Select

    End Sub

    'Esta rotina faz um log
    Public Sub subGravaLOGJaExisteValoresNoSistema()

        ' Writes the entry for a process that already holds court data, so its update was refused;
        ' the vara is shown by name for SAJPG5 and by code otherwise.
        On Error GoTo subGravaLOGNaoExisteValoresNoSistema_Err

        locRegistro = "Código do Processo....: " & locCdProcesso & vbNewLine

        If locTipoLeiaute = Enum_Leiaute.SAJPG5 Then
            locRegistro = locRegistro & "Nome da Vara..........: " & locNmVara & vbNewLine
        Else
            locRegistro = locRegistro & "Código da Vara........: " & locCdVara & vbNewLine
        End If

        locRegistro = locRegistro & "Data da Distribuição..: " & locDtDistribuicao & vbNewLine
        locRegistro = locRegistro & "Número de Distribuição: " & locnrDistribuicao & vbNewLine
        locRegistro = locRegistro _
                      & "Ocorrência encontrada.: Registro não pode ser atualizado, pois" _
                      & " o Órgão ou a Vara ou o Número da Distribuição" _
                      & " ou a Data da Distribuição já foram informados." & vbNewLine

        locRegistro = locRegistro & vbNewLine
        FilePrintLine6(locArquivoLOG, locRegistro)

        Exit Sub

subGravaLOGNaoExisteValoresNoSistema_Err:

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Screen6.MousePointer = vbDefault
        End Select

    End Sub

    'Esta rotina faz um log
    Public Sub subGravaLOGRetornoTJ()

        ' Writes the entry for a process the RJ court rejected: each certificate of the process
        ' with its year and number, its person's code and name, and each debit cadastro behind it,
        ' followed by the court's message from locMensagem. Nothing is printed if one of the
        ' queries fails, because the routine leaves before the write.
        On Error GoTo subGravaLOGRetornoTJ_Err

        Dim snpDebitoCertidao As DAORecordset
        Dim snpCertidao As DAORecordset
        Dim snpPessoa As DAORecordset
        Dim locDsInscricao As String

        locRegistro = "Código do processo: " & locCdProcesso & vbNewLine

        'Pesquisa todos as certidões que podem ter sido afetadas pelo processo
        glbSQL = "SELECT dtAnoCertidao, nrCertidao, cdPessoa FROM Certidao "

        glbSQL = glbSQL _
                     & " WHERE cdprocesso = " & locCdProcesso

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpCertidao) Then
            Exit Sub
        End If

        Do Until snpCertidao.EOF

            locRegistro = locRegistro _
                          & "       Certidão:  "

            locRegistro = locRegistro _
                          & "Ano: " & snpCertidao("dtAnoCertidao").Value _
                          & "  "

            locRegistro = locRegistro _
                          & "Número: " & snpCertidao("nrCertidao").Value _
                          & vbNewLine

            glbSQL = "SELECT nmPessoa FROM Pessoa "

            glbSQL = glbSQL _
                       & " WHERE cdpessoa = " & snpCertidao("cdPessoa").Value

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoa) Then
                Exit Sub
            End If

            locRegistro = locRegistro _
                          & "   Pessoa: " & snpCertidao("cdPessoa").Value _
                          & " - " & snpPessoa("nmPessoa").Value _
                          & vbNewLine

            glbSQL = "SELECT cdTipoCadastro, nrCadastro FROM DebitoCertidao "

            glbSQL = glbSQL _
                     & " WHERE dtAnocertidao = " & snpCertidao("dtAnoCertidao").Value

            glbSQL = glbSQL _
                     & " AND nrcertidao = " & snpCertidao("nrCertidao").Value

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpDebitoCertidao) Then
                Exit Sub
            End If

            Do Until snpDebitoCertidao.EOF

                locRegistro = locRegistro _
                              & "              Inscrição: "

                ' cdTipoCadastro 1 reads as Imobiliário, 2 as Estabelecimento, and any other value
                ' as Taxas diversas.
                If snpDebitoCertidao("cdTipoCadastro").Value = 1 Then
                    locDsInscricao = "Imobiliário"
                ElseIf snpDebitoCertidao("cdTipoCadastro").Value = 2 Then
                    locDsInscricao = "Estabelecimento"
                Else
                    locDsInscricao = "Taxas diversas"
                End If

                locRegistro = locRegistro _
                              & " Tipo: " & snpDebitoCertidao("cdTipoCadastro").Value & " - " & locDsInscricao

                locRegistro = locRegistro _
                              & " Número: " & snpDebitoCertidao("nrCadastro").Value _
                              & vbNewLine


                snpDebitoCertidao.MoveNext()

            Loop

            ' Opened for this certidão only.
            snpPessoa.Close()

            snpDebitoCertidao.Close()

            snpCertidao.MoveNext()

        Loop

        locRegistro = locRegistro _
                      & "MENSAGEM DE ERRO: " & locMensagem & vbNewLine & vbNewLine
        ' The whole entry, with every certificate, goes to the log in a single print.
        FilePrintLine6(locArquivoLOG, locRegistro)

        snpCertidao.Close()

        Exit Sub

subGravaLOGRetornoTJ_Err:

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Screen6.MousePointer = vbDefault
        End Select

    End Sub

    'Esta rotina faz um log
    Public Sub subGravaLOGNaoExistenoSistema(ByVal PCAMPO As String)

        ' Writes the entry for a record that matches no local row: "Processo" when the process is
        ' missing, or "Vara" when no local vara matches the court's name (SAJPG5) or code.
        ' funAtualizaRetornoDoTJ passes only these two values.
        On Error GoTo subGravaLOGNaoExistenoSistema_Err

        If PCAMPO = "Processo" Then
            locRegistro = "Exercício.............: " & locAnProtocolo & vbNewLine
            locRegistro = locRegistro & "Código do Processo....: " & locCdProcesso & vbNewLine
            If locTipoLeiaute = Enum_Leiaute.SAJPG5 Then
                locRegistro = locRegistro & "Nome da Vara..........: " & locNmVara & vbNewLine
            Else
                locRegistro = locRegistro & "Código da Vara........: " & locCdVara & vbNewLine
            End If
            locRegistro = locRegistro & "Data da Distribuição..: " & locDtDistribuicao & vbNewLine
            locRegistro = locRegistro & "Número de Distribuição: " & locnrDistribuicao & vbNewLine
            locRegistro = locRegistro & "Ocorrência encontrada.: Registro não pode ser " & _
                          "atualizado porque este processo não consta no Sistema." & vbNewLine
            locRegistro = locRegistro & vbNewLine
        ElseIf PCAMPO = "Vara" Then
            If locTipoLeiaute = Enum_Leiaute.SAJPG5 Then
                locRegistro = "Exercício.............: " & locAnProtocolo & vbNewLine
                locRegistro = locRegistro & "Código do Processo....: " & locCdProcesso & vbNewLine
                locRegistro = locRegistro & "Nome da Vara..........: " & locNmVara & vbNewLine
                locRegistro = locRegistro & "Data da Distribuição..: " & locDtDistribuicao & vbNewLine
                locRegistro = locRegistro & "Número de Distribuição: " & locnrDistribuicao & vbNewLine
                locRegistro = locRegistro & "Ocorrência encontrada.: Registro não pode ser " & _
                              "atualizado, pois não consta no Sistema o nome da Vara do TJ " & locNmVara & "." & vbNewLine
                locRegistro = locRegistro & vbNewLine
            Else
                locRegistro = "Exercício.............: " & locAnProtocolo & vbNewLine
                locRegistro = locRegistro & "Código do Processo....: " & locCdProcesso & vbNewLine
                locRegistro = locRegistro & "Código da Vara........: " & locCdVara & vbNewLine
                locRegistro = locRegistro & "Data da Distribuição..: " & locDtDistribuicao & vbNewLine
                locRegistro = locRegistro & "Número de Distribuição: " & locnrDistribuicao & vbNewLine
                locRegistro = locRegistro & "Ocorrência encontrada.: Registro não pode ser " & _
                              "atualizado, pois não consta no Sistema o código da Vara do TJ " & locCdVara & "." & vbNewLine
                locRegistro = locRegistro & vbNewLine
            End If
        End If


        FilePrintLine6(locArquivoLOG, locRegistro)

        Exit Sub

subGravaLOGNaoExistenoSistema_Err:

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Screen6.MousePointer = vbDefault
        End Select

    End Sub

    ''' <summary>
    ''' Applies the court data of the current record to its local process and returns True only when
    ''' the update commits. The record must carry a vara (a name for SAJPG5, a code otherwise), a
    ''' non-zero distribution number and a date; the process must exist and must not already have
    ''' court data; and the court's vara must map to a local Vara row. Each failed check writes its
    ''' own log entry and returns False, and the caller then marks the process rejected.
    ''' </summary>
    Public Function funAtualizaRetornoDoTJ() As Boolean

        On Error GoTo funAtualizaRetornoDoTJ_Err

        Dim snpVaraExecFiscal As DAORecordset
        Dim snpProcesso As DAORecordset

        Dim loccdProcessoFiz As Integer

        funAtualizaRetornoDoTJ = False

        ' Val of a zero or blank vara code is 0, so a missing code is logged under "Vara".
        If locTipoLeiaute = Enum_Leiaute.RJ And Val(locCdVara) = 0 Then
            subGravaLOGNaoVoltouCampoTJ("Vara")
            Exit Function
        End If

        If locTipoLeiaute = Enum_Leiaute.PRODESP And Val(locCdVara) = 0 Then
            subGravaLOGNaoVoltouCampoTJ("Vara")
            Exit Function
        End If

        If locTipoLeiaute = Enum_Leiaute.SAJPG5 And locNmVara = "" Then
            subGravaLOGNaoVoltouCampoTJ("Vara")
            Exit Function
        End If

        ' A blank or non-numeric distribution number gives Val 0 and is refused as well.
        If Val(locnrDistribuicao) = 0 Then
            subGravaLOGNaoVoltouCampoTJ("nrDistribuicao")
            Exit Function
        End If

        If locDtDistribuicao = "" Then
            subGravaLOGNaoVoltouCampoTJ("dtDistribuicao")
            Exit Function
        End If

        ' For SP the local process is the one that owns the certificate of the record's year and
        ' number; when no certificate matches, the key stays 0 and the lookup below finds no
        ' process to update.
        If locSGUFMunicipio = "SP" Then
            glbSQL = "select cdProcesso from certidao " _
                     & "where nrCertidao = " & locNrCertidao _
                     & " and dtAnoCertidao = " & locAnoCertidao
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) Then
                Exit Function
            Else
                If Not snpProcesso.EOF Then loccdProcessoFiz = snpProcesso("cdProcesso").Value
            End If
            snpProcesso.Close()
            glbSQL = "SELECT cdprocesso, cdOrgao, cdVara, " _
                     & "nrDistribuicao, dtDistribuicao from Processo "

            glbSQL = glbSQL _
                     & " WHERE cdprocesso = " & loccdProcessoFiz
        Else
            glbSQL = "SELECT cdprocesso, cdOrgao, cdVara, " _
                     & "nrDistribuicao, dtDistribuicao from Processo WHERE cdprocesso = " & locCdProcesso
        End If

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) Then
            Exit Function
        Else
            If snpProcesso.EOF Then
                subGravaLOGNaoExistenoSistema("Processo")
                Exit Function
            End If
            ' Each of the four court fields is compared with the text "Null"; a process where any
            ' comparison differs is logged as already filled and is not updated.
            If snpProcesso("cdOrgao").Value <> "Null" _
               Or snpProcesso("cdVara").Value <> "Null" _
               Or snpProcesso("nrDistribuicao").Value <> "Null" _
               Or snpProcesso("dtDistribuicao").Value <> "Null" Then

                subGravaLOGJaExisteValoresNoSistema()
                Exit Function

            End If
        End If

        snpProcesso.Close()

        ' SAJPG5 matches the vara by description, without regard to case and with quotes doubled;
        ' the other layouts match the court's code against Vara.cdServentiaTJ. Either way, the
        ' local cdOrgao and cdVara are what get stored.
        If locTipoLeiaute = Enum_Leiaute.SAJPG5 Then
            glbSQL = "SELECT TOP 1 * from Vara " _
                     & "WHERE Upper(dsVara) = '" & Replace(UCase(locNmVara), "'", "''") & "'"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpVaraExecFiscal) Then
                Exit Function
            End If

            If snpVaraExecFiscal.EOF Then
                subGravaLOGNaoExistenoSistema("Vara")
                Exit Function
            Else
                locCdOrgaoExecFiscal = snpVaraExecFiscal("cdOrgao").Value
                loccdVaraExecFiscal = snpVaraExecFiscal("cdVara").Value
            End If
            snpVaraExecFiscal.Close()
        Else
            glbSQL = "SELECT * from Vara " _
                     & "WHERE cdServentiaTJ = " & locCdVara

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpVaraExecFiscal) Then
                Exit Function
            End If

            If snpVaraExecFiscal.EOF Then
                subGravaLOGNaoExistenoSistema("Vara")
                Exit Function
            Else
                locCdOrgaoExecFiscal = snpVaraExecFiscal("cdOrgao").Value
                loccdVaraExecFiscal = snpVaraExecFiscal("cdVara").Value
            End If
            snpVaraExecFiscal.Close()
        End If

        ' The UPDATE runs in its own transaction and is rolled back when the statement fails, so
        ' each process is applied on its own. The date digits ddmmyyyy are masked to dd/mm/yyyy
        ' and then formatted as MM/DD/YYYY between # marks; the distribution number is quoted with
        ' its quotes doubled; and inRejeitadoTJ is reset to "N".
        supBeginTrans()
        'Se existe a Vara do Executivo, atualiza o Cadastro de Processo:
        glbSQL = "UPDATE Processo SET "

        'Atualiza cdVara
        glbSQL = glbSQL & "cdVara = " & loccdVaraExecFiscal

        'Atualiza Data da Distribuição
        glbSQL = glbSQL & ", dtDistribuicao = #" & Format6(Format6(locDtDistribuicao, "00/00/0000", 0, 0), "MM/DD/YYYY", 0, 0) & "#"

        'Atualiza Número da Distribuição:
        glbSQL = glbSQL & ", nrDistribuicao = " & """" & Replace(locnrDistribuicao, """", """""") & """"


        'Atualiza cdOrgao:
        glbSQL = glbSQL & ", cdOrgao = " & locCdOrgaoExecFiscal

        'Marca como processo bem sucedido ao ajuizamento:
        glbSQL = glbSQL & ", inRejeitadoTJ = """ & "N" & """"

        'Atualiza nrRetornoTJ:
        If locNrRetorno = 0 Then
            ' SP runs set locNrRetorno to 0, which is stored as Null; an RJ run stores the file's
            ' shipment number, which funVerificaRetorno later looks for to block a second import.
            glbSQL = glbSQL & ", nrRetornoTJ = Null"

        Else
            glbSQL = glbSQL & ", nrRetornoTJ = " & locNrRetorno

        End If


        ' Same key as the lookup above: the file's code outside SP, and the certificate's process
        ' in SP.
        If locSGUFMunicipio <> "SP" Then
            glbSQL = glbSQL _
                     & " WHERE cdProcesso = " & locCdProcesso
        Else
            glbSQL = glbSQL _
                     & " WHERE cdprocesso = " & loccdProcessoFiz
        End If

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            supRollback()
            Exit Function
        End If
        supCommitTrans()

        funAtualizaRetornoDoTJ = True

        Exit Function

funAtualizaRetornoDoTJ_Err:

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Screen6.MousePointer = vbDefault
        End Select

    End Function

    ''' <summary>
    ''' Returns the form to its starting state: clears the problem flags and proposes the state's
    ''' default input path, retexecfiscal plus the TJ municipality code plus _NNN.txt for RJ, or
    ''' exprod.txt for SP. It then enables Importa only when supPermiteGravacao allows writing.
    ''' </summary>
    Private Sub subLimpaForm()

        If locSGUFMunicipio = "RJ" Then
            subMontaSQLMunicipioTJ()
            locProblemasAtualizacao = False
            locMensagemProblemasAtualizacao = False
            mskCaminhoArqImportacao.Text = (App6.Path _
                                            & If(Strings.Right(App6.Path, 1) = "\", "", "\") _
                                            & "retexecfiscal") _
                                           & snpMunicipioTJ("cdMunicipioTJ").Value _
                                           & "_NNN.txt"
            ' snpMunicipioTJ was opened by subMontaSQLMunicipioTJ and is closed once its code is
            ' read.
            loccdMunicipioPadrao = snpMunicipioTJ("cdMunicipioTJ").Value
            snpMunicipioTJ.Close()
        ElseIf locSGUFMunicipio = "SP" Then
            locProblemasAtualizacao = False
            locMensagemProblemasAtualizacao = False
            mskCaminhoArqImportacao.Text = (App6.Path _
                                            & If(Strings.Right(App6.Path, 1) = "\", "", "\") _
                                            & "exprod.txt")
        End If

        lblSituacao.Caption = ""
        lblSituacao.Refresh()
        sbbButtonBar.ButtonEnabled("Importa") = supPermiteGravacao(Me, False, False)

    End Sub

    ''' <summary>
    ''' Zeroes the record fields; sbbButtonBar_Grava calls it once per import, before the file is
    ''' read, not between records.
    ''' </summary>
    Public Sub subLimpaVariaveis()

        locTpRegistro = 0
        locCdProcesso = 0
        locdtInclusao = ""
        locCdVara = 0
        locDtDistribuicao = ""
        locVlCausa = 0
        locMoeda = 0
        locQtUfir = 0
        locnrDistribuicao = ""
        locnrCartorio = 0
        locMensagem = ""
        locnmExecutado = ""
        locnrCPF = ""
        locnrCGC = ""
        locnrRG = ""
        locOrgaoExpRG = ""
        locnmPai = ""
        locnmMae = ""
        locdtNascimento = ""
        locNaturalidade = ""
        locTpLogradouroTJ = 0
        locnmLogradouro = ""
        locnrLogradouro = ""
        locdsComplemento = ""
        locnmBairro = ""
        locnmCidade = ""
        locnrCEP = 0
        locUF = ""
        locNrCertidao = 0
        locAnoCertidao = 0
        locVlCertidao = 0
        locNatureza = 0
        locInscImovel = ""
        locnmDevedor = ""
        locTpLogradouroTJ = 0
        locnmLogradouro = ""
        locnrLogradouro = ""
        locdsComplemento = ""
        locnmBairro = ""
        locnmCidade = ""
        locUF = ""
        locProblemasAtualizacao = False

    End Sub

    ''' <summary>
    ''' Opens snpMunicipioTJ on the TJ code of the municipality set as default in ParametroSistema;
    ''' the caller reads the row and closes it.
    ''' </summary>
    Public Sub subMontaSQLMunicipioTJ()

        On Error GoTo subMontaSQLMunicipioTJ_Err

        'Monta a SQL principal:
        glbSQL = "SELECT Municipio.cdMunicipioTJ FROM Municipio "

        glbSQL = glbSQL _
                   & "INNER JOIN ParametroSistema ON "

        glbSQL = glbSQL _
                   & "Municipio.cdMunicipio = ParametroSistema.cdMunicipioPadrao"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpMunicipioTJ) Then
            Exit Sub
        End If

        Exit Sub

subMontaSQLMunicipioTJ_Err:

        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    Public Sub subGravaLOGNaoVoltouCampoTJ(ByVal PCAMPO As String)

        ' Writes the entry for a record whose court field came back empty: "Vara",
        ' "nrDistribuicao" or "dtDistribuicao", as funAtualizaRetornoDoTJ passes them. For a
        ' missing vara, SAJPG5 reports the name and the other layouts the code.
        On Error GoTo subGravaLOGNaoVoltouCampoTJ_Err

        If PCAMPO = "Vara" Then
            If locTipoLeiaute = Enum_Leiaute.SAJPG5 Then
                locRegistro = "Código do Processo....: " & locCdProcesso & vbNewLine
                locRegistro = locRegistro & "Nome da Vara..........: " & locNmVara & vbNewLine
                locRegistro = locRegistro & "Data da Distribuição..: " & locDtDistribuicao & vbNewLine
                locRegistro = locRegistro & "Número de Distribuição: " & locnrDistribuicao & vbNewLine
                locRegistro = locRegistro & "Ocorrência encontrada.: Registro não pode ser " & _
                              "atualizado, pois não voltou do TJ o Nome da Vara." & vbNewLine
                locRegistro = locRegistro & vbNewLine
            Else
                locRegistro = "Código do Processo....: " & locCdProcesso & vbNewLine
                locRegistro = locRegistro & "Código da Vara........: " & locCdVara & vbNewLine
                locRegistro = locRegistro & "Data da Distribuição..: " & locDtDistribuicao & vbNewLine
                locRegistro = locRegistro & "Número de Distribuição: " & locnrDistribuicao & vbNewLine
                locRegistro = locRegistro & "Ocorrência encontrada.: Registro não pode ser " & _
                              "atualizado, pois não voltou do TJ o Código da Vara." & vbNewLine
                locRegistro = locRegistro & vbNewLine
            End If
        ElseIf PCAMPO = "nrDistribuicao" Then
            locRegistro = "Código do Processo....: " & locCdProcesso & vbNewLine
            If locTipoLeiaute = Enum_Leiaute.SAJPG5 Then
                locRegistro = locRegistro & "Nome da Vara..........: " & locNmVara & vbNewLine
            Else
                locRegistro = locRegistro & "Código da Vara........: " & locCdVara & vbNewLine
            End If
            locRegistro = locRegistro & "Data da Distribuição..: " & locDtDistribuicao & vbNewLine
            locRegistro = locRegistro & "Número de Distribuição: " & locnrDistribuicao & vbNewLine
            locRegistro = locRegistro & "Ocorrência encontrada.: Registro não pode ser " & _
                          "atualizado, pois não voltou do TJ o Número da Distribuição." & vbNewLine
            locRegistro = locRegistro & vbNewLine
        ElseIf PCAMPO = "dtDistribuicao" Then
            locRegistro = "Código do Processo....: " & locCdProcesso & vbNewLine
            If locTipoLeiaute = Enum_Leiaute.SAJPG5 Then
                locRegistro = locRegistro & "Nome da Vara..........: " & locNmVara & vbNewLine
            Else
                locRegistro = locRegistro & "Código da Vara........: " & locCdVara & vbNewLine
            End If
            locRegistro = locRegistro & "Data da Distribuição..: " & locDtDistribuicao & vbNewLine
            locRegistro = locRegistro & "Número de Distribuição: " & locnrDistribuicao & vbNewLine
            locRegistro = locRegistro & "Ocorrência encontrada.: Registro não pode ser " & _
                          "atualizado, pois não voltou do TJ a data da Distribuição." & vbNewLine
            locRegistro = locRegistro & vbNewLine
        End If

        FilePrintLine6(locArquivoLOG, locRegistro)

        Exit Sub

subGravaLOGNaoVoltouCampoTJ_Err:

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Screen6.MousePointer = vbDefault
        End Select

    End Sub


    ''' <summary>
    ''' Finds the next free log sequence for today. Every file named ret, then today's ddmmyyyy,
    ''' then anything, then .log is listed, and characters 12 and 13 of each name, just after the
    ''' eight date digits, are read as its sequence. The value from the last name listed, plus one,
    ''' is kept, so if that name's sequence is 07 the next log uses 08.
    ''' </summary>
    Public Sub subProximaSequenciaLOG()
        On Error GoTo subProximaSequenciaLOG_Erro

        Dim locPesquisaSequenciaTemp As String
        'Enquanto existir arquivo, aumenta a sequencia
        'log - não disponivel e à partir disto salva a primeira vez o log
        'com sequencia igual a 01
        locPesquisaSequenciaTemp = Dir6(locPath _
                                       & "ret" _
                                       & Format6(Now, "ddmmyyyy", 0, 0) _
                                       & "*.log", FileAttribute.Normal)
        Do While locPesquisaSequenciaTemp <> ""
            locSequenciaLOG = Mid(locPesquisaSequenciaTemp, 12, 2)
            locPesquisaSequenciaTemp = Dir6()
        Loop

        locSequenciaLOG += 1
        Exit Sub

subProximaSequenciaLOG_Erro:
        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' The Importa button arrives through OutrosEventos and runs the same path as Grava; an
    ''' exception there is shown as a message.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        'DESCRICAO:Trata eventos adicionados
        Try
            Select Case parEvento
                Case "Importa"
                    sbbButtonBar_Grava()
            End Select
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    'DESCRICAO:Programa o botão Grava, sem fçoes adicionais

    Sub sbbButtonBar_Grava() _
        Handles sbbButtonBar.Grava

        ' Runs one import: checks write permission and authorization, derives the RJ shipment
        ' number from the file name, prepares the shared fields and hands control to the state's
        ' reader.
        On Error GoTo sbbButtonBar_Grava_Err

        If Not supPermiteGravacao(Me, False, True) Then
            Exit Sub
        End If

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then
            Exit Sub
        End If

        If locSGUFMunicipio = "RJ" Then
            ' The number after the last "_" of the path names the shipment: a file named
            ' retexecfiscal123_45.txt gives Val("45.txt") = 45.
            locNrRetorno = Val(Mid(mskCaminhoArqImportacao.Text, InStrRev(mskCaminhoArqImportacao.Text, "_") + 1))
            If Not funVerificaRetorno(locNrRetorno) Then
                Exit Sub
            End If
        ElseIf locSGUFMunicipio = "SP" Then
            locNrRetorno = 0
        End If

        lblSituacao.Caption = ""
        lblSituacao.Caption = "Atualizando entradas do TJ..."
        lblSituacao.Refresh()

        ' The widest RJ field read ends at column 189, so 600 appended spaces cover any short
        ' line.
        locVazio = Space(600)

        'Inicializa as variaveis que armazenam os dados dos Registros
        'de Retorno:
        Call subLimpaVariaveis()

        'Determina qual estado tem layout:
        locSGUFMunicipio = ProcuraUFMunicipioPadrao()

        'Avalia qual o estado para importação:
        'Se RJ:
        Screen6.MousePointer = vbHourglass

        ' A state other than RJ or SP imports nothing; Form_Load already disables Importa for
        ' those states.
        If locSGUFMunicipio = "RJ" Then
            If Not funAtualizaReg_RJ() Then
                Exit Sub
            End If
        Else
            If locSGUFMunicipio = "SP" Then
                If Not funAtualizaReg_SP() Then
                    Exit Sub
                End If
            Else
                'Se qualquer outra UF:
            End If
        End If

        Screen6.MousePointer = vbDefault

        Exit Sub

sbbButtonBar_Grava_Err:

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Screen6.MousePointer = vbDefault
        End Select

    End Sub

    Sub sbbButtonBar_Limpa() _
        Handles sbbButtonBar.Limpa

        Call subLimpaForm()
        Call supVoltaCampo(mskCaminhoArqImportacao)

    End Sub

    ''' <summary>
    ''' Centres the form, then closes it when no ParametroSistema row or no cdMunicipioPadrao
    ''' exists. A known state other than SP or RJ keeps the form open but disables the path and both
    ''' buttons, and RJ also requires the municipality's cdMunicipioTJ, which its file names carry.
    ''' It ends with subLimpaForm to propose the default path.
    ''' </summary>
    Sub Form_Load()

        On Error GoTo Form_Load_Err

        Screen6.MousePointer = vbHourglass

        'Coloca o Help Contex Id em cada objeto:
        subPoeHelpContexIdObjetos(Me)

        'Atribui as permissões aos botões para este form
        supAtribuiPermissaoBotoes(Me)

        'Programa as Label Transparentes
        Call supTornaLabelTransparente(Me)


        'Centraliza o Form
        Me.Top = (mdiPrincipal.ScaleHeight / 2) - (Me.Height / 2)
        Me.Left = (mdiPrincipal.ScaleWidth / 2) - (Me.Width / 2)

        'Carrega a SQL 
        glbSQL = "SELECT * from ParametroSistema"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpParametroSistema) Then
            Exit Sub
        End If

        ' Without a parameter row, the form closes at once.
        If snpParametroSistema.EOF Then
            supSMsgBox("O Sistema não está Customizado!", vbExclamation)
            Screen6.MousePointer = vbDefault
            snpParametroSistema.Close()
            Unload6(Me)
            Exit Sub
        End If

        If IsNull(snpParametroSistema("cdMunicipioPadrao")) Then
            supSMsgBox("Código do Município Padrão não informado na Customização!", vbExclamation)
            Screen6.MousePointer = vbDefault
            snpParametroSistema.Close()
            Unload6(Me)
            Exit Sub
        End If
        locSGUFMunicipio = ProcuraUFMunicipioPadrao()

        ' An empty state skips the layout message and leaves the controls as subLimpaForm sets
        ' them.
        If locSGUFMunicipio <> "" Then
            If locSGUFMunicipio = "SP" Or locSGUFMunicipio = "RJ" Then
                lblMsgEstado.Caption = "O arquivo será atualizado de acordo com layout deste Estado: " & ProcuraSgUF(locSGUFMunicipio)
            Else
                lblMsgEstado.Caption = "O arquivo não será atualizado, visto que este Estado (" & _
                                       ProcuraSgUF(locSGUFMunicipio) & "), não dispõe de layout próprio."
                Screen6.MousePointer = vbDefault
                snpParametroSistema.Close()
                sbbButtonBar.ButtonEnabled("Importa") = False
                mskCaminhoArqImportacao.Enabled = False
                sbbButtonBar.ButtonEnabled("Limpa") = False
                Exit Sub
            End If
        End If

        If locSGUFMunicipio = "RJ" Then

            'recupera o municipio Fluminense:
            glbSQL = "SELECT cdMunicipioTJ from Municipio "

            glbSQL = glbSQL _
                     & "WHERE cdMunicipio = " & snpParametroSistema("cdMunicipioPadrao").Value

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpMunicipioTJ) Then
                Exit Sub
            End If

            ' RJ file names carry this code, so the form closes when it is missing.
            If IsNull(snpMunicipioTJ("cdMunicipioTJ")) Then
                supSMsgBox("Código do Municipio do TJ não informado!", vbExclamation)
                Screen6.MousePointer = vbDefault
                snpMunicipioTJ.Close()
                snpParametroSistema.Close()
                Unload6(Me)
                Exit Sub
            End If

            snpMunicipioTJ.Close()

        End If


        snpParametroSistema.Close()

        'Limpa todos os controles do formulário
        Call subLimpaForm()

        Screen6.MousePointer = vbDefault

        Exit Sub

Form_Load_Err:

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Screen6.MousePointer = vbDefault
        End Select

    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)

    End Sub

    ''' <summary>
    ''' Shows the shared file dialog filtered to the state's pattern, retexecfiscal*_*.txt for RJ or
    ''' exprod.txt for SP, and takes its folder and file name as the path.
    ''' </summary>
    Private Sub mskCaminhoArqImportacao_ClickButton() Handles mskCaminhoArqImportacao.ButtonClick

        Load6(modSUFORMS.frmCaminhoArquivo)
        If locSGUFMunicipio = "RJ" Then
            subMontaSQLMunicipioTJ()
            modSUFORMS.frmCaminhoArquivo.filArquivo.Pattern = "retexecfiscal*_*.txt"
            modSUFORMS.frmCaminhoArquivo.Caption = "Localização do arquivo de atualização de entradas do TJ"
            modSUFORMS.frmCaminhoArquivo.lblArquivo.Enabled = False
            modSUFORMS.frmCaminhoArquivo.filArquivo.Enabled = True
            modSUFORMS.frmCaminhoArquivo.lblNmArquivo.Caption = ""
            modSUFORMS.frmCaminhoArquivo.Show(vbModal, Nothing)
            mskCaminhoArqImportacao.Text = Trim(modSUFORMS.frmCaminhoArquivo.dirDiretorio.Path) _
                                           & "\" _
                                           & modSUFORMS.frmCaminhoArquivo.filArquivo.FileName
            Call supVoltaCampo(mskCaminhoArqImportacao)
        ElseIf locSGUFMunicipio = "SP" Then
            modSUFORMS.frmCaminhoArquivo.filArquivo.Pattern = "exprod.txt"
            modSUFORMS.frmCaminhoArquivo.Caption = "Localização do arquivo de atualização de entradas do TJ"
            modSUFORMS.frmCaminhoArquivo.lblArquivo.Enabled = False
            modSUFORMS.frmCaminhoArquivo.filArquivo.Enabled = True
            modSUFORMS.frmCaminhoArquivo.lblNmArquivo.Caption = ""
            modSUFORMS.frmCaminhoArquivo.Show(vbModal, Nothing)
            mskCaminhoArqImportacao.Text = Trim(modSUFORMS.frmCaminhoArquivo.dirDiretorio.Path) _
                                           & "\" _
                                           & modSUFORMS.frmCaminhoArquivo.filArquivo.FileName
            Call supVoltaCampo(mskCaminhoArqImportacao)
        End If

        Unload6(modSUFORMS.frmCaminhoArquivo)

    End Sub

    ''' <summary>
    ''' When the field is empty on entry, proposes the state's default file; for RJ this is
    ''' retexecfiscal plus the TJ municipality code plus .txt, without the shipment suffix that
    ''' subLimpaForm adds.
    ''' </summary>
    Private Sub mskCaminhoArqImportacao_Enter() Handles mskCaminhoArqImportacao.Enter

        If locSGUFMunicipio = "RJ" Then
            subMontaSQLMunicipioTJ()
            If Trim(mskCaminhoArqImportacao.Text) = "" Then
                mskCaminhoArqImportacao.Text = (App6.Path _
                                                & If(Strings.Right(App6.Path, 1) = "\", "", "\") _
                                                & "retexecfiscal") _
                                               & snpMunicipioTJ("cdMunicipioTJ").Value _
                                               & ".txt"
            End If
            snpMunicipioTJ.Close()
        ElseIf locSGUFMunicipio = "SP" Then
            If Trim(mskCaminhoArqImportacao.Text) = "" Then
                mskCaminhoArqImportacao.Text = (App6.Path _
                                                & If(Strings.Right(App6.Path, 1) = "\", "", "\") _
                                                & "exprod.txt")
            End If
        End If

    End Sub

    Private Sub mskCaminhoArqImportacao_Leave() Handles mskCaminhoArqImportacao.Leave

        On Error GoTo mskCaminhoArqImportacao_Err

        If Not supValidaCampo(mskCaminhoArqImportacao) Then
            Exit Sub
        End If

        If Not supCampoPreenchido(mskCaminhoArqImportacao) Then
            Exit Sub
        End If
        ' From here on, errors are not trapped, so a failure in Dir6 is read from Err.Number: 68
        ' and 76 are the standard errors for an unavailable device and a path not found.
        On Error Resume Next

        If Dir6(mskCaminhoArqImportacao.Text, FileAttribute.Normal) = "" Then
            If Err.Number = 68 Or Err.Number = 76 Then
                supSMsgBox("O caminho não está disponível!", vbExclamation)
            Else
                supSMsgBox("A Localização indicada é inválida. Tente Novamente!", vbExclamation)
            End If
            Call supVoltaCampo(mskCaminhoArqImportacao)
            Exit Sub
        Else
            ' For RJ, the shipment number is checked as soon as the field is left, and
            ' sbbButtonBar_Grava repeats the check before importing.
            If locSGUFMunicipio = "RJ" Then
                locNrRetorno = Val(Mid(mskCaminhoArqImportacao.Text, InStrRev(mskCaminhoArqImportacao.Text, "_") + 1))
                If Not funVerificaRetorno(locNrRetorno) Then
                    Exit Sub
                End If
            End If
        End If

        Exit Sub

mskCaminhoArqImportacao_Err:
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Screen6.MousePointer = vbDefault
        End Select

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
