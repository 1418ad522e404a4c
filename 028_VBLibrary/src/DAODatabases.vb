''' <summary>
''' Public collection of DAODatabase objects; ADO_DAOWorkspace fills it through OpenDatabase.
''' </summary>
<VB6Object("DAO.Databases")>
Public NotInheritable Class DAODatabases
    Inherits DAOCollection(Of DAODatabase)

    Friend Sub New(ByVal col As IDAOCollection(Of DAODatabase))
        MyBase.New(col)
    End Sub

End Class
