''' <summary>
''' Ordered, name-keyed DAOConnection collection with ADO_DAOCollection's behaviour unchanged.
''' </summary>
Friend NotInheritable Class ADO_DAOConnections
  Inherits ADO_DAOCollection(Of DAOConnection)

  Public Sub New()
    MyBase.New()
  End Sub

End Class
