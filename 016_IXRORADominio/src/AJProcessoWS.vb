' Defines the object graph that XmlSerializer turns into the filing XML: a process with parties
' split into active and passive lists, each party wrapping a person with address and document, and
' a list of CDAs that each hold registration terms. Most simple values are written as XML
' attributes, while nested objects and lists become child elements. Dates live in XmlIgnore
' DateTime properties and reach the XML only through string properties that format and parse them.
' Members marked XmlIgnore (Codigo, NumeroDistribuicao, DataDistribuicao) are never written to the
' XML.
Imports System.Xml.Serialization

Namespace IXRORA.Dominio
Public Class ProcessoWS

    Public Sub New()
        ' Only CDAs is created here; Partes stays Nothing until a caller assigns it.
        CDAs = New List(Of CDA)
    End Sub

    <XmlIgnore()>
    Public Property Codigo As Integer

    <XmlAttribute()>
    Public Property Foro As Integer
    <XmlAttribute()>
    Public Property ValorCausa As String
    <XmlAttribute()>
    Public Property NomePeticaoInicial As String
    <XmlAttribute()>
    Public Property Competencia As Integer

    ''' <summary>
    ''' Classe and AssuntoPrincipal have no XmlAttribute, so they are written as child elements, not
    ''' attributes.
    ''' </summary>
    Public Property Classe As Integer
    Public Property AssuntoPrincipal As Integer
    <XmlIgnore()>
    Public Property NumeroDistribuicao As String
    <XmlIgnore()>
    Public Property DataDistribuicao As Nullable(Of DateTime)

    Public Property Partes As PartesAtivasPassivas
    Public Property CDAs As List(Of CDA)

End Class

Public Class PartesAtivasPassivas
    Public Property PartesAtivas As List(Of Parte)
    Public Property PartesPassivas As List(Of Parte)

    Public Sub New()
        ' Both lists start empty so parties can be added without null checks.
        PartesAtivas = New List(Of Parte)
        PartesPassivas = New List(Of Parte)
    End Sub
End Class

Public Class Parte
    ''' <summary>
    ''' The property is named ID, but the XML attribute is named ParteID.
    ''' </summary>
    <XmlAttribute("ParteID")>
    Public Property ID As Integer
    Public Property Pessoa As PessoaWS

    Public Sub New()
    End Sub

    Public Sub New(id As Integer, pessoa As PessoaWS)
        Me.ID = id
        Me.Pessoa = pessoa
    End Sub
End Class

Public Class PessoaWS
    <XmlAttribute()>
    Public Property Nome As String
    <XmlAttribute()>
    Public Property Genero As String

    <XmlAttribute()>
    Public Property TipoPessoa As String

    Public Property Endereco As EnderecoWS
    Public Property Documento As DocumentoWS

    Public Sub New()

    End Sub

    Public Sub New(nome As String, genero As String, tipoPessoa As String)
        Me.Nome = nome
        Me.Genero = genero
        Me.TipoPessoa = tipoPessoa
    End Sub


End Class

Public Class EnderecoWS
    <XmlAttribute()>
    Public Property Logradouro As String
    <XmlAttribute()>
    Public Property Numero As String
    <XmlAttribute()>
    Public Property Complemento As String
    <XmlAttribute()>
    Public Property Bairro As String
    <XmlAttribute()>
    Public Property Municipio As String
    <XmlAttribute()>
    Public Property UF As String
    <XmlAttribute()>
    Public Property CEP As String
End Class

Public Class DocumentoWS
    <XmlAttribute()>
    Public Property Tipo As String
    <XmlAttribute()>
    Public Property Numero As String


End Class

Public Class CDA
    <XmlAttribute>
    Public Property Numero As Integer
    <XmlIgnore()>
    Public Property DataNonSerialize As DateTime
    <XmlAttribute()>
    Public Property Data As String
        Get
            ' The getter formats the hidden DateTime with the invariant culture, so 5 March 2021
            ' becomes "2021-03-05", and an unset value becomes "0001-01-01".
            Return DataNonSerialize.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture)
        End Get
        Set(value As String)
            ' Date.Parse uses the current culture, unlike the getter, and throws FormatException
            ' on text it cannot read.
            DataNonSerialize = Date.Parse(value)
        End Set
    End Property
    <XmlAttribute()>
    Public Property Valor As String
    <XmlIgnore()>
    Public Property DataAtualizacaoNonSerialize As DateTime
    <XmlAttribute()>
    Public Property DataAtualizacao As String
        Get
            Return DataAtualizacaoNonSerialize.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture)
        End Get
        Set(value As String)
            DataAtualizacaoNonSerialize = Date.Parse(value)
        End Set
    End Property
    <XmlAttribute()>
    Public Property ValorAtualizado As String
    <XmlAttribute()>
    Public Property NomeDocumento As String

    Public Property TermosInscricao As List(Of TermoInscricao)

    ''' <summary>
    ''' This constructor is private, so code outside the class must use the five-argument
    ''' constructor.
    ''' </summary>
    Private Sub New()
        TermosInscricao = New List(Of TermoInscricao)
        TermosInscricao = New List(Of TermoInscricao)
    End Sub

    Public Sub New(numero As Integer, data As Date, valor As String, valorAtualizado As String, nomeDocumento As String)
        TermosInscricao = New List(Of TermoInscricao)
        Me.Numero = numero
        Me.DataNonSerialize = data
        ' The update date starts out equal to the issue date, so both attributes print the same
        ' value until DataAtualizacaoNonSerialize is changed.
        Me.DataAtualizacaoNonSerialize = data
        Me.NomeDocumento = nomeDocumento
        Me.Valor = valor
        Me.ValorAtualizado = valorAtualizado

    End Sub

    Public Sub AdicionarTermoInscricao(numero As Integer, data As Date, valor As String)
        ' This relies on TermosInscricao being created by the constructor; each new term gets
        ' CredTributario "S".
        TermosInscricao.Add(New TermoInscricao(numero, data, valor))
    End Sub

End Class

Public Class TermoInscricao
    <XmlAttribute()>
    Public Property CredTributario As String
    <XmlAttribute()>
    Public Property Numero As Integer
    <XmlIgnore()>
    Public Property DataNonSerialize As DateTime
    <XmlAttribute()>
    Public Property Data As String
        Get
            Return DataNonSerialize.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture)
        End Get
        Set(value As String)
            DataNonSerialize = Date.Parse(value)
        End Set
    End Property
    <XmlAttribute()>
    Public Property Valor As String

    Public Sub New()
        ' Both constructors set CredTributario to "S", so every term is written with that value
        ' unless a caller changes it.
        CredTributario = "S"
    End Sub

    Public Sub New(numero As Integer, data As Date, valor As String)
        Me.Numero = numero
        Me.DataNonSerialize = data
        Me.Valor = valor
        CredTributario = "S"
    End Sub

End Class

End Namespace
