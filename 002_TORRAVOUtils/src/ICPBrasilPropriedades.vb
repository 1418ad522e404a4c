' Parses ICP-Brasil certificate attributes into a DadosCertificado, with each attribute identified
' by a code such as "2.16.76.1.3.1". The shared fields create one instance of each private
' subclass, and each instance registers itself in a shared list that Valores exposes as a copy.
' Each subclass Preencher looks up its own Codigo in a dictionary of code to raw text and writes
' the parsed fields. The helpers turn all-zero numbers and unparseable dates into Nothing.
Imports System.Globalization

Public MustInherit Class ICPBrasilPropriedades

#Region "Purpose"

    ''' <summary>
    ''' Declared before the instance fields, since shared initializers run in order and each
    ''' constructor adds to this list.
    ''' </summary>
    Private Shared ReadOnly _valores As IList(Of ICPBrasilPropriedades) = New List(Of ICPBrasilPropriedades)
    Public Shared ReadOnly Property Valores As IEnumerable(Of ICPBrasilPropriedades)
        Get
            ' Returns a fresh copy, so callers cannot add to or remove from the registry.
            Return New List(Of ICPBrasilPropriedades)(_valores)
        End Get
    End Property

#End Region

#Region "Pessoa Física"

    Private Shared ReadOnly PessoaFisicaDadosTitular As ICPBrasilPropriedades =
        New DadosPessoaFisicaTitular
    Private Shared ReadOnly PessoaJuridicaResponsavel As ICPBrasilPropriedades =
        New DadosPessoaJuridicaResponsavel
    Private Shared ReadOnly PessoaJuridicaCnpj As ICPBrasilPropriedades =
        New DadosPessoaJuridicaCnpj
    Private Shared ReadOnly PessoaJuridicaDadosResponsavel As ICPBrasilPropriedades =
        New DadosPessoaJuridicaDadosResponsavel
    Private Shared ReadOnly PessoaFisicaEleitoral As ICPBrasilPropriedades =
        New DadosPessoaFisicaEleitoral
    Private Shared ReadOnly PessoaFisicaInss As ICPBrasilPropriedades =
        New DadosPessoaFisicaInss
    Private Shared ReadOnly PessoaJuridicaInss As ICPBrasilPropriedades =
        New DadosPessoaJuridicaInss
    Private Shared ReadOnly PessoaJuridicaNomeEmpresarial As ICPBrasilPropriedades =
        New DadosPessoaJuridicaNomeEmpresarial

#End Region

    Public ReadOnly Property Codigo As String

    ''' <summary>
    ''' Every constructed instance registers itself, so the list holds one entry per instance
    ''' created.
    ''' </summary>
    Protected Sub New()
        _valores.Add(Me)
    End Sub

    Public MustOverride Sub Preencher(dados As DadosCertificado, valores As IDictionary(Of String, String))

    Protected Function BuscarValor(valores As IDictionary(Of String, String)) As String
        ' A missing code yields Nothing, which each subclass treats as the attribute being absent.
        Return If(valores.ContainsKey(Codigo), valores(Codigo), Nothing)
    End Function

    Protected Shared Function ConverterNumero(valorInteiro As String) As String
        ' Parses only to test for zero and returns the original text with its leading zeros. For
        ' example, "00123" stays "00123" and "00000000000" becomes Nothing; non-digit text throws.
        Return If(Convert.ToInt64(valorInteiro) <> 0, valorInteiro, Nothing)
    End Function

    Protected Shared Function ConverterData(valorData As String) As Date?
        Dim result As Date
        ' Uses the exact ddMMyyyy pattern, e.g. "25121980" gives 25 December 1980, while
        ' "00000000" fails to parse and gives Nothing.
        Return If(Not Date.TryParseExact(valorData, "ddMMyyyy", CultureInfo.CurrentCulture, DateTimeStyles.None, result), CType(Nothing, Date?), result)
    End Function

    Private Class DadosPessoaFisicaTitular : Inherits ICPBrasilPropriedades

        Public Sub New()
            _Codigo = "2.16.76.1.3.1"
        End Sub

        Public Overrides Sub Preencher(dados As DadosCertificado, valores As IDictionary(Of String, String))
            Dim info = BuscarValor(valores)
            ' When the code is absent, an existing Titular is kept and only a missing one is
            ' replaced by an empty object.
            If info Is Nothing Then
                If dados.Titular Is Nothing Then
                    dados.Titular = New DadosTitular()
                End If
                Exit Sub
            End If

            PreencherDados(dados, info)
        End Sub

        Friend Shared Sub PreencherDados(dados As DadosCertificado, info As String)
            ' info.Substring needs at least eight characters or it throws. The fields are read at
            ' consecutive offsets 0, 8, 19, 30 and 45; the issuing body and its UF run to the end.
            Dim dataNascInformada = info.Substring(0, 8)
            Dim cpfInformado = StringExtensions.Substring(info, 8, 19)
            Dim nisInformado = StringExtensions.Substring(info, 19, 30)
            Dim rgInformado = StringExtensions.Substring(info, 30, 45)
            Dim orgaoExpedidorRgInformado As String = Nothing

            '*** caso a informação de rg não seja válida, não segue com a extração
            '*** da informação do órgão expedidor.
            If Not rgInformado.Equals("000000000000000") Then
                ' Read only when the RG is not fifteen zeros, with surrounding spaces trimmed.
                orgaoExpedidorRgInformado = info.Substring(45).Trim()
            End If


            ' Replaces any Titular already set; codes 3.1 and 3.4 both call this, so whichever
            ' runs last wins.
            dados.Titular = New DadosTitular() With {
                .Cpf = ConverterNumero(cpfInformado), .DataNascimento = ConverterData(dataNascInformada),
                .Nis = ConverterNumero(nisInformado), .Rg = ConverterNumero(rgInformado), .OrgaoExpedidorRg = orgaoExpedidorRgInformado
            }
        End Sub

    End Class

    Private Class DadosPessoaJuridicaResponsavel : Inherits ICPBrasilPropriedades

        Public Sub New()
            _Codigo = "2.16.76.1.3.2"
        End Sub

        Public Overrides Sub Preencher(dados As DadosCertificado, valores As IDictionary(Of String, String))
            ' Assigns Nothing when the code is absent, clearing any earlier value.
            dados.Responsavel = BuscarValor(valores)
        End Sub
    End Class

    Private Class DadosPessoaJuridicaCnpj : Inherits ICPBrasilPropriedades

        Public Sub New()
            _Codigo = "2.16.76.1.3.3"
        End Sub

        Public Overrides Sub Preencher(dados As DadosCertificado, valores As IDictionary(Of String, String))
            Dim cnpj = BuscarValor(valores)
            ' Unlike Responsavel, an absent code leaves Cnpj untouched.
            If cnpj IsNot Nothing Then dados.Cnpj = ConverterNumero(cnpj)
        End Sub
    End Class

    Private Class DadosPessoaJuridicaDadosResponsavel : Inherits ICPBrasilPropriedades

        Public Sub New()
            _Codigo = "2.16.76.1.3.4"
        End Sub

        Public Overrides Sub Preencher(dados As DadosCertificado, valores As IDictionary(Of String, String))
            Dim info = BuscarValor(valores)
            ' Reuses the titular layout, so this code fills dados.Titular rather than a separate
            ' record.
            If info IsNot Nothing Then DadosPessoaFisicaTitular.PreencherDados(dados, info)
        End Sub
    End Class

    Private Class DadosPessoaFisicaEleitoral : Inherits ICPBrasilPropriedades

        Public Sub New()
            _Codigo = "2.16.76.1.3.5"
        End Sub

        Public Overrides Sub Preencher(dados As DadosCertificado, valores As IDictionary(Of String, String))
            Dim info = BuscarValor(valores)
            If info Is Nothing Then
                ' Follows the same rule as the titular: an existing Eleitor is kept, and an empty
                ' one is created only when none is set.
                If dados.Eleitor Is Nothing Then
                    dados.Eleitor = New DadosEleitor()
                End If
                Exit Sub
            End If

            ' Fields are cut by StringExtensions.Substring with bounds 0-12, 12-15 and 15-19, and
            ' the municipality takes 19-41.
            Dim numeroInformado = StringExtensions.Substring(info, 0, 12)
            Dim zonaInformada = StringExtensions.Substring(info, 12, 15)
            Dim secaoInformada = StringExtensions.Substring(info, 15, 19)
            Dim municipioInformado As String = Nothing
            ' The municipality is taken only when the title number is not twelve zeros.
            If Not numeroInformado.Equals("000000000000") Then
                municipioInformado = StringExtensions.Substring(info, 19, 41)
            End If

            dados.Eleitor = New DadosEleitor() With {
                .NumeroTituloEleitor = ConverterNumero(numeroInformado), .Secao = ConverterNumero(secaoInformada),
                .Zona = ConverterNumero(zonaInformada), .Municipio = municipioInformado
            }
        End Sub
    End Class

    Private Class DadosPessoaFisicaInss : Inherits ICPBrasilPropriedades

        Public Sub New()
            _Codigo = "2.16.76.1.3.6"
        End Sub

        Public Overrides Sub Preencher(dados As DadosCertificado, valores As IDictionary(Of String, String))
            Dim info = BuscarValor(valores)
            ' Only the first twelve characters are kept here, whereas the company variant converts
            ' the whole value.
            If info IsNot Nothing Then dados.CodigoInss = ConverterNumero(StringExtensions.Substring(info, 0, 12))
        End Sub
    End Class

    Private Class DadosPessoaJuridicaInss : Inherits ICPBrasilPropriedades

        Public Sub New()
            _Codigo = "2.16.76.1.3.7"
        End Sub

        Public Overrides Sub Preencher(dados As DadosCertificado, valores As IDictionary(Of String, String))
            Dim info = BuscarValor(valores)
            ' Writes the same CodigoInss as code 3.6, so whichever runs later wins.
            If info IsNot Nothing Then dados.CodigoInss = ConverterNumero(info)
        End Sub
    End Class

    Private Class DadosPessoaJuridicaNomeEmpresarial : Inherits ICPBrasilPropriedades

        Public Sub New()
            _Codigo = "2.16.76.1.3.8"
        End Sub

        Public Overrides Sub Preencher(dados As DadosCertificado, valores As IDictionary(Of String, String))
            ' Like Responsavel, an absent code sets Nome to Nothing.
            dados.Nome = BuscarValor(valores)
        End Sub
    End Class

End Class
