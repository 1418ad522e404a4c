''' <summary>
''' Read-only recordset collection: it is built on DAOCollection, so it has no Append or Delete.
''' </summary>
<VB6Object("DAO.Recordsets")>
Public NotInheritable Class DAORecordsets
    Inherits DAOCollection(Of DAORecordset)

    Friend Sub New(col As IDAOCollection(Of DAORecordset))
        MyBase.New(col)
    End Sub
End Class
