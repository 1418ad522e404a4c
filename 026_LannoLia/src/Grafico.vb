''' <summary>
''' Chart data: a list of axis labels and a list of datasets. The constructor creates only an empty
''' Labels list.
''' </summary>
Public Class Grafico

    Public Property Labels As List(Of String)
    Public Property Datasets As List(Of GraficoInfo)

    Public Sub New()

        Labels = New List(Of String)()

    End Sub

End Class
