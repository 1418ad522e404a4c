' Prepares the shared report-printing state before a report's pages are produced.
' supInicializaRelatorio is the entry point: it clears the previous run's globals, marks a report
' as running, reads the report's parameters and then hands off to supInicializaAmbiente
' (interactive, with a cancel form) or to supInicializaAmbienteSilencioso (driven by a
' clsConfiguracaoRelatorio). The silent path picks the output target (printer, PDF printer or disk
' file), resolves margins, orientation, fonts, copies and background image, and opens the output
' file when needed. supInicializaLinhasTabelas and supLeEquivalencia are helpers it calls along
' the way. Any failure goes through FimErro, which undoes the running flag, the output file and
' the default printer.
Option Strict Off
Option Explicit On

Imports Newtonsoft.Json
Imports LannoLia.Controles
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports VBLibrary
Imports VB = Microsoft.VisualBasic

Partial Public Module modSUPRINT
    ''' <summary>
    ''' Returns True once the printer or file output is ready. Returns False when ConfiguraSaida
    ''' signals 99, when no fonts exist, when a font check fails or when an error occurs. Every
    ''' early exit after the copy count is changed restores it from glfNrCopias.
    ''' </summary>
    Public Function supInicializaAmbienteSilencioso(parNumeroRelatorio As Short, parParametros As String, parConfiguracaoRelatorio As clsConfiguracaoRelatorio) As Boolean
        Dim strTemp As String = ""
        Dim objImpressoraPDF As clsImpressoraPDF
        Dim templateOriginal As String = ""

        On Error GoTo ErrorHandler
        supInicializaAmbienteSilencioso = True


        ' An empty SaidaPadrao inherits the report's configured output; the stored value 3 is
        ' mapped to the PDF printer output type.
        If parConfiguracaoRelatorio.SaidaPadrao = VB6VariantMethods.Empty6 Then
            If glfParametrosRelatorio.inSaidaRelatorio = 3 Then
                parConfiguracaoRelatorio.SaidaPadrao = enuTipoSaidaImpressao.suImpressoraPDF
            Else
                parConfiguracaoRelatorio.SaidaPadrao = glfParametrosRelatorio.inSaidaRelatorio
            End If
        End If

        ' The PDF printer replaces the global Impressora here, so the DeviceName, PaperSize and
        ' FontCount reads below all act on it.
        If parConfiguracaoRelatorio.SaidaPadrao = enuTipoSaidaImpressao.suImpressoraPDF Then
            objImpressoraPDF = New clsImpressoraPDF()
            objImpressoraPDF.Arquivo = zzzObtemCaminhoPDF(parConfiguracaoRelatorio)
            objImpressoraPDF.Titulo = glfParametrosRelatorio.nmRelatorio
            objImpressoraPDF.AbrirAposGerarPDF = parConfiguracaoRelatorio.AbrirDocumentoPDFAposGerar
            objImpressoraPDF.AssinaDocumento = glfParametrosRelatorio.inUtilizaAssinatura
            objImpressoraPDF.Inicializa()
            Impressora = objImpressoraPDF
        End If

        glfFimPagina = False
        glfCabecalhoLinhaDetalhe = ""
        glfTitulo = ""
        glfCabecalho1 = ""
        glfCabecalho2 = ""
        glfNumeroFile = 0
        glbNomeArquivoDisco = ""
        glbOrientacao = 0
        glbNumeroLinha = 1
        glbNumeroPagina = 0

        ' Physical output needs at least one installed printer; the PDF printer does not.
        If Not supEhImpressoraPDF() Then
            If VisualBasic6_Support.Printers6.Count = 0 Then
                Err.Raise(vbObjectError, , "Não foi possível executar a impressão pois não existe impressora configurada para o seu equipamento. " & vbCr & "Favor configurá-la através da função de configuração de impressoras do Windows.")
            End If
        End If

        glfNomeImpressora = Impressora.DeviceName

        glbSaltouPagina = parNumeroRelatorio
        ' Margins passed in the parameter string as <MS:/<ME: tags are applied by supTrataMargens
        ' before this call and are not overwritten here.
        If Not supInStr(parParametros, "<MS:") Then
            glbMargemSuperior = glfParametrosRelatorio.vlMargemSuperior
        End If

        If Not supInStr(parParametros, "<ME:") Then
            glbMargemEsquerda = glfParametrosRelatorio.vlMargemEsquerda
        End If

        If parConfiguracaoRelatorio Is Nothing Then
            parConfiguracaoRelatorio = New clsConfiguracaoRelatorio()
            parConfiguracaoRelatorio.NomeArquivo = "Relatorio"
        End If

        If parConfiguracaoRelatorio.CodigoRelatorio = 0 Then
            parConfiguracaoRelatorio.CodigoRelatorio = parNumeroRelatorio
        End If

        If parConfiguracaoRelatorio.NomeArquivo = "" Then
            If glfParametrosRelatorio.dsNomeArquivo <> "" Then
                parConfiguracaoRelatorio.NomeArquivo = glfParametrosRelatorio.dsNomeArquivo
            End If
        End If

        If glfParametrosRelatorio.dsCaminhoFigura <> "" Then
            parConfiguracaoRelatorio.EnderecoPanoFundo = glfParametrosRelatorio.dsCaminhoFigura
        End If

        If glfParametrosRelatorio.tmPapel <> 0 Then
            ' A paper size the driver rejects is ignored rather than aborting the report.
            On Error Resume Next
            Impressora.PaperSize = glfParametrosRelatorio.tmPapel
            On Error GoTo ErrorHandler
        End If

        ' Orientation 0 means not yet chosen. inOrientacao 0 follows the printer's current
        ' orientation (1 = portrait), 1 forces portrait and 2 forces landscape.
        If CInt(parConfiguracaoRelatorio.Orientacao) = 0 Then
            If glfParametrosRelatorio.inOrientacao = 0 Then
                If Impressora.Orientation = 1 Then
                    glbOrientacao = enuOrientacao.suRetrato
                Else
                    glbOrientacao = enuOrientacao.suPaisagem
                End If
            ElseIf glfParametrosRelatorio.inOrientacao = 1 Then
                glbOrientacao = enuOrientacao.suRetrato
            ElseIf glfParametrosRelatorio.inOrientacao = 2 Then
                glbOrientacao = enuOrientacao.suPaisagem
            End If

            parConfiguracaoRelatorio.Orientacao = glbOrientacao
        End If

        ' -1 marks a margin the caller left unset, so the resolved global margin is used.
        If parConfiguracaoRelatorio.LinhasMargemSuperior = -1 Then
            parConfiguracaoRelatorio.LinhasMargemSuperior = glbMargemSuperior
        End If

        If parConfiguracaoRelatorio.EspacosMargemEsquerda = -1 Then
            parConfiguracaoRelatorio.EspacosMargemEsquerda = glbMargemEsquerda
        End If

        If Trim(glfParametrosRelatorio.dsCaminhoFigura) <> "" Then
            parConfiguracaoRelatorio.ImprimePanoFundo = glfParametrosRelatorio.inImprimePanoFundo
        Else
            parConfiguracaoRelatorio.ImprimePanoFundo = False
        End If

        ' ImprimeAcentuacao 2 means inherit the report's own accentuation setting.
        If parConfiguracaoRelatorio.ImprimeAcentuacao = 2 Then
            parConfiguracaoRelatorio.ImprimeAcentuacao = glfParametrosRelatorio.inImprimeAcentuacao
        End If

        glbSaltouPagina = 0
        glbNomeArquivoDisco = ""

        ' ConfiguraSaida fills glbNomeArquivoDisco and glbFontName with encoded strings that are
        ' decoded below. glbSaltouPagina is reset to 0 just above so that a 99 left in it
        ' afterwards can be read as a cancel.
        parConfiguracaoRelatorio.ConfiguraSaida(glbDefinicaoAtributosImpressora, glbImprimeRelatorioPCL,
                                          glbNomeArquivoDisco, glbOrientacao, glbFontName, parParametros)

        If glbSaltouPagina = 99 Then
            supInicializaAmbienteSilencioso = False
            Exit Function
        End If

        ' glbFontName arrives as two digits of top margin, two digits of left margin and then the
        ' name. For example, "0305Modelo" gives top 3, left 5 and name "Modelo".
        glbMargemSuperior = Val(Left(glbFontName, 2))
        glbMargemEsquerda = Val(Mid(glbFontName, 3, 2))
        glbFontName = Mid(glbFontName, 5)

        glfOrientacao = 0

        ' The printer's orientation attribute is rewritten only when it can be read: 1 for
        ' portrait, 2 for landscape.
        If supLeUnicoAtributoImpressora(glbFontName, 1, glfOrientacao) Then
            supGravaUnicoAtributoImpressora(glbFontName, 1S, If(glbOrientacao = enuOrientacao.suRetrato, 1S, 2S))
        End If

        If glfParametrosRelatorio.inTrueGrid = "S" Then
            supRetiraEventos()
        End If

        ' The first six characters of glbNomeArquivoDisco are flags. Char 1: "I" = printer (1),
        ' "4" = output 4, anything else = file (2). Char 2: "S" turns on preview for file output.
        ' Char 3: "N" turns off accents. Char 4: "N" drops the background image. Chars 5-6: number
        ' of copies.
        glfVisualizaRelatorio = False
        If VB.Mid(glbNomeArquivoDisco, 1, 1) = "I" Then
            glfParametrosRelatorio.inSaidaRelatorio = 1
        ElseIf VB.Mid(glbNomeArquivoDisco, 1, 1) = "4" Then
            glfParametrosRelatorio.inSaidaRelatorio = 4
        Else
            glfParametrosRelatorio.inSaidaRelatorio = 2
            If VB.Mid(glbNomeArquivoDisco, 2, 1) = "S" Then
                glfVisualizaRelatorio = True
            End If
        End If


        glfAcentuacao = Not (VB.Mid(glbNomeArquivoDisco, 3, 1) = "N")

        If Trim(glfParametrosRelatorio.dsCaminhoFigura) <> "" Then
            If VB.Mid(glbNomeArquivoDisco, 4, 1) = "N" Then
                glfParametrosRelatorio.dsCaminhoFigura = ""
                glfImprimePanoFundo = False
            Else
                glfImprimePanoFundo = True
            End If
        Else
            glfImprimePanoFundo = False
        End If


        ' For example, "ASSN02C:\r.txt" gives file output with preview, accents on, no background,
        ' copies "02" and the file name "C:\r.txt".
        glfParametrosRelatorio.nrCopias = VB.Mid(glbNomeArquivoDisco, 5, 2)
        glbNomeArquivoDisco = VB.Right(glbNomeArquivoDisco, VB6Methods.Len6(glbNomeArquivoDisco) - 6)

        ' PCL output always goes to a fresh temporary .PRN file without preview. The PCL sequence
        ' is read from storage only if the caller did not pass one.
        If glbImprimeRelatorioPCL Then
            glfParametrosRelatorio.inSaidaRelatorio = 2
            glfVisualizaRelatorio = False
            strTemp = modGenericas.supGetTempPath()
            glbNomeArquivoDisco = modGenericas.supGetTempFileName(strTemp, "PRN", 0)
            If Not supInStr(UCase(parParametros), "<SEQUENCIASPCL:") Then
                glbSequenciaPCL = supLeSequenciaPCL(parNumeroRelatorio, 0)
            End If
        End If

        ' A background image is dropped for PCL output or when the image file is not found.
        If glfImprimePanoFundo Then
            If glbImprimeRelatorioPCL Then
                glfParametrosRelatorio.dsCaminhoFigura = ""
                glfImprimePanoFundo = False
            End If

            If glfParametrosRelatorio.dsCaminhoFigura <> "" Then
                If Not supArquivoExiste(glfParametrosRelatorio.dsCaminhoFigura) Then
                    glfParametrosRelatorio.dsCaminhoFigura = ""
                    glfImprimePanoFundo = False
                End If
            End If
        End If

        templateOriginal = glbFontName

        ' The printer's current copy count is saved before it is changed, so
        ' zzzAlteraNumeroCopias(glfNrCopias) can restore it on every failure exit below.
        glfDesconsiderarCopias = supInStr(parParametros, DESCONSIDERAR_COPIAS)

        If (glfParametrosRelatorio.inSaidaRelatorio = 1 And (Not glfDesconsiderarCopias)) Then
            glfNrCopias = Impressora.Copies

            zzzAlteraNumeroCopias(glfParametrosRelatorio.nrCopias)

        End If

        If Impressora.FontCount = 0 Then
            supSMsgBox("Não existem fontes cadastradas para esta impressora.", 16)
            zzzAlteraNumeroCopias(glfNrCopias)
            supInicializaAmbienteSilencioso = False
            Exit Function
        End If

        glfFonteDefault = glfParametrosRelatorio.dsFonteDados
        glfTamanhoFonteDefault = CShort(glfParametrosRelatorio.nrTamanhoFonteDados)

        ' The configured font may be swapped for a printer-specific equivalent before it is
        ' verified.
        If Not supLeEquivalencia(glfFonteDefault, glfTamanhoFonteDefault) Then
            GoTo ErrorHandler
        End If

        glbDiferencaSaltoLinha = 0

        If glfParametrosRelatorio.inSaidaRelatorio = 1 Then
            If Not supVerificaFonte(glfFonteDefault, glfTamanhoFonteDefault) Then
                zzzAlteraNumeroCopias(glfNrCopias)
                supInicializaAmbienteSilencioso = False
                Exit Function
            End If
        ElseIf (glfParametrosRelatorio.inSaidaRelatorio = 2 Or glfParametrosRelatorio.inSaidaRelatorio = 4) Then
            If Not supVerificaFonte(glfFonteDefault, glfTamanhoFonteDefault) Then
                zzzAlteraNumeroCopias(glfNrCopias)
                supInicializaAmbienteSilencioso = False
                Exit Function
            End If

            parConfiguracaoRelatorio.EnderecoArquivoREL = glbNomeArquivoDisco

            glfNumeroFile = VB6FileMethods.FreeFile6(0)

            ' If appending fails, the file is deleted and opened once more. A failed delete raises
            ' a clear error instead of retrying.
            On Error Resume Next
            VB6FileMethods.FileOpen6(glfNumeroFile, glbNomeArquivoDisco, OpenMode.Append, OpenAccess.Default, OpenShare.Default, -1)
            If Err.Number <> 0 Then
                Err.Clear()
                Kill(glbNomeArquivoDisco)
                If Err.Number <> 0 Then
                    On Error GoTo ErrorHandler
                    Err.Raise(vbObjectError, , "Erro na criação do arquivo de saída.")
                End If
                On Error GoTo ErrorHandler
                VB6FileMethods.FileOpen6(glfNumeroFile, glbNomeArquivoDisco, OpenMode.Append, OpenAccess.Default, OpenShare.Default, -1)
            End If

            On Error GoTo ErrorHandler

            ' When the file already holds output, a form feed separates this report from what came
            ' before.
            If VB6FileMethods.LOF6(glfNumeroFile) > 0 Then
                zzzPrint((glfNumeroFile), ControlChars.FormFeed)
            End If

            ' Chr(14)-prefixed marker lines record the report title (<T>) and the template name
            ' (<PRN>) at the start of this report's output.
            If glfNumeroFile <> 0 Then
                zzzPrint((glfNumeroFile), Chr(14) & "<T>" & glfParametrosRelatorio.nmRelatorio)
                zzzPrint((glfNumeroFile), Chr(14) & "<PRN>" & templateOriginal)
            End If
        End If

        supInicializaLinhasTabelas(parParametros)

        ' glbFontName is cleared once its margin and template parts have been consumed.
        glbFontName = ""

        If Not zzzVerificaFontes(enuVerificacaoFonte.suVerificaTudo) Then
            zzzAlteraNumeroCopias(glfNrCopias)
            supInicializaAmbienteSilencioso = False
            Exit Function
        End If

        Dim lngScaleMode As Short


        ' For printer output, the background image's position and size are checked in millimetres
        ' (ScaleMode 6). The scale mode is restored afterwards.
        If glfParametrosRelatorio.dsCaminhoFigura <> "" And glfParametrosRelatorio.inSaidaRelatorio = 1 Then
            lngScaleMode = Impressora.ScaleMode
            Impressora.ScaleMode = 6

            ' An image whose origin lies outside the page is dropped entirely.
            If CSng(glfParametrosRelatorio.vlCoordenadaXFigura) > Impressora.ScaleWidth Then
                glfParametrosRelatorio.dsCaminhoFigura = ""
            End If

            If glfParametrosRelatorio.dsCaminhoFigura <> "" Then
                If CSng(glfParametrosRelatorio.vlCoordenadaYFigura) > Impressora.ScaleHeight Then
                    glfParametrosRelatorio.dsCaminhoFigura = ""
                End If
            End If

            If glfParametrosRelatorio.dsCaminhoFigura <> "" Then
                ' An image that overflows the page is shrunk to fit. For example, ScaleWidth 210
                ' with X 150 and width 100 becomes width 60.
                If CSng(glfParametrosRelatorio.vlCoordenadaXFigura + glfParametrosRelatorio.vlComprimentoFigura) > Impressora.ScaleWidth Then
                    glfParametrosRelatorio.vlComprimentoFigura = Impressora.ScaleWidth - CSng(glfParametrosRelatorio.vlCoordenadaXFigura)
                End If

                If CSng(glfParametrosRelatorio.vlCoordenadaYFigura + glfParametrosRelatorio.vlAlturaFigura) > Impressora.ScaleHeight Then
                    glfParametrosRelatorio.vlAlturaFigura = Impressora.ScaleHeight - CSng(glfParametrosRelatorio.vlCoordenadaYFigura)
                End If
            End If
            Impressora.ScaleMode = lngScaleMode
        End If


        Exit Function

' The progress display is hidden only outside the desktop environment, and the function always
' returns False from here.
ErrorHandler:
        If Not supAmbienteDesktop() Then
            supEscondeProgresso()
        End If

        If supTrataErro(Err, "") Then Stop
        supInicializaAmbienteSilencioso = False
    End Function

    ''' <summary>
    ''' Copies the title and header lines from the report parameters, expanding macros in each with
    ''' the parameter string. It also sets lines per page, the grid flag and the column array.
    ''' </summary>
    Sub supInicializaLinhasTabelas(parParametros As String)
        Try

            If glfParametrosRelatorio.dsTitulo <> "" Then
                glfTitulo = glfParametrosRelatorio.dsTitulo
                supVerificaMacro(parParametros, glfTitulo)
            End If

            If glfParametrosRelatorio.dsCabecalhoLinha1 <> "" Then
                glfCabecalho1 = glfParametrosRelatorio.dsCabecalhoLinha1
                supVerificaMacro(parParametros, glfCabecalho1)
            End If

            If glfParametrosRelatorio.dsCabecalhoLinha2 <> "" Then
                glfCabecalho2 = glfParametrosRelatorio.dsCabecalhoLinha2
                supVerificaMacro(parParametros, glfCabecalho2)
            End If

            ' A value of 0 leaves the previous lines-per-page setting unchanged.
            If glfParametrosRelatorio.nrLinasPorPagina <> 0 Then
                glfLinhasPorPagina = glfParametrosRelatorio.nrLinasPorPagina
            End If

            ' CShort(True) is -1, so any inGrade other than "N" gives -1 and a detail line size of
            ' 1, while "N" gives 0 and 0.
            glfLinhasNaPrinter = CShort(glfParametrosRelatorio.inGrade <> "N")
            glfTamanhoLinhaDetalhe = If(glfLinhasNaPrinter = 0, 0, 1)


            If glfParametrosRelatorio.nrColunasLinha > 0 And glfParametrosRelatorio.cdRelatorio <> Nothing Then
                ' Index 0 of glbColunas is left empty; columns 1 to nrColunasLinha each get a new
                ' clsColunas.
                ReDim glbColunas(0 To glfParametrosRelatorio.nrColunasLinha)

                Dim intIndice As Short

                For intIndice = 1 To VB6ArrayMethods.UBound6(glbColunas, 1)
                    glbColunas(intIndice) = New clsColunas
                Next
            End If

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Starts a report run. Returns True after headers are printed and glbSaltouPagina is set to
    ''' -1. Returns False through FimErro, which clears glfRelatorioExecutando so a later report can
    ''' start.
    ''' </summary>
    Public Function supInicializaRelatorio(parNumeroRelatorio As Short, parParametros As String, Optional parConfiguracaoRelatorio As clsConfiguracaoRelatorio = Nothing) As Boolean

        Dim intExibeForm As Short
        Dim strNomeArquivo As String = ""
        Dim tipoOrientacao As Integer = 0

        On Error GoTo L1
        ' Any PDF printer left by a previous run is replaced with a standard printer object; the
        ' silent path installs a new PDF printer when it is needed.
        If supEhImpressoraPDF() Then
            Impressora = New clsImpressoraClass()
        End If

        glbSequenciaPCL = ""
        glbFaceImpressao = enuFaceImpressao.suFrente
        glfImpressaoFrenteVerso.Habilitada = False
        glfImpressaoFrenteVerso.MacroFrente = ""
        glfImpressaoFrenteVerso.MacroVerso = ""
        glfImpressaoFrenteVerso.VersoFixo = False


        ' Only one report may run at a time; glfRelatorioExecutando is set to True further down.
        If glfRelatorioExecutando Then
            supSMsgBox("Já existe um relatório sendo impresso ou gerado. Relatório cancelado.", 48)
            supInicializaRelatorio = False
            Exit Function
        End If


        ' Printer attribute definitions are cleared unless a caller activated them for this run.
        ' Outside the desktop environment, an active orientation of 2 becomes landscape and
        ' anything else becomes portrait. The activation is consumed on every call.
        If Not glbDefinicaoAtributosImpressoraAtiva Then
            With glbDefinicaoAtributosImpressora
                .nrAlturaPapel = VB6VariantMethods.Empty6
                .nrComprimentoPapel = VB6VariantMethods.Empty6
                .nrCopias = VB6VariantMethods.Empty6
                .nrCores = VB6VariantMethods.Empty6
                .nrOrientacao = VB6VariantMethods.Empty6
                .nrOrigemPapel = VB6VariantMethods.Empty6
                .nrTipoPapel = VB6VariantMethods.Empty6
            End With
        ElseIf Not supAmbienteDesktop() Then
            tipoOrientacao = If(glbDefinicaoAtributosImpressora.nrOrientacao = 2S, enuOrientacao.suPaisagem,
                   enuOrientacao.suRetrato)
        End If

        glbDefinicaoAtributosImpressoraAtiva = False


        glbRelatorioCancelado = False
        glbNaoExibirMensagemEstouroLinha = False


        If glfRelatorioExecutando Then
            supSMsgBox("Já existe um relatório sendo impresso ou gerado. Relatório cancelado.", 48)
            supInicializaRelatorio = False
            Exit Function
        End If

        intExibeForm = 0

        glfFaceImpressao = enuFaceImpressao.suFrente
        glfFontName = ""
        glfFontSize = 0
        glfFonteTrocada = ""
        glfFonteAvisadaPDF = ""
        glbImprimeRelatorioPCL = False
        glfImprimePanoFundo = False
        glfNrCopias = 0
        glfNumeroFile = 0
        glfRelatorioExecutando = True
        glfTamanhoPapel = 0

        If supInStr(parParametros, "<SEQUENCIASPCL:") Then
            ' Extracts the text between "<SEQUENCIASPCL:" and the next ">". For
            ' "<SEQUENCIASPCL:ABC>", the tag starts at 1, the text at 16 and ">" is at 19, so the
            ' length is 19 - 1 - 15 = 3, giving "ABC".
            glfSequenciaPCL = Mid(parParametros, InStr(UCase(parParametros), "<SEQUENCIASPCL:") + 15,
                                  InStr(InStr(UCase(parParametros), "<SEQUENCIASPCL:") + 15, parParametros, ">") -
                                  InStr(UCase(parParametros), "<SEQUENCIASPCL:") - 15)
        Else
            glfSequenciaPCL = ""
        End If

        glbImprimeRelatorioPCL = Not supInStr(parParametros, NUNCA_IMPRIME_PCL)

        glbNuncaFazComposicao = supInStr(parParametros, NUNCA_FAZ_COMPOSICAO)

        If supDataAtualExpirada() Then
            GoTo FimErro
        End If

        ' The default printer name is recorded, ignoring errors, so that FimErro can restore it.
        ' ScaleMode 1 sets twips.
        On Error Resume Next

        Err.Number = 0
        glfNmImpressoraPadrao = ""

        glfNmImpressoraPadrao = Impressora.DeviceName

        Impressora.ScaleMode = 1

        On Error GoTo L1
        If Not supLeParametrosRelatorio(parNumeroRelatorio) Then
            GoTo FimErro
        End If


        supTrataMargens(parParametros)

        ' Except para Desktop
        If Not supAmbienteDesktop() Then
            If tipoOrientacao = 0 Then
                tipoOrientacao = supOrientacaoRelatorio()
            End If

            If glfParametrosRelatorio.inIntegradoGD Then
                If supFMsgBox("Envia para assinatura eletrônica ?", vbQuestion, 0) = vbYes Then
                    ' Signers are loaded from storage only when none are already held in
                    ' glfAssinantes.
                    Dim isAssinantesPopulated As Boolean = glfAssinantes.Count > 0
                    If Not isAssinantesPopulated Then
                        modAcessoDados.xxxConsulta_Usuario_IJ_SU_Assinante(glfParametrosRelatorio.cdRelatorio,
                                                                           glfAssinantes)
                    End If

                    clrAssinantesGD.MostraJanela(glfParametrosRelatorio.cdRelatorio, glfAssinantes)
                End If
            End If

            supMostraProgresso("Processando a impressão.", "Aguarde.")
            parConfiguracaoRelatorio = New clsConfiguracaoRelatorio()
            parConfiguracaoRelatorio.CodigoRelatorio = parNumeroRelatorio
            parConfiguracaoRelatorio.NomeArquivo = "rel-" + supGeraGUID() + ".pdf"
            parConfiguracaoRelatorio.EnderecoArquivo = modGenericas.supGetTempPath()
            parConfiguracaoRelatorio.SaidaPadrao = enuTipoSaidaImpressao.suImpressoraPDF
            parConfiguracaoRelatorio.Orientacao = tipoOrientacao
        End If

        ' With no configuration, the interactive setup runs and the cancel form is shown.
        ' intExibeForm records that the form must be unloaded if the run fails.
        If parConfiguracaoRelatorio Is Nothing Then
            If Not (supInicializaAmbiente(parNumeroRelatorio, parParametros)) Then
                GoTo FimErro
            End If

            VB6Methods.Load6(frmCancelaRelatorio)

            frmCancelaRelatorio.lblnmRelatorio.Caption = Trim(glfParametrosRelatorio.nmRelatorio)
            frmCancelaRelatorio.lblPrimeiraLinha(0).Caption = "Gerando a página 1 do relatório"

            If glfParametrosRelatorio.inSaidaRelatorio = 1 Then
                frmCancelaRelatorio.lblPrimeiraLinha(1).Caption = "na Impressora"
                frmCancelaRelatorio.lblPrimeiraLinha(2).Caption = Impressora.DeviceName
            Else
                frmCancelaRelatorio.lblPrimeiraLinha(1).Caption = "no Arquivo"

                strNomeArquivo = glbNomeArquivoDisco
                strNomeArquivo = Path.GetFileName(glbNomeArquivoDisco)
                frmCancelaRelatorio.lblPrimeiraLinha(2).Caption = strNomeArquivo
            End If

            supRetiraEventos()

            ' A failure to show the cancel form does not stop the report.
            On Error Resume Next

            frmCancelaRelatorio.Show(0, Nothing)
            On Error GoTo L1

            frmCancelaRelatorio.Refresh()
            frmCancelaRelatorio.lblnmRelatorio.Refresh()

            frmCancelaRelatorio.lblPrimeiraLinha(0).Refresh()
            frmCancelaRelatorio.lblPrimeiraLinha(1).Refresh()
            frmCancelaRelatorio.lblPrimeiraLinha(2).Refresh()
            frmCancelaRelatorio.lblPrimeiraLinha(3).Refresh()
            frmCancelaRelatorio.cmdCancela.Refresh()
            intExibeForm = -1
        Else
            If Not (supInicializaAmbienteSilencioso(parNumeroRelatorio, parParametros, parConfiguracaoRelatorio)) Then
                GoTo FimErro
            End If
        End If

        glbInicioImpressao = Now

        supParametrosColunas(parNumeroRelatorio)

        If glfParametrosRelatorio.nrColunasLinha > 0 Then
            supMontaCabecalhoDetalhe()
        End If

        supTrataParametrosRelatorio(parParametros)

        ' For outputs other than 4, text is drawn without filling its background. SetBkMode mode 1
        ' is TRANSPARENT in the Win32 API.
        If glfParametrosRelatorio.inSaidaRelatorio <> 4 Then
            Impressora.FontTransparent = True
            ' Set as Transparent
            SetBkMode(Impressora.hDC, 1)

        End If

        supImprimeCabecalhos()

        glbSaltouPagina = -1

        supInicializaRelatorio = True
        Exit Function
        ' Cancelar relatório
FimErro:

        supMouseDefault()
        ' Fecha frmCancelaRelatório
        If intExibeForm Then
            VB6Methods.Unload6(frmCancelaRelatorio)
        End If

        If glfNumeroFile > 0 Then
            VB6FileMethods.FileClose6(glfNumeroFile)
        End If

        glfNumeroFile = -1

        If glfNmImpressoraPadrao <> "" Then
            If Not supTornaImpressoraPadrao(glfNmImpressoraPadrao) Then
                supSMsgBox("Não foi possível determinar a impressora cadastrada como padrão.", 48)
            End If
        End If

        glfRelatorioExecutando = False
        supInicializaRelatorio = False

        Exit Function
' Errors are reported and then fall into the same cleanup as a cancelled run.
L1:
        If supTrataErro(Err, "") Then Stop

        GoTo FimErro
    End Function

    ''' <summary>
    ''' Replaces parFonte and parTamanho in place with the font configured for the current printer
    ''' name. When no equivalence row exists, both are left unchanged and True is still returned.
    ''' False is returned only when the lookup or its reading fails.
    ''' </summary>
    Function supLeEquivalencia(ByRef parFonte As String, ByRef parTamanho As Single) As Boolean
        Dim objEquivalencia As New clsContainer

        Try
            If Not xxxConsulta_EquivalenciaFontesImpressora_Configurado(Trim(glfNomeImpressora), Trim(parFonte), parTamanho, objEquivalencia) Then supLeEquivalencia = False : Exit Function

            If Not objEquivalencia.EOF Then
                parFonte = objEquivalencia.Fields("nmFonteConfigurado").AsString
                parTamanho = objEquivalencia.Fields("nrTamanhoFonteConfigurado").AsDouble
            End If

            supLeEquivalencia = True
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
            supLeEquivalencia = False
        End Try
    End Function
End Module
