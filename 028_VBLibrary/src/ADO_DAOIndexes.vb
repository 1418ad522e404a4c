''' <summary>
''' Index collection whose Append keys each index by its Name; Delete throws
''' NotImplementedException.
''' </summary>
Friend NotInheritable Class ADO_DAOIndexes
  Inherits ADO_DAODynCollection(Of DAOIndex)

  Public Sub New()
    MyBase.New()
  End Sub

  Public Overrides Sub Append(ByVal obj As DAOIndex)
    Add(obj.Name, obj)
  End Sub

  Public Overrides Sub Delete(ByVal name As String)
    Throw New NotImplementedException
  End Sub

End Class
