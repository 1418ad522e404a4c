''' <summary>
''' One named chart dataset whose values are strings. The constructor starts its data list empty.
''' </summary>
Public Class GraficoInfo

    Public Property label As String
    Public Property data As List(Of String)

    Public Sub New()

        data = New List(Of String)()

    End Sub

End Class
