' Describes a menu entry for Newtonsoft.Json, where each attribute fixes the property's lower-case
' JSON name. Items holds child entries of the same type, so one root object can carry a whole menu
' tree.
Imports Newtonsoft.Json

Public Class MenuModel

    <JsonProperty("label")>
    Public Property Label As String

    <JsonProperty("icon")>
    Public Property Icon As String

    <JsonProperty("chopcao")>
    Public Property ChOpcao As String

    <JsonProperty("name")>
    Public Property Name As String

    <JsonProperty("mdi")>
    Public Property Mdi As String

    <JsonProperty("link")>
    Public Property Link As String

    ''' <summary>
    ''' Uf and Items start as empty lists, so a new instance serializes them as [] rather than null,
    ''' and code can add to them without creating the list first.
    ''' </summary>
    <JsonProperty("uf")>
    Public Property Uf As List(Of String) = New List(Of String)

    <JsonProperty("favorite")>
    Public Property Favorite As Integer = 0

    <JsonProperty("parameters")>
    Public Property Parameters As Object

    <JsonProperty("hidden")>
    Public Property Hidden As Boolean

    <JsonProperty("items")>
    Public Property Items As List(Of MenuModel) = New List(Of MenuModel)

    <JsonProperty("goGlobalAccess")>
    Public Property GoGlobalAccess As Boolean

End Class
