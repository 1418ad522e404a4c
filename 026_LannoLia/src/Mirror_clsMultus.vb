''' <summary>
''' Provides a set of obsolete database helpers, exposed under a COM ProgId and marked as a global
''' standard module, that do no work. The functions ignore their arguments and return -1, and the
''' subs have empty bodies.
''' </summary>
Friend Class Mirror_clsMultus
    <Microsoft.VisualBasic.CompilerServices.StandardModule>
    <System.Runtime.InteropServices.ProgId("dorsaBex.clsMultus")>
    <VBLibrary.VB6Annotation(GlobalClass:=True)>
    <VBLibrary.VB6ObjectAttribute("dorsaBex.clsMultus")>
    Public Class clsMultus
        <Obsolete>
        Public Function supFunBloqueiaGravacao(ByVal parBanco As VBLibrary.DAODatabase) As Short
            ' The result is always -1, whatever parBanco is, so a caller testing it cannot tell
            ' one database from another.
            supFunBloqueiaGravacao = -1
        End Function

        <Obsolete>
        Public Function supFunCreateQueryDef(ByVal parBanco As VBLibrary.DAODatabase, ByVal parName As String, ByVal parDtSource As String) As Short
            supFunCreateQueryDef = -1
        End Function

        <Obsolete>
        Public Function supFunDeleteQueryDef(ByVal parBanco As VBLibrary.DAODatabase, ByVal parName As String) As Short
            supFunDeleteQueryDef = -1
        End Function

        ''' <summary>
        ''' No recordset is built from parDtSource, so calling this has no effect.
        ''' </summary>
        <Obsolete>
        Public Sub supSubCriaDynaSet(ByVal parBanco As VBLibrary.DAODatabase, ByVal parDtSource As String)
        End Sub

        <Obsolete>
        Public Sub supSubCriaSnapShot(ByVal parBanco As VBLibrary.DAODatabase, ByVal parDtSource As String)
        End Sub

        <Obsolete>
        Public Sub supSubLiberaGravacao()
        End Sub
    End Class
End Class
