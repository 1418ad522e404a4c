''' <summary>
''' Ordered, name-keyed DAODatabase collection with ADO_DAOCollection's behaviour unchanged.
''' </summary>
Friend NotInheritable Class ADO_DAODatabases
  Inherits ADO_DAOCollection(Of DAODatabase)

  Public Sub New()
    MyBase.New()
  End Sub

End Class
