''' <summary>
''' Plain pair of tag and caption strings, without data contract attributes.
''' </summary>
Public Class IntegrationLog

    Public Property Tag As String

    Public Property Caption As String

End Class
