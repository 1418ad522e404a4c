''' <summary>
''' Typed collection of table definitions whose behaviour comes from DAODynCollection.
''' </summary>
<VB6Object("DAO.TableDefs")>
Public NotInheritable Class DAOTableDefs
    Inherits DAODynCollection(Of DAOTableDef)

    Friend Sub New(ByVal col As IDAODynCollection(Of DAOTableDef))
        MyBase.New(col)
    End Sub

End Class
