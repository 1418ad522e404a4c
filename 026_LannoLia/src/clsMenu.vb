''' <summary>
''' Public methods that delegate to private SQL helpers for a user's favourite menu entries
''' (SU_MenuFavorito) and denied permissions (PERMISSAONEGADA). The query helpers map rows onto
''' MenuFavorito or PermissaoNegada through supEnumeraSQL. Inclui_Favorito inserts a row, then looks
''' it up again by user and chOpcao to return its generated key.
''' </summary>
Public Class clsMenu
    Public Function Consulta_FavoritoPorUsuario(ByVal cdUsuario As Integer) As IEnumerable(Of MenuFavorito)
        Return xxxConsulta_FavoritoPorUsuario(cdUsuario)
    End Function

    Public Function Consulta_FavoritoPorUsuarioChOpcao(ByVal cdUsuario As Integer, ByVal chOpcao As String) As MenuFavorito
        Return xxxConsulta_FavoritoPorUsuarioChOpcao(cdUsuario, chOpcao)
    End Function

    Public Function Consulta_PermissaoNegadaPorUsuario(ByVal cdUsuario As Integer) As IEnumerable(Of PermissaoNegada)
        Return xxxConsulta_PermissaoNegadaPorUsuario(cdUsuario)
    End Function

    Public Function Exclui_Favorito(ByVal cdMenuFavorito As Integer) As Boolean
        Return xxxExclui_Favorito(cdMenuFavorito)
    End Function

    Public Function Inclui_Favorito(ByVal favorito As MenuFavorito) As Integer
        Return xxxInclui_Favorito(favorito)
    End Function

    Private Function xxxConsulta_FavoritoPorUsuario(ByVal cdUsuario As Integer) As IEnumerable(Of MenuFavorito)
        ' Returns every favourite of the user, with key, user and option filled.
        Return supEnumeraSQL(Of MenuFavorito)(String.Format("SELECT cdMenufavorito, cdUsuario, chOpcao FROM SU_MenuFavorito WHERE cdUsuario={0}", cdUsuario), 0, Nothing)
    End Function

    Private Function xxxConsulta_FavoritoPorUsuarioChOpcao(ByVal cdUsuario As Integer, ByVal chOpcao As String) As MenuFavorito
        ' Single quotes are doubled inside the literal. Only cdMenufavorito is selected, so other
        ' properties keep their defaults. TOP 1 has no ORDER BY, so with duplicates any one
        ' matching row may come back. When no row matches, FirstOrDefault gives Nothing.
        Return supEnumeraSQL(Of MenuFavorito)(String.Format("SELECT TOP 1 cdMenufavorito FROM SU_MenuFavorito WHERE cdUsuario={0} AND chOpcao='{1}'", cdUsuario, Replace(chOpcao, "'", "''")), 0, Nothing).FirstOrDefault
    End Function

    Private Function xxxConsulta_PermissaoNegadaPorUsuario(ByVal cdUsuario As Integer) As IEnumerable(Of PermissaoNegada)
        ' Keeps only rows with tpPermissao 1 and a non-empty chOpcao.
        Return supEnumeraSQL(Of PermissaoNegada)(String.Format("SELECT chOpcao, tpPermissao FROM PERMISSAONEGADA WHERE tpPermissao = 1 AND chOpcao <> '' AND cdUsuario={0}", cdUsuario), 0, Nothing)
    End Function

    Private Function xxxExclui_Favorito(ByVal cdMenuFavorito As Integer) As Boolean
        Return supExecutaSQL(String.Format("DELETE FROM SU_MenuFavorito WHERE cdMenuFavorito={0}", cdMenuFavorito), 0, Nothing)
    End Function

    Private Function xxxInclui_Favorito(ByVal favorito As MenuFavorito) As Integer
        Dim sql As New System.Text.StringBuilder

        sql.Append("INSERT INTO SU_MenuFavorito ")
        sql.Append("(cdUsuario, chOpcao) ")
        sql.Append("VALUES ({0}, '{1}')")

        ' chOpcao has its quotes doubled before it is formatted into the VALUES literal.
        If supExecutaSQL(String.Format(sql.ToString, favorito.CdUsuario, Replace(favorito.ChOpcao, "'", "''")), 0, Nothing) Then
            ' The new key is found by re-querying user plus option, not read from the insert
            ' itself.
            Return xxxConsulta_FavoritoPorUsuarioChOpcao(favorito.CdUsuario, favorito.ChOpcao).CdMenuFavorito
        Else
            ' Nothing returned as Integer becomes 0, which is what callers get when the insert
            ' fails.
            Return Nothing
        End If
    End Function

End Class
