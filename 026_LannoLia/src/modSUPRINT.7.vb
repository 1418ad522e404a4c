' Prepares the shared print state for one report run and returns True only when output can start.
' It resets the page and header globals and requires an installed printer. It fills in and shows,
' or auto-confirms, frmConfiguracoesRelatorio, then reads the user's choices back from packed
' strings in glbFontName and glbNomeArquivoDisco. From these it sets printer or file output,
' preview, accents, copies and the background figure, opens the output file when needed, and
' checks fonts. Failure paths restore the printer copy count where they can and return False;
' errors after the output file opens go through finaliza_erro, which closes it.
Imports VBLibrary

Partial Public Module modSUPRINT

    Public Function supInicializaAmbiente(ByVal parNumeroRelatorio As Short, ByVal parParametros As String) As Boolean
        Dim lcNumeroFormulario As Short
        Dim lcDiretorioTemporario As String
        Dim lcFonteLocal As String
        Dim lcParametroEspecial As String
        lcDiretorioTemporario = ""
        lcFonteLocal = ""
        lcParametroEspecial = ""
        ' Any runtime error up to the file open jumps to trata_erro. The result starts as True,
        ' and every early exit below sets it to False first.
        On Error GoTo trata_erro
        supInicializaAmbiente = True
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
        ' The signer list survives only when the caller passes the NAO_EDITA_ASSINANTES flag;
        ' otherwise it is emptied before the dialog can edit it.
        If Not supInStr(parParametros, NAO_EDITA_ASSINANTES) Then glfAssinantes.DeleteAll()

        If VisualBasic6_Support.Printers6.Count = 0 Then
            supSMsgBox("Não foi possível executar a impressão pois não existe impressora configurada para o seu equipamento. " & vbCr & "Favor configurá-la através da função de configuração de impressoras do sistema operacional.", 48)
            supInicializaAmbiente = False
            Exit Function
        End If

        glfNomeImpressora = Impressora.DeviceName
        ' glbSaltouPagina starts out holding the report number. After the dialog, a value of 99 in
        ' it ends setup with False, and any other value lets the margins be read back from
        ' glbFontName.
        glbSaltouPagina = parNumeroRelatorio

        ' If a report settings form with a non-blank Tag is already open, the default margins are
        ' skipped. The 26 characters compared are the exact length of that caption prefix.
        For lcNumeroFormulario = 0 To VisualBasic6_Support.Forms6.Count - 1
            If Left(VisualBasic6_Support.Forms6(lcNumeroFormulario).Caption, 26) = "Configurações do Relatório" And Trim(VisualBasic6_Support.Forms6(lcNumeroFormulario).Tag) <> "" Then
                GoTo parametros_inicializados
            End If
        Next lcNumeroFormulario

        ' Margins come from the report definition unless the caller supplies its own through
        ' "<MS:" or "<ME:" tags in the parameter string.
        If supInStr(parParametros, "<MS:") = False Then
            glbMargemSuperior = glfParametrosRelatorio.vlMargemSuperior
        End If

        If supInStr(parParametros, "<ME:") = False Then
            glbMargemEsquerda = glfParametrosRelatorio.vlMargemEsquerda
        End If


parametros_inicializados:
        VB6Methods.Load6(frmConfiguracoesRelatorio)
        frmConfiguracoesRelatorio.ParametrosRelatorio = glfParametrosRelatorio
        ' The OK button's Tag carries the report number as trimmed text, so the dialog knows which
        ' report it configures.
        frmConfiguracoesRelatorio.cmdOK.Tag = Trim(VB6Methods.Str6(parNumeroRelatorio))
        frmConfiguracoesRelatorio.mskNrCopias.Text = glfParametrosRelatorio.nrCopias

        ' A Tag of "#DIRETO#" skips user interaction by pressing OK in code. "#PROTEGE#" shows the
        ' dialog with only orientation and margins preset. Any other Tag also presets output type,
        ' file name, paper size, figure and accent options.
        If frmConfiguracoesRelatorio.Tag = "#DIRETO#" Then
            frmConfiguracoesRelatorio.Caption = frmConfiguracoesRelatorio.Caption & " (" & Trim(VB6Methods.Str6(parNumeroRelatorio)) & ")"
            frmConfiguracoesRelatorio.cmdOK.Value = True
        Else
            If frmConfiguracoesRelatorio.Tag = "#PROTEGE#" Then
                zzzDefineOrientacao()
                frmConfiguracoesRelatorio.msknrMargemSuperior.Text = VB6Methods.Format6(glbMargemSuperior, "#0", 0, 0)
                frmConfiguracoesRelatorio.msknrMargemEsquerda.Text = VB6Methods.Format6(glbMargemEsquerda, "#0", 0, 0)
                frmConfiguracoesRelatorio.Caption = frmConfiguracoesRelatorio.Caption & " (" & Trim(VB6Methods.Str6(parNumeroRelatorio)) & ")"
                lcParametroEspecial = frmConfiguracoesRelatorio.MostraJanela(parParametros, glfAssinantes)
                If glbSaltouPagina <> 99 Then
                    ' On return from the dialog, glbFontName is a packed string: characters 1-2
                    ' are the top margin, 3-4 the left margin, and from 5 on the printer name. For
                    ' example, "1520XYZ" gives top 15, left 20 and printer "XYZ".
                    glbMargemSuperior = Val(Left(glbFontName, 2))
                    glbMargemEsquerda = Val(Mid(glbFontName, _
                                                3, _
                                                2))
                End If
            Else
                ' The output option button is chosen by using the stored output type directly as
                ' the control-array index.
                frmConfiguracoesRelatorio.optSaida(glfParametrosRelatorio.inSaidaRelatorio).Value = True
                If glfParametrosRelatorio.dsNomeArquivo <> "" Then
                    frmConfiguracoesRelatorio.mskNmArquivo.Text = glfParametrosRelatorio.dsNomeArquivo
                End If
                zzzDefineOrientacao()
                frmConfiguracoesRelatorio.ConfiguraTamanhoPapel(glfParametrosRelatorio.tmPapel)
                frmConfiguracoesRelatorio.msknrMargemSuperior.Text = VB6Methods.Format6(glbMargemSuperior, "#0", 0, 0)
                frmConfiguracoesRelatorio.msknrMargemEsquerda.Text = VB6Methods.Format6(glbMargemEsquerda, "#0", 0, 0)
                frmConfiguracoesRelatorio.Caption = frmConfiguracoesRelatorio.Caption & " (" & Trim(VB6Methods.Str6(parNumeroRelatorio)) & ")"
                ' The background-figure checkbox is enabled only when the report defines a figure
                ' path; without one it is forced off and disabled.
                If Trim(glfParametrosRelatorio.dsCaminhoFigura) <> "" Then
                    frmConfiguracoesRelatorio.chkImprimePanoFundo.Enabled = True
                    If glfParametrosRelatorio.inImprimePanoFundo Then
                        frmConfiguracoesRelatorio.chkImprimePanoFundo.Value = 1
                    Else
                        frmConfiguracoesRelatorio.chkImprimePanoFundo.Value = 0
                    End If
                Else
                    frmConfiguracoesRelatorio.chkImprimePanoFundo.Value = 0
                    frmConfiguracoesRelatorio.chkImprimePanoFundo.Enabled = False
                End If
                ' Abs turns a -1 True flag into 1, the checked value the checkbox uses elsewhere
                ' here.
                frmConfiguracoesRelatorio.chkAcentuacao.Value = VB6Methods.Abs6(glfParametrosRelatorio.inImprimeAcentuacao)

                lcParametroEspecial = frmConfiguracoesRelatorio.MostraJanela(parParametros, glfAssinantes)
                If glbSaltouPagina <> 99 Then
                    glbMargemSuperior = Val(Left(glbFontName, 2))
                    glbMargemEsquerda = Val(Mid(glbFontName, _
                                                3, _
                                                2))
                End If
            End If
        End If

        If glbSaltouPagina = 99 Then
            supInicializaAmbiente = False
            Exit Function
        End If

        ' Drops the four margin digits and keeps only the printer name. An empty name falls back
        ' to the current printer.
        glbFontName = Mid(glbFontName, 5)

        If glbFontName = "" Then
            glbFontName = Impressora.DeviceName()
        End If

        glfOrientacao = 0

        ' Orientation is written as printer attribute 1 (1 for portrait, 2 for landscape) only if
        ' that attribute could first be read. Any other orientation value leaves the printer
        ' unchanged.
        If supLeUnicoAtributoImpressora(glbFontName, 1, glfOrientacao) = True Then
            If glbOrientacao = enuOrientacao.suRetrato Then
                supGravaUnicoAtributoImpressora(glbFontName, 1, 1)
            ElseIf glbOrientacao = enuOrientacao.suPaisagem Then
                supGravaUnicoAtributoImpressora(glbFontName, 1, 2)
            End If
        End If

        If glfParametrosRelatorio.inTrueGrid = "S" Then
            supRetiraEventos()
        End If

        glfVisualizaRelatorio = False
        ' glbNomeArquivoDisco is also packed by the dialog. Character 1 "I" means printer output;
        ' otherwise output goes to a file, and character 2 "S" requests preview. Character 3 "N"
        ' turns accents off, character 4 "N" drops the figure, characters 5-6 hold the copy count,
        ' and the file name follows. For example, "DSSS03relat.txt" gives file output with
        ' preview, accents on, figure kept, 3 copies and file "relat.txt".
        If Mid(glbNomeArquivoDisco, 1, 1) = "I" Then
            glfParametrosRelatorio.inSaidaRelatorio = 1
        Else
            glfParametrosRelatorio.inSaidaRelatorio = 2
            If Mid(glbNomeArquivoDisco, 2, 1) = "S" Then
                glfVisualizaRelatorio = True
            End If
        End If

        glfAcentuacao = mid(glbNomeArquivoDisco, 3, 1) <> "N"

        If Trim(glfParametrosRelatorio.dsCaminhoFigura) <> "" Then
            If Mid(glbNomeArquivoDisco, 4, 1) = "N" Then
                glfParametrosRelatorio.dsCaminhoFigura = ""
                glfImprimePanoFundo = False
            Else
                glfImprimePanoFundo = True
            End If
        Else
            glfImprimePanoFundo = False
        End If
        glfParametrosRelatorio.nrCopias = Val(Mid(glbNomeArquivoDisco, 5, 2))
        glbNomeArquivoDisco = Right(glbNomeArquivoDisco, VB6Methods.Len6(glbNomeArquivoDisco) - 6)
        ' PCL printing always writes to a fresh temporary file with prefix "PRN" and never
        ' previews. The PCL sequence for this report is loaded unless the caller already supplied
        ' one through "<SEQUENCIASPCL:".
        If glbImprimeRelatorioPCL Then
            glfParametrosRelatorio.inSaidaRelatorio = 2
            glfVisualizaRelatorio = False
            lcDiretorioTemporario = supGetTempPath()
            glbNomeArquivoDisco = supGetTempFileName(lcDiretorioTemporario, "PRN", 0)
            If Not supInStr(UCase(parParametros), "<SEQUENCIASPCL:") Then glbSequenciaPCL = supLeSequenciaPCL(parNumeroRelatorio, 0)
        End If

        ' A background figure cannot go to PCL output, so the user either cancels or continues
        ' without it. For other output, a missing figure file gives the same choice.
        If glfImprimePanoFundo Then
            If glbImprimeRelatorioPCL Then
                If supFMsgBox("Não é possível imprimir figuras como pano de fundo de relatórios enviados para impressoras no formato PCL. Deseja continuar a impressão do relatório sem a figura?", vbExclamation + vbYesNo, vbYes) = vbNo Then
                    supInicializaAmbiente = False
                    Exit Function
                End If
                glfParametrosRelatorio.dsCaminhoFigura = ""
                glfImprimePanoFundo = False
            End If

            If glfParametrosRelatorio.dsCaminhoFigura <> "" Then
                If supArquivoExiste(glfParametrosRelatorio.dsCaminhoFigura) = False Then
                    If supFMsgBox("A figura definida como pano de fundo para o relatório (" & glfParametrosRelatorio.dsCaminhoFigura & _
                                  ") não foi encontrada. Deseja continuar a impressão do relatório?", 52, 6) = vbNo Then
                        supInicializaAmbiente = False
                        Exit Function
                    End If
                    glfParametrosRelatorio.dsCaminhoFigura = ""
                    glfImprimePanoFundo = False
                End If
            End If
        End If

        'FONTE LOCAL É NECESSÁRIA PARA A REABERTURA DO FORMULÁRIO DE CONFIGURAÇÕES DE IMPRESSÃO
        lcFonteLocal = glbFontName
        ' The printer's current copy count is saved in glfNrCopias before it is changed, so later
        ' failure paths can put it back through zzzAlteraNumeroCopias.
        glfDesconsiderarCopias = supInStr(parParametros, DESCONSIDERAR_COPIAS)
        If glfParametrosRelatorio.inSaidaRelatorio = 1 And Not glfDesconsiderarCopias Then
            glfNrCopias = Impressora.Copies
            zzzAlteraNumeroCopias(glfParametrosRelatorio.nrCopias)
        End If

        If Impressora.FontCount = 0 Then
            supSMsgBox("Não existem fontes cadastradas para esta impressora.", 48)
            zzzAlteraNumeroCopias(glfNrCopias)
            supInicializaAmbiente = False
            Exit Function
        End If

        glfFonteDefault = glfParametrosRelatorio.dsFonteDados
        glfTamanhoFonteDefault = CShort(glfParametrosRelatorio.nrTamanhoFonteDados)

        ' Font equivalence is resolved before any output is opened. The failure goes to
        ' finaliza_erro, which closes nothing here because glfNumeroFile was reset to 0 at the
        ' start.
        If supLeEquivalencia(glfFonteDefault, glfTamanhoFonteDefault) <> True Then
            zzzAlteraNumeroCopias(glfNrCopias)
            GoTo finaliza_erro
        End If

        glbDiferencaSaltoLinha = Nothing

        ' Both output types require the default font to pass supVerificaFonte. File output also
        ' opens the target in append mode, so an existing file gains the new report at its end.
        If glfParametrosRelatorio.inSaidaRelatorio = 1 Then
            If supVerificaFonte(glfFonteDefault, glfTamanhoFonteDefault) = False Then
                zzzAlteraNumeroCopias(glfNrCopias)
                supInicializaAmbiente = False
                Exit Function
            End If
        ElseIf glfParametrosRelatorio.inSaidaRelatorio = 2 Then
            If supVerificaFonte(glfFonteDefault, glfTamanhoFonteDefault) = False Then
                zzzAlteraNumeroCopias(glfNrCopias)
                supInicializaAmbiente = False
                Exit Function
            End If

            ' Resume Next is scoped to the file open, so a failure is detected through Err.Number.
            ' The handler then switches to finaliza_erro, ensuring later errors close the open
            ' file.
            On Error Resume Next
            glfNumeroFile = VB6FileMethods.FreeFile6(0)
            VB6FileMethods.FileOpen6(glfNumeroFile, glbNomeArquivoDisco, OpenMode.Append, OpenAccess.Default, OpenShare.Default, -1)

            If Err.Number <> 0 Then
                glfNumeroFile = 0
                supSMsgBox("Erro na criação do arquivo de saída.", 48)
                zzzAlteraNumeroCopias(glfNrCopias)
                supInicializaAmbiente = False
                Exit Function
            End If
            On Error GoTo finaliza_erro
            If VB6FileMethods.LOF6(glfNumeroFile) > 0 Then
                'Grava o formfeed para refrescar o papel da nova página
                zzzPrint(glfNumeroFile, ControlChars.FormFeed)
            End If

            If glfNumeroFile <> 0 Then
                ' The file begins with marker lines prefixed by Chr(14): "<T>" followed by the
                ' report name, and "<PRN>" followed by the printer name captured in lcFonteLocal
                ' before glbFontName is cleared.
                zzzPrint(glfNumeroFile, Chr(14) & "<T>" & glfParametrosRelatorio.nmRelatorio)
                zzzPrint(glfNumeroFile, Chr(14) & "<PRN>" & lcFonteLocal)
            End If
        End If

        supInicializaLinhasTabelas(parParametros)

        ' glbFontName is cleared after its packed contents have been consumed, so a later dialog
        ' round starts from an empty value.
        glbFontName = ""

        'LEVANTA ERROS RELACIONADOS A PERMISSÕES
        If Not zzzVerificaFontes(enuVerificacaoFonte.suVerificaTudo) Then
            zzzAlteraNumeroCopias(glfNrCopias)
            GoTo finaliza_erro
        End If

        'VERIFICA A CONSISTÊNCIA DO PAPEL DE PAREDE NA CONFIGURAÇÃO DO RELATÓRIO
        If glfParametrosRelatorio.dsCaminhoFigura <> "" And glfParametrosRelatorio.inSaidaRelatorio = 1 Then
            Dim lcModoCorrente As Short
            lcModoCorrente = Impressora.ScaleMode
            Impressora.ScaleMode = 6
            ' A figure whose origin lies outside the page is dropped entirely. One that starts
            ' inside but overflows is clipped to the page edge. For example, width 210, X 150 and
            ' length 80 give 230 > 210, so the length becomes 60.
            If glfParametrosRelatorio.vlCoordenadaXFigura > Impressora.ScaleWidth Then
                supSMsgBox("O pano de fundo do relatório não será impresso porque transcende os limites da página. Faça as devidas correções na definição do relatório.", 48)
                glfParametrosRelatorio.dsCaminhoFigura = ""
            End If
            If glfParametrosRelatorio.dsCaminhoFigura <> "" Then
                If glfParametrosRelatorio.vlCoordenadaYFigura > Impressora.ScaleHeight Then
                    supSMsgBox("O pano de fundo do relatório não será impresso porque transcende os limites da página. Faça as devidas correções na definição do relatório.", 48)
                    glfParametrosRelatorio.dsCaminhoFigura = ""
                End If
            End If
            If glfParametrosRelatorio.dsCaminhoFigura <> "" Then
                If glfParametrosRelatorio.vlCoordenadaXFigura + glfParametrosRelatorio.vlComprimentoFigura > Impressora.ScaleWidth Or _
                     glfParametrosRelatorio.vlCoordenadaYFigura + glfParametrosRelatorio.vlAlturaFigura > Impressora.ScaleHeight Then
                    supSMsgBox("O pano de fundo do relatório será redimensionado porque transcende os limites da página.", 48)
                End If
                If glfParametrosRelatorio.vlCoordenadaXFigura + glfParametrosRelatorio.vlComprimentoFigura > Impressora.ScaleWidth Then
                    glfParametrosRelatorio.vlComprimentoFigura = Impressora.ScaleWidth - glfParametrosRelatorio.vlCoordenadaXFigura
                End If
                If glfParametrosRelatorio.vlCoordenadaYFigura + glfParametrosRelatorio.vlAlturaFigura > Impressora.ScaleHeight Then
                    glfParametrosRelatorio.vlAlturaFigura = Impressora.ScaleHeight - glfParametrosRelatorio.vlCoordenadaYFigura
                End If
            End If
            Impressora.ScaleMode = lcModoCorrente
        End If

        '@Verifica parametro para publicar total de registros da tablea dinamica
        glbPublicaTB = supRetornaParametro(lcParametroEspecial, "PUBLICA_TB", "") = "SIM"

        If glbPublicaTB = True Then

            Dim lcInicio As Short
            ' The table parameters are the text between the PUBLICA_TB marker and the next ">".
            ' For example, the marker followed by "abc>" yields "abc".
            lcInicio = InStr(parParametros, PUBLICA_TB) + VB6Methods.Len6(PUBLICA_TB)
            glbParametrosTB = Mid(parParametros, lcInicio, InStr(lcInicio, parParametros, ">") - lcInicio)
        End If

        Exit Function

' This shared failure exit ignores further errors while unloading the cancel form and closes the
' output file only if one was opened.
finaliza_erro:
        On Error Resume Next
        VB6Methods.Unload6(frmCancelaRelatorio)
        If glfNumeroFile > 0 Then VB6FileMethods.FileClose6(glfNumeroFile)
        supInicializaAmbiente = False
        Exit Function

' Handles errors raised before the file open. supTrataErro decides whether execution stops in the
' debugger, and the function returns False either way.
trata_erro:
        If supTrataErro(Err, "") Then
            Stop
        End If
        supInicializaAmbiente = False
        Exit Function

    End Function


End Module
