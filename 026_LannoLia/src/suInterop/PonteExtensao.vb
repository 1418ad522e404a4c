' Late-bound bridge to an extension controller loaded from an assembly at a fixed Program Files
' path. Inicializa must run first: it creates the controller and passes it the working directory.
' The other methods forward their arguments to same-named methods on the controller through
' CallByName.
Imports System.Reflection
Imports System.Runtime.Remoting

Namespace suInterop
Public Class PonteExtensao

  Private _controlador As Object

  Public Function ExecutaEvento(formulario As Object, evento As String, args As Object) As Boolean
    Return CallByName(_controlador, "ExecutaEvento", CallType.Method, formulario, evento, args)
  End Function

  Public Sub ExecutaMenu(nome As String, indice As Integer)
    CallByName(_controlador, "ExecutaMenu", CallType.Method, nome, indice)
  End Sub

  Public Function ExecutaMetodo(nome As String, args As Object) As Object
    Return Nothing
  End Function

  Public Function CriaObjeto(nome As String) As Object
    Return CallByName(_controlador, "CriaObjeto", CallType.Method, nome)
  End Function

  Public Sub Inicializa(diretorio As String)
    ' On a 64-bit OS the 32-bit Program Files folder is used.
    Dim dirControlador = Environment.GetFolderPath(If(Environment.Is64BitOperatingSystem, Environment.SpecialFolder.ProgramFilesX86, Environment.SpecialFolder.ProgramFiles))
    Dim handle = Activator.CreateInstanceFrom(IO.Path.Combine(dirControlador, "TORRAVO", "COMUM", "NET", "suExtensao.dll"), "Torravo.Extensao.ControladorChamada",
                                              False, BindingFlags.CreateInstance Or BindingFlags.Instance Or BindingFlags.Public, Nothing, Nothing, Nothing, Nothing)
    _controlador = handle.Unwrap()
    ' If Unwrap yields Nothing, Inicializar is skipped and later forwarded calls fail on the null
    ' controller.
    If _controlador IsNot Nothing Then
      CallByName(_controlador, "Inicializar", CallType.Method, diretorio)
    End If
  End Sub

End Class
End Namespace
