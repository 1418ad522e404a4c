' Makes the spreadsheet report routines and layout settings of modSUEXCEL reachable as a
' COM-visible global class under the ProgId dorsaBex.clsExcel. Every property reads and writes a
' module-level field of modSUEXCEL directly, so its value is shared by all callers and all
' instances instead of being kept per object. Every method passes its arguments in the same order
' to the modSUEXCEL routine of the same name and returns the callee's result unchanged. Because
' each optional argument is always passed on, modSUEXCEL's own defaults never apply: an omitted
' argument arrives as the wrapper's zero, empty string or Boolean.
Imports VBLibrary

Friend Class Mirror_clsExcel

''' <summary>
''' StandardModule makes Visual Basic treat the nested class as a module, so callers use its members
''' without creating an instance.
''' </summary>
<Microsoft.VisualBasic.CompilerServices.StandardModule(), _
 System.Runtime.InteropServices.ProgId("dorsaBex.clsExcel"), _
 VB6Annotation(GlobalClass:=True), _
 VB6Object("dorsaBex.clsExcel")> Public Class clsExcel

   ''' <summary>
   ''' Get and Set go straight to modSUEXCEL.glbCabecColFim with no copy or check. A value set here
   ''' is seen at once by modSUEXCEL and by any other code that uses the field.
   ''' </summary>
   Public Property glbCabecColFim() As Short
      Get
         glbCabecColFim = modSUEXCEL.glbCabecColFim
      End Get
      Set(ByVal vNewValue As Short)
         modSUEXCEL.glbCabecColFim = vNewValue
      End Set
   End Property

   ''' <summary>
   ''' Like the other header bounds, this is a Short, so a value outside -32768 to 32767 fails
   ''' during conversion before it reaches modSUEXCEL.
   ''' </summary>
   Public Property glbCabecColIni() As Short
      Get
         glbCabecColIni = modSUEXCEL.glbCabecColIni
      End Get
      Set(ByVal vNewValue As Short)
         modSUEXCEL.glbCabecColIni = vNewValue
      End Set
   End Property

   Public Property glbCabecLinFim() As Short
      Get
         glbCabecLinFim = modSUEXCEL.glbCabecLinFim
      End Get
      Set(ByVal vNewValue As Short)
         modSUEXCEL.glbCabecLinFim = vNewValue
      End Set
   End Property

   Public Property glbCabecLinIni() As Short
      Get
         glbCabecLinIni = modSUEXCEL.glbCabecLinIni
      End Get
      Set(ByVal vNewValue As Short)
         modSUEXCEL.glbCabecLinIni = vNewValue
      End Set
   End Property

   ''' <summary>
   ''' The path and the file name are plain strings passed through without any check that they
   ''' exist.
   ''' </summary>
   Public Property glbCaminhoPlanilha() As String
      Get
         glbCaminhoPlanilha = modSUEXCEL.glbCaminhoPlanilha
      End Get
      Set(ByVal vNewValue As String)
         modSUEXCEL.glbCaminhoPlanilha = vNewValue
      End Set
   End Property

   Public Property glbQuebraPagina() As String
      Get
         glbQuebraPagina = modSUEXCEL.glbQuebraPagina
      End Get
      Set(ByVal vNewValue As String)
         modSUEXCEL.glbQuebraPagina = vNewValue
      End Set
   End Property

   Public Property glbNomeDoArquivo() As String
      Get
         glbNomeDoArquivo = modSUEXCEL.glbNomeDoArquivo
      End Get
      Set(ByVal vNewValue As String)
         modSUEXCEL.glbNomeDoArquivo = vNewValue
      End Set
   End Property

   ''' <summary>
   ''' The six margin properties are Doubles with no storage of their own. Reading one returns
   ''' whatever the matching modSUEXCEL field currently holds, including values set by other code.
   ''' </summary>
   Public Property glbnrMargemCabecInferior() As Double
      Get
         glbnrMargemCabecInferior = modSUEXCEL.glbnrMargemCabecInferior
      End Get
      Set(ByVal vNewValue As Double)
         modSUEXCEL.glbnrMargemCabecInferior = vNewValue
      End Set
   End Property

   Public Property glbnrMargemCabecSuperior() As Double
      Get
         glbnrMargemCabecSuperior = modSUEXCEL.glbnrMargemCabecSuperior
      End Get
      Set(ByVal vNewValue As Double)
         modSUEXCEL.glbnrMargemCabecSuperior = vNewValue
      End Set
   End Property

   Public Property glbnrMargemDireita() As Double
      Get
         glbnrMargemDireita = modSUEXCEL.glbnrMargemDireita
      End Get
      Set(ByVal vNewValue As Double)
         modSUEXCEL.glbnrMargemDireita = vNewValue
      End Set
   End Property

   Public Property glbnrMargemEsquerda() As Double
      Get
         glbnrMargemEsquerda = modSUEXCEL.glbnrMargemEsquerda
      End Get
      Set(ByVal vNewValue As Double)
         modSUEXCEL.glbnrMargemEsquerda = vNewValue
      End Set
   End Property

   Public Property glbnrMargemInferior() As Double
      Get
         glbnrMargemInferior = modSUEXCEL.glbnrMargemInferior
      End Get
      Set(ByVal vNewValue As Double)
         modSUEXCEL.glbnrMargemInferior = vNewValue
      End Set
   End Property

   Public Property glbnrMargemSuperior() As Double
      Get
         glbnrMargemSuperior = modSUEXCEL.glbnrMargemSuperior
      End Get
      Set(ByVal vNewValue As Double)
         modSUEXCEL.glbnrMargemSuperior = vNewValue
      End Set
   End Property

   ''' <summary>
   ''' Orientation is a Short whose values are interpreted only in modSUEXCEL; nothing here limits
   ''' the range.
   ''' </summary>
   Public Property glbnrOrientacao() As Short
      Get
         glbnrOrientacao = modSUEXCEL.glbnrOrientacao
      End Get
      Set(ByVal vNewValue As Short)
         modSUEXCEL.glbnrOrientacao = vNewValue
      End Set
   End Property

   ''' <summary>
   ''' The starting page is an Integer, while the other counters here are Shorts, so only this one
   ''' accepts values beyond 32767.
   ''' </summary>
   Public Property glbnrPaginaInicial() As Integer
      Get
         glbnrPaginaInicial = modSUEXCEL.glbnrPaginaInicial
      End Get
      Set(ByVal vNewValue As Integer)
         modSUEXCEL.glbnrPaginaInicial = vNewValue
      End Set
   End Property

   Public Property glbnrLinhasPorPagina() As Short
      Get
         glbnrLinhasPorPagina = modSUEXCEL.glbnrLinhasPorPagina
      End Get
      Set(ByVal vNewValue As Short)
         modSUEXCEL.glbnrLinhasPorPagina = vNewValue
      End Set
   End Property

   ''' <summary>
   ''' glbSaida is a Short whose values are interpreted only in modSUEXCEL.
   ''' </summary>
   Public Property glbSaida() As Short
      Get
         glbSaida = modSUEXCEL.glbSaida
      End Get
      Set(ByVal vNewValue As Short)
         modSUEXCEL.glbSaida = vNewValue
      End Set
   End Property

   Public Sub supXLSAdicionaPlanilha(parPlanilha As String, parPosicao As Short)
      modSUEXCEL.supXLSAdicionaPlanilha(parPlanilha, parPosicao)
   End Sub

   ''' <summary>
   ''' Rows are Integer and columns Short throughout, so rows above 32767 can be passed but columns
   ''' cannot. When omitted, parOrientacao is sent as 0 and parAutoAjustarAltura as False.
   ''' </summary>
   Public Sub supXLSAgrupaCelulas(parLinhaInicial As Integer, parColunaInicial As Short, parLinhaFinal As Integer, parColunaFinal As Short, Optional parOrientacao As Short = 0, Optional parAutoAjustarAltura As Boolean = False)
      modSUEXCEL.supXLSAgrupaCelulas(parLinhaInicial, parColunaInicial, parLinhaFinal, parColunaFinal, parOrientacao, parAutoAjustarAltura)
   End Sub

   ''' <summary>
   ''' parLargura and parAltura default to 0 and are passed on as 0 when omitted; modSUEXCEL decides
   ''' what 0 means.
   ''' </summary>
   Public Sub supXLSAjustaColuna(parColuna As Short, Optional parLargura As Double = 0)
      modSUEXCEL.supXLSAjustaColuna(parColuna, parLargura)
   End Sub

   Public Sub supXLSAjustaLinha(parLinha As Integer, Optional parAltura As Double = 0)
      modSUEXCEL.supXLSAjustaLinha(parLinha, parAltura)
   End Sub

   ''' <summary>
   ''' All eight arguments are optional, default to 0, and are always passed on, so a call with no
   ''' arguments sends eight zeros.
   ''' </summary>
   Public Sub supXLSAjustaPagina(Optional parMargemEsquerda As Double = 0, Optional parMargemDireita As Double = 0, Optional parMargemSuperior As Double = 0, Optional parMargemInferior As Double = 0, Optional parMargemCabecSuperior As Double = 0, Optional parMargemCabecInferior As Double = 0, Optional parOrientacao As Short = 0, Optional parReduzTamanho As Short = 0)
      modSUEXCEL.supXLSAjustaPagina(parMargemEsquerda, parMargemDireita, parMargemSuperior, parMargemInferior, parMargemCabecSuperior, parMargemCabecInferior, parOrientacao, parReduzTamanho)
   End Sub

   Public Sub supXLSAtualizaParametrosCabecalho(parNumeroCabecalho As Short, parParametros As String)
      modSUEXCEL.supXLSAtualizaParametrosCabecalho(parNumeroCabecalho, parParametros)
   End Sub

   ''' <summary>
   ''' Passes on the row and column and returns the string built by modSUEXCEL.supXLSConverteColStr
   ''' unchanged.
   ''' </summary>
   Public Function supXLSConverteColStr(parLinha As Integer, parColuna As Short) As String
      supXLSConverteColStr = modSUEXCEL.supXLSConverteColStr(parLinha, parColuna)
   End Function

   Public Sub supXLSExcluiPlanilha(parPlanilha As String)
      modSUEXCEL.supXLSExcluiPlanilha(parPlanilha)
   End Sub

   ''' <summary>
   ''' parImprimirCabecalho is the only optional argument here that defaults to True; the others
   ''' default to empty strings or False.
   ''' </summary>
   Public Sub supXLSFinalizaRelatorio(Optional parQuebraPagina As String = "", Optional parTitulo As String = "", Optional parNomeCliente As String = "", Optional parCentralizarPagina As Boolean = False, Optional parImprimirCabecalho As Boolean = True)
      modSUEXCEL.supXLSFinalizaRelatorio(parQuebraPagina, parTitulo, parNomeCliente, parCentralizarPagina, parImprimirCabecalho)
   End Sub

   Public Sub supXLSGravaParametros(parParametros As String)
      modSUEXCEL.supXLSGravaParametros(parParametros)
   End Sub

   ''' <summary>
   ''' All fourteen arguments are passed by position in declaration order, so any added or reordered
   ''' parameter must match modSUEXCEL.supXLSImprimeCelula exactly. parConteudo is an Object and
   ''' accepts any value, and each enum-typed option defaults to 0.
   ''' </summary>
   Public Sub supXLSImprimeCelula(parConteudo As Object, parLinha As Integer, parColuna As Short, Optional parAlinhamento As String = "", Optional parTamFonte As Short = 0, Optional parEstiloFonte As XL_ESTILO = 0, Optional parNomeFonte As String = "", Optional parCorFonte As enuIndiceCores = 0, Optional parCorFundo As enuIndiceCores = 0, Optional parAlinhaVertical As String = "", Optional parFormato As XL_FORMATO = 0, Optional parFormatoPersonalizado As String = "", Optional parRetornoAutomatico As Boolean = False, Optional parRecuo As Short = 0)
      modSUEXCEL.supXLSImprimeCelula(parConteudo, parLinha, parColuna, parAlinhamento, parTamFonte, parEstiloFonte, parNomeFonte, parCorFonte, parCorFundo, parAlinhaVertical, parFormato, parFormatoPersonalizado, parRetornoAutomatico, parRecuo)
   End Sub

   ''' <summary>
   ''' Returns modSUEXCEL's Short result as it is. parDepurar stays False unless the caller sets it.
   ''' </summary>
   Public Function supXLSInicializaRelatorio(parNumeroRelatorio As Short, parParametros As String, Optional parDepurar As Boolean = False) As Short
      supXLSInicializaRelatorio = modSUEXCEL.supXLSInicializaRelatorio(parNumeroRelatorio, parParametros, parDepurar)
   End Function

   Public Sub supXLSInsereLinha(parPosicao As Short)
      modSUEXCEL.supXLSInsereLinha(parPosicao)
   End Sub

   Public Sub supXLSLimpaIntervalo(parLinhaInicial As Integer, parColunaInicial As Short, parLinhaFinal As Integer, parColunaFinal As Short)
      modSUEXCEL.supXLSLimpaIntervalo(parLinhaInicial, parColunaInicial, parLinhaFinal, parColunaFinal)
   End Sub

   ''' <summary>
   ''' parLinha is ByRef, so a row number changed by modSUEXCEL.supXLSNovaPagina can come back to
   ''' the caller's variable, provided that routine also takes it ByRef.
   ''' </summary>
   Public Sub supXLSNovaPagina(ByRef parLinha As Integer)
      modSUEXCEL.supXLSNovaPagina(parLinha)
   End Sub

   Public Sub supXLSPintaCelulas(parLinhaInicial As Integer, parColunaInicial As Short, parLinhaFinal As Integer, parColunaFinal As Short, Optional parCorFundo As enuIndiceCores = 0, Optional parSombreamento As Short = 0)
      modSUEXCEL.supXLSPintaCelulas(parLinhaInicial, parColunaInicial, parLinhaFinal, parColunaFinal, parCorFundo, parSombreamento)
   End Sub

   Public Sub supXLSPoeBordas(parLinhaInicial As Integer, _
                              parColunaInicial As Short, _
                              parLinhaFinal As Integer, _
                              parColunaFinal As Short, _
                              Optional parBeirada As XL_BORDAEXTERNA = 0, _
                              Optional parEspessura As Short = 0, _
                              Optional parEstiloBorda As Short = 0, _
                              Optional parInterna As XL_BORDAINTERNA = 0, _
                              Optional parEspessuraInterna As Short = 0, _
                              Optional parEstiloBordaInterna As Short = 0, _
                              Optional parCorBorda As enuIndiceCores = 0, _
                              Optional parCorBordaInterna As enuIndiceCores = 0)
      ' Twelve arguments are passed by position. The outer and inner border selectors default to 0
      ' of their enum types, and the colours to 0 of enuIndiceCores.
      modSUEXCEL.supXLSPoeBordas(parLinhaInicial, parColunaInicial, parLinhaFinal, parColunaFinal, parBeirada, parEspessura, parEstiloBorda, parInterna, parEspessuraInterna, parEstiloBordaInterna, parCorBorda, parCorBordaInterna)
   End Sub

   ''' <summary>
   ''' Follows the same ByRef pattern as supXLSNovaPagina: parLinha can come back updated, while
   ''' parIncremento is a Double passed by value.
   ''' </summary>
   Public Sub supXLSPulaLinha(parIncremento As Double, ByRef parLinha As Integer)
      modSUEXCEL.supXLSPulaLinha(parIncremento, parLinha)
   End Sub

   Public Sub supXLSSelecionaPlanilha(parPlanilha As String)
      modSUEXCEL.supXLSSelecionaPlanilha(parPlanilha)
   End Sub

   ''' <summary>
   ''' The handler is passed to modSUEXCEL as an IChamavel; modSUEXCEL decides when and how it is
   ''' called.
   ''' </summary>
   Public Sub supXLSTratadorEventos(parTratador As IChamavel)
      modSUEXCEL.supXLSTratadorEventos(parTratador)
   End Sub

   ''' <summary>
   ''' Only the orientation is passed on, and it defaults to 0.
   ''' </summary>
   Public Sub supXLSAjustaPaginaUnica(Optional parOrientacao As Short = 0)
      modSUEXCEL.supXLSAjustaPaginaUnica(parOrientacao)
   End Sub

End Class
End Class
