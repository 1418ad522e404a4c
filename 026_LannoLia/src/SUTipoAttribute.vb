''' <summary>
''' Classe usada para facilitar o transporte da informação de tipo para o usuário
''' </summary>
''' <remarks></remarks>
<System.AttributeUsage(System.AttributeTargets.Parameter)> _
Public Class SUTipoAttribute
    Inherits System.Attribute
    ''' <summary>
    ''' Only allowed on parameters; the type is stored as given, Nothing included.
    ''' </summary>
    Public Sub New(parTipo As Type)
        Me.Tipo = parTipo
    End Sub

    Public Property Tipo As Type

End Class
