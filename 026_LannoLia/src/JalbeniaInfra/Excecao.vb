' Raises errors with fixed numbers and carries an error up through its callers as an XML report
' kept in the error description. Lanca and its two wrappers call Err.Raise directly. Repassa
' re-raises a caught error after building or extending the report with MontaRelatorio, and Trata
' copies a caught error into Numero, Origem and Descricao before showing or handling it.
Option Strict Off
Option Explicit On

Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Namespace JalbeniaInfra
<VB6Object("JalbeniaInfra.Excecao")> _
Public Class Excecao
    Private glfNumero As Integer
    Private glfOrigem As String
    Private glfDescricao As String

    Public Sub New()
        glfOrigem = ""
        glfDescricao = ""
    End Sub

    Public Property Numero As Integer
        Get
            Return glfNumero
        End Get
        Set(ByVal value As Integer)
            glfNumero = value
        End Set
    End Property

    Public Property Origem As String
        Get
            Return glfOrigem
        End Get
        Set(ByVal value As String)
            glfOrigem = value
        End Set
    End Property

    Public Property Descricao As String
        Get
            Return glfDescricao
        End Get
        Set(ByVal value As String)
            glfDescricao = value
        End Set
    End Property

    Public Sub Lanca(ByVal parNumero As Integer, ByVal parDescricao As String, Optional ByVal parOrigem As String = "")
        ' The argument order differs from Err.Raise: parDescricao becomes the error Description
        ' and parOrigem becomes its Source.
        Err.Raise(parNumero, parOrigem, parDescricao)
    End Sub

    Public Sub LancaErro(ByVal parDescricao As String, Optional ByVal parOrigem As String = "")
        Lanca(-2147220504, parDescricao, parOrigem)
    End Sub

    Public Sub LancaValidacao(ByVal parDescricao As String, Optional ByVal parOrigem As String = "")
        Lanca(-2147219504, parDescricao, parOrigem)
    End Sub


    '''' <remarks>Entra XML e sai XML</remarks>
    Public Sub Repassa(ByRef parObjetoErr As ErrObject, Optional ByRef parClasse As Object = Nothing, Optional ByVal parMetodo As String = "", Optional ByRef parObjeto As Object = Nothing)
        Dim objXML As System.Xml.XMLDocument,
            objNode As System.Xml.XMLNode
        Dim lngNumero As Integer
        Dim strOrigem As String = ""
        Dim strDescricao As String = ""


        ' A zero error number means nothing is pending, so nothing is raised.
        If parObjetoErr.Number <> 0 Then
            lngNumero = parObjetoErr.Number
            strOrigem = parObjetoErr.Source
            strDescricao = parObjetoErr.Description

            ' Errors with the number LancaValidacao uses pass through untouched and keep their
            ' plain description.
            If lngNumero <> CLng(-2147219504) Then
                ' A Source of "<Excecao>" marks a description that an inner Repassa has already
                ' turned into a report, so only the caller is prepended: an inner
                ' "ClasseB.Metodo2" becomes "ClasseA.Metodo1;ClasseB.Metodo2". The description
                ' must then parse as XML, or LoadXml throws.
                If strOrigem = "<Excecao>" Then
                    objXML = New Xml.XmlDocument
                    objXML.XmlResolver = Nothing
                    objXML.LoadXml(strDescricao)

                    objNode = objXML.SelectSingleNode("/Excecao/Origem")
                    objNode.InnerText = TypeName6(parClasse) & "." & parMetodo & ";" & objNode.InnerText
                    strDescricao = objXML.OuterXml

                    objNode = Nothing
                    objXML = Nothing

                Else
                    strOrigem = "<Excecao>"
                    strDescricao = MontaRelatorio(lngNumero, TypeName6(parClasse) & "." & parMetodo, strDescricao, parObjeto)
                End If
            End If

            ' The number is kept at every level; only Source and Description change.
            Err.Raise(lngNumero, strOrigem, strDescricao)
        End If
    End Sub


    Public Function Trata(ByRef parObjetoErr As ErrObject) As Boolean
        Numero = parObjetoErr.Number
        Origem = parObjetoErr.Source
        Descricao = parObjetoErr.Description

        ' Both of these numbers get only a message box; any other number goes to supTrataErro.
        If Numero = CInt("-2147219504") Then
            supSMsgBox(Descricao, MsgBoxStyle.Exclamation)
        ElseIf Numero = CInt("-2147218504") Then
            supSMsgBox(Descricao, MsgBoxStyle.Exclamation)
        Else
            supTrataErro(parObjetoErr, "")
        End If

        ' True is returned in every case.
        Trata = True
    End Function

    Private Function MontaRelatorio(ByVal parNumero As Integer, ByVal parOrigem As String, ByVal parDescricao As String, ByRef parObjeto As Object) As String
        Dim objXML As System.Xml.XMLDocument,
            objNodeErro As System.Xml.XMLNode,
            objNode As System.Xml.XMLElement,
            sAtributos() As String

        objXML = New Xml.XmlDocument
        objXML.LoadXml("<Excecao><Numero/><Origem/><Descricao/><Objeto/></Excecao>")
        objXML.SelectSingleNode("/Excecao/Numero").InnerText = CStr(parNumero)
        objXML.SelectSingleNode("/Excecao/Origem").InnerText = parOrigem
        objXML.SelectSingleNode("/Excecao/Descricao").InnerText = parDescricao

        ' When an object is given, the fields that Reflexao lists are written as children of an
        ' element named after its type, and each value is read with CallByName.
        If Not (parObjeto Is Nothing) Then
            objNodeErro = objXML.CreateElement(TypeName6(parObjeto))

            Dim objReflexao As Reflexao = New Reflexao
            sAtributos = objReflexao.ListaCampos(parObjeto)

            ' Entries are read from index 1 up to UBound6, and each name must be a valid XML
            ' element name for CreateElement.
            For i As Integer = 1 To UBound6(sAtributos, 1)
                objNode = objXML.CreateElement(sAtributos(i))
                objNode.InnerText = CStr(CallByName(parObjeto, sAtributos(i), CallType.Get))
                objNodeErro.AppendChild(objNode)
            Next
            objXML.SelectSingleNode("/Excecao/Objeto").AppendChild(objNodeErro)
        End If

        MontaRelatorio = objXML.OuterXml

        objNode = Nothing
        objNodeErro = Nothing
        objXML = Nothing
    End Function
End Class
End Namespace
