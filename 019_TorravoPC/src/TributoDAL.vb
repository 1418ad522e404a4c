' Loads the description of one tax, chosen by registration type and tax code, into a container
' that the caller supplies.
Imports LannoLia

Friend Class TributoDAL

    Public Function funGetTributo(ByVal parcdTipoCadastro As Short, ByVal parcdTributo As Short, ByVal parOutDTO As LannoLia.clsContainer) As Boolean

        Dim varSql As String

        'Ler 
        varSql = "SELECT dsTributo "
        varSql = varSql & "  FROM Tributo "
        varSql = varSql & " WHERE cdTipoCadastro = " & parcdTipoCadastro
        varSql = varSql & "   AND cdTributo = " & parcdTributo

        ' True means only that the query ran; the caller must check EOF to know whether a row
        ' matched.
        If parOutDTO.LoadFromSQL(varSql, glbDataBaseODBC) = False Then
            Return False
        End If

        Return True

    End Function

End Class
