''' <summary>
''' Classe utilizada na personalização do nome da classe Controlador na pasta WEB
''' </summary>
''' <remarks></remarks>
<System.AttributeUsage(System.AttributeTargets.Class)> _
Public Class SUControladorWebAttribute
    Inherits System.Attribute

    ''' <summary>
    ''' Only allowed on classes; the name is stored as given, with no check for Nothing or empty
    ''' text.
    ''' </summary>
    Public Sub New(parNomeControlador As String)
        Me.NomeControlador = parNomeControlador
    End Sub
    'Nome do Controlador Web
    Public Property NomeControlador As String

End Class
