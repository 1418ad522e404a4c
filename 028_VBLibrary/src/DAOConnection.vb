' Wraps an IDAOConnection and passes every call and property read straight to it, adding no state
' or checks of its own. The default Item looks a query def up through QueryDefs, so conn(x) and
' conn.QueryDefs(x) take the same path, and GetObject is reachable only within this assembly.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<DefaultProperty("Item")>
<VB6Object("DAO.Connection")>
<DebuggerDisplay("Name={Name}")>
Public NotInheritable Class DAOConnection
    Inherits InfiniteLifetimeMarshalByRefObject

#Region "Fields and initialization"
    Private ReadOnly _obj As IDAOConnection

    ''' <summary>
    ''' Friend constructor: outside code gets connections only from members such as
    ''' ADO_DAORecordset.Connection, which wraps a fresh ADO_DAOConnection on each read.
    ''' </summary>
    Friend Sub New(ByVal obj As IDAOConnection)
        _obj = obj
    End Sub
#End Region

    Public Sub Cancel()
        _obj.Cancel()
    End Sub

    ''' <summary>
    ''' Close is forwarded as is; this wrapper keeps no closed flag of its own.
    ''' </summary>
    Public Sub Close()
        _obj.Close()
    End Sub

    Public Function CreateQueryDef(Optional ByVal name As Object = Nothing, Optional ByVal sqlText As Object = Nothing) As DAOQueryDef
        Return _obj.CreateQueryDef(name, sqlText)
    End Function

    Public Sub Execute(ByVal query As String, Optional ByVal options As Object = Nothing)
        _obj.Execute(query, options)
    End Sub

    Public ReadOnly Property Connect As String
        Get
            Return _obj.Connect
        End Get
    End Property

    Public ReadOnly Property Database As DAODatabase
        Get
            Return _obj.Database
            ' Note: Returns a DAODatabase object that represents the Database object that is or was used to create the connection.
        End Get
    End Property

    ''' <summary>
    ''' DispId 0 marks this as the default member for COM; the lookup itself is done by QueryDefs.
    ''' </summary>
    <DispId(0)>
    Default Public ReadOnly Property Item(ByVal indexOrName As Object) As DAOQueryDef
        Get
            Return QueryDefs(indexOrName)
        End Get
    End Property

    Protected Friend Function GetObject() As Object
        Return _obj.GetObject()
    End Function

    ''' <summary>
    ''' The name, type, options and lockEdit go through unchanged; the returned DAORecordset comes
    ''' from the wrapped connection.
    ''' </summary>
    Public Function OpenRecordset(ByVal name As String, Optional ByVal type As Object = Nothing, Optional ByVal options As Object = Nothing, Optional ByVal lockEdit As Object = Nothing) As DAORecordset
        Return _obj.OpenRecordset(name, type, options, lockEdit)
    End Function

    Public ReadOnly Property Name As String
        Get
            Return _obj.Name
        End Get
    End Property


    Public ReadOnly Property QueryDefs As DAOQueryDefs
        Get
            Return _obj.QueryDefs
        End Get
    End Property

    ''' <summary>
    ''' QueryTimeout is the only settable property here; both directions go to the wrapped object.
    ''' </summary>
    Public Property QueryTimeout As Integer
        Get
            Return _obj.QueryTimeout
        End Get
        Set(ByVal value As Integer)
            _obj.QueryTimeout = value
        End Set
    End Property

    Public ReadOnly Property RecordsAffected As Integer
        Get
            Return _obj.RecordsAffected
        End Get
    End Property

    Public ReadOnly Property Recordsets As DAORecordsets
        Get
            Return _obj.Recordsets
        End Get
    End Property

    Public ReadOnly Property StillExecuting As Boolean
        Get
            Return _obj.StillExecuting
        End Get
    End Property

    Public ReadOnly Property Transactions As Boolean
        Get
            Return _obj.Transactions
        End Get
    End Property

    Public ReadOnly Property Updatable As Boolean
        Get
            Return _obj.Updatable
        End Get
    End Property
End Class
