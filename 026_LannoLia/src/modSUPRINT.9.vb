Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Drawing.Text
Imports System.Text
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports iTextSharp.text.pdf.draw
Imports Newtonsoft.Json
Imports VBLibrary
Imports VBLibrary.VB6Methods

Partial Public Module modSUPRINT

    Public Function supLeParametrosRelatorio(ByVal parNumeroRelatorio As Integer) As Boolean

        'DESCRIÇÃO DA ROTINA:
        'Lê os parâmetros do relatório indicado na memória de trabalho. Caso seja informado o número "0" será 
        'carregado na memória o relatório lido anteriormente. Se o número "0" for informado antes da leitura de 
        'qualquer relatório, será  carregado o relatório padrão. Se o relatório indicado não for encontrado será 
        'exibida uma mensagem de erro .

        '------------------------------------------------------------------------------------------------------------

        Try

            ' Code 0 takes glbNovoParametrosRelatorio through Clone instead of reading any table.
            If parNumeroRelatorio = 0 Then
                glfParametrosRelatorio = glbNovoParametrosRelatorio.Clone
            Else
                ' Carrega is called on the current glfParametrosRelatorio, so it must already hold
                ' an object. An unknown report shows a message and leaves orientation and footer
                ' settings as they were.
                If Not glfParametrosRelatorio.Carrega(parNumeroRelatorio) Then
                    supSMsgBox("O Relatório " & parNumeroRelatorio & " não foi encontrado.", MsgBoxStyle.Exclamation)
                    Return False
                End If
            End If

            ' Every successful read resets orientation to portrait.
            glbOrientacao = enuOrientacao.Retrato
            glfImprimeRodape = glfParametrosRelatorio.inImprimeRodape

            Return True

        Catch excErro As Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

            Return False

        End Try

    End Function

    Public Function supLeSequenciaPCL(ByVal parcdRelatorio As Int16, _
                                      ByVal parnrSequencia As Int16) As String

        'DESCRIÇÃO DA ROTINA:
        'Lê na tabela de impressoras a sequência PCL correspondente ao código diretamente 
        'informado como parâmetro ou ao código da impressora configurada pelo usuário e ao
        'texto do elemento procurado.

        '------------------------------------------------------------------------------------------------------------

        Dim rcsSequenciaPCL As New clsContainer


        Try
            ' Returns empty text when the query fails, finds no row or raises an error.
            supLeSequenciaPCL = ""
            If Not xxxConsulta_ParametrosRelatorioPCL_dsPCL(parcdRelatorio, parnrSequencia, rcsSequenciaPCL) Then
                Exit Function
            End If
            If Not rcsSequenciaPCL.EOF Then
                supLeSequenciaPCL = rcsSequenciaPCL.Fields("dsPCL").AsString
                'É impressão verso a sequencia difere da padrão.
                If rcsSequenciaPCL.Fields("dsPCLVerso").TrimString <> "" Then
                    glfImpressaoFrenteVerso.MacroFrente = rcsSequenciaPCL.Fields("dsPCL").AsString
                    glfImpressaoFrenteVerso.MacroVerso = rcsSequenciaPCL.Fields("dsPCLVerso").AsString
                    glfImpressaoFrenteVerso.VersoFixo = rcsSequenciaPCL.Fields("inVersoFixo").AsBoolean
                    glfImpressaoFrenteVerso.Habilitada = True
                End If
            End If

        Catch excErro As Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Function

    Public Sub supMontaCabecalhoDetalhe()

        'DESCRIÇÃO DA ROTINA:
        'Monta o linha que concatena os titulos das colunas para uso como cabeçalho da linha de detalhe. Essa 
        'linha é criada, centralizando ou não os títulos das colunas, conforme informado no cadastro de colunas
        'e eliminando os caracteres excedentes, quando o título for maior que a coluna.

        '------------------------------------------------------------------------------------------------------------
        Dim rcsColunas As clsColunas
        Dim fnrColunaPrint As Short
        Dim fnrPosicao As Short

        Try
            'Monta a régua da página para comparação.
            glfTracos = "+" & String6(glfTamanhoLinhaDetalhe - 2, "-") & "+"

            'Processamento de Titulos de Colunas.
            For fnrColunaPrint = 1 To VB6ArrayMethods.UBound6(glbColunas, 1)
                rcsColunas = glbColunas(fnrColunaPrint)
                If rcsColunas.inVisivel = "N" Then Continue For
                'MONTA TITULO
                glfStringTrabalho = Space(rcsColunas.nrTamanhoColuna)
                'DETERMINA A POSICAO DO TITULO
                Select Case rcsColunas.inAlinhaTitulo
                    Case enuAlinhaColunaTitulo.Esquerda
                        ' Mid$ as a statement overwrites in place and never changes the length, so
                        ' a title longer than the space from its start is cut at the column width.
                        Mid$(glfStringTrabalho, 1) = rcsColunas.dsTitulo
                    Case enuAlinhaColunaTitulo.Centro
                        ' The Double result is rounded half to even into the Short. Width 10 and
                        ' title 3 give 4; width 9 and title 4 give 2. Width 10 and title 4 give 3,
                        ' so the title covers positions 3 to 6.
                        fnrPosicao = ((rcsColunas.nrTamanhoColuna - Len6(rcsColunas.dsTitulo)) / 2)
                        ' A start at or below zero (a difference of 0 or 1, or a title wider than
                        ' its column) is not a valid Mid$ start, so the title starts at 1.
                        If fnrPosicao <= 0 Then fnrPosicao = 1
                        Mid$(glfStringTrabalho, fnrPosicao) = rcsColunas.dsTitulo
                    Case enuAlinhaColunaTitulo.Direita
                        ' The title is placed so its last character lands on the column's last
                        ' position: width 10 and title 4 give 7, covering 7 to 10. An empty title
                        ' starts at the last position and writes nothing.
                        fnrPosicao = If(Len6(rcsColunas.dsTitulo) = 0, Len6(glfStringTrabalho), Len6(glfStringTrabalho) - (Len6(rcsColunas.dsTitulo) - 1))
                        If fnrPosicao <= 0 Then fnrPosicao = 1
                        Mid$(glfStringTrabalho, fnrPosicao) = rcsColunas.dsTitulo
                End Select
                'SEPARADOR DE COLUNAS
                If glfLinhasNaPrinter Then
                    ' The header is appended to and not cleared here. Its being empty is how the
                    ' first column is found, so it must be empty before this routine runs.
                    If glfCabecalhoLinhaDetalhe = "" Then
                        glfStringTrabalho = "|" & glfStringTrabalho & "|"
                    Else
                        glfStringTrabalho = glfStringTrabalho & "|"
                    End If
                ElseIf glfParametrosRelatorio.inTrueGrid = "S" Then
                    glfStringTrabalho = glfStringTrabalho & " "
                End If
                glfCabecalhoLinhaDetalhe = glfCabecalhoLinhaDetalhe & glfStringTrabalho
            Next

        Catch excErro As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

    Public Sub supMontaImprimeLinhaDetalhe()

        'DESCRIÇÃO DA ROTINA:
        'Monta e imprime cada coluna com o conteúdo a ela designado, aplicando as devidas
        'mascaras. Ao final é impressa na impressora, dando a devida
        'quebra nas linhas.

        '------------------------------------------------------------------------------------------------------------

        Dim rcsColunas As clsColunas          'Identifica a coluna em processamento ou que vai ser processada
        Dim fnrColunaPrint As Short            'Identifica o numero da coluna em processamento ou que vai ser processada
        Dim fnrPosicao As Short

        Try

            'MONTA A LINHA DETALHE
            glfLinhaDetalhe = ""
            'COMPLETA COLUNAS
            For fnrColunaPrint = 1 To VB6ArrayMethods.UBound6(glbColunas, 1)
                rcsColunas = glbColunas(fnrColunaPrint)
                ' Width 0 marks a hidden column, which adds nothing to the line.
                If rcsColunas.nrTamanhoColuna <> 0 Then
                    glfTextoColuna = rcsColunas.dsTexto
                    ' Empty text becomes one space, so the mask test below skips it and the column
                    ' still prints blank.
                    If glfTextoColuna = "" Then glfTextoColuna = " "
                    'APLICA A MASCARA DA COLUNA
                    If glfTextoColuna <> " " And Trim(rcsColunas.dsMascaraColuna) <> "" Then
                        glfTextoColuna = Format6(glfTextoColuna, rcsColunas.dsMascaraColuna)
                        ' A mask that formats to empty also falls back to one space.
                        If glfTextoColuna = "" Then glfTextoColuna = " "
                    End If
                    glfStringTrabalho = Space(rcsColunas.nrTamanhoColuna)
                    'DETERMINA A POSICAO DO DADO
                    Select Case rcsColunas.inAlinhaDados
                        Case enuAlinhaColunaDados.Esquerda
                            Mid$(glfStringTrabalho, 1) = glfTextoColuna
                        Case enuAlinhaColunaDados.Centro
                            fnrPosicao = ((rcsColunas.nrTamanhoColuna - Len6(glfTextoColuna)) / 2)
                            If fnrPosicao <= 0 Then fnrPosicao = 1
                            Mid$(glfStringTrabalho, fnrPosicao) = glfTextoColuna
                        Case enuAlinhaColunaDados.Direita
                            fnrPosicao = Len6(glfStringTrabalho) - (Len6(glfTextoColuna) - 1)
                            ' Any start at or below zero, meaning text longer than the column, is
                            ' moved to 1, so the left part of the text is kept. Width 10 and text
                            ' 12 give -1, which becomes 1.
                            If fnrPosicao <= 0 Then fnrPosicao = 1
                            Mid$(glfStringTrabalho, fnrPosicao) = glfTextoColuna
                    End Select
                    'SEPARADOR DE COLUNAS
                    If glfLinhasNaPrinter Then
                        If glfLinhaDetalhe = "" Then
                            glfStringTrabalho = "|" & glfStringTrabalho & "|"
                        Else
                            glfStringTrabalho = glfStringTrabalho & "|"
                        End If
                    ElseIf glfParametrosRelatorio.inTrueGrid = "S" Then
                        glfStringTrabalho = glfStringTrabalho & " "
                    End If
                    glfLinhaDetalhe = glfLinhaDetalhe & glfStringTrabalho
                End If
                ' Text is cleared for every column after each line, hidden ones included, so the
                ' caller must fill every column again for each record.
                rcsColunas.dsTexto = ""
            Next
            'IMPRIME LINHA
            Call supImprimeLinha(glfLinhaDetalhe, "")

            'Se existe um output para a linha de detalhe, exibir uma linha de traços antes de imprimir o próximo regitro.
            If glfLinhasNaPrinter Then
                ' With borders, each detail line is followed by the ruler line.
                glfLinhaDetalhe = glfTracos
                Call supImprimeLinha(glfLinhaDetalhe, "")
            End If


        Catch excErro As Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Sub

    Public Sub supMontaLinha(ByVal parLinha As VB6FixedString, _
                             ByVal parConteudo As String, _
                             ByVal parTamanho As Int16, _
                             ByVal parAlinhamento As String, _
                             ByVal parPosicao As Int16)

        supMontaLinha(parLinha.Value, parConteudo, parTamanho, parAlinhamento, parPosicao)

    End Sub
    Public Sub supMontaLinha(ByRef parLinha As String, _
                             ByVal parConteudo As String, _
                             ByVal parTamanho As Int16, _
                             ByVal parAlinhamento As String, _
                             ByVal parPosicao As Int16)

        'DESCRIÇÃO DA ROTINA:
        'Monta uma linha de caracteres a partir de páginas de texto ISO.
        '
        'PARÂMETROS FORMAIS:
        'parLinha............É a linha a ser montada.
        'parConteudo.........É o conteúdo a ser montado na linha.
        'parTamanho..........É o limite de posições que serão reservadas para o conteúdo na linha.
        'parAlinhamento......Indica como o conteúdo será posicionado dentro da área reservada: (E=Esquerda/C=Centro/D=Direita).
        'parPosicao..........É a posição exata da linha em que será inserido o conteúdo.

        Dim fcrConteudo As String

        Try

            fcrConteudo = ""

            ' Zero or negative size or position leaves the line untouched, and outside development
            ' mode nothing is reported.
            If parTamanho <= 0 Or parPosicao <= 0 Then
                If supModoDesenvolvimento() Then supSMsgBox("Parâmetros incorretos na chamada da rotina supMontaLinha: parTamanho = " & parTamanho & "; parPosicao = " & parPosicao & ".", MsgBoxStyle.Critical)
                Exit Sub
            End If

            If VB6VariantMethods.IsNull6(parConteudo) Then parConteudo = ""

            If Len6(parConteudo) > parTamanho Then
                ' Once the developer answers No, the global flag stays True and silences this
                ' warning for every later call.
                If supModoDesenvolvimento() And Not glbNaoExibirMensagemEstouroLinha Then
                    If supFMsgBox("O tamanho do conteúdo a ser incluído na linha (" & Trim(Str6(Len6(parConteudo))) & If(Len6(parConteudo) > 1, " posições", " posição") & ") excede o informado na rotina supMontaLinha (" & Trim(Str6(parTamanho)) & If(parTamanho > 1, " posições", " posição") & "). A rotina eliminará os caracteres excedentes. " & vbCr & vbCr & "Deseja continuar exibindo esta mensagem?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, vbNo) = vbNo Then glbNaoExibirMensagemEstouroLinha = True
                End If
                ' Overflowing content is cut to parTamanho. Right alignment keeps the rightmost
                ' characters, so "123456" in 4 positions becomes "3456"; other alignments keep the
                ' leftmost.
                If parAlinhamento = "D" Then
                    parConteudo = Microsoft.VisualBasic.Right$(parConteudo, parTamanho)
                Else
                    parConteudo = Left(parConteudo, parTamanho)
                End If
            End If

            fcrConteudo = parConteudo

            If parAlinhamento = "E" Then
                fcrConteudo = fcrConteudo & Space(parTamanho - Len6(fcrConteudo))
            ElseIf parAlinhamento = "C" Then
                ' Half the free space is turned into a whole number with VB's round-half-to-even.
                ' So 10 positions and 3 characters give 4 spaces on the left and 3 on the right,
                ' while 9 positions and 4 characters give 2 on the left and 3 on the right.
                fcrConteudo = Space((parTamanho - Len6(fcrConteudo)) / 2) & fcrConteudo
                fcrConteudo = fcrConteudo & Space(parTamanho - Len6(fcrConteudo))
            Else
                ' Any alignment other than "E" or "C", including "D" and unknown codes, pads on
                ' the left and so right-aligns.
                fcrConteudo = Space(parTamanho - Len6(fcrConteudo)) & fcrConteudo
            End If

            If Len6(parLinha) < parPosicao + parTamanho - 1 Then
                If supModoDesenvolvimento() Then supSMsgBox("A posição e comprimento do conteúdo excede o comprimento da linha.", MsgBoxStyle.Critical)
                ' Pads the line only up to the last position the content needs; a 5-character line
                ' with position 4 and size 6 gains 4 spaces to reach 9.
                parLinha = parLinha & Space(parPosicao + parTamanho - Len6(parLinha) - 1)
            End If

            ' Rebuilds the line at its original length. With a 20-character line, position 5 and
            ' size 6, it keeps 4 characters, inserts 6 and keeps the last 10, so only positions 5
            ' to 10 change.
            parLinha = Left(parLinha, parPosicao - 1) & fcrConteudo & Microsoft.VisualBasic.Right(parLinha, Len6(parLinha) - parPosicao - Len6(fcrConteudo) + 1)

        Catch excErro As Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Sub

    Public Sub supNovaPagina()

        'DESCRIÇÃO DA ROTINA:
        'Gera um sinal de form feed na impressora para que a página atual seja descarregada.

        '------------------------------------------------------------------------------------------------------------

        Call supImprimeLinha(VBLibrary.VB6VariantMethods.Chr6(12S), "")    'QUEBRA DE PAGINA

    End Sub

    Public Sub supParametrosColunas(ByVal parcdRelatorio As Short)

        'DESCRIÇÃO DA ROTINA:
        'Carrega as informações nas matrizes de colunas para posterior utilização na montagem da 
        'linha detalhe e demias rotinas que utilizam ou alteram dados contidos em um coluna.


        Dim rcsColunas As clsColunas
        Dim fnrColuna As Integer

        Dim fcrMascara As String = ""
        Dim rcsContainer As New clsContainer

        Try

            ' Report code 0, a failed query or no rows leave glbColunas and the line size from the
            ' previous load as they were.
            If parcdRelatorio = 0 Then Exit Sub

            If Not xxxConsulta_ColunasRelatorio(parcdRelatorio, rcsContainer) Then
                Exit Sub
            End If

            If rcsContainer.EOF Then Exit Sub

            ' ReDim without Preserve drops the columns of any earlier report and creates Count + 1
            ' slots, leaving slot 0 as Nothing.
            ReDim glbColunas(rcsContainer.Count)

            For fnrColuna = 1 To UBound(glbColunas)
                glbColunas(fnrColuna) = New clsColunas
            Next

            For fnrColuna = 1 To UBound(glbColunas)
                rcsColunas = glbColunas(fnrColuna)
                rcsColunas.dsTitulo = IIf(rcsContainer.Fields("dsTituloColuna").AsString = "", " ", rcsContainer.Fields("dsTituloColuna").AsString)
                rcsColunas.inAlinhaTitulo = rcsContainer.Fields("inAlinhamentoTitulo").AsInteger
                rcsColunas.inAlinhaDados = rcsContainer.Fields("inAlinhamentoDados").AsInteger
                rcsColunas.dsMascaraColuna = rcsContainer.Fields("inFormato").AsString
                rcsColunas.inTranslateCol = rcsContainer.Fields("inTraduzValores").AsString
                rcsColunas.nrTamanhoColuna = rcsContainer.Fields("tmColuna").AsInteger

                'Definição de quanto será a linha total de impressão
                'Obs.: o valor do espaço em branco deve ser adicionado de maneria incondicional
                glfTamanhoLinhaDetalhe = glfTamanhoLinhaDetalhe + rcsColunas.nrTamanhoColuna

                If glfLinhasNaPrinter Then
                    glfTamanhoLinhaDetalhe = glfTamanhoLinhaDetalhe + 1
                End If

                'Se a coluna não está visível então não se preocupa em montar seu cabeçalho
                rcsColunas.inVisivel = rcsContainer.Fields("inColunaVisivel").AsString
                ' Hidden columns take back the width and border added above and get width 0, which
                ' is how the detail routine skips them.
                If rcsColunas.inVisivel = "N" Then
                    glfTamanhoLinhaDetalhe = glfTamanhoLinhaDetalhe - rcsColunas.nrTamanhoColuna
                    If glfLinhasNaPrinter Then
                        glfTamanhoLinhaDetalhe = glfTamanhoLinhaDetalhe - 1
                    End If
                    rcsColunas.nrTamanhoColuna = 0
                End If

                'Se houver mascara mas sem tamanho definido, então sobrepoe tamanho pela mascara
                'Uma mascara válida sempre estará preenchida com um caractere necessário para a formatação.
                If Len(Trim(rcsColunas.dsMascaraColuna)) = 1 And rcsColunas.nrTamanhoColuna > 1 Then
                    If Trim(rcsColunas.dsMascaraColuna) = rcsColunas.dsMascaraColuna Then
                        fcrMascara = String6(rcsColunas.nrTamanhoColuna, rcsColunas.dsMascaraColuna)
                    Else
                        fcrMascara = String6(rcsColunas.nrTamanhoColuna - (Len(rcsColunas.dsMascaraColuna) - Len(Trim(rcsColunas.dsMascaraColuna))), Microsoft.VisualBasic.Left(rcsColunas.dsMascaraColuna, 1))
                        fcrMascara = fcrMascara & Space(Len(rcsColunas.dsMascaraColuna) - Len(Trim(rcsColunas.dsMascaraColuna)))
                    End If
                    rcsColunas.dsMascaraColuna = fcrMascara
                End If

                ' The loop runs Count times and moves one row per column, so the container's Count
                ' must equal its number of rows.
                rcsContainer.MoveNext()
            Next

            Exit Sub


        Catch excErro As Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try


    End Sub

    Public Sub supParametrosConfiguracaoRelatorio(ByVal partpServico As String, _
                                                  ByRef parSaidaImpressora As Int16, _
                                                  ByRef parnmArquivo As String, _
                                                  ByRef parAcentuacao As Int16, _
                                                  ByRef parVisualizacao As Int16, _
                                                  ByRef parnrCopias As Int16)

        'DESCRIÇÃO DA ROTINA:
        'Dependendo do valor de "partpServico", grava ou utiliza as informações de configuração da impressão 
        'a partir das informações contidas num string, utilizando as rotinas supAplicaConfiguracaoRelatorio e 
        'supRetornaConfiguracaoRelatorio, quando C e R, respectivamente foram passados em "partpServico".

        'PARÂMETROS FORMAIS:
        'partpServico........Indica se serão aplicadas as configurações de impressão (C) ou se será retornado valor das 
        '                    informações de configuração de impressão (R).
        'parSaidaImpressora..Utilizado no caso de aplicação da configuração da impressão. Assume valor 1 se for gerada em um 
        '                    arquivo no disco ou 0 caso seja impressa em uma impressora.
        'parnmArquivo........Indica o nome do arquivo a ser gerado. Só tem validade se "parSaidaImpressora" for 1. Argumento Opcional.
        'parAcentuacao.......Indica se o relatório foi gerado com acentuação 

        '------------------------------------------------------------------------------------------------------------

        Dim fcrInformacoes As String = ""

        Dim fnrSaidaImpressora As Short

        Try

            If UCase(partpServico) = "C" Then

                'CARREGA INFORMAÇÕES DE CONFIGURAÇÃO NUMA STRING
                If parSaidaImpressora = 3 Then 'PDF
                    fnrSaidaImpressora = 3
                Else
                    ' For any output other than PDF, the PDF choice on the settings form is
                    ' disabled as a side effect.
                    frmConfiguracoesRelatorio.optSaida(3).Enabled = False
                    If supModoDesenvolvimento() Then
                        supSMsgBox("A opção PDF está sendo automaticamente desabilitada, no entanto, o correto seria que a alteração fosse feita na aplicação, por favor atualize o mais breve possível, pois esse procedimento automático será removido.", MsgBoxStyle.Critical)
                    End If
                    ' Any nonzero caller value is stored as Saida 1 and zero as 2; 3 is kept for
                    ' PDF.
                    If parSaidaImpressora Then fnrSaidaImpressora = 1 Else fnrSaidaImpressora = 2
                End If

                fcrInformacoes = supGravaParametro(fcrInformacoes, "Saida", fnrSaidaImpressora)
                fcrInformacoes = supGravaParametro(fcrInformacoes, "Arquivo", parnmArquivo)
                fcrInformacoes = supGravaParametro(fcrInformacoes, "Acentuacao", CBool(parAcentuacao))
                fcrInformacoes = supGravaParametro(fcrInformacoes, "Visualiza", CBool(parVisualizacao))
                fcrInformacoes = supGravaParametro(fcrInformacoes, "Copias", parnrCopias)

                'ATUALIZA INFORMAÇÕES DE CONFIGURAÇÃO A PARTIR DA STRING
                Call supAplicaConfiguracaoRelatorio(fcrInformacoes)

            ElseIf UCase(partpServico) = "R" Then

                'VERIFICA SE O PROGRAMA CONTÉM ESTA CONFIGURAÇÃO
                If Not glfRelatorioExecutando Then
                    supSMsgBox("A função de inicialização do relatório ainda não foi executada.", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If

                'RETORNA AS INFORMAÇÕES DE CONFIGURAÇÃO NA VARIÁVEL INFORMADA
                fcrInformacoes = supRetornaConfiguracaoRelatorio()

                fnrSaidaImpressora = CShort(supRetornaParametro(fcrInformacoes, "Saida", "1"))
                Select Case fnrSaidaImpressora
                    Case 1
                        ' True is -1 in an Int16, so a stored Saida of 1 comes back as -1, not 1,
                        ' and callers must test for nonzero. A Saida outside 1 to 3 leaves the
                        ' argument unchanged.
                        parSaidaImpressora = True
                    Case 2
                        parSaidaImpressora = False
                    Case 3 'PDF
                        parSaidaImpressora = 3
                End Select
                ' The file name is only read when Saida is not 1, matching
                ' supRetornaConfiguracaoRelatorio, which only writes it then.
                If fnrSaidaImpressora <> 1 Then parnmArquivo = supRetornaParametro(fcrInformacoes, "Arquivo", "")
                ' These Boolean values come back as -1 or 0 in the Int16 arguments.
                parAcentuacao = CBool(supRetornaParametro(fcrInformacoes, "Acentuacao", "0"))
                parVisualizacao = CBool(supRetornaParametro(fcrInformacoes, "Visualiza", "0"))
                parnrCopias = CShort(supRetornaParametro(fcrInformacoes, "Copias", "1"))

            Else

                supSMsgBox("O serviço " & partpServico & " é inválido para esta rotina.", MsgBoxStyle.Exclamation)

            End If

        Catch excErro As Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Sub

    <Obsolete("Utilizar a classe [clsGestaoDocumento] pois essa rotina será excluida em versões futuras.")>
    Public Function supPublicaGD(ByVal parArquivo As String, _
                               ByVal parDados As clsContainer, _
                               ByVal parRetorno As clsContainer) As Boolean

        Dim rcsGD As New clsGestaoDocumentos

        Return rcsGD.Publica(parArquivo, parDados, parRetorno)

    End Function
    Public Function supPublicaTB(ByVal parArquivo As String, _
                                 ByVal parTipo As String, _
                                 ByVal parParametros As String) As Boolean

        'DESCRIÇÃO DA ROTINA:
        'Chama o componente de integração com a plataforma GOV.BR TB para 
        'publicar um relatório gerado na plataforma.

        Dim rcsParametros As New clsContainer
        Dim rcsIntegrador As clsIntegrador
        Dim rcsRetorno As New clsContainer

        Try

            ' A missing file returns False without any message.
            If Not supArquivoExiste(parArquivo) Then Return False

            rcsIntegrador = New clsIntegrador
            If Not rcsIntegrador.Conecta("TB", "ConexaoSistema=TB", True) Then
                supSMsgBox("Não foi possível publicar o documento no GOVBR TB." & vbCrLf &
                           "Verifique se o componente está devidamente configurado neste equipamento.", MsgBoxStyle.Exclamation)
                Return False
            End If

            rcsParametros.Fields("Parametros").AsString = parParametros
            rcsParametros.Fields("Operacao").AsString = "PublicaDocumento"
            rcsParametros.Fields("Arquivo").AsString = parArquivo
            rcsParametros.Fields("Tipo").AsString = parTipo

            ' The result of Executa2 is the return value. On failure, the "Erro" field is shown
            ' when the call returned one.
            supPublicaTB = rcsIntegrador.Executa2("TBComandos", rcsParametros, rcsRetorno)
            If Not supPublicaTB Then
                If rcsRetorno.FieldExists("Erro") Then
                    supSMsgBox("Não foi possível publicar o documento no GOVBR TB." & vbCrLf & _
                                rcsRetorno.Fields("Erro").AsString, MsgBoxStyle.Exclamation)
                Else
                    supSMsgBox("Não foi possível publicar o documento no GOVBR TB." & vbCrLf & _
                                "Problema na execução do comando.", MsgBoxStyle.Exclamation)
                End If
            End If

            rcsIntegrador.Desconecta()

        Catch excErro As Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

            Return False

        End Try

    End Function

    Public Function supRetiraAcentuacao(ByVal parCadeia As String) As String

        'DESCRIÇÃO DA ROTINA:
        'Retorna uma cadeia de caracteres com a mesma quantidade de posições de parCadeia, no entanto
        'elimina todos os caracteres que fazem parte das áreas de acentuação.

        '---------------------------------------------------------------------------------------------------------------------

        Dim bldCadeia As StringBuilder
        Dim fnrPosicao As Integer

        bldCadeia = New StringBuilder(parCadeia)
        ' Both literals are read by the same index, so they must keep equal length and matching
        ' order. Each character maps one for one, so the result keeps the input length.
        For fnrPosicao = 0 To "áàâäãÁÀÂÄÃéèêëÉÈÊËíìîïÍÌÎÏóòôöõÓÒÔÖÕúùûüÚÙÛÜýÿÝçÇñÑºª".Length() - 1
            bldCadeia.Replace("áàâäãÁÀÂÄÃéèêëÉÈÊËíìîïÍÌÎÏóòôöõÓÒÔÖÕúùûüÚÙÛÜýÿÝçÇñÑºª"(fnrPosicao), "aaaaaAAAAAeeeeEEEEiiiiIIIIoooooOOOOOuuuuUUUUyyYcCnNoa"(fnrPosicao))
        Next

        supRetiraAcentuacao = bldCadeia.ToString

    End Function
    Public Sub supRetiraEventos()

        '---------------------------------------------------------------------------------------------------------------------

        If PeekMessage(glbMsgWindows, frmCancelaRelatorio.hWnd, 0, 0, 0) > 0 Then
            Do While PeekMessage(glbMsgWindows, frmCancelaRelatorio.hWnd, 0, 0, 1) > 0
                If glbMsgWindows.message = 15 Then Exit Do
            Loop
        End If

    End Sub

    Public Function supRetornaConfiguracaoRelatorio() As String

        'DESCRIÇÃO DA ROTINA:
        'Retorna as informações de configuração de impressão a partir da memória de trabalho
        'do sistema utilizando o formato "Parametro1=valor1|Parametro2=valor2|....|ParametroN=valorN".
        '
        'PARÂMETROS FORMAIS:
        'glfRelatorioExecutando...................Indica se as informações estão disponíveis na memória de trabalho.

        '-------------------------------------------------------------------------------------------------------------

        Dim fnrSaidaImpressora As Short
        Dim fcrInformacoes As String = ""

        If Not glfRelatorioExecutando Then
            supSMsgBox("A função de inicialização do relatório ainda não foi executada.", MsgBoxStyle.Exclamation)
            Return ""
        End If

        'Guarda definição da impressão
        If supEhImpressoraPDF() Then 'PDF
            fnrSaidaImpressora = 3
        Else
            If glfParametrosRelatorio.inSaidaRelatorio = 1 Then fnrSaidaImpressora = 1 Else fnrSaidaImpressora = 2
        End If

        fcrInformacoes = supGravaParametro(fcrInformacoes, "Saida", fnrSaidaImpressora)
        If fnrSaidaImpressora <> 1 Then fcrInformacoes = supGravaParametro(fcrInformacoes, "Arquivo", glbNomeArquivoDisco)
        fcrInformacoes = supGravaParametro(fcrInformacoes, "PanoFundo", glfImprimePanoFundo)
        'Guarda definição da acentuação
        fcrInformacoes = supGravaParametro(fcrInformacoes, "Acentuacao", glfAcentuacao)
        'Guarda definição de visualização
        fcrInformacoes = supGravaParametro(fcrInformacoes, "Visualiza", glfVisualizaRelatorio)
        'Guarda definição de quantidade de cópias
        fcrInformacoes = supGravaParametro(fcrInformacoes, "Copias", If(glfParametrosRelatorio.inSaidaRelatorio = 1 Or glbImprimeRelatorioPCL, glfParametrosRelatorio.nrCopias, 1))

        'RETORNA AS INFORMAÇÕES DE CONFIGURAÇÃO DA IMPRESSÃO
        supRetornaConfiguracaoRelatorio = fcrInformacoes

    End Function
    Public Function supRetornaImpressora(ByVal parImpressora As VB6Printer) As VB6Printer

        'DESCRIÇÃO DA ROTINA:
        'Retorna uma impressora detectada no ambiente e que corresponda a impressora 
        'indicada num determinado registro de impressora.
        '
        'PARÂMETROS FORMAIS:
        'parImpressora...................Impressora cadastrada e que se procura estabelecer uma conexão no ambiente.

        '---------------------------------------------------------------------------------------------------------------------

        Dim fobImpressoraEncontrada As VB6Printer
        Dim fobImpressoraPasso As VB6Printer

        Try

            ' Falls back to the given printer when no installed printer has the same device name.
            ' Names compare case-insensitively and the first match wins.
            fobImpressoraEncontrada = parImpressora

            For Each fobImpressoraPasso In Printers6
                If UCase(fobImpressoraPasso.DeviceName) = UCase(fobImpressoraEncontrada.DeviceName) Then
                    fobImpressoraEncontrada = fobImpressoraPasso
                    Exit For
                End If
            Next

            Return fobImpressoraEncontrada

        Catch excErro As Exception

            ' On a handled error the function ends without Return and yields Nothing.
            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Function
    Public Function supRetornaImpressoraPorNome(ByVal parImpressora As String) As VB6Printer

        'DESCRIÇÃO DA ROTINA:
        'Retorna um elemertno do tipo VB6Printer ao achar no ambiente o elemento com o nome informado.
        '
        'PARÂMETROS FORMAIS:
        'parImpressora...................Nome da impressora a ser utilizada num determinado registro de impressora.

        '---------------------------------------------------------------------------------------------------------------------

        Dim fobImpressora As VB6Printer

        Try

            For Each fobImpressora In Printers6
                If UCase(fobImpressora.DeviceName) = UCase(parImpressora) Then
                    Return fobImpressora
                End If
            Next fobImpressora

            ' With no name match, Printer6 is returned instead.
            Return Printer6

        Catch excErro As Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Function
    Public Function supRetornaSaidaRelatorio() As Short
        Return glfParametrosRelatorio.inSaidaRelatorio
    End Function

End Module
