' Describes one grid column: its type, size, alignment, editing rules, display mask and an
' optional list of combo entries. Some setters keep settings consistent with each other. Tamanho
' and Decimais rebuild Mascara from the current TipoColuna, and Tamanho also overwrites Largura.
' AutoIncrementar can be True only for enuColLong columns, and Editavel cannot become True while
' AutoIncrementar is. The TipoColuna setter triggers none of this, so set TipoColuna first, then
' AutoIncrementar, Tamanho and Decimais, and last Editavel, Largura or a custom Mascara. Combo
' entries live in a 1-based array whose slot 0 stays empty; the constructor creates that slot and
' Dispose releases the entries.
Imports VBLibrary
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports PrilaLio

<ProgId("dorsaBex.clsGridColumn"), VB6Object("dorsaBex.clsGridColumn")> _
Public Class clsGridColumn
    Implements IDisposable

    Private glfAutoIncrementar As Boolean
    Private glfAlinhamentoTitulo As SUGridAlignment
    Private glfAlinhamentoConteudo As SUGridAlignment
    Private glfBarraRolagemColuna As Short = 0
    Private glfDecimais As Short
    Private glfEditavel As Boolean
    Private glfExibirBotaoConsulta As Boolean
    Private glffunFetchToolTip As Object
    Private glfIndice As Short
    ''' <summary>
    ''' Combo entries start at index 1; index 0 is an empty placeholder, so the upper bound equals
    ''' the entry count.
    ''' </summary>
    Private glfItensCombo() As clsGridCombo
    Private glfLargura As Short
    Private glfMascara As String = ""
    Private glfNome As String = ""
    Private glfObrigatorio As Boolean
    ''' <summary>
    ''' These two flags start as True, while the other Boolean settings start as False.
    ''' </summary>
    Private glfSaiVazio As Boolean = True
    Private glfSaiZerado As Boolean = True
    Private glfSinal As Boolean
    Private glfSubAfterValidateCell As Object
    Private glfSubClickButton As Object
    Private glfSubValidateCell As Object
    Private glfTamanho As Short
    Private glfTipoColuna As enuGridColumnType
    Private glfTitulo As String = ""
    Private glfVisivel As Boolean

    ''' <summary>
    ''' Gives the combo array a single empty slot 0, so TotalItensCombo starts at 0 and the first
    ''' added entry goes to index 1.
    ''' </summary>
    Private Sub Class_Initialize_VB6()
        ReDim glfItensCombo(0)
    End Sub

    ''' <summary>
    ''' Drops each entry reference from index 1 to the last, then shrinks the array back to its
    ''' single slot 0. A second call finds no entries and only repeats the shrink.
    ''' </summary>
    Private Sub Class_Terminate_VB6()
        Dim lngIndice As Integer

        For lngIndice = 1 To TotalItensCombo
            glfItensCombo(lngIndice) = Nothing
        Next

        ReDim glfItensCombo(0)
    End Sub


    Public Property AlinhamentoConteudo() As SUGridAlignment
        Get
            AlinhamentoConteudo = glfAlinhamentoConteudo
        End Get
        Set(ByVal vParNovo As SUGridAlignment)
            glfAlinhamentoConteudo = vParNovo
        End Set
    End Property


    Public Property AlinhamentoTitulo() As SUGridAlignment
        Get
            AlinhamentoTitulo = glfAlinhamentoTitulo
        End Get
        Set(ByVal vParNovo As SUGridAlignment)
            glfAlinhamentoTitulo = vParNovo
        End Set
    End Property

    <Obsolete, EditorBrowsable(EditorBrowsableState.Never)>
    Public Property AutoIncrement() As Boolean
        Get
            ' Alias of AutoIncrementar, so the enuColLong restriction applies here too.
            AutoIncrement = AutoIncrementar
        End Get
        Set(ByVal vParNovo As Boolean)
            AutoIncrementar = vParNovo
        End Set
    End Property

    Public Property AutoIncrementar() As Boolean
        Get
            AutoIncrementar = glfAutoIncrementar
        End Get
        Set(ByVal vParNovo As Boolean)
            ' Only enuColLong columns accept True. For any other type, a request for True stores
            ' False, and False is always stored. The check uses the type at the moment of the
            ' call, so changing TipoColuna later does not clear a flag that is already set.
            If glfTipoColuna = enuGridColumnType.enuColLong Then
                glfAutoIncrementar = vParNovo
            Else
                If vParNovo Then
                    glfAutoIncrementar = False
                Else
                    glfAutoIncrementar = vParNovo
                End If
            End If
        End Set
    End Property


    Public Property BarraRolagemColuna() As Short
        Get
            BarraRolagemColuna = glfBarraRolagemColuna
        End Get
        Set(ByVal vParNovo As Short)
            glfBarraRolagemColuna = vParNovo
        End Set
    End Property

    <Obsolete, EditorBrowsable(EditorBrowsableState.Never)>
    Public Property ColumnType() As enuGridColumnType
        Get
            ColumnType = TipoColuna
        End Get
        Set(ByVal vParNovo As enuGridColumnType)
            TipoColuna = vParNovo
        End Set
    End Property

    <Obsolete, EditorBrowsable(EditorBrowsableState.Never)>
    Public Property ColumnVertScroll() As Short
        Get
            ColumnVertScroll = BarraRolagemColuna
        End Get
        Set(ByVal vParNovo As Short)
            BarraRolagemColuna = vParNovo
        End Set
    End Property


    Public Property Decimais() As Short
        Get
            Decimais = glfDecimais
        End Get
        Set(ByVal vParNovo As Short)
            glfDecimais = vParNovo
            ' Rebuilds Mascara from TipoColuna, Tamanho and this value, replacing any mask set by
            ' hand.
            zzzAtualizaMascara()
        End Set
    End Property


    Public Property Editavel() As Boolean
        Get
            Editavel = glfEditavel
        End Get
        Set(ByVal vParNovo As Boolean)
            ' While AutoIncrementar is True, only False is stored. Setting AutoIncrementar later
            ' does not revisit the value stored here, so a column made editable first can later
            ' become auto-incremented and still be editable.
            If glfAutoIncrementar Then
                If vParNovo Then
                    glfEditavel = False
                Else
                    glfEditavel = vParNovo
                End If
            Else
                glfEditavel = vParNovo
            End If
        End Set
    End Property

    Public Property ExibirBotaoConsulta() As Boolean
        Get
            ExibirBotaoConsulta = glfExibirBotaoConsulta
        End Get
        Set(ByVal vParNovo As Boolean)
            glfExibirBotaoConsulta = vParNovo
        End Set
    End Property

    <Obsolete, EditorBrowsable(EditorBrowsableState.Never)>
    Public Property funFetchToolTip() As Object
        Get
            funFetchToolTip = glffunFetchToolTip
        End Get
        Set(ByVal vParNovo As Object)
            glffunFetchToolTip = vParNovo
        End Set
    End Property

    <Obsolete, EditorBrowsable(EditorBrowsableState.Never)>
    Public Property Index() As Short
        Get
            Index = Indice
        End Get
        Set(ByVal vParNovo As Short)
            Indice = vParNovo
        End Set
    End Property


    Public Property Indice() As Short
        Get
            Indice = glfIndice
        End Get
        Set(ByVal vParNovo As Short)
            glfIndice = vParNovo
        End Set
    End Property

    ''' <summary>
    ''' Valid indexes run from 1 to TotalItensCombo. Index 0 returns the empty placeholder, and
    ''' larger indexes fail with an out-of-range error.
    ''' </summary>
    Default Public ReadOnly Property ItemCombo(ByVal parIndex As Short) As clsGridCombo
        Get
            ItemCombo = glfItensCombo(parIndex)
        End Get
    End Property

    <Obsolete, EditorBrowsable(EditorBrowsableState.Never)>
    Public ReadOnly Property ItensComboCount() As Short
        Get
            ItensComboCount = TotalItensCombo
        End Get
    End Property


    Public Property Largura() As Short
        Get
            Largura = glfLargura
        End Get
        Set(ByVal vParNovo As Short)
            glfLargura = vParNovo
        End Set
    End Property


    Public Property Mascara() As String
        Get
            Mascara = glfMascara
        End Get
        Set(ByVal vParNovo As String)
            glfMascara = vParNovo
        End Set
    End Property


    Public Property Nome() As String
        Get
            Nome = glfNome
        End Get
        Set(ByVal vParNovo As String)
            glfNome = vParNovo
        End Set
    End Property


    Public Property Obrigatorio() As Boolean
        Get
            Obrigatorio = glfObrigatorio
        End Get
        Set(ByVal vParNovo As Boolean)
            glfObrigatorio = vParNovo
        End Set
    End Property


    Public Property SaiVazio() As Boolean
        Get
            SaiVazio = glfSaiVazio
        End Get
        Set(ByVal vParNovo As Boolean)
            glfSaiVazio = vParNovo
        End Set
    End Property

    Public Property SaiZerado() As Boolean
        Get
            SaiZerado = glfSaiZerado
        End Get
        Set(ByVal vParNovo As Boolean)
            glfSaiZerado = vParNovo
        End Set
    End Property

    Private _SeparadorMilhar As Boolean
    Public Property SeparadorMilhar As Boolean
        Get
            SeparadorMilhar = _SeparadorMilhar
        End Get

        Set(value As Boolean)
            _SeparadorMilhar = value
        End Set
    End Property

    Public Property Sinal() As Boolean
        Get
            Sinal = glfSinal
        End Get
        Set(ByVal vParNovo As Boolean)
            glfSinal = vParNovo
        End Set
    End Property

    <Obsolete, EditorBrowsable(EditorBrowsableState.Never)>
    Public Property subAfterValidateCell() As Object
        Get
            subAfterValidateCell = glfSubAfterValidateCell
        End Get
        Set(ByVal vParNovo As Object)
            glfSubAfterValidateCell = vParNovo
        End Set
    End Property

    <Obsolete, EditorBrowsable(EditorBrowsableState.Never)>
    Public Property subClickButton() As Object
        Get
            subClickButton = glfSubClickButton
        End Get
        Set(ByVal vParNovo As Object)
            glfSubClickButton = vParNovo
        End Set
    End Property

    <Obsolete, EditorBrowsable(EditorBrowsableState.Never)>
    Public Property subValidateCell() As Object
        Get
            subValidateCell = glfSubValidateCell
        End Get
        Set(ByVal vParNovo As Object)
            glfSubValidateCell = vParNovo
        End Set
    End Property


    Public Property Tamanho() As Short
        Get
            Tamanho = glfTamanho
        End Get
        Set(ByVal vParNovo As Short)
            ' Also sets Largura to the same value, so a different width must be set after this.
            ' The mask is then rebuilt, which discards any custom Mascara.
            glfTamanho = vParNovo
            glfLargura = vParNovo
            zzzAtualizaMascara()
        End Set
    End Property


    Public Property TipoColuna() As enuGridColumnType
        Get
            TipoColuna = glfTipoColuna
        End Get
        Set(ByVal vParNovo As enuGridColumnType)
            glfTipoColuna = vParNovo
        End Set
    End Property


    Public Property Titulo() As String
        Get
            Titulo = glfTitulo
        End Get
        Set(ByVal vParNovo As String)
            glfTitulo = vParNovo
        End Set
    End Property

    Public ReadOnly Property TotalItensCombo() As Short
        Get
            ' The upper bound of the array counts the entries because slot 0 is never filled;
            ' after LimpaItensCombo it is 0.
            TotalItensCombo = CShort(VB6ArrayMethods.UBound6(glfItensCombo, 1))
        End Get
    End Property
    Public Property Visivel() As Boolean
        Get
            Visivel = glfVisivel
        End Get
        Set(ByVal vParNovo As Boolean)
            glfVisivel = vParNovo
        End Set
    End Property

    <Obsolete> Public Sub AddItemCombo(ByVal parChave As String, ByVal parDescricao As String)
        AdicionaItemCombo(parChave, parDescricao)
    End Sub

    Public Sub AdicionaItemCombo(parChave As String, parDescricao As String)
        Dim intPosicao As Short

        ' Each call grows the array by exactly one slot and keeps the earlier entries. Keys are
        ' not checked, so adding a key again creates a second entry.
        intPosicao = TotalItensCombo + 1
        ReDim Preserve glfItensCombo(intPosicao)
        glfItensCombo(intPosicao) = New clsGridCombo
        glfItensCombo(intPosicao).Chave = parChave
        glfItensCombo(intPosicao).Descricao = parDescricao
    End Sub

    <Obsolete, EditorBrowsable(EditorBrowsableState.Never)>
    Public Sub ClearItensCombo()
        LimpaItensCombo()
    End Sub

    Public Sub LimpaItensCombo()
        ' The ReDim after the erase restores the single slot 0, so TotalItensCombo returns 0 and
        ' the next entry goes to index 1.
        VB6ArrayMethods.Erase6(glfItensCombo)
        ReDim glfItensCombo(0)
    End Sub

    Private Sub zzzAtualizaMascara()
        Dim strAux As String = ""

        ' enuColString and any type not listed end with an empty mask. enuColTime and enucolDate
        ' get fixed patterns, and enuColCurrency and enuColLong get a digit mask built from
        ' Tamanho and Decimais.
        Select Case TipoColuna
            Case enuGridColumnType.enuColString
                strAux = ""
            Case enuGridColumnType.enuColCurrency, enuGridColumnType.enuColLong
                strAux = zzzGeraMascaraNumerica(Tamanho, Decimais)
            Case enuGridColumnType.enuColTime
                strAux = "HH:MM:SS"
            Case enuGridColumnType.enucolDate
                strAux = "DD/MM/YYYY"
        End Select
        Mascara = strAux
    End Sub

    ''' <summary>
    ''' Builds from right to left: it starts with one 0 and puts a # in front for each further
    ''' position of parTamanhoCampo. Only when there are decimals does it insert a comma every three
    ''' digits and append a dot followed by parTamanhoDecimais zeros. Tamanho 7 with Decimais 2
    ''' gives #,###,##0.00, Tamanho 4 with Decimais 0 gives ###0, and a size of 1 or less gives 0.
    ''' </summary>
    Private Function zzzGeraMascaraNumerica(parTamanhoCampo As Short, parTamanhoDecimais As Short) As String
        Dim intCont As Short
        Dim intCont1 As Short = 1
        Dim logVirg As Boolean = (parTamanhoDecimais > 0)

        zzzGeraMascaraNumerica = "0"

        For intCont = parTamanhoCampo - 1 To 1 Step -1
            If logVirg Then
                ' intCont1 counts the digits in the current group. It starts at 1 for the trailing
                ' 0, and reaching 3 triggers a comma and a reset to 0.
                intCont1 = intCont1 + 1
            End If

            zzzGeraMascaraNumerica = "#" & zzzGeraMascaraNumerica
            ' The intCont > 1 test stops a comma from being placed in front of the leftmost digit.
            If logVirg AndAlso (intCont1 = 3 And intCont > 1) Then
                zzzGeraMascaraNumerica = "," & zzzGeraMascaraNumerica
                intCont1 = 0
            End If
        Next

        If logVirg Then
            zzzGeraMascaraNumerica = zzzGeraMascaraNumerica & "." & VB6Methods.String6(parTamanhoDecimais, "0")
        End If

    End Function

#Region "Métodos Construtor e Destrutor"

    ''' <summary>
    ''' Sets up the combo array before any member is used, so ItemCombo and TotalItensCombo work on
    ''' a fresh instance.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Class_Initialize_VB6()
    End Sub

    ' IDisposable
    Public Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' The disposing flag is not read; every call runs Class_Terminate_VB6.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        Class_Terminate_VB6()
    End Sub

#End Region


End Class
