Imports System.ComponentModel
Imports PrilaLio
Imports VBLibrary

<System.Runtime.InteropServices.ProgId("dorsaBex.clsGridData"), VB6ObjectAttribute("dorsaBex.clsGridData")>
Public Class clsGridData

'==============================================================================
'@loadable
'<describes>Classe de manipulação de dados + grid.</describes>
'==============================================================================

Friend Structure typOrderBy
    ''' <summary>
    ''' One sort key. Lists of these are 1-based, with slot 0 unused.
    ''' </summary>
    Public Nome As String
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)>
    Public Desc As Boolean
End Structure

Public Event AntesExcluir(Row As Integer)
Public Event AntesExcluirExt(Row As Integer, ByRef Cancel As Boolean)
Public Event AntesInserir(Row As Integer, ByRef Cancel As Boolean)
Public Event ClickButton(ColumnName As String)
Public Event DepoisExcluir(Row As Integer)
Public Event DepoisInserir(Row As Integer)
Public Event DepoisValidateCell(Row As Integer, Col As Short, ColumnName As String, Value As String, ByRef Cancel As Boolean)
Public Event FetchToolTip(Row As Integer, Col As Short, ColumnName As String, ColumnText As String, ByRef Value As String)
Public Event ValidateCell(Row As Integer, Col As Short, ColumnName As String, Value As String, ByRef Cancel As Boolean)

Private glfColunas() As clsGridColumn
Private glfDados As New clsContainer
Private glfEditavel As Boolean = True
Private glfExcluirLinhaVaziaAoSair As Boolean
Private glfOrdenavel As Boolean = True
Private glfOrderBy As String = ""
Private glfPermiteExcluirRegistros As Boolean = True
Private glfPermiteInserirRegistros As Boolean = True
Private glfPermiteOrdenarEditavel As Boolean
Private glfSubAntesExcluir As Object
Private glfSubDepoisExcluir As Object
Private glfSubDepoisInserir As Object
Private WithEvents glfGrid As ISUGrid   ' declaração do grid

Private Sub Class_Initialize_VB6()
ReDim glfColunas(0)
End Sub

'<get name="Coluna">
'<param name="Index" type="Short"></param>
'<return type="clsGridColumn"></return>
'</get>
<Obsolete("Utilizar [Coluna]"), VB6TranslateAttribute("Coluna", VB6WarningID.NoTranslation), EditorBrowsable(EditorBrowsableState.Never)> Default Public ReadOnly Property Column(ByVal Index As Short) As clsGridColumn
    Get
        Column = Coluna(Index)
    End Get
End Property

'<get name="ColunaPorNome">
'<param name="parNomeColuna" type="String"></param>
'<return type="clsGridColumn"></return>
'</get>
Public ReadOnly Property ColumnByName(ByVal parNomeColuna As String) As clsGridColumn
    Get
        ColumnByName = ColunaPorNome(parNomeColuna)
    End Get
End Property

'<get name="IndiceColuna">
'<param name="parNomeColuna" type="String"></param>
'<return type="Short"></return>
'</get>
Public ReadOnly Property ColumnIndex(ByVal parNomeColuna As String) As Short
    Get
        ColumnIndex = IndiceColuna(parNomeColuna)
    End Get
End Property

<Obsolete("Utilizar [TotalColunas]"), VB6TranslateAttribute("TotalColunas", VB6WarningID.NoTranslation), EditorBrowsable(EditorBrowsableState.Never)> Public ReadOnly Property ColumnsCount() As Integer
    Get
        ColumnsCount = TotalColunas
    End Get
End Property

Public ReadOnly Property Coluna(parIndice As Short) As clsGridColumn
    Get
        Coluna = glfColunas(parIndice)
    End Get
End Property

Public ReadOnly Property ColunaPorNome(parNomeColuna As String) As clsGridColumn
    Get
        ColunaPorNome = Coluna(zzzRetornaIndiceColuna(parNomeColuna, True))
    End Get
End Property

Public ReadOnly Property Dados() As clsContainer
    Get
        Dados = glfDados
    End Get
End Property

<Obsolete("Utilizar [Dados]"), VB6TranslateAttribute("Dados", VB6WarningID.NoTranslation), EditorBrowsable(EditorBrowsableState.Never)> Public ReadOnly Property Data() As clsContainer
    Get
        Data = Dados
    End Get
End Property

Public Property Editavel() As Boolean
    Get
        Editavel = glfEditavel
    End Get
    Set(ByVal value As Boolean)
        glfEditavel = value
    End Set
End Property

Public Property ExcluirLinhaVaziaAoSair() As Boolean
    Get
        ExcluirLinhaVaziaAoSair = glfExcluirLinhaVaziaAoSair
    End Get
    Set(ByVal value As Boolean)
        glfExcluirLinhaVaziaAoSair = value
    End Set
End Property

Public Property Grid() As ISUGrid
    Get
        Grid = glfGrid
    End Get
    Set(value As ISUGrid)
        glfGrid = value
    End Set
End Property

'<get name="IndiceColuna">
'<param name="parNomeColuna" type="String"></param>
'<return type="Short"></return>
'</get>
Public ReadOnly Property IndiceColuna(ByVal parNomeColuna As String) As Short
    Get
        IndiceColuna = zzzRetornaIndiceColuna(parNomeColuna, False)
    End Get
End Property

Public Property Ordenavel() As Boolean
    Get
        Ordenavel = glfOrdenavel
    End Get
    Set(ByVal value As Boolean)
        glfOrdenavel = value
    End Set
End Property

Public Property OrderBy() As String
    Get
        OrderBy = glfOrderBy
    End Get
    Set(ByVal value As String)
        glfOrderBy = value
    End Set
End Property

Public Property PermiteExcluirRegistros() As Boolean
    Get
        PermiteExcluirRegistros = glfPermiteExcluirRegistros
    End Get
    Set(ByVal value As Boolean)
        glfPermiteExcluirRegistros = value
    End Set
End Property

Public Property PermiteInserirRegistros() As Boolean
    Get
        PermiteInserirRegistros = glfPermiteInserirRegistros
    End Get
    Set(ByVal value As Boolean)
        glfPermiteInserirRegistros = value
    End Set
End Property

Public Property PermiteOrdenarEditavel() As Boolean
    Get
        PermiteOrdenarEditavel = glfPermiteOrdenarEditavel
    End Get
    Set(ByVal value As Boolean)
        glfPermiteOrdenarEditavel = value
    End Set
End Property

<Obsolete("Utilizar evento [AntesExcluir]"), EditorBrowsable(EditorBrowsableState.Never)> Public Property subAntesExcluir() As Object
    Get
        subAntesExcluir = glfSubAntesExcluir
    End Get
    Set(ByVal value As Object)
        glfSubAntesExcluir = value
    End Set
End Property

<Obsolete("Utilizar evento [DepoisExcluir]"), EditorBrowsable(EditorBrowsableState.Never)> Public Property subDepoisExcluir() As Object
    Get
        subDepoisExcluir = glfSubDepoisExcluir
    End Get
    Set(ByVal value As Object)
        glfSubDepoisExcluir = value
    End Set
End Property

<Obsolete("Utilizar evento [DepoisInserir]"), EditorBrowsable(EditorBrowsableState.Never)> Public Property subDepoisInserir() As Object
    Get
        subDepoisInserir = glfSubDepoisInserir
    End Get
    Set(ByVal value As Object)
        glfSubDepoisInserir = value
    End Set
End Property

Public ReadOnly Property TotalColunas() As Integer
    Get
        TotalColunas = VB6ArrayMethods.UBound6(glfColunas, 1)
    End Get
End Property

<Obsolete("Utilizar [AdicionaColuna]"), VB6TranslateAttribute("AdicionaColuna", VB6WarningID.NoTranslation), EditorBrowsable(EditorBrowsableState.Never)> Public Sub AddColumn(ByVal parnmColumn As String, ByVal parColumnType As enuGridColumnType, ByVal parnmTitulo As String)
    AdicionaColuna(parnmColumn, parColumnType, parnmTitulo)
End Sub

'<method name="AdicionaColuna">
'<param name="parNome" type="String">Nome da coluna.</param>
'<param name="parTipo" type="enuGridColumnType">Tipo de dado da coluna.</param>
'<param name="parTitulo" type="String">Título da coluna.</param>
'</method>
Public Sub AdicionaColuna(ByVal parNome As String, ByVal parTipo As enuGridColumnType, ByVal parTitulo As String)
Dim zzTotalColunas As Short
Dim zzTipoCampo As enuContainerDataType

Try
    ' Columns are 1-based and slot 0 stays unused, so TotalColunas is both the upper bound and the
    ' count.
    zzTotalColunas = TotalColunas + 1
    ReDim Preserve glfColunas(zzTotalColunas)
    ' cria o objeto
    glfColunas(zzTotalColunas) = New clsGridColumn
    ' associa valores às propriedades
    glfColunas(zzTotalColunas).Nome = parNome
    glfColunas(zzTotalColunas).TipoColuna = parTipo
    glfColunas(zzTotalColunas).Titulo = parTitulo
    ' associa propriedades padrão conforme tipo da coluna
    zzzAssociaValoresPadrao(zzTotalColunas)
    ' adiciona ao objeto data o campo correspondente à coluna
    If glfDados.FieldIndex(parNome) = 0 Then
        ' adiciona campo associado à coluna
        zzTipoCampo = parTipo
        ' Each column type is mapped by name: the two enums' values differ (enuColString is 0,
        ' enuString 1), and the field's type decides how the container sorts and filters it.
        Select Case parTipo
            Case enuGridColumnType.enuColString
                zzTipoCampo = enuContainerDataType.enuString
            Case enuGridColumnType.enuColLong
                zzTipoCampo = enuContainerDataType.enuLong
            Case enuGridColumnType.enuColCurrency
                zzTipoCampo = enuContainerDataType.enuCurrency
            Case enuGridColumnType.enucolDate
                zzTipoCampo = enuContainerDataType.enuDate
            Case enuGridColumnType.enuColTime
                zzTipoCampo = enuContainerDataType.enuTime
            Case enuGridColumnType.enuColBoolean
                zzTipoCampo = enuContainerDataType.enuBoolean
            Case enuGridColumnType.enuColImage
                zzTipoCampo = enuContainerDataType.enuUnknown
            Case enuGridColumnType.enuColCombo
                zzTipoCampo = enuContainerDataType.enuString
        End Select
        glfDados.AddField(parNome, zzTipoCampo)
    End If
'--------------------------------------------------------------------------------
Catch ex As Exception
    If supTrataErro(Err, "") Then Stop
End Try
End Sub

'<method name="Atualiza">
'</method>
Public Sub Atualiza()
' The row count is changed only when it differs; Refresh(0) is the whole-grid refresh used
' throughout this class.
If glfGrid.Rows <> glfDados.Count Then
    glfGrid.Rows = glfDados.Count
End If
glfGrid.Refresh(0)
End Sub

'<method name="AtualizaLinha">
'<param name="parLinha" type="Integer">Número da linha a ser recarregada.</param>
'</method>
Public Sub AtualizaLinha(ByVal parLinha As Integer)
Dim zzColuna As clsGridColumn
Dim zzIndice As Short

' Drawing is suspended while the column settings are reapplied.
glfGrid.Draw = False
glfGrid.Editable = glfEditavel
glfGrid.AllowTabs = glfEditavel
For zzIndice = 1 To TotalColunas
    zzColuna = glfColunas(zzIndice)
    With glfGrid
        .Column(zzIndice).Header = zzColuna.Titulo
        ' Boolean columns are never editable through the grid; they are toggled by a click and by
        ' the space bar instead.
        .Column(zzIndice).Editable = Editavel And zzColuna.Editavel And Not zzColuna.TipoColuna = enuGridColumnType.enuColBoolean
        .Column(zzIndice).HelpButton = zzColuna.ExibirBotaoConsulta And glfEditavel
        .Column(zzIndice).LeaveIfEmpty = zzColuna.SaiVazio
        .Column(zzIndice).LeaveIfZero = zzColuna.SaiZerado
        .Column(zzIndice).Required = zzColuna.Obrigatorio
        .ColumnVisible(zzIndice) = zzColuna.Visivel
        .Column(zzIndice).Alignment = zzColuna.AlinhamentoConteudo
        .Column(zzIndice).HeaderAlign = zzColuna.AlinhamentoTitulo
        .Column(zzIndice).Width = zzColuna.Largura
        .Column(zzIndice).Length = zzColuna.Tamanho
        If VB6Methods.Len6(zzColuna.Mascara) > zzColuna.Tamanho Then
            .Column(zzIndice).Length = VB6Methods.Len6(zzColuna.Mascara)
        End If
        .Column(zzIndice).Mask = zzColuna.Mascara
    End With
Next
glfGrid.Draw = True
If parLinha = 0 Then
    glfGrid.Refresh(0)
Else
    glfGrid.Refresh(parLinha)
End If
End Sub

'<method name="CarregaColunasContainer">
'<param name="parContainer" type="clsContainer">Container a ser utilizado como fonte de dados.</param>
'</method>
Public Sub CarregaColunasContainer(ByVal parContainer As clsContainer)
Dim zzCampo As clsContainerField
Dim zzIndice As Short
For zzIndice = 1 To parContainer.FieldCount
    zzCampo = parContainer(zzIndice)
    AdicionaColuna(zzCampo.Name, zzCampo.DataType, zzCampo.Name)
Next
End Sub

'<method name="CarregaColunasGrid">
'<param name="parGrid" type="object">Objeto grid a ser utilizado como fonte de dados.</param>
'</method>
Public Sub CarregaColunasGrid(ByVal parGrid As Object)
Dim zzGrid As Object
' objeto grid .NET a ser utilizado.
Dim zzNomeColuna As String
Dim zzTipo As enuGridColumnType
' tipo de coluna a ser criada.
Dim zzTotalColunas As Short
Dim zzColuna As Short

' associa o parâmetro agrid a variável do sistema
' obtém a quantidade de colunas existentes no grid
zzGrid = parGrid
' The grid is late-bound, so Columns, ColumnName and ColTipoDeDado are resolved at run time.
zzTotalColunas = zzGrid.Columns
' percorre as colunas do grid e cria uma coluna para cada uma delas
For zzColuna = 1 To zzTotalColunas
    ' obtém o nome da coluna
    zzNomeColuna = zzGrid.ColumnName(zzColuna)

    ' adiciona a coluna e associa o tipo da coluna a criar
    Select Case zzGrid.ColTipoDeDado(zzColuna)
        Case SUGridColumnDataType.SUGridType
            zzTipo = enuGridColumnType.enuColString
        Case SUGridColumnDataType.SUGridInteger
            zzTipo = enuGridColumnType.enuColLong
        Case SUGridColumnDataType.SUGridDate
            zzTipo = enuGridColumnType.enucolDate
        Case SUGridColumnDataType.SUGridTime
            zzTipo = enuGridColumnType.enuColTime
        Case Else   ' coluna texto
            zzTipo = enuGridColumnType.enuColString
    End Select
    AdicionaColuna(zzNomeColuna, zzTipo, zzNomeColuna)
Next
End Sub

'<method name="CarregaColunasRecordset">
'<param name="parRecordset" type="DAORecordset">Snapshot a ser utilizado como fonte de dados.</param>
'</method>
Public Sub CarregaColunasRecordset(ByVal parRecordset As DAORecordset)
' The temporary container is used only for its field definitions. Field names also become the
' column titles.
Dim zzContainer As New clsContainer
zzContainer.LoadFieldsFromRecordset(parRecordset)
CarregaColunasContainer(zzContainer)
zzContainer = Nothing
End Sub

'<method name="CarregaColunasRecordset">
'<param name="parSnapShot" type="DAORecordset"></param>
'</method>
<Obsolete("Utilizar [CarregaColunasRecordset]"), VB6TranslateAttribute("CarregaColunasRecordset", VB6WarningID.NoTranslation), EditorBrowsable(EditorBrowsableState.Never)> Public Sub CarregaColunasSnapShot(ByVal parSnapShot As DAORecordset)
CarregaColunasRecordset(parSnapShot)
End Sub

<Obsolete("Utilizar [PreencheCelulaAtiva]"), VB6TranslateAttribute("PreencheCelulaAtiva", VB6WarningID.NoTranslation), EditorBrowsable(EditorBrowsableState.Never)> Public Sub FetchCelulaAtiva(ByVal parValue As String)
PreencheCelulaAtiva(parValue)
End Sub

'<method name="MontaGrid">
'</method>
Public Sub MontaGrid()
Dim zzIndice As Short
Dim zzColuna As clsGridColumn
Dim zzIndiceLista As Short
Dim zzAlinhamentoColuna As Short
Dim zzColunaPrimeiraColunaInvisivel As Boolean
Dim zzColunaPrimeiraColunaVisivel As Boolean

Try
    If glfGrid Is Nothing Then
        supSMsgBox("Um objeto Grid não foi definido.", vbExclamation)
        Exit Sub
    End If
    ' A primeira coluna do grid não pode ficar invisível, por isso realiza a verificação abaixo, para evitar erro de execução
    If glfGrid.Columns > 0 Then
        If Not glfGrid.ColumnVisible(1) Then
            glfGrid.ColumnVisible(1) = True
        End If
    End If
    ' remove os itens listas das colunas do grid
    For zzIndice = 1 To glfGrid.Columns
        ' associa a coluna a lista / combo.
        glfGrid.VListColumn = zzIndice
        ' remove os itens da lista / combo.
        glfGrid.VListCount = 0
    Next
    ' limpa grid
    glfGrid.Rows = 0
    glfGrid.Draw = False
    ' Setting the column count to 0 first discards every earlier column setting before the new
    ' count is applied.
    glfGrid.Columns = 0
    glfGrid.Columns = TotalColunas
    glfGrid.SelectedBackColor = SystemColors.Highlight
    glfGrid.SelectedForeColor = SystemColors.HighlightText
    glfGrid.HeaderBackColor = SystemColors.Control
    glfGrid.HeaderForeColor = SystemColors.ControlText
    glfGrid.Clear()
    ' define a forma de formatação de números
    If Not glfGrid.NumberFormat = SUGridNumberFormat.SUGridAmericano Then
        supSMsgBox("A propriedade LayoutFormatacaoNumerica do grid " & glfGrid.Name & " deve estar definida como FNU_Americano.", vbInformation)
    End If
    ' define se pode sair apagando a linha vazia
    glfGrid.RemoveEmptyRowOnExit = glfExcluirLinhaVaziaAoSair
    glfGrid.InsertEmptyRowOnEnter = True
    ' define qual o estilo da linha de fundo do grid
    glfGrid.MarqueeStyle = SUGridMarqueeStyle.SUGridSolid
    ' define se é possível inserir linhas entre as existentes
    glfGrid.LineInsertType = SUGridLineInsertType.SUGridAppend
    glfGrid.UserLayout = True
    ' se o grid for utilizado para leitura apenas, impedir edição e a tabulação
    glfGrid.Editable = glfEditavel
    glfGrid.AllowTabs = glfEditavel
    ' inicializa variável de controle
    ' verifica se existe alguma coluna invisivel que não seja a primeira coluna
    zzColunaPrimeiraColunaInvisivel = False
    ' verifica se existe alguma coluna visivel que  seja a primeira coluna
    zzColunaPrimeiraColunaVisivel = False

    For zzIndice = 1 To TotalColunas
        zzColuna = glfColunas(zzIndice)
        With glfGrid
            .Column(zzIndice).FetchAttributes = True
            .Column(zzIndice).Header = zzColuna.Titulo
            .Column(zzIndice).Editable = Editavel And zzColuna.Editavel And Not zzColuna.TipoColuna = enuGridColumnType.enuColBoolean
            ' The help button appears only when the whole grid is editable.
            .Column(zzIndice).HelpButton = zzColuna.ExibirBotaoConsulta And glfEditavel
            .Column(zzIndice).ToolTipType = SUGridToolTipType.SUTipTip
            .Column(zzIndice).LeaveIfEmpty = zzColuna.SaiVazio
            .Column(zzIndice).LeaveIfZero = zzColuna.SaiZerado
            .Column(zzIndice).Required = zzColuna.Obrigatorio

            ' identifica se existe uma coluna invisivel
            If zzIndice = 1 And Not zzColuna.Visivel Then
                zzColunaPrimeiraColunaInvisivel = True
            End If
            ' identifica se existe uma coluna visivel
            If zzIndice <> 1 And .ColumnVisible(zzIndice) Then
                zzColunaPrimeiraColunaVisivel = True
            End If

            .ColumnVisible(zzIndice) = zzColuna.Visivel
            .Column(zzIndice).Alignment = zzColuna.AlinhamentoConteudo
            .Column(zzIndice).HeaderAlign = zzColuna.AlinhamentoTitulo
            .Column(zzIndice).Width = zzColuna.Largura
            .Column(zzIndice).Scrollbar = zzColuna.BarraRolagemColuna
            .Column(zzIndice).Sign = zzColuna.Sinal
            .Column(zzIndice).ThousandDelimiter = zzColuna.SeparadorMilhar

            ' caso seja uma coluna lista, carrega as opções
            Select Case zzColuna.TipoColuna
              Case enuGridColumnType.enuColBoolean
                ' associa a coluna a lista / combo.
                .VListColumn = zzIndice
                .VListStyle = SUGridListStyle.SUCheckbox
                ' Boolean columns use a two-item checkbox list. Item 1 is the text of False and
                ' item 2 the text of True, and the pictures follow the same order.
                .VListDefault = 1
                ' carrega os itens da lista.
                .VListData(1) = CStr(False)
                .VListData(2) = CStr(True)
                .VListPicture(1) = My.Resources.checkbox_0
                .VListPicture(2) = My.Resources.checkbox_1

              Case enuGridColumnType.enuColCombo
                ' carrega o combo a partir do container
                If zzColuna.TotalItensCombo > 0 Then
                    ' associa a coluna a lista / combo.
                    .VListColumn = zzIndice
                    .VListStyle = SUGridListStyle.SUListFirstImp
                    .VListDefault = 1
                    ' associa a quantidade total de opções da lista.
                    .VListCount = zzColuna.TotalItensCombo
                    ' carrega os itens da lista.
                    For zzIndiceLista = 1 To zzColuna.TotalItensCombo
                        ' Combo items are 1-based. The key is stored in the cell and the
                        ' description is shown.
                        .Column(zzIndice).VListData(zzIndiceLista) = zzColuna(zzIndiceLista).Chave
                        .Column(zzIndice).VListText(zzIndiceLista) = zzColuna(zzIndiceLista).Descricao
                    Next
                Else
                    .VListCount = 0
                End If
            End Select

            .Column(zzIndice).Length = zzColuna.Tamanho
            ' The cell length is never shorter than the mask. For example, a size of 5 with a
            ' 10-character mask gives a length of 10.
            If VB6Methods.Len6(zzColuna.Mascara) > zzColuna.Tamanho Then
                .Column(zzIndice).Length = VB6Methods.Len6(zzColuna.Mascara)
            End If
            .Column(zzIndice).Mask = zzColuna.Mascara

            ' This maps the column type to the grid data type. Boolean, Currency and Long map to
            ' Integer; Date, Time and Image map to their own types; everything else maps to
            ' SUGridType.
            zzAlinhamentoColuna = SUGridColumnDataType.SUGridType
            Select Case zzColuna.TipoColuna
                Case enuGridColumnType.enuColBoolean, enuGridColumnType.enuColCurrency, enuGridColumnType.enuColLong
                    zzAlinhamentoColuna = SUGridColumnDataType.SUGridInteger
                Case enuGridColumnType.enucolDate
                    zzAlinhamentoColuna = SUGridColumnDataType.SUGridDate
                Case enuGridColumnType.enuColTime
                    zzAlinhamentoColuna = SUGridColumnDataType.SUGridTime
                Case enuGridColumnType.enuColImage
                    zzAlinhamentoColuna = SUGridColumnDataType.SUGridBitmap
            End Select
            .Column(zzIndice).DataType = zzAlinhamentoColuna
        End With
    Next
    glfGrid.Draw = True
    ' valida se possui primeira coluna do grid setada como invisivel e por algum motivo mais colunas visiveis
    If zzColunaPrimeiraColunaInvisivel Then
        If zzColunaPrimeiraColunaVisivel Then
            ' ajusta a primeira coluna conforme sua definição
            glfGrid.ColumnVisible(1) = glfColunas(1).Visivel
        Else
            ' percorre todas colunas e aplica a visibilidade definida
            For zzIndice = 1 To TotalColunas
                zzColuna = glfColunas(zzIndice)
                glfGrid.ColumnVisible(zzIndice) = zzColuna.Visivel
            Next
        End If
    End If
    ' refaz o grid, carregando os dados
    glfGrid.Rows = glfDados.Count
    glfGrid.Refresh(0)
    ' An empty container gets a first blank row through the insert handler. That handler does
    ' nothing on a read-only grid, so such a grid stays empty.
    If glfDados.Count = 0 Then
        ' caso não existam registros, insere a primeira linha
        glfGrid_RowInsert(0)
    End If
'--------------------------------------------------------------------------------
Catch ex As Exception
    If supTrataErro(Err, "") Then Stop
End Try
End Sub

'<method name="PreencheCelulaAtiva">
'<param name="parValor" type="String">Valor a ser incluído na célula ativa do grid.</param>
'</method>
Public Sub PreencheCelulaAtiva(ByVal parValor As String)
Dim zzCol As Short
Try
    ' On desktop the active cell's Text is set; otherwise the current column's text is set.
    If supAmbienteDesktop() Then
        glfGrid.Text = parValor
    Else
        zzCol = glfGrid.ColumnIndex
        glfGrid.ColumnText(zzCol) = parValor
    End If
'--------------------------------------------------------------------------------
Catch ex As Exception
    If supTrataErro(Err, "") Then Stop
End Try
End Sub

<Obsolete("Utilizar [AtualizaLinha]"), VB6TranslateAttribute("AtualizaLinha", VB6WarningID.NoTranslation), EditorBrowsable(EditorBrowsableState.Never)> Public Sub RefreshGrid(ByVal parRow As Integer)
AtualizaLinha(parRow)
End Sub

<Obsolete("Utilizar propriedade [Grid]"), EditorBrowsable(EditorBrowsableState.Never)> Public Sub SetGrid(ByVal parTrueGrid As Object)
Grid = parTrueGrid
End Sub

<Obsolete("Utilizar [Atualiza]"), VB6TranslateAttribute("Atualiza", VB6WarningID.NoTranslation), EditorBrowsable(EditorBrowsableState.Never)> Public Sub UpdateData()
Atualiza()
End Sub

'<sub name="glfGrid_ButtonClickExt">
'<description>antes de chamar a subclickConsulta da classe associada à coluna do grid, deve-se posicionar o grid sob esta classe</description>
<Obsolete>
Private Sub glfGrid_ButtonClickExt(ByVal Col As Short) Handles glfGrid.ButtonClickExt
Dim zzColuna As clsGridColumn
Dim zzCallByCompatibilidade As Object = Nothing
Try
    zzColuna = glfColunas(Col)
    If zzColuna.ExibirBotaoConsulta Then
        zzCallByCompatibilidade = zzColuna.subClickButton
        If Not zzCallByCompatibilidade Is Nothing Then
            glfDados.Index = glfGrid.RowIndex
            ' The container is first positioned on the grid's current row. The method name is
            ' "subClickConsulta" followed by the column name.
            CallByName(zzCallByCompatibilidade, "subClickConsulta" & zzColuna.Nome, CallType.Method)
        Else
            RaiseEvent ClickButton(zzColuna.Nome)
        End If
    End If
'--------------------------------------------------------------------------------
Catch ex As Exception
    If supTrataErro(Err, "") Then Stop
End Try
End Sub

' ao efetuar um click na primeira linha do grid
' execcuta ordenação caso o grid não seja editável
Private Sub glfGrid_ClickOnPoint(ByVal Row As Integer, ByVal Col As Short, ByVal Botao As Short, ByRef Cancel As Boolean) Handles glfGrid.ClickOnPoint
'ch_id=tk15982: Método passa a checar se a tecla CTRL está pressionada, para realizar ordenação
' desta forma, permite selecionar diversas colunas.
Dim zzPrimeiraColuna As Short
Try
    If Col < 1 OrElse Col > TotalColunas Then Exit Sub
    ' tratar ordenação por grid
    If Row = 0 Then    ' header
        ' Sorting by header needs Ordenavel, and also either a read-only grid or
        ' PermiteOrdenarEditavel.
        If Ordenavel And (Not Editavel Or PermiteOrdenarEditavel) Then
            If glfDados.Count > 1000 Then
                VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
            End If
            ' The first visible column is saved and restored so horizontal scrolling survives the
            ' re-sort.
            zzPrimeiraColuna = glfGrid.FirstVisibleColumn
            ' chama o método que realiza ordenação, verificando se a tecla CTRL (17) está pressionada
            glfOrderBy = zzzAtualizaOrderBy(glfOrderBy, glfColunas(Col).Nome, GetKeyState(17) < 0)
            glfDados.OrderBy(glfOrderBy)
            Atualiza()
            glfDados.MoveFirst()
            If glfDados.Count > 0 Then
                ' força o grid a posicionar na primeira linha em seu modo de exibição default
                VB6Methods.DoEvents6()
                glfGrid.RowIndex = 6
                glfGrid.RowIndex = 1
            End If
            glfGrid.FirstVisibleColumn = zzPrimeiraColuna
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        End If
    Else
        ' Only the column's own Editavel flag is checked here. The column index is also used as
        ' the field index.
        If glfColunas(Col).Editavel And glfColunas(Col).TipoColuna = enuGridColumnType.enuColBoolean Then
            glfDados.Index = Row
            glfDados(Col).AsBoolean = Not glfDados(Col).AsBoolean
            glfGrid.Refresh(Row)
        End If
    End If
'--------------------------------------------------------------------------------
Catch ex As Exception
    ' Any error cancels the grid's default click handling.
    Cancel = True
    If supTrataErro(Err, "") Then Stop
End Try
End Sub

Private Sub glfGrid_CellDraw(ByVal Row As Integer, ByVal Col As Short, ByVal x As Single, ByVal y As Single, ByVal W As Single, ByVal h As Single, ByVal Context As Object) Handles glfGrid.CellDraw
Dim zzOrderBy() As typOrderBy
Dim zzPosicao As Short
Dim zzNomeColuna As String = ""
Dim zzImagem As Image
Dim zzOrdem As Short
Dim zzPosX As Single
Dim zzPosY As Single

Try
    ' necessário pois o evento CellDraw é disparado a cada início de execução com row e col = -1
    If Row = -1 And Col = -1 Then
        zzzAjustaLarguraColunas()
        Exit Sub
    End If

    If Row <> 0 Then Exit Sub
    If OrderBy = "" Then Exit Sub

    zzOrderBy = zzzRetornaListaOrderBy(OrderBy)
    zzNomeColuna = glfColunas(Col).Nome
    For zzPosicao = 1 To VB6ArrayMethods.UBound6(zzOrderBy, 1)
        If StrComp(zzOrderBy(zzPosicao).Nome, zzNomeColuna, CompareMethod.Text) = 0 Then
            ' zzOrdem is the column's 1-based position in the sort list; 0 means the column is not
            ' sorted.
            zzOrdem = zzPosicao
            Exit For
        End If
    Next
    If zzOrdem = 0 Then Exit Sub

    ' Right-aligned titles get the icon near the left edge; other titles get it near the right
    ' edge.
    If glfColunas(Col).AlinhamentoTitulo = SUGridAlignment.SUGridRight Then
        ' esquerda
        zzPosX = x + 30
    Else
        ' direita
        zzPosX = x + W - (180)
    End If

    If VB6ArrayMethods.UBound6(zzOrderBy, 1) > 1 Then
        ' mais de um campo de ordenação
        zzPosY = 30
    Else
        ' ordenação simples
        zzPosY = 90
    End If

    If zzOrderBy(zzOrdem).Desc Then
        zzImagem = My.Resources.bmpORDER_DESC
    Else
        zzImagem = My.Resources.bmpORDER_ASC
    End If

    Context.PaintPicture(zzImagem, zzPosX, zzPosY, , , , , , , VBRUN.RasterOpConstants.vbSrcAnd)

    If VB6ArrayMethods.UBound6(zzOrderBy, 1) > 1 Then
        With Context
            Using zzFonte As New Font("Verdana", 5.5)
                .PrintFont = zzFonte
                .CurrentX = zzPosX + 45
                .CurrentY = zzPosY + 60
                .Print(CStr(zzOrdem))
                .PrintFont = Nothing
            End Using
        End With
    End If
'--------------------------------------------------------------------------------
Catch ex As Exception
    If supTrataErro(Err, "") Then Stop
End Try
End Sub

Private Sub glfGrid_RowDelete(ByVal Row As Integer) Handles glfGrid.RowDelete
Dim zzCancel As Boolean
Try
    ' A delete that isn't allowed is ignored silently; nothing tells the grid it was refused.
    If Not PermiteExcluirRegistros Or Not Editavel Then
        Exit Sub
    End If
    ' The container is positioned on the row first, so the notifications and Delete act on it.
    glfDados.Index = Row
    ' A legacy callback object takes precedence over the AntesExcluir event. AntesExcluirExt is
    ' always raised afterwards and is the only step that can cancel the delete.
    If Not glfSubAntesExcluir Is Nothing Then
        zzzAntesExcluir()
    Else
        RaiseEvent AntesExcluir(Row)
    End If
    RaiseEvent AntesExcluirExt(Row, zzCancel)
    If zzCancel Then
        Exit Sub
    End If
    glfDados.Delete()
    ' caso o ambiente seja desktop e não existam mais registros, insere a primeira linha
    If supAmbienteDesktop() AndAlso glfDados.Count = 0 Then
        glfGrid_RowInsert(0)
    End If
    If Not glfSubDepoisExcluir Is Nothing Then
        zzzDepoisExcluir()
    Else
        RaiseEvent DepoisExcluir(Row)
    End If
    ' The renumbering runs after the DepoisExcluir handlers, so they still see the old numbers on
    ' later rows.
    zzzAtualizaCamposAutoIncrement()
    glfGrid.Rows = glfDados.Count
'--------------------------------------------------------------------------------
Catch ex As Exception
    If supTrataErro(Err, "") Then Stop
End Try
End Sub

Private Sub glfGrid_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles glfGrid.Fetch
Dim zzColuna As clsGridColumn
Dim zzValor As Object

Try
    If Col < 1 OrElse Col > TotalColunas Then
        Exit Sub
    End If
    zzColuna = glfColunas(Col)
    ' Hidden columns are skipped only on desktop; elsewhere their values are still fetched.
    If zzColuna.Visivel OrElse Not supAmbienteDesktop() Then
        ' A row beyond the record count leaves Value unchanged.
        If glfDados.Count < Row Then Exit Sub
        glfDados.Index = Row
        zzValor = glfDados.FieldByName(zzColuna.Nome).Value
        ' Empty and Null both display as an empty string.
        If VB6VariantMethods.IsEmpty6(zzValor) OrElse VB6VariantMethods.IsNull6(zzValor) Then
            Value = ""
        Else
            Value = CStr(zzValor)
        End If
    End If
'--------------------------------------------------------------------------------
Catch ex As Exception
    If supTrataErro(Err, "") Then Stop
End Try
End Sub

<Obsolete>
Private Sub glfGrid_FetchToolTip(ByVal Row As Integer, ByVal Col As Short, ByVal ColumnText As String, ByRef Value As String) Handles glfGrid.FetchToolTip
Dim zzColuna As clsGridColumn
Dim zzNome As String
Dim zzTexto As String

Try
    If Col < 1 OrElse Col > TotalColunas Then
        Exit Sub
    End If
    zzColuna = glfColunas(Col)
    If zzColuna.Visivel Then
        If Not zzColuna.funFetchToolTip Is Nothing Then
            zzNome = "funFetchToolTip" & zzColuna.Nome
            ' The legacy callback receives the row. An empty result keeps the grid's own tooltip.
            zzTexto = CStr(CallByName(zzColuna.funFetchToolTip, zzNome, CallType.Method, Row))
            If zzTexto <> "" Then
                Value = zzTexto
            End If
        Else
            RaiseEvent FetchToolTip(Row, Col, zzColuna.Nome, ColumnText, Value)
        End If
    End If
'--------------------------------------------------------------------------------
Catch ex As Exception
    If supTrataErro(Err, "") Then Stop
End Try
End Sub

Private Sub glfGrid_RowInsert(ByVal Row As Integer) Handles glfGrid.RowInsert
Dim zzCancel As Boolean
Try
    If Not PermiteInserirRegistros Or Not Editavel Then
        Exit Sub
    End If
    ' AntesInserir is the only point where an insert can be cancelled.
    RaiseEvent AntesInserir(Row, zzCancel)
    If zzCancel Then
        Exit Sub
    End If
    ' inclui registro
    glfDados.Insert()
    ' After Insert the new record is current, so only it gets auto-increment values.
    zzzCarregaCamposAutoIncrement()
    ' atualiza e posiciona
    glfGrid.Rows = glfDados.Count
    glfGrid.Refresh(0)
    ' chama função pós inserir
    If Not glfSubDepoisInserir Is Nothing Then
        zzzDepoisInserir()
    Else
        RaiseEvent DepoisInserir(Row)
    End If
'--------------------------------------------------------------------------------
Catch ex As Exception
    If supTrataErro(Err, "") Then Stop
End Try
End Sub

Private Sub glfGrid_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles glfGrid.KeyDown
If KeyCode = Keys.Space Then   ' verifica se foi barra de espaço
    ' age quando há tecla Shift/Ctrl pressionada ou quando a coluna atual não é editável pelo grid
    If Not (((Shift And 1) = 0) And ((Shift And 2) = 0)) OrElse Not glfGrid.Column(glfGrid.ColumnIndex).Editable Then
        Dim zzIndice As Short
        Dim zzLinha As Short
        zzLinha = glfGrid.RowIndex
        If zzLinha > 0 Then
            ' varre todas as colunas, verificando se é do tipo boolean
            For zzIndice = 1 To TotalColunas
                If glfColunas(zzIndice).Editavel And glfColunas(zzIndice).TipoColuna = enuGridColumnType.enuColBoolean Then
                    glfDados.Index = zzLinha
                    glfDados(zzIndice).AsBoolean = Not glfDados(zzIndice).AsBoolean
                    glfGrid.Refresh(zzLinha)
                End If
            Next
        End If
    End If
End If
End Sub

<Obsolete>
Private Sub glfGrid_CellValidate(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles glfGrid.CellValidate
Dim zzRetorno As Boolean
Dim zzColuna As clsGridColumn

Try
    zzColuna = glfColunas(Col)
    ' Hidden columns are never validated.
    If Not zzColuna.Visivel Then
        Exit Sub
    End If
    ' valida
    If Not zzColuna.subValidateCell Is Nothing Then
        ' posiciona o grid sob a linha em questão para possibilitar validações
        glfDados.Index = Row
        zzRetorno = zzzChamaValidateCell(zzColuna, Value)
        ' The callback returns True for a valid value, so its result is negated into a cancel
        ' flag. On success the value is written to the field and the row is refreshed.
        If zzzVerificaCancelamento(Col, Row, Not zzRetorno, zzColuna.Nome, Value) Then
            Cancel = True
            Exit Sub
        End If
    Else
        ' The handler's Cancel is passed straight through to the grid. When it is not cancelled,
        ' the value is written to the container.
        RaiseEvent ValidateCell(Row, Col, zzColuna.Nome, Value, Cancel)
        If zzzVerificaCancelamento(Col, Row, Cancel, zzColuna.Nome, Value) Then Exit Sub
    End If
    ' valida pós processo
    If Not zzColuna.subAfterValidateCell Is Nothing Then
        ' posiciona o grid sob a linha em questão para possibilitar validações
        glfDados.Index = Row
        zzRetorno = zzzChamaAfterValidateCell(zzColuna, Value)
        ' No column name is passed here, so the after-validation step never writes to the
        ' container.
        If zzzVerificaCancelamento(Col, Row, Not zzRetorno) Then
            Cancel = True
            Exit Sub
        End If
    Else
        RaiseEvent DepoisValidateCell(Row, Col, zzColuna.Nome, Value, Cancel)
        zzzVerificaCancelamento(Col, Row, Cancel)
    End If
'--------------------------------------------------------------------------------
Catch ex As Exception
    Cancel = True
    If supTrataErro(Err, "") Then Stop
End Try
End Sub

Private Sub zzzAjustaLarguraColunas()
Dim zzOrderBy() As typOrderBy
Dim zzIndice As Short
Dim zzIndiceColuna As Short
Dim zzColuna As clsGridColumn

If OrderBy = "" Then Exit Sub
zzOrderBy = zzzRetornaListaOrderBy(OrderBy)
For zzIndice = 1 To VB6ArrayMethods.UBound6(zzOrderBy, 1)
    zzIndiceColuna = zzzRetornaIndiceColuna(zzOrderBy(zzIndice).Nome, False)
    If zzIndiceColuna = 0 Then Continue For
    zzColuna = glfColunas(zzIndiceColuna)
    ' Sorted columns are widened to title length plus 2 to fit the sort icon. A 5-character title
    ' with width 6 becomes 7. The new width is stored in the column definition, so later rebuilds
    ' keep it.
    If VB6Methods.Len6(zzColuna.Titulo) + 2 > zzColuna.Largura Then
        zzColuna.Largura = VB6Methods.Len6(zzColuna.Titulo) + 2
        glfGrid.ColumnWidth(zzIndiceColuna) = zzColuna.Largura
    End If
Next
End Sub

Private Sub zzzAntesExcluir()
' The method name is the grid's Name followed by "subAntesExcluir", so the callback object must
' use that prefix; the other legacy callbacks use the same naming.
CallByName(glfSubAntesExcluir, glfGrid.Name & "subAntesExcluir", CallType.Method)
End Sub

Private Sub zzzAssociaValoresPadrao(ByVal parIndex As Short)
Dim zzValor As SUGridAlignment
' define alinhamento padrão
zzValor = SUGridAlignment.SUGridCenter
Select Case glfColunas(parIndex).TipoColuna
    Case enuGridColumnType.enuColString, enuGridColumnType.enuColTime, enuGridColumnType.enuColCombo
        zzValor = SUGridAlignment.SUGridLeft
    Case enuGridColumnType.enuColLong, enuGridColumnType.enuColCurrency
        zzValor = SUGridAlignment.SUGridRight
End Select
glfColunas(parIndex).AlinhamentoConteudo = zzValor
glfColunas(parIndex).AlinhamentoTitulo = SUGridAlignment.SUGridCenter
' define tamanho padrão
glfColunas(parIndex).Tamanho = VB6Methods.Len6(glfColunas(parIndex).Titulo)
' define decimais padrão
glfColunas(parIndex).Decimais = 0
' Currency columns default to 2 decimals; all other types default to 0.
If glfColunas(parIndex).TipoColuna = enuGridColumnType.enuColCurrency Then
    glfColunas(parIndex).Decimais = 2
End If
' define default de colunas obrigatórios e visíveis
glfColunas(parIndex).Obrigatorio = True
glfColunas(parIndex).Visivel = True
End Sub

Private Sub zzzAtualizaCamposAutoIncrement()
' This renumbers every record after a delete so the numbers stay 1..Count. It leaves the container
' past the last record.
glfDados.MoveFirst()
Do While Not glfDados.EOF
    zzzCarregaCamposAutoIncrement()
    glfDados.MoveNext()
Loop
End Sub

''' <summary>
''' Header click cycle. Without Ctrl, an unsorted column becomes the only key (ascending), an
''' ascending key becomes the only key (descending), and a descending key becomes the only key
''' (ascending). With Ctrl, an absent column is appended ascending, an ascending key turns
''' descending in place, and a descending key is dropped. Starting from "Nome", three Ctrl-clicks on
''' Valor give "Nome,Valor", then "Nome,Valor DESC", then "Nome".
''' </summary>
Private Function zzzAtualizaOrderBy(ByVal parOrderBy As String, ByVal parCampo As String, ByVal parCtrl As Boolean) As String
Dim zzOrderBy() As typOrderBy
Dim zzIndice As Short
Dim zzPosicao As Short
Dim zzRetorno As String
Dim zzOrderByFinal As String

zzOrderBy = zzzRetornaListaOrderBy(parOrderBy)
For zzIndice = 1 To VB6ArrayMethods.UBound6(zzOrderBy, 1)
    If StrComp(zzOrderBy(zzIndice).Nome, parCampo, CompareMethod.Text) = 0 Then
        zzPosicao = zzIndice
        Exit For
    End If
Next

zzOrderByFinal = ""

If parCtrl Then
    If zzPosicao = 0 Then
        ' adiciona coluna
        ReDim Preserve zzOrderBy(VB6ArrayMethods.UBound6(zzOrderBy, 1) + 1)
        zzOrderBy(VB6ArrayMethods.UBound6(zzOrderBy, 1)).Nome = parCampo
    ElseIf zzOrderBy(zzPosicao).Desc Then
        ' retira da ordenação
        zzOrderBy(zzPosicao).Nome = ""
    Else
        ' coloca como descendente
        zzOrderBy(zzPosicao).Desc = True
    End If
Else
    If zzPosicao = 0 Then
        ' inclui na ordenação
        ReDim zzOrderBy(1)
        zzOrderBy(1).Nome = parCampo
    ElseIf zzOrderBy(zzPosicao).Desc Then
        ' troca sentido de ordenação
        ReDim zzOrderBy(1)
        zzOrderBy(1).Nome = parCampo
        zzOrderBy(1).Desc = False
    Else
        ReDim zzOrderBy(1)
        zzOrderBy(1).Nome = parCampo
        zzOrderBy(1).Desc = True
    End If
End If
' monta a string de ordenação
For zzIndice = 1 To VB6ArrayMethods.UBound6(zzOrderBy, 1)
    zzRetorno = zzOrderBy(zzIndice).Nome
    If zzRetorno <> "" Then
        If zzOrderByFinal <> "" Then zzOrderByFinal = zzOrderByFinal & ","
        zzOrderByFinal = zzOrderByFinal & zzRetorno
        If zzOrderBy(zzIndice).Desc Then
            zzOrderByFinal = zzOrderByFinal & " DESC"
        End If
    End If
Next
zzzAtualizaOrderBy = zzOrderByFinal
End Function

Private Sub zzzCarregaCamposAutoIncrement()
Dim zzCampo As Short
For zzCampo = 1 To TotalColunas
    If glfColunas(zzCampo).AutoIncrementar Then
        ' The value is the container's current position, so an auto-increment column holds the
        ' record's row number. The column index doubles as the field index, which relies on
        ' columns and container fields sharing positions.
        glfDados(zzCampo).Value = glfDados.Index
    End If
Next
End Sub

<Obsolete>
Private Function zzzChamaAfterValidateCell(ByVal parColuna As clsGridColumn, ByRef parValor As String) As Boolean
Dim zzNomeFuncao As String
Dim zzValores() As Object

zzNomeFuncao = "subAfterValidateCell" & parColuna.Nome
zzValores = New Object() {parValor}
zzzChamaAfterValidateCell = supCallByName(parColuna.subAfterValidateCell, zzNomeFuncao, CallType.Method, zzValores)
parValor = zzValores(0)
End Function

<Obsolete>
Private Function zzzChamaValidateCell(ByVal parColuna As clsGridColumn, ByRef parValor As String) As Boolean
Dim zzNomeFuncao As String
Dim zzValores() As Object

' The callback object must expose a method named "subValidateCell" followed by the column name.
zzNomeFuncao = "subValidateCell" & parColuna.Nome
' The value is passed in an array and read back after the call, so any change held there returns
' to the caller.
zzValores = New Object() {parValor}
zzzChamaValidateCell = supCallByName(parColuna.subValidateCell, zzNomeFuncao, CallType.Method, zzValores)
parValor = zzValores(0)
End Function

Private Sub zzzDepoisExcluir()
CallByName(glfSubDepoisExcluir, glfGrid.Name & "subDepoisExcluir", CallType.Method)
End Sub

Private Sub zzzDepoisInserir()
CallByName(glfSubDepoisInserir, glfGrid.Name & "subDepoisInserir", CallType.Method)
End Sub

Private Function zzzRetornaIndiceColuna(ByVal parNome As String, ByVal parExibeMensagem As Boolean) As Short
Dim zzIndice As Short
For zzIndice = 1 To TotalColunas
    ' Names match without regard to case. A missing name returns 0, and shows a message only when
    ' parExibeMensagem is set.
    If UCase(glfColunas(zzIndice).Nome) = UCase(parNome) Then
        zzzRetornaIndiceColuna = zzIndice
        Exit Function
    End If
Next
If parExibeMensagem Then
    supSMsgBox("cGridData : Coluna " & parNome & " não encontrada!", vbInformation)
End If
zzzRetornaIndiceColuna = 0
End Function

Private Function zzzRetornaListaOrderBy(ByVal parOrderBy As String) As typOrderBy()
Dim zzColunas() As String
Dim zzIndice As Short
Dim zzListaOrderBy() As typOrderBy
Dim zzNome As String

zzColunas = VB6Methods.Split6(parOrderBy, ",", -1, CompareMethod.Binary)
' The list is 1-based with slot 0 unused, so it gets one more slot than the 0-based split result.
' For "Nome,Valor DESC" the split has upper bound 1, the list has upper bound 2, entry 1 is Nome
' ascending and entry 2 is Valor descending.
ReDim zzListaOrderBy(VB6ArrayMethods.UBound6(zzColunas, 1) + 1)
For zzIndice = 1 To VB6ArrayMethods.UBound6(zzListaOrderBy, 1)
    zzNome = Trim(zzColunas(zzIndice - 1))
    ' The suffix match ignores case and needs the leading space, so "Valor desc" is read as
    ' descending. A name that merely ends in the letters "desc" is left as it is.
    If StrComp(Right(zzNome, 5), " DESC", CompareMethod.Text) = 0 Then
        zzListaOrderBy(zzIndice).Desc = True
        zzNome = Trim(Left(zzNome, VB6Methods.Len6(zzNome) - 5))
    End If
    zzListaOrderBy(zzIndice).Nome = zzNome
Next
zzzRetornaListaOrderBy = zzListaOrderBy
End Function

Private Function zzzVerificaCancelamento(ByVal parColuna As Short, ByVal parLinha As Integer, ByVal parCancela As Boolean, Optional ByVal parNomeColuna As String = "", Optional ByRef parValor As String = "") As Boolean
' Ao cancelar o botão de alteração é atribuido vazio "" ao parâmetro Value
If Not parCancela Then
    glfDados.Index = parLinha
    If parNomeColuna <> "" Then
        ' This is the only place a validated value reaches the container.
        glfDados.FieldByName(parNomeColuna).Value = parValor
        ' força o model do grid a ser atualizado com o log q foi carregado no grid.
        ' sem este comando o model fica "cego" e com valor nulo
        glfGrid.Refresh(parLinha)
    End If
    zzzVerificaCancelamento = False
Else
    ' On cancel, focus goes back to the column and the ByRef value is cleared, which also clears
    ' the caller's Value.
    glfGrid.ColumnIndex = parColuna
    parValor = ""
    zzzVerificaCancelamento = True
End If
End Function

''' <summary>
''' Class_Initialize_VB6 sizes the column array to slot 0 only, so TotalColunas starts at 0.
''' </summary>
Public Sub New()
Class_Initialize_VB6()
End Sub

End Class
