Imports System.Windows.Forms
Imports VBLibrary

Partial Public Module modSUPRINT

    ''' <summary>
    ''' Reads the top and left margins from the "&lt;MS:" and "&lt;ME:" tags in the parameter
    ''' string.
    ''' </summary>
    Public Sub supTrataMargens(parParametros As String)

        Try

            ' Both margins are reset so a report without the tags does not inherit the previous
            ' values.
            glbMargemSuperior = 0
            glbMargemEsquerda = 0

            glbInd = InStr(parParametros, "<MS:")
            If glbInd > 0 Then
                ' Takes exactly two characters after the tag, so "<MS:05" gives 5. Wider values
                ' are cut to two characters.
                glbMargemSuperior = Mid(parParametros, glbInd + 4, 2)
            End If
            glbInd = InStr(parParametros, "<ME:")
            If glbInd > 0 Then
                glbMargemEsquerda = Mid(parParametros, glbInd + 4, 2)
            End If

        Catch ex As Exception

            'Pede para o operador se deseja cancelar
            If supTrataErro(Err, "") Then
                Stop
            Else
                Exit Sub
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Reads the report tags into the global print settings: footer, page break, line handling,
    ''' starting page, paper size and line spacing.
    ''' </summary>
    Public Sub supTrataParametrosRelatorio(parParametros As String)

        On Error GoTo TrataErro

        Dim ValorParametro As String = ""

        Dim ind As Short

        ' This only ever clears the footer flag; without the tag the current value is kept.
        If supInStr(parParametros, SEM_RODAPE) = True Then
            glfImprimeRodape = False
        End If

        'Alterado para ficar default como deve saltar página,
        'e apenas desativar caso o tag seja utilizado.
        glfDeveSaltarPagina = (supInStr(parParametros, NAO_SALTA_PAGINA) = False)

        glfNaoDescontaLinha = supInStr(parParametros, NAO_DESCONTA_LINHAS)

        'Agora este tag desativa a retirada de linhas brancas inteiras nos relatórios
        glfRetiraLinhaBranco = (supInStr(parParametros, NAO_RETIRA_LINHA) = False)

        'Permite desabilitar o conceito de linhas (printLine) da rotina de impressão. Este recurso
        'somente pode ser utilizado em impressões baseadas em outros dispositivos que não seja papel
        glfSemConceitoLinhas = supInStr(parParametros, SEM_CONCEITO_DE_LINHAS)

        'caso tem parametro de numero de pagina
        If zzzRetornaConteudoTag("PAG", parParametros, ValorParametro) Then
            ' The stored number is one below the tag value, so a value of 5 stores 4.
            glbNumeroPagina = CInt(ValorParametro) - 1
        End If

        If zzzRetornaConteudoTag("TP", parParametros, ValorParametro) Then
            ' An unsupported paper size must not abort the setup, and the previous size is saved
            ' first.
            On Error Resume Next
            glfTamanhoPapel = Impressora.PaperSize

            'alterando tamanho do papel
            Impressora.PaperSize = Val(ValorParametro)

            On Error GoTo TrataErro
        End If

        ' False converts to 0, so without a spacing tag the scale block below is skipped.
        ind = False

        ' Only one spacing applies: 1/6 takes precedence over 1/8, then 1/4.
        If supInStr(parParametros, UM_SEXTO) Then

            ind = 6

            If glfNumeroFile Then
                zzzPrint(glfNumeroFile, Chr(14) & "<1/6>" & "<" & glfFonteDefault & ">" & "<" & supStr(glfTamanhoFonteDefault) & ">")
            End If

        ElseIf supInStr(parParametros, UM_OITAVO) Then

            ind = 8

            If glfNumeroFile Then
                zzzPrint(glfNumeroFile, Chr(14) & "<1/8>" & "<" & glfFonteDefault & ">" & "<" & supStr(glfTamanhoFonteDefault) & ">")
            End If

        ElseIf supInStr(parParametros, UM_QUARTO) Then

            ind = 4

            If glfNumeroFile Then
                zzzPrint(glfNumeroFile, Chr(14) & "<1/4>" & "<" & glfFonteDefault & ">" & "<" & supStr(glfTamanhoFonteDefault) & ">")
            End If

        End If


        ' The data font must be set before TextHeight is measured below.
        Impressora.FontName = glfParametrosRelatorio.dsFonteDados
        Impressora.FontSize = glfParametrosRelatorio.nrTamanhoFonteDados

        If ind > 0 Then
            ' Scale mode 7 is centimetres, so 2.54 / ind is the line pitch in the same unit.
            ' Example: 1/6 inch gives 2.54 / 6, about 0.423 cm.
            Impressora.ScaleMode = 7

            'identificando o tamanho de cada linha.
            glfTamanhoUmaLinha = CDec(2.54 / ind)

            ' This is the gap between the line pitch and the height of one text line. It is
            ' negative when the font is taller than the pitch.
            glbDiferencaSaltoLinha = CDec(glfTamanhoUmaLinha - Impressora.TextHeight("R"))
        End If

        Exit Sub

TrataErro:

        'Pede para o operador se deseja cancelar
        If supTrataErro(Err, "") Then
            Stop
        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>The value of the tag "&lt;parTag=value&gt;" into parValor; True when parParametros holds the tag.</summary>
    Private Function zzzRetornaConteudoTag(parTag As String, parParametros As String, ByRef parValor As String) As Boolean
        If InStr(1, parParametros, "<" & parTag & "=", CompareMethod.Text) = 0 Then Return False
        parValor = modSUEXCEL.zzzRetornaConteudoTag(parTag, parParametros)
        Return True
    End Function

    Sub supVerificaCancelamento()

        Try

            'verifica se foi pedido cancelamento
            If frmCancelaRelatorio.Cancelou = True Then
                ' The flag is set before KillDoc, so the cancel is recorded even if KillDoc fails.
                glbRelatorioCancelado = True

                'Ordem de cancelar o programa de impressão
                'apaga todas as ordens pena de página existentes na impressora
                Impressora.KillDoc()
            End If

        Catch ex As Exception

            'Pede para o operador se deseja cancelar
            If supTrataErro(Err, "") Then
                Stop
            Else
                Exit Sub
            End If

        End Try

    End Sub

    'tratando a situação em que a fonte selecionada pelo usuário não esteja instalada na
    'impressora
    Function supVerificaFonte(ByRef parFontName As String, ByRef parFontSize As Single) As Boolean

        On Error GoTo TrataErro

        Dim ind As Short

        ' A zero or negative size becomes 10 points. The caller's variable changes too, since it
        ' is ByRef.
        If parFontSize <= 0 Then
            parFontSize = 10
        End If

        ' Two passes. The first tries the requested font. If the printer did not take it, a known
        ' printer font is mapped to Courier New at a matching size, and the second pass tries
        ' that. An unmapped font is simply tried again.
        For ind = 1 To 2

            'TRATANDO EXCEÇÃO
            On Error Resume Next 'Desvio do erro do VB
            ' Setting a font the printer lacks can raise an error. The error is ignored because
            ' the comparison below decides whether the font was accepted.
            Impressora.FontName = parFontName

            On Error GoTo TrataErro
            ' The comparison ignores case.
            If StrComp(Impressora.FontName, parFontName, CompareMethod.Text) = 0 Then

                'alterando tamanho da fonte
                Impressora.FontSize = parFontSize

                supVerificaFonte = True
                Exit Function
            Else

                Select Case parFontName
                    ' The size follows the pitch, from 24 points for 5 cpi down to 6 points for 20
                    ' cpi.
                    Case FONTE_ROMAN_5CPI, FONTE_DRAFT_5CPI
                        parFontName = FONTE_COURIER_NEW
                        parFontSize = 24

                    Case FONTE_ROMAN_10CPI, FONTE_DRAFT_10CPI
                        parFontName = FONTE_COURIER_NEW
                        parFontSize = 12

                    Case FONTE_ROMAN_12CPI, FONTE_DRAFT_12CPI
                        parFontName = FONTE_COURIER_NEW
                        parFontSize = 10

                    Case FONTE_ROMAN_17CPI, FONTE_DRAFT_17CPI
                        parFontName = FONTE_COURIER_NEW
                        parFontSize = 7

                    Case FONTE_ROMAN_20CPI, FONTE_DRAFT_20CPI
                        parFontName = FONTE_COURIER_NEW
                        parFontSize = 6

                End Select

            End If

        Next
        'Verifica se o PDF utilizado tem a fonte instalada. Este código já existe para ser utilizado
        'com o PDFCreator. Caso a fonte da configuração não esteja instalada, então utilizamos a padrão Courier New

        If supEhImpressoraPDF() = True Then

            ' For a PDF printer the routine always ends on Courier New and returns True; the
            ' notice is only shown outside DLL use, once a report for a font. The size may already
            ' have been changed by the mapping above.
            If supEhDll() = False And parFontName <> glfFonteAvisadaPDF Then
                glfFonteAvisadaPDF = parFontName
                supSMsgBox("Atualmente a fonte " & Trim(parFontName) & " não pode ser utilizada para a impressão PDF nativa do sistema. " & _
                           "A fonte Courier New será utilizada em seu lugar. Poderão ocorrer diferenças no leiaute do relatório.", vbOKOnly + vbExclamation)
            End If

            parFontName = FONTE_COURIER_NEW

            Impressora.FontName = parFontName
            Impressora.FontSize = parFontSize

            Return True

        End If

        ' A font changed once serves the report (its question says "temporariamente"): the same answer, unasked.
        If glfFonteTrocada <> "" AndAlso parFontName = glfFonteTrocada Then
            parFontName = glfFonteTemporaria
            parFontSize = glfTamanhoFonteTemporaria
            Return True
        End If

        If supFMsgBox("A fonte " & Trim(parFontName) & " não está disponível para esta impressora. " & _
                      "Deseja alterá-la temporariamente agora?", _
                      vbQuestion + vbYesNo, 7) = vbYes Then

            VB6Methods.Load6(frmNomeFonte)

            'descarregando o form
            VB6Methods.Unload6(frmNomeFonte)

            ' The choice comes back in glbFontName and glbFontSize. An empty name means none was
            ' chosen, and the function returns False. Only the ByRef arguments change on this
            ' path; the printer font is left to the caller.
            If glbFontName <> "" Then

                glfFonteTrocada = parFontName
                parFontName = glbFontName

                ' A zero size keeps the current size.
                If glbFontSize Then
                    parFontSize = glbFontSize
                End If

                glfFonteTemporaria = parFontName
                glfTamanhoFonteTemporaria = parFontSize
                Return True

            End If

        Else
            ' In DLL use, declining still returns True, and the printer keeps whatever font it
            ' has.
            If supEhDll() Then
                Return True
            End If
        End If

        Return False

TrataErro:

        'Pede para o operador se deseja cancelar
        If supTrataErro(Err, "") Then
            Stop
        End If

        Return False

    End Function

    ''' <summary>
    ''' Replaces each &lt;@...@&gt; macro in the line, in order, with the content of the next
    ''' &lt;@...@&gt; macro in the parameters. Both arguments are changed.
    ''' </summary>
    Sub supVerificaMacro(ByRef parStringParametros As String, ByRef parStringLinha As String)
        'APENAS CHAMO A FUNÇÃO SE STRING EXISTE.

        'Começo um By pois posso ter no mínimo duas MACROS na linha e no máximo
        '3 pois para cada macro tenho inicio e fim

        'para maiores detalhes veja descrição das funções :
        'supPrint e supImprimeLinha

        Dim IndLinhaInicio As Short
        Dim IndLinhaFim As Short
        Dim IndParametrosInicio As Short
        Dim IndParametrosFim As Short


        Try

            Do

                'SE ACHOU INICIO E FIM DA MACRO EXECUTO A ROTINA DE SUBSTITUIÇÃO
                IndLinhaInicio = InStr(parStringLinha, "<@")

                If IndLinhaInicio = 0 Then
                    Exit Do
                End If

                'esta macro permite colocar qualquer comando na string parStringEntrada
                'os tags dela são <@ @>
                IndLinhaFim = InStr(parStringLinha, "@>")

                If IndLinhaFim = 0 Then
                    Exit Do
                End If

                'SE EXISTEM AS MACROS PROCEDO A SUBSTITUIÇÃO. CASO CONTRÁRIO ABANDONO.
                IndParametrosInicio = InStr(parStringParametros, "<@")

                'SE PARAMETROS NÃO TIVER NENHUMA MACRO SAIO E VOLTO PARA QUEM CHAMOU
                If IndParametrosInicio = 0 Then
                    Exit Do
                End If

                'pego conteúdo entre os tags com o que foi passado em parStringParametros
                IndParametrosFim = InStr(parStringParametros, "@>")

                'SE PARAMETROS NÃO TIVER NENHUMA MACRO SAIO E VOLTO PARA QUEM CHAMOU
                If IndParametrosFim = 0 Then
                    Exit Do
                End If

                'Apaga conteudo

                'faço espaço em branco
                Mid(parStringLinha, IndLinhaInicio) = Space(IndLinhaFim + 2 - IndLinhaInicio)

                'AGORA INSIRO MACRO
                Mid(parStringLinha, IndLinhaInicio, IndLinhaFim + 2 - IndLinhaInicio) = Mid(parStringParametros, IndParametrosInicio + 2, IndParametrosFim - 1 - (IndParametrosInicio + 2) + 1)

                ' Drops the parameters up to the first ">", so the next pass pairs the next line
                ' macro with the next parameter macro. The loop ends as soon as either side has no
                ' complete macro left.
                parStringParametros = Mid(parStringParametros, InStr(parStringParametros, ">") + 1)

            Loop

        Catch ex As Exception

            'Pede para o operador se deseja cancelar
            If supTrataErro(Err, "") Then
                Stop
            Else
                Exit Sub
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Fills the Chr(14) tags for page number, date, time and month name in place in the parameter
    ''' line.
    ''' </summary>
    Sub supVerificaParametrosDefault(ByRef parLinhaParametros As String)

        Try

            Dim tamCampo As Short


            'alterando o formato da página.
            tamCampo = zzzNumeroDigitoPagina(parLinhaParametros, "P")

            If tamCampo > 0 Then

                'substituindo os 9's pela quantidade certa na linha de parametros
                Mid(parLinhaParametros, InStr(parLinhaParametros, Chr(14) + "P"), tamCampo) = VB6Methods.Format6(glbNumeroPagina, VB6Methods.String6(tamCampo, "0"), 0, 0)

            End If

            'ACRESCENTANTO POSSIBILIDADE DE NUMERO DE PAGINA
            tamCampo = zzzNumeroDigitoPagina(parLinhaParametros, "#")

            If tamCampo > 0 Then

                'substituindo os 9's pela quantidade certa na linha de parametros
                Mid(parLinhaParametros, InStr(parLinhaParametros, Chr(14) + "#"), tamCampo) = VB6Methods.Format6(glbNumeroPagina, VB6Methods.String6(tamCampo, "@"), 0, 0)
            End If

            ' Each replacement is exactly as long as its tag including Chr(14), so the rest of the
            ' line keeps its columns. Only the first occurrence of each tag is replaced per call.
            If supInStr(parLinhaParametros, Chr(14) + "DDMMYYYY>") Then
                Mid(parLinhaParametros, _
                    InStr(parLinhaParametros, Chr(14) + "DDMMYYYY>"), _
                    10) = VB6Methods.Format6(Now, "dd/mm/yyyy", 0, 0)
            End If

            If supInStr(parLinhaParametros, Chr(14) + "DDMMYY>") Then
                Mid(parLinhaParametros, _
                    InStr(parLinhaParametros, Chr(14) + "DDMMYY>"), _
                    8) = VB6Methods.Format6(Now, "dd/mm/yy", 0, 0)
            End If

            If supInStr(parLinhaParametros, Chr(14) + "d") Then
                Mid(parLinhaParametros, _
                    InStr(parLinhaParametros, Chr(14) + "d"), _
                    2) = VB6Methods.Format6(Now, "dd", 0, 0)
            End If

            If supInStr(parLinhaParametros, Chr(14) + "m") Then
                Mid(parLinhaParametros, _
                    InStr(parLinhaParametros, Chr(14) + "m"), _
                    2) = VB6Methods.Format6(Now, "mm", 0, 0)
            End If

            If supInStr(parLinhaParametros, Chr(14) + "YYY") Then
                Mid(parLinhaParametros, _
                    InStr(parLinhaParametros, Chr(14) + "YYY"), _
                    4) = VB6Methods.Format6(Now, "yyyy", 0, 0)
            End If

            If supInStr(parLinhaParametros, Chr(14) + "y") Then
                Mid(parLinhaParametros, _
                    InStr(parLinhaParametros, Chr(14) + "y"), _
                    2) = VB6Methods.Format6(Now, "yy", 0, 0)
            End If

            'Tag da Extenso no Programa
            If supInStr(parLinhaParametros, Chr(14) + "EXTENSO>") Then

                ' The month names sit in 9-character slots, so month m starts at (m - 1) * 9 + 1.
                ' Example: March starts at 19 and gives "marco    ", left aligned.
                Mid(parLinhaParametros, _
                    InStr(parLinhaParametros, Chr(14) + "EXTENSO>"), _
                    9) = Mid("janeiro  " & _
                             "fevereiro" & _
                             "marco    " & _
                             "abril    " & _
                             "maio     " & _
                             "junho    " & _
                             "julho    " & _
                             "agosto   " & _
                             "setembro " & _
                             "outubro  " & _
                             "novembro " & _
                             "dezembro " _
                             , ((Month(Now()) - 1) * 9) + 1, 9)

            End If

            'Tag da abreviatura do mês por extenso
            If supInStr(parLinhaParametros, Chr(14) + "EXTENSO<") Then

                ' Uses the same slot, trimmed and padded on the left so the name ends at the tag's
                ' last column. Example: March gives "    marco".
                Mid(parLinhaParametros, _
                    InStr(parLinhaParametros, Chr(14) + "EXTENSO<"), _
                    9) = Space(9 - VB6Methods.Len6(Trim(Mid("janeiro  " & _
                                                            "fevereiro" & _
                                                            "marco    " & _
                                                            "abril    " & _
                                                            "maio     " & _
                                                            "junho    " & _
                                                            "julho    " & _
                                                            "agosto   " & _
                                                            "setembro " & _
                                                            "outubro  " & _
                                                            "novembro " & _
                                                            "dezembro " _
                                                            , ((Month(Now()) - 1) * 9) + 1, 9)))) + Trim(Mid("janeiro  " & _
                                                                                                             "fevereiro" & _
                                                                                                             "marco    " & _
                                                                                                             "abril    " & _
                                                                                                             "maio     " & _
                                                                                                             "junho    " & _
                                                                                                             "julho    " & _
                                                                                                             "agosto   " & _
                                                                                                             "setembro " & _
                                                                                                             "outubro  " & _
                                                                                                             "novembro " & _
                                                                                                             "dezembro " _
                                                                                                             , ((Month(Now()) - 1) * 9) + 1, 9))

            End If

            'Tag da Hora no Programa
            If supInStr(parLinhaParametros, Chr(14) + "HHMMSS>") Then
                ' The seconds tag is handled before the shorter HHMM tag, whose test would also
                ' match it. Once replaced, its Chr(14) is gone and HHMM no longer finds it. The
                ' same order keeps DDMMYYYY>, DDMMYY> and YYY ahead of the one-letter tags.
                Mid(parLinhaParametros, _
                    InStr(parLinhaParametros, Chr(14) + "HHMMSS>"), _
                    8) = VB6Methods.Format6(Now(), "hh:mm:ss", 0, 0)
            End If

            'Tag da Hora/Minuto no Programa
            If supInStr(parLinhaParametros, Chr(14) + "HHMM") Then
                Mid(parLinhaParametros, _
                    InStr(parLinhaParametros, Chr(14) + "HHMM"), _
                    5) = VB6Methods.Format6(Now(), "hh:mm", 0, 0)
            End If


        Catch ex As Exception

            'Pede para o operador se deseja cancelar
            If supTrataErro(Err, "") Then
                Stop
                Exit Sub
            Else
                Exit Sub
            End If

        End Try

    End Sub

    'Chamado 10056
    'Visualizador de relatórios agora permite que os relatórios sejam exibidos no MDI
    'ao invés de surgirem em uma nova janela de sistema externa
    Function supVisualizacaoRelatorio(parModal As Boolean, Optional parNmRelatorio As String = "") As Boolean

        Try

            'permite que o run-time do windows se recomponha,
            'evita o fenômeno stop na qual o usuário pensa que o
            'PD passou a não responder
            VB6Methods.DoEvents6()

            'Sempre tenta exibir como MDI Child a não ser que o parametro forcando seja passado
            'Se não temos ninguém no MDI então abrimos essa tela como modal para evitar dor de cabeça
            If parModal = False Then

                Dim frm As Form = TryCast(supActiveForm(), Form)

                ' With no active MDI child, the viewer is forced modal.
                If frm Is Nothing OrElse Not frm.IsMdiChild Then
                    parModal = True
                End If

            End If

            'cria instância objeto da tela de visualização relatório
            Dim tela As New frmVisualizacaoRelatorio

            If (parNmRelatorio = "") = False Then
                tela.txtNomeArquivo.Text = parNmRelatorio
            End If

            If parModal Then

                'janela modal
                tela.Show(vbModal)

            Else ' janela comum no MDI

                'Visualização MDI, deixa visível os outros objetos do formulário
                tela.MDIChild = True
                tela.MinButton = True
                tela.WindowState = FormWindowState.Normal

                Dim c As Control

                For Each c In glbMDI.Controls

                    If TypeOf c Is MdiClient Then
                        ' In MDI mode the viewer is sized to the MDI client area, the part of the
                        ' main window left for child windows.
                        tela.Size = c.ClientRectangle.Size
                        Exit For
                    End If

                Next

                tela.Show()

                VB6Methods.DoEvents6()

            End If

            Return True

        Catch ex As Exception

            'Pede para o operador se deseja cancelar
            If supTrataErro(Err, "") Then
                Stop
            Else
                Return False
            End If

        End Try

    End Function

    'Word Wrap de um campo usando MAIÚSCULAS evitando o split de palavras
    Function supWordWrapString(parString As String,
                               parTamanho As Short,
                               parMargem As Short,
                               parImprimir As Boolean) As Short
        ' Returns the number of lines the text fills at parTamanho characters. When parImprimir is
        ' set, each line is printed with parMargem leading spaces.
        Try

            Dim parte1 As String = ""
            Dim parte2 As String = ""

            Dim spc As Short
            Dim ind As Short
            Dim indEspaco As Short

            Dim qtLinhas As Short = 0

            Do While parString <> ""

                'se a string pode ser quebrada em um <CR>, considero apenas este trecho,
                'contanto que o tamanho inicial do que sobrou seja maior que o tamanho disponível
                If supInStr(parString, Chr(13)) Then

                    If InStr(parString, Chr(13)) = 1 Then
                        ' A piece starting with CR becomes a single space, so a blank line still
                        ' enters the inner loop and is printed and counted.
                        parte1 = " "
                    Else
                        parte1 = Microsoft.VisualBasic.Left(parString, InStr(parString, Chr(13)) - 1)
                    End If

                    If VB6Methods.Len6(parString) > InStr(parString, Chr(13)) Then
                        ' When text follows the CR, the character after it is skipped too, as in a
                        ' CR LF pair. Example: "AB" CR LF "CD" has length 6 with the CR at 3, so
                        ' Right keeps 6 - 3 - 1 = 2 characters, "CD".
                        parString = Microsoft.VisualBasic.Right(parString, VB6Methods.Len6(parString) - InStr(parString, Chr(13)) - 1)
                    ElseIf VB6Methods.Len6(parString) = InStr(parString, Chr(13)) Then
                        ' A CR as the last character leaves nothing, so the outer loop ends after
                        ' this piece.
                        parString = Microsoft.VisualBasic.Right(parString, VB6Methods.Len6(parString) - InStr(parString, Chr(13)))
                    End If

                Else

                    parte1 = parString
                    parString = ""

                End If

                Do While parte1 <> ""

                    If VB6Methods.Len6(parte1) > parTamanho Then

                        spc = 0

                        If supInStr(parte1, " ") Then

                            ' Scans from the end and stops at the first space at or before
                            ' parTamanho; spc keeps the last space seen. Example: width 10 and
                            ' "abc def ghij kl" has spaces at 4, 8 and 13. The scan passes 13 and
                            ' stops at 8, giving "abc def" and leaving "ghij kl".
                            For ind = VB6Methods.Len6(parte1) To 1 Step -1

                                If Mid(parte1, ind, 1) = " " Then
                                    spc = ind
                                    If ind <= parTamanho Then
                                        Exit For
                                    End If
                                End If

                            Next

                            ' Only spaces past the width were found, so the text is cut hard at
                            ' parTamanho below (False is 0 here).
                            If spc > parTamanho Then
                                spc = False
                            End If

                        End If

                        If spc > 0 Then

                            parte2 = Microsoft.VisualBasic.Left(parte1, spc)
                            parte1 = Microsoft.VisualBasic.Right(parte1, VB6Methods.Len6(parte1) - spc)
                            parte2 = Microsoft.VisualBasic.RTrim(parte2)

                            ' Justifies the line by widening its gaps one space at a time, left to
                            ' right, until it is exactly parTamanho long. A line without inner
                            ' spaces is left short.
                            If supInStr(parte2, " ") And VB6Methods.Len6(parte2) < parTamanho Then
                                Do While VB6Methods.Len6(parte2) < parTamanho
                                    For ind = 1 To VB6Methods.Len6(parte2)
                                        If VB6Methods.Len6(parte2) = parTamanho Then
                                            Exit For
                                        Else
                                            If Mid(parte2, ind, 1) = " " Then
                                                parte2 = Microsoft.VisualBasic.Left(parte2, ind) + " " + Microsoft.VisualBasic.Right(parte2, VB6Methods.Len6(parte2) - ind)
                                                For indEspaco = ind To VB6Methods.Len6(parte2)
                                                    If Mid(parte2, indEspaco, 1) <> " " Then
                                                        Exit For
                                                    End If
                                                    indEspaco += 1
                                                Next
                                                ind = indEspaco
                                            End If
                                        End If
                                    Next
                                Loop
                            End If

                        Else

                            parte2 = Microsoft.VisualBasic.Left(parte1, parTamanho)
                            parte1 = Microsoft.VisualBasic.Right(parte1, VB6Methods.Len6(parte1) - parTamanho)

                        End If

                    Else

                        parte2 = parte1
                        parte1 = ""

                    End If

                    ' Trailing blanks of the remainder are dropped so they do not produce an extra
                    ' empty line.
                    parte1 = RTrim(parte1)

                    If parImprimir Then
                        supImprimeLinha(Space(parMargem) & parte2, "")
                    End If

                    ' Lines are counted whether or not they are printed, so a call with
                    ' parImprimir False measures how many lines the text will take.
                    qtLinhas += 1

                Loop

            Loop

            Return qtLinhas

        Catch ex As Exception

            'Pede para o operador se deseja cancelar
            If supTrataErro(Err, "") Then
                Stop
            Else
                Return 0
            End If

        End Try

    End Function

    Private Function xxxConsulta_ColunasRelatorio(parcdRelatorio As Integer, _
                                                  parRetorno As clsContainer) As Boolean
        Dim strSQL As String

        ' Columns come back in nrColuna order.
        strSQL = "SELECT * FROM ColunasRelatorio"
        strSQL = strSQL & " WHERE cdRelatorio = " & parcdRelatorio
        strSQL = strSQL & " ORDER BY nrColuna"

        Return parRetorno.LoadFromSQL(strSQL, Nothing, 512, False)

    End Function

    Private Function xxxConsulta_EquivalenciaFontesImpressora_Configurado(parnmImpressora As String, _
                                                                          parnmFonteOriginal As String, _
                                                                          parnrTamanhoFonteOriginal As Single, _
                                                                          parRetorno As clsContainer) As Boolean
        Dim strSQL As String

        strSQL = "SELECT nmFonteConfigurado, nrTamanhoFonteConfigurado"
        strSQL = strSQL & " FROM EquivalenciaFontesImpressora "
        ' Single quotes are doubled so names containing them stay inside the SQL literal.
        strSQL = strSQL & " WHERE nmImpressora = '" & Replace(parnmImpressora, "'", "''") & "'"
        strSQL = strSQL & " AND nmFonteOriginal = '" & Replace(parnmFonteOriginal, "'", "''") & "'"
        strSQL = strSQL & " AND nrTamanhoFonteOriginal = " & parnrTamanhoFonteOriginal

        Return parRetorno.LoadFromSQL(strSQL, Nothing, 512, False)

    End Function

    Private Function xxxConsulta_ParametrosRelatorioPCL_dsArquivo(parcdRelatorio As Integer, _
                                                                  parnrSequenciaIN As String, _
                                                                  parRetorno As clsContainer) As Boolean
        Dim strSQL As String

        strSQL = "SELECT dsArquivo FROM ParametrosRelatorioPCL"
        strSQL = strSQL & " WHERE cdRelatorio = " & parcdRelatorio
        ' parnrSequenciaIN is appended as is, so it must carry its own leading space and
        ' condition.
        strSQL = strSQL & parnrSequenciaIN

        Return parRetorno.LoadFromSQL(strSQL, Nothing, 512, False)

    End Function

    Private Function xxxConsulta_ParametrosRelatorioPCL_dsPCL(parcdRelatorio As Integer, _
                                                              parnrSequencia As Integer, _
                                                              parRetorno As clsContainer) As Boolean
        Dim strSQL As String

        'Chamado 416878
        'Incluido o campo dsPCLVerso
        'Chamado 481828
        'Incluido o campo inVersoFixo
        strSQL = "SELECT dsPCL, dsPCLVerso, inVersoFixo "
        strSQL = strSQL & " FROM ParametrosRelatorioPCL "
        strSQL = strSQL & " WHERE cdRelatorio = " & parcdRelatorio
        strSQL = strSQL & " AND nrSequencia = " & parnrSequencia

        Return parRetorno.LoadFromSQL(strSQL, Nothing, 512, False)

    End Function

    Private Sub zzzAlteraNumeroCopias(parNumero As Short)

        Try
            ' Errors are ignored. If the printer rejects the count, the copies stay as they were.
            Impressora.Copies = parNumero
        Catch ex As Exception
            'versão VBA desta rotina não apresenta mensagem de erro
        End Try

    End Sub

    Private Sub zzzDefineOrientacao()

        'Chamado 134951
        'Inclusão dos parâmetros da orientação
        Try

            ' Starts from portrait, so only the printer query (for 0) or a value of 2 can give
            ' landscape. Any other value stays portrait.
            glbOrientacao = enuOrientacao.suRetrato

            'Trocando FORÇA PAISAGEN por Paisagem
            If glfParametrosRelatorio.inOrientacao = 0 Then

                ' o usuário decide a orientação retrato ou paisagem em display -), considerado retrato
                zzzOrientacaoDaImpressora()

            ElseIf glfParametrosRelatorio.inOrientacao = 2 Then

                glbOrientacao = enuOrientacao.suPaisagem

            End If

            'marcando as tabs da tela de configuração dependendo do tipo de impresão
            'necessáraio para quando o usuário tentar reconfigurar
            If glbOrientacao = enuOrientacao.suPaisagem Then
                ' The option buttons are set to match, so the settings form opens on the
                ' orientation in use.
                frmConfiguracoesRelatorio.optImprimePaisagem.Value = True
            Else
                frmConfiguracoesRelatorio.optImprimeRetrato.Value = True
            End If

        Catch ex As Exception

            'Pede para o operador se deseja cancelar
            If supTrataErro(Err, "") Then
                Stop
            Else
                Exit Sub
            End If

        End Try

    End Sub

End Module
