''' <summary>
''' An error of the last failed call (ADO_DAOErrors.Keep): its number and text; the help members and
''' Source are empty.
''' </summary>
Friend NotInheritable Class ADO_DAOError
  Implements IDAOError

  Private ReadOnly _number As Integer
  Private ReadOnly _description As String

  Public Sub New(ByVal number As Integer, ByVal description As String)
    _number = number
    _description = description
  End Sub

#Region "    Public Methods    "

  Public ReadOnly Property Description() As String Implements IDAOError.Description
    Get
      Return _description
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
      Return _number
    End Get
  End Property

  Public ReadOnly Property Source() As String Implements IDAOError.Source
    Get
      Return String.Empty
    End Get
  End Property

#End Region 'Public Methods

End Class
