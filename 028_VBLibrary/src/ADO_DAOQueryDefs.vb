''' <summary>
''' Collects DAOQueryDef objects, and Append files each one under the Name it has when appended.
''' </summary>
Friend NotInheritable Class ADO_DAOQueryDefs
    Inherits ADO_DAODynCollection(Of DAOQueryDef)

    Public Sub New()
    End Sub

    Public Overrides Sub Append(ByVal obj As DAOQueryDef)
        Add(obj.Name, obj)
    End Sub

    Public Overrides Sub Delete(ByVal name As String)
        Throw New NotImplementedException()
    End Sub
End Class
