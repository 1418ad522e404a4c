''' <summary>
''' Adapts DAO.Recordsets. Only lookup, enumeration, Refresh and Count are overridden here; there is
''' no Append or Delete.
''' </summary>
Friend NotInheritable Class DAO_DAORecordsets
    Inherits DAO_DAOCollection(Of DAO.Recordset, DAORecordset)

    Private ReadOnly _col As DAO.Recordsets

    Public Sub New(ByVal col As DAO.Recordsets)
        Me._col = col
    End Sub

    Public Overrides Function GetKey(indexOrName As Object) As DAO.Recordset
        Return _col(indexOrName)
    End Function

    Public Overrides Function GetKeys() As IEnumerable
        Return _col
    End Function

    ''' <summary>
    ''' Each lookup creates a new wrapper with its own closed flag.
    ''' </summary>
    Public Overrides Function NewObject(obj As DAO.Recordset) As DAORecordset
        Return New DAORecordset(New DAO_DAORecordset(obj))
    End Function

    Public Overrides Sub Refresh()
        _col.Refresh()
    End Sub

    Public Overrides ReadOnly Property Count As Integer
        Get
            Return _col.Count
        End Get
    End Property

End Class
