''' <summary>
''' Stands for one query parameter behind IDAOParameter. Direction, Type and Value sit in backing
''' fields and read back exactly as written, with no range check, while Name always reads as an
''' empty string.
''' </summary>
Friend NotInheritable Class ADO_DAOParameter
    Implements IDAOParameter
    Public Sub New()
        Throw New NotImplementedException()
    End Sub

    Public Function GetObject() As Object Implements IDAOParameter.GetObject
        Throw New NotImplementedException()
    End Function

    Private _Direction As Integer
    Public Property Direction As Integer Implements IDAOParameter.Direction
        Get
            Return _Direction
        End Get
        Set(ByVal value As Integer)
            _Direction = value
        End Set
    End Property

    ''' <summary>
    ''' No name is stored, so every parameter reports the same empty Name.
    ''' </summary>
    Public ReadOnly Property Name As String Implements IDAOParameter.Name
        Get
            Return String.Empty
        End Get
    End Property

    Private _Type As Integer
    Public Property Type As Integer Implements IDAOParameter.Type
        Get
            Return _Type
        End Get
        Set(ByVal value As Integer)
            _Type = value
        End Set
    End Property

    Private _Value As Object
    Public Property Value As Object Implements IDAOParameter.Value
        Get
            Return _Value
        End Get
        Set(ByVal value As Object)
            _Value = value
        End Set
    End Property

End Class
