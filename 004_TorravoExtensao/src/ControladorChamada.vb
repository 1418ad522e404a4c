Imports System.Reflection

''' <summary>
''' What LannoLia's PonteExtensao creates from suExtensao.dll: loads the add-in DLLs of the
''' extensions folder, starts each IDLLExtensao and hands the program's form events, menu clicks
''' and object requests on to the add-ins.
''' </summary>
Public Class ControladorChamada

    Private ReadOnly _tipos As New List(Of Type)
    Private ReadOnly _extensoes As New List(Of IDLLExtensao)
    Private ReadOnly _formularios As New Dictionary(Of String, FormularioExtendido)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' Loads every DLL of diretorio, starts each IDLLExtensao it holds and keeps one instance of each
    ''' FormularioExtendido under its class name, which is the name of the form it extends.
    ''' </summary>
    Public Sub Inicializar(ByVal diretorio As String)
        For Each arquivo In IO.Directory.GetFiles(diretorio, "*.dll")
            For Each tipo In Assembly.LoadFrom(arquivo).GetExportedTypes()
                If Not tipo.IsClass OrElse tipo.IsAbstract Then Continue For
                _tipos.Add(tipo)
                If GetType(IDLLExtensao).IsAssignableFrom(tipo) Then
                    Dim extensao = DirectCast(Activator.CreateInstance(tipo), IDLLExtensao)
                    extensao.Inicializar()
                    _extensoes.Add(extensao)
                ElseIf GetType(FormularioExtendido).IsAssignableFrom(tipo) Then
                    _formularios(tipo.Name) = DirectCast(Activator.CreateInstance(tipo), FormularioExtendido)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Runs the hook named evento (AntesGravar, AposCarregar...) of the extension of formulario, with
    ''' args as its parametros. Returns False when the hook cancels; True otherwise, also when no
    ''' extension or hook answers.
    ''' </summary>
    Public Function ExecutaEvento(ByVal formulario As Object, ByVal evento As String, ByVal args As Object) As Boolean
        Dim extensao As FormularioExtendido = Nothing
        If Not _formularios.TryGetValue(CStr(formulario.Name), extensao) Then Return True
        Dim metodo = extensao.GetType().GetMethod(evento, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
        If metodo Is Nothing Then Return True
        Dim parametros As Object() = If(TryCast(args, Object()), New Object() {args})
        Dim argumentos As Object() = If(metodo.GetParameters().Length = 1, New Object() {parametros}, New Object() {parametros, False})
        metodo.Invoke(extensao, argumentos)
        Return argumentos.Length = 1 OrElse Not CBool(argumentos(1))
    End Function

    ''' <summary>
    ''' Hands a click on the extension menu nome (item indice, as supAdicionaMenuExtensao numbered
    ''' it) to each started extension that has a public method of that name.
    ''' </summary>
    Public Sub ExecutaMenu(ByVal nome As String, ByVal indice As Integer)
        For Each extensao As IDLLExtensao In _extensoes
            Dim metodo = extensao.GetType().GetMethod(nome, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
            If metodo IsNot Nothing Then metodo.Invoke(extensao, New Object() {indice})
        Next
    End Sub

    ''' <summary>
    ''' Creates an object of the add-in class named nome (full or simple name, any case); Nothing
    ''' when no loaded add-in holds it.
    ''' </summary>
    Public Function CriaObjeto(ByVal nome As String) As Object
        Dim tipo = _tipos.Find(Function(t) String.Equals(t.FullName, nome, StringComparison.OrdinalIgnoreCase) OrElse
                                           String.Equals(t.Name, nome, StringComparison.OrdinalIgnoreCase))
        Return If(tipo Is Nothing, Nothing, Activator.CreateInstance(tipo))
    End Function

End Class
