''' <summary>
''' Holds DAOParameter objects; all storage and lookup come from ADO_DAOCollection.
''' </summary>
Friend NotInheritable Class ADO_DAOParameters
    Inherits ADO_DAOCollection(Of DAOParameter)
End Class
