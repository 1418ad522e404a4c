' Builds and reads a request document held in one XmlDocument, with a header of Servico, Comando,
' Versao, Caminho and Extra and a body under Corpo. An instance starts from the CONTRATO_BASICO
' template or from parsed text, and Novo reloads the template before filling the header. The
' header properties read and write fixed XPaths, while Item, ExisteCampo and Adiciona take a path
' relative to Corpo. Xml gives or replaces the whole document.
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Namespace JalbeniaInfra
<VB6Object("JalbeniaInfra.ContratoXml")>
Public Class ContratoXml
#Region "Constantes"
    Private Const CONTRATO_BASICO As String = _
    "<Contrato><Cabecalho><Servico/><Comando/><Versao/><Caminho/><Extra/></Cabecalho><Corpo/></Contrato>"


    Private Const XPATH_CABECALHO As String = "/Contrato/Cabecalho"
    Private Const XPATH_SERVICO As String = XPATH_CABECALHO & "/Servico"
    Private Const XPATH_COMANDO As String = XPATH_CABECALHO & "/Comando"
    Private Const XPATH_VERSAO As String = XPATH_CABECALHO & "/Versao"
    Private Const XPATH_CAMINHO As String = XPATH_CABECALHO & "/Caminho"
    Private Const XPATH_EXTRA As String = XPATH_CABECALHO & "/Extra"
    Private Const XPATH_CORPO As String = "/Contrato/Corpo"
#End Region

    'instanciamento da brutalidade
    Private glfXml As System.Xml.XmlDocument = New System.Xml.XmlDocument With {.XmlResolver = Nothing}

    Public Sub New()
        glfXml.LoadXml(CONTRATO_BASICO)
    End Sub

    ''' <summary>
    ''' Text parsed here must still contain the header nodes, because Servico, Caminho, Versao and
    ''' Comando dereference SelectSingleNode directly and fail on a missing node.
    ''' </summary>
    Public Sub New(parXml As String)
        If Not glfXml.TryLoadXml(parXml) Then
            Throw New Exception("Não foi possível carregar o contrato XML.")
        End If
    End Sub

#Region "Propriedades e métodos de infraestrutura"
    Public Property Servico As String
        Set(value As String)
            glfXml.SelectSingleNode(XPATH_SERVICO).InnerText = value
        End Set
        Get
            Return glfXml.SelectSingleNode(XPATH_SERVICO).InnerText
        End Get
    End Property

    Public Property Caminho As String
        Set(value As String)
            glfXml.SelectSingleNode(XPATH_CAMINHO).InnerText = value
        End Set
        Get
            Return glfXml.SelectSingleNode(XPATH_CAMINHO).InnerText
        End Get
    End Property

    Public Property Versao As Short
        Set(value As Short)
            glfXml.SelectSingleNode(XPATH_VERSAO).InnerText = CStr(value)
        End Set
        Get
            ' Val reads only the leading number and gives 0 for empty text, so "12abc" becomes 12
            ' and "" becomes 0.
            Return CShort(Val(glfXml.SelectSingleNode(XPATH_VERSAO).InnerText))
        End Get
    End Property

    Public Property Comando As String
        Set(value As String)
            glfXml.SelectSingleNode(XPATH_COMANDO).InnerText = value
        End Set
        Get
            Return glfXml.SelectSingleNode(XPATH_COMANDO).InnerText
        End Get
    End Property

    Public Property Extra As String
        Set(value As String)
            ' Unlike the other header fields, Extra is created when it is missing and reads as
            ' Nothing when absent, so it also works on documents that lack it.
            zzzAtribuiValorNode(XPATH_CABECALHO, "Extra", value)
        End Set
        Get
            Return zzzObtemValorNode(XPATH_EXTRA)
        End Get
    End Property

    Public Function ExisteCampo(ByVal parItem As String)
        ' Lets callers test a body path before using Item, which throws on a missing node.
        Return glfXml.SelectSingleNode("/Contrato/Corpo/" & parItem) IsNot Nothing
    End Function
#End Region

    ''' <summary>
    ''' parItem is a path under Corpo, so "Pedido/Total" reads /Contrato/Corpo/Pedido/Total; when
    ''' several nodes match, the first one is used.
    ''' </summary>
    Default Public Property Item(ByVal parItem As String) As String
        Set(ByVal value As String)
            glfXml.SelectSingleNode("/Contrato/Corpo/" & parItem).InnerText = value
        End Set
        Get
            Return glfXml.SelectSingleNode("/Contrato/Corpo/" & parItem).InnerText
        End Get
    End Property

    Public Property Xml As String
        Set(ByVal value As String)
            If Not glfXml.TryLoadXml(value) Then
                Err.Raise(-2147221504, "ContratoXml.Xml", "Não foi possível carregar o contrato XML.")
            End If
        End Set
        Get
            Return glfXml.OuterXml
        End Get
    End Property

    Public Sub Novo(ByVal parServico As String, parComando As String, parVersao As Short, parCaminho As String)
        ' Reloading the template discards the previous body and Extra before the four header
        ' fields are set.
        glfXml.LoadXml(CONTRATO_BASICO)
        Me.Servico = parServico
        Me.Caminho = parCaminho
        Me.Comando = parComando
        Me.Versao = parVersao
    End Sub

    Public Sub Adiciona(ByVal parItem As String, ByVal parValor As String)
        Dim objLocal(),
            sXPath As String

        sXPath = ""
        objLocal = Split6(parItem, "/", -1, CompareMethod.Binary)
        ' All segments except the last form the parent path, which must already exist. For
        ' example, "Pedido/Total" appends <Total> under /Contrato/Corpo/Pedido, while "Total"
        ' skips the loop and appends to Corpo itself. Calling twice with the same path adds a
        ' second sibling rather than replacing the first.
        For i = 0 To UBound6(objLocal, 1) - 1
            sXPath = sXPath & "/" & objLocal(i)
        Next
        glfXml.SelectSingleNode(XPATH_CORPO & sXPath) _
            .AppendChild(glfXml.CreateElement(objLocal(UBound6(objLocal, 1)))) _
            .InnerText = parValor

    End Sub

    ''' <summary>
    ''' Retorna o valor de um Node ou o padrão caso o Node não exista.
    ''' </summary>
    ''' <param name="parXPath">Caminho XML do node</param>
    ''' <param name="parPadrao">Valor padrão caso o node não exista</param>
    Private Function zzzObtemValorNode(ByRef parXPath As String, Optional ByRef parPadrao As String = Nothing) As String
        Dim objNode As System.Xml.XmlNode


        objNode = glfXml.SelectSingleNode(parXPath)

        If objNode Is Nothing Then
            zzzObtemValorNode = parPadrao
        Else
            zzzObtemValorNode = objNode.InnerText
        End If

        objNode = Nothing
    End Function

    Private Sub zzzAtribuiValorNode(ByRef parXPathPai As String, ByRef parNomeNode As String, ByRef parValor As String)
        Dim objNode As System.Xml.XmlNode

        objNode = glfXml.SelectSingleNode(parXPathPai & "/" & parNomeNode)
        ' A missing child is appended under the parent, which must itself already exist.
        If objNode Is Nothing Then
            'o atributo não existe, lá vamos nós
            objNode = glfXml.SelectSingleNode(parXPathPai) _
                .AppendChild(glfXml.CreateElement(parNomeNode))
        End If
        objNode.InnerText = parValor
    End Sub


End Class
End Namespace
