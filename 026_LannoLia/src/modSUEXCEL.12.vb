' Loads one report's layout settings from the ParametrosRelatorio table into the shared
' glfParametrosRelatorio structure, then reads a string of upper-case angle-bracket tags to set
' margins, orientation, lines per page, a logo flag and a repeat range in module-level globals.
' The loader first resets every field to a default, so fields whose columns are null keep that
' default. The tag reader takes its left and top margins from the structure the loader filled, so
' it should run after zzzLeParametrosRelatorio has loaded the same report. Results are left in
' shared globals rather than returned, and errors go through supTrataErro and are then swallowed.
Imports System.Math
Imports System.Security.Cryptography
Imports VB = Microsoft.VisualBasic
Imports OfficeOpenXml
Imports SUControles
Imports VBLibrary

Partial Public Module modSUEXCEL

    ' ==============================================================================================================================
    ' Rotina.     : modSUEXCEL
    ' Objetivo    : Centralizar as funções de geração de relatórios em Excel
    ' ==============================================================================================================================

    ' ------------------------------------------------------------------------------------------------------------------------------
    ' DECLARAÇÕES
    ' ------------------------------------------------------------------------------------------------------------------------------

    ' ------------------------------------------------------------------------------------------------------------------------------
    ' VARIÁVEIS RELATIVAS A IMPRESSÃO
    ' ------------------------------------------------------------------------------------------------------------------------------


    ' ==============================================================================================================================
    ' Function....: zzzLeParametrosRelatorio
    ' Parâmetros..: parNumeroRelatorio = Número do relatório
    ' Objetivo....: Le Parâmetros do relatório
    ' ==============================================================================================================================
    Private Function zzzLeParametrosRelatorio(ByVal parNumeroRelatorio As Integer) As Boolean

        ' Declared outside the Try so the Catch can close it; it stays Nothing until
        ' supConsultaSQL fills it, which is why the Catch tests it before closing.
        Dim objRec As DAORecordset

        ' Everything, including the Carrega call and the reset below, runs inside the Try, so any
        ' exception ends in the Catch and the function returns False.
        Try

            ' ------------------------------------------------------------------------------------------------------------------------------
            ' CARREGA CONTEÚDO DE TRABALHO DA ARRAY GLOBAL
            ' ------------------------------------------------------------------------------------------------------------------------------
            glbNovoParametrosRelatorio.Carrega(parNumeroRelatorio)

            ' ------------------------------------------------------------------------------------------------------------------------------
            ' INICIALIZA AREA DE TRABALHO COM BRANCOS
            ' ------------------------------------------------------------------------------------------------------------------------------
            glfParametrosRelatorio.nmRelatorio = "Relatorio"
            ' These blanks stay in place whenever the matching title or header text is null,
            ' because those fields are only read inside the null checks below.
            glfParametrosRelatorio.dsTitulo = ""
            glfParametrosRelatorio.dsCabecalhoLinha1 = ""
            glfParametrosRelatorio.dsCabecalhoLinha2 = ""
            glfParametrosRelatorio.dsFonteDoTitulo = ""
            glfParametrosRelatorio.dsFonteCabecalhoLinha1 = ""
            glfParametrosRelatorio.dsFonteCabecalhoLinha2 = ""
            glfParametrosRelatorio.nrTamanhoFonteTitulo = 0
            glfParametrosRelatorio.nrTamanhoFonteCabecalhoLinha1 = 0
            glfParametrosRelatorio.nrTamanhoFonteCabecalhoLinha2 = 0
            glfParametrosRelatorio.inAlinhaTitulo = 0
            glfParametrosRelatorio.inAlinhaCabecalhoLinha1 = 0
            glfParametrosRelatorio.inAlinhaCabecalhoLinha2 = 0
            ' Line-spacing defaults of 1 survive for any title or header whose text column is
            ' null, since the counts are read only inside those checks.
            glfParametrosRelatorio.nrLinhaAposTitulo = 1
            glfParametrosRelatorio.nrLinhasAposCabecalhoLinha1 = 1
            glfParametrosRelatorio.nrLinhasAposCabecalhoLinha2 = 1
            glfParametrosRelatorio.dsFonteDados = ""
            glfParametrosRelatorio.nrTamanhoFonteDados = 0
            ' Line width and lines per page are overwritten unconditionally once a row is found,
            ' so these defaults remain only if the read fails partway or no row exists.
            glfParametrosRelatorio.nrTamanhoLinha = 132
            glfParametrosRelatorio.nrLinasPorPagina = 50
            glfParametrosRelatorio.inGrade = "S"
            glfParametrosRelatorio.nrColunasLinha = 0
            glfParametrosRelatorio.inTrueGrid = "N"
            glfParametrosRelatorio.inSaidaRelatorio = 1
            ' Stays empty unless the row's dsNomeArquivo holds non-empty text.
            glfParametrosRelatorio.dsNomeArquivo = ""
            ' Margins start at zero and are replaced only by non-null columns; zzzTrataMargens
            ' later copies these two values as its starting left and top margins.
            glfParametrosRelatorio.vlMargemEsquerda = 0
            glfParametrosRelatorio.vlMargemSuperior = 0
            glfParametrosRelatorio.inImprimePanoFundo = 0
            glfParametrosRelatorio.dsCaminhoFigura = ""
            glfParametrosRelatorio.inImprimeRodape = 0

            ' ------------------------------------------------------------------------------------------------------------------------------
            ' LE TABELA DE PARAMETROS DO RELATÓRIO
            ' ------------------------------------------------------------------------------------------------------------------------------
            glbSQL = "SELECT * FROM ParametrosRelatorio " & "WHERE cdRelatorio=" & parNumeroRelatorio

            ' ------------------------------------------------------------------------------------------------------------------------------
            ' TRATA CASO DAO PARAR POR CAUSA DA BASE DE DADOS
            ' ------------------------------------------------------------------------------------------------------------------------------
            If Not supConsultaSQL(glbSQL, 512, Nothing, objRec) Then Return False

            ' ------------------------------------------------------------------------------------------------------------------------------
            ' TRATA RECORDSET VAZIO
            ' ------------------------------------------------------------------------------------------------------------------------------
            If objRec.EOF Then
                ' No row for the code: the user is told, the recordset is closed and False is
                ' returned, leaving the defaults above in glfParametrosRelatorio.
                supMsgBox("Relatório (" & Trim(VB6Methods.Str6(parNumeroRelatorio)) & ") não foi encontrado.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "")
                objRec.Close()
                Return False
            End If

            ' ------------------------------------------------------------------------------------------------------------------------------
            ' INICIALIZA OS PARAMETROS
            ' ------------------------------------------------------------------------------------------------------------------------------
            glfParametrosRelatorio.nmRelatorio = objRec("nmRelatorio").Value
            ' The title group (text, font, size, alignment, lines after) is read only when the
            ' title text is non-null. A null font name becomes an empty string through IIf, while
            ' size, alignment and line count are assigned directly, so they are expected to be
            ' filled whenever the text is.
            If Not VB6VariantMethods.IsNull6(objRec("dsTituloPrincipal").Value) Then
                glfParametrosRelatorio.dsTitulo = objRec("dsTituloPrincipal").Value
                glfParametrosRelatorio.dsFonteDoTitulo = IIf(VB6VariantMethods.IsNull6(objRec("nmFonteTitulo").Value), "", objRec("nmFonteTitulo").Value)
                glfParametrosRelatorio.nrTamanhoFonteTitulo = objRec("tmFonteTitulo").Value
                glfParametrosRelatorio.inAlinhaTitulo = objRec("inAlinhamentoTitulo").Value
                glfParametrosRelatorio.nrLinhaAposTitulo = objRec("nrLinhasAposTitulo").Value
            End If
            ' Same pattern as the title: the whole first header group is taken from the row only
            ' when dsCabecalho1 is non-null.
            If Not VB6VariantMethods.IsNull6(objRec("dsCabecalho1").Value) Then
                glfParametrosRelatorio.dsCabecalhoLinha1 = objRec("dsCabecalho1").Value
                glfParametrosRelatorio.dsFonteCabecalhoLinha1 = IIf(VB6VariantMethods.IsNull6(objRec("nmFonteCabecalho1").Value), "", objRec("nmFonteCabecalho1").Value)
                glfParametrosRelatorio.nrTamanhoFonteCabecalhoLinha1 = objRec("tmFonteCabecalho1").Value
                glfParametrosRelatorio.inAlinhaCabecalhoLinha1 = objRec("inAlinhamentoCabecalho1").Value
                glfParametrosRelatorio.nrLinhasAposCabecalhoLinha1 = objRec("nrLinhasAposCabecalho1").Value
            End If
            ' Same pattern again for the second header line, keyed on dsCabecalho2.
            If Not VB6VariantMethods.IsNull6(objRec("dsCabecalho2").Value) Then
                glfParametrosRelatorio.dsCabecalhoLinha2 = objRec("dsCabecalho2").Value
                glfParametrosRelatorio.dsFonteCabecalhoLinha2 = IIf(VB6VariantMethods.IsNull6(objRec("nmFonteCabecalho2").Value), "", objRec("nmFonteCabecalho2").Value)
                glfParametrosRelatorio.nrTamanhoFonteCabecalhoLinha2 = objRec("tmFonteCabecalho2").Value
                glfParametrosRelatorio.inAlinhaCabecalhoLinha2 = objRec("inAlinhamentoCabecalho2").Value
                glfParametrosRelatorio.nrLinhasAposCabecalhoLinha2 = objRec("nrLinhasAposCabecalho2").Value
            End If
            ' From here the remaining columns are read without a group check. inSaidaCriptografada
            ' is not among the fields reset above, so this is its only assignment here.
            glfParametrosRelatorio.inSaidaCriptografada = objRec("inSaidaCriptografada").Value
            glfParametrosRelatorio.dsFonteDados = IIf(VB6VariantMethods.IsNull6(objRec("nmFonteDados").Value), "", objRec("nmFonteDados").Value)
            glfParametrosRelatorio.nrTamanhoFonteDados = objRec("tmFonteDados").Value
            glfParametrosRelatorio.nrTamanhoLinha = objRec("tmLinha").Value
            glfParametrosRelatorio.nrLinasPorPagina = objRec("nrLinhasPagina").Value
            glfParametrosRelatorio.inGrade = objRec("inImpressaoGrade").Value
            glfParametrosRelatorio.nrColunasLinha = objRec("nrColunas").Value
            glfParametrosRelatorio.inTrueGrid = objRec("inUsaTrueGrid").Value
            glfParametrosRelatorio.inSaidaRelatorio = objRec("inSaidaPadrao").Value
            ' Each margin is copied only when its column is non-null, otherwise the zero default
            ' remains.
            If Not VB6VariantMethods.IsNull6(objRec("vlMargemEsquerda").Value) Then glfParametrosRelatorio.vlMargemEsquerda = objRec("vlMargemEsquerda").Value
            If Not VB6VariantMethods.IsNull6(objRec("vlMargemSuperior").Value) Then glfParametrosRelatorio.vlMargemSuperior = objRec("vlMargemSuperior").Value
            ' An empty column leaves the empty default in place.
            If objRec("dsNomeArquivo").Value <> "" Then
                glfParametrosRelatorio.dsNomeArquivo = objRec("dsNomeArquivo").Value
            End If
            glfParametrosRelatorio.inImprimePanoFundo = objRec("inImprimePanoFundo").Value
            ' Concatenating an empty string makes the value a string before Trim, so the figure
            ' path is stored as trimmed text.
            glfParametrosRelatorio.dsCaminhoFigura = Trim(objRec("dsCaminhoFigura").Value & "")
            glfParametrosRelatorio.inImprimeRodape = objRec("inImprimeRodape").Value
            ' Runs after every field is settled, so the title (index 0) and first header line
            ' (index 1) passed on are either the database text or the empty defaults; the second
            ' header line is not passed.
            supXLSAtualizaParametrosCabecalho(0, glfParametrosRelatorio.dsTitulo)
            supXLSAtualizaParametrosCabecalho(1, glfParametrosRelatorio.dsCabecalhoLinha1)

            ' ------------------------------------------------------------------------------------------------------------------------------
            ' LIBERA RECORDSET
            ' ------------------------------------------------------------------------------------------------------------------------------
            objRec.Close()

            ' ------------------------------------------------------------------------------------------------------------------------------
            ' RETORNO OK
            ' ------------------------------------------------------------------------------------------------------------------------------
            Return True

        Catch ErrorCaught As Exception
            ' supTrataErro receives the VB Err object; when it returns True, Stop breaks into the
            ' debugger before cleanup continues.
            If supTrataErro(Err, "") Then Stop
            ' objRec is Nothing when the failure happened before the query assigned it.
            If objRec IsNot Nothing Then objRec.Close()
            ' Callers see the same False as for a missing report, so they cannot tell the two
            ' apart.
            Return False
        End Try

    End Function

    ' ==============================================================================================================================
    ' Function....: zzzTrataMargens
    ' Parâmetros..: parParametros  = String com novas margens para o relatório 
    ' Objetivo....: Atualiza parâmetros para trabalho
    ' ==============================================================================================================================
    Private Sub zzzTrataMargens(ByVal parParametros As String)

        ' Will hold the text between "<REPETE:" and the next ">".
        Dim varRetorno As String = ""

        ' Conversion of badly formed tag values (non-numeric text, wrong width) throws here and
        ' lands in the Catch; globals already set before the failure keep their new values, and
        ' since this is a Sub the caller gets no signal.
        Try

            ' ------------------------------------------------------------------------------------------------------------------------------
            ' INICIALIZA PARAMETROS COM DEFAULTS
            ' ------------------------------------------------------------------------------------------------------------------------------
            glbnrMargemEsquerda = glfParametrosRelatorio.vlMargemEsquerda
            ' Defaults before any tag: left and top from the loaded report, right 1.0, bottom 1.5,
            ' both header margins 0.5, portrait orientation; each tag found below overrides only
            ' its own value.
            glbnrMargemDireita = 1.0#
            glbnrMargemSuperior = glfParametrosRelatorio.vlMargemSuperior
            glbnrMargemInferior = 1.5#
            glbnrMargemCabecInferior = 0.5#
            glbnrMargemCabecSuperior = 0.5#
            ' Orientation 1 also decides the 50-line default at the end when no line count is
            ' known.
            glbnrOrientacao = 1

            ' ------------------------------------------------------------------------------------------------------------------------------
            ' TODO OS PARAMETROS PASSADOS NOS DADOS DO RELATÓRIO DEVEM ESTAR EM UPPER CASE
            ' ------------------------------------------------------------------------------------------------------------------------------
            parParametros = UCase(parParametros)

            ' ------------------------------------------------------------------------------------------------------------------------------
            ' MARGEM A ESQUERDA.....: VALOR REAL DA POSICAO, INICIALIZADO AO NUMERO 1
            ' ------------------------------------------------------------------------------------------------------------------------------
            glbInd = InStr(parParametros, "<ME:")
            ' The search runs on the upper-cased string, so "<me:" matches too; InStr finds only
            ' the first occurrence, so a repeated tag uses its first value.
            If (glbInd > 0) Then                               ' PARAMETRO MARGEM ESQUERDA ENCONTRADO
                ' Exactly five characters after the four-character tag are taken and converted
                ' implicitly, so the value must fill five: "<ME:02.50>" gives "02.50", while
                ' "<ME:2.5>" gives "2.5>", which does not convert and jumps to the Catch.
                glbnrMargemEsquerda = Mid(parParametros, glbInd + 4, 5)
            End If

            ' ------------------------------------------------------------------------------------------------------------------------------
            ' MARGEM A DIREITA......: VALOR REAL DA POSICAO, INICIALIZADO AO NUMERO 1
            ' ------------------------------------------------------------------------------------------------------------------------------
            glbInd = InStr(parParametros, "<MD:")
            ' Same fixed five-character rule as the left margin, e.g. "<MD:01.00>" gives "01.00".
            If (glbInd > 0) Then                               ' PARAMETRO MARGEM DIREITA ENCONTRADO
                glbnrMargemDireita = Mid(parParametros, glbInd + 4, 5)
            End If

            ' ------------------------------------------------------------------------------------------------------------------------------
            ' MARGEM SUPERIOR.......: VALOR REAL DA POSICAO, INICIALIZADO AO NUMERO 1
            ' ------------------------------------------------------------------------------------------------------------------------------
            glbInd = InStr(parParametros, "<MS:")
            ' Same five-character rule for the top margin; without the tag the value loaded from
            ' the report stays.
            If (glbInd > 0) Then                               ' PARAMETRO MARGEM SUPERIOR ENCONTRADO
                glbnrMargemSuperior = Mid(parParametros, glbInd + 4, 5)
            End If

            ' ------------------------------------------------------------------------------------------------------------------------------
            ' MARGEM INFERIOR.......: VALOR REAL DA POSICAO, INICIALIZADO AO NUMERO 1
            ' ------------------------------------------------------------------------------------------------------------------------------
            glbInd = InStr(parParametros, "<MI:")
            ' Same five-character rule; without the tag the bottom margin stays at 1.5.
            If (glbInd > 0) Then                               ' PARAMETRO MARGEM INFERIOR ENCONTRADO
                glbnrMargemInferior = Mid(parParametros, glbInd + 4, 5)
            End If

            ' ------------------------------------------------------------------------------------------------------------------------------
            ' MARGEM CABEC SUPERIOR.: VALOR REAL DA POSICAO, INICIALIZADO AO NUMERO 1
            ' ------------------------------------------------------------------------------------------------------------------------------
            glbInd = InStr(parParametros, "<CS:")
            ' Five characters after "<CS:" set the upper header margin, default 0.5.
            If (glbInd > 0) Then                            ' PARAMETRO MARGEM SUPERIOR DO CABEÇALHO INFERIOR
                glbnrMargemCabecSuperior = Mid(parParametros, glbInd + 4, 5)
            End If

            ' ------------------------------------------------------------------------------------------------------------------------------
            ' MARGEM CABEC INFERIOR.: VALOR REAL DA POSICAO, INICIALIZADO AO NUMERO 1
            ' ------------------------------------------------------------------------------------------------------------------------------
            glbInd = InStr(parParametros, "<CI:")
            ' Five characters after "<CI:" set the lower header margin, default 0.5.
            If (glbInd > 0) Then                               ' PARAMETRO MARGEM INFERIOR DO ONDE VAI O CABEÇALHO FICA QUANDO O CABEÇALHO TEM VÁRIAS LINHAS
                glbnrMargemCabecInferior = Mid(parParametros, glbInd + 4, 5)
            End If

            ' ------------------------------------------------------------------------------------------------------------------------------
            ' ORIENTACAO DO RELATORIO, 1= RETRATO 2= PAISAGEM
            ' ------------------------------------------------------------------------------------------------------------------------------
            glbInd = InStr(parParametros, "<ORIENT:")
            ' Tag length is 8, so the single character at position plus 8 is the orientation.
            If (glbInd > 0) Then                               ' PARAMETRO ORIENTACAO ENCONTRADO
                ' "<ORIENT:2>" gives "2"; any value other than 1 selects the 40-line default
                ' below.
                glbnrOrientacao = Mid(parParametros, glbInd + 8, 1)
            End If

            ' ------------------------------------------------------------------------------------------------------------------------------
            ' <LPP:xxx> = QUANTIDADE DE LINHAS POR PÁGINA
            ' ------------------------------------------------------------------------------------------------------------------------------
            glbInd = InStr(parParametros, "<LPP:")
            ' Unlike the margins, glbnrLinhasPorPagina is not reset at the start of this Sub, so
            ' without this tag it keeps whatever value it already had.
            If (glbInd > 0) Then                               ' PARAMETRO <LPP> ENCONTRADO
                ' Exactly three characters are taken: "<LPP:060>" gives "060", which becomes 60;
                ' "<LPP:60>" would give "60>" and fail conversion.
                glbnrLinhasPorPagina = Mid(parParametros, glbInd + 5, 3)
            End If

            ' ------------------------------------------------------------------------------------------------------------------------------
            ' <LOGO> = IMPRESSÃO DO LOGO DO LABORATÓRIO
            ' ------------------------------------------------------------------------------------------------------------------------------
            glbInd = InStr(parParametros, "<LOGO>")
            ' The flag is set on both branches, so a logo requested by an earlier call does not
            ' carry over.
            If (glbInd > 0) Then                               ' PARAMETRO <LOGO> ENCONTRADO
                glfImprimeLogo = True
            Else
                glfImprimeLogo = False
            End If

            ' ------------------------------------------------------------------------------------------------------------------------------
            ' ENTENDE PARAMETROS DE REPETICAO DE LINHAS
            ' ------------------------------------------------------------------------------------------------------------------------------
            glbInd = InStr(parParametros, "<REPETE:")
            ' Without this tag the repeat start and end globals are left as they were.
            If (glbInd > 0) Then                               ' PARAMETRO <REPETE> ENCONTRADO
                ' Length is the position of the first ">" after the tag minus the tag's position
                ' minus 8. For "<REPETE:01:03>" at position 1 the ">" is at 14, so 14 - 1 - 8 = 5
                ' characters give "01:03". With no closing ">" InStr returns 0, the length goes
                ' negative and Mid throws into the Catch.
                varRetorno = Mid(parParametros, glbInd + 8, InStr(glbInd, parParametros, ">") - glbInd - 8)

                ' ------------------------------------------------------------------------------------------------------------------------------
                ' TEM DOIS NUMEROS SEPARADOS POR ":"  (01:03)
                ' ------------------------------------------------------------------------------------------------------------------------------
                If (InStr(varRetorno, ":") > 0) Then
                    ' Splits on the first colon: "01:03" gives start "01" and end "03".
                    glfNumeroRepeteInicio = Mid(varRetorno, 1, InStr(varRetorno, ":") - 1)
                    ' Mid without a length takes everything after the colon.
                    glfNumeroRepeteFim = Mid(varRetorno, InStr(varRetorno, ":") + 1)

                    ' ------------------------------------------------------------------------------------------------------------------------------
                    ' REPETE APENAS UMA COLUNA....: "03"
                    ' ------------------------------------------------------------------------------------------------------------------------------
                Else
                    ' A single number means a range starting at 1: "03" gives start 1 and end 3.
                    glfNumeroRepeteInicio = "1"
                    ' CDbl throws on non-numeric text, sending control to the Catch with the start
                    ' already set to "1".
                    glfNumeroRepeteFim = CDbl(varRetorno)
                End If
            End If


            ' ------------------------------------------------------------------------------------------------------------------------------
            ' SE A DEFINIÇÃO DAS LINHAS POR PAGINAS NÃO FOI INFORMADA, ASSUME O VALOR DEFAULT
            ' ------------------------------------------------------------------------------------------------------------------------------
            If glbnrLinhasPorPagina = 0 Then
                ' Applied only when no line count is known, either from "<LPP:" or from an earlier
                ' value: e.g. "<ORIENT:2>" with no LPP tag and a zero count gives 40.
                If glbnrOrientacao = 1 Then
                    glbnrLinhasPorPagina = 50                   ' RETRATO
                Else
                    glbnrLinhasPorPagina = 40                   ' PAISAGEM
                End If
            End If
        Catch ErrorCaught As Exception
            ' Errors are reported and swallowed; values already parsed before the failure stay in
            ' the globals.
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

End Module
