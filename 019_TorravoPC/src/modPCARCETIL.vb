Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports LannoLia
Imports SUSQL = LannoLia.modSUSQL
Imports TALMERIA = LannoLia.modTALMERIA
Imports SUKey = LannoLia.modSUKey
Imports SUTime = LannoLia.modSUTime
Imports BravoVex = LannoLia.modBravoVex
Imports SUFormat = LannoLia.modSUFormat
Imports PCLIB = Torravo.PC.modRotinas
Imports IXRORA.Controlador
Imports System.ServiceModel
Imports TORRAVO_Utils
Imports IXRORA.Negocio
Imports IXRORA.Dominio
Imports System.Threading
Imports System.IO
Imports VisualBasic6_Support
Imports Voyager = Torravo.PC.modVoyagerPCCETIL


Partial Module modPCARCETIL

    Public locCompBanco As String = "" 'DM00000336810
    Public glbNmServidorSQL_AR As String = ""   'DM00000336810
    Public Const VERSAO_RETORNO_CERT_IMP_PC_AR = "0000"
    Public Const VERSAO_IMPORTA_TABACCESS = "0000"
    Public glbRetornoAR As Boolean
    Public glbDatabaseODBCAR As DAODatabase

    ''' <summary>
    ''' OcorrenciaCertidao.inMovimento: "M" an occurrence written by funGravaOcorrenciaCertidao, "G" one
    ''' put in the file for the AR, "H" one the AR has taken (modPCARCETIL.2).
    ''' </summary>
    Private Const ARCETIL_MOVMONTADO As String = "M"
    Private Const ARCETIL_MOVGERADO As String = "G"

    Private Declare Ansi Function ShellExecuteForExplore Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByRef lpParameters As Integer, ByRef lpDirectory As Integer, ByVal nShowCmd As Integer) As Integer

    Private locnomeArqLOG As String = ""
    Private locLinha As String = ""

    Private locRegUF As New typRegUF(True)
    Private locRegMunicipio As New typRegMunicipio(True)
    Private locRegBairro As New typRegBairro(True)
    Private locRegTipoLogradouro As New typRegTipoLogradouro(True)
    Private locRegLogradouro As New typRegLogradouro(True)
    Private locRegPosicaoLogradouro As New typRegPosicaoLogradouro(True)
    Private locRegTipoCadastro As New typRegTipoCadastro(True)
    Private locRegDivida As New typRegDivida(True)
    Private locRegTributo As New typRegTributo(True)
    Private locUFPadrao As New VB6FixedString(2)

    Private locNumeroArquivo As Short
    Private locTODOSTributosZerados
    Private locOcorreuERRO As Boolean

    Private locNmArquivo As String = ""

    Private locRegExecutado As New typRegExecutado(True)
    Private locRegCertidao As New typRegCertidao(True)
    Private locRegCadastro As New typRegCadastro(True)
    Private locRegDebito As New typRegDebito(True)
    Private locRegTributoDebito As New typRegTributoDebito(True)

    Private snpCertidao As DAORecordset

    Private locDescOcorrencia As String = ""

    'Flags que sinalizam se os registros tipo 06 foram incluidos' e, em caso de CDA, se haverão detalhamento de tributos.
    Private locinExeContrGlobal As Short
    Private locinExeCPFCNPJ As Short
    Private locinExeNome As Short
    Private locinMantemExecutado As Short
    Private locinAtuRegCadastro As Short

    'Variáveis que sinalizam que foram inclusos registros tipo 06 de executado nos arquivos LOGCertidao e LOGExecutado
    Private LocDtAnoCertidao As Short
    Private locNrCertidao As Integer
    Private locCdTipoCadastro As Short
    Private locNrCadastro As Double
    Private LocdtAnoDebito As Short
    Private LoccdDivida As Short
    Private LoccdSubDivida As Short
    Private LocnrParcela As Short
    Private locCdExecutado As Integer

    Private locLOGCertidao As String = ""
    Private locLOGExecutado As String = ""

    'Variável para o SELECT da tabela de OcorrenciaCertidao
    Private snpOcorrenciaCertidao As DAORecordset
    Private locQtOcorrencias As Integer

    'Variáveis que manipulam o arquivo de Retorno de certidões
    Private locArquivo As Short
    Private locRegistro As New VB6FixedString(280)
    Private locSequencia As Short
    Private locRegRetorno As glbArquivoRetornoPCcetil

    Private locinRelatorioCriado As Short
    Private locFalhaAbreBanco As Boolean


#Region "Rotinas para leitura de registro"

    Public Sub LimpaEstrutura(ByRef parEstrutura As System.ValueType)
        ' 10000 spaces blank every fixed string of a structure whose fields total up to 10000
        ' characters. Fields beyond that length keep their values.
        PreencheEstrutura(parEstrutura, Space(10000))
    End Sub

    Public Sub PreencheEstrutura(ByRef parDestino As System.ValueType, ByVal parOrigem As String)

        Dim lngSeq As Integer
        Dim P As Integer
        Dim lngTamAtual As Integer
        Dim lngTamOrigem As Integer
        Dim arrCampos() As Reflection.FieldInfo
        Dim arrVar As Object

        lngSeq = 0
        lngTamOrigem = parOrigem.Length

        ' Fields are filled in the order GetFields returns them. Every field must implement
        ' IVB6FixedString, or the DirectCast throws.
        arrCampos = parDestino.GetType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)

        For P = 0 To arrCampos.Length - 1
            arrVar = arrCampos(P).GetValue(parDestino)

            lngTamAtual = DirectCast(arrVar, IVB6FixedString).Value.Length

            ' When the source runs out inside a field, only the remaining characters are taken.
            ' For fields of 2, 4 and 3 characters and the source "ABCDE", the fields get "AB" and
            ' "CDE", and the third field is never reached.
            If lngTamOrigem < lngSeq + lngTamAtual Then
                lngTamAtual = lngTamAtual - (lngSeq + lngTamAtual - lngTamOrigem)
            End If

            ' The text is set on the object each field holds. Nothing is written back into
            ' parDestino with SetValue.
            DirectCast(arrVar, IVB6FixedString).Value = parOrigem.Substring(lngSeq, lngTamAtual)

            lngSeq = lngSeq + lngTamAtual

            ' Fields after the point where the source is used up keep their previous values.
            If lngSeq = lngTamOrigem Then Exit For
        Next
    End Sub

#End Region


    Function funChamaAplicativoAssociado( _
                    Frm As VB6Form, _
                    URL As String, _
                    WindowStyle As Integer _
                ) As Boolean
        Dim intHandle As Integer, strOperation As String
        Dim htmlFile As String, WindowState As Integer, lpDirectory As Integer

        intHandle = Frm.hWnd
        strOperation = "open"
        htmlFile = URL
        WindowState = 0
        lpDirectory = 0

        Dim lngRetVal As Short
        ' The last argument, 1, shows the window in its normal state.
        lngRetVal = ShellExecuteForExplore( _
                    intHandle, strOperation, htmlFile, _
                    WindowState, lpDirectory, 1)
        ' ShellExecute signals success with a value above 32. The value 31 means no application is
        ' associated with the file type, and it is handled separately below.
        If lngRetVal < 31 Or lngRetVal = 32 Then
            supSMsgBox(" O seu aplicativo está com problemas. Verifique se o seu aplicativo esta corretamente instalado!(Error " & CStr(lngRetVal) & ")", 48)
            funChamaAplicativoAssociado = False
            Exit Function
        Else
            If lngRetVal = 31 Then
                supSMsgBox("Não há nenhum aplicativo associado a este formato de arquivo!", 48)
                funChamaAplicativoAssociado = False
                Exit Function
            End If
        End If
        funChamaAplicativoAssociado = True
    End Function

    ' Método que irá gerar o movimento para Arrecadação
    Function funGeraMovimentos() As Boolean

        On Error GoTo L1

        funGeraMovimentos = False

        Dim strDtAnoCertidao As String = ""
        Dim strNrCertidao As String = ""
        Dim strAnDistribuicao As String = ""
        Dim strCdProcesso As String = ""
        Dim strDtOcorrencia As String = ""
        Dim strNrDistribuicao As String = ""
        Dim strNrOAB As String = ""
        Dim Registro As String = ""
        Dim strUF As String = ""

        locQtOcorrencias = 0

        ' Atualizando as Ocorrencias para gerado
        glbSQL = "UPDATE OcorrenciaCertidao " & _
                 "SET inMovimento = '" & ARCETIL_MOVGERADO & "' " & _
                 "WHERE inMovimento = '" & ARCETIL_MOVMONTADO & "'"

        ' Rows promoted here stay in the generated state even if writing the file fails later.
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        ' This selects every row in the generated state, including rows left generated by earlier
        ' runs, not only the ones just promoted. The ORDER BY fixes the record order in the file.
        glbSQL = "SELECT * FROM OcorrenciaCertidao " & _
                 "WHERE inMovimento = '" & ARCETIL_MOVGERADO & "'"

        glbSQL = glbSQL & " ORDER BY dtInclusao, dtAnoCertidao, nrCertidao "

        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpOcorrenciaCertidao) Then
            Exit Function
        End If

        ' locArquivo must already be open for output, because this function neither opens nor
        ' closes it. When no row is in the generated state, nothing is written, not even the
        ' header, and the result stays False.
        If Not snpOcorrenciaCertidao.EOF Then

            'Inicializando arquivo de movimentação do arquivo
            VB6FileMethods.FilePrintLine6(locArquivo, ("0000") & Space(278 - Len6("0000")))

            ' Preenchendo o arquivo com as ocorrencias existentes
            Do While Not snpOcorrenciaCertidao.EOF
                strDtAnoCertidao = ""
                strNrCertidao = ""
                strAnDistribuicao = ""
                strCdProcesso = ""
                strDtOcorrencia = ""
                strNrDistribuicao = ""
                strNrOAB = ""
                Registro = ""
                strUF = ""

                If Not IsNull(snpOcorrenciaCertidao("dtAnoCertidao")) Then
                    strDtAnoCertidao = snpOcorrenciaCertidao("dtAnoCertidao").Value
                Else
                    ' Null numeric columns become zeros once formatted below. For example, a null
                    ' nrCertidao is written as "00000000".
                    strDtAnoCertidao = 0
                End If

                If Not IsNull(snpOcorrenciaCertidao("nrCertidao")) Then
                    strNrCertidao = snpOcorrenciaCertidao("nrCertidao").Value
                Else
                    strNrCertidao = 0
                End If

                If Not IsNull(snpOcorrenciaCertidao("anDistribuicao")) Then
                    strAnDistribuicao = snpOcorrenciaCertidao("anDistribuicao").Value
                Else
                    strAnDistribuicao = 0
                End If

                If Not IsNull(snpOcorrenciaCertidao("cdProcesso")) Then
                    strCdProcesso = snpOcorrenciaCertidao("cdProcesso").Value
                Else
                    strCdProcesso = 0
                End If

                If Not IsNull(snpOcorrenciaCertidao("dtOcorrencia")) Then
                    strDtOcorrencia = Format6(snpOcorrenciaCertidao("dtOcorrencia").Value, "ddmmyyyy")
                Else
                    strDtOcorrencia = 0
                End If

                If Not IsNull(snpOcorrenciaCertidao("nrDistribuicao")) Then
                    strUF = ProcuraUFMunicipioPadrao()
                    ' For the default state "SP" the field holds nrDistribuicao, then "/", then
                    ' anDistribuicao. Elsewhere it holds the number alone.
                    If strUF = "SP" Then
                        strNrDistribuicao = snpOcorrenciaCertidao("nrDistribuicao").Value & "/" & strAnDistribuicao
                    Else
                        strNrDistribuicao = snpOcorrenciaCertidao("nrDistribuicao").Value
                    End If
                End If

                If Not IsNull(snpOcorrenciaCertidao("nrOAB")) Then
                    strNrOAB = snpOcorrenciaCertidao("nrOAB").Value
                End If

                ' The fixed part is 82 characters: year 4, certificate 8, distribution year 4,
                ' process 8, occurrence date 8, distribution number 30 and OAB 20. cdocorrencia
                ' and dsOcorrencia follow unpadded. A distribution number over 30 characters, an
                ' OAB over 20, or a whole record over 278 makes a Space count negative, which
                ' throws and sends control to L1.
                Registro = Format6(strDtAnoCertidao, "0000") & _
                 Format6(strNrCertidao, "00000000") & _
                 Format6(strAnDistribuicao, "0000") & _
                 Format6(strCdProcesso, "00000000") & _
                 Format6(strDtOcorrencia, "00000000") & _
                 strNrDistribuicao & Space(30 - Len6(strNrDistribuicao)) & _
                 strNrOAB & Space(20 - Len6(strNrOAB)) & _
                 snpOcorrenciaCertidao("cdocorrencia").Value & _
                    snpOcorrenciaCertidao("dsOcorrencia").Value

                'Gravando o registro
                VB6FileMethods.FilePrintLine6(locArquivo, Registro & Space(278 - Len6(Registro)))
                snpOcorrenciaCertidao.MoveNext()
            Loop
        Else
            supSMsgBox("Não há nenhum movimento registrado para geração do arquivo de movimentação para a Arrecadação!", 48)
            Exit Function
        End If

        ' RecordCount is read only after the loop has reached EOF, so every row has been visited
        ' and the count covers the whole file body.
        locQtOcorrencias = snpOcorrenciaCertidao.RecordCount
        snpOcorrenciaCertidao.Close()

        funGeraMovimentos = True

        Exit Function
L1:
        '=============================
        'TRATAMENTO DE ERROS GENÉRICOS
        '=============================

        Select Case supVerificaErro(Err)
            ' Result 1 retries the failing statement. Result 2 resets the form and leaves with the
            ' function still False.
            Case 1
                Resume
            Case 2
                If Not snpOcorrenciaCertidao Is Nothing Then snpOcorrenciaCertidao.Close()
                supLimpaForm(Nothing)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Function
        End Select
        '-----------------------------
    End Function


    '############################################################################################################################################################
    'Atualiza o retorno AR apartir de um arquivo de texto
    '############################################################################################################################################################
    Function funAtualizaEntradaAR(ByVal parDatabaseODBC As DAODatabase, pnmArquivoImportacao As String) As Short

        ' The result is a Short, so False is 0 and True is -1. Callers test it with Not or = True.
        funAtualizaEntradaAR = False

        Dim lngArquivo As Short
        Dim strLinha As String = ""
        Dim lngNumArquivo As Short
        Dim shtDtAtual As String
        Dim strDtAtual As String = ""

        ' This replaces the shared integration connection. From here on, every call in this module
        ' that uses glbDataBaseODBC_xxJALBENIA works on parDatabaseODBC.
        glbDataBaseODBC_xxJALBENIA = parDatabaseODBC

        ' Abrindo arquivo texto para retorno
        lngArquivo = VB6FileMethods.FreeFile6(0)
        VB6FileMethods.FileOpen6(lngArquivo, pnmArquivoImportacao, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)

        strLinha = VB6FileMethods.FileLineInput6(lngArquivo)
        VB6FileMethods.FileClose6(lngArquivo)
        ' The header must start with VERSAO_RETORNO_CERT_IMP_PC_AR. Any other first four
        ' characters end the function with a message and False.
        If Mid(strLinha, 1, 4) = VERSAO_RETORNO_CERT_IMP_PC_AR Then
            If VERSAO_RETORNO_CERT_IMP_PC_AR <> Mid(strLinha, 1, 4) Then
                supSMsgBox("Versão do layout do aquivo (" & pnmArquivoImportacao & ") está incompatível com o layout atual (" & VERSAO_RETORNO_CERT_IMP_PC_AR & ") do Sistema de Procuradoria!", 48)
                Exit Function
            End If
        Else
            supSMsgBox("Layout incompatível com o Sistema. Não existe versão no arquivo texto!", 48)
            Exit Function
        End If

        ' Header layout: characters 1-4 hold the version and 20-27 the processing date as
        ' ddmmyyyy, which is rebuilt as dd/mm/yyyy. nrArquivo comes from characters 9-12 of the
        ' line, so "0042" there targets file 42. A non-numeric value makes CShort throw, and this
        ' function has no handler.
        shtDtAtual = Mid(strLinha, 5, 15)
        strDtAtual = Mid(strLinha, 20, 8)

        'Pegando  numero do arquivo
        lngNumArquivo = CShort(Mid(shtDtAtual, 5, 4))

        'Formatando data
        strDtAtual = Mid(strDtAtual, 1, 2) & "/" & Mid(strDtAtual, 3, 2) & "/" & Mid(strDtAtual, 5, 5)

        Call supBeginTrans()
        ' Atualizando dtRetornoAR
        glbSQL = "UPDATE OcorrenciaCertidaoAtualizacao " & _
                 "SET dtAtualizacaoAR = #" & Format6(strDtAtual, "MM/DD/YYYY") & "#"
        glbSQL = glbSQL & " WHERE nrArquivo = " & Val(lngNumArquivo)
        ' Every row with that nrArquivo gets the same date. On failure the transaction is rolled
        ' back and the result stays False.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Call supRollback()
            Exit Function
        End If

        Call supCommitTrans()
        funAtualizaEntradaAR = True
    End Function

    '############################################################################################################################################################
    'Atualiza o retorno AR apartir de um arquivo de texto
    '############################################################################################################################################################
    Function funAtualizacaoARPC(pinOpcao As Short, Optional pnmArquivoX As String = "", Optional pnmArquivoY As String = "", Optional pqtCDAGeradas As String = "") As Short

        funAtualizacaoARPC = False   ' False-ERRO, True-OK

        'Construtor de movimento AR (para o AR devemos gerar os seguintes dados:
        'CDAs;OcorrênciasCertidão;Operação;N° Arrecadação)
        Dim lngNumeroArquivo As Integer
        Dim strNomeArquivoGeraMovArrecadacao As String = ""
        Dim strNomeArquivoRetornoJuridico As String = ""
        Dim objBanco As DAODatabase

        Dim strBaseAR As String = ""

        'Iniciando Processo de geração de movimento
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' funAbreBancoDeDados also returns False when the INI section has no DSN. An unconfigured
        ' integration therefore only shows the final message and counts as success. No connection
        ' is closed on this path.
        If Not funAbreBancoDeDados("ARCETIL.INI", "INTEGRACAOPC") Then   'Abrir conexão com o bando da Integração.

            If locFalhaAbreBanco Then Exit Function
            Call funAtualizacaoARPC_MensagemFinal(pinOpcao, pnmArquivoX, pnmArquivoY, pqtCDAGeradas)
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            funAtualizacaoARPC = True
        Else

            'Lê a variável de sistema inRetornoAR e a versão da integração AR.
            glbSQL = "SELECT inRetornoAR, nrVersaoIntegracaoAR " & _
                     "FROM ParametroSistema"

            If supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then

                ' An empty ParametroSistema leaves the result False.
                ' glbRetornoAR is set only in the last branch.
                If glbSnapShot.EOF Then
                    glbSnapShot.Close()
                ElseIf glbSnapShot("inRetornoAR").Value = "N" Then
                    'Se a variável inRetornoAR estiver como não ("N"), ou seja,  a base do AR está na mesma matriz da base do Arrecadação GOVBR,
                    'não faz sentido acessar a base ACCES de tabela de domínios do cliente padrão PC e nem para atualizar a variável de sistema 
                    'nrVersaoAr da base PC, pois isto já é feito pelo processo de atualização de domínios padrão no caso de vermos a base PC e AR na 
                    'mesma matriz
                    glbSnapShot.Close()
                    Call funAtualizacaoARPC_MensagemFinal(pinOpcao, pnmArquivoX, pnmArquivoY, pqtCDAGeradas)
                    funAtualizacaoARPC = True
                Else
                    lngNumeroArquivo = CInt(glbSnapShot("nrVersaoIntegracaoAR").Value)   'Versão da integração AR
                    glbRetornoAR = True   'Variável global
                    glbSnapShot.Close()

                    ' Option 0 builds the PCAR/ARPC pair only when nrVersaoIntegracaoPC is below
                    ' nrVersaoIntegracaoAR. Option 1 imports the accessory tables from
                    ' pnmArquivoX. Option 2 does that and then imports certificates from
                    ' pnmArquivoY. Option 3 records the return date from pnmArquivoX.
                    If pinOpcao = 0 Then
                        glbSQL = "SELECT nrVersaoIntegracaoPC " & _
                                 "FROM ParametrosArcetil"

                        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
                            GoTo Finaliza
                        End If

                        If Not glbSnapShot.EOF Then
                            If glbSnapShot("nrVersaoIntegracaoPC").Value < lngNumeroArquivo Then

                                'Lê o nome da base na seção de integração do PC, o qual servirá para identificar a existéncia e os registros das tabelas 
                                'auxiliares do GOVBR AR na base da procuradoria do PC.
                                strBaseAR = funLeNmBase("ARCETIL.INI", "INTEGRACAOPC")    ' arquivo ARCETIL.INI - sessão INTEGRACAOPC possuí o parâmetro NMBASE que indica o nome da base do PC.

                                ' strBaseAR is placed directly before the table name, so it must
                                ' already carry its own separator. The NOT EXISTS leaves untouched
                                ' any 'H' row that already has an OcorrenciaCertidaoARPC row with
                                ' the same dtInclusao, dtAnoCertidao and nrCertidao.
                                If strBaseAR = "" Then                    'Se por algum motivo não encontrou o Bando de Dados, não é permitido continuar
                                    GoTo Finaliza
                                End If

                                glbSQL = "UPDATE " & strBaseAR & "OcorrenciaCertidao " & _
                                 "SET inMovimento = 'M' " & _
                                 "WHERE inMovimento = 'H' " & _
                                 "AND NOT EXISTS " &
                                 "(SELECT TOP 1 1 FROM OcorrenciaCertidaoARPC " &
                                   "WHERE OcorrenciaCertidaoARPC.dtInclusao = " & strBaseAR & "OcorrenciaCertidao.dtInclusao " &
                                   "AND OcorrenciaCertidaoARPC.dtAnoCertidao = " & strBaseAR & "OcorrenciaCertidao.dtAnoCertidao " &
                                   "AND OcorrenciaCertidaoARPC.nrCertidao = " & strBaseAR & "OcorrenciaCertidao.nrCertidao)"

                                ' Atualizando as Ocorrencias para gerado
                                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                                    GoTo Finaliza
                                End If

                                ' Both names share one sequence number, so PCAR0007.txt pairs with
                                ' ARPC0007.txt in the application folder.
                                locSequencia = funProximaSequencia()
                                strNomeArquivoGeraMovArrecadacao = App6.Path & "\" & "PCAR" & Format6(locSequencia, "0000") & ".txt"
                                strNomeArquivoRetornoJuridico = App6.Path & "\" & "ARPC" & Format6(locSequencia, "0000") & ".txt"

                                'Chamando rotina para montar o movimento AR
                                If Not funGeraMovArrecadacao(glbDataBaseODBC_xxJALBENIA, strNomeArquivoGeraMovArrecadacao, True, "ARCETIL.INI", "ODBC32") Then    'Tem que ser primeiro a rotina abaixo.
                                    GoTo Finaliza
                                End If

                                objBanco = glbDataBaseODBC_xxJALBENIA   'Guardando o banco de dados A.R. que é modificado dentro da funRetornoJuridico()

                                'Chamando rotina para montar o retorno AR (Adaptação do retorno jurídico GOV)
                                If Not funRetornoJuridico(glbDataBaseODBC, strNomeArquivoGeraMovArrecadacao, strNomeArquivoRetornoJuridico) Then
                                    ' On failure the restore below is skipped. Finaliza then
                                    ' closes whatever connection funRetornoJuridico left in
                                    ' glbDataBaseODBC_xxJALBENIA.
                                    GoTo Finaliza
                                End If

                                glbDataBaseODBC_xxJALBENIA = objBanco  'Retornando banco original do A.R.

                                'Chamando rotina que atualiza BD AR com o último arquivo lido (caminho do arquivo )
                                If Not funAtualizaEntradaAR(glbDataBaseODBC_xxJALBENIA, strNomeArquivoRetornoJuridico) Then
                                    GoTo Finaliza
                                End If

                            End If
                        End If
                    End If


                    'Aqui começa a atualização dos arquivos de retorno pelo GOVBR PC
                    If pinOpcao = 1 Or pinOpcao = 2 Then
                        supSMsgBox("As tabelas acessórias serão atualizadas no GOVBR PC!", 48)
                        If Not funImportaTabelasAcessoriasAR(mdiPrincipal, glbDataBaseODBC_xxJALBENIA, pnmArquivoX) Then
                            GoTo Finaliza
                        End If
                    End If

                    If pinOpcao = 2 Then

                        supSMsgBox("As certidões de dívida ativa serão atualizadas no GOVBR PC!", 48)
                        If Not funImportaCertidoesAR(mdiPrincipal, glbDataBaseODBC_xxJALBENIA, pnmArquivoY) Then
                            GoTo Finaliza
                        End If
                    End If

                    If pinOpcao = 3 Then
                        supSMsgBox("O ""Arquivo Retorno para GOVBR PC"" será atualizado no GOVBR PC!", 48)

                        If Not funAtualizaEntradaAR(glbDataBaseODBC_xxJALBENIA, pnmArquivoX) Then
                            GoTo Finaliza
                        End If

                    End If

                    funAtualizacaoARPC = True
                End If
            End If

' Finaliza is reached on success and on every outcome after the connection opened. The cursor is
' reset and the integration connection is closed in all of these cases.
Finaliza:
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

            Call funFechaBancoDeDados()
        End If

    End Function

    ''' <summary>
    ''' Option 0 shows no message here.
    ''' </summary>
    Private Sub funAtualizacaoARPC_MensagemFinal(pinOpcao As Short, pnmArquivoX As String, pnmArquivoY As String, pqtCDAGeradas As String)

        If pinOpcao = 1 Or pinOpcao = 3 Then
            supSMsgBox("Arquivo " & pnmArquivoX & " gerado com sucesso!", 48)
        End If


        If pinOpcao = 2 Then
            supSMsgBox("Arquivos:" & vbLf &
                   pnmArquivoX & vbLf &
                   pnmArquivoY & vbLf &
                   "gerados com sucesso!" & vbLf & vbLf &
                   pqtCDAGeradas & " CDA(s) processada(s)!", 48)
        End If
    End Sub

    '############################################################################################################################################################
    'Atualiza o movimento para a AR
    '############################################################################################################################################################
    Function funAtualizacaoPCAR(pnmArquivoGeraMovArrecadacao As String) As Short

        funAtualizacaoPCAR = False   ' False-ERRO, True-OK

        'Construtor de movimento AR (para o AR devemos gerar os seguintes dados:
        'CDAs;OcorrênciasCertidão;Operação;N° Arrecadação)
        Dim objBanco As DAODatabase

        'Iniciando Processo de geração de movimento
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' Without a DSN in the INI, only the movement file is written, with the integration flag
        ' False.
        If Not funAbreBancoDeDados("PCCETIL.INI", "INTEGRACAOAR") Then   'M00017152  

            If funGeraMovArrecadacao(glbDataBaseODBC, pnmArquivoGeraMovArrecadacao, False, "", "") Then    'M00017152
                supSMsgBox("O arquivo de movimentação " & pnmArquivoGeraMovArrecadacao & " foi gerado com sucesso!", 48)
                funAtualizacaoPCAR = True
            End If

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Else
            'Lê a variável de sistema inRetornoAR
            glbSQL = "SELECT inRetornoAR " &
                 "FROM ParametroSistema"

            If supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then

                If glbSnapShot.EOF Then
                    glbSnapShot.Close()
                ElseIf glbSnapShot("inRetornoAR").Value = "N" Then
                    'Se a variável inRetornoAR estiver como não ("N"), ou seja,  a base do AR está na mesma matriz da base do Arrecadação GOVBR,
                    'somente o arquivo de movimentação é gerado
                    glbSnapShot.Close()

                    If funGeraMovArrecadacao(glbDataBaseODBC, pnmArquivoGeraMovArrecadacao, False, "", "") Then    'M00017152
                        supSMsgBox("O arquivo de movimentação " & pnmArquivoGeraMovArrecadacao & " foi gerado com sucesso!", 48)
                        funAtualizacaoPCAR = True
                    End If
                Else
                    glbSnapShot.Close()

                    ' objBanco is put back after each step that replaces it, before the connection is closed.
                    objBanco = glbDataBaseODBC_xxJALBENIA   'Guardando globalmente o banco de dados A.R. que foi modificado dentro da funRetornoJuridico()

                    'Chamando rotina para montar o movimento AR
                    If funGeraMovArrecadacao(glbDataBaseODBC, pnmArquivoGeraMovArrecadacao, True, "", "") = True Then
                        glbDataBaseODBC_xxJALBENIA = objBanco  'Retornando banco original do A.r. 
                        ' The return file name drops the last 12 characters of the movement name
                        ' and appends "ARPC" plus that name's last 8 characters. For example,
                        ' "C:\App\PCAR0007.txt" becomes "C:\App\ARPC0007.txt". This only works for
                        ' a 4-character prefix, a 4-digit sequence and a 4-character extension.
                        supSMsgBox("A movimentação será atualizada no GOVBR AR!", 48)
                        'Chamando rotina para montar o retorno AR (Adaptação do retorno jurídico GOV)
                        If funRetornoJuridico(glbDataBaseODBC_xxJALBENIA, pnmArquivoGeraMovArrecadacao, Mid(pnmArquivoGeraMovArrecadacao, 1, Len6(pnmArquivoGeraMovArrecadacao) - 12) & "ARPC" & Right(pnmArquivoGeraMovArrecadacao, 8)) = True Then
                            'Chamando rotina que atualiza BD AR com o último arquivo lido (caminho do arquivo )
                            If funAtualizaEntradaAR(glbDataBaseODBC, Mid(pnmArquivoGeraMovArrecadacao, 1, Len6(pnmArquivoGeraMovArrecadacao) - 12) & "ARPC" & Right(pnmArquivoGeraMovArrecadacao, 8)) = True Then
                                funAtualizacaoPCAR = True
                            End If
                        End If
                    End If
                    glbDataBaseODBC_xxJALBENIA = objBanco  'Retornando banco original do A.R.
                End If
            End If

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

            Call funFechaBancoDeDados()
        End If

    End Function

    Function funAbreBancoDeDados(ByVal parINI As String, ByRef parSecao As String) As Short

        Dim strArquivoINI As String
        Dim strDSN As String

        funAbreBancoDeDados = False
        locFalhaAbreBanco = False
        ' A name containing a backslash is used as a full path. Otherwise the file is looked up in
        ' the application folder, and a separator is added only when App6.Path lacks one.
        If InStr(parINI, "\") > 0 Then
            strArquivoINI = parINI
        Else
            strArquivoINI = App6.Path & If(Right(App6.Path, 1) = "\", "", "\") & parINI
        End If

        strDSN = Space(128)
        ' GetPrivateProfileString returns the number of characters copied. A missing or empty DSN
        ' gives 0, and the function returns False without a message.
        If GetPrivateProfileString(parSecao, "DSN", "", strDSN, 128, strArquivoINI) Then

            If Not supAbreBancoDadosODBC(parINI, parSecao, glbDataBaseODBC_xxJALBENIA) Then   'Abrir conexão com o bando da Integração.
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                supSMsgBox("O banco de dados da integração não foi encontrado!", 48)
                locFalhaAbreBanco = True
                Exit Function
            End If

            'Aumentando o timeout para não dar erro de estouro de tempo no acesso ao banco 
            glbDataBaseODBC_xxJALBENIA.QueryTimeout = 0

            '24/02/2014-M00015572-Escopo 2
            funAbreBancoDeDados = True


        End If
    End Function

    Function funFechaBancoDeDados() As Boolean
        ' Errors from Close, such as a connection never opened, are ignored, and the result is
        ' always True.
        On Error Resume Next

        glbDataBaseODBC_xxJALBENIA.Close()
        funFechaBancoDeDados = True

    End Function


End Module
