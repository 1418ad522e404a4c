' Wraps objects in clsObjetoCOM, creating them in one of three ways chosen by the server type
' given to Inicializa: through a JalbeniaComServer.Servidor COM object, directly in the current
' process, or inside a private AppDomain. Inicializa must run before CriaObjeto or CriaIntegrador,
' because both branch on glfTipo and may use glfServidor, which wraps either the COM server or a
' ServidorAppDomain. Dispose releases only that held wrapper, once; objects already handed out are
' left to their callers.
Option Explicit On

'---------------------------------------------------------------------------------------
' Module    : clsServidorCOM.cls
' DateTime  : 06-May-2009 14:15
' Purpose   : Encapsula a criação de objetos COM em um AppDomain isolado
'---------------------------------------------------------------------------------------

Imports System.Runtime
Imports System.Security
Imports System.Security.Policy
Imports System.Reflection
Imports LannoLia.JalbeniaInfra
Imports VBLibrary
Imports VBLibrary.VB6Utils

Friend Class clsServidorCOM
  Implements IDisposable
  Private glfDisposed As Boolean
  Private glfTipo As enuServidorCOM
  Private glfServidor As clsObjetoCOM

  'local variable(s) to hold property value(s)


  Public ReadOnly Property Tipo() As enuServidorCOM
    Get
      Tipo = glfTipo
    End Get
  End Property

  ''' <summary>
  ''' For eServidorNET without parIsolado, glfServidor stays Nothing, so later objects are created
  ''' in the current domain; for eServidorVB6 nothing is held at all.
  ''' </summary>
  Public Sub Inicializa(ByVal parTipo As enuServidorCOM, Optional ByVal parIsolado As Boolean = False)
    glfTipo = parTipo
    If glfTipo = enuServidorCOM.eServidorCOM Then
      glfServidor = New clsObjetoCOM
      Call glfServidor.Inicializa(VB6Methods.CreateObject6("JalbeniaComServer.Servidor", ""))
    Else
      If parIsolado Then
        'inicializa appdomain e cria objeto para thread
        glfServidor = New clsObjetoCOM
        Call glfServidor.Inicializa(New ServidorAppDomain)
      End If
    End If
  End Sub

  Public Function CriaIntegrador() As clsObjetoCOM
    If glfTipo = enuServidorCOM.eServidorNET Then
      Dim wpoObjetoCOM As New clsObjetoCOM
      If glfServidor IsNot Nothing Then
        ' With an isolated domain, Integrador is instantiated inside it through CriaObjetoNET;
        ' other server types fall back to the Integrador ProgID route.
        Call wpoObjetoCOM.Inicializa(Me.glfServidor.Objeto.CriaObjetoNET(GetType(Integrador)))
      Else
        Call wpoObjetoCOM.Inicializa(New Integrador)
      End If
      CriaIntegrador = wpoObjetoCOM
    Else
      CriaIntegrador = CriaObjeto("JalbeniaInfra.Integrador")
    End If

  End Function

  Public Function CriaObjeto(ByVal parClasse As String) As clsObjetoCOM
    Dim wpoObjetoCOM As New clsObjetoCOM

    Select Case glfTipo
      Case enuServidorCOM.eServidorCOM
        ' Relies on Inicializa having been called with eServidorCOM, since only that path fills
        ' glfServidor for this case.
        Call wpoObjetoCOM.Inicializa(glfServidor.Objeto.CriaObjetoCOM(parClasse))
      Case enuServidorCOM.eServidorNET
        If glfServidor IsNot Nothing Then
          Call wpoObjetoCOM.Inicializa(Me.glfServidor.Objeto.CriaObjetoCOM(parClasse))
        Else
          Call wpoObjetoCOM.Inicializa(VB6Methods.CreateObject6(parClasse, ""))
        End If
      ' Any glfTipo outside these three cases returns a wrapper on which Inicializa was never
      ' called.
      Case enuServidorCOM.eServidorVB6
        Call wpoObjetoCOM.Inicializa(CreateObject(parClasse))
    End Select

    CriaObjeto = wpoObjetoCOM

  End Function

  Protected Overridable Sub Dispose(ByVal disposing As Boolean)
    ' glfDisposed makes repeated calls do nothing; the disposing flag is not consulted.
    If Not glfDisposed Then
      If glfServidor IsNot Nothing Then
        Call glfServidor.Dispose()
        glfServidor = Nothing
      End If
    End If
    glfDisposed = True
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub

  ''' <summary>
  ''' Owns a separate AppDomain that shares the current base directory and gets an unrestricted
  ''' permission set; unloading it in Dispose drops everything created there.
  ''' </summary>
  Private Class ServidorAppDomain

    Implements IDisposable

    Private _domain As AppDomain

    Public Sub New()

      MyBase.New()

      Dim domainPermissions As New PermissionSet(Permissions.PermissionState.Unrestricted)
      Dim setup As New AppDomainSetup
      setup.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory
      _domain = AppDomain.CreateDomain("ServidorAppDomain", _
                                        Nothing, _
                                        setup, _
                                        domainPermissions)



    End Sub

    'Cria um objeto COM a partir do ProgID
    Public Function CriaObjetoCOM(ByVal progID As String) As Object

      ' Types registered in TypesWithProgID are built inside the private domain; otherwise the
      ' ProgID is resolved as COM and created with Activator in the current domain, and an unknown
      ' ProgID yields Nothing.
      Dim tipoObjeto As Type = TypesWithProgID.GetValue(progID, Nothing)
      If tipoObjeto Is Nothing Then
        tipoObjeto = Type.GetTypeFromProgID(progID, False)
        If tipoObjeto IsNot Nothing Then
          Return Activator.CreateInstance(tipoObjeto)
        End If
      End If

      ' Reached with a non-null type only when TypesWithProgID supplied it.
      If tipoObjeto IsNot Nothing Then
        Return CriaObjetoNET(tipoObjeto)
      End If

      Return Nothing

    End Function

    'Cria um objeto .net em um appdomain
    Public Function CriaObjetoNET(ByVal type As System.Type) As Object

      'As classes de seu servidor devem ser derivadas de MarshalByRefObject
      'as assemblies com classes necessários devem ser carregadas no appdomain

      Return _domain.CreateInstanceFromAndUnwrap(type.Assembly.Location, type.FullName)

    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
      If _domain IsNot Nothing Then
        ' Failures while unloading are ignored, and clearing _domain keeps a second Dispose from
        ' unloading again.
        Try
          AppDomain.Unload(_domain)
        Catch
        End Try
        _domain = Nothing
      End If
    End Sub

  End Class


End Class
