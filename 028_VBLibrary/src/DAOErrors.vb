' Wraps backend error records for reading. DAOError forwards each property read to the object it
' was built with, and DAOErrors is a plain collection of them. Both have only Friend constructors,
' so instances come from the library wrapping backend objects.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<DefaultProperty(NameOf(DAOError.Description))>
<VB6Object("DAO.Error")>
Public NotInheritable Class DAOError
    Inherits InfiniteLifetimeMarshalByRefObject

    Private ReadOnly _obj As IDAOError

    Friend Sub New(obj As IDAOError)
        _obj = obj
    End Sub

    ''' <summary>
    ''' DispId 0 and the DefaultProperty attribute make Description the default member, so
    ''' late-bound code that reads an error without naming a member gets its text.
    ''' </summary>
    <DispId(0)>
    Public ReadOnly Property Description As String
        Get
            Return _obj.Description
        End Get
    End Property

    Public ReadOnly Property HelpContext As Integer
        Get
            Return _obj.HelpContext
        End Get
    End Property

    Public ReadOnly Property HelpFile As String
        Get
            Return _obj.HelpFile
        End Get
    End Property

    Public ReadOnly Property Number As Integer
        Get
            Return _obj.Number
        End Get
    End Property

    Public ReadOnly Property Source As String
        Get
            Return _obj.Source
        End Get
    End Property
End Class

<VB6Object("DAO.Errors")>
Public NotInheritable Class DAOErrors
    Inherits DAOCollection(Of DAOError)

    Friend Sub New(col As IDAOCollection(Of DAOError))
        MyBase.New(col)
    End Sub
End Class
