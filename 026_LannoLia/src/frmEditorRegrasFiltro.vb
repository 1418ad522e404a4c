' Lets the user edit a list of filter conditions in a virtual grid and, on confirmation, writes
' them back into the caller's collection. The caller assigns Filtros and Campos before calling
' MostraJanela, because Form_Load copies the filters into the working array glfCondicoes and fills
' the column-1 value list from the fields. The grid holds no data of its own: Fetch reads each
' cell from glfCondicoes and CellValidate writes it back. RowInsert and RowDelete resize the array
' and then reset the grid's row count. The Consulta button sets glfExecutaFiltro and unloads the
' form, which lets MostraJanela rebuild the filter collection.
Imports VBLibrary

Friend Class frmEditorRegrasFiltro

    '==================================================================================================
    ' Módulo de Declarações

    Private glfCampos As Collection
    Private glfChamada As VB6Node
    ''' <summary>
    ''' Working copy of the conditions, indexed from 1 so that the array index equals the grid row;
    ''' element 0 is never filled. Each resize is followed by copying the upper bound into
    ''' trgFiltroRegras.Rows.
    ''' </summary>
    Private glfCondicoes() As clsCondicao
    ''' <summary>
    ''' Set only by the Consulta button, so closing the form any other way leaves it False.
    ''' </summary>
    Private glfExecutaFiltro As Boolean
    ''' <summary>
    ''' The caller's own collection; MostraJanela empties and refills it in place when the user
    ''' confirms.
    ''' </summary>
    Private glfFiltros As Collection
    Private glfRegra() As String

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    ''' <summary>
    ''' Returns True only when the user confirmed with Consulta; in that case glfFiltros has been
    ''' replaced by the non-blank rows of the grid.
    ''' </summary>
    Friend Function MostraJanela() As Boolean

        glfExecutaFiltro = False

        ' Modal show: this call does not return until the form is unloaded.
        Me.Show(1, Nothing)
        If glfExecutaFiltro Then

            ' Removes from the end because removing by index shifts later items down, so a forward
            ' loop would skip items.
            For lngCont As Short = glfFiltros.Count To 1 Step -1
                glfFiltros.Remove(lngCont)
            Next lngCont
            For lngCont As Short = 1 To VB6ArrayMethods.UBound6(glfCondicoes, 1)
                ' A row is kept if any of Campo, Operador or Valor is non-empty; Descricao alone
                ' does not count. For example, rows (blank) and (Campo="x") yield one filter. The
                ' clsCondicao objects themselves are added.
                If glfCondicoes(lngCont).Campo <> "" Or glfCondicoes(lngCont).Operador <> "" Or glfCondicoes(lngCont).Valor <> "" Then
                    glfFiltros.Add(glfCondicoes(lngCont))
                End If
            Next lngCont
        End If

        MostraJanela = glfExecutaFiltro

        ' The next Form_Load rebuilds the working array from glfFiltros, so nothing carries over
        ' from this session.
        VB6ArrayMethods.Erase6(glfCondicoes)

    End Function

    Friend WriteOnly Property Filtros As Collection
        Set(ByVal Value As Collection)
            glfFiltros = Value
        End Set
    End Property

    Friend Property Campos() As Collection
        Get
            Campos = glfCampos
        End Get
        Set(ByVal Value As Collection)
            glfCampos = Value
        End Set
    End Property

    Friend Property Chamada() As VB6Node
        Get
            Chamada = glfChamada
        End Get
        Set(ByVal Value As VB6Node)
            glfChamada = Value
        End Set
    End Property

    Friend ReadOnly Property Regra As Object
        Get
            Regra = VB6Support.CloneArray6(Of String)(glfRegra, False)
        End Get
    End Property

    Private Sub Form_Load() Handles MyBase.Load
        Dim objItem As Object

        Try
            '------------------------------------------------------------------------------------------------------------------

            supAtribuiIcone(Me)
            supCentralizaForm(Me)

            zzzInicializaGrid(True)
            ' With three incoming filters the array is ReDim'd to 3, so the grid shows rows 1 to
            ' 3.
            Me.trgFiltroRegras.Rows = VB6ArrayMethods.UBound6(Me.glfCondicoes, 1)

            ' The value list belongs to column 1, the field column. Entry 1 is the fixed rule-name
            ' entry and each field in glfCampos follows in order, so four fields give a VListCount
            ' of 5.
            Me.trgFiltroRegras.VListColumn = 1
            Me.trgFiltroRegras.VListStyle = 17
            Me.trgFiltroRegras.VListCount = 0

            With Me.trgFiltroRegras
                Me.trgFiltroRegras.VListCount = Me.trgFiltroRegras.VListCount + 1
                .VListData(Me.trgFiltroRegras.VListCount) = "nmRegra"
                .VListText(Me.trgFiltroRegras.VListCount) = "Nome da Regra"
            End With

            ' Late-bound: each item in glfCampos must expose Campo and Descricao.
            For Each objItem In glfCampos
                With Me.trgFiltroRegras
                    Me.trgFiltroRegras.VListCount = Me.trgFiltroRegras.VListCount + 1
                    .VListData(Me.trgFiltroRegras.VListCount) = objItem.Campo
                    .VListText(Me.trgFiltroRegras.VListCount) = objItem.Descricao
                End With
            Next

            '------------------------------------------------------------------------------------------------------------------
        Catch ex As Exception
            ' When supTrataErro returns True, execution halts at Stop.
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub


    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta

        ' Only this handler sets the flag that makes MostraJanela write the conditions back.
        glfExecutaFiltro = True
        VB6Methods.Unload6(Me)

    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        ' Discards every edit and leaves one blank row; glfFiltros is untouched until Consulta.
        Me.trgFiltroRegras.Clear()

        supVoltaCampo(sbbButtonBar)

        VB6ArrayMethods.Erase6(glfCondicoes)
        zzzInicializaGrid()

    End Sub

    Private Sub trgFiltroRegras_RowDelete(ByVal Row As Integer) Handles trgFiltroRegras.RowDelete
        Try
            '------------------------------------------------------------------------------------------------------------------

            Dim intCont As Short

            ' Shifts by value from the grid's current RowIndex, not from the Row argument. With 3
            ' rows and RowIndex 1, rows 2 and 3 move to 1 and 2, and the ReDim below drops element
            ' 3. With RowIndex 0 nothing moves and only the last element is cut.
            If Me.trgFiltroRegras.RowIndex > 0 Then
                For intCont = Me.trgFiltroRegras.RowIndex + 1 To Me.trgFiltroRegras.Rows
                    glfCondicoes(intCont - 1).Campo = glfCondicoes(intCont).Campo
                    glfCondicoes(intCont - 1).Operador = glfCondicoes(intCont).Operador
                    glfCondicoes(intCont - 1).Valor = glfCondicoes(intCont).Valor
                    glfCondicoes(intCont - 1).Descricao = glfCondicoes(intCont).Descricao
                Next

            End If

            ReDim Preserve glfCondicoes(VB6ArrayMethods.UBound6(glfCondicoes, 1) - 1)

            ' Deleting the only row leaves upper bound 0, so a blank row is appended at once and
            ' the grid never becomes empty.
            If VB6ArrayMethods.UBound6(glfCondicoes, 1) = 0 Then
                Call Me.trgFiltroRegras_RowInsert(1)
            Else
                Me.trgFiltroRegras.Rows = VB6ArrayMethods.UBound6(glfCondicoes, 1)
            End If

            '------------------------------------------------------------------------------------------------------------------
        Catch ex As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Rows past the array's end, or columns other than 1 to 3, leave Value as the grid passed it.
    ''' </summary>
    Private Sub trgFiltroRegras_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles trgFiltroRegras.Fetch
        Try
            '------------------------------------------------------------------------------------------------------------------

            If Row > VB6ArrayMethods.UBound6(glfCondicoes, 1) Then Exit Sub

            Select Case Col
                Case 1
                    Value = glfCondicoes(Row).Campo
                Case 2
                    Value = glfCondicoes(Row).Operador
                Case 3
                    Value = glfCondicoes(Row).Valor
            End Select

            '------------------------------------------------------------------------------------------------------------------
        Catch ex As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Always appends a fresh blank condition at the end, whatever Row is passed.
    ''' </summary>
    Private Sub trgFiltroRegras_RowInsert(ByVal Row As Integer) Handles trgFiltroRegras.RowInsert
        Try
            '------------------------------------------------------------------------------------------------------------------

            ReDim Preserve glfCondicoes(VB6ArrayMethods.UBound6(glfCondicoes, 1) + 1)

            glfCondicoes(VB6ArrayMethods.UBound6(glfCondicoes, 1)) = New clsCondicao()

            Me.trgFiltroRegras.Rows = VB6ArrayMethods.UBound6(glfCondicoes, 1)

            '------------------------------------------------------------------------------------------------------------------
        Catch ex As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Stores each accepted edit in the working array, which is where Fetch and MostraJanela read
    ''' it.
    ''' </summary>
    Private Sub trgFiltroRegras_CellValidate(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgFiltroRegras.CellValidate
        Try
            '------------------------------------------------------------------------------------------------------------------

            Select Case Col
                Case 1
                    glfCondicoes(Row).Campo = Value
                    ' Keeps the display text of the chosen field with the condition, taken from
                    ' the column-1 value list.
                    glfCondicoes(Row).Descricao = zzzVListText(Col, Value)
                Case 2
                    glfCondicoes(Row).Operador = Value
                Case 3
                    glfCondicoes(Row).Valor = Value

            End Select

            '------------------------------------------------------------------------------------------------------------------
        Catch ex As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

    ''' <summary>
    ''' From Form_Load with filters present, it loads them; otherwise, including Limpa, it starts
    ''' with a single blank row.
    ''' </summary>
    Private Sub zzzInicializaGrid(Optional ByVal parFormLoad As Boolean = False)
        Try
            '------------------------------------------------------------------------------------------------------------------

            If glfFiltros.Count > 0 And parFormLoad Then
                ReDim glfCondicoes(glfFiltros.Count)
                For lngCont As Short = 1 To glfFiltros.Count
                    ' Copies field by field into new objects, so grid edits do not touch the
                    ' caller's filter objects unless the user confirms.
                    glfCondicoes(lngCont) = New clsCondicao()
                    glfCondicoes(lngCont).Campo = glfFiltros(lngCont).Campo
                    glfCondicoes(lngCont).Operador = glfFiltros(lngCont).Operador
                    glfCondicoes(lngCont).Valor = glfFiltros(lngCont).Valor
                    glfCondicoes(lngCont).Descricao = glfFiltros(lngCont).Descricao
                Next lngCont
            Else
                ReDim glfCondicoes(1)
                glfCondicoes(VB6ArrayMethods.UBound6(glfCondicoes, 1)) = New clsCondicao()
            End If

            Me.trgFiltroRegras.Rows = VB6ArrayMethods.UBound6(glfCondicoes, 1)

            '------------------------------------------------------------------------------------------------------------------
        Catch ex As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Scans the value list of the given column for the entry whose data equals parData and returns
    ''' its text. It returns Nothing when no entry matches. It also switches VListColumn to
    ''' parColuna.
    ''' </summary>
    Private Function zzzVListText(ByVal parColuna As Short, ByVal parData As String) As String

        Dim intCont As Short

        Me.trgFiltroRegras.VListColumn = parColuna

        For intCont = 1 To Me.trgFiltroRegras.VListCount
            If Me.trgFiltroRegras.VListData(intCont) = parData Then
                zzzVListText = Me.trgFiltroRegras.VListText(intCont)
                Exit For
            End If
        Next

    End Function



End Class
