' Wraps a Collection behind IColecao and forwards adds, counts, clearing, removal and enumeration
' to it. Item passes its index or key straight to the Collection.
Option Strict Off
Option Explicit On

Imports VBLibrary
Namespace JalbeniaInfra
<VB6ObjectAttribute("JalbeniaInfra.Colecao")>
Public Class Colecao
    Implements IColecao

    Private glfColecao As Collection

    Public Sub New()
        glfColecao = New Collection
    End Sub

    Public ReadOnly Property Item(ByVal parIndice) As Object
        Get
            Item = glfColecao.Item(parIndice)
        End Get
    End Property

    Public ReadOnly Property Total As Integer Implements IColecao.Total
        Get
            Total = glfColecao.Count
        End Get
    End Property

    Public Sub Adiciona(ByVal parItem As Object, Optional parChave As String = Nothing) Implements IColecao.Adiciona
        ' When parChave is left as Nothing, the item is stored without a key.
        glfColecao.Add(parItem, parChave, Nothing, Nothing)
    End Sub

    Public Sub Limpa() Implements IColecao.Limpa
        glfColecao.Clear()
    End Sub

    ''' <summary>
    ''' Because Remove is Private, it can be reached only through an IColecao reference.
    ''' </summary>
    Private Sub Remove(parIndice As Integer) Implements IColecao.Remove
        glfColecao.Remove(parIndice)
    End Sub

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return glfColecao.GetEnumerator
    End Function

End Class
End Namespace
