' Wraps a backend query parameter and forwards each property to it, and also provides a read-only
' Parameters collection. Neither class has a public constructor, so both come from the library
' wrapping backend objects.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<DefaultProperty(NameOf(DAOParameter.Value))>
<VB6Object("DAO.Parameter")>
Public NotInheritable Class DAOParameter
    Inherits DAOObject

    Private ReadOnly _obj As IDAOParameter

    Friend Sub New(obj As IDAOParameter)
        _obj = obj
    End Sub

    Protected Friend Overrides Function GetObject() As Object
        Return _obj.GetObject
    End Function

    Public Property Direction As Integer
        Get
            Return _obj.Direction
        End Get
        Set
            _obj.Direction = Value
        End Set
    End Property

    ''' <summary>
    ''' Name is read-only here; only Direction, Type and Value can be changed.
    ''' </summary>
    Public ReadOnly Property Name As String
        Get
            Return _obj.Name
        End Get
    End Property

    Public Property Type As Integer
        Get
            Return _obj.Type
        End Get
        Set
            _obj.Type = Value
        End Set
    End Property

    ''' <summary>
    ''' Value is the default member, so late-bound code can read or set it without naming it. Unlike
    ''' DAOField.Value, a database null is returned as is.
    ''' </summary>
    <DispId(0)>
    Public Property Value As Object
        Get
            Return _obj.Value
        End Get
        Set
            _obj.Value = Value
        End Set
    End Property
End Class

<VB6Object("DAO.Parameters")>
Public NotInheritable Class DAOParameters
    Inherits DAOCollection(Of DAOParameter)

    Friend Sub New(col As IDAOCollection(Of DAOParameter))
        MyBase.New(col)
    End Sub
End Class
