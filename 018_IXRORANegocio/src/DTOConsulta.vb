Namespace IXRORA.Negocio
    ''' <summary>
    ''' What LannoLia's lookup window needs to list a table: its title, the SQL, the fields shown and returned, and the
    ''' column names and widths.
    ''' </summary>
    Public Class DTOConsulta
        Public Property Titulo As String
        Public Property NomeTabela As String
        Public Property Campo As String
        Public Property Retorno As String
        Public Property SQL As String
        Public Property NomeColunas As String
        Public Property TamanhoColunas As String
    End Class
End Namespace
