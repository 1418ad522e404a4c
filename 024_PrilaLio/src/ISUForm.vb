Public Interface ISUForm
    Inherits ISUControl

    ReadOnly Property Controls6 As ISUCollection(Of Object)
    Property ActiveControl6 As Object

    ''' <summary>
    ''' Takes a parameterless System.Action, so callers wrap arguments in a lambda.
    ''' </summary>
    Sub BeginInvoke(ByVal method As System.Action)

End Interface
