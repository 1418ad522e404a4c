Imports System.Collections.Generic

Public NotInheritable Class DAOFactory
    Public Enum DAOImplementation
        ADO
        DAO
    End Enum

    Private Shared _Implementation As DAOImplementation

    ''' <summary>
    ''' Runs once before first use. 64-bit processes get ADO, and others get the native DAO backend.
    ''' </summary>
    Shared Sub New()
        _Implementation = If(Environment.Is64BitProcess, DAOImplementation.ADO, DAOImplementation.DAO)
    End Sub

    ''' <summary>
    ''' Only objects created after a change use the new backend; existing wrappers keep theirs. The
    ''' field has no synchronization.
    ''' </summary>
    Public Shared Property Implementation As DAOImplementation
        Get
            Return _Implementation
        End Get
        Set
            _Implementation = Value
        End Set
    End Property

    ''' <summary>
    ''' The list is indexed by the enum value, so the order must match: ADO = 0. The DAO backend (Jet's
    ''' COM library) is not built on this platform, so DAO = 1 throws ArgumentOutOfRangeException.
    ''' </summary>
    Private Shared ReadOnly s_factories As List(Of IDAOFactory) = New List(Of IDAOFactory) From {
        New ADO_DAOFactory()
    }

    Friend Shared Function CreateDBEngine() As IDAODBEngine
        ' Implementation converts to the list index; ADO (0) selects ADO_DAOFactory.
        Return s_factories(Implementation).CreateDBEngine()
    End Function

    Friend Shared Function CreateField() As IDAOField
        Return s_factories(Implementation).CreateField()
    End Function

    Friend Shared Function CreateIndex() As IDAOIndex
        Return s_factories(Implementation).CreateIndex()
    End Function

    Friend Shared Function CreateTableDef() As IDAOTableDef
        Return s_factories(Implementation).CreateTableDef()
    End Function

    Friend Shared Function FromNativeWorkspace(obj As Object) As DAOWorkspace
        Return (s_factories(Implementation)).FromNativeWorkspace(obj)
    End Function
End Class
