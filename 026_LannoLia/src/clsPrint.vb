''' <summary>
''' Exposes the report-printing procedures and global print settings of modSUPRINT through a class
''' that can be registered for COM under a ProgId, so callers that hold an object reference can
''' drive the same printing engine as code that calls the module directly. Every method forwards its
''' arguments to the matching module procedure and hands back its result, and every property reads
''' or writes a module-level variable, so the class has no state of its own: all instances share one
''' report context. A caller that changes glbMargemEsquerda through one instance therefore affects
''' reports driven through any other instance or through modSUPRINT itself.
''' </summary>
Friend Class Mirror_clsPrint

    <Microsoft.VisualBasic.CompilerServices.StandardModule>
    <System.Runtime.InteropServices.ProgId("dorsaBex.clsPrint")>
    <VBLibrary.VB6AnnotationAttribute(GlobalClass:=True)>
    <VBLibrary.VB6ObjectAttribute("dorsaBex.clsPrint")>
    Public Class clsPrint

        ''' <summary>
        ''' Passes the picture, position and size straight through, with the ID-tag flag defaulting
        ''' to False when the caller leaves it out.
        ''' </summary>
        Public Function supImprimeFigura(parPicture As VBLibrary.VB6PictureBox, parX As Double, parY As Double, parComprimento As Double, parAltura As Double, Optional parImprimeIDTag As Boolean = False) As Boolean
            Return modSUPRINT.supImprimeFigura(parPicture, parX, parY, parComprimento, parAltura, parImprimeIDTag)
        End Function

        ''' <summary>
        ''' Same forwarding as supImprimeFigura, but with an explicit ID and page-definition number
        ''' passed on unchanged.
        ''' </summary>
        Public Function supImprimeFiguraComID(parPicture As VBLibrary.VB6PictureBox, parX As Double, parY As Double, parComprimento As Double, parAltura As Double, parID As String, parPaginaDefinicao As Integer) As Boolean
            Return modSUPRINT.supImprimeFiguraComID(parPicture, parX, parY, parComprimento, parAltura, parID, parPaginaDefinicao)
        End Function


        Public Function supLeSequenciaPCL(parcdRelatorio As Short, parnrSequencia As Short) As String
            supLeSequenciaPCL = modSUPRINT.supLeSequenciaPCL(parcdRelatorio, parnrSequencia)
        End Function

        Public Function supConverteCaracteresEspeciais(parOrigem As String) As String
            supConverteCaracteresEspeciais = modSUPRINT.supConverteCaracteresEspeciais(parOrigem)
        End Function

        Public Function supAlteraLayOutRelatorio(parNumeroRelatorio As Short, parParametros As String) As Boolean
            supAlteraLayOutRelatorio = modSUPRINT.supAlteraLayOutRelatorio(parNumeroRelatorio, parParametros)
        End Function

        Public Sub supAplicaConfiguracaoRelatorio(parConfiguracao As String)
            modSUPRINT.supAplicaConfiguracaoRelatorio(parConfiguracao)
        End Sub

        Public Sub supAtualizaParametrosCabecalho(parNumeroCabecalho As Short, parParametros As String)
            Call modSUPRINT.supAtualizaParametrosCabecalho(parNumeroCabecalho, parParametros)
        End Sub

        Public Function supConverteAcento(parLinha As String) As String
            Return modSUPRINT.supConverteAcento(parLinha)
        End Function

        ''' <summary>
        ''' The module routine takes three more arguments than this wrapper exposes; they are fixed
        ''' here to False, False and Nothing, so COM callers cannot ask for header/footer or
        ''' blank-line output in DOC conversion, unlike the SXW wrapper below.
        ''' </summary>
        Public Function supConverteFormatoRELparaDOC(parNomeArquivoREL As String, Optional parNomeArquivoDOC As String = "", Optional parIntervaloPaginas As String = "") As String
            supConverteFormatoRELparaDOC = modSUPRINT.supConverteFormatoRELparaDOC(parNomeArquivoREL, parNomeArquivoDOC, parIntervaloPaginas, False, False, Nothing)
        End Function

        ''' <summary>
        ''' Every argument is optional with defaults of empty string or zero, so a bare call
        ''' forwards ("", 0, 0, 0, 0, "").
        ''' </summary>
        Public Function supConverteFormatoRELparaHTML(Optional parImagem As String = "", Optional parTop As Short = 0, Optional parLeft As Short = 0, Optional parHeight As Short = 0, Optional parWidth As Short = 0, Optional parDestino As String = "") As String
            supConverteFormatoRELparaHTML = modSUPRINT.supConverteFormatoRELparaHTML(parImagem, parTop, parLeft, parHeight, parWidth, parDestino)
        End Function

        Public Function supConverteFormatoRELparaPCL() As String
            supConverteFormatoRELparaPCL = modSUPRINT.supConverteFormatoRELparaPCL()
        End Function

        ''' <summary>
        ''' Unlike the DOC wrapper, the two Boolean options are forwarded from the caller; only the
        ''' last module argument is fixed to Nothing.
        ''' </summary>
        Public Function supConverteFormatoRELparaSXW(parNomeArquivoREL As String, Optional parNomeArquivoSXW As String = "", Optional parIntervaloPaginas As String = "", Optional parImprimeCabecalhoRodape As Boolean = False, Optional parImprimeLinhasEmBranco As Boolean = False) As String
            supConverteFormatoRELparaSXW = modSUPRINT.supConverteFormatoRELparaSXW(parNomeArquivoREL, parNomeArquivoSXW, parIntervaloPaginas, parImprimeCabecalhoRodape, parImprimeLinhasEmBranco, Nothing)
        End Function

        ''' <summary>
        ''' When no configuration object is supplied, Nothing is forwarded and the module decides
        ''' what to do without one.
        ''' </summary>
        Public Sub supFinalizaRelatorio(Optional parConfiguracaoRelatorio As clsConfiguracaoRelatorio = Nothing)
            Call modSUPRINT.supFinalizaRelatorio(parConfiguracaoRelatorio)
        End Sub

        ''' <summary>
        ''' parLinhaImpressao is ByRef, so whatever the module writes back into the line reaches the
        ''' caller's variable.
        ''' </summary>
        Public Function supImpressao(ByRef parLinhaImpressao As String, parNumeroFile As Short, parParametro As String) As Boolean
            Return modSUPRINT.supImpressao(parLinhaImpressao, parNumeroFile, parParametro)
        End Function
        Public Sub supImprimeCabecalhos()
            Call modSUPRINT.supImprimeCabecalhos()
        End Sub

        Public Sub supImprimeCodigoBarras(parCodigo As String, parPosicaoXMilimetros As Double, parPosicaoYMilimetros As Double, parCodigoBarras As enuCodigoBarras, parTamanhoFonte As Single)
            Call modSUPRINT.supImprimeCodigoBarras(parCodigo, parPosicaoXMilimetros, parPosicaoYMilimetros, parCodigoBarras, parTamanhoFonte)
        End Sub

        Public Function supImprimeFiguraAnterior(parPicture As VBLibrary.VB6PictureBox, parX As Double, parY As Double, parComprimento As Double, parAltura As Double) As Boolean
            supImprimeFiguraAnterior = modSUPRINT.supImprimeFiguraAnterior(parPicture, parX, parY, parComprimento, parAltura)
        End Function

        ''' <summary>
        ''' The working line is passed ByRef, so any change the module makes to it is visible to the
        ''' caller after the call.
        ''' </summary>
        Public Sub supImprimeLinha(ByRef parLinhaTrabalho As String, parParametrosImpressao As String)
            Call modSUPRINT.supImprimeLinha(parLinhaTrabalho, parParametrosImpressao)
        End Sub

        Public Sub supImprimeRodape(parNumeroFile As Short)
            Call modSUPRINT.supImprimeRodape(parNumeroFile)
        End Sub

        Public Sub supImprimeTrueGrid(parTabela As PrilaLio.SUGrid, parNumeroRelatorio As Short, parParametros As String)
            Call modSUPRINT.supImprimeTrueGrid(parTabela, parNumeroRelatorio, parParametros)
        End Sub

        Public Function supInicializaAmbiente(parNumeroRelatorio As Short, parParametros As String) As Boolean
            supInicializaAmbiente = modSUPRINT.supInicializaAmbiente(parNumeroRelatorio, parParametros)
        End Function

        ''' <summary>
        ''' Routes to supInicializaAmbienteSilencioso rather than to a module procedure of the same
        ''' name, so this entry point and supInicializaAmbiente start the environment through
        ''' different module routines.
        ''' </summary>
        Public Function supInicializaAmbienteDLL(parNumeroRelatorio As Short, parParametros As String, parConfiguracaoRelatorio As clsConfiguracaoRelatorio) As Boolean
            supInicializaAmbienteDLL = modSUPRINT.supInicializaAmbienteSilencioso(parNumeroRelatorio, parParametros, parConfiguracaoRelatorio)
        End Function

        Public Sub supInicializaLinhasTabelas(parParametros As String)
            Call modSUPRINT.supInicializaLinhasTabelas(parParametros)
        End Sub

        ''' <summary>
        ''' The configuration object is optional; when omitted, Nothing is passed on to the module.
        ''' </summary>
        Public Function supInicializaRelatorio(parNumeroRelatorio As Short, parParametros As String, Optional parConfiguracaoRelatorio As clsConfiguracaoRelatorio = Nothing) As Boolean
            supInicializaRelatorio = modSUPRINT.supInicializaRelatorio(parNumeroRelatorio, parParametros, parConfiguracaoRelatorio)
        End Function

        ''' <summary>
        ''' Both the font name and the size are ByRef, so the module can replace them with an
        ''' equivalent font and size for the caller to use.
        ''' </summary>
        Public Function supLeEquivalencia(ByRef parFonte As String, ByRef parTamanho As Single) As Boolean
            supLeEquivalencia = modSUPRINT.supLeEquivalencia(parFonte, parTamanho)
        End Function

        Public Function supLeParametrosRelatorio(parNumeroRelatorio As Integer) As Boolean
            supLeParametrosRelatorio = modSUPRINT.supLeParametrosRelatorio(parNumeroRelatorio)
        End Function

        Public Sub supMontaCabecalhoDetalhe()
            Call modSUPRINT.supMontaCabecalhoDetalhe()
        End Sub

        Public Sub supMontaImprimeLinhaDetalhe()
            Call modSUPRINT.supMontaImprimeLinhaDetalhe()
        End Sub

        ''' <summary>
        ''' One of two overloads: this one accepts a VB6FixedString and the next accepts a plain
        ''' String. Both are ByRef, so the line the module builds, with parConteudo placed at
        ''' parPosicao in a field of parTamanho characters aligned by parAlinhamento, comes back in
        ''' the caller's variable.
        ''' </summary>
        Public Sub supMontaLinha(ByRef parLinha As VBLibrary.VB6FixedString, parConteudo As String, parTamanho As Short, parAlinhamento As String, parPosicao As Short)
            Call modSUPRINT.supMontaLinha(parLinha, parConteudo, parTamanho, parAlinhamento, parPosicao)
        End Sub

        ''' <summary>
        ''' String overload of supMontaLinha; overload resolution picks it for ordinary String
        ''' variables, and the result is written back through the ByRef line.
        ''' </summary>
        Public Sub supMontaLinha(ByRef parLinha As String, parConteudo As String, parTamanho As Short, parAlinhamento As String, parPosicao As Short)
            Call modSUPRINT.supMontaLinha(parLinha, parConteudo, parTamanho, parAlinhamento, parPosicao)
        End Sub

        Public Sub supNovaPagina()
            Call modSUPRINT.supNovaPagina()
        End Sub

        Public Sub supParametrosColunas(parcdRelatorio As Short)
            Call modSUPRINT.supParametrosColunas(parcdRelatorio)
        End Sub

        ''' <summary>
        ''' Only partpServico is an input; the other five arguments are ByRef, so the module hands
        ''' the output device, file name, accent mode, preview mode and copy count back through
        ''' them.
        ''' </summary>
        Public Sub supParametrosConfiguracaoRelatorio(partpServico As String, ByRef parSaidaImpressora As Short, ByRef parnmArquivo As String, ByRef parAcentuacao As Short, ByRef parVisualizacao As Short, ByRef parnrCopias As Short)
            Call modSUPRINT.supParametrosConfiguracaoRelatorio(partpServico, parSaidaImpressora, parnmArquivo, parAcentuacao, parVisualizacao, parnrCopias)
        End Sub

        Public Sub supRetiraEventos()
            Call modSUPRINT.supRetiraEventos()
        End Sub

        Public Sub supTrataParametrosRelatorio(parParametros As String)
            Call modSUPRINT.supTrataParametrosRelatorio(parParametros)
        End Sub

        Public Sub supVerificaCancelamento()
            Call modSUPRINT.supVerificaCancelamento()
        End Sub

        ''' <summary>
        ''' Font name and size are ByRef and may be changed by the module; the Short result is
        ''' returned alongside them.
        ''' </summary>
        Public Function supVerificaFonte(ByRef parFontName As String, ByRef parFontSize As Single) As Short
            supVerificaFonte = modSUPRINT.supVerificaFonte(parFontName, parFontSize)
        End Function

        ''' <summary>
        ''' Both strings are ByRef, so the module can rewrite the parameter string and the line in
        ''' place.
        ''' </summary>
        Public Sub supVerificaMacro(ByRef parStringParametros As String, ByRef parStringLinha As String)
            Call modSUPRINT.supVerificaMacro(parStringParametros, parStringLinha)
        End Sub

        ''' <summary>
        ''' The parameter line is ByRef, so any defaults the module adds end up in the caller's
        ''' string.
        ''' </summary>
        Public Sub supVerificaParametrosDefault(ByRef parLinhaParametros As String)
            Call modSUPRINT.supVerificaParametrosDefault(parLinhaParametros)
        End Sub

        ''' <summary>
        ''' An omitted report name already defaults to "", and IsMissing6 also maps a missing value
        ''' to "", so the module always receives a string. The function sets no return value of its
        ''' own.
        ''' </summary>
        Public Function supVisualizacaoRelatorio(parModal As Boolean, Optional parNmRelatorio As String = "")
            Call modSUPRINT.supVisualizacaoRelatorio(parModal, If(VBLibrary.VB6VariantMethods.IsMissing6(parNmRelatorio), "", parNmRelatorio))
        End Function

        Public Function supWordWrapString(parString As String, parTamanho As Short, parMargem As Short, parImprimir As Boolean) As Short
            supWordWrapString = modSUPRINT.supWordWrapString(parString, parTamanho, parMargem, parImprimir)
        End Function

        Public Sub supTrataMargens(parParametros As String)
            Call modSUPRINT.supTrataMargens(parParametros)
        End Sub

        Public ReadOnly Property Impressora() As clsImpressora
            Get
                Return modSUPRINT.Impressora
            End Get
        End Property

        ''' <summary>
        ''' Default indexed property over the module's glbColunas array, so callers can write obj(i)
        ''' directly. Reads return the element as Object. Writes go through DirectCast to
        ''' clsColunas, so assigning anything other than a clsColunas or Nothing throws
        ''' InvalidCastException.
        ''' </summary>
        Default Public Property glbColunas(parIndice As Int16) As Object
            Get
                Return modSUPRINT.glbColunas(parIndice)
            End Get
            Set(value As Object)
                modSUPRINT.glbColunas(parIndice) = DirectCast(value, clsColunas)
            End Set
        End Property

        ''' <summary>
        ''' Upper bound of glbColunas as the module reports it; use it as the last valid index for
        ''' the default property.
        ''' </summary>
        Public ReadOnly Property UBoundGlbColunas() As Short
            Get
                Return modSUPRINT.UBoundGlbColunas()
            End Get
        End Property

        ''' <summary>
        ''' Resizes the module's column array to the given upper bound. Because the array is module
        ''' state, every instance sees the new size at once.
        ''' </summary>
        Public Sub ReDimGlbColunas(parValor As Short)
            Call modSUPRINT.ReDimGlbColunas(parValor)
        End Sub

        ''' <summary>
        ''' Companion to ReDimGlbColunas that calls the module's preserving resize with the same
        ''' upper-bound argument.
        ''' </summary>
        Public Sub ReDimPreserveGlbColunas(parValor As Short)
            Call modSUPRINT.ReDimPreserveGlbColunas(parValor)
        End Sub


        Public Property glbDiferencaSaltoLinha() As Decimal
            Get
                Return modSUPRINT.glbDiferencaSaltoLinha
            End Get
            Set(value As Decimal)
                modSUPRINT.glbDiferencaSaltoLinha = value
            End Set
        End Property

        Public Property glbNaoExibirMensagemEstouroLinha() As Boolean
            Get
                Return modSUPRINT.glbNaoExibirMensagemEstouroLinha
            End Get
            Set(value As Boolean)
                modSUPRINT.glbNaoExibirMensagemEstouroLinha = value
            End Set
        End Property

        Public Property glbNomeArquivoDisco() As String
            Get
                Return modSUPRINT.glbNomeArquivoDisco
            End Get
            Set(value As String)
                modSUPRINT.glbNomeArquivoDisco = value
            End Set
        End Property

        Public Property glbSaltouPagina() As Short
            Get
                Return modSUPRINT.glbSaltouPagina
            End Get
            Set(value As Short)
                modSUPRINT.glbSaltouPagina = value
            End Set
        End Property

        Public Property glbFontName() As String
            Get
                Return modSUPRINT.glbFontName
            End Get
            Set(value As String)
                modSUPRINT.glbFontName = value
            End Set
        End Property

        Public Property glbFontSize() As Short
            Get
                Return modSUPRINT.glbFontSize
            End Get
            Set(value As Short)
                modSUPRINT.glbFontSize = value
            End Set
        End Property

        ''' <summary>
        ''' Read-only: callers get the module's current parameters object but cannot replace it
        ''' through this class, though they can still change the object's members.
        ''' </summary>
        Public ReadOnly Property glbNovoParametrosRelatorio() As clsParametrosRelatorio
            Get
                Return modSUPRINT.glbNovoParametrosRelatorio
            End Get
        End Property

        ''' <summary>
        ''' Shared flag: setting it through any instance changes the value the module and every
        ''' other instance read.
        ''' </summary>
        Public Property glbRelatorioCancelado() As Boolean
            Get
                Return modSUPRINT.glbRelatorioCancelado
            End Get
            Set(value As Boolean)
                modSUPRINT.glbRelatorioCancelado = value
            End Set
        End Property

        Public Function supRetornaConfiguracaoRelatorio() As String
            Return modSUPRINT.supRetornaConfiguracaoRelatorio()
        End Function

        Public Function supRetornaSaidaRelatorio() As Short
            Return modSUPRINT.supRetornaSaidaRelatorio()
        End Function

        Public Function supRetornaStringCodigoBarras(parnrCodigoBarras As String) As String
            supRetornaStringCodigoBarras = modSUPRINT.supRetornaStringCodigoBarras(parnrCodigoBarras)
        End Function


        Public Property glbImprimeNegrito() As Boolean
            Get
                Return modSUPRINT.glbImprimeNegrito
            End Get
            Set(value As Boolean)
                modSUPRINT.glbImprimeNegrito = value
            End Set
        End Property

        Public Property glbLinhasRestantes() As Short
            Get
                Return modSUPRINT.glbLinhasRestantes
            End Get
            Set(value As Short)
                modSUPRINT.glbLinhasRestantes = value
            End Set
        End Property

        Public Property glbMargemEsquerda() As Short
            Get
                Return modSUPRINT.glbMargemEsquerda
            End Get
            Set(value As Short)
                modSUPRINT.glbMargemEsquerda = value
            End Set
        End Property

        Public Property glbMargemSuperior() As Short
            Get
                Return modSUPRINT.glbMargemSuperior
            End Get
            Set(value As Short)
                modSUPRINT.glbMargemSuperior = value
            End Set
        End Property

        ''' <summary>
        ''' The public name differs from the module field it wraps, glbNumeroLinha; the attribute
        ''' above records that field name.
        ''' </summary>
        <VBLibrary.VB6TranslateAttribute("glbNumeroLinha", CType(0, VBLibrary.VB6WarningID))>
        Public Property locNumeroLinha() As Short
            Get
                Return modSUPRINT.glbNumeroLinha
            End Get
            Set(value As Short)
                modSUPRINT.glbNumeroLinha = value
            End Set
        End Property

        ''' <summary>
        ''' Public name differs from the wrapped module field glbNumeroPagina; the value is an
        ''' Integer here, unlike the Short line counter.
        ''' </summary>
        <VBLibrary.VB6TranslateAttribute("glbNumeroPagina", CType(0, VBLibrary.VB6WarningID))>
        Public Property locNumeroPagina() As Integer
            Get
                Return modSUPRINT.glbNumeroPagina
            End Get
            Set(value As Integer)
                modSUPRINT.glbNumeroPagina = value
            End Set
        End Property

        Public Property glbFaceImpressao() As enuFaceImpressao
            Get
                Return modSUPRINT.glbFaceImpressao
            End Get
            Set(value As enuFaceImpressao)
                modSUPRINT.glbFaceImpressao = value
            End Set
        End Property

        Public Property glbImprimeRelatorioPCL() As Boolean
            Get
                Return modSUPRINT.glbImprimeRelatorioPCL
            End Get
            Set(value As Boolean)
                modSUPRINT.glbImprimeRelatorioPCL = value
            End Set
        End Property

        ''' <summary>
        ''' Stores the PCL sequence string in module state; supLeSequenciaPCL is the separate call
        ''' that looks one up by report and sequence number.
        ''' </summary>
        Public Property glbSequenciaPCL() As String
            Get
                Return modSUPRINT.glbSequenciaPCL
            End Get
            Set(value As String)
                modSUPRINT.glbSequenciaPCL = value
            End Set
        End Property


        Public Property glbOrientacao() As enuOrientacao
            Get
                Return modSUPRINT.glbOrientacao
            End Get
            Set(value As enuOrientacao)
                modSUPRINT.glbOrientacao = value
            End Set
        End Property

        Public Property glbNuncaFazComposicao() As Boolean
            Get
                Return modSUPRINT.glbNuncaFazComposicao
            End Get
            Set(value As Boolean)
                modSUPRINT.glbNuncaFazComposicao = value
            End Set
        End Property
    End Class

End Class
