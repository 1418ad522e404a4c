''' <summary>
''' Builds the ADO-backed objects behind the DAO wrappers, returning a new engine, field, index or
''' table definition on each call; FromNativeWorkspace throws NotImplementedException.
''' </summary>
Friend NotInheritable Class ADO_DAOFactory
  Implements IDAOFactory

#Region "    Public Methods    "

  Public Function CreateDBEngine() As IDAODBEngine Implements IDAOFactory.CreateDBEngine
    Return New ADO_DAODBEngine
  End Function

  Public Function CreateField() As IDAOField Implements IDAOFactory.CreateField
    Return New ADO_DAOField
  End Function

  ''' <summary>
  ''' ADO_DAOIndex's constructor throws, so this call never returns an index.
  ''' </summary>
  Public Function CreateIndex() As IDAOIndex Implements IDAOFactory.CreateIndex
    Return New ADO_DAOIndex
  End Function

  Public Function FromNativeWorkspace(ByVal obj As Object) As DAOWorkspace Implements IDAOFactory.FromNativeWorkspace
    Throw New NotImplementedException
  End Function

  Public Function CreateTableDef() As IDAOTableDef Implements IDAOFactory.CreateTableDef
    Return New ADO_DAOTableDef
  End Function

#End Region 'Public Methods

End Class
