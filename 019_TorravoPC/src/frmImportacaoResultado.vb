' Lists the outcome of a batch of CDA operations in a read-only grid. The constructor first
' defines the grid's columns, then fills one row per DTO and counts rows with a non-blank Excecao
' as failures and all other rows as successes. The hidden EXCECAO column keeps each row's
' exception text. The FetchAttributes handler uses it to colour that row, and a double-click shows
' the text. Both handlers read the `_gridResultado` field directly and move its `Dados` index to
' the row, so they rely on the constructor having already created the field through GridResultado.
Imports IXRORA.Controlador
Imports TORRAVO.Utils
Imports LannoLia
Imports PrilaLio

Public Class frmImportacaoResultado
    ''' <summary>
    ''' Backing field for GridResultado, which creates it on first access. The event handlers use
    ''' this field without that check.
    ''' </summary>
    Private _gridResultado As clsGridData

    ''' <summary>
    ''' Shows the result of importing or removing CDAs (frmImportacaoCDA, frmConsultaCDA): the grid's
    ''' columns, then one row per certificate and the success and failure counts.
    ''' </summary>
    Public Sub New(ByVal parListaCDA As IEnumerable(Of DTOImportacaoCDA))
        MyBase.New()
        ' The column names registered here are the field names that MostraResultado writes to, so
        ' this call has to come first.
        MontaGrid()
        MostraResultado(parListaCDA)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    Public Property GridResultado() As clsGridData
        Get
            If (_gridResultado Is Nothing) Then
                _gridResultado = New clsGridData()
            End If
            Return _gridResultado
        End Get
        Set(ByVal Value As clsGridData)
            _gridResultado = Value
        End Set
    End Property

    Private Sub frmImportacaoResultado_Load() Handles MyBase.Load
        supCentralizaForm(Me)
    End Sub

    Private Sub tgrCDAsImportadas_FetchAttributes(Status As PrilaLio.SUGridCellStatusFlags, NotUsed As Short, Row As Integer, Col As Short, ByRef FgColor As Integer, ByRef BgColor As Integer, ByRef FontStyle As PrilaLio.SUGridFontStyle) Handles tgrCDAsImportadas.FetchAttributes
        ' Positions the current record on the row being painted, so the FieldByName read below
        ' returns that row's value.
        _gridResultado.Dados.Index = Row
        If Not String.IsNullOrWhiteSpace(_gridResultado.Dados.FieldByName("EXCECAO").AsString) Then
            ' Rows whose exception text is blank or whitespace keep the colour passed in. Only
            ' rows with real text get 170.
            FgColor = 170
        End If
    End Sub

    Private Sub tgrCDAsImportadas_DblClick() Handles tgrCDAsImportadas.DblClick
        ' Uses the grid's current row. When the exception text is whitespace-only, nothing is
        ' shown, which matches how MostraResultado counts the row as a success.
        _gridResultado.Dados.Index = tgrCDAsImportadas.RowIndex
        If Not String.IsNullOrWhiteSpace(_gridResultado.Dados.FieldByName("EXCECAO").AsString) Then
            supSMsgBox(_gridResultado.Dados.FieldByName("EXCECAO").AsString, MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub MontaGrid()

        Me.GridResultado.Grid = Me.tgrCDAsImportadas

        Me.GridResultado.PermiteExcluirRegistros = False
        Me.GridResultado.PermiteInserirRegistros = False
        Me.GridResultado.Editavel = False

        Me.GridResultado.AdicionaColuna("ANO", enuGridColumnType.enuColLong, "Ano")
        Me.GridResultado.AdicionaColuna("NUMERO", enuGridColumnType.enuColLong, "Nr. Certidão")
        Me.GridResultado.AdicionaColuna("NOME", enuGridColumnType.enuColString, "Proprietário/Razão Social")
        Me.GridResultado.AdicionaColuna("VALOR_TOTAL", enuGridColumnType.enuColCurrency, "Valor")
        Me.GridResultado.AdicionaColuna("EXCECAO", enuGridColumnType.enuColString, "EXCECAO")

        With Me.GridResultado.ColunaPorNome("ANO")
            .Tamanho = 6
            .AlinhamentoTitulo = SUGridAlignment.Center
            .AlinhamentoConteudo = SUGridAlignment.Center
        End With

        With Me.GridResultado.ColunaPorNome("NUMERO")
            .Tamanho = 13
            .AlinhamentoTitulo = SUGridAlignment.Center
            .AlinhamentoConteudo = SUGridAlignment.Center
        End With

        With Me.GridResultado.ColunaPorNome("NOME")
            .Tamanho = 60
            .AlinhamentoTitulo = SUGridAlignment.Left
            .AlinhamentoConteudo = SUGridAlignment.Left
        End With

        With Me.GridResultado.ColunaPorNome("VALOR_TOTAL")
            .Tamanho = 12
            .AlinhamentoTitulo = SUGridAlignment.Center
            .AlinhamentoConteudo = SUGridAlignment.Center
        End With

        With Me.GridResultado.ColunaPorNome("EXCECAO")
            .Visivel = False
            .AlinhamentoTitulo = SUGridAlignment.Center
            .AlinhamentoConteudo = SUGridAlignment.Center
        End With

        ' Builds the grid only after every column has been added and configured.
        Me.GridResultado.MontaGrid()

    End Sub

    Private Sub MostraResultado(ListaCDAContract As IEnumerable(Of DTOImportacaoCDA))

        Dim sucesso As Integer = 0
        Dim falha As Integer = 0

        ' Clears earlier rows so the grid shows only this list.
        Me.GridResultado.Dados.DeleteAll()

        Me.GridResultado.Grid = Me.tgrCDAsImportadas

        ' An empty list leaves the grid empty and both counts at 0. A Nothing list throws at this
        ' For Each.
        For Each cdaContract As DTOImportacaoCDA In ListaCDAContract

            ' Example: three DTOs, one with Excecao "Timeout" and two with blank Excecao, give
            ' sucesso 2 and falha 1.
            If Not String.IsNullOrWhiteSpace(cdaContract.Excecao) Then
                falha = falha + 1
            Else
                sucesso = sucesso + 1
            End If

            ' Insert adds a new record, and the FieldByName assignments that follow fill that
            ' record.
            Me.GridResultado.Dados.Insert()

            Me.GridResultado.Dados.FieldByName("ANO").AsInteger = cdaContract.Ano
            Me.GridResultado.Dados.FieldByName("NUMERO").AsInteger = cdaContract.Numero
            Me.GridResultado.Dados.FieldByName("NOME").AsString = cdaContract.Nome
            Me.GridResultado.Dados.FieldByName("VALOR_TOTAL").AsCurrency = cdaContract.Valor
            Me.GridResultado.Dados.FieldByName("EXCECAO").AsString = cdaContract.Excecao

        Next

        Me.GridResultado.Atualiza()
        ' Refreshes the grid once after all inserts, then sets its row index to 1.
        Me.GridResultado.Grid.RowIndex = 1

        lblOcorrenciaSucesso.Text = String.Format("Certidões de Dívida Ativa processadas com sucesso: {0}", sucesso)
        lblOcorrenciaFalha.Text = String.Format("Certidões de Dívida Ativa processadas com falha: {0}", falha)

    End Sub

End Class
