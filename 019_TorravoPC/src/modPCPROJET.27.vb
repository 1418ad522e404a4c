' Database lookups, document generation and calls to an external integration tool, all working
' through shared module globals. Every query goes through supCreateRecordset, supConsultaSQL,
' supExisteSQL or supValorSQL with glbDatabase, glbDataBaseODBC and glbPlataforma. Several
' routines write their SQL into the shared glbSQL or read results from the shared glbSnapShot, so
' a call that overwrites those in between changes what the caller reads. funGeraDocumentosSAJ ties
' most of the rest together: it takes a file extension from funRetornaFormatoDocumento and clears
' old files with subExcluiDocumentos. It then checks the process query with funVerificaSnapshot
' and stores the petition PDF and one PDF per linked CDA as DocumentoProcesso rows inside one
' transaction. The IntegracaoSAJ.exe wrappers and the availability checks decide whether and how
' that external tool is run.
Option Strict Off
Option Explicit On

Imports VBLibrary
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL
Imports LannoLia
Imports reg = Microsoft.Win32.Registry
Imports System.Data.Odbc
Imports PrilaLio.clsControleDeTabCtrl
Imports IXRORA.Controlador
Imports IXRORA.Dominio
Imports IXRORA.Negocio
Imports VisualBasic6_Support

Partial Module modPCPROJET

    ''' <summary>What supCreateRecordset returns when the statement ran (True).</summary>
    Private Const MDB_OK As Integer = -1

    ''' <summary>
    ''' Returns nrVersao from the first row of ZERADA, or 0 when the query fails or the table is
    ''' empty; funZerada treats 0 as having no version.
    ''' </summary>
    Function funVersaoTabelaZerada() As Integer
        Dim glbRs As DAORecordset

        glbSQL = "SELECT * FROM ZERADA"
        If supCreateRecordset(glbSQL, 128 _
                            , glbDatabase _
                            , glbDataBaseODBC _
                            , TipoRecordset.RECORDSET_SNAPSHOT _
                            , glbPlataforma _
                            , glbRs) _
                           <> MDB_OK Then
            funVersaoTabelaZerada = 0
            Exit Function
        End If

        If glbRs.EOF Then
            funVersaoTabelaZerada = 0
        Else
            funVersaoTabelaZerada = glbRs!nrVersao.Value
        End If

        glbRs.Close()

    End Function

    ''' <summary>
    ''' Returns True when PARAMETROS has at least one row; only when it is empty is ZERADA
    ''' consulted, and then parnrVersaoZerada receives its version and the result is True only for a
    ''' non-zero version. If the PARAMETROS query fails, the function returns False and leaves
    ''' parnrVersaoZerada unchanged.
    ''' </summary>
    Public Function funZerada(ByRef parnrVersaoZerada As Integer) As Boolean

        Dim glbRs As DAORecordset

        funZerada = False
        On Error GoTo trataerro
        glbSQL = "SELECT * FROM PARAMETROS"
        If supCreateRecordset(glbSQL, 0 _
                            , glbDatabase _
                            , glbDataBaseODBC _
                            , TipoRecordset.RECORDSET_SNAPSHOT _
                            , glbPlataforma _
                            , glbRs) _
                           <> MDB_OK Then
            Exit Function
        End If

        If Not glbRs.EOF Then
            funZerada = True
        Else
            ' Example: PARAMETROS empty and ZERADA holding nrVersao 3 sets parnrVersaoZerada to 3
            ' and returns True; an empty ZERADA gives 0 and False.
            parnrVersaoZerada = funVersaoTabelaZerada()
            If parnrVersaoZerada = 0 Then
                funZerada = False
            Else
                funZerada = True
            End If
        End If

        glbRs.Close()

        Exit Function

' A runtime error shows the translated message and the function returns whatever funZerada held at
' that point, which is False unless the error came after it was set True.
trataerro:
        If Err.Number <> 0 Then
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End If


    End Function

    ''' <summary>
    ''' Finds the principal person of a process for one side: for "AUTOR", rows whose inTipoPessoa
    ''' is 1 or 14, for "REU", rows with 2 or 15. It returns ProcuraPessoa of that row's cdPessoa;
    ''' any other parTipoPessoa, or no matching row, returns an empty string.
    ''' </summary>
    Public Function FunRetornaAutorReu(parcdProcesso As String, parTipoPessoa As String) As String
        Dim glbRs As DAORecordset
        FunRetornaAutorReu = ""

        On Error GoTo trataerro

        ' Val keeps only the numeric prefix of parcdProcesso, e.g. "12A" becomes 12 and "abc"
        ' becomes 0, so only a number is placed in the SQL text.
        If supCreateRecordset("SELECT cdPessoa, inTipoPessoa from PessoaProcesso " _
                            & " WHERE cdProcesso = " & Val(parcdProcesso) _
                            & " AND PessoaProcesso.inPrincipalPessoa = ""S""" _
                            , 0 _
                            , glbDatabase _
                            , glbDataBaseODBC _
                            , TipoRecordset.RECORDSET_SNAPSHOT _
                            , glbPlataforma _
                            , glbRs) _
                           <> MDB_OK Then
            ' A failed query goes to the handler, which shows an error message; the function then
            ' returns an empty string.
            GoTo trataerro
        End If

        If Not glbRs.EOF Then
            ' For AUTOR the loop stops at the first matching row; for REU it keeps going, so the
            ' last matching row in recordset order is the one returned.
            While Not glbRs.EOF
                If parTipoPessoa = "AUTOR" Then
                    If glbRs!inTipoPessoa.Value = 1 Or glbRs!inTipoPessoa.Value = 14 Then
                        FunRetornaAutorReu = ProcuraPessoa(glbRs!cdPessoa.Value)
                        Exit While
                    End If
                ElseIf parTipoPessoa = "REU" Then
                    If glbRs!inTipoPessoa.Value = 2 Or glbRs!inTipoPessoa.Value = 15 Then
                        FunRetornaAutorReu = ProcuraPessoa(glbRs!cdPessoa.Value)
                    End If
                End If
                glbRs.MoveNext()
            End While
        End If

        glbRs.Close()

        Exit Function

trataerro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Function

    ''' <summary>
    ''' Maps the formatting type configured for a document (type, number, sequence) to a file
    ''' extension: 1 gives ".doc", 2 gives ".edc", any other value ".sxw". When the query fails or
    ''' no row matches it returns ".", which callers append to a base path as is.
    ''' </summary>
    Public Function funRetornaFormatoDocumento(ByVal parcdTipoDocumento As Short, ByVal parnrDocumento As Short, ByVal parnrSequencia As Short) As String

        Dim glbRs As DAORecordset
        Dim retorno As String
        retorno = "."

        glbSQL = "SELECT inTipoFormatacao FROM FD_FormataDocumento"
        glbSQL = glbSQL _
                & " WHERE cdTipoDocumento = " & parcdTipoDocumento
        glbSQL = glbSQL _
                & " AND nrDocumento = " & parnrDocumento
        glbSQL = glbSQL _
                & " AND nrSequencia = " & parnrSequencia

        If supCreateRecordset(glbSQL, 128 _
                            , glbDatabase _
                            , glbDataBaseODBC _
                            , TipoRecordset.RECORDSET_SNAPSHOT _
                            , glbPlataforma _
                            , glbRs) _
                           <> MDB_OK Then
            Return retorno
        End If

        If Not glbRs.EOF Then
            If glbRs!inTipoFormatacao.Value = 1 Then
                retorno = ".doc"
            ElseIf glbRs!inTipoFormatacao.Value = 2 Then
                retorno = ".edc"
            Else
                retorno = ".sxw"
            End If
        End If

        glbRs.Close()

        Return retorno

    End Function

    ''' <summary>
    ''' Deletes pardsDiretorio &amp; pardsExtensao and pardsDiretorio &amp; ".pdf" when each exists;
    ''' pardsDiretorio is a full path without extension, not a folder. Dir6 is checked first so Kill
    ''' only runs on a file that is present. With pardsExtensao = ".pdf" the second check finds the
    ''' file already gone and does nothing.
    ''' </summary>
    Public Sub subExcluiDocumentos(ByVal pardsDiretorio As String, ByVal pardsExtensao As String)

        If VB6Methods.Dir6(pardsDiretorio & pardsExtensao, FileAttribute.Normal) <> "" Then
            Kill(pardsDiretorio & pardsExtensao)
        End If
        If VB6Methods.Dir6(pardsDiretorio & ".pdf", FileAttribute.Normal) <> "" Then
            Kill(pardsDiretorio & ".pdf")
        End If
    End Sub
    ''' <summary>
    ''' Runs the SQL text held in glbProcesso and returns True only when it opens and yields at
    ''' least one row; funGeraDocumentosSAJ calls it right after MontaSnapshotProcesso.
    ''' </summary>
    Public Function funVerificaSnapshot() As Boolean

        Dim ss As DAORecordset

        funVerificaSnapshot = False
        If supCreateRecordset(glbProcesso _
                          , 0 _
                          , glbDatabase _
                          , glbDataBaseODBC _
                          , TipoRecordset.RECORDSET_SNAPSHOT _
                          , glbPlataforma _
                          , ss) _
           <> MDB_OK Then GoTo PosEnd

        If ss.EOF Then GoTo PosEnd
        funVerificaSnapshot = True

PosEnd:
        ' Resume Next lets Close run even when ss was never opened, so the function returns its
        ' flag without raising.
        On Error Resume Next

        ss.Close()

    End Function

    ''' <summary>
    ''' Builds the documents for a process and saves them in DocumentoProcesso: the petition
    ''' (cdTipoDocumento 1), formatted from the system parameters, then one PDF per CDA linked to
    ''' the process (cdTipoDocumento 2). Each file is written under App6.Path, turned into a PDF,
    ''' loaded into sbdocumento and then removed from disk. Returns True only when the whole
    ''' sequence reaches supCommitTrans; every failure goes to L_Erro with False.
    ''' </summary>
    Public Function funGeraDocumentosSAJ(parcdProcesso As Integer) As Boolean

        Dim ds As DAORecordset
        Dim nrSequenciaMaxima As Short
        Dim dsExtensaoPI As String
        Dim dsExtensaoCDA As String
        Dim aux As Boolean

        Dim cdaDominio As CertidaoDividaAtivaControlador = New CertidaoDividaAtivaControlador()

        On Error GoTo trataerro

        funGeraDocumentosSAJ = False
        dsExtensaoPI = ""
        dsExtensaoCDA = ""

        glbSQL = "SELECT cdTipoDocPeticaoInicial, nrDocumentoPeticaoInicial, nrSequenciaPeticaoInicial, cdTipoDocDividaAtiva, nrDocumentoDividaAtiva, nrSequenciaDividaAtiva" _
          & " FROM ParametroSAJ"

        'Consulta os parametros que possuem o tipo de peticao inicial e a certidao de divida ativa conforme exigido pelo TJE

        If supCreateRecordset(glbSQL, 0 _
                            , glbDatabase _
                            , glbDataBaseODBC _
                            , TipoRecordset.RECORDSET_SNAPSHOT _
                            , glbPlataforma) _
        <> MDB_OK Then
            ' No output recordset is passed here; the ParametroSAJ columns are then read from
            ' glbSnapShot.
            GoTo L_Erro
        End If

        'O fordato utilizado é gerado a partir dos parametros do sistema para evitar eventual conflito com gerador de documento
        dsExtensaoPI = funRetornaFormatoDocumento(glbSnapShot!cdTipoDocPeticaoInicial.Value, glbSnapShot!nrDocumentoPeticaoInicial.Value, glbSnapShot!nrSequenciaPeticaoInicial.Value)
        'Exclui um arquivo caso ja exista, ele sera substituido com a alteração/inclusão do processo novo
        subExcluiDocumentos(App6.Path & "\DoctosSAJ_PI", dsExtensaoPI)

        ' funVerificaSnapshot then checks that the query in glbProcesso returns rows before the
        ' petition is formatted.
        MontaSnapshotProcesso(parcdProcesso, parcdProcesso, "0", "0", "0", "Ativos", False)

        'Verifica se a snapshot pode ser aberta
        If Not funVerificaSnapshot() Then GoTo L_Erro

        'Cria o documento de Petição Inicial de acordo com os parametros do sistema
        funFormataDocumento(glbSnapShot!cdTipoDocPeticaoInicial.Value, glbSnapShot!nrDocumentoPeticaoInicial.Value, glbSnapShot!nrSequenciaPeticaoInicial.Value, App6.Path & "\DoctosSAJ_PI" & dsExtensaoPI, 4, "N")

        ' The formatted file with the configured extension is turned into DoctosSAJ_PI.pdf; only
        ' that PDF is stored in the database.
        If Not supSalvaDocumentoComoPDF(App6.Path & "\DoctosSAJ_PI" & dsExtensaoPI, App6.Path & "\DoctosSAJ_PI.pdf", 0) Then GoTo L_Erro

        ' Everything from here to supCommitTrans runs in one transaction, so the petition and CDA
        ' rows are written together.
        supBeginTrans()

        ' nrSequenciaMaxima starts as the next free sequence: MAX(nrSequencia)+1, or 1 when
        ' COALESCE returns 0 for a process without documents. Example: existing sequences 1 to 5
        ' give 6.
        nrSequenciaMaxima = 1
        ' Monta o SQL
        glbSQL = "SELECT COALESCE(MAX(nrSequencia), 0) nrSequencia FROM DocumentoProcesso WHERE cdProcesso = " & parcdProcesso
        If Not supConsultaSQL(glbSQL, 512, glbDataBaseODBC, glbSnapShot) Then GoTo L_Erro

        If Not glbSnapShot.EOF Then
            nrSequenciaMaxima = glbSnapShot!nrSequencia.Value + 1
        End If

        'Preenche o documento de Petição Inicial na aba de documentos do processo
        glbSQL = "SELECT cdProcesso,nrSequencia, dsDocumento, cdTipoDocumento, dtGravadoc, sbdocumento FROM DocumentoProcesso"
        glbSQL = glbSQL & " WHERE cdProcesso = " & parcdProcesso
        glbSQL = glbSQL & " AND cdTipoDocumento = 1" 'Esta formatação representa a petição inicial
        If supCreateRecordset(glbSQL, 0 _
                        , glbDatabase _
                        , glbDataBaseODBC _
                        , TipoRecordset.RECORDSET_DYNAMIC _
                        , glbPlataforma _
                        , ds _
                        ) _
                       <> MDB_OK Then GoTo L_Erro
        ' A new petition row takes the next sequence. When one already exists it is overwritten in
        ' place and the counter is stepped back, so the first new CDA row gets the value the
        ' petition would have used (5, then 6 for the CDA, in the example above).
        If ds.EOF Then
            ds.AddNew()
            ds!cdProcesso.Value = parcdProcesso
            ds!nrSequencia.Value = nrSequenciaMaxima

            ds!dsDocumento.Value = "Peticao inicial"
            ds!cdTipoDocumento.Value = 1 'Esta formatação representa a petição inicial
        Else
            ds.Edit()
            nrSequenciaMaxima = nrSequenciaMaxima - 1
        End If
        ds!dtGravadoc.Value = Now
        ' The PDF bytes go into sbdocumento before Update; if loading fails the row is never
        ' updated and control goes to L_Erro.
        If Not supGravaArquivoBanco(App6.Path & "\DoctosSAJ_PI.pdf", ds!sbdocumento) Then GoTo L_Erro

        ds.Update(1, False)

        ' Maps each CDA id to its text; that text names the temporary PDF and the dsDocumento
        ' value CDA_<text>, so two CDAs with the same text would match the same row and file.
        Dim idsCdasAdicionados As IDictionary(Of Integer, String) = cdaDominio.ConsultarCDAsVinculadasAoProcesso(parcdProcesso)
        ' A process with no linked CDA is reported and treated as a failure, so the function
        ' returns False.
        If idsCdasAdicionados.Count <= 0 Then
            supSMsgBox(String.Format("Não há registros de CDAs vinculadas ao processo {0}.", parcdProcesso), vbExclamation)
            GoTo L_Erro
        End If

        For Each idCdaProcesso As KeyValuePair(Of Integer, String) In idsCdasAdicionados

            ' Exclui documentos auxiliares se a existirem
            subExcluiDocumentos(String.Format("{0}\DoctosSAJ_CDA_{1}", App6.Path, idCdaProcesso.Value), ".pdf")

            ' Imprimir is asked to write the CDA as a PDF at this path; success is then checked on
            ' disk with File.Exists rather than by a return value.
            cdaDominio.Imprimir(New Integer() {idCdaProcesso.Key}, String.Format("{0}\DoctosSAJ_CDA_{1}.pdf", App6.Path, idCdaProcesso.Value))

            aux = IO.File.Exists(String.Format("{0}\DoctosSAJ_CDA_{1}.pdf", App6.Path, idCdaProcesso.Value))
            'Preenche o documento de cada CDA vinculado ao processo na aba de documentos do processo
            glbSQL = String.Format(" SELECT  cdProcesso,  nrSequencia, dsDocumento, cdTipoDocumento, dtGravadoc, sbdocumento
                        FROM    DocumentoProcesso 
                        WHERE   cdProcesso = {0}
                                AND cdTipoDocumento = 2
                                AND dsDocumento = 'CDA_{1}'" _
                            , parcdProcesso _
                            , Replace(idCdaProcesso.Value, "'", "''") _
                            )

            ' The CDA text is embedded in a quoted SQL literal, which is why single quotes were
            ' doubled above; e.g. O'X becomes O''X.
            If supCreateRecordset(glbSQL, 0 _
                            , glbDatabase _
                            , glbDataBaseODBC _
                            , TipoRecordset.RECORDSET_DYNAMIC _
                            , glbPlataforma _
                            , ds _
                            ) _
                           <> MDB_OK Then
                GoTo L_Erro
            End If
            ' The counter advances for every CDA whose PDF exists, also when an existing row is
            ' only edited, so each new row gets a number above all earlier ones.
            If aux Then
                nrSequenciaMaxima = nrSequenciaMaxima + 1
                If ds.EOF Then
                    ds.AddNew()
                    ds!cdProcesso.Value = parcdProcesso
                    ds!nrSequencia.Value = nrSequenciaMaxima
                    ds!dsDocumento.Value = String.Format("CDA_{0}", idCdaProcesso.Value)
                    ds!cdTipoDocumento.Value = 2 'Esta formatação representa a certidao de divida ativa
                Else
                    ds.Edit()
                End If
                ds!dtGravadoc.Value = Now
                If Not supGravaArquivoBanco(String.Format("{0}\DoctosSAJ_CDA_{1}.pdf", App6.Path, idCdaProcesso.Value), ds!sbdocumento) Then
                    GoTo L_Erro
                End If

                ds.Update(1, False)
                'Se já houver alguma CDA vinculada já no processo, ela é excluida para que a substituição seja feita
            ElseIf Not ds.EOF Then
                ' No PDF was produced for this CDA, so an existing row for it is removed rather
                ' than left with old content.
                ds.Delete()
            End If

            'Exlui o arquivo para caso seja modificado o processo com alguma alteração, ele possa gerar uma nova CDA e assim nao duplicar os documentos do processo
            subExcluiDocumentos(String.Format("{0}\DoctosSAJ_CDA_{1}", App6.Path, idCdaProcesso.Value), ".pdf")
        Next

        ds.Close()

        supCommitTrans()
        funGeraDocumentosSAJ = True

        ' Success also passes through L_Erro, so the temporary files are cleaned up either way;
        ' the return value set just above is what tells the caller it succeeded.
        GoTo L_Erro

trataerro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
L_Erro:
        ' Resume Next keeps the cleanup going when ds was never opened or a file is already gone.
        On Error Resume Next
        ds.Close()
        supRollback()

        'Se houver ocorrido algum erro na geração dos documentos entao os arquivos auxiliares serão deletados
        subExcluiDocumentos(App6.Path & "\DoctosSAJ_PI", dsExtensaoPI)
        subExcluiDocumentos(App6.Path & "\DoctosSAJ_CDA", dsExtensaoCDA)
        ' idsCdasAdicionados is Nothing when the failure happened before the CDA lookup, so
        ' per-CDA files are deleted only when the list was obtained.
        If idsCdasAdicionados IsNot Nothing Then
            For Each idCdaExcluir As KeyValuePair(Of Integer, String) In idsCdasAdicionados
                subExcluiDocumentos(String.Format("{0}\DoctosSAJ_CDA_{1}", App6.Path, idCdaExcluir.Value), ".pdf")
            Next
        End If

    End Function

    ''' <summary>
    ''' Asks whether to open IntegracaoSAJ\erros.log and, on Yes, opens it with its associated
    ''' application for frm, showing the hourglass cursor meanwhile.
    ''' </summary>
    Public Sub subAbreLogErroSAJ(frm As VB6Form)
        Dim perguntaVisualizacao As String
        perguntaVisualizacao = "Ocorreu um problema na execução da integração com o SAJ." & Chr(10)
        perguntaVisualizacao = perguntaVisualizacao & "Foi gerado um arquivo de LOG para verificação do ocorrido." & Chr(10)
        perguntaVisualizacao = perguntaVisualizacao & "Deseja abrir este arquivo agora?"

        If supFMsgBox(perguntaVisualizacao, vbExclamation Or vbYesNo, 0) = vbYes Then

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
            funChamaAplicativoAssociado(frm, App6.Path & "\IntegracaoSAJ\erros.log", 0)
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        End If
    End Sub

    ''' <summary>
    ''' Runs IntegracaoSAJ.exe with the verb peticionar and returns supExecutaShell's result, or 0
    ''' on an exception. parcdProcessos is appended with no separator, so the caller must start it
    ''' with a space.
    ''' </summary>
    Public Function funPeticionamentoInicialTJE(parcdProcessos As String) As Short

        Try
            funPeticionamentoInicialTJE = supExecutaShell(App6.Path & "\IntegracaoSAJ\IntegracaoSAJ.exe peticionar" & parcdProcessos, 0)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            funPeticionamentoInicialTJE = 0
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as funPeticionamentoInicialTJE, with the verb petIntermediaria; the argument
    ''' again needs its own leading space.
    ''' </summary>
    Public Function funPeticionamentoIntermediarioSAJ(parcdPetIntermediariaSAJ As String) As Short

        Try
            funPeticionamentoIntermediarioSAJ = supExecutaShell(App6.Path & "\IntegracaoSAJ\IntegracaoSAJ.exe petIntermediaria" & parcdPetIntermediariaSAJ, 0)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            funPeticionamentoIntermediarioSAJ = 0
        End Try
    End Function

    ''' <summary>
    ''' Runs IntegracaoSAJ.exe with the verb dados and returns True only when supExecutaShell
    ''' returns 1; any other value or an exception gives False.
    ''' </summary>
    Public Function funAtualizarDadosIntegracaoSAJ(Optional ByVal ShellString As String = "") As Boolean
        funAtualizarDadosIntegracaoSAJ = False
        Try
            'Abre a Integração com SAJ responsável pela atualização dos dados dos processo cadastrados no PCSAJ_TJE, quando o CD baixado estiver atualizado
            funAtualizarDadosIntegracaoSAJ = CStr(supExecutaShell(App6.Path & "\IntegracaoSAJ\IntegracaoSAJ.exe dados" & ShellString, 0)) = "1"
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Function

    ''' <summary>
    ''' The integration is offered only when the default municipality's UF is one of the listed
    ''' codes and ParametroSAJ has a row with inIntegracaoSAJ = 'S'; an exception shows the message
    ''' and gives False.
    ''' </summary>
    Public Function funPossuiIntegracaoSAJ() As Boolean
        Dim ufPadrao As String

        Try

            ufPadrao = ProcuraUFMunicipioPadrao()

            Select Case ufPadrao
                Case "AC", "AM", "AL", "BA", "CE", "MS", "SC", "SP"
                    '-- Qualquer cliente do SAJ (PCSAJ) pode utilizar a integração HOMOLOGADA
                    funPossuiIntegracaoSAJ = supExisteSQL("SELECT 1 FROM ParametroSAJ WHERE inIntegracaoSAJ = 'S'", 512, glbDataBaseODBC)
                Case Else
                    funPossuiIntegracaoSAJ = False
            End Select

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            funPossuiIntegracaoSAJ = False
        End Try

    End Function

    ''' <summary>
    ''' Automatic mode needs UF SC or RJ and a ParametroSAJ row with both flags set to 'S'. This UF
    ''' set differs from the one in funPossuiIntegracaoSAJ, so RJ can pass here while failing that
    ''' check.
    ''' </summary>
    Public Function funPossuiIntegracaoAutomaticaSAJ() As Boolean
        Dim ufPadrao As String

        Try

            ufPadrao = ProcuraUFMunicipioPadrao()

            If (ufPadrao = "SC" OrElse ufPadrao = "RJ") Then
                '-- Qualquer cliente do SAJ (PCSAJ) pode utilizar a integração HOMOLOGADA
                funPossuiIntegracaoAutomaticaSAJ = supExisteSQL("SELECT 1 FROM ParametroSAJ WHERE inIntegracaoSAJ = 'S' AND inIntegracaoAutomatica = 'S'", 512, glbDataBaseODBC)
            Else
                funPossuiIntegracaoAutomaticaSAJ = False
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            funPossuiIntegracaoAutomaticaSAJ = False
        End Try

    End Function

    ''' <summary>
    ''' Returns cdMotivo for the given idMotivo, or vbNullString when the query fails or no row
    ''' matches.
    ''' </summary>
    Public Function funRetornaCodigoMotivoGRERJAusente(paridMotivo As Short) As String

        Dim sql As String = ""

        funRetornaCodigoMotivoGRERJAusente = vbNullString

        On Error GoTo TrataErro

        sql = "SELECT cdMotivo FROM TJE_Motivo_GRERJ_Ausente"
        sql = sql & " WHERE idMotivo = " & paridMotivo

        If supCreateRecordset(sql, 0 _
                            , glbDatabase _
                            , glbDataBaseODBC _
                            , TipoRecordset.RECORDSET_SNAPSHOT _
                            , glbPlataforma _
                            ) = MDB_OK Then

            If Not glbSnapShot.EOF Then
                funRetornaCodigoMotivoGRERJAusente = glbSnapShot!cdMotivo.Value
            End If

            glbSnapShot.Close()

        End If

        Exit Function

TrataErro:

        ' On error the cursor is reset; if supVerificaErro returns 1, Resume retries the failing
        ' statement, otherwise the function ends with the value it held.
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        If supVerificaErro(Err) = 1 Then Resume

    End Function

    ''' <summary>
    ''' Returns nmMotivo looked up by idMotivo or, when parPesquisaPorCodigo is True, by cdMotivo.
    ''' Only in the latter case is parRetornoidMotivo filled with the matching idMotivo; otherwise
    ''' it keeps its input value. Example: (7, True) searches cdMotivo = 7 and returns both the name
    ''' and its id.
    ''' </summary>
    Public Function funRetornaNomeMotivoGRERJAusente(paridMotivo As Short _
                                                    , Optional ByVal parPesquisaPorCodigo As Boolean = False _
                                                    , Optional ByRef parRetornoidMotivo As Short = 0 _
                                                    ) As String

        Dim sql As String = ""

        funRetornaNomeMotivoGRERJAusente = vbNullString

        On Error GoTo TrataErro

        sql = "SELECT idMotivo, nmMotivo FROM TJE_Motivo_GRERJ_Ausente"
        If parPesquisaPorCodigo Then
            sql = sql & " WHERE cdMotivo = " & paridMotivo
        Else
            sql = sql & " WHERE idMotivo = " & paridMotivo
        End If

        If supCreateRecordset(sql, 0 _
                            , glbDatabase _
                            , glbDataBaseODBC _
                            , TipoRecordset.RECORDSET_SNAPSHOT _
                            , glbPlataforma _
                            ) = MDB_OK Then

            If Not glbSnapShot.EOF Then

                funRetornaNomeMotivoGRERJAusente = glbSnapShot!nmMotivo.Value

                If parPesquisaPorCodigo Then parRetornoidMotivo = glbSnapShot!idMotivo.Value
            End If

            glbSnapShot.Close()

        End If

        Exit Function

TrataErro:

        ' Same retry rule as in funRetornaCodigoMotivoGRERJAusente.
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        If supVerificaErro(Err) = 1 Then Resume

    End Function

    ''' <summary>
    ''' Shows the news window from NovidadesPC.xml; exibeTodas is passed through unchanged.
    ''' </summary>
    Public Sub ExibeNovidades(exibeTodas As Boolean)
        Dim sobre As clsSobre

        sobre = New clsSobre()

        sobre.MostraJanelaNovidades("NovidadesPC.xml", 0, 0, String.Empty, exibeTodas)
    End Sub

    ' Códigos para o acesso e uso no sistema somente em caso de
    ' manutenção.
    Private Function RetornaSeAtualizacaoSilenciosa() As Boolean

        ' True when any command-line argument equals /ATUALIZA, ignoring case, since each argument
        ' is upper-cased before comparing.
        Dim args As String()

        args = Environment.GetCommandLineArgs()

        Return args.Any(Function(x) UCase(x) = "/ATUALIZA")

    End Function
    ''' <summary>
    ''' Returns the cdUsuario of one user whose nrDiasExpiracao is zero or more; TOP 1 has no ORDER
    ''' BY, so which qualifying user comes back depends on the database.
    ''' </summary>
    Private Function RetornaPrimeiroUsuarioDisponivel() As Short
        RetornaPrimeiroUsuarioDisponivel = supValorSQL("SELECT TOP 1 A.cdUsuario FROM Usuario A
                      WHERE A.nrDiasExpiracao >= 0", 512, glbDataBaseODBC, "cdUsuario", 1)
    End Function

End Module
