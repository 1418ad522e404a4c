''' <summary>
''' Collects DAOWorkspace objects; Append files each one under the Name it has when appended,
''' through the base Add.
''' </summary>
Friend NotInheritable Class ADO_DAOWorkspaces
    Inherits ADO_DAODynCollection(Of DAOWorkspace)

    Public Sub New()
    End Sub

    Public Overrides Sub Append(ByVal obj As DAOWorkspace)
        MyBase.Add(obj.Name, obj)
    End Sub

    Public Overrides Sub Delete(ByVal name As String)
        Throw New NotImplementedException()
    End Sub
End Class
