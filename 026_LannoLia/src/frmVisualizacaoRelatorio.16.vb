Imports VBLibrary
Imports VBLibrary.VB6FileMethods

Partial Friend Class frmVisualizacaoRelatorio
    Inherits PrilaLio.SUForm

    ''' <summary>The scroll position shown last in graphic view (zzzMoveVertical compares the next one with it).</summary>
    Private linhaAnterior As Integer

    ''' <summary>
    ''' Opens a report file and indexes its pages, leaving glfArquivo open for the page routines. Lines are counted as
    ''' the page routines count them: the lines inside an image block (from its opening mark up to its closing one) do
    ''' not count. A page ends at a line holding Chr(12); the next page starts after that line (NrLinhaInicial is the
    ''' number of the break line; a file with no marks starts at line 1, as its routines read it). Marks (Chr(14)) make
    ''' the file "configured": printer (&lt;PRN&gt;), paper size in centimetres, lines per inch.
    ''' parExibeMensagem comes back True when the file names the printer it was made for (NomeImpressora).
    ''' </summary>
    Friend Function AbreArquivo(ByVal parArquivo As String, ByRef parExibeMensagem As Boolean) As Boolean
        Dim locLinha As String
        Dim locNrLinha As Integer
        Dim locLendoImagem As Boolean
        Dim locComConfiguracao As Integer
        Dim locSemConfiguracao As Integer
        Dim locPagina As Integer

        Try
            parExibeMensagem = False

            If Not supArquivoExiste(parArquivo) Then
                supSMsgBox("O arquivo " & parArquivo & " não foi encontrado.", vbExclamation)
                Return False
            End If

            If glfArquivo <> 0 Then
                FileClose6(glfArquivo)
                glfArquivo = 0
            End If

            glfNomeArquivo = parArquivo
            glfNomeArquivoExibicao = zzzAjustaCaminho(parArquivo, 60)
            glfArquivoConfigurado = False
            glfArquivoCriptografado = False
            glfTemQuebraPagina = False
            glfAlturaPapel = 0
            glfComprimentoPapel = 0
            glfNomeImpressora = ""
            glfNrColunasFolha = 0
            glfNrLinhasFolha = 0
            glfNrLinhasPagina = 0
            glfNrLinhasSaltar = 1
            glfLinhaTopo = 0
            glfNrLinhasArquivoApoio = 0
            glfPaginaAtual = 1

            ' The text view builds its own copy of the lines, page by page, in a new temporary file.
            If glfNomeArquivoTemporario <> "" Then supExcluiArquivo(glfNomeArquivoTemporario)
            glfNomeArquivoTemporario = supGetTempFileName(supGetTempPath(), "", 0)
            supExcluiArquivo(glfNomeArquivoTemporario)

            ReDim glfMatrizPaginas(1)
            locPagina = 1

            glfArquivo = FreeFile6(0)
            FileOpen6(glfArquivo, parArquivo, OpenMode.Input, OpenAccess.Read, OpenShare.Default, -1)

            Do While Not EOF6(glfArquivo)
                VB6Methods.DoEvents6()
                If glfCancelaAbertura Then
                    FileClose6(glfArquivo)
                    glfArquivo = 0
                    Return False
                End If

                locLinha = FileLineInput6(glfArquivo)
                If Strings.Left(locLinha, 5) = CHARS_EMBARALHA_STRING Then glfArquivoCriptografado = True
                locLinha = supDesembString(locLinha)

                If InStr(1, locLinha, Chr(14) & "<BYTESIMAGEM", CompareMethod.Text) > 0 Then
                    locLendoImagem = True
                ElseIf InStr(1, locLinha, Chr(14) & "<\BYTESIMAGEM>", CompareMethod.Text) > 0 Then
                    locLendoImagem = False
                End If
                If locLendoImagem Then Continue Do

                locNrLinha += 1

                If InStr(locLinha, CHAR_QUEBRA_PAGINA) > 0 Then
                    glfTemQuebraPagina = True
                    zzzFechaPagina(locPagina, locNrLinha - 1, locComConfiguracao, locSemConfiguracao)
                    locPagina += 1
                    ReDim Preserve glfMatrizPaginas(locPagina)
                    glfMatrizPaginas(locPagina).NrLinhaInicial = locNrLinha
                    locComConfiguracao = 0
                    locSemConfiguracao = 0
                    Continue Do
                End If

                If InStr(locLinha, CHAR_IMPRESSAO) > 0 Then
                    glfArquivoConfigurado = True
                    locComConfiguracao += 1

                    If InStr(locLinha, CHAR_IMPRESSAO & "<PRN>") > 0 Then
                        glfNomeImpressora = Trim(Mid(locLinha, InStr(locLinha, "<PRN>") + 5))
                    ElseIf InStr(locLinha, CHAR_IMPRESSAO & "<ALTURA DO PAPEL>") > 0 Then
                        glfAlturaPapel = CSng(Mid(locLinha, InStrRev(locLinha, ">") + 1))
                    ElseIf InStr(locLinha, CHAR_IMPRESSAO & "<COMPRIMENTO DO PAPEL>") > 0 Then
                        glfComprimentoPapel = CSng(Mid(locLinha, InStrRev(locLinha, ">") + 1))
                    End If
                Else
                    locSemConfiguracao += 1
                    If VB6Methods.Len6(RTrim(locLinha)) > glfNrColunasFolha Then glfNrColunasFolha = VB6Methods.Len6(RTrim(locLinha))
                End If
            Loop
            zzzFechaPagina(locPagina, locNrLinha, locComConfiguracao, locSemConfiguracao)

            ' A break at the very end leaves no page after it.
            If locPagina > 1 AndAlso glfMatrizPaginas(locPagina).NrLinhaSemConfiguracao = 0 Then
                ReDim Preserve glfMatrizPaginas(locPagina - 1)
            End If

            If Not glfArquivoConfigurado Then glfMatrizPaginas(1).NrLinhaInicial = 1

            If glfTipoVisualizacao = enuTipoVisualizacao.TEXTUAL Then
                ' In the text view the sheet is measured in characters.
                glfComprimentoPapel = glfNrColunasFolha
                For locPagina = 1 To VB6ArrayMethods.UBound6(glfMatrizPaginas, 1)
                    glfNrLinhasFolha += glfMatrizPaginas(locPagina).NrLinhaSemConfiguracao
                Next locPagina
            End If

            parExibeMensagem = (glfNomeImpressora <> "")

            Me.Caption = "Visualização de Relatórios - " & glfNomeArquivoExibicao
            mskPaginaInicial.Text = "1"
            mskPaginaFinal.Text = CStr(VB6ArrayMethods.UBound6(glfMatrizPaginas, 1))

            zzzAjustaForm()
            zzzMostraOcultaBotoesBarraBotoes(True)
            zzzDisponibilizaCampos(True, 0)

            If glfTipoVisualizacao = enuTipoVisualizacao.TEXTUAL Then
                zzzMaxScroll(Int(glfNrLinhasFolha - Int(txtTexto.Height / 0.41) + 3) / glfNrLinhasSaltar)
                hsbHorizontal.Max = zzzMax(0, glfNrColunasFolha - glfNrColunasTela)
            Else
                zzzMaxScroll(0)
            End If

            Return True

        Catch ex As Exception
            If glfArquivo <> 0 Then
                FileClose6(glfArquivo)
                glfArquivo = 0
            End If
            If supTrataErro(Err, Me.Name) Then Stop
            Return False
        End Try
    End Function

    Private Sub zzzFechaPagina(ByVal parPagina As Integer, ByVal parLinhaFinal As Integer, ByVal parComConfiguracao As Integer, ByVal parSemConfiguracao As Integer)
        glfMatrizPaginas(parPagina).NrLinhaFinal = parLinhaFinal
        glfMatrizPaginas(parPagina).NrLinhaComConfiguracao = parComConfiguracao
        glfMatrizPaginas(parPagina).NrLinhaSemConfiguracao = parSemConfiguracao
        If parSemConfiguracao > glfNrLinhasPagina Then glfNrLinhasPagina = parSemConfiguracao
    End Sub

    ''' <summary>
    ''' Finds occurrence glfOcorrenciaAtual of parTexto in the report (letters compared without case) and shows it: the
    ''' page in graphic view, the line at the top (selected) in text view. parModo is PRIMEIRA_OCORRENCIA,
    ''' PROXIMA_OCORRENCIA or OCORRENCIA_ANTERIOR; when the next one is not there the current one stays. Escape stops
    ''' the search (glfCancelaPesquisa).
    ''' </summary>
    Private Sub zzzLocalizaString(ByVal parTexto As String, ByVal parModo As Short)
        Dim locArquivo As Integer
        Dim locLinha As String
        Dim locPagina As Integer = 1
        Dim locNrLinha As Integer
        Dim locContador As Integer
        Dim locPosicao As Integer
        Dim locLendoImagem As Boolean
        Dim locAchou As Boolean

        Try
            If parTexto = "" OrElse glfNomeArquivo = "" OrElse glfOcorrenciaAtual <= 0 Then Exit Sub

            glfCancelaPesquisa = False
            locArquivo = FreeFile6(0)
            FileOpen6(locArquivo, glfNomeArquivo, OpenMode.Input, OpenAccess.Read, OpenShare.Default, -1)

            Do While Not EOF6(locArquivo) And Not locAchou
                VB6Methods.DoEvents6()
                If glfCancelaPesquisa Then Exit Do

                locLinha = supDesembString(FileLineInput6(locArquivo))

                If InStr(1, locLinha, Chr(14) & "<BYTESIMAGEM", CompareMethod.Text) > 0 Then
                    locLendoImagem = True
                ElseIf InStr(1, locLinha, Chr(14) & "<\BYTESIMAGEM>", CompareMethod.Text) > 0 Then
                    locLendoImagem = False
                End If
                If locLendoImagem Then Continue Do

                If InStr(locLinha, CHAR_QUEBRA_PAGINA) > 0 Then
                    locPagina += 1
                    Continue Do
                End If
                If InStr(locLinha, CHAR_IMPRESSAO) > 0 Then Continue Do

                locNrLinha += 1
                locPosicao = InStr(1, locLinha, parTexto, CompareMethod.Text)
                Do While locPosicao > 0
                    locContador += 1
                    If locContador = glfOcorrenciaAtual Then
                        locAchou = True
                        Exit Do
                    End If
                    locPosicao = InStr(locPosicao + 1, locLinha, parTexto, CompareMethod.Text)
                Loop
            Loop

            FileClose6(locArquivo)

            If glfCancelaPesquisa Then Exit Sub

            If Not locAchou Then
                If parModo = PROXIMA_OCORRENCIA Then glfOcorrenciaAtual -= 1
                supSMsgBox(If(glfAchouNoArquivo, "Não há mais ocorrências de '" & parTexto & "'.", "A expressão '" & parTexto & "' não foi encontrada."), vbInformation)
                Exit Sub
            End If

            glfAchouNoArquivo = True
            glfPaginaPesquisaEsta = locPagina

            If glfTipoVisualizacao = enuTipoVisualizacao.GRAFICA Then
                If locPagina <> glfPaginaAtual Then zzzMostraFolha(0, glfLinhasPolegada, locPagina, glfArquivo)
            Else
                zzzPosicaoScroll(CInt(zzzMax(0, Math.Min(locNrLinha - 1, glfPropriedadesScroll.Max))))
                ' The line found is the first one shown unless the end of the scroll stopped it higher.
                Dim locInicioLinha As Integer = 0
                For locContador = locNrLinha - 1 To glfPropriedadesScroll.Value + 1 Step -1
                    locInicioLinha = InStr(locInicioLinha + 1, txtTexto.Text, vbNewLine)
                    If locInicioLinha = 0 Then Exit For
                    locInicioLinha += 1
                Next locContador
                If locPosicao - 1 - hsbHorizontal.Value >= 0 Then
                    txtTexto.SelStart = locInicioLinha + locPosicao - 1 - hsbHorizontal.Value
                    txtTexto.SelLength = VB6Methods.Len6(parTexto)
                End If
            End If

        Catch ex As Exception
            If supTrataErro(Err, Me.Name) Then Stop
        End Try
    End Sub

End Class
