''' <summary>
''' Name-keyed error collection with case-insensitive lookup and insertion order.
''' </summary>
Friend NotInheritable Class ADO_DAOErrors
  Inherits ADO_DAOCollection(Of DAOError)

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Fills DBEngine's Errors as DAO over ODBC does when a call fails: the server's errors (number
  ''' and text) first, then DAO's own 3146 last; they stay until the next failure. Used as an
  ''' exception filter, it returns False and the exception goes on as it is.
  ''' </summary>
  Friend Shared Function Keep(ByVal ex As System.Data.SqlClient.SqlException) As Boolean
    Dim errors As DAOErrors = VB6Methods.DBEngine6.Errors
    For i As Integer = errors.Count - 1 To 0 Step -1
      errors.Remove(CStr(i))
    Next
    For Each e As System.Data.SqlClient.SqlError In ex.Errors
      errors.Add(CStr(errors.Count), New DAOError(New ADO_DAOError(e.Number, e.Message)))
    Next
    errors.Add(CStr(errors.Count), New DAOError(New ADO_DAOError(3146, "ODBC--call failed.")))
    Return False
  End Function

End Class
