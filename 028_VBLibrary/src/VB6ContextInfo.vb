' Exposes the current COM+ context through ContextUtil, returning activity, context and
' transaction identifiers as strings and reporting whether a transaction is active.
Imports System.EnterpriseServices

<VB6Object("COMSVCSLib.ContextInfo")>
Public Class VB6ContextInfo
    Public Function GetActivityId() As String
        Return ContextUtil.ActivityId.ToString
    End Function

    Public Function GetContextId() As String
        Return ContextUtil.ContextId.ToString
    End Function

    <Obsolete()>
    Public Function GetTransaction() As Object
        Return Nothing
    End Function

    Public Function GetTransactionId() As String
        Return ContextUtil.TransactionId.ToString
    End Function

    Public Function IsInTransaction() As Boolean
        Return ContextUtil.IsInTransaction
    End Function

    ''' <summary>
    ''' Both conversions delegate to VB6Variant's generic helpers, so instances can be stored in and
    ''' read back from Variant values implicitly.
    ''' </summary>
    Public Shared Widening Operator CType(obj As VB6ContextInfo) As VB6Variant
        Return VB6Variant.ConvertFromType(Of VB6ContextInfo)(obj)
    End Operator

    Public Shared Widening Operator CType(var As VB6Variant) As VB6ContextInfo
        Return VB6Variant.ConvertToType(Of VB6ContextInfo)(var)
    End Operator

End Class
