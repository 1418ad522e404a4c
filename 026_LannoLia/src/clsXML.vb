' Wraps one System.Xml.XmlDocument so COM callers can build, load, query and save XML.
' CriaDocumento, or an assignment to DocumentoXml, has to come first, because every other member
' uses glfDocumento directly. Prefixed names are resolved through glfNamespaces, which
' CriaAtributo fills when it writes an xmlns:prefix attribute, so a declaration must be created
' before the elements or attributes that use its prefix. CriaInstrucaoProcessamento may record an
' encoding that SalvaDocumento then writes with.
Imports System.Runtime.InteropServices
Imports VBLibrary

<ProgId("dorsaBex.clsXML")> _
<VB6Object("dorsaBex.clsXML")> _
Public Class clsXML
    ' ==============================================================================
    ' Unidade....: XML
    ' Descrição..: Classe para tratar XML.
    ' Observações:
    ' ==============================================================================

    ' --- Variáveis privadas ------------------------------------------------------
    Private glfDocumento As Xml.XmlDocument
    ''' <summary>
    ''' Set only by CriaInstrucaoProcessamento; while it is Nothing, SalvaDocumento falls back to
    ''' XmlDocument.Save.
    ''' </summary>
    Private glfEncoding As Text.Encoding
    ''' <summary>
    ''' Maps each declared prefix to its namespace URI. Neither CriaDocumento nor DestroiDocumento
    ''' clears it, so prefixes carry over to the next document.
    ''' </summary>
    Private glfNamespaces As New Dictionary(Of String, String)
    ' --- Métodos Públicos --------------------------------------------------------
    Property DocumentoXml() As Xml.XmlDocument
        Get
            Return Me.glfDocumento
        End Get
        Set(ByVal value As Xml.XmlDocument)
            Me.glfDocumento = value
        End Set
    End Property

    Friend ReadOnly Property XML() As String
        Get
            Return Me.glfDocumento.OuterXml
        End Get
    End Property

    Function CarregaDocumento(ByVal parDocumentoXML As String) As Boolean
        ' Reports the result of the TryLoad extension on the current document, so CriaDocumento
        ' must have run first.
        Return Me.glfDocumento.TryLoad(parDocumentoXML)
    End Function

    Friend Function CarregaXML(ByVal parXML As String) As Boolean
        Return Me.glfDocumento.TryLoadXml(parXML)
    End Function

    ''' <summary>
    ''' Chooses one of three cases by the name. A name with no colon sets a plain attribute. A name
    ''' starting with xmlns: sets the declaration and records the prefix, so xmlns:ds with value U
    ''' makes later ds:Name resolve to U. Any other prefixed name sets a namespaced attribute with
    ''' the part after the colon as local name. Declaring the same prefix twice makes Dictionary.Add
    ''' throw, and only the first two colon-separated parts are used.
    ''' </summary>
    Function CriaAtributo(ByVal parElemento As Xml.XmlElement, _
                          ByVal parNomeAtributo As String, _
                          ByVal parValorAtributo As String) As Boolean
        If parNomeAtributo.IndexOf(":"c) < 0 Then
            parElemento.SetAttribute(parNomeAtributo, parValorAtributo)
        Else
            If parNomeAtributo.IndexOf("xmlns:") = 0 Then
                parElemento.SetAttribute(parNomeAtributo, parValorAtributo)

                Dim Prefixos() As String = parNomeAtributo.Split(New Char() {":"c})
                glfNamespaces.Add(Prefixos(1), parValorAtributo)
            Else
                Dim Prefixos() As String = parNomeAtributo.Split(New Char() {":"c})

                Dim [Namespace] As String = Me.zzzRetornaNamespace(Prefixos(0))

                parElemento.SetAttribute(Prefixos(1), [Namespace], parValorAtributo)
            End If
        End If

        Return True
    End Function

    Function CriaDocumento() As Boolean
        Me.glfDocumento = New Xml.XmlDocument()
        ' With no resolver, loading does not fetch external DTDs or entities.
        Me.glfDocumento.XmlResolver = Nothing
        Return True
    End Function

    ''' <summary>
    ''' A prefixed name is split and created in the resolved namespace. Without a parent, the
    ''' element is added to the document itself, where XmlDocument accepts only one root element, so
    ''' a second parentless call throws. A value of Nothing adds no text node, while an empty string
    ''' adds an empty one.
    ''' </summary>
    Function CriaElemento(ByVal parNomeElemento As String, Optional ByVal parValorElemento As String = Nothing, Optional ByVal parElementoPai As Xml.XmlNode = Nothing) As Xml.XmlElement
        Dim Elemento As Xml.XmlElement

        If parNomeElemento.IndexOf(":"c) < 0 Then
            Elemento = Me.glfDocumento.CreateElement(parNomeElemento)
        Else
            Dim Prefixos() As String = parNomeElemento.Split(New Char() {":"c})

            Dim [Namespace] As String = Me.zzzRetornaNamespace(Prefixos(0))

            Elemento = Me.glfDocumento.CreateElement(Prefixos(0), Prefixos(1), [Namespace])
        End If

        If parElementoPai Is Nothing Then
            Me.glfDocumento.AppendChild(Elemento)
        Else
            parElementoPai.AppendChild(Elemento)
        End If

        If parValorElemento IsNot Nothing Then
            Dim Texto As Xml.XmlNode = Me.glfDocumento.CreateTextNode(parValorElemento)
            Elemento.AppendChild(Texto)
        End If

        Return Elemento
    End Function

    ''' <summary>
    ''' Places the instruction at the start even after elements exist. On an empty document
    ''' FirstChild is Nothing, and InsertBefore then simply appends the instruction.
    ''' </summary>
    Sub CriaInstrucaoProcessamento(ByVal parElemento As String, _
                                   ByVal parAtributos As String)

        ' Cria a instrução de processamento.
        Dim InstrucaoProcessamento As Xml.XmlNode = _
            Me.glfDocumento.CreateProcessingInstruction(parElemento, parAtributos)

        ' Adiciona a instrução de processamento ao início do documento.
        Me.glfDocumento.InsertBefore(InstrucaoProcessamento, _
            Me.glfDocumento.FirstChild)

        InstrucaoProcessamento = Nothing

        ' Verifica se há encoding definido nos atributos.
        Dim ExpressaoRegular As System.Text.RegularExpressions.Match = _
            System.Text.RegularExpressions.Regex.Match(parAtributos, "encoding=" & """(.+?)""")

        ' Se houver encoding definido, obtém seu valor para uso.
        If ExpressaoRegular.Success Then
            ' With encoding="ISO-8859-1" in parAtributos, the lazy group captures ISO-8859-1. A
            ' single-quoted value is not matched and leaves the earlier encoding in place, and a
            ' name the platform does not know makes GetEncoding throw.
            Me.glfEncoding = System.Text.Encoding.GetEncoding(ExpressaoRegular.Groups(1).Value)
        End If
    End Sub

    ''' <summary>
    ''' Only the document is dropped; the recorded encoding and prefixes stay for whatever document
    ''' comes next.
    ''' </summary>
    Function DestroiDocumento() As Boolean
        Me.glfDocumento = Nothing
        Return True
    End Function
    ''' <summary>
    ''' Uses only the first node the XPath matches, and gives an empty string when nothing matches,
    ''' so a missing node and an empty one look the same.
    ''' </summary>
    Friend Function ObtemValor(ByVal parXPath As String) As String
        Dim No As Xml.XmlNode = Me.glfDocumento.SelectSingleNode(parXPath)

        If No IsNot Nothing Then
            Return No.InnerText
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Calls modTALMERIA.supExcluiArquivo on the path before writing. With an encoding recorded, an
    ''' XmlTextWriter in that encoding receives the document's children, including the processing
    ''' instruction; otherwise Save writes the document. The result is True, and write errors
    ''' surface as exceptions.
    ''' </summary>
    Function SalvaDocumento(ByVal parDocumentoXML As String) As Boolean
        modTALMERIA.supExcluiArquivo(parDocumentoXML)

        If Me.glfEncoding IsNot Nothing Then
            Using Writer As New Xml.XmlTextWriter(parDocumentoXML, Me.glfEncoding)
                Me.glfDocumento.WriteContentTo(Writer)
            End Using
        Else
            Me.glfDocumento.Save(parDocumentoXML)
        End If

        Return True
    End Function

    ' --- Métodos Privados --------------------------------------------------------
    Private Function zzzRetornaNamespace(ByVal parPrefixo As String) As String
        ' An unregistered prefix is returned as its own namespace URI, so ds:Name with no xmlns:ds
        ' declaration lands in the namespace named ds.
        Dim [Namespace] As String

        If glfNamespaces.TryGetValue(parPrefixo, [Namespace]) = True Then
            Return [Namespace]
        Else
            Return parPrefixo
        End If
    End Function
End Class
