''' <summary>
''' Public collection of DAOConnection objects over a Friend-supplied IDAOCollection.
''' </summary>
<VB6Object("DAO.Connections")>
Public NotInheritable Class DAOConnections
    Inherits DAOCollection(Of DAOConnection)

    Friend Sub New(ByVal col As IDAOCollection(Of DAOConnection))
        MyBase.New(col)
    End Sub

End Class
