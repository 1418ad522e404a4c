' Displays the outcome of a batch process generation in a read-only grid and two count labels. The
' constructor first defines the grid's columns through GridResultado and then loads one row per
' certificate of each returned process, so column setup must come before the data is loaded. A
' hidden EXCECAO column carries each process's error text. The fetch-attributes handler reads it
' to recolour failed rows, and the double-click handler shows it in a message box. Both handlers
' move the shared data cursor to their row before reading.
Option Explicit On
Option Strict On

Imports IXRORA.Controlador
Imports LannoLia

Public Class frmGeracaoProcessosEmLoteResultado

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    ''' <summary>
    ''' Creates the grid helper on first read, so MontaGrid needs no prior setup; the event handlers
    ''' read the backing field directly and so rely on the constructor having already gone through
    ''' this property.
    ''' </summary>
    Public Property GridResultado As clsGridData

        Get

            If (Me._gridResultado Is Nothing) Then
                Me._gridResultado = New clsGridData()
            End If

            Return Me._gridResultado
        End Get

        Set(value As clsGridData)
            Me._gridResultado = value
        End Set
    End Property

    Private _gridResultado As clsGridData

    ''' <summary>
    ''' Shows the processes generated in a batch (frmGeracaoProcessosEmLote): the grid's columns,
    ''' then one row per process.
    ''' </summary>
    Public Sub New(ByVal pListaRetornoGeracaoProcessos As IEnumerable(Of DTORetornoGeracaoProcessoEmLote))
        MyBase.New()
        ' Columns must exist before MostraResultado inserts rows, because it looks up fields by
        ' these column names.
        MontaGrid()
        MostraResultado(pListaRetornoGeracaoProcessos)
    End Sub

    Private Sub frmGeracaoProcessosEmLoteResultado_Load() Handles MyBase.Load
        supCentralizaForm(Me)
    End Sub

    Private Sub tgrCDAsImportadas_FetchAttributes(ByVal Status As PrilaLio.SUGridCellStatusFlags, ByVal NotUsed As Short, ByVal Row As Integer, ByVal Col As Short, _
                                                  ByRef FgColor As Integer, ByRef BgColor As Integer, ByRef FontStyle As PrilaLio.SUGridFontStyle) _
                                                  Handles tgrCDAsImportadas.FetchAttributes

        With Me._gridResultado

            ' Moves the shared data cursor to the row being drawn, so the field read below belongs
            ' to that row.
            .Dados.Index = Row

            ' Any non-blank exception text marks the row as failed and changes only its foreground
            ' colour; other rows keep the colours passed in.
            If (Not String.IsNullOrWhiteSpace(.Dados.FieldByName("EXCECAO").AsString)) Then
                FgColor = 170
            End If

        End With
    End Sub

    Private Sub tgrCDAsImportadas_DblClick() Handles tgrCDAsImportadas.DblClick

        Dim strExcecao As String

        With Me._gridResultado

            ' Aligns the data cursor with the grid's current row before reading; rows without
            ' exception text show no message.
            .Dados.Index = Me.tgrCDAsImportadas.RowIndex

            strExcecao = .Dados.FieldByName("EXCECAO").AsString

            If (Not String.IsNullOrWhiteSpace(strExcecao)) Then

                Call supSMsgBox(strExcecao, vbInformation Or vbOKOnly)

            End If

        End With
    End Sub

#Region "Métodos Privados"

    Private Sub MontaGrid()

        With Me.GridResultado

            .Grid = Me.tgrCDAsImportadas
            ' Rows are for viewing only, with no insert, delete or edit from the grid.
            .PermiteExcluirRegistros = False
            .PermiteInserirRegistros = False
            .Editavel = False

            Call .AdicionaColuna("PROCESSO", enuGridColumnType.enuColLong, "Nr. Processo")
            Call .AdicionaColuna("ANO", enuGridColumnType.enuColLong, "Ano Certidão")
            Call .AdicionaColuna("NUMERO", enuGridColumnType.enuColLong, "Nr. Certidão")
            Call .AdicionaColuna("EXCECAO", enuGridColumnType.enuColString, "EXCECAO")

            With .ColunaPorNome("PROCESSO")
                .Tamanho = 16
                .AlinhamentoTitulo = PrilaLio.SUGridAlignment.Center
                .AlinhamentoConteudo = PrilaLio.SUGridAlignment.Center
            End With

            With .ColunaPorNome("ANO")
                .Tamanho = 16
                .AlinhamentoTitulo = PrilaLio.SUGridAlignment.Center
                .AlinhamentoConteudo = PrilaLio.SUGridAlignment.Center
            End With

            With .ColunaPorNome("NUMERO")
                .Tamanho = 16
                .AlinhamentoTitulo = PrilaLio.SUGridAlignment.Center
                .AlinhamentoConteudo = PrilaLio.SUGridAlignment.Center
            End With

            ' Hidden, yet filled for every row so the colouring and double-click handlers can read
            ' it.
            With .ColunaPorNome("EXCECAO")
                .Visivel = False
                .AlinhamentoTitulo = PrilaLio.SUGridAlignment.Left
                .AlinhamentoConteudo = PrilaLio.SUGridAlignment.Left
            End With

            .MontaGrid()
        End With
    End Sub

    Private Sub MostraResultado(ByVal pListaRetornoGeracaoProcessos As IEnumerable(Of DTORetornoGeracaoProcessoEmLote))

        Dim intQtdProcessosCriadosComSucesso As Integer = 0
        Dim intQtdProcessosCriadosComFalhas As Integer = 0

        With Me.GridResultado

            ' Clears earlier rows so that data from a previous load doesn't stay behind.
            Call .Dados.DeleteAll()
            .Grid = Me.tgrCDAsImportadas

            ' Ordering by Not HasException sorts the key False first, so failed processes list
            ' before successful ones; for results ok, failed, ok, the failed one is on top.
            For Each objRetornoGeracaoProcessos In pListaRetornoGeracaoProcessos.OrderBy(Function(x) Not x.HasException)

                ' Counts are per process, not per row: a process with three certificates adds
                ' three rows but one to its count, and one with no certificates is counted yet
                ' adds no rows.
                If (objRetornoGeracaoProcessos.HasException) Then
                    intQtdProcessosCriadosComFalhas += 1
                Else
                    intQtdProcessosCriadosComSucesso += 1
                End If

                With .Dados

                    For Each objCertidao In objRetornoGeracaoProcessos.Certidoes

                        Call .Insert()

                        .FieldByName("PROCESSO").AsInteger = objRetornoGeracaoProcessos.CodigoProcesso
                        .FieldByName("ANO").AsInteger = CInt(objCertidao.Ano)
                        .FieldByName("NUMERO").AsInteger = objCertidao.Numero
                        ' The process's exception text is repeated on each of its certificate
                        ' rows, so every row of a failed process is coloured and can show the
                        ' message.
                        .FieldByName("EXCECAO").AsString = objRetornoGeracaoProcessos.Excecao

                    Next

                End With

            Next

            Call .Atualiza()

            .Grid.RowIndex = 1

            Me.lblOcorrenciaSucesso.Text = String.Format("Processos gerados com sucesso: {0}", intQtdProcessosCriadosComSucesso)
            Me.lblOcorrenciaFalha.Text = String.Format("Processos com falha: {0}", intQtdProcessosCriadosComFalhas)


        End With
    End Sub

#End Region

End Class
