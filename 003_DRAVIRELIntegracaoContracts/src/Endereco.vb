' Address contract whose members serialize under lowercase names in a fixed order from 0 to 6.
' IsValid checks the required fields and the CEP format, adding one message per failure to
' ValidationStatus. ValidationStatus has no DataMember attribute, so it is not serialized.
Imports System.Runtime.Serialization

<DataContract()>
Public Class Endereco
    Implements IVerifiable

    ''' <summary>
    ''' Gets or sets Status of Validation
    ''' </summary>
    Public Property ValidationStatus As String Implements IVerifiable.ValidationStatus

    <DataMember(Order:=0, Name:="logradouro")>
    Public Property Logradouro As String

    <DataMember(Order:=1, Name:="numero")>
    Public Property Numero As String

    <DataMember(Order:=2, Name:="complemento", IsRequired:=False)>
    Public Property Complemento As String

    <DataMember(Order:=3, Name:="cep")>
    Public Property Cep As String

    <DataMember(Order:=4, Name:="bairro")>
    Public Property Bairro As String

    <DataMember(Order:=5, Name:="municipio")>
    Public Property Municipio As String

    <DataMember(Order:=6, Name:="uf")>
    Public Property UF As String

    ''' <summary>
    ''' Verifica as regras para este objeto
    ''' </summary>
    Public Function IsValid() As Boolean Implements IVerifiable.IsValid
        ' Reset first so a repeated call does not keep messages from an earlier run.
        ValidationStatus = String.Empty
        If String.IsNullOrWhiteSpace(UF) Then
            ValidationStatus += $"É necessário informar uma unidade federativa no campo endereço.{Environment.NewLine}"
        End If
        If String.IsNullOrWhiteSpace(Cep) Then
            ValidationStatus += $"É necessário informar o CEP do endereço.{Environment.NewLine}"
        Else
            Dim value As Integer
            ' Passes only eight characters that Integer.TryParse accepts. For example, "01310100"
            ' passes, "01310-10" fails the parse, and "1310100" fails the length check.
            If Cep.Length <> 8 OrElse Not Integer.TryParse(Cep, value) Then
                ValidationStatus += $"O CEP informado no campo endereço é inválido.{Environment.NewLine}"
            End If
        End If
        If String.IsNullOrWhiteSpace(Logradouro) Then
            ValidationStatus += $"É necessário informar a descrição do logradouro do endereço.{Environment.NewLine}"
        End If
        If String.IsNullOrWhiteSpace(Numero) Then
            ValidationStatus += $"É necessário informar um número para o campo endereço.{Environment.NewLine}"
        End If
        If String.IsNullOrWhiteSpace(Bairro) Then
            ValidationStatus += $"É necessário informar o nome do bairro no campo endereço.{Environment.NewLine}"
        End If
        If String.IsNullOrWhiteSpace(Municipio) Then
            ValidationStatus += $"É necessário informar o nome do município no campo endereço.{Environment.NewLine}"
        End If
        ' True only when no check added a message. Complemento is never checked and may be empty.
        Return String.IsNullOrEmpty(ValidationStatus)
    End Function

End Class
