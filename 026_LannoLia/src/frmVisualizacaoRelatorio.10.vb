Partial Friend Class frmVisualizacaoRelatorio
    Inherits PrilaLio.SUForm

    ' ---------------------------------------------------------------------------
    ' Constantes
    ' ---------------------------------------------------------------------------

    ' ---------------------------------------------------------------------------
    ' Variáveis globais
    ' ---------------------------------------------------------------------------

    ' ---------------------------------------------------------------------------
    ' Controles
    ' ---------------------------------------------------------------------------

    ' ---------------------------------------------------------------------------
    ' Declaração de métodos para os controles
    ' ---------------------------------------------------------------------------
    Private Sub zzzAjustaReguaLinhas(ByVal parNrLinhas As Short, ByVal parLinhaInicial As Short)
        ' Redraws the line-number ruler on picLinhas for parNrLinhas lines per inch, starting at
        ' parLinhaInicial. A value of 0 leaves the ruler hidden.
        Dim vlAlturaLinha As Single
        Dim vlComprimentoLinha As Short
        Dim vlLinha As Short

        Dim vlPI As Single

        On Error GoTo TrataErro

        ' Zera as réguas e as linhas de numeração
        picLinhas.Visible = False

        ' Quando o zoom é "Tela inteira" ou zoom 1x, não há necessidade de
        ' ajustar as réguas, pois ela sempre estará inteira e com escala 1:1
        If parNrLinhas = 0 Then GoTo Final

        ' ... Zera a régua de centímetros verticais
        picCentimetroVertical.Visible = False

        vlPI = picLinhas.Top

        ' Redimensiona as réguas de centímetros, para que ela sempre
        ' fique alinhada com a altura da página, considerando ou não o zoom
        If parLinhaInicial > 1 Then
            ' Linha inicial <> 1, então é o maior nível de linha, ou seja,
            ' o tamanho de 1 linha
            picCentimetroVertical.Height = picFilho1.Height - hsbHorizontal.Height
            picCentimetroVertical.Top = picFilho1.Top

            picLinhas.Height = picFilho1.Height - hsbHorizontal.Height
            picLinhas.Top = picFilho1.Top
        Else
            ' Nível mais alto, ou seja, ajusta tudo!
            If picFilho1.Height - hsbHorizontal.Height - MARGEMFOLHA < 0 Then
                picCentimetroVertical.Height = 0
            Else
                picCentimetroVertical.Height = picFilho1.Height - hsbHorizontal.Height - MARGEMFOLHA
            End If
            picCentimetroVertical.Top = picFilho1.Top + MARGEMFOLHA

            If picFilho1.Height - hsbHorizontal.Height - MARGEMFOLHA < 0 Then
                picLinhas.Height = 0
            Else
                picLinhas.Height = picFilho1.Height - hsbHorizontal.Height - MARGEMFOLHA
            End If
            picLinhas.Top = picFilho1.Top + MARGEMFOLHA
        End If

        vlPI = vlPI - picLinhas.Top

        ' ... Determina a escala de representação das linhas
        On Error Resume Next

        ' 99 is a marker value that makes the line step follow the largest font instead of the
        ' lines-per-inch scale.
        If parNrLinhas = 99 Then
            glfTamanhoLinha = glfAlturaMaiorFonte
        ElseIf glfZoom = enuZoom.Zoom05x Then
            ' POLEGADA divided by lines per inch gives the line height in centimetres. For
            ' example, 6 lines per inch gives 0.4233, and 0.2117 at half size. Page-width zoom
            ' uses the unscaled value, and the other zooms multiply by the numeric value of
            ' glfZoom.
            glfTamanhoLinha = POLEGADA / parNrLinhas * 0.5
        ElseIf glfZoom = enuZoom.ZoomLarguraPagina Then
            glfTamanhoLinha = POLEGADA / parNrLinhas
        Else
            glfTamanhoLinha = POLEGADA / parNrLinhas * glfZoom
        End If

        ' Any error in the scale calculation leaves glfTamanhoLinha at 0. Callers treat 0 as
        ' unknown and skip dividing by it.
        If Err.Number <> 0 Then
            glfTamanhoLinha = 0
            Err.Number = 0
        End If

        On Error GoTo TrataErro

        picLinhas.Cls()
        picLinhas.CurrentY = 0

        vlLinha = 0
        vlAlturaLinha = picLinhas.ScaleHeight
        While picLinhas.CurrentY < vlAlturaLinha
            vlLinha = vlLinha + 1
            picLinhas.CurrentX = 0.02

            If glfZoom = enuZoom.Zoom05x Then
                ' Localiza o final da linha anterior
                If VBLibrary.VB6ArrayMethods.UBound6(glfMatrizLinhas, 1) = 0 Then
                    picLinhas.CurrentY = picLinhas.CurrentY + glfTamanhoLinha
                Else
                    ' A renumeração das linhas aqui não será feita, para facilitar
                    ' o trabalho. Alem disso, a numeração de linhas também considera
                    ' o tamanho da fonte
                    If vlLinha + parLinhaInicial - 1 >= VBLibrary.VB6ArrayMethods.UBound6(glfMatrizLinhas, 1) Then
                        picLinhas.CurrentY = glfMatrizLinhas(VBLibrary.VB6ArrayMethods.UBound6(glfMatrizLinhas, 1)).AlturaAcumulada - glfMatrizLinhas(parLinhaInicial).AlturaAcumulada + glfMatrizLinhas(VBLibrary.VB6ArrayMethods.UBound6(glfMatrizLinhas, 1)).AlturaLinha * (vlLinha + parLinhaInicial - 1 - VBLibrary.VB6ArrayMethods.UBound6(glfMatrizLinhas, 1)) - 0.05
                    Else
                        ' Positions are relative to the accumulated height of parLinhaInicial, so
                        ' the first ruler line is always drawn at zero. Only the half-size view
                        ' applies the 0.05 upward shift.
                        picLinhas.CurrentY = glfMatrizLinhas(vlLinha + parLinhaInicial - 1).AlturaAcumulada - glfMatrizLinhas(parLinhaInicial).AlturaAcumulada - 0.05
                    End If
                End If

                ' Imprime a numeração de lihna de 10 em 10 (numeração maior
                If (vlLinha + parLinhaInicial - 1) \ 10 > 0 And (vlLinha + parLinhaInicial - 1) \ 10 = (vlLinha + parLinhaInicial - 1) / 10 Then
                    picLinhas.PrintLine(vlLinha + parLinhaInicial - 1)

                    ' Imprime a numeração de linhas de 5 em 5, para facilitar a visualização
                ElseIf (vlLinha + parLinhaInicial - 1) \ 5 > 0 And (vlLinha + parLinhaInicial - 1) \ 5 = (vlLinha + parLinhaInicial - 1) / 5 Then
                    picLinhas.PrintLine(" -")
                End If
            Else
                ' Localiza o final da linha anterior
                If VBLibrary.VB6ArrayMethods.UBound6(glfMatrizLinhas, 1) = 0 Then
                    picLinhas.CurrentY = picLinhas.CurrentY + glfTamanhoLinha
                Else
                    ' A renumeração das linhas aqui não será feita, para facilitar
                    ' o trabalho. Alem disso, a numeração de linhas também considera
                    ' o tamanho da fonte
                    If vlLinha + parLinhaInicial - 1 >= VBLibrary.VB6ArrayMethods.UBound6(glfMatrizLinhas, 1) Then
                        picLinhas.CurrentY = glfMatrizLinhas(VBLibrary.VB6ArrayMethods.UBound6(glfMatrizLinhas, 1)).AlturaAcumulada - glfMatrizLinhas(parLinhaInicial).AlturaAcumulada + glfMatrizLinhas(VBLibrary.VB6ArrayMethods.UBound6(glfMatrizLinhas, 1)).AlturaLinha * (vlLinha + parLinhaInicial - 1 - VBLibrary.VB6ArrayMethods.UBound6(glfMatrizLinhas, 1))
                    Else
                        picLinhas.CurrentY = glfMatrizLinhas(vlLinha + parLinhaInicial - 1).AlturaAcumulada - glfMatrizLinhas(parLinhaInicial).AlturaAcumulada
                    End If
                End If

                If vlLinha + parLinhaInicial - 1 >= 1 Then picLinhas.PrintLine(vlLinha + parLinhaInicial - 1)
            End If

            ' Imprime a linha maior com base no maior caracter
            If glfArquivo <> 0 And parNrLinhas = 99 Then
                vlComprimentoLinha = picLinhas.FontSize        ' Salva o tamanho anterior

                ' Verifica se já foi carregada esta linha em memória
                On Error Resume Next
                ' If this line has not been loaded into glfPaginaMemoria, Resume Next keeps the
                ' current font size. The saved size is restored right after either way.
                picLinhas.FontSize = glfPaginaMemoria(vlLinha + parLinhaInicial - 1).tamanhoFonte
                glfTamanhoLinha = glfAlturaMaiorFonte

                On Error GoTo TrataErro

                picLinhas.FontSize = vlComprimentoLinha       ' Volta o tamanho salvo
            End If
        End While

        ' ... Determina como serão feitas as marcações na régua de centímetros verticais
        Call zzzAjustaReguaCentimetrosVerticais(parLinhaInicial)

        ' The ruler is shown only after a full redraw, so on the error path it stays hidden.
        picLinhas.Visible = True
        GoTo Final

TrataErro:
        If supTrataErro(Err, "") Then Stop

Final:
    End Sub

    Private Sub zzzBotaoAbre()
        ' Lets the user pick a report file, then checks its signature and opens it. Cancelling
        ' restores the previous view.
        Dim vlDiretorio As String

        On Error Resume Next
        ' The whole method runs under Resume Next, and Err.Number after the dialog decides between
        ' cancel and open, so it must start at zero.
        Err.Number = 0

        picPai.Visible = False

        If glfTipoVisualizacao = enuTipoVisualizacao.GRAFICA Then
            ' ... Determina a quantidade de linhas na tela, que será utilizado
            '     como base para gerar as N linhas do relatório
            If glfTamanhoLinha = 0 Then
                glfNrLinhasTela = 0
            Else
                ' The result is stored in a Short and rounded. For example, a height of 10 with a
                ' line of 0.4233 gives 22.6, stored as 23.
                glfNrLinhasTela = picVertical.Height / glfTamanhoLinha - 1
            End If

            ' ... Determina a quantidade de colunas na tela, com base no comprimento
            '     de um caracter (obtido no load), que será utilizado como base para
            '     gerar as N colunas das linhas do relatório
            If glfComprimentoMaiorCaracter > 0 Then
                glfNrColunasTela = (hsbHorizontal.Width + fraPagina.Width) / glfComprimentoMaiorCaracter - 1
            Else
                glfNrColunasTela = 0
            End If
            ' Clear any error from the size calculations above, so that the check after ShowOpen
            ' sees only the dialog's own result. With CancelError set, pressing Cancel raises an
            ' error, and that error is how Cancel is detected.
            Err.Number = 0
        End If

        ' The current directory is saved before the dialog and restored after a file is chosen.
        ' Its first two characters give the drive, for example "C:" from "C:\Relatorios".
        vlDiretorio = CStr(VBLibrary.VB6VariantMethods.CurDir6(""))

        dlgPesquisa.DialogTitle = "Selecione o arquivo a ser aberto"
        dlgPesquisa.Filter = "Arquivos de relatório (*.rel)|*.rel|Todos os arquivos (*.*)|*.*"
        dlgPesquisa.FilterIndex = 1
        dlgPesquisa.Flags = 0
        dlgPesquisa.CancelError = True
        dlgPesquisa.ShowOpen()

        If Err.Number Then
            glfCancelaESC = False

            ' ... Se arquivo já estava aberto, quando foi selecionado este botão,
            '     volta como estava, com o arquivo aberto
            picPai.Visible = True

            ' Se não há arquivo selecionado, mantém tudo desabilitado
            If glfNomeArquivo = "" Then
                hsbHorizontal.Enabled = False
                Call zzzEnabledScroll(False)
            End If
        Else
            ' ... Esta variável serve para mostrar a mensagem antes de transferir
            '     o foco, para que o conteúdo ou posição do cursor não seja mais
            '     mostrada antes da mensagem. Este evento só acontece quando
            '     o foco é perdido de um campo para o botão acessado através do
            '     Accelerator
            glfMostrarMensagemFonte = ""

            If dlgPesquisa.FileName <> "" Then
                glfNomeArquivo = dlgPesquisa.FileName

                ' A newly opened file always starts at 1x zoom.
                glfZoom = enuZoom.Zoom1x
                Call zzzAjustaForm()
                Call zzzMostraOcultaBotoesBarraBotoes(False)
                If glfTipoVisualizacao = enuTipoVisualizacao.GRAFICA Then
                    ' ... Como a abertura de arquivos grandes pode demorar varios minutos,
                    '     desabilita todos os controles nessa hora
                    Call zzzDisponibilizaCampos(False, 0)
                End If
                glfCancelaAbertura = False

                ' Abre o arquivo escolhido
                glfNomeArquivo = dlgPesquisa.FileName
                lblPesquisando.Caption = "Abrindo..."
                panCancelaPesquisa.Visible = True
                glfCancelaESC = False

                ' Se já existe arquivo, fecha antes de abrir novo arquivo
                If glfArquivo <> 0 Then
                    VBLibrary.VB6FileMethods.FileClose6(glfArquivo)
                    glfArquivo = 0
                End If

                ' Verifica a assinatura digital do arquivo
                If zzzVerificaAssinaturaArquivo(glfNomeArquivo) Then
                    If AbreArquivo(glfNomeArquivo, False) Then
                        zzzPosicaoScroll(0)
                    End If
                End If

                ' Desabilita opção de pesquisar até a tela ser montada
                panCancelaPesquisa.Visible = False
            Else
                glfCancelaESC = False
            End If

            If glfTipoVisualizacao = enuTipoVisualizacao.GRAFICA Then
                ' ... Alinha a régua de colunas com o arquivo recém aberto,
                '     considerando a primeira coluna
                Call zzzAjustaReguaColunas(1)
            End If

            ChDrive(Strings.Left(vlDiretorio, 2))
            ChDir(vlDiretorio)

            picPai.Visible = True
        End If
    End Sub

    Private Sub zzzBotaoAumentaZoom()
        ' Steps zoom up through 0.5x, 1x, 2x, 3x and 4x. Page-width zoom goes to 1x. At 4x the
        ' method returns before any redraw.
        On Error Resume Next

        ' Screen lines and columns are measured with the line height of the zoom level being left.
        If glfTamanhoLinha = 0 Then
            glfNrLinhasTela = 0
        Else
            glfNrLinhasTela = picVertical.Height / glfTamanhoLinha - 1
        End If

        If glfComprimentoMaiorCaracter = 0 Then
            glfNrColunasTela = 0
        Else
            glfNrColunasTela = (hsbHorizontal.Width + fraPagina.Width) / glfComprimentoMaiorCaracter - 1
        End If

        ' Error trapping is turned off from here, so redraw errors are not silently skipped.
        On Error GoTo 0

        Select Case glfZoom
            Case enuZoom.Zoom05x
                glfZoom = enuZoom.Zoom1x
            Case enuZoom.Zoom1x
                glfZoom = enuZoom.Zoom2x
            Case enuZoom.Zoom2x
                glfZoom = enuZoom.Zoom3x
            Case enuZoom.Zoom3x
                glfZoom = enuZoom.Zoom4x
                ' The increase button is disabled on reaching 4x. Decreasing the zoom turns it
                ' back on.
                sbbButtonBar.ButtonEnabled("Aumenta zoom") = False
            Case enuZoom.ZoomLarguraPagina
                glfZoom = enuZoom.Zoom1x
            Case enuZoom.Zoom4x
                Exit Sub
        End Select

        Call zzzLimpaSelecao(False)

        sbbButtonBar.ButtonEnabled("Diminui zoom") = True
        sbbButtonBar.ButtonEnabled("Largura da página") = True
        sbbButtonBar.ButtonEnabled("Localiza próxima") = True
        sbbButtonBar.ButtonEnabled("Localiza") = True

        shpSombraInferior.Visible = False
        shpSombraLateral.Visible = False
        picTexto.Visible = False
        picTexto.Height = 0
        picTexto.Width = 0
        glfColunaAnterior = 0
        ' The page is rebuilt from zero size at the margin offset, with the top line and previous
        ' column matching scroll position 0.
        glfLinhaTopo = 0
        picTexto.Top = MARGEMFOLHA
        picTexto.Left = MARGEMFOLHA
        picTexto.Cls()
        picTexto.Visible = True
        Call zzzPosicaoScroll(0)
        hsbHorizontal.Value = 0

        glfLimparSelecao = False
        glfLimparString = False

        Call zzzAjustaForm()

        Call zzzMostraFolha(0, glfLinhasPolegada, glfPaginaAtual, 0)
        Call zzzAjustaReguaLinhas(glfLinhasPolegada, 1)
        Call zzzAjustaReguaColunas(1)

        shpSombraInferior.Visible = True
        shpSombraLateral.Visible = True
    End Sub

    Private Sub zzzBotaoDiminuiZoom()
        ' Steps zoom down to 0.5x, where the decrease button is disabled. Page-width zoom goes to
        ' 1x.
        On Error Resume Next

        If glfTamanhoLinha = 0 Then
            glfNrLinhasTela = 0
        Else
            glfNrLinhasTela = picVertical.Height / glfTamanhoLinha - 1
        End If

        If glfComprimentoMaiorCaracter = 0 Then
            glfNrColunasTela = 0
        Else
            glfNrColunasTela = (hsbHorizontal.Width + fraPagina.Width) / glfComprimentoMaiorCaracter - 1
        End If

        On Error GoTo 0

        Select Case glfZoom
            Case enuZoom.Zoom1x
                glfZoom = enuZoom.Zoom05x
                sbbButtonBar.ButtonEnabled("Diminui zoom") = False
            Case enuZoom.Zoom2x
                glfZoom = enuZoom.Zoom1x
            Case enuZoom.Zoom3x
                glfZoom = enuZoom.Zoom2x
            Case enuZoom.Zoom4x
                glfZoom = enuZoom.Zoom3x
            Case enuZoom.ZoomLarguraPagina
                glfZoom = enuZoom.Zoom1x
            Case enuZoom.Zoom05x
                Exit Sub
        End Select

        sbbButtonBar.ButtonEnabled("Aumenta zoom") = True
        sbbButtonBar.ButtonEnabled("Largura da página") = True
        sbbButtonBar.ButtonEnabled("Localiza próxima") = True
        sbbButtonBar.ButtonEnabled("Localiza") = True

        glfLimparSelecao = False
        glfLimparString = False

        shpSombraInferior.Visible = False
        shpSombraLateral.Visible = False
        picTexto.Visible = False
        picTexto.Height = 0
        picTexto.Width = 0
        glfColunaAnterior = 0
        glfLinhaTopo = 0
        picTexto.Top = MARGEMFOLHA
        picTexto.Left = MARGEMFOLHA
        picTexto.Cls()
        picTexto.Visible = True
        Call zzzPosicaoScroll(0)
        hsbHorizontal.Value = 0

        Call zzzAjustaForm()

        Call zzzMostraFolha(0, glfLinhasPolegada, glfPaginaAtual, 0)
        Call zzzAjustaReguaLinhas(glfLinhasPolegada, 1)
        Call zzzAjustaReguaColunas(1)

        shpSombraInferior.Visible = True
        shpSombraLateral.Visible = True
    End Sub

    Private Sub zzzBotaoExportaHTML()
        ' Asks for an HTML target file and shows the export panel without the option frame.
        Dim vlDiretorio As String

        On Error Resume Next

        If glfTipoVisualizacao = enuTipoVisualizacao.GRAFICA Then
            ' ... Determina a quantidade de linhas na tela, que será utilizado
            '     como base para gerar as N linhas do relatório
            If glfTamanhoLinha = 0 Then
                glfNrLinhasTela = 0
            Else
                glfNrLinhasTela = picVertical.Height / glfTamanhoLinha - 1
            End If

            ' ... Determina a quantidade de colunas na tela, com base no comprimento
            '     de um caracter (obtido no load), que será utilizado como base para
            '     gerar as N colunas das linhas do relatório
            If glfComprimentoMaiorCaracter = 0 Then
                glfNrColunasTela = 0
            Else
                glfNrColunasTela = (hsbHorizontal.Width + fraPagina.Width) / glfComprimentoMaiorCaracter - 1
            End If
        End If

        vlDiretorio = CStr(VBLibrary.VB6VariantMethods.CurDir6(""))

        ' ... Desabilita alguns botóes da barra de botões
        Call zzzMostraOcultaBotoesBarraBotoes(False)
        Call zzzLimpaSelecao(True)

        dlgPesquisa.DialogTitle = "Exportar o relatório para o arquivo..."
        dlgPesquisa.Filter = "Texto com formatação (*.HTM)|*.HTM"
        dlgPesquisa.DefaultExt = "HTM"
        ' The suggestion drops the last four characters of the report name. For example, "x.rel"
        ' becomes "x.HTM".
        dlgPesquisa.FileName = Strings.Left(glfNomeArquivo, VBLibrary.VB6Methods.Len6(glfNomeArquivo) - 4) & ".HTM"
        dlgPesquisa.InitDir = CStr(VBLibrary.VB6VariantMethods.CurDir6(""))
        dlgPesquisa.FilterIndex = 1
        dlgPesquisa.CancelError = True
        dlgPesquisa.Flags = 34822
        dlgPesquisa.ShowSave()

        ' Only the cancel code 32755 restores the toolbar. Any other error number goes on into the
        ' export branch.
        If Err.Number = 32755 Then
            ' ...Cancela Pesquisa
            Call zzzMostraOcultaBotoesBarraBotoes(True)
        Else
            ' Exporting over the open report is refused, and the panel is not shown.
            If dlgPesquisa.FileName = glfNomeArquivo Then
                ' Não pode exportar o arquivo sobre ele mesmo
                supSMsgBox("Não é possível realizar a exportação sobre o arquivo original.", vbExclamation)
                Call zzzMostraOcultaBotoesBarraBotoes(True)
            Else
                ' The last three characters are replaced, so the label always ends in "HTM"
                ' whatever case was typed.
                lblNomeArquivo.Caption = Strings.Left(dlgPesquisa.FileName, VBLibrary.VB6Methods.Len6(dlgPesquisa.FileName) - 3) & "HTM"
                glfTipoExportacao = enuTipoExportacao.suHTM
                panExporta.Height = 2.355
                fraOpcoes.Visible = False
                cmdGera.Top = 840
                cmdCancelaExportacao.Top = 840
                ' ... Torna os controles visiveis
                Call zzzDisponibilizaCampos(False, 0)
                panExporta.Visible = True
                Call zzzValidaFocoControles(1)
                sbbButtonBar.Cancel = False
                ChDrive(Strings.Left(vlDiretorio, 2))
                ChDir(vlDiretorio)
            End If
        End If
    End Sub

    Private Sub zzzBotaoExportaLibreOffice()
        ' Closes any running OpenOffice.org or LibreOffice desktop through automation, then asks
        ' for an SXW target file and shows the export panel with its options.
        Dim vlApp As Object
        Dim vlDiretorio As String
        Dim vlManager As Object

        On Error Resume Next

        ' Verifica se consegue desligar o programa do Openoffice.org
        If glbGenericas.LeEntradaRegistry(&H80000001, "Software\OpenOffice.org\UNO\InstallPath", "", "") <> "" Then
            vlManager = VBLibrary.VB6Methods.CreateObject6("com.sun.star.ServiceManager", "")
            vlManager.CreateInstance("com.sun.star.reflection.CoreReflection")
            vlApp = vlManager.CreateInstance("com.sun.star.frame.Desktop")
            vlApp.Terminate()
            vlManager = Nothing
            vlApp = Nothing
        End If
        ' Any error from the registry read or the automation calls stops the export with this
        ' message.
        If Err.Number Then supSMsgBox("LibreOffice não está instalado no computador ou a sua instalação está corrompida.", vbExclamation) : GoTo Final

        ' The line count is computed in every view mode here, unlike the column count.
        If glfTamanhoLinha = 0 Then
            glfNrLinhasTela = 0
        Else
            glfNrLinhasTela = picVertical.Height / glfTamanhoLinha - 1
        End If
        If glfTipoVisualizacao = enuTipoVisualizacao.GRAFICA Then
            If glfComprimentoMaiorCaracter = 0 Then
                glfNrColunasTela = 0
            Else
                glfNrColunasTela = (hsbHorizontal.Width + fraPagina.Width) / glfComprimentoMaiorCaracter - 1
            End If
        Else
            ' The text view derives its column count from the txtTexto width with a fixed divisor,
            ' not from glfComprimentoMaiorCaracter.
            glfNrColunasTela = txtTexto.Width / 0.18836
        End If

        ' ... Determina o nome do arquivo para o arquivo a ser exportado
        Call zzzMostraOcultaBotoesBarraBotoes(False)
        vlDiretorio = CStr(VBLibrary.VB6VariantMethods.CurDir6(""))

        dlgPesquisa.DialogTitle = "Exportar o relatório para o arquivo..."
        dlgPesquisa.Filter = "LibreOffice (*.SXW)|*.SXW"
        dlgPesquisa.DefaultExt = "SXW"
        dlgPesquisa.FileName = Strings.Left(glfNomeArquivo, VBLibrary.VB6Methods.Len6(glfNomeArquivo) - 4) & ".SXW"
        dlgPesquisa.InitDir = CStr(VBLibrary.VB6VariantMethods.CurDir6(""))
        dlgPesquisa.FilterIndex = 1
        dlgPesquisa.CancelError = True
        dlgPesquisa.Flags = 34822
        dlgPesquisa.ShowSave()

        If Err.Number = 32755 Then
            Call zzzMostraOcultaBotoesBarraBotoes(True)
        Else
            If dlgPesquisa.FileName = glfNomeArquivo Then
                ' Não pode exportar o arquivo sobre ele mesmo
                supSMsgBox("Não é possível realizar a exportação sobre o arquivo original.", vbExclamation)
                Call zzzMostraOcultaBotoesBarraBotoes(True)
            Else
                ' Faz a exportação
                Call zzzLimpaSelecao(True)
                lblNomeArquivo.Caption = Strings.Left(dlgPesquisa.FileName, VBLibrary.VB6Methods.Len6(dlgPesquisa.FileName) - 3) & "SXW"
                glfTipoExportacao = enuTipoExportacao.suSXW
                panExporta.Height = 3.836
                cmdGera.Enabled = True
                chkExportarLinhasBranco.Enabled = True
                ' Mostra os controles
                chkExportarCabecalhoRodape.Enabled = True
                ' Only the SXW export shows the options frame, so its buttons sit lower than in
                ' the HTML panel.
                fraOpcoes.Visible = True
                cmdGera.Top = 1680
                cmdCancelaExportacao.Top = 1680
                Call zzzDisponibilizaCampos(False, 0)
                sbbButtonBar.Cancel = False
                panExporta.Visible = True
                Call zzzValidaFocoControles(1)
                ChDrive(Strings.Left(vlDiretorio, 2))
                ChDir(vlDiretorio)
            End If
        End If

Final:
    End Sub

End Class
