Friend NotInheritable Class ADO_DAOFields
  Inherits ADO_DAODynCollection(Of DAOField)

#Region "    Constructors    "

  ''' <summary>
  ''' One field per DataTable column but hidden ones, in column order, each keyed by its column name.
  ''' </summary>
  Public Sub New(ByVal rs As ADO_DAORecordset)
    MyBase.New()

    For Each tc As System.Data.DataColumn In rs.DataTable.Columns
      Dim columnName As String = tc.ColumnName
      ' A key that the recordset keeps hidden to update by is no field of it.
      If tc.ColumnMapping <> System.Data.MappingType.Hidden Then Add(columnName, New DAOField(New ADO_DAOField(rs, columnName)))
    Next
  End Sub

#End Region 'Constructors

#Region "    Public Methods    "

  Public Overrides Sub Append(ByVal obj As DAOField)
    Add(obj.Name, obj)
  End Sub

  Public Overrides Sub Delete(ByVal name As String)
    Throw New NotImplementedException
  End Sub

  ''' <summary>
  ''' Brackets are stripped from names such as "[Order Date]", giving "Order Date". Every bracket is
  ''' removed, not only the outer pair. Names of two characters or fewer, such as "[]", stay
  ''' unchanged.
  ''' </summary>
  Public Overrides Function FixName(ByVal name As String) As String
    If name.Length > 2 AndAlso name(0) = "["c Then
      Return name.Replace("[", "").Replace("]", "")
    Else
      Return name
    End If
  End Function

#End Region 'Public Methods

End Class
