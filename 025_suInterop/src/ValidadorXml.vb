''' <summary>
''' Returns True only if the file contains at least one Signature element and every such signature
''' verifies against the first X.509 certificate embedded in its own KeyInfo. Each signature is
''' checked in a fresh document built from its parent element's XML. Whitespace is preserved both
''' when loading and when copying, because the signed digests depend on exact content. Load and
''' parse errors are not caught here and propagate to the caller.
''' </summary>
Friend NotInheritable Class ValidadorXml
    Public Shared Function Valida(ByVal arquivo As String) As Boolean
        Dim doc As New Xml.XmlDocument()
        Dim nodeList As Xml.XmlNodeList
        doc.PreserveWhitespace = True
        ' Clearing the resolver stops the loader from fetching external DTDs or entities while
        ' reading the file.
        doc.XmlResolver = Nothing
        doc.Load(arquivo)
        ' Find signature node
        nodeList = doc.GetElementsByTagName("Signature")
        If nodeList.Count = 0 Then
            ' Se não encontrar assinaturas retorna false.
            Return False
        End If
        Dim i As Integer
        For i = 0 To nodeList.Count - 1
            ' Create new SignedXml object and pass it the XML document class.
            Dim doc2 As New Xml.XmlDocument()
            Dim cert As Security.Cryptography.X509Certificates.X509Certificate2
            doc2.PreserveWhitespace = True
            ' Verifies the signature in the context of its parent element only, so a document with
            ' several signed parts checks each part separately.
            doc2.LoadXml(nodeList(i).ParentNode.OuterXml)
            Dim signedXml As New Security.Cryptography.Xml.SignedXml(doc2)
            ' load signature node
            signedXml.LoadXml(CType(nodeList(i), Xml.XmlElement))
            ' get the certs embedded in xmlsig
            Dim enumerator As IEnumerator = signedXml.KeyInfo.GetEnumerator()
            ' Only the first KeyInfo clause is examined; it must be X509Data containing at least
            ' one certificate, otherwise the whole file is rejected.
            If Not enumerator.MoveNext() Then
                Return False
            End If
            Dim keyInfoData As Security.Cryptography.Xml.KeyInfoX509Data
            keyInfoData = TryCast(enumerator.Current, Security.Cryptography.Xml.KeyInfoX509Data)
            If keyInfoData Is Nothing OrElse keyInfoData.Certificates.Count = 0 Then
                Return False
            End If

            cert = CType(keyInfoData.Certificates.Item(0), Security.Cryptography.X509Certificates.X509Certificate2)
            ' Passing False makes the check cover the certificate's validity as well as the
            ' signature, so a correct signature made with an invalid certificate still fails.
            If Not signedXml.CheckSignature(cert, False) Then
                Return False
            End If
        Next i
        Return True
    End Function
End Class
