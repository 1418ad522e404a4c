' Placeholders for old database operations, each marked Obsolete so callers get compiler warnings.
' The functions always return -1 and the subs do nothing, so no call here reaches a database or
' changes state.
Imports System.Data.SqlClient
Imports VBLibrary

Public Module modSUMULTUS

    '-------------------------------------------------------------------------'
    <Obsolete>
    Public Function supFunBloqueiaGravacao(parBanco As DAODatabase) As Short

        ' Every caller receives the same constant -1, whatever database object or arguments it
        ' passes.
        Return -1
    End Function
    '-------------------------------------------------------------------------'
    <Obsolete>
    Public Function supFunCreateQueryDef(ByVal parBanco As DAODatabase, parName As String, parDtSource As String) As Short

        Return -1
    End Function
    '-------------------------------------------------------------------------'
    <Obsolete>
    Public Sub supSubCriaDynaSet(parBanco As DAODatabase, parDtSource As String)

    End Sub
    '-------------------------------------------------------------------------'
    <Obsolete>
    Public Sub supSubCriaSnapShot(parBanco As DAODatabase, parDtSource As String)

    End Sub
    '-------------------------------------------------------------------------'
    <Obsolete>
    Public Sub supSubLiberaGravacao()

    End Sub
    '-------------------------------------------------------------------------'
End Module
