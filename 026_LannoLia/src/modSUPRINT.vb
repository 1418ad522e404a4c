Option Strict Off
Option Explicit On

Imports VBLibrary.VBRUN
Imports VBLibrary

'-------------------------------------------------------------------------------
' Módulo de impressão genérica.
'-------------------------------------------------------------------------------
'DECLARAÇÃO.
Partial Public Module modSUPRINT

    '.... Descrição das bandeiras da operação, que são considerados verdadeiro (True =
    ' não zero) ou falso (False= 0).
    Private Const BK_TRANSPARENT As Short = 1

    '.... Área de constantes.
    Private Const CHAR_IMPRESSAO = Chr(14)
    ''' <summary>
    ''' Chr(12) is the ASCII form feed, the same code held by SALTA_PAGINA.
    ''' </summary>
    Private Const CHAR_QUEBRA_PAGINA = Chr(12)

    'constantes.
    Public Const DESCONSIDERAR_COPIAS As String = "<DESCONSIDERAR_COPIAS>"
    Public Const FONTE_CODIGO_BARRAS As String = "CódigoBarras"
    Public Const FONTE_CODIGO_BARRAS_128M As String = "Código Barras 128 M"
    Public Const FONTE_COURIER_NEW As String = "Courier New"
    Public Const FONTE_ROMAN_5CPI As String = "Roman 5cpi"
    Public Const FONTE_ROMAN_10CPI As String = "Roman 10cpi"
    Public Const FONTE_ROMAN_12CPI As String = "Roman 12cpi"
    Public Const FONTE_ROMAN_17CPI As String = "Roman 17cpi"
    Public Const FONTE_ROMAN_20CPI As String = "Roman 20cpi"
    Public Const FONTE_DRAFT_5CPI As String = "Draft 5cpi"
    Public Const FONTE_DRAFT_10CPI As String = "Draft 10cpi"
    Public Const FONTE_DRAFT_12CPI As String = "Draft 12cpi"
    Public Const FONTE_DRAFT_17CPI As String = "Draft 17cpi"
    Public Const FONTE_DRAFT_20CPI As String = "Draft 20cpi"
    Public Const IMPRIME_PCL As String = "<PCL>"
    Public Const NAO_DESCONTA_LINHAS As String = "<NDL>"
    Public Const NAO_EDITA_ASSINANTES As String = "<NAO_EDITA_ASSINANTES>"
    Public Const NAO_RETIRA_LINHA As String = "<NRL>"
    Public Const NAO_SALTA_PAGINA As String = "<NP>"
    Public Const NEGRITO As String = "<N>"
    Public Const NUNCA_IMPRIME_PCL As String = "<NUNCAIMPRIMEPCL>"
    Public Const NUNCA_FAZ_COMPOSICAO As String = "<NUNCA_FAZ_COMPOSICAO>"
    Public Const PUBLICA_TB As String = "<PUBLICA_TB|"
    Public Const SALTA_PAGINA As Short = 12
    Public Const SEM_CONCEITO_DE_LINHAS As String = "<SCL>"
    Public Const SEM_RODAPE As String = "<SR>"
    Public Const UM_SEXTO As String = "<1/6>"
    Public Const UM_QUARTO As String = "<1/4>"
    Public Const UM_OITAVO As String = "<1/8>"
    Public Const VOLTA_INICIO_LINHA As String = "<CR>"

    '.... Globais.
    Public glbColunas() As clsColunas
    Public glbSaltouPagina As Short
    Public glbFontSize As Short
    Public glbFontName As String = ""
    Public glbLinhasRestantes As Short
    Public glbDiferencaSaltoLinha As Decimal
    Public glbImprimeNegrito As Boolean
    Public glbMargemEsquerda As Short
    Public glbMargemSuperior As Short
    Public glbNaoExibirMensagemEstouroLinha As Boolean
    Public glbNuncaFazComposicao As Boolean
    Public glbOrientacao As enuOrientacao
    Public glbNumeroLinha As Short
    Public glbNumeroPagina As Integer
    Public glbFaceImpressao As enuFaceImpressao
    Public glbImprimeRelatorioPCL As Boolean
    Public glbNovoParametrosRelatorio As New clsParametrosRelatorio
    Public glbPublicaTB As Boolean
    Public glbSequenciaPCL As String = ""
    Public glbParametrosTB As String = ""

    '.... Objeto de impressão.
    Public Impressora As clsImpressora = New clsImpressoraClass

    'Variáveis.
    Private glfAcentuacao As Boolean
    Private glfAssinantes As New clsContainer
    Private glfCabecalho1 As String = ""
    Private glfCabecalho2 As String = ""
    Private glfCabecalhoLinhaDetalhe As String = ""
    Private glfDesconsiderarCopias As Boolean
    Private glfDeveSaltarPagina As Boolean
    Private glfFaceImpressao As enuFaceImpressao
    Private glfFimPagina As Boolean
    Private glfFontName As String = ""
    Private glfFontSize As Single
    Private glfFonteDefault As String = ""
    ' The font that the user changed for the report (supVerificaFonte's question), and the font and size taken for it.
    Private glfFonteTrocada As String = ""
    Private glfFonteTemporaria As String = ""
    Private glfTamanhoFonteTemporaria As Single
    ' The font that the PDF printer's notice (supVerificaFonte) was given for in the report.
    Private glfFonteAvisadaPDF As String = ""
    Private glfImpressaoFrenteVerso As tyfImpressaoFrenteVerso
    Private glfImprimePanoFundo As Boolean
    Private glfImprimeRodape As Boolean
    Private glfIndiceLinha As Integer
    Private glfLinhasNaPrinter As Short
    Private glfLinhasPorPagina As Short
    Private glfLinhaDetalhe As String = ""
    Private glfLinhaTrabalho As String = ""
    Private glfNaoDescontaLinha As Boolean
    Private glfNmImpressoraPadrao As String = ""
    Private glfNomeArquivoDisco As String = ""
    Private glfNomeImpressora As String = ""
    Private glfNrCopias As Short
    Private glfNumeroFile As Short
    Private glfOrientacao As Short
    Private glfParametrosRelatorio As New clsParametrosRelatorio
    Private glfRelatorioCancelado As Boolean = False
    Private glfRelatorioExecutando As Boolean
    Private glfRetiraLinhaBranco As Boolean
    Private glfSemConceitoLinhas As Boolean
    Private glfSequenciaPCL As String = ""
    Private glfStringTrabalho As String = ""
    Private glfTamanhoFonteDefault As Single
    Private glfTamanhoLinhaDetalhe As Short
    Private glfTamanhoPapel As Short
    Private glfTextoColuna As String = ""
    Private glfTitulo As String = ""
    Private glfTracos As String = ""
    Private glfTamanhoUmaLinha As Decimal
    Private glfVisualizaRelatorio As Boolean

    'API.
    Private Declare Function ClosePrinter Lib "winspool.drv" (ByVal hPrinter As IntPtr) As Integer
    Private Declare Function EndDocPrinter Lib "winspool.drv" (ByVal hPrinter As IntPtr) As Integer
    Private Declare Function EndPagePrinter Lib "winspool.drv" (ByVal hPrinter As IntPtr) As Integer
    ''' <summary>
    ''' The A aliases are the ANSI entry points, which match the ANSI string marshaling that Declare
    ''' uses when no charset is given.
    ''' </summary>
    Private Declare Function OpenPrinter Lib "winspool.drv" Alias "OpenPrinterA" (ByVal pPrinterName As String, ByRef phPrinter As IntPtr, ByVal pDefault As IntPtr) As Integer
    ''' <summary>
    ''' BK_TRANSPARENT holds the GDI TRANSPARENT value for the nBkMode argument.
    ''' </summary>
    Private Declare Function SetBkMode Lib "gdi32" (ByVal hDC As Integer, ByVal nBkMode As Integer) As Integer
    Private Declare Function StartDocPrinter Lib "winspool.drv" Alias "StartDocPrinterA" (ByVal hPrinter As IntPtr, ByVal level As Integer, ByRef pDocInfo As DOC_INFO_1) As Integer
    Private Declare Function StartPagePrinter Lib "winspool.drv" (ByVal hPrinter As IntPtr) As Integer
    ''' <summary>
    ''' With ANSI marshaling the string is sent in the system code page. On a single-byte code page,
    ''' cdBuf is its length in characters, which equals its length in bytes.
    ''' </summary>
    Private Declare Function WritePrinter Lib "winspool.drv" (ByVal hPrinter As IntPtr, ByVal pBuf As String, ByVal cdBuf As Integer, ByRef pcWritten As Integer) As Integer

    'Nome do arquivo em disco gerado pelo relatório.
    Public Property glbNomeArquivoDisco() As String
        Get
            Return glfNomeArquivoDisco
        End Get
        Set(ByVal value As String)
            glfNomeArquivoDisco = value
        End Set
    End Property

    'Indica se o relatório foi cancelado.
    Public Property glbRelatorioCancelado() As Boolean
        Get
            Return glfRelatorioCancelado
        End Get
        Set(ByVal value As Boolean)
            glfRelatorioCancelado = value
            ' Only a True value hides the progress display. Setting False does not show it again.
            If glfRelatorioCancelado Then supEscondeProgresso()
        End Set
    End Property

    'Limite superior do array de colunas.
    Public ReadOnly Property UBoundGlbColunas() As Short
        Get
            Return VB6ArrayMethods.UBound6(glbColunas, 1)
        End Get
    End Property

    'DESCRIÇÃO DO MÓDULO.
    'Estrutura de código padrão para gerar novas sub-rotinas de impressão.
    'Atribuição de valores à variáveis array.
    Public Sub ReDimGlbColunas(ByVal parValor As Short)

        ' Slot 0 stays Nothing and only 1 to parValor get objects. Example: parValor 3 gives four
        ' slots, with instances in 1, 2 and 3.
        ReDim glbColunas(parValor)
        For vincr As Short = 1 To parValor
            glbColunas(vincr) = New clsColunas
        Next

    End Sub

    'Redimensionamento de variáveis array globais.
    Public Sub ReDimPreserveGlbColunas(ByVal parValor As Short)

        ' Only slots above the old upper bound get new objects, so existing columns keep their
        ' settings. When parValor is below the old bound the array is cut and the loop does not
        ' run.
        Dim limite As Short = VB6ArrayMethods.UBound6(glbColunas, 1) + 1
        ReDim Preserve glbColunas(parValor)
        For vincr As Short = limite To parValor
            glbColunas(vincr) = New clsColunas
        Next

    End Sub

    '-------------------------------------------------------------------------------
    ' Alteração do layout atribuído ao relatório.
    '-------------------------------------------------------------------------------
    'OBJETIVO: Este procedimento permite que um relatório seja chamado para impressão
    '          ignorando as informações parametrizadas e siga um leiaute proposto como
    '          parâmetro do método.
    '
    'PARAMETRO: Este método recebe os seguintes parâmetros:
    '    parNumeroRelatorio - Número do relatório que será analizado
    '    parParametros      - Layout a ser obedecido pelo relatório. Para maiores
    '                         informações consulte o método nps_PrintRelatorio.
    'RETORNO: Este método retorna True se o layout foi alterado e False caso contrário.
    '-------------------------------------------------------------------------------
    Public Function supAlteraLayOutRelatorio(ByVal parNumeroRelatorio As Short,
                                             ByVal parParametros As String) As Boolean

        Dim vinNrSaida As Short
        Dim vinNmArquivo As String = ""
        Dim vinCriptografa As Short
        Dim visCaminhoPanoFundo As String = ""

        Try

            ' These are cleared before anything else, so an early False return leaves the title,
            ' headers and font empty.
            glfFontName = ""
            glfFontSize = 0
            glfCabecalhoLinhaDetalhe = ""
            glfTitulo = ""
            glfCabecalho1 = ""
            glfCabecalho2 = ""

            'Carregamento dos parâmetros do relatório.
            vinNrSaida = glfParametrosRelatorio.inSaidaRelatorio
            vinNmArquivo = glfParametrosRelatorio.dsNomeArquivo
            vinCriptografa = glfParametrosRelatorio.inSaidaCriptografada
            visCaminhoPanoFundo = glfParametrosRelatorio.dsCaminhoFigura
            If supLeParametrosRelatorio(parNumeroRelatorio) = False Then
                Return False
            End If

            'Verifica a existência das fontes.
            supInicializaLinhasTabelas(parParametros)
            If zzzVerificaFontes(enuVerificacaoFonte.suVerificaTudo) = False Then
                Return False
            End If

            'Carrega parâmetros das colunas.
            supParametrosColunas(parNumeroRelatorio)

            'Monta cabeçalho.
            If glfParametrosRelatorio.nrColunasLinha > 0 Then supMontaCabecalhoDetalhe()

            'Validação do pano de fundo do relatório.
            If glfParametrosRelatorio.dsCaminhoFigura <> "" And glfParametrosRelatorio.inSaidaRelatorio = 1 And glfImprimePanoFundo = True Then
                'Define a unidade de medida.
                Dim vinScaleMode As Short
                vinScaleMode = Impressora.ScaleMode
                ' Page size and figure coordinates are compared in millimetres. The caller's scale
                ' mode is put back at the end of this block.
                Impressora.ScaleMode = vbMillimeters

                'Verifica se a imagem do pano de fundo ultrapassa os limites da página.
                If CType(glfParametrosRelatorio.vlCoordenadaXFigura, Single) > Impressora.ScaleWidth Then
                    supSMsgBox("O pano de fundo do relatório não será impresso porque transcende os limites da página. Faça as devidas correções na definição do relatório.",
                               vbExclamation)
                    ' An empty path makes the remaining checks in this block skip the image.
                    glfParametrosRelatorio.dsCaminhoFigura = ""
                    visCaminhoPanoFundo = ""
                End If

                If glfParametrosRelatorio.dsCaminhoFigura <> "" Then
                    If CType(glfParametrosRelatorio.vlCoordenadaYFigura, Single) > Impressora.ScaleHeight Then
                        supSMsgBox("O pano de fundo do relatório não será impresso porque transcende os limites da página. Faça as devidas correções na definição do relatório.",
                                   vbExclamation)
                        glfParametrosRelatorio.dsCaminhoFigura = ""
                        visCaminhoPanoFundo = ""
                    End If
                End If

                If glfParametrosRelatorio.dsCaminhoFigura <> "" Then
                    ' This only warns. The two clamps below do the resizing, each axis on its own,
                    ' so an image may be cut on one axis only.
                    If CType(glfParametrosRelatorio.vlCoordenadaXFigura + glfParametrosRelatorio.vlComprimentoFigura, Single) >
                                Impressora.ScaleWidth Or CType(glfParametrosRelatorio.vlCoordenadaYFigura + glfParametrosRelatorio.vlAlturaFigura, Single) >
                                Impressora.ScaleHeight Then supSMsgBox("O pano de fundo do relatório será redimensionado porque transcende os limites da página.",
                                                                       vbExclamation)

                    'Ajuste de tamanho dimensional.
                    If CType(glfParametrosRelatorio.vlCoordenadaXFigura + glfParametrosRelatorio.vlComprimentoFigura, Single) >
                                Impressora.ScaleWidth Then glfParametrosRelatorio.vlComprimentoFigura = Impressora.ScaleWidth - CType(glfParametrosRelatorio.vlCoordenadaXFigura, Single)

                    ' Same rule for the height. Example: page 297 mm high, Y 200 and height 150
                    ' gives 350, so the height becomes 97.
                    If CType(glfParametrosRelatorio.vlCoordenadaYFigura + glfParametrosRelatorio.vlAlturaFigura, Single) >
                                Impressora.ScaleHeight Then glfParametrosRelatorio.vlAlturaFigura = Impressora.ScaleHeight - CType(glfParametrosRelatorio.vlCoordenadaYFigura, Single)
                End If

                'Restauração do scale mode.
                Impressora.ScaleMode = vinScaleMode
            End If

            'Atribui os novos valores para os parâmetros do relatório.
            glfParametrosRelatorio.inSaidaRelatorio = vinNrSaida
            glfParametrosRelatorio.dsNomeArquivo = vinNmArquivo
            glfParametrosRelatorio.inSaidaCriptografada = vinCriptografa
            ' This puts back the path saved before the reload, or none when the fitting checks
            ' above dropped the image.
            glfParametrosRelatorio.dsCaminhoFigura = visCaminhoPanoFundo

            ' This runs after the write-back, so the layout string is handled against the restored
            ' output settings.
            supTrataParametrosRelatorio(parParametros)

            Return True

        Catch excecaoPrograma As Exception

            'NAO_FACA: Chame o método supTrataErro caso você deseje tratamento para
            '          erros de programa. Ative o tratamento de erro nesta sub-rotina
            '          através do bloco de códigos abaixo. Se for tratamento de erro
            '          de usuário, simplesmente exiba a mensagem de erro evitando
            '          tratar Err.Number.
            If supTrataErro(Err) = True Then
                ' Stop breaks into the debugger when supTrataErro returns True. Either way the
                ' function then falls through and returns False.
                Stop
            End If

        End Try

        'Mensagem de erro não tratado.
        Return False

    End Function

    '-------------------------------------------------------------------------------
    ' Execução de configurações de impressão.
    '-------------------------------------------------------------------------------
    'OBJETIVO: Este procedimento é utilizado para fazer uma ajuste automático no
    '          formulário de configuração de relatório associando a saída, número
    '          de cópias, criptografia da saída etc.
    '
    'PARAMETRO: Este método recebe os seguintes parâmetros:
    '    parConfiguracao - Parametrização de impressão do relatório a ser configurada.
    '                      Para maiores informações consulte o método nps_PrintRelatorio.
    'RETORNO: Este método não retorna valores.
    '-------------------------------------------------------------------------------
    Public Sub supAplicaConfiguracaoRelatorio(ByVal parConfiguracao As String)

        With frmConfiguracoesRelatorio

            'Selecionando o tipo de saída.
            .optSaida(CType(supRetornaParametro(parConfiguracao, "Saida", "1"), Short)).Value = True

            ' The file name is taken only when option 1 is not selected, so an Arquivo value is
            ' ignored for output 1.
            If .optSaida(1).Value = False Then .mskNmArquivo.Text = supRetornaParametro(parConfiguracao, "Arquivo", "")

            ' CBool turns "1" into True, which is -1 in VB. Abs6 makes it 1, the checked value of
            ' a check box, while "0" gives 0. A text that CBool cannot read raises an error.
            .chkImprimePanoFundo.Value = VB6Methods.Abs6(CBool(supRetornaParametro(parConfiguracao, "PanoFundo", "0")))
            .chkAcentuacao.Value = VB6Methods.Abs6(CBool(supRetornaParametro(parConfiguracao, "Acentuacao", "0")))
            .chkVisualiza.Value = VB6Methods.Abs6(CBool(supRetornaParametro(parConfiguracao, "Visualiza", "0")))
            .mskNrCopias.Text = supRetornaParametro(parConfiguracao, "Copias", "1")

            'Atribuição de tag para indicar execução direta.
            .Tag = "#DIRETO#"

        End With

    End Sub

    '-------------------------------------------------------------------------------
    ' Atualização dos parâmetros utilizados no cabeçalho do relatório.
    '-------------------------------------------------------------------------------
    'OBJETIVO: Este procedimento pode ser chamado para uma atualização no cabeçalho
    '          do relatório, seu título ou as linhas de descrição do mesmo. Para isto,
    '          informe qual parte do cabeçalho será atualizada por meio do parâmetro
    '          parNumeroCabecalho.
    'PARAMETROS: Este método recebe os seguintes parâmetros:
    '    parNumeroCabecalho - Deve conter 1, 2, 0 ou -1 conforme seja, respectivamente
    '                         a linha 1, 2, o título do relatório ou todas as linhas.
    '    parParametros      - Layout a ser obedecido pelo relatório. Para maiores
    '                         informações consulte o método nps_PrintRelatorio.
    'RETORNO: Este método não retorna valores.
    '
    'OBSERVAÇÃO: A variável glbRelatorioCancelado é utilizada para informar se
    '            relatório não pode ser aberto, seja por erro ou por cancelamento
    '            de informação ao usuário sobre fonte inexistente.
    '-------------------------------------------------------------------------------
    Public Sub supAtualizaParametrosCabecalho(ByVal parNumeroCabecalho As Short,
                                              ByVal parParametros As String)

        Try

            'Seleciona o tipo de atualização de cabeçalho.
            Select Case parNumeroCabecalho

                    'Atualizar todo o cabeçalho.
                Case -1
                    'Verificação das variáveis novas.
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

                    'Somente o título.
                Case 0
                    'Verificação da variável nova.
                    If glfParametrosRelatorio.dsTitulo <> "" Then
                        glfTitulo = glfParametrosRelatorio.dsTitulo
                        supVerificaMacro(parParametros, glfTitulo)

                    End If

                    'Somente a primeira linha de descrição.
                Case 1
                    'Verificação da variável nova.
                    If glfParametrosRelatorio.dsCabecalhoLinha1 <> "" Then
                        glfCabecalho1 = glfParametrosRelatorio.dsCabecalhoLinha1
                        supVerificaMacro(parParametros, glfCabecalho1)

                    End If

                    'Somente a segunda linha de descrição.
                Case 2
                    'Verificação da variável nova.
                    If glfParametrosRelatorio.dsCabecalhoLinha2 <> "" Then
                        glfCabecalho2 = glfParametrosRelatorio.dsCabecalhoLinha2
                        supVerificaMacro(parParametros, glfCabecalho2)
                    End If

            End Select

            ' The font check runs on every call, even when parNumeroCabecalho matches no case. A
            ' failure marks the report cancelled, which also hides the progress display through
            ' the property setter.
            If zzzVerificaFontes(enuVerificacaoFonte.suVerificaTudo) = False Then glbRelatorioCancelado = True

        Catch excecaoPrograma As Exception

            'NAO_FACA: Chame o método supTrataErro caso você deseje tratamento para
            '          erros de programa. Ative o tratamento de erro nesta sub-rotina
            '          através do bloco de códigos abaixo. Se for tratamento de erro
            '          de usuário, simplesmente exiba a mensagem de erro evitando
            '          tratar Err.Number.
            If supTrataErro(Err) = True Then
                Stop
            End If

        End Try

    End Sub

    '-------------------------------------------------------------------------------
    ' Recebimento de assinantes para relatório.
    '-------------------------------------------------------------------------------
    'OBJETIVO: Este método recebe a relação de assinantes que deverá ser impressa no
    '          relatório.
    '
    'PARAMETRO: Este método recebe os seguintes parâmetros:
    '    ParAssinantes - recebimento de container com a relação de assinantes que
    '                    signatários do relatório. Para obter informações sobre a
    '                    estrutura de dados recebida pelo container, consulte a
    '                    descrição da classe clsAssinantes.vb.
    'RETORNO: Esta função não retorna valores.
    '-------------------------------------------------------------------------------
    Public Sub supConfiguraAssinantesRelatorio(ByVal parAssinantes As clsContainer)

        ' The signatories are held in the module-level container, so they outlive this call.
        glfAssinantes.LoadFromContainer(parAssinantes)

    End Sub

    '-------------------------------------------------------------------------------
    ' Função de conversão de acentos.
    '-------------------------------------------------------------------------------
    'OBJETIVO: Este método recebe uma string e trata ou não os seus acentos.
    '
    'PARAMETRO: Este método recebe os seguintes parâmetros:
    '    parString - String que terá os acentos alterados.
    'RETORNO: Este método retorna a string idêntica ao parâmetro parString caso os
    '         acentos estejam habilitados e a variável glfAcentuacao seja True. Caso
    '         contrário, retornará uma string de saída igual a remoção dos acentos.
    '-------------------------------------------------------------------------------
    Public Function supConverteAcento(ByVal parString As String) As String

        ' glfAcentuacao starts as False, so accents are removed unless accentuation is turned on.
        If glfAcentuacao = False Then parString = supRetiraAcentuacao(parString)
        Return parString

    End Function

    '-------------------------------------------------------------------------------
    'OBJETIVO: Converter caracteres especiais de texto em formato HTML.
    '
    'PARAMETRO: Este método recebe os seguintes parâmetros:
    '     parString - String a ser convertida.
    '
    'RETORNO: Esta função retorna uma string com caracteres convertidos.
    '-------------------------------------------------------------------------------
    Public Function supConverteCaracteresEspeciais(ByVal parString As String) As String

        Dim visConverte As New AutoStringBuilder

        For visContador As Integer = 1 To Len(parString)

            'Conversão de letras.
            Select Case InStr(" <>&áÁâÂàÀãÃçÇéÉêÊíÍóÓôÔõÕúÚüÜ", Mid(parString, visContador, 1))

                ' 0 means the character is not in the list and 1 is the space, so both are copied
                ' unchanged. Quotes are not in the list and pass through as they are. An empty
                ' string skips the loop and gives an empty result. Example: "a<b" becomes
                ' "a&lt;b".
                Case 0, 1
                    visConverte += Mid(parString, visContador, 1)

                Case 2 : visConverte += "&lt;"
                Case 3 : visConverte += "&gt;"
                Case 4 : visConverte += "&amp;"

                Case 5 : visConverte += "&aacute;" 'á.
                Case 6 : visConverte += "&Aacute;" 'Á.
                Case 7 : visConverte += "&acirc;" 'â.
                Case 8 : visConverte += "&Acirc;" 'Â.
                Case 9 : visConverte += "&agrave;" 'à.
                Case 10 : visConverte += "&Agrave;" 'À.
                Case 11 : visConverte += "&atilde;" 'ã.
                Case 12 : visConverte += "&Atilde;" 'Ã.
                Case 13 : visConverte += "&ccedil;" 'ç.
                Case 14 : visConverte += "&Ccedil;" 'Ç.
                Case 15 : visConverte += "&eacute;" 'é.
                Case 16 : visConverte += "&Eacute;" 'É.
                Case 17 : visConverte += "&ecirc;" 'ê.
                Case 18 : visConverte += "&Ecirc;" 'Ê.
                Case 19 : visConverte += "&iacute;" 'í.
                Case 20 : visConverte += "&Iacute;" 'Í.
                Case 21 : visConverte += "&oacute;" 'ó.
                Case 22 : visConverte += "&Oacute;" 'Ó.
                Case 23 : visConverte += "&ocirc;" 'ô.
                Case 24 : visConverte += "&Ocirc;" 'Ô.
                Case 25 : visConverte += "&otilde;" 'õ.
                Case 26 : visConverte += "&Otilde;" 'Õ.
                Case 27 : visConverte += "&uacute;" 'ú.
                Case 28 : visConverte += "&Uacute;" 'Ú.
                Case 29 : visConverte += "&uuml;" 'ü.
                Case 30 : visConverte += "&Uuml;" 'Ü.

            End Select

        Next

        Return CType(visConverte, String)

    End Function

End Module
