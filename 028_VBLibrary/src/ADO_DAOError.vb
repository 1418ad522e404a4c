''' <summary>
''' Every member returns a fixed value: empty strings and zero.
''' </summary>
Friend NotInheritable Class ADO_DAOError
  Implements IDAOError

#Region "    Public Methods    "

  Public ReadOnly Property Description() As String Implements IDAOError.Description
    Get
      Return String.Empty
    End Get
  End Property

  Public ReadOnly Property HelpContext() As Integer Implements IDAOError.HelpContext
    Get
      Return 0
    End Get
  End Property

  Public ReadOnly Property HelpFile() As String Implements IDAOError.HelpFile
    Get
      Return String.Empty
    End Get
  End Property

  Public ReadOnly Property Number() As Integer Implements IDAOError.Number
    Get
      Return 0
    End Get
  End Property

  Public ReadOnly Property Source() As String Implements IDAOError.Source
    Get
      Return String.Empty
    End Get
  End Property

#End Region 'Public Methods

End Class
