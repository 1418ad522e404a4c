''' <summary>
''' Holds DAORecordset objects, with all behaviour taken from ADO_DAOCollection.
''' </summary>
Friend NotInheritable Class ADO_DAORecordsets
    Inherits ADO_DAOCollection(Of DAORecordset)
End Class
