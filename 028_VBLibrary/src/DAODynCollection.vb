''' <summary>
''' Adds Append and Delete to a collection wrapper, forwarding both to the backend collection that
''' is also handed to the base constructor.
''' </summary>
Public MustInherit Class DAODynCollection(Of T As DAOObject)
    Inherits DAOCollection(Of T)

    Private ReadOnly _col As IDAODynCollection(Of T)

    Friend Sub New(col As IDAODynCollection(Of T))
        MyBase.New(col)
        _col = col
    End Sub

    Public Sub Append(obj As T)
        _col.Append(obj)
    End Sub

    Public Sub Delete(name As String)
        _col.Delete(name)
    End Sub
End Class
