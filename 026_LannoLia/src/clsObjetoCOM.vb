''' <summary>
''' Holds one late-bound object, often a COM object, so callers can invoke its methods and read or
''' write its properties by name and then release it when they are done. Inicializa stores the
''' object. Call, Get and Set pass the name and argument array to CallByName, and Wrap returns the
''' object as an IDispatch wrapper for COM marshaling. Dispose releases a COM object fully or
''' disposes a managed IDisposable, then clears the reference.
''' </summary>
Friend Class clsObjetoCOM
    Implements IDisposable

    Private glfObjeto As Object
    Private glfDisposed As Boolean

    Public Sub Inicializa(parObjeto As Object)
        glfObjeto = parObjeto
    End Sub

    Public ReadOnly Property Objeto As Object
        Get
            Return glfObjeto
        End Get
    End Property

    Public Function [Call](parMetodo As String, ParamArray parArgs() As Object) As Object
        Return CallByName(glfObjeto, parMetodo, CallType.Method, parArgs)
    End Function

    Public Sub [Set](parProp As String, ParamArray parArgs() As Object)
        CallByName(glfObjeto, parProp, CallType.Set, parArgs)
    End Sub

    Public Function [Get](parPropriedade As String, ParamArray parParams() As Object) As Object
        Return CallByName(glfObjeto, parPropriedade, CallType.Get, parParams)
    End Function

    Public Function Wrap() As Object
        Return New System.Runtime.InteropServices.DispatchWrapper(glfObjeto)
    End Function

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not glfDisposed Then
            ' FinalReleaseComObject drops every reference on the runtime callable wrapper, so any
            ' other holder of the same wrapper can no longer use it.
            If glfObjeto IsNot Nothing AndAlso System.Runtime.InteropServices.Marshal.IsComObject(glfObjeto) Then
                System.Runtime.InteropServices.Marshal.FinalReleaseComObject(glfObjeto)
            Else
                If disposing Then
                    Dim instance = TryCast(glfObjeto, IDisposable)
                    If instance IsNot Nothing Then instance.Dispose()
                End If
            End If

            glfObjeto = Nothing
        End If
        ' This is set even on repeat calls, so the second Dispose does nothing.
        glfDisposed = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
