' Shapes that Newtonsoft.Json fills from the document service's JSON replies. Property names must
' match the reply keys, and any key without a matching property is ignored.
Partial Public Class clsGestaoDocumentos

    Private Class DadosUsuarioGD
        Public Property usuario As UsuarioGD
    End Class

    Private Class NotificacoesGD
        Public Property total As Integer
    End Class

    Private Class ModulosGD
        Public Class ModuloGD
            Public Property id_documento As String
            Public Property grupo As String
            Public Property documento As String
        End Class
        ''' <summary>
        ''' ListaModulos reads its rows from this detail array.
        ''' </summary>
        Public Property detail As ModuloGD()
    End Class

    Private Class SetorGD
        Public Property id_setor As Integer
        Public Property setor As String
    End Class

    Private Class AssuntoGD
        Public Property id_assunto As Integer
        Public Property assunto As String
    End Class

    Private Class UsuarioGD
        Public Property usuario_token_entrada As String
    End Class

    Private Class StatusDocumentoGD
        Public Class StatusAssinanteGD
            Public Property data As String
            Public Property hora As String
            Public Property nmAssinante As String
            Public Property email As String
        End Class

        Public Property url As String
        ''' <summary>
        ''' Named as the reply key spells it; Status turns each entry into one row.
        ''' </summary>
        Public Property statusAssinates As List(Of StatusAssinanteGD)
    End Class

End Class
