' Contract with three members serialized in a fixed order. IsValid requires CpfCnpj and Nome and
' adds one message per missing field to ValidationStatus, which is not serialized.
Imports System.Runtime.Serialization

<DataContract()>
Public Class Socio
    Implements IVerifiable

    ''' <summary>
    ''' Gets or sets Status of Validation
    ''' </summary>
    Public Property ValidationStatus As String Implements IVerifiable.ValidationStatus

    <DataMember(Order:=0, Name:="cpfCnpj")>
    Public Property CpfCnpj As String

    <DataMember(Order:=1, Name:="nome")>
    Public Property Nome As String

    <DataMember(Order:=2, Name:="nomeMae")>
    Public Property NomeMae As String

    ''' <summary>
    ''' Verifica as regras para este objeto
    ''' </summary>
    Public Function IsValid() As Boolean Implements IVerifiable.IsValid
        ' Cleared first so that messages from an earlier call are not repeated.
        ValidationStatus = String.Empty
        If String.IsNullOrWhiteSpace(CpfCnpj) Then
            ValidationStatus += $"É necessário informar o CPF ou o CNPJ do sócio.{Environment.NewLine}"
        End If
        If String.IsNullOrWhiteSpace(Nome) Then
            ValidationStatus += $"É necessário informar o nome do sócio.{Environment.NewLine}"
        End If
        ' NomeMae is optional. For example, if only Nome is blank, one message is recorded and the
        ' result is False.
        Return String.IsNullOrEmpty(ValidationStatus)
    End Function

End Class
