''' <summary>
''' Typed collection of workspaces whose behaviour comes from DAODynCollection.
''' </summary>
<VB6Object("DAO.Workspaces")>
Public NotInheritable Class DAOWorkspaces
    Inherits DAODynCollection(Of DAOWorkspace)

    Friend Sub New(ByVal col As IDAODynCollection(Of DAOWorkspace))
        MyBase.New(col)
    End Sub

End Class
