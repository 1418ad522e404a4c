' Exercises TORRAVO.Utils through its public members: ControleProgresso on real forms, FileHelper
' with a timer that answers its modal dialog, StimulsoftHelper rendering an inline report to PDF,
' and CertificateHelper and CertificadoServico with certificates made on the fly with
' BouncyCastle. The window tests show their forms and pump messages with Application.DoEvents,
' since Visible, Enabled and Close behave as at run time only once the forms are shown. Tests that
' touch disk or the CurrentUser certificate store create uniquely named items and remove them in
' Finally blocks.
Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography.Xml
Imports System.Text
Imports System.Windows.Forms
Imports System.Xml
Imports Org.BouncyCastle.Asn1
Imports Org.BouncyCastle.Asn1.X509
Imports Org.BouncyCastle.Crypto
Imports Org.BouncyCastle.Crypto.Generators
Imports Org.BouncyCastle.Crypto.Operators
Imports Org.BouncyCastle.Math
Imports Org.BouncyCastle.Pkcs
Imports Org.BouncyCastle.Security
Imports Org.BouncyCastle.X509
Imports TORRAVO.Utils
Imports Xunit

''' <summary>
''' 002 TORRAVO.Utils: the progress overlay that 018/019 put over their forms, the file helper of 019's
''' screens and the certificate signing of 018's SAJ/TJ messages.
''' </summary>
Public Class TorravoUtilsTests

#Region "ControleProgresso"

    ''' <summary>
    ''' Searches the whole child tree by Name. Single throws unless exactly one control matches, and
    ''' DirectCast throws if that control is not a T.
    ''' </summary>
    Private Shared Function Achar(Of T As Control)(controle As Control, nome As String) As T
        Return DirectCast(controle.Controls.Find(nome, True).Single(), T)
    End Function

    <Fact>
    Public Sub ProgressKindDecidesTheBarAndTheCountersAndIncrementarShowsThePercentage()
        ' Visible reports False for a control whose form is not shown, so the host form is shown
        ' before the labels are read.
        Using tela As New Form()
            Dim progresso As New ControleProgresso()
            tela.Controls.Add(progresso)
            tela.Show()
            progresso.Show()
            Dim barra = Achar(Of ProgressBar)(progresso, "pbBarraProgresso")
            Dim percentual = Achar(Of Label)(progresso, "lblPercentual")
            Dim contagem = Achar(Of Label)(progresso, "lblValorAtualTotal")

            ' The endless kinds (019's Infinito, 018's INDETERMINADO) show a marquee without counters.
            progresso.TipoControle = TipoControleProgresso.Infinito
            Assert.Equal(ProgressBarStyle.Marquee, barra.Style)
            Assert.False(percentual.Visible)
            ' An increment in an endless kind leaves the count label empty.
            Incrementar(progresso, 1)
            Assert.Equal(String.Empty, contagem.Text)

            ' A maximum switches to the counting bar, starting at 0; zero or less is ignored.
            progresso.ValorMaximo = 3
            ' The 0 is ignored, so Maximum stays 3.
            progresso.ValorMaximo = 0
            Assert.Equal(3, barra.Maximum)
            Assert.Equal(TipoControleProgresso.BarraProgressoContinua, progresso.TipoControle)
            Assert.Equal(ProgressBarStyle.Continuous, barra.Style)
            Assert.Equal("0 de 3", contagem.Text)
            Assert.True(percentual.Visible)

            ' A zero step is raised to 1, so each Incrementar below advances by one.
            progresso.ValorIncremento = 0
            Assert.Equal(1, progresso.ValorIncremento)
            Incrementar(progresso, 1)
            Assert.Equal("1 de 3", contagem.Text)
            ' One step of three: 1 / 3 × 100 shows as 33 %.
            Assert.Equal("33 %", percentual.Text)
            ' Two more steps bring the value to the maximum: 3 of 3 and 100 %.
            Incrementar(progresso, 2)
            Assert.Equal("3 de 3", contagem.Text)
            Assert.Equal("100 %", percentual.Text)

            ' Back to an endless kind: the marquee drops the maximum.
            progresso.TipoControle = TipoControleProgresso.SEM_BARRA
            ' Marquee resets Maximum to 100 instead of keeping 3.
            Assert.Equal(100, barra.Maximum)
            Assert.Equal(ProgressBarStyle.Marquee, barra.Style)
        End Using
    End Sub

    Private Shared Sub Incrementar(progresso As ControleProgresso, vezes As Integer)
        For i = 1 To vezes
            progresso.Incrementar()
        Next
    End Sub

    <Fact>
    Public Sub ShowingTheMessageLocksTheFormsControlsAndItsClosingUntilOcultar()
        Using tela As New Form() With {.ClientSize = New Drawing.Size(500, 300)}
            Dim texto As New TextBox() With {.Name = "txtCodigo", .TabIndex = 1}
            ' This button is already disabled, so the test can check that Ocultar re-enables only
            ' what the panel itself disabled.
            Dim desabilitado As New Button() With {.Name = "btnDesabilitado", .Enabled = False, .TabIndex = 0}
            Dim progresso As New ControleProgresso()
            tela.Controls.AddRange(New Control() {texto, desabilitado, progresso})
            tela.Show()
            ' Lets the form finish showing before the panel is used.
            Application.DoEvents()

            progresso.TipoControle = TipoControleProgresso.BARRA_PROGRESSO
            ' Setting Informacao alone shows the panel and locks the form; no Show call is made.
            progresso.Informacao = "Gravando processos..."

            Assert.True(progresso.Visible)
            Assert.Equal("Gravando processos...", Achar(Of Label)(progresso, "lblInformacao").Text)
            Assert.False(texto.Enabled)
            ' The panel stays enabled while its siblings are locked.
            Assert.True(progresso.Enabled)
            Assert.False(tela.MinimizeBox)
            ' Centred in the client area.
            Assert.Equal(CInt(300 / 2 - progresso.Height / 2), progresso.Top)

            ' While it shows, the form cannot be closed.
            tela.Close()
            Application.DoEvents()
            ' A shown form that closes is disposed, so one still alive and visible means the
            ' closing was cancelled.
            Assert.False(tela.IsDisposed)
            Assert.True(tela.Visible)

            ' A second message only changes the text; Ocultar gives back what it took, and no more.
            progresso.Informacao = "Convertendo..."
            ' After two messages, a single Ocultar still restores everything.
            progresso.Ocultar()
            Assert.False(progresso.Visible)
            Assert.True(texto.Enabled)
            Assert.False(desabilitado.Enabled)
            Assert.True(tela.MinimizeBox)
            Assert.Equal(TipoControleProgresso.SemBarraProgresso, progresso.TipoControle)

            ' Shown again and put away with Fechar: the form is usable and closes.
            progresso.Informacao = "Excluindo..."
            Assert.False(texto.Enabled)
            ' Fechar also restores the controls and lifts the close lock, so the Close below
            ' disposes the form.
            progresso.Fechar()
            Assert.True(texto.Enabled)
            tela.Close()
            Application.DoEvents()
            Assert.True(tela.IsDisposed)
        End Using

        ' A form shown inside another: the outer form's controls are locked too, but not the inner form.
        Using principal As New Form() With {.ClientSize = New Drawing.Size(600, 400)}
            Dim botaoPrincipal As New Button()
            ' TopLevel False lets a form be placed as a child control, like a screen shown inside
            ' another.
            Dim interno As New Form() With {.TopLevel = False, .ClientSize = New Drawing.Size(500, 300), .Visible = True}
            Dim texto As New TextBox()
            Dim progresso As New ControleProgresso()
            interno.Controls.AddRange(New Control() {texto, progresso})
            principal.Controls.AddRange(New Control() {botaoPrincipal, interno})
            principal.Show()
            Application.DoEvents()

            progresso.Informacao = "Importando..."
            Assert.False(texto.Enabled)
            Assert.False(botaoPrincipal.Enabled)
            ' The inner form holds the panel and stays enabled; disabling it would disable the
            ' panel with it.
            Assert.True(interno.Enabled)
            progresso.Ocultar()
            Assert.True(texto.Enabled)
            ' Ocultar restores the controls of both forms.
            Assert.True(botaoPrincipal.Enabled)
        End Using

        ' A form shown inside the panel's own form is locked with its other controls and given back by Ocultar.
        Using principal As New Form() With {.ClientSize = New Drawing.Size(600, 400)}
            Dim interno As New Form() With {.TopLevel = False, .ClientSize = New Drawing.Size(300, 200), .Visible = True}
            Dim progresso As New ControleProgresso()
            principal.Controls.AddRange(New Control() {interno, progresso})
            principal.Show()
            Application.DoEvents()

            progresso.Informacao = "Importando..."
            ' The sibling inner form is locked like any other control of the panel's form.
            Assert.False(interno.Enabled)
            progresso.Ocultar()
            Assert.True(interno.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub AnMdiChildWithAVisibleProgressPanelIsReportedToTheMdiForm()
        Using mdi As New Form() With {.IsMdiContainer = True, .ClientSize = New Drawing.Size(800, 600)}
            Dim filho As New Form() With {.MdiParent = mdi, .ClientSize = New Drawing.Size(500, 300)}
            Dim progresso As New ControleProgresso()
            filho.Controls.Add(progresso)
            mdi.Show()
            filho.Show()
            Application.DoEvents()

            ' Before any message, no child reports a visible panel.
            Assert.False(ControleProgresso.VerificaFechamentoMdi(mdi))
            progresso.Informacao = "Importando..."
            ' The walk stops at the MDI container: the MDI form keeps its own controls usable.
            Assert.True(ControleProgresso.VerificaFechamentoMdi(mdi))
            progresso.Ocultar()
            ' Once hidden again, the child no longer counts as busy.
            Assert.False(ControleProgresso.VerificaFechamentoMdi(mdi))
        End Using
    End Sub

#End Region

#Region "FileHelper"

    ''' <summary>
    ''' Answers the save dialog that SaveTextOnFile opens: OK (Save) or Cancel, once it shows.
    ''' </summary>
    Private Shared Function ResponderDialogo(aceitar As Boolean) As System.Windows.Forms.Timer
        ' A Windows Forms timer ticks on the UI thread. While SaveTextOnFile blocks in its modal
        ' loop, that loop still dispatches Tick, so the dialog can be answered from inside the
        ' test.
        Dim relogio As New System.Windows.Forms.Timer() With {.Interval = 200}
        AddHandler relogio.Tick,
            Sub()
                ' The first modal form in OpenForms is taken as the dialog. Until one appears, the
                ' tick returns and tries again 200 ms later.
                Dim dialogo = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal)
                If dialogo Is Nothing Then Return
                ' Stopped before clicking, so the answer is given only once.
                relogio.Stop()
                ' The dialog must have AcceptButton and CancelButton set; Nothing there would
                ' throw inside the tick.
                If aceitar Then dialogo.AcceptButton.PerformClick() Else dialogo.CancelButton.PerformClick()
            End Sub
        relogio.Start()
        ' Returned so that the caller's Using disposes the timer when the call returns.
        Return relogio
    End Function

    <Fact>
    Public Sub SaveTextOnFileWritesWhereTheUserSavesAddingTheExtensionAndNothingOnCancel()
        ' A unique folder per run keeps repeated runs from colliding; it is deleted with its
        ' contents at the end.
        Dim pasta = Path.Combine(Path.GetTempPath(), "TorravoUtilsTests_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(pasta)
        Try
            ' No extension given: "txt".
            Using ResponderDialogo(True)
                ' Empty extension. The returned path is where the text went, and it is read back
                ' with UTF-8 for the comparison.
                Dim caminho = FileHelper.SaveTextOnFile("Processo 123 com erro", String.Empty, "erros", pasta)
                Assert.Equal(Path.Combine(pasta, "erros.txt"), caminho)
                Assert.Equal("Processo 123 com erro", File.ReadAllText(caminho, Encoding.UTF8))
            End Using

            ' The extension is lower-cased.
            Using ResponderDialogo(True)
                ' XML in, .xml out.
                Dim caminho = FileHelper.SaveTextOnFile("<xml/>", "XML", "retorno", pasta)
                Assert.Equal(Path.Combine(pasta, "retorno.xml"), caminho)
            End Using

            ' Cancelled: empty path, nothing written.
            Using ResponderDialogo(False)
                ' Cancel returns String.Empty rather than Nothing.
                Assert.Equal(String.Empty, FileHelper.SaveTextOnFile("nada", "log", "cancelado", pasta))
            End Using
            ' The file that a Save would have produced is absent.
            Assert.False(File.Exists(Path.Combine(pasta, "cancelado.log")))

            ' Show opens only a file that exists; a missing one is passed over.
            FileHelper.Show(Path.Combine(pasta, "inexistente.txt"))
        Finally
            ' The recursive delete also removes whatever the Save cases wrote.
            Directory.Delete(pasta, True)
        End Try
    End Sub

    ''' <summary>Show hands a file to the machine's viewer (Consulta Erros de Integração's XML, 018's logs).</summary>
    <Fact>
    Public Sub ShowOpensTheFileInTheViewer()
        Dim arquivo As String = Path.Combine(Path.GetTempPath(), "TorravoUtilsTests_" & Guid.NewGuid().ToString("N") & ".xml")
        File.WriteAllText(arquivo, "<xml/>")
        Try
            ' Abertos must list exactly this one path after a single Show.
            Using visor As New TorravoPCSessao.Visor
                FileHelper.Show(arquivo)
                Assert.Equal({arquivo}, visor.Abertos())
            End Using
        Finally
            File.Delete(arquivo)
        End Try
    End Sub

#End Region

#Region "StimulsoftHelper"

    ''' <summary>
    ''' Item type for the data band; its property names match the report's text expressions.
    ''' </summary>
    Public Class Precatorio
        Public Property Numero As Integer
        Public Property Credor As String
    End Class

    ''' <summary>
    ''' An inline report: the Titulo variable in a title band, and a data band bound to a source
    ''' named Precatorio whose text uses the Numero and Credor properties of the class above.
    ''' </summary>
    Private Const RelatorioPrecatorios As String = "<?xml version=""1.0"" encoding=""utf-8""?>
<StiSerializer version=""1.02"" type=""Net"" application=""StiReport"">
  <Dictionary type=""Dictionary"">
    <Variables isList=""true"" count=""1""><value>,Titulo,Titulo,System.String,,False,False</value></Variables>
  </Dictionary>
  <Pages isList=""true"" count=""1"">
    <Page1 type=""Page"">
      <Components isList=""true"" count=""2"">
        <ReportTitleBand1 type=""ReportTitleBand""><ClientRectangle>0,0,19,1</ClientRectangle>
          <Components isList=""true"" count=""1""><Text1 type=""Text""><ClientRectangle>0,0,19,1</ClientRectangle><Text>{Titulo}</Text></Text1></Components>
        </ReportTitleBand1>
        <DataBand1 type=""DataBand""><ClientRectangle>0,2,19,0.6</ClientRectangle><DataSourceName>Precatorio</DataSourceName>
          <Components isList=""true"" count=""1""><Text2 type=""Text""><ClientRectangle>0,0,19,0.6</ClientRectangle><Text>{Precatorio.Numero} - {Precatorio.Credor}</Text></Text2></Components>
        </DataBand1>
      </Components>
    </Page1>
  </Pages>
  <ReportName>Precatorios</ReportName>
</StiSerializer>"

    <Fact>
    Public Sub ReportIsRenderedOncePerItemAndTheRenderingsAreMergedIntoOnePdf()
        ' 019 frmRelPrecatorios: one rendering per item, each on its own page(s) of the merged PDF.
        ' The code puts "Impressoes" right after the base directory, which ends with a separator in the
        ' program's own domain but not in the test runner's.
        Dim impressoes = AppDomain.CurrentDomain.BaseDirectory & "Impressoes"
        Directory.CreateDirectory(impressoes)
        ' One second of margin so that files written during the test are caught despite timestamp
        ' granularity; only those are removed at the end.
        Dim inicio = Date.Now.AddSeconds(-1)
        Dim arquivo = Path.Combine(Path.GetTempPath(), "precatorios_" & Guid.NewGuid().ToString("N") & ".pdf")
        Try
            ' Two items, so two renderings and two pages are expected.
            Dim dados As New List(Of Object) From {New Precatorio With {.Numero = 1001, .Credor = "Ana Souza"},
                                                  New Precatorio With {.Numero = 1002, .Credor = "Joao Araujo"}}
            Dim variaveis As New Dictionary(Of String, Object) From {{"Titulo", "Relacao de Precatorios"}}

            ' GeneratePDF returns the output path it was given.
            Assert.Equal(arquivo, StimulsoftHelper.GeneratePDF(Encoding.UTF8.GetBytes(RelatorioPrecatorios), dados, "Precatorio", arquivo,
                                                               "ODBC;SERVER=127.0.0.1;DATABASE=PCARCETIL", "AR", "AR", variaveis, True))

            ' Code page 28591 maps each byte to one character, so the PDF's markers can be
            ' searched as text without decoding errors.
            Dim pdf = Encoding.GetEncoding(28591).GetString(File.ReadAllBytes(arquivo))
            ' Matches each page object under the pages tree 2 0 R and captures its MediaBox.
            Dim paginas = RegularExpressions.Regex.Matches(pdf, "/Type /Page /Parent 2 0 R /MediaBox \[([^\]]*)\]")
            Assert.Equal(2, paginas.Count)
            ' Portrait: 220 x 300 mm.
            Assert.StartsWith("0 0 623.62", paginas(0).Groups(1).Value)
            ' The title band repeats once per rendering, so the title appears twice.
            Assert.Equal(2, RegularExpressions.Regex.Matches(pdf, "\(Relacao de Precatorios\)").Count)
            Assert.True(pdf.IndexOf("(1001 - Ana Souza)") < pdf.IndexOf("(1002 - Joao Araujo)"))
            ' Nothing of the second item lies before the first, so the renderings are merged in
            ' the list's order.
            Assert.DoesNotContain("(1002 - Joao Araujo)", pdf.Substring(0, pdf.IndexOf("(1001 - Ana Souza)")))
        Finally
            File.Delete(arquivo)
            ' Stimulsoft leaves files both in Impressoes and in the working directory. Only those
            ' written since inicio are deleted, so older files stay.
            For Each resto In Directory.GetFiles(impressoes, "Stimulsoft*").Concat(Directory.GetFiles(Directory.GetCurrentDirectory(), "stimulsoft*"))
                If File.GetLastWriteTime(resto) >= inicio Then File.Delete(resto)
            Next
        End Try
    End Sub

#End Region

#Region "CertificateHelper"

    <Fact>
    Public Sub SajMessageIsSignedAfterTheTagAndTheTjSignatureCarriesTheCnpjOfTheCertificate()
        ' The CNPJ goes under 2.16.76.1.3.3. The 2.16.76.1.3.4 value has 8 + 11 + 11 + 15 = 45
        ' characters: the birth date, the CPF, then zeros for the remaining fields.
        Dim certificado = CertificadoDeTeste(Tuple.Create("2.16.76.1.3.3", "12345678000195"),
                                             Tuple.Create("2.16.76.1.3.4", "01021980" & "12345678909" & "00000000000" & "000000000000000"))

        ' 018 WebServiceSAJServico: the logon message, signed after its MessageBody.
        Dim xml = "<?xml version=""1.0"" encoding=""iso-8859-1""?><Message><MessageId><Code>7</Code></MessageId><MessageBody>Solicitação</MessageBody><Fim/></Message>"
        Dim assinado = CertificateHelper.XmlSignatureAfterTag(xml, "MessageBody", certificado)

        ' PreserveWhitespace keeps the whitespace the digest covers. The message has none between
        ' elements, so ChildNodes indexes count elements only.
        Dim documento As New XmlDocument() With {.PreserveWhitespace = True}
        documento.Load(assinado.GetStream())
        Dim raiz = documento.DocumentElement
        ' MessageId is 0 and MessageBody is 1, so the signature sits right after the tag and
        ' before Fim.
        Assert.Equal("Signature", raiz.ChildNodes(2).LocalName)
        Assert.Equal("Fim", raiz.ChildNodes(3).LocalName)
        Assert.Contains("Solicitação", assinado)
        Assert.True(Verifica(documento, certificado))

        ' Any change of the signed text breaks it.
        documento.GetElementsByTagName("Code")(0).InnerText = "8"
        Assert.False(Verifica(documento, certificado))

        ' A tag missing from the message raises ArgumentException.
        Assert.Throws(Of ArgumentException)(Function() CertificateHelper.XmlSignatureAfterTag(xml, "Inexistente", certificado))

        ' 018 IntegracaoTJERJServico.MontarAssinatura: signature value, certificate chain and the CNPJ.
        Dim assinatura = CertificateHelper.XMLSignature("<documento><conteudo>AAEC</conteudo></documento>", certificado)
        Assert.NotEmpty(assinatura.Signature.SignatureValue)
        ' KeyInfo carries the certificate itself: its text is the base64 of the raw certificate.
        Assert.Equal(Convert.ToBase64String(certificado.RawData), assinatura.KeyInfo.GetXml().InnerText)
        Dim dados = CertificateHelper.GetCertificateData(certificado)
        Assert.Equal("12345678000195", dados.Cnpj)
        Assert.Equal("12345678909", dados.Titular.Cpf)
        ' The first eight of the 45 characters give DataNascimento.
        Assert.Equal(New Date(1980, 2, 1), dados.Titular.DataNascimento.Value)
        ' An all-zero RG and issuing body give Nothing, not a string of zeros.
        Assert.Null(dados.Titular.Rg)
        Assert.Null(dados.Titular.OrgaoExpedidorRg)
        ' A person's certificate (2.16.76.1.3.1) with an RG: its issuing body and UF, six characters, follow the 45.
        Dim titular = CertificateHelper.GetCertificateData(CertificadoDeTeste(Tuple.Create("2.16.76.1.3.1", "01021980" & "12345678909" & "00000000000" & "000000012345678" & "SSP/SP"))).Titular
        ' Characters 31 to 45, after 8 + 11 + 11, are the RG, kept with its leading zeros.
        Assert.Equal("000000012345678", titular.Rg)
        Assert.Equal("SSP/SP", titular.OrgaoExpedidorRg)
        ' A certificate with no subject alternative name gives a Cnpj of Nothing.
        Assert.Null(CertificateHelper.GetCertificateData(CertificadoDeTeste()).Cnpj)
    End Sub

    <Fact>
    Public Sub CertificateNamedInTheParametersIsFoundInTheStoreAndAMissingOneIsAnError()
        Dim certificado = CertificadoDeTeste()
        ' GetStoreName and GetStoreLocation turn the parameter text into store enums; the test
        ' certificate goes into the user's own store.
        Dim store As New X509Store(CertificateHelper.GetStoreName("My"), CertificateHelper.GetStoreLocation("CurrentUser"))
        store.Open(OpenFlags.ReadWrite)
        store.Add(certificado)
        store.Close()
        Try
            ' A lower-case name still finds the upper-case CN, so the lookup ignores case.
            Dim achado = CertificateHelper.GetCertificateLocalMachine("procuradoria geral do municipio teste", StoreLocation.CurrentUser, StoreName.My)
            Assert.Equal(certificado.Thumbprint, achado.Thumbprint)

            ' CertificadoServico loads it only when its chain verifies: a self-signed one does not.
            Dim servico As New CertificadoServico()
            ' Found by name yet rejected; the message contains inválido.
            Dim erro = Assert.Throws(Of Exception)(Sub() servico.CarregaCertificado("PROCURADORIA GERAL DO MUNICIPIO TESTE", StoreLocation.CurrentUser, StoreName.My))
            Assert.Contains("inválido", erro.Message)
            ' An unknown name gives an error that names what was searched for.
            erro = Assert.Throws(Of Exception)(Sub() servico.CarregaCertificado("Outro Certificado", StoreLocation.CurrentUser, StoreName.My))
            Assert.Contains("Outro Certificado", erro.Message)
            ' Neither failure leaves a certificate loaded.
            Assert.Null(servico.CertificadoDigital)
        Finally
            ' Reopened to remove the certificate, so the user store is left as before even when an
            ' assertion fails.
            store.Open(OpenFlags.ReadWrite)
            store.Remove(certificado)
            store.Close()
        End Try
    End Sub

    Private Shared Function Verifica(documento As XmlDocument, certificado As X509Certificate2) As Boolean
        Dim verificador As New SignedXml(documento)
        ' Loads the first Signature element in the XML-DSig namespace.
        verificador.LoadXml(DirectCast(documento.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl)(0), XmlElement))
        ' True checks only the signature value against this certificate's key and skips chain
        ' validation, so the self-signed certificate passes.
        Return verificador.CheckSignature(certificado, True)
    End Function

    ''' <summary>
    ''' A self-signed RSA certificate with its private key, made here, with the given ICP-Brasil
    ''' otherName fields (OID, text) in its subject alternative name.
    ''' </summary>
    Private Shared Function CertificadoDeTeste(ParamArray outrosNomes As Tuple(Of String, String)()) As X509Certificate2
        Dim geradorChaves As New RsaKeyPairGenerator()
        ' A fresh key pair on each call, so each test certificate is different.
        geradorChaves.Init(New KeyGenerationParameters(New SecureRandom(), 1024))
        Dim chaves = geradorChaves.GenerateKeyPair()

        Dim nome As New X509Name("CN=PROCURADORIA GERAL DO MUNICIPIO TESTE")
        Dim gerador As New X509V3CertificateGenerator()
        ' Using Ticks as the serial gives a number that changes between calls.
        gerador.SetSerialNumber(BigInteger.ValueOf(DateTime.Now.Ticks))
        gerador.SetIssuerDN(nome)
        gerador.SetSubjectDN(nome)
        ' Valid from a day before to a day after now in UTC, so the validity check passes wherever
        ' the test runs.
        gerador.SetNotBefore(DateTime.UtcNow.AddDays(-1))
        gerador.SetNotAfter(DateTime.UtcNow.AddDays(1))
        gerador.SetPublicKey(chaves.Public)
        If outrosNomes.Length > 0 Then
            ' Each tuple becomes an otherName: a sequence of the OID and an explicit [0] tag
            ' around an octet string of the ASCII text.
            gerador.AddExtension(X509Extensions.SubjectAlternativeName, False, New GeneralNames(outrosNomes.Select(
                Function(x) New GeneralName(GeneralName.OtherName, New DerSequence(New DerObjectIdentifier(x.Item1),
                    New DerTaggedObject(True, 0, New DerOctetString(Encoding.ASCII.GetBytes(x.Item2)))))).ToArray()))
        End If
        ' Signed with its own private key, which makes issuer and subject the same.
        Dim certificado = gerador.Generate(New Asn1SignatureFactory("SHA256WITHRSA", chaves.Private))

        ' Key and certificate are packed into an in-memory PKCS#12 with a fixed password, so the
        ' returned X509Certificate2 carries the private key that the signing calls need.
        Dim pkcs12 = New Pkcs12StoreBuilder().Build()
        pkcs12.SetKeyEntry("teste", New AsymmetricKeyEntry(chaves.Private), {New X509CertificateEntry(certificado)})
        Using pfx As New MemoryStream()
            pkcs12.Save(pfx, "teste".ToCharArray(), New SecureRandom())
            Return New X509Certificate2(pfx.ToArray(), "teste", X509KeyStorageFlags.Exportable)
        End Using
    End Function

#End Region

End Class
