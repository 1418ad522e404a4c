Imports LannoLia
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6FileMethods
Imports VisualBasic6_Support

Partial Module modPCPROJET

    ''' <summary>
    ''' Moves the database from its stored version up to VERSAO_ATUAL, one step per block, and logs
    ''' each step to PCCONVER.TXT in the application folder. Returns -1, which reads as True in VB,
    ''' when the database already matches, or when every step and the optional table reset succeed.
    ''' Returns 0 in these cases: the database is newer, the user answers No, a step fails, the
    ''' reset fails, or the chain stops short of VERSAO_ATUAL. When parinZeradaValida is True and
    ''' parnrVersaoTabelaZerada is above zero, that number replaces the stored version as the
    ''' starting point, and funAteraTabelaZerada runs after the last step.
    ''' </summary>
    Public Function funControleVersao(ByVal parinZeradaValida As Boolean, ByVal parnrVersaoTabelaZerada As Integer) As Short
        On Error GoTo Trata_Erro

        Dim objProgresso As New LannoLia.clsProgresso
        Dim strNomeArquivo As String = ""
        Dim strNomeArquivoWinDir As String = ""
        Dim strNumArquivo As String = ""
        Dim intVersao As Integer

        ' -1 is the result both for the already-current exit just below and for a completed run.
        ' The exits for a newer database, a No answer, a failed step and a short chain each set 0
        ' before leaving.
        funControleVersao = -1
        ' And evaluates both operands, and either condition failing alone falls back to the stored
        ' version. The same test guards the table reset after the chain, so the two places must
        ' change together.
        If parinZeradaValida And parnrVersaoTabelaZerada > 0 Then
            ' On this path the stored version is not read. Passing 5150500 starts the chain at the
            ' block for 5150500, whatever the database holds. If the number passed equals
            ' VERSAO_ATUAL, the check below exits with -1 and the table reset never runs. If it is
            ' larger, the newer-database message appears and 0 is returned.
            intVersao = parnrVersaoTabelaZerada
        Else
            intVersao = LannoLia.modTALMERIA.supRetornaVersao()
        End If

        ' Exits before the prompt, the progress window and the summary file, so this call leaves
        ' any existing PCCONVER.TXT as it is.
        If intVersao = VERSAO_ATUAL Then
            Exit Function
        End If

        ' A database stamped by a newer executable is not touched: the user is told and 0 is
        ' returned. Only a lower version goes on to the prompt.
        If Val(intVersao) > VERSAO_ATUAL Then
            modTALMERIA.supSMsgBox("A versão do Banco de Dados (" & intVersao & ") é maior que a versão do Executável (" & VERSAO_ATUAL & ")!", 64)
            funControleVersao = 0
            Exit Function
        End If

        '-------------------------------------------------------------------------------------------
        'Pergunta se o usuário deseja fazer a conversão
        '-------------------------------------------------------------------------------------------
        If modTALMERIA.supFMsgBox("O banco de dados atual está na versão " & intVersao & vbLf &
                  "O mesmo será convertido para a versão " & VERSAO_ATUAL & vbLf & vbLf &
                  "O processo de conversão poderá levar alguns minutos " & vbLf & vbLf &
                  "Ao término do processo de conversão serão apresentadas informações pertinentes a cada fase da conversão no arquivo PCCONVER.TXT. " & vbLf & vbLf &
                  "Deseja prosseguir com a conversão?", 36, DialogResult.Yes) = DialogResult.No Then
            ' Declining returns 0 before anything is deleted or written, so the summary from an
            ' earlier run stays in place.
            funControleVersao = 0
            Exit Function
        End If
        '-------------------------------------------------------------------------------------------
        'Inicializa objProgresso
        '-------------------------------------------------------------------------------------------
        objProgresso.Titulo = "Atualização de versões"
        objProgresso.Mensagem(1) = "Aguarde, este "
        objProgresso.Mensagem(2) = "processo pode demorar"
        objProgresso.Mensagem(3) = "alguns minutos."
        objProgresso.TipoImagem = 2
        objProgresso.BotaoCancela = False

        ' Silent mode suppresses only the progress window. The question above and any message
        ' boxes are still shown, and the summary still opens in Notepad at the end.
        If glbAtualizacaoSilenciosa = False Then
            objProgresso.MostraJanela()
        End If

        '-------------------------------------------------------------------------------------------
        'Mostra para o usuário as informações da conversão no notepad
        '-------------------------------------------------------------------------------------------
        'Apaga o arquivo PCCONVER.TXT no diretório da aplicação
        strNomeArquivo = App6.Path & "\PCCONVER.TXT"
        strNomeArquivoWinDir = Dir6(strNomeArquivo)

        If strNomeArquivoWinDir <> "" Then
            Kill(strNomeArquivo)
        End If
        'Abre o arquivo PCCONVER.TXT para gravação
        strNumArquivo = FreeFile6()
        ' Output mode creates the file or empties an existing one, so the summary holds only this
        ' run.
        FileOpen6(strNumArquivo, strNomeArquivo, OpenMode.Output)

        FilePrintLine6(strNumArquivo, "--------------------------------------------------------------------------------")
        FilePrintLine6(strNumArquivo, "              Resumo da Conversão PC - Procuradoria")
        FilePrintLine6(strNumArquivo, "--------------------------------------------------------------------------------")
        FilePrintLine6(strNumArquivo, " ")
        FilePrintLine6(strNumArquivo, " ")
        FilePrintLine6(strNumArquivo, " ")
        FilePrintLine6(strNumArquivo, "VERSÕES:")
        FilePrintLine6(strNumArquivo, "-------")
        ' The "000 00 00" format splits the seven digits for reading: 5020101 is written as "502
        ' 01 01". The step labels below use the same layout for each step's target version.
        FilePrintLine6(strNumArquivo, "   O banco de dados atual está na versão: " & Format6(intVersao, "000 00 00"))
        FilePrintLine6(strNumArquivo, "   O mesmo será convertido para a versão: " & Format6(VERSAO_ATUAL, "000 00 00"))
        FilePrintLine6(strNumArquivo, " ")
        FilePrintLine6(strNumArquivo, " ")
        FilePrintLine6(strNumArquivo, " ")
        FilePrintLine6(strNumArquivo, "ETAPAS DA CONVERSÃO:")
        FilePrintLine6(strNumArquivo, "-------------------")
        FilePrintLine6(strNumArquivo, " ")
        ' Paired with the Término line written after the last block. A run stopped by a failed
        ' step never writes Término.
        FilePrintLine6(strNumArquivo, "Início: " & Format6(Now, "dd/mm/yyyy") & " - " & Format6(Now, "hh:mm:ss"))
        FilePrintLine6(strNumArquivo, " ")


        '-------------------------------------------------------------------------------------------
        '********************************Início das ATUALIZAÇÕES**************************************
        '-------------------------------------------------------------------------------------------

        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5020101**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5020101 Then
            ' Each label names the version the step moves to, not the one it starts from: this
            ' block starts at 5020101 and logs "502 02 01". The Fim line is written only after the
            ' stamp, so a run that stops leaves an Início line with no matching Fim, which marks
            ' the step that failed.
            FilePrintLine6(strNumArquivo, "502 02 01 - Início do processo de conversão para esta versão")
            ' The stamp below is reached only when funAlteraBase5020201 returns True. A False
            ' return skips it, so this step is not recorded as done. This function opens no
            ' transaction around a step and undoes no earlier step when a later one fails.
            If Not funAlteraBase5020201() Then
                ' Stops the whole chain with 0. No later block runs in this call, and the Término
                ' line is never written.
                GoTo Trata_Erro_Load
            End If
            ' Nothing in this function assigns intVersao after the start, so the next If can match
            ' only on the value this call leaves in intVersao. The block for 5020201 runs next
            ' only once intVersao reads 5020201. Every supAtualizaVersao call below carries the
            ' chain forward in the same way.
            If Not modTALMERIA.supAtualizaVersao(5020201, intVersao) Then
                ' Reached after funAlteraBase5020201 has already returned True. The function
                ' returns 0 without undoing that alteration.
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5020101 terminou no notepad
            FilePrintLine6(strNumArquivo, "502 02 01 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If


        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5020201**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5020201 Then
            ' Matches a database stored at 5020201 as well as one the block above has just moved
            ' there, so a single run walks every later block in turn. Moves to 5020301 after
            ' funAlteraBase5020301 succeeds.
            FilePrintLine6(strNumArquivo, "502 03 01 - Início do processo de conversão para esta versão")
            If Not funAlteraBase5020301() Then
                GoTo Trata_Erro_Load
            End If
            If Not modTALMERIA.supAtualizaVersao(5020301, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5020201 terminou no notepad
            FilePrintLine6(strNumArquivo, "502 03 01 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5020301**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5020301 Then
            ' From 5020301 to 5020401. The block must stay below the one keyed on 5020201, or a
            ' run starting there would skip it.
            FilePrintLine6(strNumArquivo, "502 04 01 - Início do processo de conversão para esta versão")
            If Not funAlteraBase5020401() Then
                GoTo Trata_Erro_Load
            End If
            If Not modTALMERIA.supAtualizaVersao(5020401, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5020301 terminou no notepad
            FilePrintLine6(strNumArquivo, "502 04 01 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5020401**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5020401 Then
            ' From 5020401 to 5020501. funAlteraBase5020501 runs first and the stamp follows only
            ' on success.
            FilePrintLine6(strNumArquivo, "502 05 01 - Início do processo de conversão para esta versão")
            If Not funAlteraBase5020501() Then
                GoTo Trata_Erro_Load
            End If
            If Not modTALMERIA.supAtualizaVersao(5020501, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5020401 terminou no notepad
            FilePrintLine6(strNumArquivo, "502 05 01 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5020501**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5020501 Then
            ' From 5020501 to 5020601, with an alteration routine ahead of the stamp.
            FilePrintLine6(strNumArquivo, "502 06 01 - Início do processo de conversão para esta versão")
            If Not funAlteraBase5020601() Then
                GoTo Trata_Erro_Load
            End If
            If Not modTALMERIA.supAtualizaVersao(5020601, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5020501 terminou no notepad
            FilePrintLine6(strNumArquivo, "502 06 01 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5020601**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5020601 Then
            ' From 5020601 to 5020701. A failed alteration leaves this run with 0 and no stamp for
            ' 5020701.
            FilePrintLine6(strNumArquivo, "502 07 01 - Início do processo de conversão para esta versão")
            If Not funAlteraBase5020701() Then
                GoTo Trata_Erro_Load
            End If
            If Not modTALMERIA.supAtualizaVersao(5020701, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5020601 terminou no notepad
            FilePrintLine6(strNumArquivo, "502 07 01 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5020701**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5020701 Then
            ' From 5020701 to 5020702. Unlike the blocks above, this step has no funAlteraBase
            ' call.
            FilePrintLine6(strNumArquivo, "502 07 02 - Início do processo de conversão para esta versão")
            ' Only supAtualizaVersao is called for this step. Its False return is the only way the
            ' step fails.
            If Not modTALMERIA.supAtualizaVersao(5020702, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5020701 terminou no notepad
            FilePrintLine6(strNumArquivo, "502 07 02 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5020702**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5020702 Then
            ' From 5020702 to 5030100, another step with no alteration routine. The label reads
            ' "503 01 00".
            FilePrintLine6(strNumArquivo, "503 01 00 - Início do processo de conversão para esta versão")
            If Not modTALMERIA.supAtualizaVersao(5030100, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5020702 terminou no notepad
            FilePrintLine6(strNumArquivo, "503 01 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5030100**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5030100 Then
            ' From 5030100 to 5030101, stamp only.
            FilePrintLine6(strNumArquivo, "503 01 01 - Início do processo de conversão para esta versão")
            If Not modTALMERIA.supAtualizaVersao(5030101, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5030100 terminou no notepad
            FilePrintLine6(strNumArquivo, "503 01 01 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5030101**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5030101 Then
            ' From 5030101 to 5030200. Alteration routines resume here.
            FilePrintLine6(strNumArquivo, "503 02 00 - Início do processo de conversão para esta versão")
            If Not funAlteraBase5030200() Then
                GoTo Trata_Erro_Load
            End If
            If Not modTALMERIA.supAtualizaVersao(5030200, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5030101 terminou no notepad
            FilePrintLine6(strNumArquivo, "503 02 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5030200**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5030200 Then
            ' From 5030200 to 5030300, alteration then stamp.
            FilePrintLine6(strNumArquivo, "503 03 00 - Início do processo de conversão para esta versão")
            If Not funAlteraBase5030300() Then
                GoTo Trata_Erro_Load
            End If
            If Not modTALMERIA.supAtualizaVersao(5030300, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5030200 terminou no notepad
            FilePrintLine6(strNumArquivo, "503 03 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5030300**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5030300 Then
            ' From 5030300 to 5030400, alteration then stamp.
            FilePrintLine6(strNumArquivo, "503 04 00 - Início do processo de conversão para esta versão")
            If Not funAlteraBase5030400() Then
                GoTo Trata_Erro_Load
            End If
            If Not modTALMERIA.supAtualizaVersao(5030400, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5030300 terminou no notepad
            FilePrintLine6(strNumArquivo, "503 04 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5030400**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5030400 Then
            ' From 5030400 to 5030500, alteration then stamp.
            FilePrintLine6(strNumArquivo, "503 05 00 - Início do processo de conversão para esta versão")
            If Not funAlteraBase5030500() Then
                GoTo Trata_Erro_Load
            End If
            If Not modTALMERIA.supAtualizaVersao(5030500, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5030400 terminou no notepad
            FilePrintLine6(strNumArquivo, "503 05 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5030500**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5030500 Then
            ' From 5030500 to 5040100. The label jumps to "504 01 00" because the step moves to a
            ' new first group of digits.
            FilePrintLine6(strNumArquivo, "504 01 00 - Início do processo de conversão para esta versão")
            If Not funAlteraBase5040100() Then
                GoTo Trata_Erro_Load
            End If
            If Not modTALMERIA.supAtualizaVersao(5040100, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5030500 terminou no notepad
            FilePrintLine6(strNumArquivo, "504 01 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5040100**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5040100 Then
            ' From 5040100 to 5040101, stamp only.
            FilePrintLine6(strNumArquivo, "504 01 01 - Início do processo de conversão para esta versão")
            If Not modTALMERIA.supAtualizaVersao(5040101, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5040100 terminou no notepad
            FilePrintLine6(strNumArquivo, "504 01 01 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5040101**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5040101 Then
            ' From 5040101 to 5040200, alteration then stamp. The notes below are written only
            ' after both succeed.
            FilePrintLine6(strNumArquivo, "504 02 00 - Início do processo de conversão para esta versão")
            If Not funAlteraBase5040200() Then
                GoTo Trata_Erro_Load
            End If
            If Not modTALMERIA.supAtualizaVersao(5040200, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5040101 terminou no notepad
            FilePrintLine6(strNumArquivo, Space(12) & "Nota: A partir desta versão,  o  programa  CONSULTA.EXE  deixa  de")
            FilePrintLine6(strNumArquivo, Space(18) & "acompanhar o kit de instalação do sistema.  O mesmo  ocorre")
            FilePrintLine6(strNumArquivo, Space(18) & "com os demais arquivos (DLL e VBX) necessários à  utilização")
            FilePrintLine6(strNumArquivo, Space(18) & "deste programa.  Consulte o  Relatório de Atualizações  para")
            FilePrintLine6(strNumArquivo, Space(18) & "obter maiores informações sobre a nova localização  do  pro-")
            FilePrintLine6(strNumArquivo, Space(18) & "grama  CONSULTA.EXE  bem como sobre os  arquivos que poderão")
            FilePrintLine6(strNumArquivo, Space(18) & "ser eliminados das estações de trabalho.")
            '-------------------------------------------------------------------------------------------
            FilePrintLine6(strNumArquivo, "504 02 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5040200**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5040200 Then
            ' From 5040200 to 5040300, stamp only.
            FilePrintLine6(strNumArquivo, "504 03 00 - Início do processo de conversão para esta versão")
            If Not modTALMERIA.supAtualizaVersao(5040300, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5040200 terminou no notepad
            FilePrintLine6(strNumArquivo, "504 03 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5040300**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5040300 Then
            ' From 5040300 to 5040400, stamp only.
            FilePrintLine6(strNumArquivo, "504 04 00 - Início do processo de conversão para esta versão")
            If Not modTALMERIA.supAtualizaVersao(5040400, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5040300 terminou no notepad
            FilePrintLine6(strNumArquivo, "504 04 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If


        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5040400**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5040400 Then
            ' From 5040400 to 5040500, alteration then stamp.
            FilePrintLine6(strNumArquivo, "504 05 00 - Início do processo de conversão para esta versão")
            If Not funAlteraBase5040500() Then
                GoTo Trata_Erro_Load
            End If
            If Not modTALMERIA.supAtualizaVersao(5040500, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5040400 terminou no notepad
            FilePrintLine6(strNumArquivo, "504 05 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5040500**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5040500 Then
            ' From 5040500 to 5040600, alteration then stamp.
            FilePrintLine6(strNumArquivo, "504 06 00 - Início do processo de conversão para esta versão")
            If Not funAlteraBase5040600() Then
                GoTo Trata_Erro_Load
            End If
            If Not modTALMERIA.supAtualizaVersao(5040600, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5040500 terminou no notepad
            FilePrintLine6(strNumArquivo, "504 06 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If


        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5040600**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5040600 Then
            ' From 5040600 to 5050100, alteration then stamp. The label reads "505 01 00".
            FilePrintLine6(strNumArquivo, "505 01 00 - Início do processo de conversão para esta versão")
            If Not funAlteraBase5050100() Then
                GoTo Trata_Erro_Load
            End If
            If Not modTALMERIA.supAtualizaVersao(5050100, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5040600 terminou no notepad
            FilePrintLine6(strNumArquivo, "505 01 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5050100**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5050100 Then
            ' From 5050100 to 5050101, stamp only.
            FilePrintLine6(strNumArquivo, "505 01 01 - Início do processo de conversão para esta versão")
            If Not modTALMERIA.supAtualizaVersao(5050101, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5050100 terminou no notepad
            FilePrintLine6(strNumArquivo, "505 01 01 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5050101**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5050101 Then
            ' From 5050101 to 5050200, alteration then stamp.
            FilePrintLine6(strNumArquivo, "505 02 00 - Início do processo de conversão para esta versão")
            If Not funAlteraBase5050200() Then
                GoTo Trata_Erro_Load
            End If
            If Not modTALMERIA.supAtualizaVersao(5050200, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5050101 terminou no notepad
            FilePrintLine6(strNumArquivo, "505 02 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If


        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5050200**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5050200 Then
            ' From 5050200 to 5050300, alteration then stamp.
            FilePrintLine6(strNumArquivo, "505 03 00 - Início do processo de conversão para esta versão")
            If Not funAlteraBase5050300() Then
                GoTo Trata_Erro_Load
            End If
            If Not modTALMERIA.supAtualizaVersao(5050300, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5050200 terminou no notepad
            FilePrintLine6(strNumArquivo, "505 03 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5050300**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5050300 Then
            ' From 5050300 to 5050400, alteration then stamp.
            FilePrintLine6(strNumArquivo, "505 04 00 - Início do processo de conversão para esta versão")
            If Not funAlteraBase5050400() Then
                GoTo Trata_Erro_Load
            End If
            If Not modTALMERIA.supAtualizaVersao(5050400, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5050300 terminou no notepad
            FilePrintLine6(strNumArquivo, "505 04 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5050400**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5050400 Then
            ' From 5050400 to 5060100, stamp only.
            FilePrintLine6(strNumArquivo, "506 01 00 - Início do processo de conversão para esta versão")
            If Not modTALMERIA.supAtualizaVersao(5060100, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5050400 terminou no notepad
            FilePrintLine6(strNumArquivo, "506 01 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5060100**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5060100 Then
            ' From 5060100 to 5060101, alteration then stamp.
            FilePrintLine6(strNumArquivo, "506 01 01 - Início do processo de conversão para esta versão")
            If Not funAlteraBase5060101() Then
                GoTo Trata_Erro_Load
            End If
            If Not modTALMERIA.supAtualizaVersao(5060101, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5060100 terminou no notepad
            FilePrintLine6(strNumArquivo, "506 01 01 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5060101**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5060101 Then
            ' From 5060101 to 5060102, alteration then stamp.
            FilePrintLine6(strNumArquivo, "506 01 02 - Início do processo de conversão para esta versão")
            If Not funAlteraBase5060102() Then
                GoTo Trata_Erro_Load
            End If
            If Not modTALMERIA.supAtualizaVersao(5060102, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5060101 terminou no notepad
            FilePrintLine6(strNumArquivo, "506 01 02 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5060102**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5060102 Then
            ' From 5060102 to 5060103, alteration then stamp.
            FilePrintLine6(strNumArquivo, "506 01 03 - Início do processo de conversão para esta versão")
            If Not funAlteraBase5060103() Then
                GoTo Trata_Erro_Load
            End If
            If Not modTALMERIA.supAtualizaVersao(5060103, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5060102 terminou no notepad
            FilePrintLine6(strNumArquivo, "506 01 03 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5060103**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5060103 Then
            ' From 5060103 to 5060104, alteration then stamp.
            FilePrintLine6(strNumArquivo, "506 01 04 - Início do processo de conversão para esta versão")
            If Not funAlteraBase5060104() Then
                GoTo Trata_Erro_Load
            End If
            If Not modTALMERIA.supAtualizaVersao(5060104, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5060103 terminou no notepad
            FilePrintLine6(strNumArquivo, "506 01 04 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5060104**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5060104 Then
            ' From 5060104 to 5060105, alteration then stamp.
            FilePrintLine6(strNumArquivo, "506 01 05 - Início do processo de conversão para esta versão")
            If Not funAlteraBase5060105() Then
                GoTo Trata_Erro_Load
            End If
            If Not modTALMERIA.supAtualizaVersao(5060105, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5060104 terminou no notepad
            FilePrintLine6(strNumArquivo, "506 01 05 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5060105**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5060105 Then
            ' From 5060105 to 5070100, stamp only.
            FilePrintLine6(strNumArquivo, "507 01 00 - Início do processo de conversão para esta versão")
            If Not modTALMERIA.supAtualizaVersao(5070100, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5060105 terminou no notepad
            FilePrintLine6(strNumArquivo, "507 01 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5070100**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5070100 Then
            ' From 5070100 to 5070200, alteration then stamp.
            FilePrintLine6(strNumArquivo, "507 02 00 - Início do processo de conversão para esta versão")
            If Not funAlteraBase5070200() Then
                GoTo Trata_Erro_Load
            End If
            If Not modTALMERIA.supAtualizaVersao(5070200, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5070100 terminou no notepad
            FilePrintLine6(strNumArquivo, "507 02 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        '******************************Atualização da versão 5070200**********************************
        '-------------------------------------------------------------------------------------------
        If intVersao = 5070200 Then
            ' From 5070200 to 5080100, stamp only.
            FilePrintLine6(strNumArquivo, "508 01 00 - Início do processo de conversão para esta versão")
            If Not modTALMERIA.supAtualizaVersao(5080100, intVersao) Then
                GoTo Trata_Erro_Load
            End If

            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5070200 terminou no notepad
            FilePrintLine6(strNumArquivo, "508 01 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        'Atualização da versão 5080100
        '-------------------------------------------------------------------------------------------
        If intVersao = 5080100 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5080200 no notepad
            FilePrintLine6(strNumArquivo, "508 02 00 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5080200
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5080200() Then
                ' funAlteraBase5080200 returned False while moving from 5080100, so no stamp for
                ' 5080200 is written.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5080200, intVersao) Then
                ' The alteration for 5080200 has already run when this stamp fails, and nothing
                ' here undoes it.
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5080100 terminou no notepad
            FilePrintLine6(strNumArquivo, "508 02 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        'Atualização da versão 5080200
        '-------------------------------------------------------------------------------------------
        If intVersao = 5080200 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5090100 no notepad
            FilePrintLine6(strNumArquivo, "509 01 00 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5090100
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5090100() Then
                ' funAlteraBase5090100 returned False while moving from 5080200. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5090100, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5080200 terminou no notepad
            FilePrintLine6(strNumArquivo, "509 01 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If


        '-------------------------------------------------------------------------------------------
        'Atualização da versão 5090100
        '-------------------------------------------------------------------------------------------
        If intVersao = 5090100 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5090200 no notepad
            FilePrintLine6(strNumArquivo, "509 02 00 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5090200
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5090200() Then
                ' funAlteraBase5090200 returned False while moving from 5090100. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5090200, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5090100 terminou no notepad
            FilePrintLine6(strNumArquivo, "509 02 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If


        '-------------------------------------------------------------------------------------------
        'Atualização da versão 5090200
        '-------------------------------------------------------------------------------------------
        If intVersao = 5090200 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5090201 no notepad
            FilePrintLine6(strNumArquivo, "509 02 01 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5090201
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5090201() Then
                ' funAlteraBase5090201 returned False while moving from 5090200. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5090201, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5090201 terminou no notepad
            FilePrintLine6(strNumArquivo, "509 02 01 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        'Atualização da versão 5090201
        '-------------------------------------------------------------------------------------------
        If intVersao = 5090201 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5100100 no notepad
            FilePrintLine6(strNumArquivo, "510 01 00 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5100100
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5100100() Then
                ' funAlteraBase5100100 returned False while moving from 5090201. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5100100, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5100100 terminou no notepad
            FilePrintLine6(strNumArquivo, "510 01 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If


        '-------------------------------------------------------------------------------------------
        'Atualização da versão 5100100
        '-------------------------------------------------------------------------------------------
        If intVersao = 5100100 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5100101 no notepad
            FilePrintLine6(strNumArquivo, "510 01 01 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5100101
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5100101() Then
                ' funAlteraBase5100101 returned False while moving from 5100100. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5100101, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5100101 terminou no notepad
            FilePrintLine6(strNumArquivo, "510 01 01 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If


        '-------------------------------------------------------------------------------------------
        'Atualização da versão 5100101
        '-------------------------------------------------------------------------------------------
        If intVersao = 5100101 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5100102 no notepad
            FilePrintLine6(strNumArquivo, "510 01 02 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5100102
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5100102() Then
                ' funAlteraBase5100102 returned False while moving from 5100101. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5100102, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5100102 terminou no notepad
            FilePrintLine6(strNumArquivo, "510 01 02 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        'Atualização da versão 5100102
        '-------------------------------------------------------------------------------------------
        If intVersao = 5100102 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5110100 no notepad
            FilePrintLine6(strNumArquivo, "511 01 00 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5110100
            '-------------------------------------------------------------------------------------------
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5110100, intVersao) Then
                ' The step from 5100102 to 5110100 has no alteration routine, so only a failed
                ' stamp leads here.
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5110100 terminou no notepad
            FilePrintLine6(strNumArquivo, "511 01 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If


        '-------------------------------------------------------------------------------------------
        'Atualização da versão 5110100
        '-------------------------------------------------------------------------------------------
        If intVersao = 5110100 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5110200 no notepad
            FilePrintLine6(strNumArquivo, "511 02 00 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5110200
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5110200() Then
                ' funAlteraBase5110200 returned False while moving from 5110100. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5110200, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5110200 terminou no notepad
            FilePrintLine6(strNumArquivo, "511 02 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If
        '-------------------------------------------------------------------------------------------
        'Atualização da versão 5110200
        '-------------------------------------------------------------------------------------------
        If intVersao = 5110200 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5110201 no notepad
            FilePrintLine6(strNumArquivo, "511 02 01 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5110201
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5110201() Then
                ' funAlteraBase5110201 returned False while moving from 5110200. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5110201, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5110201 terminou no notepad
            FilePrintLine6(strNumArquivo, "511 02 01 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If
        '-------------------------------------------------------------------------------------------
        'Atualização da versão 5110201
        '-------------------------------------------------------------------------------------------
        If intVersao = 5110201 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5120100 no notepad
            FilePrintLine6(strNumArquivo, "512 01 00 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5120100
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5120100() Then
                ' funAlteraBase5120100 returned False while moving from 5110201. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5120100, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5120100 terminou no notepad
            FilePrintLine6(strNumArquivo, "512 01 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If


        '-------------------------------------------------------------------------------------------
        'Atualização da versão 5120100
        '-------------------------------------------------------------------------------------------
        If intVersao = 5120100 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5120101 no notepad
            FilePrintLine6(strNumArquivo, "512 01 01 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5120101
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5120101() Then
                ' funAlteraBase5120101 returned False while moving from 5120100. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5120101, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5120101 terminou no notepad
            FilePrintLine6(strNumArquivo, "512 01 01 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If
        '-------------------------------------------------------------------------------------------
        'Atualização da versão 5120101
        '-------------------------------------------------------------------------------------------
        If intVersao = 5120101 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5130100 no notepad
            FilePrintLine6(strNumArquivo, "513 01 00 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5130100
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5130100() Then
                ' funAlteraBase5130100 returned False while moving from 5120101. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5130100, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5130100 terminou no notepad
            FilePrintLine6(strNumArquivo, "513 01 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If
        '-------------------------------------------------------------------------------------------
        'Atualização da versão 5130100
        '-------------------------------------------------------------------------------------------
        If intVersao = 5130100 Then
            ' From 5130100 to 5140100, alteration then stamp.
            FilePrintLine6(strNumArquivo, "514 01 00 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5140100
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5140100() Then
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5140100, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5140100 terminou no notepad
            FilePrintLine6(strNumArquivo, "514 01 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If
        '-------------------------------------------------------------------------------------------
        'Atualização da versão 5140100
        '-------------------------------------------------------------------------------------------
        If intVersao = 5140100 Then
            ' From 5140100 to 5140101, alteration then stamp.
            FilePrintLine6(strNumArquivo, "514 01 01 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5140101
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5140101() Then
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5140101, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5140101 terminou no notepad
            FilePrintLine6(strNumArquivo, "514 01 01 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If
        '-------------------------------------------------------------------------------------------
        'Atualização da versão 5140101
        '-------------------------------------------------------------------------------------------
        If intVersao = 5140101 Then
            ' From 5140101 to 5140102, alteration then stamp.
            FilePrintLine6(strNumArquivo, "514 01 02 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5140102
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5140102() Then
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5140102, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5140102 terminou no notepad
            FilePrintLine6(strNumArquivo, "514 01 02 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If
        '-------------------------------------------------------------------------------------------
        'Atualização da versão 5140102
        '-------------------------------------------------------------------------------------------
        If intVersao = 5140102 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5140200 no notepad
            FilePrintLine6(strNumArquivo, "514 02 00 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5140200
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5140200() Then
                ' funAlteraBase5140200 returned False while moving from 5140102. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5140200, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5140200 terminou no notepad
            FilePrintLine6(strNumArquivo, "514 02 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If
        '-------------------------------------------------------------------------------------------
        'Atualização da versão 5140200
        '-------------------------------------------------------------------------------------------
        If intVersao = 5140200 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5150100 no notepad
            FilePrintLine6(strNumArquivo, "515 01 00 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5150100
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5150100() Then
                ' funAlteraBase5150100 returned False while moving from 5140200. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5150100, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5150100 terminou no notepad
            FilePrintLine6(strNumArquivo, "515 01 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If
        '-------------------------------------------------------------------------------------------
        'Atualização da versão 5150100
        '-------------------------------------------------------------------------------------------
        If intVersao = 5150100 Then
            ' From 5150100 to 5150101, alteration then stamp.
            FilePrintLine6(strNumArquivo, "515 01 01 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5150101
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5150101() Then
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5150101, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5150101 terminou no notepad
            FilePrintLine6(strNumArquivo, "515 01 01 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If
        '-------------------------------------------------------------------------------------------
        'Atualização da versão 5150101
        '-------------------------------------------------------------------------------------------
        If intVersao = 5150101 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5150102 no notepad
            FilePrintLine6(strNumArquivo, "515 01 02 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5150102
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5150102() Then
                ' funAlteraBase5150102 returned False while moving from 5150101. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5150102, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5150102 terminou no notepad
            FilePrintLine6(strNumArquivo, "515 01 02 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If
        '-------------------------------------------------------------------------------------------
        'Atualização da versão 5150102
        '-------------------------------------------------------------------------------------------
        If intVersao = 5150102 Then
            ' Jumps straight from 5150102 to 5150500 with no alteration routine. No block is keyed
            ' on a number in between, so a database stored at one falls through to the check after
            ' the chain.
            FilePrintLine6(strNumArquivo, "515 05 00 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5150500
            '-------------------------------------------------------------------------------------------
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5150500, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5150500 terminou no notepad
            FilePrintLine6(strNumArquivo, "515 05 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If
        '-------------------------------------------------------------------------------------------
        'Atualização da versão 5150500
        '-------------------------------------------------------------------------------------------
        If intVersao = 5150500 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5150501 no notepad
            FilePrintLine6(strNumArquivo, "515 05 01 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5150501
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5150501() Then
                ' funAlteraBase5150501 returned False while moving from 5150500. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5150501, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5150501 terminou no notepad
            FilePrintLine6(strNumArquivo, "515 05 01 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If


        '-------------------------------------------------------------------------------------------
        'Atualização da versão 5150501
        '-------------------------------------------------------------------------------------------
        If intVersao = 5150501 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5160100 no notepad
            FilePrintLine6(strNumArquivo, "516 01 00 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5160100
            '-------------------------------------------------------------------------------------------
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5160100, intVersao) Then
                ' The step from 5150501 to 5160100 has no alteration routine, so only a failed
                ' stamp leads here.
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5160100 terminou no notepad
            FilePrintLine6(strNumArquivo, "516 01 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If


        '-------------------------------------------------------------------------------------------
        'Atualização da versão 5160100
        '-------------------------------------------------------------------------------------------
        If intVersao = 5160100 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5160200 no notepad
            FilePrintLine6(strNumArquivo, "516 02 00 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5160200
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5160200() Then
                ' funAlteraBase5160200 returned False while moving from 5160100. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5160200, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5160200 terminou no notepad
            FilePrintLine6(strNumArquivo, "516 02 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If


        '-------------------------------------------------------------------------------------------
        'Atualização da versão 5160200
        '-------------------------------------------------------------------------------------------
        If intVersao = 5160200 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5160300 no notepad
            FilePrintLine6(strNumArquivo, "516 03 00 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5160300
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5160300() Then
                ' funAlteraBase5160300 returned False while moving from 5160200. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5160300, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5160300 terminou no notepad
            FilePrintLine6(strNumArquivo, "516 03 00 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If


        '-------------------------------------------------------------------------------------------
        'Atualização da versão 5160300
        '-------------------------------------------------------------------------------------------
        If intVersao = 5160300 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5160301 no notepad
            FilePrintLine6(strNumArquivo, "516 03 01 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5160301
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5160301() Then
                ' funAlteraBase5160301 returned False while moving from 5160300. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5160301, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5160301 terminou no notepad
            FilePrintLine6(strNumArquivo, "516 03 01 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        'Atualização da versão 5160301
        '-------------------------------------------------------------------------------------------
        If intVersao = 5160301 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5160302 no notepad
            FilePrintLine6(strNumArquivo, "516 03 02 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5160302
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5160302() Then
                ' funAlteraBase5160302 returned False while moving from 5160301. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5160302, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5160302 terminou no notepad
            FilePrintLine6(strNumArquivo, "516 03 02 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If


        '-------------------------------------------------------------------------------------------
        'Atualização da versão 5160302
        '-------------------------------------------------------------------------------------------
        If intVersao = 5160302 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5170101 no notepad
            FilePrintLine6(strNumArquivo, "517 01 01 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5170101
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5170101() Then
                ' funAlteraBase5170101 returned False while moving from 5160302. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5170101, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5170101 terminou no notepad
            FilePrintLine6(strNumArquivo, "517 01 01 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        'Atualização da versão 5170101
        '-------------------------------------------------------------------------------------------
        If intVersao = 5170101 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5170102 no notepad
            FilePrintLine6(strNumArquivo, "517 01 02 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5170102
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5170102() Then
                ' funAlteraBase5170102 returned False while moving from 5170101. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5170102, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5170102 terminou no notepad
            FilePrintLine6(strNumArquivo, "517 01 02 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        'Atualização da versão 5170102
        '-------------------------------------------------------------------------------------------
        If intVersao = 5170102 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5170103 no notepad
            FilePrintLine6(strNumArquivo, "517 01 03 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5170103
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5170103() Then
                ' funAlteraBase5170103 returned False while moving from 5170102. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5170103, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5170103 terminou no notepad
            FilePrintLine6(strNumArquivo, "517 01 03 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If


        'Atualização da versão 5170103
        '-------------------------------------------------------------------------------------------
        If intVersao = 5170103 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5170104 no notepad
            FilePrintLine6(strNumArquivo, "517 01 04 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5170104
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5170104() Then
                ' funAlteraBase5170104 returned False while moving from 5170103. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5170104, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5170104 terminou no notepad
            FilePrintLine6(strNumArquivo, "517 01 04 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        'Atualização da versão 5170104
        '-------------------------------------------------------------------------------------------
        If intVersao = 5170104 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5170105 no notepad
            FilePrintLine6(strNumArquivo, "517 01 05 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5170105
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5170105() Then
                ' funAlteraBase5170105 returned False while moving from 5170104. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5170105, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5170105 terminou no notepad
            FilePrintLine6(strNumArquivo, "517 01 05 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        'Atualização da versão 5170105
        '-------------------------------------------------------------------------------------------
        If intVersao = 5170105 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5170106 no notepad
            FilePrintLine6(strNumArquivo, "517 01 06 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5170106
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5170106() Then
                ' funAlteraBase5170106 returned False while moving from 5170105. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5170106, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5170106 terminou no notepad
            FilePrintLine6(strNumArquivo, "517 01 06 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        'Atualização da versão 5170106
        '-------------------------------------------------------------------------------------------
        If intVersao = 5170106 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5170107 no notepad
            FilePrintLine6(strNumArquivo, "517 01 07 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5170107
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5170107() Then
                ' funAlteraBase5170107 returned False while moving from 5170106. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5170107, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5170107 terminou no notepad
            FilePrintLine6(strNumArquivo, "517 01 07 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        'Atualização da versão 5170107
        '-------------------------------------------------------------------------------------------
        If intVersao = 5170107 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5180101 no notepad
            FilePrintLine6(strNumArquivo, "518 01 01 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5180101
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5180101() Then
                ' funAlteraBase5180101 returned False while moving from 5170107. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5180101, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5180101 terminou no notepad
            FilePrintLine6(strNumArquivo, "518 01 01 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        'Atualização da versão 5180101
        '-------------------------------------------------------------------------------------------
        If intVersao = 5180101 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5180102 no notepad
            FilePrintLine6(strNumArquivo, "518 01 02 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5180102
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5180102() Then
                ' funAlteraBase5180102 returned False while moving from 5180101. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5180102, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5180102 terminou no notepad
            FilePrintLine6(strNumArquivo, "518 01 02 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        'Atualização da versão 5180102
        '-------------------------------------------------------------------------------------------
        If intVersao = 5180102 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5180103 no notepad
            FilePrintLine6(strNumArquivo, "518 01 03 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5180103
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5180103() Then
                ' funAlteraBase5180103 returned False while moving from 5180102. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5180103, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5180103 terminou no notepad
            FilePrintLine6(strNumArquivo, "518 01 03 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        'Atualização da versão 5180103
        '-------------------------------------------------------------------------------------------
        If intVersao = 5180103 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5180104 no notepad
            FilePrintLine6(strNumArquivo, "518 01 04 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5180104
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5180104() Then
                ' funAlteraBase5180104 returned False while moving from 5180103. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5180104, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5180104 terminou no notepad
            FilePrintLine6(strNumArquivo, "518 01 04 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        'Atualização da versão 5180104
        '-------------------------------------------------------------------------------------------
        If intVersao = 5180104 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5180105 no notepad
            FilePrintLine6(strNumArquivo, "518 01 05 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5180105
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5180105() Then
                ' funAlteraBase5180105 returned False while moving from 5180104. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5180105, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5180105 terminou no notepad
            FilePrintLine6(strNumArquivo, "518 01 05 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        'Atualização da versão 5180105
        '-------------------------------------------------------------------------------------------
        If intVersao = 5180105 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5180106 no notepad
            FilePrintLine6(strNumArquivo, "518 01 06 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5180106
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5180106() Then
                ' funAlteraBase5180106 returned False while moving from 5180105. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5180106, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5180106 terminou no notepad
            FilePrintLine6(strNumArquivo, "518 01 06 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If


        'Atualização da versão 5180106
        '-------------------------------------------------------------------------------------------
        If intVersao = 5180106 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5180107 no notepad
            FilePrintLine6(strNumArquivo, "518 01 07 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5180107
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5180107() Then
                ' funAlteraBase5180107 returned False while moving from 5180106. The notes below
                ' are then never written.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5180107, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5180107 terminou no notepad
            FilePrintLine6(strNumArquivo, Space(12) & "Ajustes demanda corretiva AR/PC-350122-Inconsistência na geração do Processo:")
            FilePrintLine6(strNumArquivo, Space(18) & "-Refazer o vínculo da pessoa com CPF/CNPJ zerado com o processo.")
            FilePrintLine6(strNumArquivo, Space(18) & "-O sistema busca as pessoas da CDA vinculada ao processo.")
            FilePrintLine6(strNumArquivo, Space(18) & "-Identifica se as mesmas existem na base de dados do PC.")
            FilePrintLine6(strNumArquivo, Space(18) & "-Caso não existirem serão incluídas.")
            FilePrintLine6(strNumArquivo, Space(18) & "-Os códigos das pessoas que foram incluídas serão vinculados ao processo e às respectivas certidões.")
            FilePrintLine6(strNumArquivo, Space(12) & "--------------------------------------------------------------------------------")
            FilePrintLine6(strNumArquivo, Space(12) & "Ajustes demanda corretiva PC-350651-Erro ao importar CDA:")
            FilePrintLine6(strNumArquivo, Space(18) & "-Aumento do campo de descrição do logradouro nas tabelas Endereco e Logradouro.")
            '---------------------------
            FilePrintLine6(strNumArquivo, "518 01 07 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        'Atualização da versão 5180107
        '-------------------------------------------------------------------------------------------
        If intVersao = 5180107 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5180108 no notepad
            FilePrintLine6(strNumArquivo, "518 01 08 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5180108
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5180108() Then
                ' funAlteraBase5180108 returned False while moving from 5180107. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5180108, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5180108 terminou no notepad
            FilePrintLine6(strNumArquivo, "518 01 08 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If


        'Atualização da versão 5180108
        '-------------------------------------------------------------------------------------------
        If intVersao = 5180108 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5190101 no notepad
            FilePrintLine6(strNumArquivo, "519 01 01 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5190101
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5190101() Then
                ' funAlteraBase5190101 returned False while moving from 5180108. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5190101, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5190101 terminou no notepad
            FilePrintLine6(strNumArquivo, "519 01 01 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If


        'Atualização da versão 5190101
        '-------------------------------------------------------------------------------------------
        If intVersao = 5190101 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5200101 no notepad
            FilePrintLine6(strNumArquivo, "520 01 01 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5200101
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5200101() Then
                ' funAlteraBase5200101 returned False while moving from 5190101. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5200101, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5200101 terminou no notepad
            FilePrintLine6(strNumArquivo, "520 01 01 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If


        'Atualização da versão 5200101
        '-------------------------------------------------------------------------------------------
        If intVersao = 5200101 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5200102 no notepad
            FilePrintLine6(strNumArquivo, "520 01 02 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5200102
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5200102() Then
                ' funAlteraBase5200102 returned False while moving from 5200101. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5200102, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5200102 terminou no notepad
            FilePrintLine6(strNumArquivo, "520 01 02 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If


        'Atualização da versão 5200102
        '-------------------------------------------------------------------------------------------
        If intVersao = 5200102 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5200103 no notepad
            FilePrintLine6(strNumArquivo, "520 01 03 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5200103
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5200103() Then
                ' funAlteraBase5200103 returned False while moving from 5200102. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5200103, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5200103 terminou no notepad
            FilePrintLine6(strNumArquivo, "520 01 03 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        'Atualização da versão 5200103
        '-------------------------------------------------------------------------------------------
        If intVersao = 5200103 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5200104 no notepad
            FilePrintLine6(strNumArquivo, "520 01 04 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5200104
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5200104() Then
                ' funAlteraBase5200104 returned False while moving from 5200103. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5200104, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5200104 terminou no notepad
            FilePrintLine6(strNumArquivo, "520 01 04 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If


        'Atualização da versão 5200104
        '-------------------------------------------------------------------------------------------
        If intVersao = 5200104 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5200105 no notepad
            FilePrintLine6(strNumArquivo, "520 01 05 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5200105
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5200105() Then
                ' funAlteraBase5200105 returned False while moving from 5200104. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5200105, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5200105 terminou no notepad
            FilePrintLine6(strNumArquivo, "520 01 05 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If


        'Atualização da versão 5200105
        '-------------------------------------------------------------------------------------------
        If intVersao = 5200105 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5210101 no notepad
            FilePrintLine6(strNumArquivo, "521 01 01 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5210101
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5210101() Then
                ' funAlteraBase5210101 returned False while moving from 5200105. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5210101, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5210101 terminou no notepad
            FilePrintLine6(strNumArquivo, "521 01 01 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        'Atualização da versão 5210101
        '-------------------------------------------------------------------------------------------
        If intVersao = 5210101 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5210102 no notepad
            FilePrintLine6(strNumArquivo, "521 01 02 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5210102
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5210102() Then
                ' funAlteraBase5210102 returned False while moving from 5210101. The chain stops
                ' before the stamp.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5210102, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5210102 terminou no notepad
            FilePrintLine6(strNumArquivo, "521 01 02 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        'Atualização da versão 5210102
        '-------------------------------------------------------------------------------------------
        If intVersao = 5210102 Then
            'Grava no arquivo PCCONVER.TXT que está iniciando o processo de conversão da versão 5220101 no notepad
            FilePrintLine6(strNumArquivo, "522 01 01 - Início do processo de conversão para esta versão")
            '-------------------------------------------------------------------------------------------
            'INÍCIO DO PROCESSO DE CONVERSÃO DA VERSÃO 5220101
            '-------------------------------------------------------------------------------------------
            If Not funAlteraBase5220101() Then
                ' funAlteraBase5220101 returned False while moving from 5210102. This is the last
                ' block, so its target 5220101 is the highest version any run can reach here.
                GoTo Trata_Erro_Load
            End If
            'Atualiza a versão
            If Not modTALMERIA.supAtualizaVersao(5220101, intVersao) Then
                GoTo Trata_Erro_Load
            End If
            'Grava no arquivo PCCONVER.TXT que o processo de conversão da versão 5220101 terminou no notepad
            FilePrintLine6(strNumArquivo, "522 01 01 - Fim do processo de conversão para esta versão")
            FilePrintLine6(strNumArquivo, " ")
        End If

        '-------------------------------------------------------------------------------------------
        'Grava mensagens finais no arquivo PCCONVER.TXT
        FilePrintLine6(strNumArquivo, "Término: " & Format6(Now, "dd/mm/yyyy") & " - " & Format6(Now, "hh:mm:ss"))
        FilePrintLine6(strNumArquivo, " ")

        'Grava mensagens finais no arquivo PCCONVER.TXT
        FilePrintLine6(strNumArquivo, "--------------------------------------------------------------------------------")

        ' This branch is taken when the starting version is not the key of any block. Examples are
        ' a number below 5020101, or one between 5150102 and 5150500. It is also taken when
        ' VERSAO_ATUAL lies beyond 5220101, the last block's target. A new release therefore needs
        ' a block placed after the last one and keyed on the previous block's target, or every
        ' upgrade ends here with 0.
        If intVersao <> VERSAO_ATUAL Then
            funControleVersao = 0
            supSMsgBox("  ERRO - Após todas as conversões a versão do Banco de Dados é incompatível com a versão do Executável!", 16)
            FileClose6(strNumArquivo)
            objProgresso.EscondeJanela()
            Exit Function
        End If

        '-------------------------------------------------------------------------------------------
        'INÍCIO: Verifica se a tabela deve ser zerada para a aplicação
        '-------------------------------------------------------------------------------------------
        If parinZeradaValida And parnrVersaoTabelaZerada > 0 Then
            ' The reset runs only after the chain has reached VERSAO_ATUAL. It is the only work
            ' here bracketed by supBeginTrans and supCommitTrans, and on a False return the
            ' transaction is rolled back instead of committed. A failure here still returns 0,
            ' even though every version step above has already completed.
            supBeginTrans()
            If Not funAteraTabelaZerada() Then
                supRollback()
                GoTo Trata_Erro_Load
            End If
            supCommitTrans()
        End If
        '-------------------------------------------------------------------------------------------
        'FIM: Verifica se a tabela deve ser zerada para a aplicação
        '-------------------------------------------------------------------------------------------

        FileClose6(strNumArquivo)

        ' The file was closed just above, so everything written is flushed to disk before Notepad
        ' reads it.
        If strNumArquivo > 0 Then
            ' Shell starts Notepad and returns at once. The function does not wait for the user to
            ' close the summary.
            Shell("notepad.exe " & strNomeArquivo, AppWinStyle.NormalFocus)
        End If

        '-------------------------------------------------------------------------------------------
        'Esconde objProgresso
        '-------------------------------------------------------------------------------------------
        objProgresso.EscondeJanela()

        '-------------------------------------------------------------------------------------------
        'Destroi objProgresso
        '-------------------------------------------------------------------------------------------
        objProgresso = Nothing

        Exit Function

' Every failed step and a failed table reset land here. The summary file is closed but not opened
' in Notepad, so it stays in the application folder. For a failed step, its last entry is that
' step's Início line with no Fim after it.
Trata_Erro_Load:
        funControleVersao = 0
        '-------------------------------------------------------------------------------------------
        'Destroi objProgresso
        '-------------------------------------------------------------------------------------------
        objProgresso = Nothing
        FileClose6(strNumArquivo)
        Exit Function

' Runtime errors raised anywhere after On Error GoTo land here, including inside a step block.
' Trata_Erro_Load handles only False returns from the step routines and the reset.
Trata_Erro:
        ' The cursor is put back to the default before the outcome is decided, so it is never left
        ' in another state by this handler.
        Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case modTALMERIA.supVerificaErro(Err)
            Case 1
                ' Resume runs the statement that raised the error again. If it fails the same way,
                ' control comes back here.
                Resume
            Case 2
                ' For 2 the form cleanup runs. For 2 or any other result the function then ends,
                ' with the summary file closed and 0 returned.
                modTALMERIA.supLimpaForm(Nothing)
        End Select
        funControleVersao = 0
        If strNumArquivo <> "" Then
            FileClose6(strNumArquivo)
        End If

    End Function

    ''' <summary>
    ''' The steps to 5.16.02.00 and 5.21.01.02. Their statements are not in the sources; the finished
    ''' schema (019_TorravoPC/db, version 5.22.01.01) already holds what they changed. A base older than
    ''' either step is not converted half-way: the step says so and the chain stops, as when any step
    ''' fails.
    ''' </summary>
    Public Function funAlteraBase5160200() As Boolean
        Return zzzPassoConversaoIndisponivel("5.16.02.00")
    End Function

    ''' <summary>See funAlteraBase5160200.</summary>
    Public Function funAlteraBase5210102() As Boolean
        Return zzzPassoConversaoIndisponivel("5.21.01.02")
    End Function

    Private Function zzzPassoConversaoIndisponivel(ByVal parVersao As String) As Boolean
        modTALMERIA.supSMsgBox("A conversão da base de dados para a versão " & parVersao & " não está disponível nesta versão do sistema." & vbCrLf &
                               "Utilize uma base de dados na versão 5.22.01.01.", vbCritical)
        Return False
    End Function

End Module
