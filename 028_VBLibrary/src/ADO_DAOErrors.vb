''' <summary>
''' Name-keyed error collection with case-insensitive lookup and insertion order.
''' </summary>
Friend NotInheritable Class ADO_DAOErrors
  Inherits ADO_DAOCollection(Of DAOError)

  Public Sub New()
    MyBase.New()
  End Sub

End Class
