' Checks pieces of the PC assembly that work on their own: the embedded pictures and each form's
' resource set, the frmRelPrecatorios report definition loaded into Stimulsoft, the modPCWORD
' routine that writes a document to disk, and the service addresses in the config file. The
' assembly is loaded once into Programa. Chama reaches its Friend modules by reflection, so a
' renamed routine or a changed signature only shows when a test runs.
Imports System.IO
Imports System.Reflection
Imports System.Resources
Imports System.Xml.Linq
Imports Xunit

''' <summary>
''' 019_TorravoPC's own pieces that stand without 026: the pictures of the button bars and the forms' resources, the
''' report definition of frmRelPrecatorios, the court document that frmConsultaProcessosTJ puts on disk (modPCWORD) and
''' the settings that point the program at this machine. Its modules are Friend, as in the program, so they are reached
''' by name.
''' </summary>
Public Class TorravoPCTests

    ''' <summary>
    ''' Loaded once by simple name, so the PC assembly must be resolvable from the test's directory.
    ''' Every test takes its resources, types or config path from it.
    ''' </summary>
    Private Shared ReadOnly Programa As Assembly = Assembly.Load("PC")

    ''' <summary>
    ''' NonPublic is needed because the modules are Friend. GetType with True throws when the module
    ''' is missing.
    ''' </summary>
    Private Shared Function Chama(modulo As String, rotina As String, ParamArray argumentos As Object()) As Object
        Dim tipo As Type = Programa.GetType("Torravo.PC." & modulo, True)
        ' GetMethod gives Nothing for an unknown routine, which then fails on Invoke with
        ' NullReferenceException. Exceptions thrown by the routine arrive wrapped in
        ' TargetInvocationException.
        Return tipo.GetMethod(rotina, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, argumentos)
    End Function

    <Fact>
    Public Sub FormsAndButtonBarsReadTheirResources()
        Dim recursos As New ResourceManager("Torravo.PC.Resources", Programa)

        For Each nome In {"SuButtonBarButton1_Picture", "SuButtonBarButton6_Picture", "SuButtonBarButton15_Picture", "AddInManager", "Export"}
            ' TryCast turns a resource of any other type into Nothing, so a picture stored as
            ' something other than Bitmap fails the NotNull instead of throwing.
            Dim figura = TryCast(recursos.GetObject(nome), System.Drawing.Bitmap)
            Assert.NotNull(figura)
            Assert.True(figura.Width > 0)
        Next
        ' Only presence is checked for XmlExport, whatever its stored type.
        Assert.NotNull(recursos.GetObject("XmlExport"))

        Dim formularios = Programa.GetManifestResourceNames().
            Where(Function(n) n.StartsWith("Torravo.PC.frm") OrElse n.StartsWith("Torravo.PC.mdiPrincipal")).ToList()
        ' A floor rather than an exact count: adding forms keeps passing, while losing a batch of
        ' form resources fails.
        Assert.True(formularios.Count >= 70, "forms with resources: " & formularios.Count)

        For Each recurso In formularios
            ' Manifest names end in .resources, which ResourceManager does not take in a base
            ' name; for example, Torravo.PC.frmRelPrecatorios.resources becomes
            ' Torravo.PC.frmRelPrecatorios.
            Dim doFormulario As New ResourceManager(recurso.Substring(0, recurso.Length - ".resources".Length), Programa)
            ' Invariant culture with tryParents False reads only the neutral set, and
            ' createIfNotExists True loads it from the manifest.
            Dim conjunto = doFormulario.GetResourceSet(Globalization.CultureInfo.InvariantCulture, True, False)
            Dim lidos As Integer = 0
            For Each item As DictionaryEntry In conjunto
                ' Image lists are read as ImageListStreamer, pictures as Bitmap or Icon: none is Nothing.
                Assert.NotNull(item.Value)
                lidos += 1
            Next
            ' Each form's set must hold at least one entry; an empty set fails with the resource
            ' name as the message.
            Assert.True(lidos > 0, recurso)
        Next
    End Sub

    <Fact>
    Public Sub PrecatoriosReportDefinitionLoadsInTheReportEngine()
        Dim recursos As New ResourceManager("Torravo.PC.frmRelPrecatorios", Programa)
        ' DirectCast throws InvalidCastException if the definition is stored as anything other
        ' than a byte array.
        Dim definicao = DirectCast(recursos.GetObject("rel_relacaoprecatorios"), Byte())

        Dim relatorio As New Stimulsoft.Report.StiReport()
        relatorio.Load(definicao)

        Assert.NotNull(relatorio.Dictionary.Variables("ANO"))
        Assert.Contains("Precatorio", relatorio.SaveToString())
    End Sub

    <Fact>
    Public Sub ExibeArquivoWritesTheDocumentAndRefusesAnEmptyOne()
        Dim arquivo As String = Path.Combine(Path.GetTempPath(), "TorravoPCTests_" & Guid.NewGuid().ToString("N") & ".pdf")
        Try
            ' Any non-empty bytes will do; the check is that the file holds exactly these eight.
            Dim conteudo As Byte() = {37, 80, 68, 70, 45, 49, 46, 52}
            Assert.True(CBool(Chama("modPCWORD", "funExibeArquivo", arquivo, conteudo)))
            Assert.Equal(conteudo, File.ReadAllBytes(arquivo))

            ' Empty content and Nothing both yield False, checked after a successful write to the
            ' same path.
            Assert.False(CBool(Chama("modPCWORD", "funExibeArquivo", arquivo, New Byte() {})))
            Assert.False(CBool(Chama("modPCWORD", "funExibeArquivo", arquivo, Nothing)))
        Finally
            ' File.Delete does not throw when the file was never created.
            File.Delete(arquivo)
        End Try
    End Sub

    <Fact>
    Public Sub SettingsPointTheARAndTheCourtServicesAtThisMachine()
        ' The application config sits beside the assembly, named as its file plus .config.
        Dim config = XDocument.Load(Programa.Location & ".config")

        Dim servidorAR = config.Descendants("appSettings").Elements("add").
            Single(Function(e) CStr(e.Attribute("key")) = "ServidorIntegracaoAR")
        Assert.Equal("http://127.0.0.1:8731", CStr(servidorAR.Attribute("value")))

        ' Each client endpoint address must parse as an absolute Uri, or the test throws
        ' UriFormatException.
        Dim enderecos = config.Descendants("client").Elements("endpoint").Select(Function(e) New Uri(CStr(e.Attribute("address")))).ToList()
        ' Needed because Assert.All passes on an empty list.
        Assert.NotEmpty(enderecos)
        Assert.All(enderecos, Sub(u) Assert.Equal("127.0.0.1", u.Host))
    End Sub

End Class
