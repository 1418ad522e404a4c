Imports PrilaLio

Public Module modSUGRID
	Public glbErroValidate As Short

	''' <summary>
	''' Tag holds the row index as text, the same value supTGPosicionaUltimaLinha stores before
	''' moving.
	''' </summary>
	Public Sub supTGCellChange(ByVal parTrueGrid As ISUGrid)
		'*****************************************************************************
		'Descricao: Indica se ocorreu mudança de célula.
		'*****************************************************************************
		'Guarda a linha atual

		parTrueGrid.Tag = CStr(parTrueGrid.RowIndex)

	End Sub

	''' <summary>
	''' Only a grid with rows that sits on row 0 is moved. An empty grid, or one on any other row,
	''' keeps its position.
	''' </summary>
	Public Sub supTGGotFocus(ByVal parTrueGrid As ISUGrid)
		'*****************************************************************************
		'Descricao: Ao receber o foco, caso a primeira linha esteja ativa, ela é
		'verificada e posteriormente liberada para edição.
		'*****************************************************************************
		'Verifica se o controle possui valores e se está posicionado na primeira
		'linha

		If parTrueGrid.Rows > 0 AndAlso parTrueGrid.RowIndex = 0 Then

			supTGPosicionaUltimaLinha(parTrueGrid)

		End If

	End Sub
	<Obsolete>
	Public Sub supTGInicializaCabecalho(ByVal parTrueGrid As Object)
		'*****************************************************************************
		'Descricao: Inicializa as propriedades do cabecalho do controle
		'*****************************************************************************

	End Sub
	Public Sub supTGItemSelect(ByVal parTrueGrid As ISUGrid)
		' Replaces the text of the current cell with glbItemSelect.
		parTrueGrid.ColumnText(parTrueGrid.ColumnIndex) = glbItemSelect
	End Sub

	<Obsolete>
	Public Function supTGKeyDown(ByVal parTrueGrid As Object, ByRef KeyCode As Short,
							 ByRef Shift As Short) As Short

		'*****************************************************************************
		'Descricao: Verifica quais teclas estão sendo pressionadas
		'*****************************************************************************
		'Retorno da Funcao

		Return Nothing

	End Function
	<Obsolete>
	Public Sub supTGKeyPress(ByVal parTrueGrid As Object, ByRef KeyAscii As Short)
		'*****************************************************************************
		'Descricao: Verifica quais Teclas estao sendo digitada no momento
		'*****************************************************************************

	End Sub
	''' <summary>
	''' The body is empty, so this always returns 0.
	''' </summary>
	<Obsolete>
	Public Function supTGLostFocus(ByVal parTrueGrid As Object) As Short
		'*****************************************************************************
		'Descricao: Ao perder o foco, fornece um ultimo determinado estado
		'retornando uma condicao apropriada. O controle guarda como ultimo foco
		'a posicao na ultima linha, caso isso seja detectado o evento grava a
		'informacao e altera a condicao.
		'*****************************************************************************
	End Function
	''' <summary>
	''' The old row index is written to Tag before RowIndex moves, so Tag keeps the row active
	''' before the jump.
	''' </summary>
	Public Sub supTGPosicionaUltimaLinha(ByVal parTrueGrid As ISUGrid)
		'*****************************************************************************
		'Descricao: Posiciona o controle na última linha
		'*****************************************************************************

		parTrueGrid.Tag = CStr(parTrueGrid.RowIndex)
		parTrueGrid.RowIndex = parTrueGrid.Rows
		' When no column is editable, ColumnIndex becomes 0.
		parTrueGrid.ColumnIndex = supTGRetornaPrimeiraColunaEditavel(parTrueGrid)

	End Sub
	Public Function supTGRetornaPreviaColunaEditavel(ByVal parTrueGrid As ISUGrid) As Short
		'----------------------------------------------------------
		'Verifica qual é a coluna anterior e habilitada na grade
		'----------------------------------------------------------
		For setColumn As Integer = parTrueGrid.ColumnIndex - 1 To 1 Step -1
			If parTrueGrid.Column(setColumn).Editable Then _
			Return setColumn
		Next
		' No earlier editable column returns 0, the Short default. Column 0 is never scanned, so 0
		' always means none found. With ColumnIndex 3 and only column 1 editable, the result is 1.
		Return Nothing
	End Function
	Public Function supTGRetornaPrimeiraColunaEditavel(ByVal parTrueGrid As ISUGrid) As Short

		'*****************************************************************************
		'Descricao: Verifica qual é a primeira coluna habilitada na grade
		'*****************************************************************************
		For setColumn As Integer = 1 To parTrueGrid.Columns
			If parTrueGrid.Column(setColumn).Editable Then _
			Return setColumn
		Next
		' Columns 1 through Columns are checked, inclusive. A result of 0 means none is editable.
		Return Nothing
	End Function
	Public Function supTGRetornaProximaColunaEditavel(ByVal parTrueGrid As ISUGrid) As Short
		'*****************************************************************************
		'Descricao: Verifica qual é a próxima coluna habilitada na grade
		'*****************************************************************************
		For setColumn As Integer = parTrueGrid.ColumnIndex + 1 To parTrueGrid.Columns
			If parTrueGrid.Column(setColumn).Editable Then _
			Return setColumn
		Next
		' Returns 0 when no editable column follows, including when ColumnIndex already equals
		' Columns.
		Return Nothing
	End Function
	Public Function supTGRetornaUltimaColunaEditavel(ByVal parTrueGrid As ISUGrid) As Short
		'*****************************************************************************
		'Descricao: Retorna a ultima coluna
		'*****************************************************************************

		For setColumn As Integer = parTrueGrid.Columns To 1 Step -1
			If parTrueGrid.Column(setColumn).Editable Then _
			Return setColumn
		Next
		Return Nothing

	End Function

	<Obsolete>
	Public Sub supTGRowChange(ByVal parTrueGrid As Object)
		'*****************************************************************************
		'Descricao: Indica se ocorreu mudança de linha
		'*****************************************************************************
	End Sub

End Module
