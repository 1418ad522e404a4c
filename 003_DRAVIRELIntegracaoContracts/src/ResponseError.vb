' Serializable error body pairing a numeric code with message text.
Imports System.Runtime.Serialization

<DataContract()>
Public Class ResponseError

    <DataMember()>
    Public Property ErrorCode As Integer

    <DataMember()>
    Public Property ErrorMessage As String

End Class
