Namespace IXRORA.Dominio
''' <summary>
''' Pessoa (table Pessoa) as the Visual Basic services read and write it. CPFCNPJ is kept as text.
''' </summary>
Public Class Pessoa
    Public Property Codigo As Integer
    Public Property NomeCompleto As String
    Public Property NomeAbreviado As String
    Public Property NaturezaJuridica As Char
    Public Property CPFCNPJ As String
    Public Property NumeroIdentidade As String
    Public Property OrgaoIdentidade As String
    Public Property UFIdentidade As UnidadeFederacao
    Public Property NumeroCarteiraProfissional As String
    Public Property SerieCarteiraProfissional As String
    Public Property DataExpedicaoCarteiraProfissional As Date?
    Public Property Pis As String
    Public Property DataCadastroPis As Date?
    Public Property TituloEleitoral As String
    Public Property ZonaEleitoral As Short
    Public Property SecaoEleitoral As Short
    Public Property EstadoCivil As Short
    Public Property CodigoNacionalidade As Short
    Public Property UFNaturalidade As UnidadeFederacao
    Public Property Sexo As String
    Public Property DataNascimento As Date?
    Public Property NomeMae As String
    Public Property NomePai As String
    Public Property DataUltimaAtualizacao As Date?
    Public Property InscricaoEstadual As String
    Public Property Juiz As Char
    Public Property NumeroContribuinteGlobal As String
    Public Property Email As String

    ''' <summary>
    ''' "Masculino" for sexo M, "Feminino" for F, otherwise Nothing.
    ''' </summary>
    Public Function Genero() As String
        Select Case Sexo
            Case "M"
                Return "Masculino"
            Case "F"
                Return "Feminino"
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' "Juridica" for natureza jurídica J, "Fisica" for F, "Outros" for any other.
    ''' </summary>
    Public Function TipoPessoa() As String
        Select Case NaturezaJuridica
            Case "J"c
                Return "Juridica"
            Case "F"c
                Return "Fisica"
        End Select
        Return "Outros"
    End Function
End Class
End Namespace
