' Exposes the document-formatting library as one flat set of members. The nested class stores
' nothing itself: each property reads or writes the same-named member of modSUFDLIB, and each
' method passes its arguments to the same-named modSUFDLIB routine and returns that routine's
' result. All state therefore lives in modSUFDLIB and is shared by every instance of this class
' and by code that uses the module directly. Only two members change their input:
' supFinalizaImpressaoFormatacao supplies a fixed True, and supLocalizacaoMicrosoftWord casts its
' Object argument before forwarding.
Imports System.Runtime.InteropServices

''' <summary>
''' Serves only as the container for clsFdlib and declares no members of its own.
''' </summary>
Friend Class Mirror_clsFdlib

    ''' <summary>
    ''' StandardModule lets VB callers use these members without naming the class. GlobalClass keeps
    ''' the same unqualified use for older clients of dorsaBex.clsFdlib.
    ''' </summary>
    <Microsoft.VisualBasic.CompilerServices.StandardModule>
    <VBLibrary.VB6ObjectAttribute("dorsaBex.clsFdlib")>
    <ProgId("dorsaBex.clsFdlib")>
    <VBLibrary.VB6AnnotationAttribute(GlobalClass:=True)>
    Public Class clsFdlib

#Region "Variaveis (Property Get)"
        ''' <summary>
        ''' Reads and writes modSUFDLIB.glbFormataDocumento directly, so a value set through one
        ''' instance is seen by every other instance and by the module itself.
        ''' </summary>
        Public Property glbFormataDocumento As typFormataDocumento
            Get
                glbFormataDocumento = modSUFDLIB.glbFormataDocumento
            End Get
            Set(value As typFormataDocumento)
                modSUFDLIB.glbFormataDocumento = value
            End Set
        End Property

        ''' <summary>
        ''' Like the other properties, this holds no value of its own; the flag lives in modSUFDLIB
        ''' and is shared by all callers.
        ''' </summary>
        Public Property glbinImpressaoCOM As Boolean
            Get
                glbinImpressaoCOM = modSUFDLIB.glbinImpressaoCOM
            End Get
            Set(value As Boolean)
                modSUFDLIB.glbinImpressaoCOM = value
            End Set
        End Property

        ''' <summary>
        ''' As the Default property, it lets callers write obj(i) in place of
        ''' obj.glbMatrizSnapShot(i). The Short index is passed unchanged to
        ''' modSUFDLIB.glbMatrizSnapShot, so the valid range is whatever bounds that array has at
        ''' the time of the call.
        ''' </summary>
        Default Public Property glbMatrizSnapShot(parIndex As Short) As VBLibrary.DAORecordset
            Get
                glbMatrizSnapShot = modSUFDLIB.glbMatrizSnapShot(parIndex)
            End Get
            Set(value As VBLibrary.DAORecordset)
                modSUFDLIB.glbMatrizSnapShot(parIndex) = value
            End Set
        End Property

        Public Property glbMensagemWord As String
            Get
                glbMensagemWord = modSUFDLIB.glbMensagemWord
            End Get
            Set(value As String)
                modSUFDLIB.glbMensagemWord = value
            End Set
        End Property

        Public Property glbtpFormatador As Short
            Get
                glbtpFormatador = modSUFDLIB.glbtpFormatador
            End Get
            Set(value As Short)
                modSUFDLIB.glbtpFormatador = value
            End Set
        End Property

        Public Property glbVersaoWord As String
            Get
                glbVersaoWord = modSUFDLIB.glbVersaoWord
            End Get
            Set(value As String)
                modSUFDLIB.glbVersaoWord = value
            End Set
        End Property

        ''' <summary>
        ''' Has no setter, so callers cannot change the array size through this property; only the
        ''' two ReDim subs below forward a new size to the module.
        ''' </summary>
        Public ReadOnly Property UBoundGlbMatrizSnapShot As Integer
            Get
                UBoundGlbMatrizSnapShot = modSUFDLIB.UBoundGlbMatrizSnapShot
            End Get
        End Property

#End Region


        ''' <summary>
        ''' Both resizing subs pass the Short size straight through; any difference in how existing
        ''' entries are kept comes from the module routines they call.
        ''' </summary>
        Public Sub ReDimGlbMatrizSnapShot(Value As Short)
            modSUFDLIB.ReDimGlbMatrizSnapShot(Value)
        End Sub
        Public Sub ReDimPreserveGlbMatrizSnapShot(Value As Short)
            modSUFDLIB.ReDimPreserveGlbMatrizSnapShot(Value)
        End Sub
        Public Function supAbertoExclusivo(parNomeArquivo As String) As Boolean
            supAbertoExclusivo = modSUFDLIB.supAbertoExclusivo(parNomeArquivo)
        End Function
        ''' <summary>
        ''' The three Optional defaults (all False) are applied at this layer and always passed
        ''' explicitly. Any defaults the module routine declares for these parameters are never
        ''' reached through this wrapper.
        ''' </summary>
        Public Function supAbreDocumentoOpenOffice(ByRef parOpenOffice As typOpenOffice, parNomeDocumento As String, parSenha As String, Optional parSomenteLeitura As Boolean = False, Optional parSomenteVisualizar As Boolean = False, Optional parInvisilvel As Boolean = False) As Object
            supAbreDocumentoOpenOffice = modSUFDLIB.supAbreDocumentoOpenOffice(parOpenOffice, parNomeDocumento, parSenha, parSomenteLeitura, parSomenteVisualizar, parInvisilvel)
        End Function
        Public Sub supAtivaOpenOffice(parDocumento As Object)
            modSUFDLIB.supAtivaOpenOffice(parDocumento)
        End Sub
        Public Function supCarregaCamposInformativos() As Boolean
            supCarregaCamposInformativos = modSUFDLIB.supCarregaCamposInformativos()
        End Function
        ''' <summary>
        ''' The ByRef parameter passes the caller's typOpenOffice variable on to the module call;
        ''' whether it is filled in or changed depends on modSUFDLIB.
        ''' </summary>
        Public Function supCarregaOpenOffice(ByRef parOpenOffice As typOpenOffice) As Boolean
            supCarregaOpenOffice = modSUFDLIB.supCarregaOpenOffice(parOpenOffice)
        End Function
        Public Function supCriaDocumentoComoOpenOffice(ByRef parOpenOffice As typOpenOffice, parURL As String, parProperties As Object()) As Object
            supCriaDocumentoComoOpenOffice = modSUFDLIB.supCriaDocumentoComoOpenOffice(parOpenOffice, parURL, parProperties)
        End Function
        Public Function supCriaEstruturaOpenOffice(ByRef parOpenOffice As typOpenOffice, parNomeEstrutura As String) As Object
            supCriaEstruturaOpenOffice = modSUFDLIB.supCriaEstruturaOpenOffice(parOpenOffice, parNomeEstrutura)
        End Function
        Public Sub supCriaNovaOcorrencia(parQuery As Short)
            modSUFDLIB.supCriaNovaOcorrencia(parQuery)
        End Sub
        Public Function supCriaPropriedadeOpenOffice(ByRef parOpenOffice As typOpenOffice, parNome As String, parValor As Object) As Object
            supCriaPropriedadeOpenOffice = modSUFDLIB.supCriaPropriedadeOpenOffice(parOpenOffice, parNome, parValor)
        End Function
        ''' <summary>
        ''' parComBordas defaults to True here and is always passed on, so callers who omit it get a
        ''' table with borders requested.
        ''' </summary>
        Public Function supCriaTabelaOpenOffice(parDocumento As Object, parCursor As Object, parLinhas As Short, parColunas As Short, Optional parComBordas As Boolean = True) As Object
            supCriaTabelaOpenOffice = modSUFDLIB.supCriaTabelaOpenOffice(parDocumento, parCursor, parLinhas, parColunas, parComBordas)
        End Function
        ''' <summary>
        ''' Forwards the same ByRef typOpenOffice that the load and open routines take, so callers
        ''' can pass one variable through the whole load, use and unload sequence.
        ''' </summary>
        Public Sub supDescarregaOpenOffice(ByRef parOpenOffice As typOpenOffice)
            modSUFDLIB.supDescarregaOpenOffice(parOpenOffice)
        End Sub
        Public Function supDesktopValidoOpenOffice(ByRef parOpenOffice As typOpenOffice) As Boolean
            supDesktopValidoOpenOffice = modSUFDLIB.supDesktopValidoOpenOffice(parOpenOffice)
        End Function
        Public Function supDocumentoValidoOpenOffice(parDocumento As Object) As Boolean
            supDocumentoValidoOpenOffice = modSUFDLIB.supDocumentoValidoOpenOffice(parDocumento)
        End Function
        ''' <summary>
        ''' Always passes True to the module routine, so callers of this wrapper cannot choose the
        ''' other value of that parameter.
        ''' </summary>
        Public Sub supFinalizaImpressaoFormatacao()
            modSUFDLIB.supFinalizaImpressaoFormatacao(True)
        End Sub
        ''' <summary>
        ''' The five arguments go to the module in the order path, type, number, sequence,
        ''' formatter, and the Boolean it returns is passed back unchanged.
        ''' </summary>
        Public Function supGravaDocumentoBanco(parCaminho As String, parTipo As Short, parNumero As Short, parSequencia As Short, parFormatador As Short) As Boolean
            supGravaDocumentoBanco = modSUFDLIB.supGravaDocumentoBanco(parCaminho, parTipo, parNumero, parSequencia, parFormatador)
        End Function

        Public Sub supInsereCampoOpenOffice(parDocumento As Object, parNome As String, parTextoPadrao As String, parCampoTabela As String)
            modSUFDLIB.supInsereCampoOpenOffice(parDocumento, parNome, parTextoPadrao, parCampoTabela)
        End Sub
        ''' <summary>
        ''' The defaults of one copy and an empty printer name are applied here and sent explicitly
        ''' to the module routine.
        ''' </summary>
        Public Sub supImprimeOpenOffice(ByRef parOpenOffice As typOpenOffice, parDocumento As Object, Optional parCopias As Short = 1, Optional parImpressora As String = "")
            modSUFDLIB.supImprimeOpenOffice(parOpenOffice, parDocumento, parCopias, parImpressora)
        End Sub
        Public Function supImagemOpenOffice(parArquivoSXW As Object, parNomeFigura As String, parHeight As Integer, parWidth As Integer, parMargemEsquerda As Integer, parMargemSuperior As Integer, Optional parImagemOpaca As Boolean = False) As Object
            supImagemOpenOffice = modSUFDLIB.supImagemOpenOffice(parArquivoSXW, parNomeFigura, parHeight, parWidth, parMargemEsquerda, parMargemSuperior, parImagemOpaca)
        End Function
        ''' <summary>
        ''' parinRepeticao defaults to False at this layer. The Boolean returned by the module is
        ''' handed back without any check or change.
        ''' </summary>
        Public Function supInicializaImpressaoFormatacao(parTipoDocumento As Short, parDocumento As Short, parSequencia As Short, parnmArquivoSaida As String, parinSaida As Short, Optional parinRepeticao As Boolean = False) As Boolean
            supInicializaImpressaoFormatacao = modSUFDLIB.supInicializaImpressaoFormatacao(parTipoDocumento, parDocumento, parSequencia, parnmArquivoSaida, parinSaida, parinRepeticao)
        End Function
        ''' <summary>
        ''' The parameter is typed Object so any caller can pass it, but CType to
        ''' VBLibrary.VB6CommonDialog throws InvalidCastException when the object is of another
        ''' type. Nothing passes through as Nothing.
        ''' </summary>
        Public Function supLocalizacaoMicrosoftWord(parLocalizacaoWord As Object, parRequisitar As Short) As String
            supLocalizacaoMicrosoftWord = modSUFDLIB.supLocalizacaoMicrosoftWord(CType(parLocalizacaoWord, VBLibrary.VB6CommonDialog), parRequisitar)
        End Function
        ''' <summary>
        ''' parLocalizacaoWord is passed by reference into the module call, so the caller's string
        ''' variable is the one the module receives.
        ''' </summary>
        Public Function supPresumeVersaoWord(ByRef parLocalizacaoWord As String, Optional parDiferenciaWord97 As Boolean = False) As String
            supPresumeVersaoWord = modSUFDLIB.supPresumeVersaoWord(parLocalizacaoWord, parDiferenciaWord97)
        End Function
        ''' <summary>
        ''' parIndex and parParametroCampo are forwarded by reference, which lets the module routine
        ''' work on the caller's own variables. parNrQuery is passed by value.
        ''' </summary>
        Public Sub supRetornaConteudoCampo(ByRef parIndex As Short, ByRef parParametroCampo As String, parNrQuery As Short)
            modSUFDLIB.supRetornaConteudoCampo(parIndex, parParametroCampo, parNrQuery)
        End Sub
        ''' <summary>
        ''' A parTipoFormatador of 0 is sent when the caller omits it.
        ''' </summary>
        Public Function supSalvaDocumentoComoPDF(parOrigem As String, parDestino As String, Optional parTipoFormatador As Short = 0) As Boolean
            supSalvaDocumentoComoPDF = modSUFDLIB.supSalvaDocumentoComoPDF(parOrigem, parDestino, parTipoFormatador)
        End Function
        ''' <summary>
        ''' Forwards the query number and returns the module's answer unchanged; this wrapper
        ''' performs no range check on parQuery.
        ''' </summary>
        Public Function supSeQueryUtilizada(parQuery As Short) As Boolean
            supSeQueryUtilizada = modSUFDLIB.supSeQueryUtilizada(parQuery)
        End Function
        ''' <summary>
        ''' Like supSeQueryUtilizada, it passes the Short query number straight to the module and
        ''' returns its Boolean.
        ''' </summary>
        Public Function supUtilizaQuery(parQuery As Short) As Boolean
            supUtilizaQuery = modSUFDLIB.supUtilizaQuery(parQuery)
        End Function
    End Class
End Class
