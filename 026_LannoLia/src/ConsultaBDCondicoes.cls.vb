' Wraps a VB Collection of ConsultaBDCondicao objects so COM clients can enumerate, index, count
' and remove query conditions. Adiciona builds a new condition from its arguments, appends it at
' the end and returns it so the caller can still change it. The order of Adiciona calls is the
' order the conditions are held in.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

''' <summary>
''' Collection of query conditions exposed to COM callers under the name
''' dorsaBex.ConsultaBDCondicoes.
''' </summary>
<ProgId("dorsaBex.ConsultaBDCondicoes")>
<VBLibrary.VB6Object("dorsaBex.ConsultaBDCondicoes")>
Public Class ConsultaBDCondicoes
    Implements System.Collections.IEnumerable

    ''' <summary>
    ''' No key is ever given to Add, so Item and Remove can only find entries by their 1-based
    ''' position, not by a string key.
    ''' </summary>
    Private glfColecao As New Collection
    ''' <summary>
    ''' DispId -4 marks this as the COM enumerator, so For Each works for COM callers.
    ''' </summary>
    <DispId(-4)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = glfColecao.GetEnumerator()
    End Function

    ''' <summary>
    ''' DispId 0 makes Item the default member, so COM callers can index the object directly.
    ''' </summary>
    <DispId(0)>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As ConsultaBDCondicao
        Get
            Item = glfColecao.Item(vntIndexKey)
        End Get
    End Property

    Public ReadOnly Property Total() As Integer
        Get
            Total = glfColecao.Count()
        End Get
    End Property

    Public Function Adiciona(ByVal parNomeCampo As String,
                             ByVal parValor As String,
                                   Optional ByVal parAgrupamento As suAgrupamento = suAgrupamento.suNenhum,
                                   Optional ByVal parCondicao As suCondicao = 0,
                                   Optional ByVal parNumeroParentesesAntes As Short = 0,
                                   Optional ByVal parNumeroParentesesDepois As Short = 0) As ConsultaBDCondicao
        Dim obj As ConsultaBDCondicao

        obj = New ConsultaBDCondicao
        obj.Agrupamento = parAgrupamento
        obj.Condicao = parCondicao
        obj.NomeCampo = parNomeCampo
        obj.NumeroParentesesAntes = parNumeroParentesesAntes
        obj.NumeroParentesesDepois = parNumeroParentesesDepois
        obj.Valor = parValor
        glfColecao.Add(obj)
        Adiciona = obj
    End Function

    Public Sub Remove(ByVal parIndice As Object)
        Call glfColecao.Remove(parIndice)
    End Sub
End Class
