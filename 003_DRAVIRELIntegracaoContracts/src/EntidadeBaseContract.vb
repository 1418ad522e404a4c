' Abstract base that gives derived contracts a serialized integer ID.
Imports System.Runtime.Serialization
Imports System.ServiceModel

<DataContract()>
Public MustInherit Class EntidadeBaseContract

    <DataMember()>
    Public Property ID As Integer

End Class
