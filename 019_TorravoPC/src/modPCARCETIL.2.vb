' Moves certificate occurrence data between the database and text files, each run inside a
' transaction. funGeraMovArrecadacao opens an output file for funGeraMovimentos, then either
' copies the rows marked 'G' into a second database named in an INI file and raises a shared
' version counter, or deletes those rows, and records the run in OcorrenciaCertidaoAtualizacao
' under the number from funProximaSequencia. funImportaCertidoesAR checks the system parameters
' and the file's version header, then passes each block of lines starting with "1" to
' subTrataBlocoCertidao while a .log file collects problems. funRetornoJuridico feeds each record
' of a return file to subGeraRegDetalhe and writes a trailer to an output file, rolling back and
' deleting that output on cancel or error. The functions share state through module-level
' variables and glbSQL, and each one sets glbDataBaseODBC_xxJALBENIA from its parameter before
' querying.
Imports VBLibrary
Imports LannoLia

Imports VB6 = VisualBasic6_Support

Partial Module modPCARCETIL

#Region "DECLARECOES PARA GERAR MOVIMENTOS"
    ''' <summary>
    ''' Must equal characters 2 to 5 of the first line of an import file, or funImportaCertidoesAR
    ''' rejects the file.
    ''' </summary>
    Public Const VERSAO_IMPORTA_CERTIDOES As String = "0003"
#End Region

#Region "DECLARACOES PARA IMPORTACAO DE CERTIDOES DE DIVIDA ATIVA"

#End Region


#Region "FUNCOES - PROCEDIMENTOS - GERA MOVIMENTOS"

    ''' <summary>
    ''' Returns 0 (False) on any failure and -1 (True) on success. Failures after the transaction
    ''' starts go to lblErro, which rolls back and deletes the output file.
    ''' </summary>
    Public Function funGeraMovArrecadacao(ByVal parDatabaseODBC As DAODatabase, ByVal pnmArquivoImportacao As String, ByVal pinIntegracao As Boolean, Optional ByVal pnmIni As String = "", Optional ByVal pnmSecao As String = "") As Short
        Dim lognmarq As String = ""
        glbDataBaseODBC_xxJALBENIA = parDatabaseODBC
        funGeraMovArrecadacao = False

        ' The single-user check runs only when no INI file is passed. Exiting here happens before
        ' the transaction starts, so nothing needs to be rolled back.
        If pnmIni = "" Then
            If Not funVerificaUnicoUsuario() Then
                Exit Function
            End If
        End If

        supBeginTrans()

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'Verifica se existem registros com inMovimento = 'G'
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        glbSQL = "SELECT * FROM OcorrenciaCertidao WHERE inMovimento = 'G'"
        If Not supCreateRecordset(glbSQL, 512, glbDatabase,
                              glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT,
                              glbPlataforma, snpOcorrenciaCertidao) Then
            GoTo lblErro
        End If
        ' Rows still marked 'G' here are left over from an earlier run that did not finish.
        ' Setting them back to 'M' lets this run pick them up again, as the message tells the
        ' user.
        If Not snpOcorrenciaCertidao.EOF Then
            supSMsgBox("Ocorreram problemas na Geração anterior. Os " _
                     & "registros que não foram gerados anteriormente, " _
                     & "serão gerados nesta remessa!", vbExclamation)
            glbSQL = "UPDATE OcorrenciaCertidao SET inMovimento = 'M' " _
                     & "WHERE inMovimento = 'G'"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase,
                                  glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE,
                                  glbPlataforma) Then
                snpOcorrenciaCertidao.Close()
                GoTo lblErro
            End If
        End If
        snpOcorrenciaCertidao.Close()

        ' Taken before any insert, so the number that is written at the end is one more than the
        ' highest nrArquivo already stored.
        locSequencia = funProximaSequencia()
        lognmarq = pnmArquivoImportacao
        ' FreeFile6 picks an unused file number. OpenMode.Output creates the file, or empties it
        ' if it already exists.
        locArquivo = VB6FileMethods.FreeFile6(0)
        VB6FileMethods.FileOpen6(locArquivo, lognmarq, OpenMode.Output, OpenAccess.Default,
                                 OpenShare.Default, -1)

        '''''''''''''''''''''''''''''''''''''''
        'Gera movimentos
        '''''''''''''''''''''''''''''''''''''''
        If Not funGeraMovimentos() Then
            GoTo lblErro
        End If

        '''''''''''''''''''''''''''''''''''''''
        'Se for integração gera movimentos
        '''''''''''''''''''''''''''''''''''''''
        Dim lognmBase As String = ""
        ' The 'G' rows are then either copied out and moved to 'H' (integration) or deleted
        ' (return). Both paths end with no 'G' rows, so the check at the start of the next run
        ' finds nothing.
        If pinIntegracao Then
            If pnmIni = "" Then
                ' With no INI given, the default file PCCETIL.INI and section INTEGRACAOAR are
                ' used. funLeNmBase returns a prefix such as "BASEX.dbo." that qualifies the other
                ' database's tables.
                lognmBase = funLeNmBase("PCCETIL.INI", "INTEGRACAOAR")
            Else
                lognmBase = funLeNmBase(pnmIni, pnmSecao)
            End If
            ' An empty prefix means the DATABASE key was missing, and funLeNmBase has already
            ' shown the message.
            If lognmBase = "" Then
                GoTo lblErro
            End If
            ''''''''''''''''''''''''''''''''''''''''''
            '   Ocorrencia Certidao AR x PC
            ''''''''''''''''''''''''''''''''''''''''''
            glbSQL = "INSERT INTO " & lognmBase & "OcorrenciaCertidaoARPC (dtInclusao, dtAnoCertidao, " _
                     & "nrCertidao, anDistribuicao, " _
                     & "cdProcesso, dtOcorrencia, nrDistribuicao, nrOAB, " _
                     & "cdOcorrencia, dsOcorrencia, inMovimento) " _
                     & "(SELECT dtInclusao, dtAnoCertidao, nrCertidao, " _
                     & "anDistribuicao, cdProcesso, " _
                     & "dtOcorrencia, nrDistribuicao, nrOAB, " _
                     & "cdOcorrencia, dsOcorrencia, 'H' as inMovimento " _
                     & "FROM OcorrenciaCertidao " _
                     & "WHERE inMovimento = 'G')"
            ' Copies every 'G' row into the other database with inMovimento forced to 'H'. This
            ' runs before the local rows are relabelled, because the SELECT finds them by their
            ' 'G' mark.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase,
                                  glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE,
                                  glbPlataforma) Then
                GoTo lblErro
            End If

            ''''''''''''''''''''''''''''''''''''''''''
            'Incrementa Versao Integracao
            ''''''''''''''''''''''''''''''''''''''''''
            glbSQL = "UPDATE " & lognmBase & "ParametrosARcetil SET nrVersaoIntegracaoPC = (" _
                     & "SELECT nrVersaoIntegracaoAR + 1 FROM ParametroSistema)"
            ' The remote counter is set from the local value plus one before the local value is
            ' raised, so both end equal. For example, a local value of 7 sets the remote one to 8,
            ' and the next statement also makes the local one 8.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase,
                                  glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE,
                                  glbPlataforma) Then
                GoTo lblErro
            End If
            glbSQL = "UPDATE ParametroSistema SET nrVersaoIntegracaoAR = nrVersaoIntegracaoAR + 1"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase,
                                  glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE,
                                  glbPlataforma) Then
                GoTo lblErro
            End If

            ''''''''''''''''''''''''''''''''''''''''''
            '   Atualiza marcacao da tabela OcorrenciaCertidao de exportada G(geracao)->H(historico)
            ''''''''''''''''''''''''''''''''''''''''''
            glbSQL = "UPDATE OcorrenciaCertidao SET inMovimento = 'H' " _
                     & "WHERE inMovimento = 'G'"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase,
                                  glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE,
                                  glbPlataforma) Then
                GoTo lblErro
            End If
            ''''''''''''''''''''''''''''''''''''''''''
        Else
            ''''''''''''''''''''''''''''''''''''''''''
            '   Caso se trate de Retorno 
            '   Exclui marcacao da tabela OcorrenciaCertidao de exportada 
            ''''''''''''''''''''''''''''''''''''''''''
            glbSQL = "DELETE FROM OcorrenciaCertidao WHERE inMovimento = 'G'"
            ' On the return path the generated rows are removed rather than kept as history.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase,
                                  glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE,
                                  glbPlataforma) Then
                GoTo lblErro
            End If
        End If

        ''''''''''''''''''''''''''''''''''''''''''
        'Cria Versao Gerada
        ''''''''''''''''''''''''''''''''''''''''''
        glbSQL = "INSERT INTO OcorrenciaCertidaoAtualizacao "
        glbSQL = glbSQL & " (nrArquivo, dtGeracao, qtOcorrencias, dtAtualizacaoAR)"
        glbSQL = glbSQL & " VALUES ("
        glbSQL = glbSQL & CStr(locSequencia)
        ' The #MM/DD/YYYY# literal follows the Jet/Access date syntax. dtAtualizacaoAR stays Null
        ' in this new row.
        glbSQL = glbSQL & ", #" & VB6Methods.Format6(funRetornaDataServidor(), "MM/DD/YYYY", 0, 0) & "#"
        ' locQtOcorrencias is a module-level counter that is not set in this function. It is
        ' written as it stands after funGeraMovimentos.
        glbSQL = glbSQL & ", " & CStr(locQtOcorrencias)
        glbSQL = glbSQL & ", Null"
        glbSQL = glbSQL & ")"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase,
                              glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE,
                              glbPlataforma) Then
            GoTo lblErro
        End If

        'Fecha arquivo e commita
        VB6FileMethods.FileClose6(locArquivo)
        ' The file is closed before the commit. A failure before this point leaves neither the
        ' file nor the database changes.
        supCommitTrans()

        funGeraMovArrecadacao = True
        Exit Function
lblErro:
        supRollback()

        'Fecha e apaga arquivo no HD
        On Error Resume Next
        ' On Error Resume Next lets both calls fail quietly, for example when lblErro is reached
        ' before the file is opened and lognmarq is still "".
        VB6FileMethods.FileClose6(locArquivo)
        Kill(lognmarq)


    End Function

#End Region

#Region "FUNCOES - PROCEDIMENTOS - IMPORTA CERTIDOES"

    ''' <summary>
    ''' Builds the table prefix "name.dbo." from the DATABASE key of the given INI section. Returns
    ''' "" after showing a message if the key is missing or empty.
    ''' </summary>
    Private Function funLeNmBase(ByVal parINI As String,
                                 ByRef parSecao As String) As String
        Dim locINI As String = ""
        Dim locNmBaseAR As String = ""
        Dim locTamNomeBase As Short

        funLeNmBase = ""

        ' A name containing "\" is used as a path. Any other name is placed in the application
        ' folder, and "\" is added only when the folder does not already end with one. For
        ' example, "C:\Sis" plus "PCCETIL.INI" gives "C:\Sis\PCCETIL.INI".
        If InStr(parINI, "\") > 0 Then
            locINI = parINI
        Else
            locINI = VB6.App6.Path & If(Right(VB6.App6.Path, 1) = "\", "", "\") & parINI
        End If

        locNmBaseAR = Space(128)
        ' GetPrivateProfileString fills the 128-space buffer and returns how many characters it
        ' copied. Left trims the padding, and a value longer than the buffer is cut short. locINI
        ' is reused to hold the database name.
        locTamNomeBase = GetPrivateProfileString(parSecao, "DATABASE", "", locNmBaseAR, 128, locINI)
        If locTamNomeBase > 0 Then
            locINI = Left(locNmBaseAR, locTamNomeBase)
        Else
            supSMsgBox("A chave DATABASE não está definida da " _
                     & "seção " & parSecao _
                     & " do arquivo de inicialização do sistema " & locINI,
                     vbCritical)
            Exit Function
        End If
        locINI = locINI & ".dbo."

        funLeNmBase = locINI
    End Function

    ''' <summary>
    ''' Returns one more than the highest nrArquivo. It returns 1 when the query fails or gives no
    ''' value, so an empty table starts at 1, and a maximum of 41 gives 42.
    ''' </summary>
    Public Function funProximaSequencia() As Integer
        Dim locRece As DAORecordset
        funProximaSequencia = 1

        glbSQL = "Select Max(nrArquivo) as MaxnrArquivo from " _
               & "OcorrenciaCertidaoAtualizacao "
        If supCreateRecordset(glbSQL, 0, glbDatabase,
                              glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT,
                              glbPlataforma, locRece) = True Then
            If Not locRece.EOF AndAlso Not IsNull(locRece("MaxnrArquivo")) Then
                funProximaSequencia = locRece("MaxnrArquivo").Value + 1
            End If
            locRece.Close()
        End If
    End Function

    ''' <summary>
    ''' Returns 0 on every early exit and -1 (True) once the file has been read to the end. The
    ''' flags read from ParametroSistema and the municipality's state are stored in module-level
    ''' variables for the block handling to use.
    ''' </summary>
    Public Function funImportaCertidoesAR(ByVal parForm As VB6Form,
                                          ByVal parDatabaseODBC As DAODatabase,
                                          ByVal pnmArquivoImportacao As String) As Short
        Dim rstTabelaCeparametroSistema As DAORecordset
        glbDataBaseODBC_xxJALBENIA = parDatabaseODBC
        funImportaCertidoesAR = 0

        ' Keeps only the last 20 characters of the path, in module state.
        locNmArquivo = Right(pnmArquivoImportacao, 20)

        locTODOSTributosZerados = True
        locOcorreuERRO = False

        glbSQL = "select * from ParametroSistema"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase,
                              glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT,
                              glbPlataforma, rstTabelaCeparametroSistema) Then
            Exit Function
        End If

        If rstTabelaCeparametroSistema.EOF Then
            supSMsgBox("O sistema não foi Parametrizado!", vbExclamation)
            rstTabelaCeparametroSistema.Close()
            Exit Function
        Else
            If IsNull(rstTabelaCeparametroSistema("cdMunicipioPadrao")) Then
                supSMsgBox("É necessário informar o Município padrão " _
                         & "na Customização do Sistema!", vbExclamation)
                rstTabelaCeparametroSistema.Close()
                Exit Function
            Else
                locMunicipioPadrao = rstTabelaCeparametroSistema("cdMunicipioPadrao").Value
            End If

            ' Each of these flags is True only when its column holds exactly "S".
            locinExeContrGlobal = (rstTabelaCeparametroSistema("inExeContrGlobal").Value = "S")
            locinExeCPFCNPJ = (rstTabelaCeparametroSistema("inExeCPFCNPJ").Value = "S")
            locinExeNome = (rstTabelaCeparametroSistema("inExeNome").Value = "S")
            locinMantemExecutado = (rstTabelaCeparametroSistema("inMantemExecutado").Value = "S")
            locinAtuRegCadastro = (rstTabelaCeparametroSistema("inAtuRegCadastro").Value = "S")
            rstTabelaCeparametroSistema.Close()

            Dim rsConsultaParametro As DAORecordset

            glbSQL = "SELECT * FROM Municipio WHERE " _
                   & "cdMunicipio = " & CStr(locMunicipioPadrao)
            If Not supCreateRecordset(glbSQL, 0, glbDatabase,
                                  glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT,
                                  glbPlataforma, rsConsultaParametro) Then
                Exit Function
            End If

            If rsConsultaParametro.EOF Then
                supSMsgBox("Município Padrão não Cadastrado!", vbExclamation)
                rsConsultaParametro.Close()
                Exit Function
            Else
                locUFPadrao.Value = rsConsultaParametro("sgUF").Value
                rsConsultaParametro.Close()
            End If

            locNumeroArquivo = VB6FileMethods.FreeFile6(0)
            VB6FileMethods.FileOpen6(locNumeroArquivo, pnmArquivoImportacao, OpenMode.Input, OpenAccess.Default,
                                     OpenShare.Default, -1)

            ' The first line is the header. If end of file is reached right after reading it, the
            ' file is reported as empty, even when it holds only the header.
            locLinha = VB6FileMethods.FileLineInput6(locNumeroArquivo)
            If VB6FileMethods.EOF6(locNumeroArquivo) Then
                supSMsgBox("Arquivo de Importação de Certidões Vazio!", vbExclamation)
                VB6FileMethods.FileClose6(locNumeroArquivo)
                Exit Function
            Else
                'verifica se arquivo está compatível com a versão do sistema
                If Left(locLinha, 1) = 0 Then

                    ' The header must start with "0" followed by the four-character layout
                    ' version. For example, "00003…" passes, and a header whose characters 2 to 5
                    ' differ from "0003" is refused.
                    If VERSAO_IMPORTA_CERTIDOES = Mid(locLinha, 2, 4) Then
                        VB6.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
                    Else
                        supSMsgBox("Versão do layout do aquivo (" & pnmArquivoImportacao _
                        & ") está incompatível com o layout atual (" _
                        & VERSAO_IMPORTA_CERTIDOES & ") do Sistema de Procuradoria!", vbExclamation)
                        VB6FileMethods.FileClose6(locNumeroArquivo)
                        Exit Function
                    End If
                Else
                    supSMsgBox("Layout incompatível com o Sistema. Não " _
                                  & "existe versão no arquivo texto!", vbExclamation)
                    VB6FileMethods.FileClose6(locNumeroArquivo)
                    Exit Function
                End If
            End If

            locNumArqLog = VB6FileMethods.FreeFile6(0)
            ' The log file takes the import path with its last four characters replaced by ".log".
            ' For example, "C:\in\CERT.txt" becomes "C:\in\CERT.log". This assumes a three-letter
            ' extension.
            locnomeArqLOG = Mid(pnmArquivoImportacao, 1, VB6Methods.Len6(pnmArquivoImportacao) - 4) & ".log"
            VB6FileMethods.FileOpen6(locNumArqLog, locnomeArqLOG, OpenMode.Output, OpenAccess.Default,
                                     OpenShare.Default, -1)
            VB6FileMethods.FilePrintLine6(locNumArqLog, "As seguintes ocorrências foram " _
                                  & "encontradas no arquivo de importação de certidões")
            VB6FileMethods.FilePrintLine6(locNumArqLog, "")
            VB6FileMethods.FilePrintLine6(locNumArqLog, "Certidão/Executado              Ocorrência                                                  Ação")
            VB6FileMethods.FilePrintLine6(locNumArqLog, "------------------------------  ----------------------------------------------------------  --------------------------")

            ' Only the other branch reads a line. When a line starts with "1", the loop relies on
            ' subTrataBlocoCertidao to consume lines and advance locLinha, or it would not move
            ' forward.
            Do While Not VB6FileMethods.EOF6(locNumeroArquivo)
                If Left(locLinha, 1) = 1 Then
                    subTrataBlocoCertidao()
                Else
                    locLinha = VB6FileMethods.FileLineInput6(locNumeroArquivo)
                End If
            Loop

            VB6FileMethods.FileClose6(locNumeroArquivo)
            VB6FileMethods.FileClose6(locNumArqLog)

            ' locOcorreuERRO was reset to False at the start, so True here comes from the block
            ' handling in the loop. When nothing was recorded, the log file is deleted.
            If locOcorreuERRO = True Then
                If supFMsgBox("ATENÇÃO! Houveram erros de Importação." & vbLf _
                          & "O arquivo " & locnomeArqLOG & " de LOG foi gerado." & vbLf _
                          & "Deseja abrir este arquivo agora?",
                          vbQuestion + vbYesNo, 0) = vbYes Then
                    VB6.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
                    funChamaAplicativoAssociado(parForm, locnomeArqLOG, 0)
                End If
            Else
                Kill(locnomeArqLOG)
            End If

            funImportaCertidoesAR = True
            VB6.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            VB6FileMethods.FileClose6(locNumeroArquivo)
        End If
    End Function
#End Region

#Region "FUNCOES - PROCEDIMENTOS - RETORNO JUDICIAL"
    ''' <summary>
    ''' Returns 0 when the input file is empty or cannot be opened, or when the user keeps an
    ''' existing output file. Once the detail phase begins, it returns -1 (True) whether the run was
    ''' committed or cancelled, and glbRelatorioCancelado tells the two cases apart.
    ''' </summary>
    Public Function funRetornoJuridico(ByVal parDatabaseODBC As DAODatabase,
                                       ByVal pnmArquivoEntrada As String,
                                       ByVal pnmArquivoSaida As String) As Short

        Dim lognmArqEnt As String = pnmArquivoEntrada
        Dim locArqEnt As Short
        Dim lognmArqSai As String = ""
        Dim locArqSai As Short
        Dim locSeqReg As Double
        Dim locCD_TP_DADO As String = ""

        glbDataBaseODBC_xxJALBENIA = parDatabaseODBC
        funRetornoJuridico = 0

        locArqEnt = VB6FileMethods.FreeFile6(0)
        VB6FileMethods.FileOpen6(locArqEnt, lognmArqEnt, OpenMode.Input, OpenAccess.Default,
                                 OpenShare.Default, -1)

        ' Tests the error state after opening the input file. An empty file stops here, before the
        ' output file is touched.
        If Err.Number <> 0 Then
            supSMsgBox("Erro na abertura do arquivo: " & lognmArqEnt, vbCritical)
            Exit Function
        End If

        If VB6FileMethods.EOF6(locArqEnt) Then
            supSMsgBox("Arquivo de retorno está vazio!", vbCritical)
            VB6FileMethods.FileClose6(locArqEnt)
            Exit Function
        End If

        lognmArqSai = pnmArquivoSaida
        locArqSai = VB6FileMethods.FreeFile6(0)

        ' From here on, Resume Next stays in effect until the detail records start. Errors while
        ' processing the details or writing the trailer cancel and roll back the run.
        On Error Resume Next
        ' Opening in Input mode only tests whether the output file already exists. Success means
        ' it exists, and an error means it does not.
        VB6FileMethods.FileOpen6(locArqSai, lognmArqSai, OpenMode.Input, OpenAccess.Default,
                                 OpenShare.Default, 27)
        If Err.Number = 0 Then
            If supFMsgBox("Arquivo: " & lognmArqSai & " já existe. " _
                     & "Deseja substituí-lo?",
                     vbQuestion + vbYesNo, 0) = vbYes Then
                ' The test handle is closed and the file is deleted before it is reopened for
                ' Output. An Output open that fails still closes the input file.
                VB6FileMethods.FileClose6(locArqSai)
                Kill(lognmArqSai)
                Err.Number = 0
                VB6FileMethods.FileOpen6(locArqSai, lognmArqSai, OpenMode.Output, OpenAccess.Default,
                                         OpenShare.Default, 27)

                If Err.Number <> 0 Then
                    supSMsgBox("Erro na abertura do arquivo: " & lognmArqSai,
                               vbCritical)
                    VB6FileMethods.FileClose6(locArqEnt)
                    Exit Function
                End If
            Else
                ' Declining to replace closes both handles and returns 0 without writing anything.
                VB6FileMethods.FileClose6(locArqEnt)
                VB6FileMethods.FileClose6(locArqSai)
                Exit Function
            End If
        Else
            ' This close may fail because nothing was opened, and Resume Next ignores that. Err is
            ' then cleared so the next test checks only the Output open.
            VB6FileMethods.FileClose6(locArqSai)
            Err.Number = 0
            VB6FileMethods.FileOpen6(locArqSai, lognmArqSai, OpenMode.Output, OpenAccess.Default,
                                     OpenShare.Default, 27)
            If Err.Number <> 0 Then
                supSMsgBox("Erro na abertura do arquivo: " & lognmArqSai,
                           vbCritical)
                VB6FileMethods.FileClose6(locArqEnt)
                Exit Function
            End If
        End If

        ' Starts at 1 because the master line below counts as the first record.
        locSeqReg = 1
        locinRelatorioCriado = False

        locRegistro.Value = VB6FileMethods.FileLineInput6(locArqEnt)
        ' The first four characters of the master line are kept and later start the trailer.
        locCD_TP_DADO = Mid(locRegistro.Value, 1, 4)

        ' A file with nothing after the master line has no details, so the run ends before any
        ' transaction starts.
        If VB6FileMethods.EOF6(locArqEnt) Then
            supSMsgBox("Arquivo de retorno só com mestre!", vbCritical)
            VB6FileMethods.FileClose6(locArqEnt)
            VB6FileMethods.FileClose6(locArqSai)
            Exit Function
        Else
            glbRelatorioCancelado = False
            ' From here, any error jumps to funRetornoJuridicoErro, which marks the run as
            ' cancelled so that the transaction started next is rolled back.
            On Error GoTo funRetornoJuridicoErro
            supBeginTrans()

            Do While Not VB6FileMethods.EOF6(locArqEnt)
                locRegistro.Value = VB6FileMethods.FileLineInput6(locArqEnt)
                locSeqReg = locSeqReg + 1
                subGeraRegDetalhe()
                ' subGeraRegDetalhe can cancel the run through this global. Cancelling skips the
                ' trailer and goes straight to the rollback.
                If glbRelatorioCancelado Then
                    GoTo funImportaCertidoesArL1
                End If
            Loop

            Dim locPosDir As Short
            ' The search ignores case. The trailer takes the file name from "PCAR" onwards, or
            ' from the last folder separator when "PCAR" is absent.
            locPosDir = InStr(1, pnmArquivoEntrada, "PCAR", vbTextCompare)
            If locPosDir = 0 Then locPosDir = CShort(InStrRev(pnmArquivoEntrada, "\") + 1)

            ' The trailer is 4 + 15 + 8 = 27 characters, the same value passed to FileOpen6. For
            ' example, "C:\in\PCAR0001.TXT" gives "PCAR0001.TXT" padded to 15, and "C:\in\RET.TXT"
            ' gives "RET.TXT" padded.
            VB6FileMethods.FilePrintLine6(locArqSai, locCD_TP_DADO _
                    & Mid(Mid(pnmArquivoEntrada, locPosDir) & Space(15), 1, 15) _
                    & VB6Methods.Format6(funRetornaDataHoraServidor(), "DDMMYYYY", 0, 0))
        End If
' This is the shared exit for normal end, cancel and error. Resume Next keeps a failing close or
' delete from jumping back into the handler.
funImportaCertidoesArL1:
        On Error Resume Next
        If glbRelatorioCancelado Then
            supRollback()
        Else
            supCommitTrans()
        End If

        ' locinRelatorioCriado was reset before the loop, so only the detail handling can have set
        ' it. The report is finished even when the run was cancelled.
        If locinRelatorioCriado Then
            supFinalizaRelatorio(Nothing)
        End If

        VB6FileMethods.FileClose6(locArqEnt)
        VB6FileMethods.FileClose6(locArqSai)
        ' A cancelled run leaves no output file, which matches the rolled-back database.
        If glbRelatorioCancelado Then
            Kill(lognmArqSai)
        End If

        funRetornoJuridico = True
        Exit Function
' Turns any runtime error during the details or the trailer into a cancellation, then continues at
' the shared exit.
funRetornoJuridicoErro:
        glbRelatorioCancelado = True
        Resume funImportaCertidoesArL1

    End Function
#End Region

End Module
