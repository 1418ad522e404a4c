' Holds the column list and the condition data of a query as COM-visible classes. ConsultaBDColuna
' carries one column's settings, and ConsultaBDColunas keeps those columns in a one-based VB
' Collection keyed by NomeCampo. Callers build columns through Adiciona, which places each one at
' a requested position, read them by key or position through Item or For Each, and move or drop
' them with AlteraOrdem and Remove. Because NomeCampo is the key, one list cannot hold two columns
' with the same NomeCampo.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports VBLibrary

''' <summary>
''' Plain data holder with no logic. Adiciona fills every field except Sinonimo, and AlteraOrdem
''' carries Sinonimo along when a column moves.
''' </summary>
<ProgId("dorsaBex.ConsultaBDColuna")> _
<VB6Object("dorsaBex.ConsultaBDColuna")> _
Public Class ConsultaBDColuna
    ' ==============================================================================
    ' Unidade....: ConsultaBDColuna
    ' Descrição..: Classe fornecida nas Colunas da Consulta
    ' Observações:
    ' ==============================================================================

    Public Calculada As Boolean
    Public Descricao As String = ""
    Public NomeCampo As String = ""
    ''' <summary>
    ''' Declared as Object, but Adiciona stores the Boolean parRetorno in it.
    ''' </summary>
    Public Retorno As Object
    Public Sinonimo As String = ""
    Public Tamanho As Int16
    Public TipoCampo As suTipoColunaConsulta
    Public Visivel As Boolean

End Class

<ProgId("dorsaBex.ConsultaBDColunas")> _
<VB6Object("dorsaBex.ConsultaBDColunas")> _
Public Class ConsultaBDColunas
    Implements IEnumerable
    ' ==============================================================================
    ' Unidade....: ConsultaBDColunas
    ' Descrição..: Classe que define as Colunas da Consulta
    ' Observações:
    ' ==============================================================================

    ' --- Variáveis privadas ------------------------------------------------------
    Private glfColecao As New Collection()

    ' --- Métodos públicos --------------------------------------------------------
    <DispId(0)> _
    Default ReadOnly Property Item(ByVal vntIndexKey As Object) As ConsultaBDColuna
        Get
            ' Accepts either a one-based position or a NomeCampo key, since the Collection
            ' resolves both; the stored Object is converted to ConsultaBDColuna on return.
            Return glfColecao(vntIndexKey)
        End Get
    End Property

    ''' <summary>
    ''' DispId -4 marks this as the COM enumerator so For Each works from COM clients, just as
    ''' DispId 0 makes Item the default member.
    ''' </summary>
    <DispId(-4)> _
    <EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return glfColecao.GetEnumerator
    End Function

    Public ReadOnly Property Total() As Integer
        Get
            Return glfColecao.Count()
        End Get
    End Property

    ''' <summary>
    ''' Stores a new column under NomeCampo as key, and parOrdem picks its one-based place: 0
    ''' appends, 1 puts it first, and a larger value inserts it after item parOrdem-1. For example,
    ''' with five columns, parOrdem 3 places it after item 2, so it becomes the third. The returned
    ''' object is the one held in the list.
    ''' </summary>
    Public Function Adiciona(ByVal parNomeCampo As String, _
                             Optional ByVal parDescricao As String = "", _
                             Optional ByVal parRetorno As Boolean = False, _
                             Optional ByVal parTamanho As Int16 = 0, _
                             Optional ByVal parTipoCampo As suTipoColunaConsulta = suTipoColunaConsulta.suText, _
                             Optional ByVal parVisivel As Boolean = True, _
                             Optional ByVal parCalculada As Boolean = False, _
                             Optional ByVal parOrdem As Int16 = 0) As ConsultaBDColuna
        Dim NovoItem As New ConsultaBDColuna

        NovoItem.NomeCampo = parNomeCampo
        NovoItem.Descricao = parDescricao
        NovoItem.Retorno = parRetorno
        NovoItem.Tamanho = parTamanho
        NovoItem.TipoCampo = parTipoCampo
        NovoItem.Visivel = parVisivel
        NovoItem.Calculada = parCalculada

        ' An empty collection has no item 1 to insert before, so order 1 on an empty list falls
        ' back to a plain append.
        If parOrdem = 0 OrElse (parOrdem = 1 AndAlso Me.glfColecao.Count = 0) Then
            Me.glfColecao.Add(NovoItem, parNomeCampo)
        ElseIf parOrdem = 1 Then
            Me.glfColecao.Add(NovoItem, parNomeCampo, 1)
        Else
            Me.glfColecao.Add(NovoItem, parNomeCampo, , parOrdem - 1)
        End If

        Return NovoItem
    End Function
    ' ==============================================================================
    ' Unidade....: ConsultaBDColuna
    ' Método.....: AlteraOrdem
    ' Parâmetros.: parOrdem - Número inteiro do índice análogo à ordem da coluna
    ' Descriação.: Altera a coluna de lugar, conforme a ordem indicada
    ' Observações:
    ' ==============================================================================

    Sub AlteraOrdem(ByVal parIndice As Object, _
                    ByVal parOrdem As Int16)

        ' Moves a column by copying its fields into a new object, removing the old one and
        ' re-adding the copy under the same key, so a reference kept from Adiciona or Item no
        ' longer reaches the stored column. parOrdem counts positions after the removal: with four
        ' columns, moving one to 2 leaves three, and the copy is inserted before the new item 2;
        ' asking for 4 exceeds 3, so it is appended last.
        Dim glfColuna As New ConsultaBDColuna()

        ' Pega todos os dados da coluna a ser reordenada 
        glfColuna.NomeCampo = glfColecao.Item(parIndice).NomeCampo
        glfColuna.Descricao = glfColecao.Item(parIndice).Descricao
        glfColuna.Retorno = glfColecao.Item(parIndice).Retorno
        glfColuna.Tamanho = glfColecao.Item(parIndice).Tamanho
        glfColuna.TipoCampo = glfColecao.Item(parIndice).TipoCampo
        glfColuna.Visivel = glfColecao.Item(parIndice).Visivel
        glfColuna.Calculada = glfColecao.Item(parIndice).Calculada
        glfColuna.Sinonimo = glfColecao.Item(parIndice).Sinonimo

        ' Remove a coluna que será reordenada
        glfColecao.Remove(parIndice)

        ' ordena a coluna no ultimo lugar
        If parOrdem > glfColecao.Count Then
            ' The removal above must come first, because the copy reuses the same NomeCampo key
            ' and Collection rejects a key already present.
            glfColecao.Add(glfColuna, glfColuna.NomeCampo)
        Else
            ' reordena a coluna na ordenção desejada
            glfColecao.Add(glfColuna, glfColuna.NomeCampo, parOrdem)
        End If

    End Sub

    ''' <summary>
    ''' Takes the same position-or-key argument as Item; later columns move down one position.
    ''' </summary>
    Public Sub Remove(ByVal parIndice As Object)

        glfColecao.Remove(parIndice)

    End Sub

End Class

''' <summary>
''' Plain data holder for one condition, with public fields and no logic.
''' </summary>
<ProgId("dorsaBex.ConsultaBDCondicao")> _
<VB6Object("dorsaBex.ConsultaBDCondicao")> _
Public Class ConsultaBDCondicao
    ' ==============================================================================
    ' Unidade....: ConsultaBDCondicao
    ' Descrição..: Classe fornecida pelas Condições da Consulta, onde estão as 
    '              fornecidas os dados de cada Condição a ser concatenada.
    ' Observações:
    ' ==============================================================================

    Public Agrupamento As Int16
    Public Condicao As Int16
    Public NomeCampo As String = ""
    Public NumeroParentesesAntes As Int16
    Public NumeroParentesesDepois As Int16
    Public Valor As String = ""

End Class
