' Lets the user pick execution-suit processes in a date range and writes them to a text file for
' the court, in the SP layout when the default municipality's state is SP and in the RJ layout
' otherwise. Opening the second tab fills locProcesso through funRecuperaProcessos, and the grid
' events read and write that array row by row. cmdGrava_Click opens a transaction and calls
' funGeraProcessosExecFiscal, whose writer walks locProcesso with the shared index locContador and
' logs each rejected process. On success cmdGrava_Click inserts Envio with the totals from
' subContaProcessoGerado, stamps each still-ticked process with the shipment number and commits.
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VBRUN
Imports VisualBasic6_Support
Imports PrilaLio
Imports LannoLia
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL
Partial Friend Class frmGeraExecucaoFiscal
    Inherits PrilaLio.SUForm
    ''' <summary>
    ''' Candidate processes for the grid, opened by funMontaSQLProcessoGrid and read to the end and
    ''' closed by funRecuperaProcessos.
    ''' </summary>
    Private snpProcessoGrid As VBLibrary.DAORecordset
    ''' <summary>
    ''' The process being generated, reopened for each ticked row by subMontaSQLProcesso. The
    ''' certificate, certificate-sum and address queries read its cdProcesso, so it must stay open
    ''' until they have been built.
    ''' </summary>
    Private snpProcesso As VBLibrary.DAORecordset
    ''' <summary>
    ''' People of the current process with their address, one row per person and kept address;
    ''' filled by subMontaSQLProcesso_Endereco and closed by the writer before the next process.
    ''' </summary>
    Private snpProcesso_Pessoa_Endereco As VBLibrary.DAORecordset
    ''' <summary>
    ''' Certificate rows of the current process; funGeraRJ walks them and opens a property query for
    ''' each one.
    ''' </summary>
    Private snpProcesso_Certidao As VBLibrary.DAORecordset
    ''' <summary>
    ''' Property address of the certificate row that snpProcesso_Certidao is on, so it is rebuilt
    ''' and closed for every certificate.
    ''' </summary>
    Private snpProcesso_Certidao_Imovel As VBLibrary.DAORecordset
    ''' <summary>
    ''' Opened by subMontaSQLMunicipioTJ at the start of the RJ generation; it feeds the header and
    ''' the file name and is closed when the generation ends.
    ''' </summary>
    Private snpMunicipioTJ As VBLibrary.DAORecordset
    ''' <summary>
    ''' Reused for several parameter queries: the default municipality and the SAJ flag in
    ''' Form_Load, and the execution-suit subject in funMontaSQLProcessoGrid.
    ''' </summary>
    Private snpParametros As VBLibrary.DAORecordset
    ''' <summary>
    ''' Author's CNPJ/CPF, needed by both layouts; opened at the start of generation and closed at
    ''' the end.
    ''' </summary>
    Private snpCNPJPrefeitura As VBLibrary.DAORecordset
    ''' <summary>
    ''' Holds the lawyer count of one process at a time while funRecuperaProcessos loads the grid.
    ''' </summary>
    Private snpAdvogado As VBLibrary.DAORecordset
    ''' <summary>
    ''' One summed debt row per certificate year of the current process; funGeraSP adds the rows
    ''' into the value of the cause.
    ''' </summary>
    Private snpProcesso_Certidao_TJSP As VBLibrary.DAORecordset
    ''' <summary>
    ''' Grid rows, indexed from 1 by the grid row number; element 0 is never filled because every
    ''' loop and every ReDim starts counting at 1.
    ''' </summary>
    Private locProcesso() As typProcesso
    ''' <summary>
    ''' Shared cursor into locProcesso. The generation loops set it, and subMontaSQLProcesso, the
    ''' two error helpers and subContaProcessoGerado read the process at that index, so they are
    ''' only meaningful inside such a loop. After funRecuperaProcessos it holds the number of rows
    ''' loaded.
    ''' </summary>
    Private locContador As Short
    ''' <summary>
    ''' State of the default municipality, set in Form_Load. "SP" chooses funGeraSP; any other
    ''' value, empty included, chooses funGeraRJ.
    ''' </summary>
    Private locSGUFMunicipio As String
    ''' <summary>
    ''' Application folder with a trailing backslash, set by subIniciaGeracao; both the shipment
    ''' file and the log are written there.
    ''' </summary>
    Private locPath As String
    Private locArquivoExecFiscal As String
    Private locNomeArquivo As String
    ''' <summary>
    ''' Text for the log; the writers set it just before calling an error helper, which prints it.
    ''' </summary>
    Private locMensagemLog As String
    ''' <summary>
    ''' Shipment number reserved by ProxSequencia. It goes into the file name, the RJ header, the
    ''' log title, the Envio row and Processo.cdEnvio.
    ''' </summary>
    Private locproxcdEnvio As Integer
    ''' <summary>
    ''' Lowest and highest process code written, kept by subContaProcessoGerado; 0 means none
    ''' counted yet.
    ''' </summary>
    Private locProcessoInicial As Integer
    Private locProcessoFinal As Integer
    ''' <summary>
    ''' Totals of the shipment, summed per written process and stored in the Envio row.
    ''' </summary>
    Private locTotalProcessos As Double
    Private locTotalExecutados As Double
    Private locTotalCertidoes As Double
    Private locTotalDividaAvulsa As Double
    Private locinStatus As String
    ''' <summary>
    ''' Names of the generated files, each with a leading ", "; cmdGrava_Click removes the first one
    ''' before showing the list.
    ''' </summary>
    Private locNomeArquivoGeradoMensagem As String
    ''' <summary>
    ''' File number of the open log, from FreeFile6.
    ''' </summary>
    Private locNomeArquivoLog As Short
    ''' <summary>
    ''' Full path of the log, opened on success when a process was rejected and deleted otherwise.
    ''' </summary>
    Private locnomeArqLOG As String
    Private locTabItens() As String
    ''' <summary>
    ''' Ticked processes handled so far, rejected ones included, so the bar ends at the prgBarra.Max
    ''' set from the ticked count.
    ''' </summary>
    Private locContagemBarra As Short
    ''' <summary>
    ''' Set by either error helper; decides whether cmdGrava_Click keeps the log or deletes it.
    ''' </summary>
    Private locLOGErroGERADO As Boolean
    ''' <summary>
    ''' True only when ParametroSAJ.inIntegracaoSAJ is "S"; together with an SP default municipality
    ''' it blocks generation.
    ''' </summary>
    Private locIntegracaoSAJ As Boolean


    ''' <summary>
    ''' Reduces an identity-document text to at most eight characters of its number. The callers
    ''' send the result to a numeric field (RJ) or straight into a bracket (SP).
    ''' </summary>
    Public Function funFormataIdentidade(ByVal PARIDENTIDADE As String) As Double
        ' -------------------------------
        '       FUNÇÃO PRIVADA
        '  Rotina: funFormataIdentidade
        ' -------------------------------

        Dim vSuperString As String
        Dim vInicioSR As Short

        ' Dots and spaces are removed first, so "12.345.678" becomes "12345678" and passes the
        ' numeric test untouched.
        vSuperString = Replace(PARIDENTIDADE, ".", "")
        vInicioSR = 1
        vSuperString = Replace(vSuperString, " ", "")

        ' Only a text that is still not numeric is searched for a prefix: the start moves past the
        ' first "R" and past the first "/", whichever lies later. For "MG/1234567" there is no
        ' "R", the "/" is at 3, so reading starts at 4 and gives "1234567".
        If Not IsNumeric6(vSuperString) Then
            If InStr(vSuperString, "R") > 0 Then
                vInicioSR = InStr(vSuperString, "R") + 1
            End If

            If InStr(vSuperString, "/") > 0 Then
                If vInicioSR < InStr(vSuperString, "/") + 1 Then
                    vInicioSR = InStr(vSuperString, "/") + 1
                End If
            End If
        End If

        vSuperString = Trim(Mid(vSuperString, vInicioSR))

        ' A hyphen cuts the text: Val of what precedes it is kept, so "12345678-9" yields 12345678
        ' and the check digit is dropped.
        If InStr(vSuperString, "-") > 0 Then
            vSuperString = Val(Mid(vSuperString, 1, InStr(vSuperString, "-") - 1))
        End If

        ' Longer numbers keep their first eight characters.
        vSuperString = Mid(vSuperString, 1, 8)
        funFormataIdentidade = vSuperString
    End Function

    ''' <summary>
    ''' Runs the writer for the layout of locSGUFMunicipio and returns its result; cmdGrava_Click
    ''' commits only when this is True.
    ''' </summary>
    Public Function funGeraProcessosExecFiscal() As Boolean
        ' --------------------------------
        '        FUNÇÃO PRIVADA
        '  Rotina: funGeraProcessosExecFiscal
        ' --------------------------------
        On Error GoTo trata_erro

        funGeraProcessosExecFiscal = False

        ' Only the exact text "SP" selects the SP writer; every other state goes to the RJ writer.
        If locSGUFMunicipio = "SP" Then
            If Not funGeraSP() Then
                Exit Function
            End If
        Else
            If Not funGeraRJ() Then
                Exit Function
            End If
        End If

        funGeraProcessosExecFiscal = True

        ' ------------------
        '   TRATAMENTO DE ERRO
        ' ------------------

        Exit Function

' supVerificaErro decides the outcome: 1 resumes at the statement after the failing one, 2 clears
' the form through supLimpaForm and leaves with False; any other answer ends the routine with
' whatever result was set so far. The other handlers in this form follow the same pattern.
trata_erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume Next
            Case 2
                supLimpaForm(Me)
                Exit Function
        End Select
    End Function

    ''' <summary>
    ''' Rejects the RJ process at locContador. Returns False only when the database flag cannot be
    ''' written; funGeraRJ then stops the whole generation.
    ''' </summary>
    Private Function funGeraRJ_DadosProcessoComErro() As Boolean
        ' ----------------------------------------
        '   FUNÇÃO PRIVADA
        '   Rotina: funGeraRJ_DadosProcessoComErro
        ' ----------------------------------------

        funGeraRJ_DadosProcessoComErro = False
        ' Unticking matters: cmdGrava_Click later stamps cdEnvio only on ticked processes, so the
        ' rejected one keeps a null cdEnvio and can be listed again.
        locProcesso(locContador).inSelecionado = 0
        'Se erro, grava rejeição na geração neste processo
        locLOGErroGERADO = True
        ' Marking the log as used makes cmdGrava_Click keep the log and offer to open it.
        VB6FileMethods.FilePrintLine6(locNomeArquivoLog, locMensagemLog)

        ' inRejeitadoGeracao = "S" makes the process show as "Rejeitado na Geração" and lets the
        ' first filter option list it again. The value is quoted with Chr(34), the same delimiter
        ' the other queries in this form use.
        glbSQL = "UPDATE Processo SET inRejeitadoGeracao = " & Chr(34) & "S" & Chr(34)
        glbSQL = glbSQL & " WHERE cdprocesso = " & locProcesso(locContador).cdProcesso

        ' Run with the same recordset type that every UPDATE and INSERT in this form passes.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, CType(4, TipoRecordset), glbPlataforma) Then
            Exit Function
        End If

        funGeraRJ_DadosProcessoComErro = True
    End Function

    ''' <summary>
    ''' SP counterpart of funGeraRJ_DadosProcessoComErro: it unticks the process and logs it but
    ''' sets no database flag, so the process keeps its previous status.
    ''' </summary>
    Private Sub funGeraSP_DadosProcessoComErro()
        ' ----------------------------------------
        '   FUNÇÃO PRIVADA
        '   Rotina: funGeraSP_DadosProcessoComErro
        ' ----------------------------------------

        'Se erro, nao gera o registro do processo, seta arquivo com erro gerado e imprime no log
        locLOGErroGERADO = True

        ' Unticking keeps cmdGrava_Click from stamping this process with the shipment number.
        locProcesso(locContador).inSelecionado = 0

        VB6FileMethods.FilePrintLine6(locNomeArquivoLog, locMensagemLog)
    End Sub

    ''' <summary>
    ''' Starts a shipment for funGeraSP and funGeraRJ: takes the next shipment number, clears the totals that
    ''' cmdGrava_Click writes to Envio and opens the generation log (App6.Path\envioNNNNNN.log) that the two
    ''' error helpers print to.
    ''' </summary>
    Private Sub subIniciaGeracao()
        ' Called only after cmdGrava_Click's supBeginTrans, so the parameter update made by
        ' ProxSequencia falls between that begin and the later commit or rollback.
        locproxcdEnvio = ProxSequencia()
        locProcessoInicial = 0
        locProcessoFinal = 0
        locTotalProcessos = 0
        locTotalExecutados = 0
        locTotalCertidoes = 0
        locTotalDividaAvulsa = 0
        locContagemBarra = 0
        locLOGErroGERADO = False

        ' Adds a backslash only when the path lacks one: a folder such as C:\App gets one, a root
        ' such as C:\ does not, so there is never a doubled separator.
        locPath = App6.Path & If(Strings.Right(App6.Path, 1) = "\", "", "\")
        ' The shipment number is padded to six digits, so shipment 42 logs to envio000042.log.
        locnomeArqLOG = locPath & "envio" & Format6(locproxcdEnvio, "000000") & ".log"
        locNomeArquivoLog = FreeFile6(0)
        ' Output mode creates the file or empties an existing one of the same name.
        FileOpen6(locNomeArquivoLog, locnomeArqLOG, OpenMode.Output)
        FilePrintLine6(locNomeArquivoLog, "ATENÇÃO: Os processos abaixo não foram gerados no envio " & locproxcdEnvio & " ao TJ")
        FilePrintLine6(locNomeArquivoLog, "----------------------------------------------------------------------------------------------")
        FilePrintLine6(locNomeArquivoLog, "")
    End Sub

    ''' <summary>
    ''' Counts the generated process at locContador into the shipment's totals and its first and last codes.
    ''' </summary>
    Private Sub subContaProcessoGerado(ByVal parQtExecutados As Integer, ByVal parQtCertidoes As Integer, ByVal parQtDividaAvulsa As Integer)
        ' Both writers call this only after the process has been written to the file, so rejected
        ' processes never reach the totals.
        Dim vcdProcesso As Integer = locProcesso(locContador).cdProcesso

        ' The first process counted sets the low mark while it is still 0. For codes written in
        ' the order 57, 12, 90 the marks end at 12 and 90.
        If locProcessoInicial = 0 Or vcdProcesso < locProcessoInicial Then locProcessoInicial = vcdProcesso
        If vcdProcesso > locProcessoFinal Then locProcessoFinal = vcdProcesso
        locTotalProcessos = locTotalProcessos + 1
        locTotalExecutados = locTotalExecutados + parQtExecutados
        locTotalCertidoes = locTotalCertidoes + parQtCertidoes
        locTotalDividaAvulsa = locTotalDividaAvulsa + parQtDividaAvulsa
    End Sub

    ''' <summary>
    ''' RJ layout: App6.Path\execfiscal&lt;município TJ&gt;_&lt;envio&gt;.txt, one fixed-width record a line, its type in
    ''' column 1 (position, length). 1 header: município TJ (2, 5), CNPJ do autor (7, 14), prefeitura (21, 60),
    ''' ano do protocolo (81, 4), envio (85, 6), data ddmmyyyy (91, 8). 2 processo: código (2, 10), inclusão
    ''' ddmmyyyy (12, 8), the court's vara (20, 5) and distribuição ddmmyyyy (25, 8) left blank, valor da
    ''' causa em centavos (33, 15), moeda 01 = real (48, 2), UFIR (50, 15), the court's número da distribuição
    ''' (65, 20), cartório (85, 5) and mensagem (90, 100) left blank: frmAtualizaEntradaTJ.funAtualizaReg_RJ
    ''' reads them from the return file. 3 executado: processo (2, 10), nome (12, 60), CPF (72, 11), CNPJ
    ''' (83, 14), RG (97, 10), órgão (107, 10), pai (117, 60), mãe (177, 60), nascimento (237, 8), naturalidade
    ''' (245, 2), tipo de logradouro TJ (247, 3), logradouro (250, 60), número (310, 10), complemento (320, 30),
    ''' bairro (350, 40), município TJ (390, 40), CEP (430, 8), UF (438, 2). 4 certidão: processo (2, 10),
    ''' número (12, 10), ano (22, 4), valor em centavos (26, 15), natureza = dívida TJ (41, 3), inscrição
    ''' (44, 20), devedor (64, 60), then the property: tipo de logradouro (124, 3), logradouro (127, 60), número
    ''' (187, 10), complemento (197, 30), bairro (227, 40), município TJ (267, 40), UF (307, 2). 9 trailer:
    ''' how many records of types 2, 3 and 4 (2, 6 each). A process without executado, address or certificate
    ''' is not written: it goes to the log and is flagged rejected on generation.
    ''' </summary>
    Private Function funGeraRJ() As Boolean
        ' The error handler closes both files before clearing the form; the parameter recordsets
        ' are left as they are.
        On Error GoTo trata_erro

        Dim vArquivo As Integer
        Dim vRegistros As String
        Dim vQtExecutados As Integer
        Dim vQtCertidoes As Integer
        Dim vQtDividaAvulsa As Integer
        Dim vQtTipo2 As Integer
        Dim vQtTipo3 As Integer
        Dim vQtTipo4 As Integer
        Dim vCPF As String
        Dim vCNPJ As String

        funGeraRJ = False

        ' Both parameters are loaded before anything else. An EOF on either means ParametroSistema
        ' lacks the default municipality or author, and nothing is generated.
        subMontaSQLMunicipioTJ()
        subMontaSQLCNPJPrefeitura()
        If snpMunicipioTJ.EOF Or snpCNPJPrefeitura.EOF Then
            supSMsgBox("Falta Customizar o Município Padrão e o Autor Padrão!", vbExclamation)
            snpMunicipioTJ.Close()
            snpCNPJPrefeitura.Close()
            Exit Function
        End If

        ' Called only after the configuration check, so a missing parameter neither reserves a
        ' shipment number nor creates a log.
        subIniciaGeracao()

        ' Padded to at least three digits here: shipment 42 gives _042, shipment 1234 keeps all
        ' four digits.
        locNomeArquivo = "execfiscal" & snpMunicipioTJ("cdMunicipioTJ").Value & "_" & Format6(locproxcdEnvio, "000") & ".txt"
        locArquivoExecFiscal = locPath & locNomeArquivo
        vArquivo = FreeFile6(0)
        ' Output mode, so a file left from a shipment with the same number is overwritten.
        FileOpen6(vArquivo, locArquivoExecFiscal, OpenMode.Output)

        ' Record type 1. The date needs no padding because ddmmyyyy is always eight characters;
        ' the numeric fields are zero-padded by funFormata.
        FilePrintLine6(vArquivo, "1" & funFormata(snpMunicipioTJ("cdMunicipioTJ").Value, "N", 5) _
                                 & funFormata(snpCNPJPrefeitura("nrCnpjCpf").Value, "N", 14) _
                                 & funFormata(funProcuraPrefeitura(), "A", 60) _
                                 & funFormata(cmbAnoProtocolo.Text, "N", 4) _
                                 & funFormata(locproxcdEnvio, "N", 6) _
                                 & Format6(Now, "ddmmyyyy"))

        ' Every grid row is visited but only ticked ones are generated; locContador must stay the
        ' loop variable because the helper routines read it.
        For locContador = 1 To VB6ArrayMethods.UBound6(locProcesso, 1)
            If locProcesso(locContador).inSelecionado = True Then
                locContagemBarra = locContagemBarra + 1
                ' The bar advances for every ticked process, whether or not it is written.
                prgBarra.Value = locContagemBarra

                subMontaSQLProcesso()
                ' The type 2 record goes into vRegistros and is written together with its type 3
                ' and 4 records only after every check passes, so a rejected process leaves no
                ' partial lines. A null vlCausa counts as 0; 1234.56 becomes 123456, zero-padded
                ' to 15 digits. dtInclusao is already dd/mm/yyyy, so removing the slashes leaves
                ' eight digits.
                vRegistros = "2" & funFormata(snpProcesso("cdProcesso").Value, "N", 10) _
                                 & Replace(locProcesso(locContador).dtInclusao, "/", "") _
                                 & funFormata("", "N", 5) & funFormata("", "A", 8) _
                                 & funFormata(Math.Round(CDbl(If(IsNull(snpProcesso("vlCausa")), 0, snpProcesso("vlCausa").Value)) * 100), "N", 15) _
                                 & "01" & funFormata("", "N", 15) _
                                 & funFormata("", "A", 20) & funFormata("", "N", 5) & funFormata("", "A", 100)

                'Executados, todos, com o endereço
                subMontaSQLProcesso_Endereco("2, 15", False)
                ' The address query is called with False, so every defendant of types 2 and 15 is
                ' listed, not only the principal one.
                vQtExecutados = 0
                Do While Not snpProcesso_Pessoa_Endereco.EOF
                    ' The address joins are LEFT JOINs, so a person without a usable address comes
                    ' back with null street or court municipality. The loop stops on that row, and
                    ' the check after it tells this case apart by EOF still being False.
                    If IsNull(snpProcesso_Pessoa_Endereco("nmLogradouro")) Or IsNull(snpProcesso_Pessoa_Endereco("cdMunicipioTJ")) Then
                        Exit Do
                    End If
                    ' Legal persons ("J") put nrCnpjCpf in the 14-digit CNPJ field and leave CPF
                    ' blank; any other value, null included, fills the 11-digit CPF field instead.
                    If snpProcesso_Pessoa_Endereco("inNaturezaJuridica").Value & "" = "J" Then
                        vCPF = ""
                        vCNPJ = snpProcesso_Pessoa_Endereco("nrCnpjCpf").Value & ""
                    Else
                        vCPF = snpProcesso_Pessoa_Endereco("nrCnpjCpf").Value & ""
                        vCNPJ = ""
                    End If
                    ' Each type 3 record starts on a new line inside vRegistros, so one
                    ' FilePrintLine6 later writes the whole block of the process.
                    vRegistros = vRegistros & vbNewLine & "3" & funFormata(snpProcesso("cdProcesso").Value, "N", 10) _
                        & funFormata(snpProcesso_Pessoa_Endereco("nmPessoa").Value, "A", 60) _
                        & funFormata(vCPF, "N", 11) & funFormata(vCNPJ, "N", 14) _
                        & funFormata(funFormataIdentidade(snpProcesso_Pessoa_Endereco("nrIdentidade").Value & ""), "N", 10) _
                        & funFormata(snpProcesso_Pessoa_Endereco("nmOrgaoIdentidade").Value, "A", 10) _
                        & funFormata(snpProcesso_Pessoa_Endereco("nmPai").Value, "A", 60) _
                        & funFormata(snpProcesso_Pessoa_Endereco("nmMae").Value, "A", 60) _
                        & funFormata(If(IsNull(snpProcesso_Pessoa_Endereco("dtNascimento")), "", Format6(snpProcesso_Pessoa_Endereco("dtNascimento").Value, "ddmmyyyy")), "A", 8) _
                        & funFormata(snpProcesso_Pessoa_Endereco("sgEstadoNaturalidade").Value, "A", 2) _
                        & funFormata(snpProcesso_Pessoa_Endereco("cdTpLogradouroTJ").Value, "N", 3) _
                        & funFormata(snpProcesso_Pessoa_Endereco("nmLogradouro").Value, "A", 60) _
                        & funFormata(snpProcesso_Pessoa_Endereco("nrImovel").Value, "A", 10) _
                        & funFormata(snpProcesso_Pessoa_Endereco("dsComplemento").Value, "A", 30) _
                        & funFormata(snpProcesso_Pessoa_Endereco("nmBairro").Value, "A", 40) _
                        & funFormata(snpProcesso_Pessoa_Endereco("cdMunicipioTJ").Value, "A", 40) _
                        & funFormata(snpProcesso_Pessoa_Endereco("cdCep").Value, "N", 8) _
                        & funFormata(snpProcesso_Pessoa_Endereco("sgUf").Value, "A", 2)
                    ' Counted only after the record is appended, so the count equals the number of
                    ' type 3 lines in the block.
                    vQtExecutados = vQtExecutados + 1
                    snpProcesso_Pessoa_Endereco.MoveNext()
                Loop

                ' Stopped before the end: that executado has no address.
                If vQtExecutados = 0 Or Not snpProcesso_Pessoa_Endereco.EOF Then
                    ' EOF here means the loop reached the end with no rows at all, so there is no
                    ' defendant. Otherwise the loop stopped on a person lacking an address, and
                    ' that person's name goes into the message.
                    If snpProcesso_Pessoa_Endereco.EOF Then
                        locMensagemLog = "Processo " & locProcesso(locContador).cdProcesso & ": não há executado no processo."
                    Else
                        locMensagemLog = "Processo " & locProcesso(locContador).cdProcesso & ": executado " & snpProcesso_Pessoa_Endereco("nmPessoa").Value & " sem endereço."
                    End If
                    ' Both recordsets are closed before the helper runs, because the next ticked
                    ' process reopens them.
                    snpProcesso_Pessoa_Endereco.Close()
                    snpProcesso.Close()
                    ' A failed rejection update jumps past the trailer, leaving funGeraRJ False so
                    ' cmdGrava_Click rolls back.
                    If Not funGeraRJ_DadosProcessoComErro() Then GoTo fecha_arquivos
                    Continue For
                End If
                snpProcesso_Pessoa_Endereco.Close()

                'Certidões, com o imóvel de cada inscrição
                subMontaSQLProcesso_Certidao()
                ' Per-process counters; the trailer counters are only updated once the process is
                ' written.
                vQtCertidoes = 0
                vQtDividaAvulsa = 0
                Do While Not snpProcesso_Certidao.EOF
                    ' The property query reads cdTipoCadastro, nrCadastro and cdPessoa from the
                    ' certificate row the loop is on.
                    subMontaSQLProcesso_Certidao_Imovel()
                    ' vlrDebito is the grouped sum of vlTributo. Math.Round rounds halves to even
                    ' by default, so 0.125 times 100, which is 12.5, is written as 12, while
                    ' 150.50 becomes 15050.
                    vRegistros = vRegistros & vbNewLine & "4" & funFormata(snpProcesso("cdProcesso").Value, "N", 10) _
                        & funFormata(snpProcesso_Certidao("nrCertidao").Value, "N", 10) _
                        & funFormata(snpProcesso_Certidao("dtAnoCertidao").Value, "N", 4) _
                        & funFormata(Math.Round(CDbl(snpProcesso_Certidao("vlrDebito").Value) * 100), "N", 15) _
                        & funFormata(snpProcesso_Certidao("cdDividaTJ").Value, "N", 3) _
                        & funFormata(snpProcesso_Certidao("nrCadastro").Value, "A", 20) _
                        & funFormata(snpProcesso_Certidao("nmPessoa").Value, "A", 60)
                    ' Without a property row the record ends after the debtor name at column 123;
                    ' with one it runs to column 308.
                    If Not snpProcesso_Certidao_Imovel.EOF Then
                        vRegistros = vRegistros & funFormata(snpProcesso_Certidao_Imovel("cdTpLogradouroTJ").Value, "N", 3) _
                            & funFormata(snpProcesso_Certidao_Imovel("nmLogradouro").Value, "A", 60) _
                            & funFormata(snpProcesso_Certidao_Imovel("nrImovel").Value, "A", 10) _
                            & funFormata(snpProcesso_Certidao_Imovel("dsComplEndereco").Value, "A", 30) _
                            & funFormata(snpProcesso_Certidao_Imovel("nmBairro").Value, "A", 40) _
                            & funFormata(snpProcesso_Certidao_Imovel("cdMunicipioTJ").Value, "A", 40) _
                            & funFormata(snpProcesso_Certidao_Imovel("sgUf").Value, "A", 2)
                    End If
                    snpProcesso_Certidao_Imovel.Close()
                    ' Debts of neither a property (1) nor an establishment (2) count as "dívida avulsa".
                    If snpProcesso_Certidao("cdTipoCadastro").Value <> 1 And snpProcesso_Certidao("cdTipoCadastro").Value <> 2 Then
                        vQtDividaAvulsa = vQtDividaAvulsa + 1
                    End If
                    ' Each grouped row counts as one certificate, so a certificate split over
                    ' several debts or years is written and counted once per row.
                    vQtCertidoes = vQtCertidoes + 1
                    snpProcesso_Certidao.MoveNext()
                Loop
                snpProcesso_Certidao.Close()
                snpProcesso.Close()

                ' A process with defendants but no certificate row is also rejected, and its
                ' already built records are discarded with vRegistros.
                If vQtCertidoes = 0 Then
                    locMensagemLog = "Processo " & locProcesso(locContador).cdProcesso & ": não há certidão no processo."
                    If Not funGeraRJ_DadosProcessoComErro() Then GoTo fecha_arquivos
                    Continue For
                End If

                ' The process block is written only now, after all checks have passed.
                FilePrintLine6(vArquivo, vRegistros)
                ' Trailer counters, starting at the default 0 of their declaration and summed over
                ' the written processes only.
                vQtTipo2 = vQtTipo2 + 1
                vQtTipo3 = vQtTipo3 + vQtExecutados
                vQtTipo4 = vQtTipo4 + vQtCertidoes
                subContaProcessoGerado(vQtExecutados, vQtCertidoes, vQtDividaAvulsa)
            End If
        Next locContador

        ' Written only when the loop completes. Two processes with 3 defendants and 5 certificate
        ' rows give "9000002000003000005".
        FilePrintLine6(vArquivo, "9" & funFormata(vQtTipo2, "N", 6) & funFormata(vQtTipo3, "N", 6) & funFormata(vQtTipo4, "N", 6))
        ' Each name is prepended with ", "; cmdGrava_Click removes the first separator.
        locNomeArquivoGeradoMensagem = locNomeArquivoGeradoMensagem & ", " & locNomeArquivo
        funGeraRJ = True

' Reached both after success and from a failed rejection update; in either case both files and
' both parameter recordsets are closed.
fecha_arquivos:
        FileClose6(vArquivo)
        FileClose6(locNomeArquivoLog)
        snpMunicipioTJ.Close()
        snpCNPJPrefeitura.Close()
        Exit Function

trata_erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume Next
            Case 2
                FileClose6(vArquivo)
                FileClose6(locNomeArquivoLog)
                supLimpaForm(Me)
                Exit Function
        End Select
    End Function

    ''' <summary>
    ''' SP layout: App6.Path\exfiscal&lt;envio&gt;.txt, one line a process of bracketed fields, the first three as
    ''' the court's exprod.txt return gives them back (frmAtualizaEntradaTJ.funAtualizaReg_SP): [ano e número da
    ''' primeira certidão][código do processo SP][ano do protocolo][valor da causa, the sum of the
    ''' certificates], then the principal executado [nome][CPF/CNPJ][RG][logradouro][número][complemento]
    ''' [bairro][município TJ][CEP][UF] and [CNPJ do autor]. A process without SP code, certificate or
    ''' executado is only logged.
    ''' </summary>
    Private Function funGeraSP() As Boolean
        ' As in funGeraRJ, the error handler closes the output file and the log.
        On Error GoTo trata_erro

        Dim vArquivo As Integer
        Dim vLinha As String
        Dim vVlCausa As Double
        Dim vQtCertidoes As Integer
        Dim vQtDividaAvulsa As Integer

        funGeraSP = False

        ' The SP layout needs only the author's CNPJ; the municipality code comes from each
        ' defendant's address row.
        subMontaSQLCNPJPrefeitura()
        If snpCNPJPrefeitura.EOF Then
            supSMsgBox("Falta Customizar o Autor Padrão!", vbExclamation)
            snpCNPJPrefeitura.Close()
            Exit Function
        End If

        ' Run after the configuration check, so a missing author reserves no number and opens no
        ' log.
        subIniciaGeracao()

        ' Six-digit padding: shipment 42 becomes exfiscal000042.txt.
        locNomeArquivo = "exfiscal" & Format6(locproxcdEnvio, "000000") & ".txt"
        locArquivoExecFiscal = locPath & locNomeArquivo
        vArquivo = FreeFile6(0)
        FileOpen6(vArquivo, locArquivoExecFiscal, OpenMode.Output)

        For locContador = 1 To VB6ArrayMethods.UBound6(locProcesso, 1)
            If locProcesso(locContador).inSelecionado = True Then
                locContagemBarra = locContagemBarra + 1
                prgBarra.Value = locContagemBarra

                subMontaSQLProcesso()
                ' A process without cdProcessoSP is logged and skipped before any other query is
                ' run for it.
                If IsNull(snpProcesso("cdProcessoSP")) Then
                    locMensagemLog = "Processo " & locProcesso(locContador).cdProcesso & ": sem número de processo SP."
                    snpProcesso.Close()
                    funGeraSP_DadosProcessoComErro()
                    Continue For
                End If

                subMontaSQLProcesso_Certidao()
                ' With no certificate rows the process is logged and skipped; snpProcesso is
                ' closed here because the loop continues.
                If snpProcesso_Certidao.EOF Then
                    locMensagemLog = "Processo " & locProcesso(locContador).cdProcesso & ": não há certidão no processo."
                    snpProcesso_Certidao.Close()
                    snpProcesso.Close()
                    funGeraSP_DadosProcessoComErro()
                    Continue For
                End If
                ' The first field uses the first certificate row as the query returns it: year and
                ' number concatenated with no separator or padding.
                vLinha = "[" & snpProcesso_Certidao("dtAnoCertidao").Value & snpProcesso_Certidao("nrCertidao").Value & "]" _
                       & "[" & snpProcesso("cdProcessoSP").Value & "][" & cmbAnoProtocolo.Text & "]"
                vQtCertidoes = 0
                vQtDividaAvulsa = 0
                ' This loop only counts; the same cdTipoCadastro rule as in funGeraRJ decides what
                ' counts as a loose debt.
                Do While Not snpProcesso_Certidao.EOF
                    If snpProcesso_Certidao("cdTipoCadastro").Value <> 1 And snpProcesso_Certidao("cdTipoCadastro").Value <> 2 Then
                        vQtDividaAvulsa = vQtDividaAvulsa + 1
                    End If
                    vQtCertidoes = vQtCertidoes + 1
                    snpProcesso_Certidao.MoveNext()
                Loop
                snpProcesso_Certidao.Close()

                ' The value of the cause is summed from the per-year rows of
                ' subMontaSQLProcesso_Certidao_TJSP, not read from Processo.vlCausa. Rows of
                ' 100.00 and 50.25 give 150.25, written with two decimals.
                subMontaSQLProcesso_Certidao_TJSP()
                vVlCausa = 0
                Do While Not snpProcesso_Certidao_TJSP.EOF
                    vVlCausa = vVlCausa + CDbl(snpProcesso_Certidao_TJSP("vlrDebito").Value)
                    snpProcesso_Certidao_TJSP.MoveNext()
                Loop
                snpProcesso_Certidao_TJSP.Close()

                ' Called with its defaults: only the principal person of types 2 and 15. Only the
                ' first row returned is used for the line.
                subMontaSQLProcesso_Endereco()
                If snpProcesso_Pessoa_Endereco.EOF Then
                    locMensagemLog = "Processo " & locProcesso(locContador).cdProcesso & ": não há executado principal no processo."
                    snpProcesso_Pessoa_Endereco.Close()
                    snpProcesso.Close()
                    funGeraSP_DadosProcessoComErro()
                    Continue For
                End If
                ' Fields are not padded; the brackets delimit them. Text fields are trimmed, while
                ' the CPF/CNPJ, the municipality code, the CEP and the state go in as stored.
                vLinha = vLinha & "[" & Format6(vVlCausa, "0.00") & "]" _
                       & "[" & Trim(snpProcesso_Pessoa_Endereco("nmPessoa").Value & "") & "][" & snpProcesso_Pessoa_Endereco("nrCnpjCpf").Value & "]" _
                       & "[" & funFormataIdentidade(snpProcesso_Pessoa_Endereco("nrIdentidade").Value & "") & "]" _
                       & "[" & Trim(snpProcesso_Pessoa_Endereco("nmLogradouro").Value & "") & "][" & Trim(snpProcesso_Pessoa_Endereco("nrImovel").Value & "") & "]" _
                       & "[" & Trim(snpProcesso_Pessoa_Endereco("dsComplemento").Value & "") & "][" & Trim(snpProcesso_Pessoa_Endereco("nmBairro").Value & "") & "]" _
                       & "[" & snpProcesso_Pessoa_Endereco("cdMunicipioTJ").Value & "][" & snpProcesso_Pessoa_Endereco("cdCep").Value & "]" _
                       & "[" & snpProcesso_Pessoa_Endereco("sgUf").Value & "][" & snpCNPJPrefeitura("nrCnpjCpf").Value & "]"
                snpProcesso_Pessoa_Endereco.Close()
                snpProcesso.Close()

                ' One line per process, counted with a single defendant because the line carries
                ' only the principal one.
                FilePrintLine6(vArquivo, vLinha)
                subContaProcessoGerado(1, vQtCertidoes, vQtDividaAvulsa)
            End If
        Next locContador

        ' The SP file has no trailer: the last process line ends it.
        locNomeArquivoGeradoMensagem = locNomeArquivoGeradoMensagem & ", " & locNomeArquivo
        funGeraSP = True

        ' Closing happens only on this success path; this writer has no shared exit label.
        FileClose6(vArquivo)
        FileClose6(locNomeArquivoLog)
        snpCNPJPrefeitura.Close()
        Exit Function

trata_erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume Next
            Case 2
                FileClose6(vArquivo)
                FileClose6(locNomeArquivoLog)
                supLimpaForm(Me)
                Exit Function
        End Select
    End Function

    ''' <summary>
    ''' Builds one fixed-width field. formato is passed ByRef and uppercased in place, so a variable
    ''' passed there would be changed; the callers in this form pass only the literals "A" and "N".
    ''' </summary>
    Public Function funFormata(ByVal texto As Object, ByRef formato As String, ByVal tamanho As Short, Optional ByVal emNulo As String = "") As String
        ' ----------------------------------------
        '   FUNÇÃO PRIVADA
        '   Rotina: funFormata
        '   Parametros:
        '       texto - Texto a ser formatado
        '       formato - Formato no qual deve ficar: A (alfanumerico) ou N (numerico)
        '       tamanho - tamanho do campo a ser formatado
        '       emNulo - O que deve ser mostrado caso o texto seja nulo
        ' ----------------------------------------

        Dim Resultado As String

        Resultado = ""
        formato = UCase(formato)

        ' A null becomes emNulo; the value is trimmed and cut to tamanho before padding. With
        ' tamanho 5, "ABCDEFG" gives "ABCDE", and the number 1234567 gives 12345, keeping its
        ' leading digits.
        texto = Strings.Left(Trim(If(IsNull(texto), emNulo, texto)), tamanho)
        ' The acute accent is replaced with an apostrophe before padding.
        texto = Replace(texto, "´", "'")
        If formato = "N" Then
            ' Numeric fields: an empty value becomes tamanho zeros, otherwise Format6 pads with a
            ' mask of zeros, so 42 with tamanho 6 becomes "000042".
            Resultado = If(texto = "", String6(tamanho, "0"), Format6(texto, String6(tamanho, "0")))
        ElseIf formato = "A" Then
            ' Alphanumeric fields are padded with spaces on the right: "ABC" with tamanho 5
            ' becomes "ABC  ".
            Resultado = texto & String6(tamanho - Len6(texto), " ")
        Else
            ' Any other formato is used as a Format6 mask and the result is padded on the right
            ' with spaces.
            Resultado = Format6(texto, formato) & String6(tamanho - Len6(Format6(texto, formato)), " ")
        End If

        funFormata = Resultado
    End Function

    Public Sub subMontaSQLMunicipioTJ()
        ' --------------------------------------------
        '   PROCEDURE PRIVADO
        '   Rotina: subMontaSQLMunicipioTJ
        ' --------------------------------------------
        On Error GoTo trata_erro

        'Monta Select do Municipio do Requerido

        glbSQL = "SELECT Municipio.cdMunicipioTJ FROM Municipio "
        ' Joins on ParametroSistema.cdMunicipioPadrao; when that is not set, the recordset is
        ' empty and funGeraRJ stops with a message.
        glbSQL = glbSQL & "INNER JOIN ParametroSistema ON "
        glbSQL = glbSQL & "Municipio.cdMunicipio = ParametroSistema.cdMunicipioPadrao"

        ' On failure the routine just leaves; the caller goes on to test snpMunicipioTJ.EOF.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpMunicipioTJ) Then
            Exit Sub
        End If

        Exit Sub

        ' ------------------
        '   TRATAMENTO DE ERRO
        ' ------------------

trata_erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume Next
            Case 2
                supLimpaForm(Me)
                Exit Sub
        End Select
    End Sub

    Public Sub subMontaSQLCNPJPrefeitura()
        ' --------------------------------------------
        '   PROCEDURE PRIVADO
        '   Rotina: subMontaSQLCNPJPrefeitura
        ' --------------------------------------------
        On Error GoTo trata_erro

        'Monta Select do CNPJ do Autor da Ação (Prefeitura)

        glbSQL = "SELECT Pessoa.nrCnpjCpf "
        ' The author is ParametroSistema.cdPessoaAutorPadrao; its nrCnpjCpf fills the RJ header
        ' and the last SP field.
        glbSQL = glbSQL & "FROM ParametroSistema INNER JOIN Pessoa ON "
        glbSQL = glbSQL & "ParametroSistema.cdPessoaAutorPadrao = Pessoa.cdPessoa "

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpCNPJPrefeitura) Then
            Exit Sub
        End If

        Exit Sub

        ' ------------------
        '   TRATAMENTO DE ERRO
        ' ------------------

trata_erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume Next
            Case 2
                supLimpaForm(Me)
                Exit Sub
        End Select
    End Sub

    Public Sub subMontaSQLProcesso()
        ' --------------------------------------------
        '   PROCEDURE PRIVADO
        '   Rotina: subMontaSQLProcesso
        ' --------------------------------------------
        On Error GoTo trata_erro

        'Monta Select do Processo

        glbSQL = "SELECT vlcausa, cdprocesso, cdProcessoSP "
        glbSQL = glbSQL & "FROM Processo "
        ' Reads the process at locContador, so the generation loop must have set it before the
        ' call.
        glbSQL = glbSQL & "WHERE cdProcesso = " & locProcesso(locContador).cdProcesso

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) Then
            Exit Sub
        End If

        Exit Sub

        ' ------------------
        '   TRATAMENTO DE ERRO
        ' ------------------

trata_erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume Next
            Case 2
                supLimpaForm(Me)
                Exit Sub
        End Select
    End Sub

    Public Sub subMontaSQLProcesso_Certidao()
        ' --------------------------------------------
        '   PROCEDURE PRIVADO
        '   Rotina: subMontaSQLProcesso_Certidao
        ' --------------------------------------------
        On Error GoTo trata_erro

        'Monta Select de Certidao
        glbSQL = "SELECT TributoDebito.dtAnoCertidao, TributoDebito.nrCertidao, TributoDebito.cdTipoCadastro,"
        glbSQL = glbSQL & " TributoDebito.nrCadastro, TributoDebito.dtAnoDebito, TributoDebito.cdDivida,"
        ' Grouped per certificate, cadastro, debt year and debt code, so one certificate can give
        ' several rows. vlrDebito and vlrDebitoOriginal are the sums of each group.
        glbSQL = glbSQL & " Sum(TributoDebito.vlTributo) AS vlrDebito,"
        glbSQL = glbSQL & " Sum(TributoDebito.vlTributoOriginal) AS vlrDebitoOriginal,"
        glbSQL = glbSQL & " Certidao.cdPessoa, Pessoa.nmPessoa, Divida.cdDividaTJ, Certidao.inOrigemDados, "
        glbSQL = glbSQL & " DebitoCertidao.dtInscricao "
        glbSQL = glbSQL & " FROM (((Certidao INNER JOIN Pessoa"
        glbSQL = glbSQL & " ON Certidao.cdPessoa = Pessoa.cdPessoa)"
        glbSQL = glbSQL & " INNER JOIN DebitoCertidao"
        ' DebitoCertidao is matched to TributoDebito on every key column, so each tax line is
        ' taken only for the exact installment, sub-debt, cadastro and certificate listed on the
        ' certificate.
        glbSQL = glbSQL & " ON (Certidao.nrCertidao = DebitoCertidao.nrCertidao)"
        glbSQL = glbSQL & " AND (Certidao.dtAnoCertidao = DebitoCertidao.dtAnoCertidao))"
        glbSQL = glbSQL & " INNER JOIN TributoDebito"
        glbSQL = glbSQL & " ON (DebitoCertidao.nrParcela = TributoDebito.nrParcela)"
        glbSQL = glbSQL & " AND (DebitoCertidao.cdSubDivida = TributoDebito.cdSubDivida)"
        glbSQL = glbSQL & " AND (DebitoCertidao.cdDivida = TributoDebito.cdDivida)"
        glbSQL = glbSQL & " AND (DebitoCertidao.dtAnoDebito = TributoDebito.dtAnoDebito)"
        glbSQL = glbSQL & " AND (DebitoCertidao.nrCadastro = TributoDebito.nrCadastro)"
        glbSQL = glbSQL & " AND (DebitoCertidao.cdTipoCadastro = TributoDebito.cdTipoCadastro)"
        glbSQL = glbSQL & " AND (DebitoCertidao.nrCertidao = TributoDebito.nrCertidao)"
        glbSQL = glbSQL & " AND (DebitoCertidao.dtAnoCertidao = TributoDebito.dtAnoCertidao))"
        ' Divida supplies cdDividaTJ, the nature code written in the RJ certificate record.
        glbSQL = glbSQL & " INNER JOIN Divida"
        glbSQL = glbSQL & " ON (TributoDebito.cdDivida = Divida.cdDivida)"
        glbSQL = glbSQL & " AND (TributoDebito.cdTipoCadastro = Divida.cdTipoCadastro)"
        ' Takes the process code from the open snpProcesso, so subMontaSQLProcesso must run first.
        glbSQL = glbSQL & " WHERE Certidao.cdProcesso = " & snpProcesso("cdProcesso").Value
        glbSQL = glbSQL & " GROUP BY TributoDebito.dtAnoCertidao, TributoDebito.nrCertidao,"
        glbSQL = glbSQL & " TributoDebito.cdTipoCadastro, TributoDebito.nrCadastro, TributoDebito.dtAnoDebito,"
        glbSQL = glbSQL & " TributoDebito.cdDivida, Certidao.cdPessoa, Pessoa.nmPessoa,"
        glbSQL = glbSQL & " Divida.cdDividaTJ, Certidao.cdProcesso, Certidao.inOrigemDados, DebitoCertidao.dtInscricao "

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso_Certidao) Then
            Exit Sub
        End If

        Exit Sub

        ' ------------------
        '   TRATAMENTO DE ERRO
        ' ------------------

trata_erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume Next
            Case 2
                supLimpaForm(Me)
                Exit Sub
        End Select
    End Sub

    Public Sub subMontaSQLProcesso_Certidao_TJSP()
        ' --------------------------------------------
        '   PROCEDURE PRIVADO
        '   Rotina: subMontaSQLProcesso_Certidao_TJSP
        ' --------------------------------------------
        On Error GoTo trata_erro

        'Monta Select de Certidao
        glbSQL = "SELECT Sum(TributoDebito.vlTributo) AS vlrDebito "
        glbSQL = glbSQL & " FROM (((Certidao INNER JOIN Pessoa"
        glbSQL = glbSQL & " ON Certidao.cdPessoa = Pessoa.cdPessoa)"
        glbSQL = glbSQL & " INNER JOIN DebitoCertidao"
        glbSQL = glbSQL & " ON (Certidao.nrCertidao = DebitoCertidao.nrCertidao)"
        glbSQL = glbSQL & " AND (Certidao.dtAnoCertidao = DebitoCertidao.dtAnoCertidao))"
        glbSQL = glbSQL & " INNER JOIN TributoDebito"
        glbSQL = glbSQL & " ON (DebitoCertidao.nrParcela = TributoDebito.nrParcela)"
        glbSQL = glbSQL & " AND (DebitoCertidao.cdSubDivida = TributoDebito.cdSubDivida)"
        glbSQL = glbSQL & " AND (DebitoCertidao.cdDivida = TributoDebito.cdDivida)"
        glbSQL = glbSQL & " AND (DebitoCertidao.dtAnoDebito = TributoDebito.dtAnoDebito)"
        glbSQL = glbSQL & " AND (DebitoCertidao.nrCadastro = TributoDebito.nrCadastro)"
        glbSQL = glbSQL & " AND (DebitoCertidao.cdTipoCadastro = TributoDebito.cdTipoCadastro)"
        glbSQL = glbSQL & " AND (DebitoCertidao.nrCertidao = TributoDebito.nrCertidao)"
        glbSQL = glbSQL & " AND (DebitoCertidao.dtAnoCertidao = TributoDebito.dtAnoCertidao))"
        glbSQL = glbSQL & " WHERE Certidao.cdProcesso = " & snpProcesso("cdProcesso").Value
        ' One summed row per certificate year; funGeraSP adds the rows, so their order does not
        ' affect the result.
        glbSQL = glbSQL & " GROUP BY TributoDebito.dtAnoCertidao"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso_Certidao_TJSP) Then
            Exit Sub
        End If

        Exit Sub

        ' ------------------
        '   TRATAMENTO DE ERRO
        ' ------------------

trata_erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume Next
            Case 2
                supLimpaForm(Me)
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Finds the address of the certificate's property; funGeraRJ reads only the first row.
    ''' </summary>
    Public Sub subMontaSQLProcesso_Certidao_Imovel()
        ' --------------------------------------------
        '   PROCEDURE PRIVADO
        '   Rotina: subMontaSQLProcesso_Certidao_Imovel
        ' --------------------------------------------
        On Error GoTo trata_erro

        'Monta Select do Imóvel da Certidão
        'Imóvel Fiscal

        glbSQL = "SELECT Cadastro.nrImovel, Cadastro.dsComplEndereco, Municipio.cdMunicipioTJ,"
        glbSQL = glbSQL & " Municipio.sgUf, Bairro.nmBairro, Logradouro.nmLogradouro,"
        glbSQL = glbSQL & " PosicaoLogradouro.cdCep , TipoLogradouro.cdTpLogradouroTJ"
        glbSQL = glbSQL & " FROM ((((Cadastro INNER JOIN Bairro"
        glbSQL = glbSQL & " ON (Cadastro.cdBairro = Bairro.cdBairro)"
        glbSQL = glbSQL & " AND (Cadastro.cdMunicipio = Bairro.cdMunicipio))"
        glbSQL = glbSQL & " INNER JOIN Municipio"
        glbSQL = glbSQL & " ON Cadastro.cdMunicipio = Municipio.cdMunicipio)"
        glbSQL = glbSQL & " INNER JOIN Logradouro"
        glbSQL = glbSQL & " ON (Cadastro.cdLogradouro = Logradouro.cdLogradouro)"
        glbSQL = glbSQL & " AND (Cadastro.cdMunicipio = Logradouro.cdMunicipio))"
        glbSQL = glbSQL & " INNER JOIN PosicaoLogradouro"
        glbSQL = glbSQL & " ON (Logradouro.cdLogradouro = PosicaoLogradouro.cdLogradouro)"
        glbSQL = glbSQL & " AND (Logradouro.cdMunicipio = PosicaoLogradouro.cdMunicipio))"
        glbSQL = glbSQL & " INNER JOIN TipoLogradouro"
        glbSQL = glbSQL & " ON PosicaoLogradouro.cdTpLogradouro = TipoLogradouro.cdTpLogradouro"
        ' First part: a registered property matched by the certificate's cadastro type and number,
        ' with its coded street, district and municipality.
        glbSQL = glbSQL & " WHERE Cadastro.cdTipoCadastro = " & snpProcesso_Certidao("cdTipoCadastro").Value
        glbSQL = glbSQL & " AND Cadastro.nrCadastro = " & snpProcesso_Certidao("nrCadastro").Value
        ' Only segment 1 of the street is joined, so each street yields one CEP and one street
        ' type.
        glbSQL = glbSQL & " AND PosicaoLogradouro.nrSegmento = 1"

        'Imóvel sem Matricula

        glbSQL = glbSQL & " UNION"
        glbSQL = glbSQL & " SELECT Endereco.nrImovel, Endereco.dsComplemento, Municipio.cdMunicipioTJ,"
        glbSQL = glbSQL & " Municipio.sgUf, Endereco.dsBairro, Endereco.dsLogradouro,"
        ' The second part has no coded street type, so 0 is returned and funFormata writes "000".
        glbSQL = glbSQL & " Endereco.cdCep, 0 AS cdTpLogradouroTJ"
        glbSQL = glbSQL & " From Pessoa"
        glbSQL = glbSQL & " INNER JOIN Endereco ON"
        glbSQL = glbSQL & " Pessoa.cdPessoa = Endereco.cdPessoa"
        glbSQL = glbSQL & " INNER JOIN Cadastro ON"
        glbSQL = glbSQL & " Cadastro.nrCnpjCpf = Pessoa.nrCnpjCpf"
        glbSQL = glbSQL & " INNER JOIN Municipio ON"
        glbSQL = glbSQL & " Endereco.cdMunicipio = Municipio.cdMunicipio"
        ' Second part: the certificate debtor's type 1 address, used when that person's CPF/CNPJ
        ' has a cadastro of type above 3 with street and district 0. It is matched by the person,
        ' not by the certificate's nrCadastro.
        glbSQL = glbSQL & " WHERE Pessoa.cdPessoa = " & snpProcesso_Certidao("cdPessoa").Value
        glbSQL = glbSQL & " AND Endereco.inTipoEndereco = 1"
        glbSQL = glbSQL & " And Cadastro.cdLogradouro = 0"
        glbSQL = glbSQL & " AND Cadastro.cdBairro=0"
        glbSQL = glbSQL & " AND Cadastro.cdTipoCadastro > 3"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso_Certidao_Imovel) Then
            Exit Sub
        End If

        Exit Sub

        ' ------------------
        '   TRATAMENTO DE ERRO
        ' ------------------

trata_erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume Next
            Case 2
                supLimpaForm(Me)
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' parTipoPessoa is inserted verbatim into an IN list. The defaults give the principal person
    ''' of types 2 and 15 (SP); funGeraRJ passes False to get all of them.
    ''' </summary>
    Public Sub subMontaSQLProcesso_Endereco(Optional ByVal parTipoPessoa As String = "2, 15", Optional ByVal parSomentePrincipal As Boolean = True)
        ' --------------------------------------------
        '   PROCEDURE PRIVADO
        '   Rotina: subMontaSQLProcesso_Endereco
        ' --------------------------------------------
        On Error GoTo trata_erro

        'Monta Select de Envolvidos e Endereços associados 
        glbSQL = "SELECT Pessoa.nmPessoa, Pessoa.nrCnpjCpf, Pessoa.nrIdentidade,"
        glbSQL = glbSQL & " Pessoa.nmOrgaoIdentidade, Pessoa.nmPai, Pessoa.nmMae,"
        glbSQL = glbSQL & " Pessoa.dtNascimento, Pessoa.sgEstadoNaturalidade,"
        ' When inLocalExtra is 'N' the coded street, district, type and CEP are used; any other
        ' value, null included, takes the free-text fields of Endereco and the constant 14 as the
        ' street type.
        glbSQL = glbSQL & " IIF(Endereco.inLocalExtra = 'N'"
        glbSQL = glbSQL & ", TipoLogradouro.cdTpLogradouroTJ, 14) AS cdTpLogradouroTJ,"
        glbSQL = glbSQL & " IIF(Endereco.inLocalExtra = 'N'"
        glbSQL = glbSQL & ", Logradouro.nmLogradouro, Endereco.dsLogradouro) AS nmLogradouro,"
        glbSQL = glbSQL & " Endereco.nrImovel, Endereco.dsComplemento, "
        glbSQL = glbSQL & " IIF(Endereco.inLocalExtra = 'N'"
        glbSQL = glbSQL & ", Bairro.nmBairro, Endereco.dsBairro) AS nmBairro,"
        glbSQL = glbSQL & " Municipio.cdMunicipioTJ, Municipio.sgUf,"
        glbSQL = glbSQL & " IIF(Endereco.inLocalExtra = 'N'"
        glbSQL = glbSQL & ", PosicaoLogradouro.cdCep, Endereco.cdCep) AS cdCep,"
        glbSQL = glbSQL & " Pessoa.inNaturezaJuridica, Pessoa.nrCarteiraProf, Pessoa.nrSerieCarteiraProf "
        glbSQL = glbSQL & " FROM ((((((PessoaProcesso INNER JOIN Pessoa"
        glbSQL = glbSQL & " ON PessoaProcesso.cdPessoa = Pessoa.cdPessoa)"
        ' LEFT JOINs keep a person with no address; that row returns null address fields, which
        ' funGeraRJ treats as a missing address.
        glbSQL = glbSQL & " LEFT JOIN Endereco ON Pessoa.cdPessoa = Endereco.cdPessoa)"
        glbSQL = glbSQL & " LEFT JOIN Municipio ON Endereco.cdMunicipio = Municipio.cdMunicipio)"
        glbSQL = glbSQL & " LEFT JOIN PosicaoLogradouro"
        glbSQL = glbSQL & " ON (Endereco.cdMunicipio = PosicaoLogradouro.cdMunicipio)"
        glbSQL = glbSQL & " AND (Endereco.cdLogradouro = PosicaoLogradouro.cdLogradouro)"
        glbSQL = glbSQL & " AND (Endereco.nrSegmento = PosicaoLogradouro.nrSegmento))"
        glbSQL = glbSQL & " LEFT JOIN Logradouro"
        glbSQL = glbSQL & " ON (PosicaoLogradouro.cdMunicipio = Logradouro.cdMunicipio)"
        glbSQL = glbSQL & " AND (PosicaoLogradouro.cdLogradouro = Logradouro.cdLogradouro))"
        glbSQL = glbSQL & " LEFT JOIN Bairro ON (PosicaoLogradouro.cdBairro = Bairro.cdBairro)"
        glbSQL = glbSQL & " AND (PosicaoLogradouro.cdMunicipio = Bairro.cdMunicipio))"
        glbSQL = glbSQL & " LEFT JOIN TipoLogradouro"
        glbSQL = glbSQL & " ON PosicaoLogradouro.cdTpLogradouro = TipoLogradouro.cdTpLogradouro"
        glbSQL = glbSQL & " WHERE ((PessoaProcesso.cdProcesso = " & snpProcesso("cdProcesso").Value & ")"
        glbSQL = glbSQL & " AND (PessoaProcesso.inTipoPessoa in (" & parTipoPessoa & "))"
        If parSomentePrincipal Then
            glbSQL = glbSQL & " AND (PessoaProcesso.inPrincipalPessoa = 'S')"
        End If
        ' Keeps rows with no address or with address type '1'. A person with addresses of types 1
        ' and 2 gives one row; a person with only type 2 gives no row at all.
        glbSQL = glbSQL & " AND ((Endereco.inTipoEndereco Is Null)"
        glbSQL = glbSQL & " OR (Endereco.inTipoEndereco = '1')))"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso_Pessoa_Endereco) Then
            Exit Sub
        End If

        Exit Sub

        ' ------------------
        '   TRATAMENTO DE ERRO
        ' ------------------

trata_erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume Next
            Case 2
                supLimpaForm(Me)
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Two queries: the configured execution-suit subject first, then the processes of that subject
    ''' for the grid. Returns True only when the second query was opened.
    ''' </summary>
    Public Function funMontaSQLProcessoGrid() As Boolean
        ' --------------------------------------------
        '   PROCEDURE PRIVADO
        '   Rotina: funMontaSQLProcessoGrid
        ' --------------------------------------------
        On Error GoTo trata_erro

        funMontaSQLProcessoGrid = False

        'Monta Select dos Processos a serem escolhidos para a criação do arquivo

        glbSQL = "SELECT Assunto.cdArea, Assunto.cdTipoAcao, Assunto.cdAssunto, Assunto.dsAssunto"
        ' Area, action type and subject come from ParametroSistema; the process query needs all
        ' three.
        glbSQL = glbSQL & " FROM ParametroSistema INNER JOIN Assunto"
        glbSQL = glbSQL & " ON (ParametroSistema.cdAssuntoExecucaoFiscal = Assunto.cdAssunto)"
        glbSQL = glbSQL & " AND (ParametroSistema.cdTipoAcaoExecucaoFiscal = Assunto.cdTipoAcao)"
        glbSQL = glbSQL & " AND (ParametroSistema.cdAreaExecucaoFiscal = Assunto.cdArea)"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpParametros) Then
            Exit Function
        End If

        ' An empty result means the subject is not configured; the grid query is not built.
        If snpParametros.EOF Then
            supSMsgBox("Falta Customizar Área, Tipo de Ação e Assunto de Execução Fiscal!", vbExclamation)
            snpParametros.Close()
            Exit Function
        End If

        ' Lists processes of that subject that have no shipment yet, joined to their principal
        ' person of type 2 or 15, so a process with two such people appears twice.
        glbSQL = "SELECT Processo.cdProcesso, Processo.nrDistribuicao, Pessoa.naPessoa, Processo.dtInclusao, Processo.inRejeitadoGeracao, Processo.inRejeitadoTJ"
        glbSQL = glbSQL & " FROM (Processo INNER JOIN PessoaProcesso"
        glbSQL = glbSQL & " ON Processo.cdProcesso = PessoaProcesso.cdProcesso)"
        glbSQL = glbSQL & " INNER JOIN Pessoa"
        glbSQL = glbSQL & " ON PessoaProcesso.cdPessoa = Pessoa.cdPessoa"
        glbSQL = glbSQL & " WHERE Processo.cdArea = " & snpParametros("cdarea").Value
        glbSQL = glbSQL & " AND Processo.cdTipoAcao = " & snpParametros("cdtipoacao").Value
        glbSQL = glbSQL & " AND Processo.cdAssunto = " & snpParametros("cdassunto").Value
        glbSQL = glbSQL & " AND (PessoaProcesso.inTipoPessoa = 2 OR PessoaProcesso.inTipoPessoa = 15) "
        glbSQL = glbSQL & " AND PessoaProcesso.inPrincipalPessoa = " & Chr(34) & "S" & Chr(34)
        glbSQL = glbSQL & " AND Processo.cdEnvio is null"
        ' The masked dates are rewritten as mm/dd/yyyy between # signs, the date literal syntax
        ' this query uses.
        glbSQL = glbSQL & " AND Processo.dtInclusao BETWEEN #" & Format6(mskdtInicial.Text, "mm/dd/yyyy") & "# AND #" & Format6(mskdtFinal.Text, "mm/dd/yyyy") & "#"
        ' Option 0 lists only processes rejected on generation, option 1 only those rejected
        ' neither on generation nor by the court, and any other choice (LimpaForm selects option
        ' 2) all not rejected by the court, generation rejections included.
        If optDisponibilizar(0).value Then
            glbSQL = glbSQL & " AND Processo.inRejeitadoGeracao = " & Chr(34) & "S" & Chr(34)
        ElseIf optDisponibilizar(1).value Then
            glbSQL = glbSQL & " AND Processo.inRejeitadoTJ is null AND Processo.inRejeitadoGeracao is null"
        Else
            glbSQL = glbSQL & " AND Processo.inRejeitadoTJ is null"
        End If
        ' Ordered by code, so grid rows and locProcesso follow ascending process codes.
        glbSQL = glbSQL & " ORDER BY Processo.cdProcesso"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcessoGrid) Then
            snpParametros.Close()
            Exit Function
        End If

        snpParametros.Close()

        funMontaSQLProcessoGrid = True

        Exit Function

        ' ------------------
        '   TRATAMENTO DE ERRO
        ' ------------------

trata_erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume Next
            Case 2
                supLimpaForm(Me)
                Exit Function
        End Select
    End Function

    ''' <summary>
    ''' Returns nmPrefeitura from the Parametros table, or "" when there is no row; the result
    ''' arrives in the global glbSnapShot.
    ''' </summary>
    Public Function funProcuraPrefeitura() As String
        ' --------------------------------------------
        '   FUNCAO PRIVADO
        '   Rotina: funProcuraPrefeitura
        ' --------------------------------------------
        On Error GoTo trata_erro

        funProcuraPrefeitura = ""

        glbSQL = "SELECT nmPrefeitura FROM Parametros "

        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) = True Then
            If glbSnapShot.EOF = False Then
                funProcuraPrefeitura = glbSnapShot("NmPrefeitura").Value
            End If
            glbSnapShot.Close()
        End If

        Exit Function

        ' ------------------
        '   TRATAMENTO DE ERRO
        ' ------------------

trata_erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        ' Only answer 1 is handled; any other ends the function with the value set so far, usually
        ' "".
        If supVerificaErro(Err) = 1 Then
            Resume Next
        End If
    End Function

    ''' <summary>
    ''' Returns the name of the default municipality through a subquery on ParametroSistema, or ""
    ''' when none is found.
    ''' </summary>
    Public Function funBuscaNmMunicipioPadrao() As String
        ' --------------------------------------------
        '   FUNCAO PRIVADO
        '   Rotina: funBuscaNmMunicipioPadrao
        ' --------------------------------------------
        On Error GoTo trata_erro

        funBuscaNmMunicipioPadrao = ""

        glbSQL = "SELECT nmMunicipio FROM MUNICIPIO "
        glbSQL = glbSQL & "WHERE cdMunicipio = (SELECT cdMunicipioPadrao from PARAMETROSISTEMA) "

        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) = True Then
            If glbSnapShot.EOF = False Then
                funBuscaNmMunicipioPadrao = glbSnapShot("nmMunicipio").Value
            End If
            glbSnapShot.Close()
        End If

        Exit Function

        ' ------------------
        '   TRATAMENTO DE ERRO
        ' ------------------

trata_erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        If supVerificaErro(Err) = 1 Then
            Resume Next
        End If
    End Function

    Private Sub cmbAnoProtocolo_Leave() Handles cmbAnoProtocolo.Leave
        ' --------------------------------------------
        '   EVENTO do Objeto:  cmbAnoProtocolo
        '   Rotina: cmbAnoProtocolo_Leave
        ' --------------------------------------------

        Try
            If cmbAnoProtocolo.Text = "" Then
                cmbAnoProtocolo.Text = 2013
            End If

            ' supNumericoPreenchido must accept the text before the range checks run.
            If Not supNumericoPreenchido(cmbAnoProtocolo, True) Then
                Exit Sub
            End If

            ' A year after the current one sends focus back; a year of 0 or below is refused by
            ' the next check. Errors only restore the mouse pointer.
            If cmbAnoProtocolo.Text > Year(Now) Then
                supSMsgBox("Ano maior que ano corrente!", vbExclamation)
                supVoltaCampo(cmbAnoProtocolo)
            End If

            If CDbl(cmbAnoProtocolo.Text) <= 0 Then
                supSMsgBox("Ano inválido!", vbExclamation)
                supVoltaCampo(cmbAnoProtocolo)
            End If

        Catch cmbAnoProtocolo_Leave_Error As Exception

            Screen6.MousePointer = MousePointerConstants.vbDefault

        End Try

    End Sub

    Private Sub cmdGrava_Click() Handles cmdGrava.Click
        ' --------------------------------------------
        '   EVENTO do Objeto:  cmdGrava
        '   Rotina: cmdGrava_Click
        ' --------------------------------------------
        On Error GoTo trata_erro

        Dim vContadorTotal As Integer

        ' Permission and menu authorization are checked before anything is counted or locked.
        If Not supPermiteGravacao(Me, False, True) Then
            Exit Sub
        End If

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then
            Exit Sub
        End If
        'se integração com SAJ, não fará geração de arquivo para o TJSP
        If locIntegracaoSAJ And ProcuraUFMunicipioPadrao() = "SP" Then
            ' Generation is refused when locIntegracaoSAJ is set and the default municipality is
            ' in SP.
            supSMsgBox("Sistema está configurado para realizar integração com SAJ.", vbExclamation)
            supVoltaCampo(trgProcesso)
            Screen6.MousePointer = MousePointerConstants.vbDefault
            cmdGrava.Enabled = True
            Exit Sub
        End If

        vContadorTotal = 0
        ' Disabled while generating so a second click cannot start another shipment; the early
        ' exits below enable it again.
        cmdGrava.Enabled = False

        locNomeArquivoGeradoMensagem = ""

        'Verifica quantos ha para exportar

        For locContador = 1 To VB6ArrayMethods.UBound6(locProcesso, 1)
            ' Counting the ticked rows sizes the progress bar and refuses a run with nothing
            ' selected.
            If locProcesso(locContador).inSelecionado = True Then
                vContadorTotal = vContadorTotal + 1
            End If
        Next locContador

        If vContadorTotal = 0 Then
            supSMsgBox("Selecione os processos a serem gerados!", vbExclamation)
            supVoltaCampo(trgProcesso)
            Screen6.MousePointer = MousePointerConstants.vbDefault
            cmdGrava.Enabled = True
            Exit Sub
        End If

        ' A protocol year other than the current one needs confirmation; answering No returns to
        ' the grid.
        If cmbAnoProtocolo.Text <> Year(Now) Then
            If supFMsgBox("O Ano do Protocolo de Exportação é diferente do ano corrente, confirma mesmo assim?", vbQuestion + vbYesNo) = vbNo Then
                supVoltaCampo(trgProcesso)
                Screen6.MousePointer = MousePointerConstants.vbDefault
                cmdGrava.Enabled = True
                Exit Sub
            End If
        End If

        prgBarra.Max = vContadorTotal
        locContagemBarra = 0
        prgBarra.Value = 0

        ' Everything from here to supCommitTrans runs after supBeginTrans, and every failure path
        ' below calls supRollback.
        supBeginTrans()

        'Bloqueia as tabelas
        If Not funBloqueiaQualquerBanco(Nothing, "Processo") Then
            Screen6.MousePointer = MousePointerConstants.vbDefault
            supRollback()
            Exit Sub
        End If

        Screen6.MousePointer = MousePointerConstants.vbHourglass

        ' The writer leaves the files and the shipment totals in the fields; only on True are the
        ' Envio row and the process stamps written.
        If funGeraProcessosExecFiscal() Then
            'Grava Envio

            glbSQL = "INSERT INTO Envio "
            glbSQL = glbSQL & "(cdEnvio, cdInicialProcesso, cdFinalProcesso, dtEnvio, qtDividaAvulsa, "
            glbSQL = glbSQL & "qtCertidoes, qtProcessos, qtExecutados, inDocumentosEmitidos) "
            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & locproxcdEnvio
            glbSQL = glbSQL & ", " & locProcessoInicial
            glbSQL = glbSQL & ", " & locProcessoFinal
            ' The shipment date is written as a # date literal in mm/dd/yyyy.
            glbSQL = glbSQL & ", #" & Format6(Now, "mm/dd/yyyy") & "#"
            glbSQL = glbSQL & ", " & locTotalDividaAvulsa
            glbSQL = glbSQL & ", " & locTotalCertidoes
            glbSQL = glbSQL & ", " & locTotalProcessos
            glbSQL = glbSQL & ", " & locTotalExecutados
            glbSQL = glbSQL & ", " & Chr(34) & "N" & Chr(34)
            glbSQL = glbSQL & ")"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, CType(4, TipoRecordset), glbPlataforma) Then
                Screen6.MousePointer = MousePointerConstants.vbDefault
                supRollback()
                Exit Sub
            End If

            ' Only rows still ticked are stamped. The error helpers untick rejected processes, so
            ' those keep a null cdEnvio and stay available to the grid query.
            For locContador = 1 To trgProcesso.Rows
                If locProcesso(locContador).inSelecionado = True Then
                    glbSQL = "UPDATE Processo SET"
                    glbSQL = glbSQL & " cdEnvio = " & locproxcdEnvio
                    glbSQL = glbSQL & " WHERE cdProcesso = " & locProcesso(locContador).cdProcesso

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, CType(4, TipoRecordset), glbPlataforma) Then
                        Screen6.MousePointer = MousePointerConstants.vbDefault
                        supRollback()
                        Exit Sub
                    End If
                End If
            Next
        Else
            ' A failed generation rolls back without showing a message here; messages come from
            ' the writer or the error handler.
            supRollback()
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If

        supCommitTrans()

        Screen6.MousePointer = MousePointerConstants.vbDefault

        ' The list starts with ", ", which is removed: ", exfiscal000042.txt" is shown as
        ' "exfiscal000042.txt".
        supSMsgBox("Arquivo(s) de envio ao TJ gerado(s) com o(s) seguinte(s) nome(s): " & _
                If(Strings.Left(locNomeArquivoGeradoMensagem, 2) = ", ", Mid(locNomeArquivoGeradoMensagem, 3), locNomeArquivoGeradoMensagem), _
                vbOKOnly + vbInformation)

        ' When a process was rejected the log is kept and can be opened at once; otherwise it
        ' holds only its title and is deleted.
        If locLOGErroGERADO Then
            If supFMsgBox("ATENÇÃO! Houveram erros de geração. Um arquivo de LOG foi gerado com o nome " & locnomeArqLOG & " no diretório " & App6.Path & ". Deseja abrir este arquivo agora?", vbQuestion + vbYesNo) = vbYes Then
                Screen6.MousePointer = MousePointerConstants.vbHourglass
                funChamaAplicativoAssociado(Me, locnomeArqLOG, 0)
                Screen6.MousePointer = MousePointerConstants.vbDefault
            End If
            Exit Sub
        Else
            Kill(locnomeArqLOG)
        End If

        ' -----------------
        '   TRATAMENTO DE ERRO
        ' ------------------

        Exit Sub

trata_erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume Next
            Case 2
                supLimpaForm(Me)
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Reserves a shipment number: returns ParametroSistema.cdProximoEnvio and stores it plus one.
    ''' A stored 41 returns 41 and leaves 42.
    ''' </summary>
    Private Function ProxSequencia() As Integer
        ' --------------------------------------------
        '   PROCEDURE PRIVADO
        '   Rotina: ProxSequencia
        ' --------------------------------------------
        Dim vSelect As String

        On Error GoTo trata_erro

        vSelect = "Select cdProximoEnvio from ParametroSistema "

        ' When cdProximoEnvio is null the number starts at 1 and 2 is stored.
        ProxSequencia = 1

        If supCreateRecordset(vSelect, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then
            Err.Raise(32000)
        End If

        If Not IsNull(glbSnapShot("cdProximoEnvio")) Then
            ProxSequencia = glbSnapShot("cdProximoEnvio").Value
        End If
        glbSnapShot.Close()

        glbSQL = "UPDATE ParametroSistema SET "
        ' The update has no WHERE, so every ParametroSistema row receives the next number.
        glbSQL = glbSQL & "cdProximoEnvio = " & ProxSequencia + 1

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, CType(4, TipoRecordset), glbPlataforma) Then
            Exit Function
        End If

        '--------------------
        '   TRATAMENTO DE ERRO
        '--------------------

        Exit Function

trata_erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume Next
            Case 2
                supLimpaForm(Me)
                Exit Function
        End Select
    End Function

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        ' --------------------------------------------
        '   EVENTO do Objeto:  sbbButtonBar
        '   Rotina: sbbButtonBar_Limpa
        ' --------------------------------------------
        On Error GoTo trata_erro

        ' Clears the grid and filters, then returns to the first tab with focus on the start date.
        LimpaForm()
        picTabs.Tab = 0
        supVoltaCampo(mskdtInicial)

        Exit Sub

        ' ------------------
        '   TRATAMENTO DE ERRO
        ' ------------------

trata_erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume Next
            Case 2
                supLimpaForm(Me)
                Exit Sub
        End Select
    End Sub

    Private Sub cmdMarcador_Click() Handles cmdMarcador.Click
        ' --------------------------------------------
        '   EVENTO do Objeto:  cmdMarcador
        '   Rotina: cmdMarcador_Click
        ' --------------------------------------------
        On Error GoTo trata_erro

        Dim vBloqueados As Short

        vBloqueados = 0

        ' The caption doubles as the state: it reads "Marcar" while the next click should tick all
        ' rows.
        If cmdMarcador.Caption = "Marcar &Todos os Processos" Then
            Screen6.MousePointer = MousePointerConstants.vbHourglass
            For locContador = 1 To trgProcesso.Rows
                ' Every row is ticked first and blocked rows are then unticked and counted, so one
                ' message covers all processes without a lawyer.
                locProcesso(locContador).inSelecionado = True
                'Se Processo está sem Advogado não pode selecionar, desmarca
                If locProcesso(locContador).inBloqueado Then
                    locProcesso(locContador).inSelecionado = 0
                    vBloqueados = vBloqueados + 1
                End If
            Next
            If vBloqueados > 0 Then
                supSMsgBox("Atenção: Existem processos que não possuem advogados selecionados. Os mesmos não serão marcadas, pois não podem ser gerados!", vbExclamation)
            End If
            cmdMarcador.Caption = "Desmarcar &Todos os Processos"
        Else
            Screen6.MousePointer = MousePointerConstants.vbHourglass
            For locContador = 1 To trgProcesso.Rows
                locProcesso(locContador).inSelecionado = 0
            Next
            cmdMarcador.Caption = "Marcar &Todos os Processos"
        End If

        ' Refresh makes the grid fetch its cells again, showing the new ticks.
        trgProcesso.Refresh(0)

        Screen6.MousePointer = MousePointerConstants.vbDefault

        '--------------------
        '   TRATAMENTO DE ERRO
        '--------------------

        Exit Sub


trata_erro:
        Select Case supVerificaErro(Err)
            Case 1
                Resume Next
            Case 2
                supLimpaForm(Me)
                Exit Sub
        End Select
    End Sub

    Private Sub Form_Load()
        ' --------------------------------------------
        '   EVENTO de Formulário:  Form
        '   Rotina: Form_Load
        ' --------------------------------------------
        On Error GoTo trata_erro

        subPoeHelpContexIdObjetos(Me)

        supTornaLabelTransparente(Me)

        Call supAtribuiPermissaoBotoes(Me)

        ' Centers the form inside mdiPrincipal.
        Top = (mdiPrincipal.ScaleHeight / 2) - (Height / 2)
        Left = (mdiPrincipal.ScaleWidth / 2) - (Width / 2)

        'Procura o Municipio do TJ 

        glbSQL = "SELECT CdMunicipioPadrao from ParametroSistema "

        ' Without a default municipality the load stops here, before LimpaForm, the tabs and the
        ' year list are set up.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpParametros) Then
            Exit Sub
        End If

        If snpParametros.EOF = False Then
            If IsNull(snpParametros("cdMunicipioPadrao")) Then
                supSMsgBox("Falta Customizar o Município Padrão!", vbExclamation)
                snpParametros.Close()
                Exit Sub
            End If

            'Para definir qual o layout, buscar estado do municipio padrão, DO SISTEMA, que para todos (inclusive RJ é SP)
            locSGUFMunicipio = ProcuraUFMunicipioPadrao()

            ' An empty state leaves the label unchanged. SP and RJ get their own layout message;
            ' any other state is told it gets the default layout, which funGeraProcessosExecFiscal
            ' writes through funGeraRJ.
            If locSGUFMunicipio <> "" Then
                If locSGUFMunicipio = "SP" Or locSGUFMunicipio = "RJ" Then
                    lblMsgEstado.Caption = "O arquivo será gerado de acordo com layout deste Estado: " & ProcuraSgUF(locSGUFMunicipio)
                Else
                    lblMsgEstado.Caption = "O arquivo será gerado em um layout padrão visto que este Estado (" & ProcuraSgUF(locSGUFMunicipio) & "), não dispõe de layout próprio. "
                End If
            End If
        Else
            supSMsgBox("Falta Customizar o Sistema!", vbExclamation)
            snpParametros.Close()
            Exit Sub
        End If
        'verifica parametro SAJ
        glbSQL = "SELECT inIntegracaoSAJ FROM ParametroSAJ"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpParametros) Then
            Exit Sub
        End If
        If snpParametros.EOF = False Then
            ' Only "S" turns the flag on; any other value or no row leaves it False.
            If snpParametros("inIntegracaoSAJ").Value = "S" Then
                locIntegracaoSAJ = True
            End If
        End If

        ' Here it only warns; cmdGrava_Click is what refuses generation.
        If locIntegracaoSAJ And ProcuraUFMunicipioPadrao() = "SP" Then
            supSMsgBox("Sistema está configurado para realizar integração com SAJ.", vbExclamation)
        End If
        LimpaForm()

        picArgumentos.BorderStyle = 0
        picProcessos.BorderStyle = 0

        ' Sized to 2 so the captions sit at indexes 1 and 2.
        ReDim locTabItens(2)
        locTabItens(1) = "Argumentos de &Consulta"
        locTabItens(2) = "&Processos Disponíveis para Geração do Arquivo"
        picTabs.Tab = 0
        picArgumentos.Visible = True
        picProcessos.Visible = False

        'Não permite alteração nas celulas
        trgProcesso.ColumnCellAttrs(2) = True
        trgProcesso.ColumnCellAttrs(3) = True
        trgProcesso.ColumnCellAttrs(4) = True
        trgProcesso.ColumnCellAttrs(5) = True

        'Preenche Combo. com 5 anos anteriores + corrente
        Dim anoCorrente As Short
        Dim locAno As Short

        ' Adds the current year and the five before it, in descending order.
        anoCorrente = Year(Now)
        For locAno = anoCorrente To anoCorrente - 5 Step -1
            cmbAnoProtocolo.AddItem(CStr(locAno))
        Next

        ' Index 0 is the first item added, the current year.
        cmbAnoProtocolo.ListIndex = 0

        '--------------------
        '   TRATAMENTO DE ERRO
        '--------------------

        Exit Sub

trata_erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume Next
            Case 2
                supLimpaForm(Me)
                Exit Sub
        End Select
    End Sub

    Private Sub LimpaForm()
        ' --------------------------------------------
        '   PROCEDURE PRIVADO
        '   Rotina: LimpaForm
        ' --------------------------------------------
        On Error GoTo trata_erro

        ' The array is emptied; element 0 is never used.
        ReDim locProcesso(0)

        trgProcesso.Rows = 0
        trgProcesso.Refresh(0)

        locinStatus = ""
        ' Option 2 is the default filter, which lists every process not rejected by the court.
        optDisponibilizar(2).value = True

        mskdtInicial.Text = ""
        mskdtFinal.Text = ""

        ' Stays disabled until funRecuperaProcessos has loaded at least one process.
        cmdGrava.Enabled = False
        cmdMarcador.Caption = "Marcar &Todos os Processos"
        prgBarra.Value = 0
        Screen6.MousePointer = MousePointerConstants.vbDefault

        '--------------------
        '   TRATAMENTO DE ERRO
        '--------------------

        Exit Sub

trata_erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume Next
            Case 2
                supLimpaForm(Me)
                Exit Sub
        End Select
    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)
        ' ------------------------
        '   EVENTO de Formulário: Form
        '   Rotina: Form_Unload
        ' ------------------------
    End Sub

    Private Sub mskDtFinal_Leave() Handles mskdtFinal.Leave
        ' --------------------------------------------
        '   EVENTO de Objeto: mskdtFinal
        '   Rotina: mskDtFinal_Leave
        ' --------------------------------------------
        On Error GoTo trata_erro

        If mskdtFinal.Text = "" Then
            ' An empty end date becomes today's date, with day and month unpadded.
            mskdtFinal.Text = DateAndTime.Day(Now) & "/" & Month(Now) & "/" & Year(Now)
        End If

        If Not supValidaCampo(mskdtFinal) Then
            Exit Sub
        End If

        If mskdtFinal.Text <> "" Then
            If Not supValidaData(mskdtFinal, mskdtFinal) Then
                Exit Sub
            End If
        End If

        ' A negative day difference means the date is after today.
        If VB6VariantMethods.DateDiff6("d", mskdtFinal.FormattedText, Now) < 0 Then
            Call supSMsgBox("Data maior que data corrente!", vbExclamation)
            Call supVoltaCampo(mskdtFinal)
        End If

        ' Both dates are compared as yyyy/mm/dd text, where text order matches date order:
        ' 2024/01/05 is below 2024/12/01, though 05/01 sorts after 01/12 as day-first text.
        If Format6(mskdtFinal.Text, "yyyy/mm/dd") < Format6(mskdtInicial.Text, "yyyy/mm/dd") Then
            Call supSMsgBox("Data final menor que data inicial " & mskdtInicial.Text & "!", vbExclamation)
            Call supVoltaCampo(mskdtFinal)
        End If

        '--------------------
        '   TRATAMENTO DE ERRO
        '--------------------

        Exit Sub

trata_erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume Next
            Case 2
                supLimpaForm(Me)
                Exit Sub
        End Select
    End Sub

    Private Sub mskDtInicial_Leave() Handles mskdtInicial.Leave
        ' --------------------------------------------
        '   EVENTO de Objeto: mskdtInicial
        '   Rotina: mskDtInicial_Leave
        ' --------------------------------------------
        On Error GoTo trata_erro

        If mskdtInicial.Text = "" Then
            ' An empty start date becomes the first day of the current month.
            mskdtInicial.Text = "01/" & Month(Now) & "/" & Year(Now)
        End If

        If Not supValidaCampo(mskdtInicial) Then
            Exit Sub
        End If

        If mskdtInicial.Text <> "" Then
            If Not supValidaData(mskdtInicial, mskdtInicial) Then
                Exit Sub
            End If
        End If

        If VB6VariantMethods.DateDiff6("d", mskdtInicial.FormattedText, Now) < 0 Then
            Call supSMsgBox("Data inicial maior que data corrente!", vbExclamation)
            Call supVoltaCampo(mskdtInicial)
            ' After a future start date the routine stops, so the comparison with the end date is
            ' skipped.
            Exit Sub
        End If

        If mskdtInicial.Text <> "" And mskdtFinal.Text <> "" Then
            If Format6(mskdtInicial.Text, "yyyy/mm/dd") > Format6(mskdtFinal.Text, "yyyy/mm/dd") Then
                Call supSMsgBox("Data inicial maior que data final " & mskdtFinal.Text & "!", vbExclamation)
                Call supVoltaCampo(mskdtInicial)
            End If
        End If

        '--------------------
        '   TRATAMENTO DE ERRO
        '--------------------
        Exit Sub

trata_erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume Next
            Case 2
                supLimpaForm(Me)
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Fills the Processos tab with what funMontaSQLProcessoGrid selects: one row per process from
    ''' locProcesso(1), none ticked, with its inclusion date, its situation and the defendant. A process
    ''' with no lawyer or attorney among its people (PessoaProcesso types 3 and 4) is blocked: red, and
    ''' it cannot be ticked. False when the query fails or selects nothing.
    ''' </summary>
    Private Function funRecuperaProcessos() As Boolean
        On Error GoTo trata_erro

        funRecuperaProcessos = False

        Screen6.MousePointer = MousePointerConstants.vbHourglass

        ' Rows from a previous query are discarded before the new one is read.
        ReDim locProcesso(0)
        locContador = 0
        trgProcesso.Rows = 0
        cmdGrava.Enabled = False

        If Not funMontaSQLProcessoGrid() Then
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Function
        End If

        Do While Not snpProcessoGrid.EOF
            locContador = locContador + 1
            ' The array grows by one element per row, keeping its index equal to the grid row
            ' number.
            ReDim Preserve locProcesso(locContador)
            locProcesso(locContador).cdProcesso = snpProcessoGrid!cdProcesso.Value
            ' Stored as dd/mm/yyyy text; funGeraRJ removes the slashes to write the date.
            locProcesso(locContador).dtInclusao = Format6(snpProcessoGrid!dtInclusao.Value, "dd/mm/yyyy", 0, 0)
            locProcesso(locContador).nmReu = If(IsNull(snpProcessoGrid!naPessoa), "", snpProcessoGrid!naPessoa.Value)
            ' Rejection on generation takes precedence: a process flagged both ways shows
            ' "Rejeitado na Geração".
            If Not IsNull(snpProcessoGrid!inRejeitadoGeracao) AndAlso snpProcessoGrid!inRejeitadoGeracao.Value = "S" Then
                locProcesso(locContador).Status = "Rejeitado na Geração"
            ElseIf Not IsNull(snpProcessoGrid!inRejeitadoTJ) AndAlso snpProcessoGrid!inRejeitadoTJ.Value = "S" Then
                locProcesso(locContador).Status = "Rejeitado pelo TJ"
            Else
                locProcesso(locContador).Status = "Disponível"
            End If
            locProcesso(locContador).inSelecionado = 0

            ' One count query per listed process, of its people with types 3 and 4.
            glbSQL = "SELECT COUNT(*) AS qtAdvogados FROM PessoaProcesso"
            glbSQL = glbSQL & " WHERE cdProcesso = " & locProcesso(locContador).cdProcesso
            glbSQL = glbSQL & " AND inTipoPessoa IN (3, 4)"
            ' On failure the array keeps the rows read so far and the function returns False.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAdvogado) Then
                snpProcessoGrid.Close()
                Screen6.MousePointer = MousePointerConstants.vbDefault
                Exit Function
            End If
            ' No such person blocks the process.
            locProcesso(locContador).inBloqueado = (snpAdvogado!qtAdvogados.Value = 0)
            snpAdvogado.Close()

            snpProcessoGrid.MoveNext()
        Loop
        snpProcessoGrid.Close()

        ' The grid row count equals the array size, so the Fetch and click events can index
        ' locProcesso by row.
        trgProcesso.Rows = locContador
        trgProcesso.Refresh(0)
        cmdMarcador.Caption = "Marcar &Todos os Processos"
        Screen6.MousePointer = MousePointerConstants.vbDefault

        ' An empty result returns False, which sends picTabs_Click back to the first tab.
        If locContador = 0 Then
            supSMsgBox("Não existem processos para a geração no período informado!", vbExclamation)
            Exit Function
        End If

        cmdGrava.Enabled = True
        funRecuperaProcessos = True

        Exit Function

trata_erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume Next
            Case 2
                supLimpaForm(Me)
                Exit Function
        End Select
    End Function

    Private Sub picTabs_Click(ByRef PreviousTab As Short) Handles picTabs.Click
        ' --------------------------------------------
        '   EVENTO do Objeto: picTabs
        '   Rotina: picTabs_Click
        ' --------------------------------------------
        On Error GoTo trata_erro

        ' Tab 0 only switches panels; tab 1 loads the processes before it is shown.
        Select Case picTabs.Tab
            Case 0
                picArgumentos.Visible = True
                picProcessos.Visible = False
            Case 1
                ' Missing dates get the same defaults as the Leave handlers: first day of the
                ' month and today.
                If mskdtInicial.Text = "" Then
                    mskdtInicial.Text = "01/" & Month(Now) & "/" & Year(Now)
                End If

                If mskdtFinal.Text = "" Then
                    mskdtFinal.Text = DateAndTime.Day(Now) & "/" & Month(Now) & "/" & Year(Now)
                End If

                ' When nothing is loaded the first tab is shown again with focus on the start
                ' date.
                If Not funRecuperaProcessos() Then
                    picTabs.Tab = 0
                    supVoltaCampo(mskdtInicial)
                    Exit Sub
                End If

                picProcessos.Visible = True
                picArgumentos.Visible = False
                cmbAnoProtocolo.SetFocus()
        End Select

        ' --------------------------------------------
        ' Rotina de tratamento de erros.
        ' --------------------------------------------

        Exit Sub

trata_erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume Next
            Case 2
                supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub

    Private Sub trgProcesso_ClickExt(ByVal Row As Integer, ByVal col As Short, ByVal Botao As Short) Handles trgProcesso.ClickExt
        ' A click on a blocked row clears its tick again and refreshes the grid, so it can never
        ' stay selected.
        If locProcesso(Row).inBloqueado = True Then
            supSMsgBox("Não existe Advogado selecionado para este Processo. Não é permitido a geração para o mesmo!", vbExclamation)
            locProcesso(Row).inSelecionado = 0
            trgProcesso.Refresh(0)
        End If
    End Sub

    Private Sub trgProcesso_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgProcesso.Fetch
        ' --------------------------------------------
        '   EVENTO do Objeto: trgProcesso
        '   Rotina: trgProcesso_Fetch
        ' --------------------------------------------
        On Error GoTo trata_erro

        ' Supplies each cell from locProcesso by row: column 1 the tick, then code, inclusion
        ' date, situation and defendant.
        Select Case col
            Case 1
                Value = Trim(Str6(locProcesso(Row).inSelecionado))
            Case 2
                Value = Trim(locProcesso(Row).cdProcesso)
            Case 3
                Value = Trim(locProcesso(Row).dtInclusao)
            Case 4
                Value = Trim(locProcesso(Row).Status)
            Case 5
                Value = Trim(locProcesso(Row).nmReu)
        End Select

        '--------------------
        '   TRATAMENTO DE ERRO
        '--------------------

        Exit Sub


trata_erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume Next
            Case 2
                supLimpaForm(Me)
                Exit Sub
        End Select
    End Sub

    Private Sub trgProcesso_FetchAttributes(ByVal Status As PrilaLio.SUGridCellStatusFlags, ByVal Split As Short, ByVal Row As Integer, ByVal col As Short, ByRef FgColor As Integer, ByRef BgColor As Integer, ByRef FontStyle As PrilaLio.SUGridFontStyle) Handles trgProcesso.FetchAttributes
        ' --------------------------------------------
        '   EVENTO do Objeto: trgProcesso
        '   Rotina: trgProcesso_FetchAttributes
        ' --------------------------------------------
        On Error GoTo trata_erro

        'Se processo bloqueado, pinta de vermelho
        If locProcesso(Row).inBloqueado = True Then
            ' Only the foreground becomes red; other cell attributes are left as the grid sets
            ' them.
            FgColor = RGB(255, 0, 0)
        End If

        '--------------------
        '   TRATAMENTO DE ERRO
        '--------------------
        Exit Sub


trata_erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume Next
            Case 2
                supLimpaForm(Me)
                Exit Sub
        End Select
    End Sub

    Private Sub trgProcesso_ValidateCell(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgProcesso.CellValidate
        ' --------------------------------------------
        '   EVENTO do Objeto: trgProcesso
        '   Rotina: trgProcesso_ValidateCell
        ' --------------------------------------------
        On Error GoTo trata_erro

        ' Only the tick column is copied back into locProcesso; Form_Load marks columns 2 to 5
        ' through ColumnCellAttrs.
        Select Case col
            Case 1
                locProcesso(Row).inSelecionado = Value
        End Select

        '--------------------
        '   TRATAMENTO DE ERRO
        '--------------------

        Exit Sub

trata_erro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume Next
            Case 2
                supLimpaForm(Me)
                Exit Sub
        End Select
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        optDisponibilizar = New VB6ControlArray(Of SUOptionButton)(New SUOptionButton() {optDisponibilizar_002, optDisponibilizar_001, optDisponibilizar_000})
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
