' A test assembly is copied once into a temporary folder, and each test builds its own controller
' over that folder and calls it only by member name. The add-in classes at the end report what was
' done to them through AppDomain data slots. The tests all run in one AppDomain, so each one
' clears its slot before the call it checks. A slot that is still set after that call then proves
' this controller ran the hook, not one from an earlier test.
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Torravo.Extensao
Imports Xunit

''' <summary>
''' suExtensao's ControladorChamada, reached the way LannoLia's PonteExtensao reaches it: created
''' from the DLL by name and called by CallByName, over an extensions folder that holds a copy of
''' this test assembly (whose add-in classes follow).
''' </summary>
Public Class ExtensaoTests

    ''' <summary>
    ''' The field is initialised once, on the type's first use, so all tests share one folder and
    ''' one copy of the assembly.
    ''' </summary>
    Private Shared ReadOnly s_diretorio As String = CriaDiretorioExtensoes()

    Private Shared Function CriaDiretorioExtensoes() As String
        ' The GUID in "N" form is 32 hex digits with no hyphens, which gives every run a new
        ' folder; File.Copy without overwrite would throw if the file were already there.
        Dim diretorio = Path.Combine(Path.GetTempPath(), "ExtensaoTests_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(diretorio)
        Dim origem = GetType(ExtensaoTests).Assembly.Location
        File.Copy(origem, Path.Combine(diretorio, Path.GetFileName(origem)))
        Return diretorio
    End Function

    Private Shared Function CriaControlador() As Object
        ' CreateInstanceFrom loads the assembly from its file path and calls the public
        ' parameterless constructor (args Nothing), giving back an ObjectHandle.
        Dim handle = Activator.CreateInstanceFrom(GetType(ControladorChamada).Assembly.Location, "Torravo.Extensao.ControladorChamada",
                                                  False, BindingFlags.CreateInstance Or BindingFlags.Instance Or BindingFlags.Public, Nothing, Nothing, Nothing, Nothing)
        Dim controlador = handle.Unwrap()
        ' Inicializar must come before the other calls: it is given the folder, and the first test
        ' shows it starts the add-ins found there.
        CallByName(controlador, "Inicializar", CallType.Method, s_diretorio)
        Return controlador
    End Function

    <Fact>
    Public Sub InicializarStartsTheAddInsAndCriaObjetoCreatesTheirClasses()
        ' CriaControlador also sets this slot when other tests run, so it is cleared here to make
        ' the check below depend on this call alone.
        AppDomain.CurrentDomain.SetData("ExtensaoTeste.Inicializada", Nothing)
        Dim controlador = CriaControlador()

        Assert.Equal(True, AppDomain.CurrentDomain.GetData("ExtensaoTeste.Inicializada"))
        Assert.Equal("Tests.VB.ObjetoExtensaoTeste", CallByName(controlador, "CriaObjeto", CallType.Method, "Tests.VB.ObjetoExtensaoTeste").GetType().FullName)
        ' The class is also found by its bare name in lower case, and an unknown name gives
        ' Nothing rather than an error.
        Assert.Equal("Tests.VB.ObjetoExtensaoTeste", CallByName(controlador, "CriaObjeto", CallType.Method, "objetoextensaoteste").GetType().FullName)
        Assert.Null(CallByName(controlador, "CriaObjeto", CallType.Method, "ClasseQueNaoExiste"))
    End Sub

    <Fact>
    Public Sub ExecutaEventoRunsTheHookOfTheFormsExtensionAndReportsItsCancel()
        Dim controlador = CriaControlador()
        Using formulario As New Form() With {.Name = "frmProcessoTeste"}, outro As New Form() With {.Name = "frmSemExtensao"}
            ' The form's Name picks the FormularioExtendido subclass of that name. ExecutaEvento
            ' returns False when the hook sets cancelar, and True otherwise, including for a form
            ' that has no extension class.
            Assert.False(CallByName(controlador, "ExecutaEvento", CallType.Method, formulario, "AntesGravar", New Object() {"cancela"}))
            Assert.True(CallByName(controlador, "ExecutaEvento", CallType.Method, formulario, "AntesGravar", New Object() {"grava"}))
            Assert.True(CallByName(controlador, "ExecutaEvento", CallType.Method, outro, "AntesGravar", New Object() {"cancela"}))

            AppDomain.CurrentDomain.SetData("ExtensaoTeste.AposGravar", Nothing)
            ' Here a bare string is passed instead of an Object array, and AposGravar still
            ' receives it as parametros(0).
            Assert.True(CallByName(controlador, "ExecutaEvento", CallType.Method, formulario, "AposGravar", "registro 7"))
            Assert.Equal("registro 7", AppDomain.CurrentDomain.GetData("ExtensaoTeste.AposGravar"))
        End Using
    End Sub

    <Fact>
    Public Sub ExecutaMenuCallsTheAddInMethodNamedAfterTheMenu()
        Dim controlador = CriaControlador()
        AppDomain.CurrentDomain.SetData("ExtensaoTeste.Menu", Nothing)
        ' The menu name picks the add-in's public method of that name, and 3 is passed to it as
        ' indice.
        CallByName(controlador, "ExecutaMenu", CallType.Method, "mnuExtensaoTeste", 3)
        Assert.Equal(3, AppDomain.CurrentDomain.GetData("ExtensaoTeste.Menu"))
    End Sub

End Class

''' <summary>
''' This add-in is found in the copied assembly through IDLLExtensao. It records through the slots
''' that Inicializar and the menu method ran.
''' </summary>
Public Class ExtensaoTeste
    Implements IDLLExtensao

    Public Sub Inicializar() Implements IDLLExtensao.Inicializar
        AppDomain.CurrentDomain.SetData("ExtensaoTeste.Inicializada", True)
    End Sub

    Public Sub mnuExtensaoTeste(indice As Integer)
        AppDomain.CurrentDomain.SetData("ExtensaoTeste.Menu", indice)
    End Sub

End Class

''' <summary>
''' The class name equals the Name of the form the test passes, and that match is what links this
''' extension to that form.
''' </summary>
Public Class frmProcessoTeste
    Inherits FormularioExtendido

    Public Overrides Sub AntesGravar(parametros() As Object, ByRef cancelar As Boolean)
        ' cancelar is ByRef, so the caller sees True only when the first parameter is "cancela".
        cancelar = (CStr(parametros(0)) = "cancela")
    End Sub

    Public Overrides Sub AposGravar(parametros() As Object)
        AppDomain.CurrentDomain.SetData("ExtensaoTeste.AposGravar", parametros(0))
    End Sub

End Class

''' <summary>
''' This class is empty; it exists only as a target for CriaObjeto to create.
''' </summary>
Public Class ObjetoExtensaoTeste
End Class
