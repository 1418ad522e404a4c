' Holds one or more numbered database query definitions, each with its SQL split into parts, its
' columns and its user conditions, and drives a query window that shows them in a grid. Assigning
' SQL to a query with no columns yet makes zzzDescompilaSQL split the statement into modifiers,
' select list, FROM/join text, WHERE, GROUP BY and ORDER BY, creating one column per selected
' expression. ExecutaConsulta fills the grid either from an attached XML recordset or by running
' the SQL through DAO, then lays out the columns and records each column's field type through
' AtualizaTipoColuna. CompilaSQL later rebuilds the SQL from the stored parts plus the conditions,
' formatting each value by that recorded type. NumeroConsultas has to be set first, since its
' setter is what allocates the slots and creates their column and condition collections.
Option Explicit On

Imports VBLibrary
Imports LannoLia.JalbeniaInfra

''' <summary>
''' Exposes the class to COM clients under this ProgId.
''' </summary>
<System.Runtime.InteropServices.ProgId("dorsaBex.clsConsultaBancoDados"), VB6ObjectAttribute("dorsaBex.clsConsultaBancoDados")>
Public Class clsConsultaBancoDados

    ''' <summary>
    ''' Per-query state kept in an array; the class always edits it in place through
    ''' glfConsulta(index).Field, because reading a Structure element into a local variable would
    ''' change only a copy. CondicaoSQL, GroupBySQL, RelacionamentoSQL and SelecaoRegistrosSQL hold
    ''' the pieces zzzDescompilaSQL cuts out of SQL and CompilaSQL puts back together.
    ''' </summary>
    Friend Structure tyfConsulta
        Public BancoDados As DAODatabase
        Public ColunaInicialPesquisaRapida As ConsultaBDColuna
        Dim CondicaoSQL As String
        Public Colunas As ConsultaBDColunas
        Public Condicoes As ConsultaBDCondicoes
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)>
        Public ConsultaExtensa As Boolean
        Dim GroupBySQL As String
        Public LocalizacaoBancoDados As String
        Public MensagemSemRegistros As String
        Public NumeroRegistros As Integer
        Public OrderBySQL As String
        Dim RelacionamentoSQL As String
        Dim SelecaoRegistrosSQL As String
        Public SQL As String
        Public TituloConsulta As String
        ''' <summary>
        ''' Late-bound disconnected result; when it is set, ExecutaConsulta reads rows and field
        ''' types from it instead of querying BancoDados.
        ''' </summary>
        Public RecordsetXml As Object
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)>
        Public EhConsultaDesconectada As Boolean
        ''' <summary>
        ''' The argument is ignored; the constructor exists only to run InitializeUDT.
        ''' </summary>
        Public Sub New(ByVal dummyArg As Boolean)
            InitializeUDT()
        End Sub
        ''' <summary>
        ''' Creates fresh, empty column and condition collections; until this runs, Colunas and
        ''' Condicoes of the slot are Nothing.
        ''' </summary>
        Public Sub InitializeUDT()
            Colunas = New ConsultaBDColunas
            Condicoes = New ConsultaBDCondicoes
        End Sub
    End Structure

    Private glfCodigoConsulta As Integer
    ''' <summary>
    ''' Query definitions indexed by query number; InvocaConsulta walks 1 To NumeroConsultas, so
    ''' element 0 is allocated but not used there.
    ''' </summary>
    Private glfConsulta() As tyfConsulta
    Private glfLarguraJanelaConsulta As Short
    ''' <summary>
    ''' Starts at 1 even though glfConsulta stays unallocated until NumeroConsultas or BancoDados is
    ''' assigned.
    ''' </summary>
    Private glfNumeroConsultas As Short = 1
    ''' <summary>
    ''' Values the query window hands back; replaced by a new Collection on every InvocaConsulta.
    ''' </summary>
    Private glfValoresRetorno As New Collection

#Disable Warning IDE0051 ' Remover membros particulares não utilizados
    ''' <summary>
    ''' Records in TipoCampo the kind of data a column holds, read from the loaded result, so that
    ''' CompilaSQL can format condition values for it. The field is looked up by the column's
    ''' Sinonimo, or failing that by NomeCampo after its first dot; e.g. NomeCampo "C.NOME" with no
    ''' Sinonimo looks up "NOME".
    ''' </summary>
    Friend Sub AtualizaTipoColuna(ByVal parColunaConsulta As ConsultaBDColuna, ByVal parRecordset As Object)
        Dim strTitulo As String

        strTitulo = ""

        ' With errors resumed, a field that cannot be found leaves intTipoCampo at its initial
        ' zero and the Select Case runs on that value instead of aborting ExecutaConsulta.
        On Error Resume Next
        'Define o tipo do campo
        If parColunaConsulta.Calculada Then
            ' Calculated columns are grid expressions, not recordset fields, so they are always
            ' treated as text.
            parColunaConsulta.TipoCampo = suTipoColunaConsulta.suText
        Else
            strTitulo = parColunaConsulta.Sinonimo
            If strTitulo = "" Then
                If InStr(parColunaConsulta.NomeCampo, ".") > 0 Then
                    strTitulo = Mid(parColunaConsulta.NomeCampo, InStr(parColunaConsulta.NomeCampo, ".") + 1)
                Else
                    strTitulo = parColunaConsulta.NomeCampo
                End If
            End If
            Dim intTipoCampo As Short
            ' DAO fields expose their type as Type while the XML recordset's fields expose it as
            ' Tipo; both are compared against the same DAO type constants below.
            If TypeOf parRecordset Is DAORecordset Then
                intTipoCampo = parRecordset(strTitulo).Type
            Else
                intTipoCampo = parRecordset(strTitulo).Tipo
            End If
            Select Case intTipoCampo
                ' Boolean, byte and long binary fields leave TipoCampo unchanged, keeping whatever
                ' type the column was created with.
                Case DAOEnums.DataTypeEnum.dbBoolean, DAOEnums.DataTypeEnum.dbByte, DAOEnums.DataTypeEnum.dbLongBinary
                Case DAOEnums.DataTypeEnum.dbInteger
                    parColunaConsulta.TipoCampo = suTipoColunaConsulta.suInteger
                Case DAOEnums.DataTypeEnum.dbLong
                    parColunaConsulta.TipoCampo = suTipoColunaConsulta.suLong
                Case DAOEnums.DataTypeEnum.dbCurrency, DAOEnums.DataTypeEnum.dbDecimal
                    parColunaConsulta.TipoCampo = suTipoColunaConsulta.suCurrency
                Case DAOEnums.DataTypeEnum.dbSingle
                    parColunaConsulta.TipoCampo = suTipoColunaConsulta.suSingle
                Case DAOEnums.DataTypeEnum.dbDouble, DAOEnums.DataTypeEnum.dbFloat
                    parColunaConsulta.TipoCampo = suTipoColunaConsulta.suDouble
                Case DAOEnums.DataTypeEnum.dbDate, DAOEnums.DataTypeEnum.dbTimeStamp
                    parColunaConsulta.TipoCampo = suTipoColunaConsulta.suDate
                Case DAOEnums.DataTypeEnum.dbText
                    parColunaConsulta.TipoCampo = suTipoColunaConsulta.suText
                Case DAOEnums.DataTypeEnum.dbMemo
                    parColunaConsulta.TipoCampo = suTipoColunaConsulta.suMemo
                Case DAOEnums.DataTypeEnum.dbGUID
                    parColunaConsulta.TipoCampo = suTipoColunaConsulta.suGUID
                Case Else
                    parColunaConsulta.TipoCampo = suTipoColunaConsulta.suDefault
            End Select
        End If
    End Sub
#Enable Warning IDE0051 ' Remover membros particulares não utilizados

    ''' <summary>
    ''' Rebuilds SQL(parConsulta) from the stored parts, putting the user conditions from Condicoes
    ''' inside the WHERE clause. Returns False when the parentheses are unbalanced or a value does
    ''' not fit its column type, leaving SQL unchanged. Column types are those AtualizaTipoColuna
    ''' recorded during ExecutaConsulta; columns created by zzzDescompilaSQL and never typed keep
    ''' suText, so their values are quoted as text.
    ''' </summary>
    Friend Function CompilaSQL(ByVal parConsulta As Short) As Boolean
        Dim objColuna As ConsultaBDColuna = Nothing
        Dim objCondicao As ConsultaBDCondicao = Nothing
        Dim strSQL As String
        Dim intNumeroParentesesAntes As Short
        Dim intNumeroParentesesDepois As Short

        strSQL = ""

        Try
            ' Running totals of parentheses: at no point may closings exceed openings, and the
            ' totals must end equal. E.g. conditions with (1 before, 0 after) then (0, 1) pass;
            ' the reverse order fails on the first condition.
            For Each objCondicao In Me.Condicoes(parConsulta)
                intNumeroParentesesAntes = intNumeroParentesesAntes + objCondicao.NumeroParentesesAntes
                intNumeroParentesesDepois = intNumeroParentesesDepois + objCondicao.NumeroParentesesDepois
                If intNumeroParentesesDepois > intNumeroParentesesAntes Then
                    ' Inside the Try, Err.Raise throws, so control goes straight to the Catch
                    ' below.
                    Err.Raise(-2147221504, "clsConsultaBancoDados", "Os parênteses da expressão não estão organizados corretamente.")
                End If
            Next
            If intNumeroParentesesAntes <> intNumeroParentesesDepois Then
                Err.Raise(-2147221504, "clsConsultaBancoDados", "O número de parênteses abertos não corresponde ao número de fechados.")
            End If

            strSQL = "SELECT "

            ' Modifiers such as DISTINCT or TOP 10 kept from the original statement go right after
            ' SELECT.
            If SelecaoRegistrosSQL(parConsulta) <> "" Then
                strSQL = strSQL & SelecaoRegistrosSQL(parConsulta) & " "
            End If
            ' Calculated columns are left out because the grid evaluates them itself; every other
            ' column is emitted as its field, with " AS " and its synonym when it has one,
            ' followed by a comma.
            For Each objColuna In Me.Colunas(parConsulta)
                If Not objColuna.Calculada Then
                    strSQL = strSQL & objColuna.NomeCampo
                    If objColuna.Sinonimo <> "" Then
                        strSQL = strSQL & " AS " & objColuna.Sinonimo
                    End If
                    strSQL = strSQL & ","
                End If
            Next
            ' Overwrites the last character, normally the trailing comma, with a space; with no
            ' non-calculated columns it just rewrites the space after SELECT.
            Mid(strSQL, VB6Methods.Len6(strSQL), 1) = " "

            'Adiciona o relacionamento à instrução
            If RelacionamentoSQL(parConsulta) <> "" Then
                strSQL = strSQL & RelacionamentoSQL(parConsulta)
            End If

            'Adiciona as condições fixas à cláusula WHERE
            If CondicaoSQL(parConsulta) <> "" Then
                ' With user conditions present, the fixed WHERE is wrapped so both sets combine by
                ' AND: "WHERE ATIVO = TRUE" becomes "WHERE (ATIVO = TRUE) AND (", and the matching
                ' ")" is added after the last condition. Only the first "WHERE " is replaced,
                ' ignoring case.
                strSQL = strSQL & " " & If(Me.Condicoes(parConsulta).Total > 0, Replace(CondicaoSQL(parConsulta), "WHERE ", "WHERE (", 1, 1, CompareMethod.Text), CondicaoSQL(parConsulta)) & If(Me.Condicoes(parConsulta).Total > 0, ") AND (", "")
            Else
                ' Without a fixed condition, a WHERE is opened only when there is at least one
                ' user condition.
                strSQL = strSQL & " " & If(Me.Condicoes(parConsulta).Total > 0, "WHERE (", "")
            End If

            'Adiciona as condições da consulta à cláusula WHERE
            For Each objCondicao In Me.Condicoes(parConsulta)
                ' Agrupamento 1 and 2 join this condition to the previous one; any other value
                ' adds no connector.
                Select Case objCondicao.Agrupamento
                    Case 1 'Your expression is true when the all conditions are true (AND).
                        strSQL = strSQL & " AND "
                    Case 2 'Your expression is true when one of several conditions is true (OR).
                        strSQL = strSQL & " OR "
                End Select
                strSQL = strSQL & VB6Methods.String6(objCondicao.NumeroParentesesAntes, "(")

                'Se for uma coluna do tipo calculada ou campo de sub-select, utilizar o título
                If Me.Colunas(parConsulta).Item(objCondicao.NomeCampo).Sinonimo <> "" Then
                    strSQL = strSQL & Left(Me.Colunas(parConsulta).Item(objCondicao.NomeCampo).Sinonimo, InStr(1, Me.Colunas(parConsulta).Item(objCondicao.NomeCampo).Sinonimo, " AS ", CompareMethod.Text) - 1)
                Else
                    strSQL = strSQL & Me.Colunas(parConsulta).Item(objCondicao.NomeCampo).NomeCampo
                End If

                ' Codes 1 to 6 are comparison operators; 7, 8 and 9 all use LIKE and differ only
                ' in where the * wildcard goes below.
                Select Case objCondicao.Condicao
                    Case 1
                        strSQL = strSQL & " = "
                    Case 2
                        strSQL = strSQL & " <> "
                    Case 3
                        strSQL = strSQL & " < "
                    Case 4
                        strSQL = strSQL & " > "
                    Case 5
                        strSQL = strSQL & " <= "
                    Case 6
                        strSQL = strSQL & " >= "
                    Case 7, 8, 9
                        strSQL = strSQL & " LIKE "
                End Select

                Select Case Me.Colunas(parConsulta).Item(objCondicao.NomeCampo).TipoCampo
                    Case suTipoColunaConsulta.suDefault, suTipoColunaConsulta.suText, suTipoColunaConsulta.suMemo
                        ' Text values get * before them for codes 7 and 9 and after them for codes
                        ' 8 and 9, then pass through supDuplicaAspas and are wrapped in double
                        ' quotes; e.g. code 9 with ANA hands *ANA* to supDuplicaAspas.
                        strSQL = strSQL & """" & supDuplicaAspas(If(objCondicao.Condicao = 7 Or objCondicao.Condicao = 9, "*", "") & objCondicao.Valor & If(objCondicao.Condicao = 8 Or objCondicao.Condicao = 9, "*", "")) & """"
                    Case suTipoColunaConsulta.suDate
                        ' Dates are written between # signs with the month first, whatever the
                        ' machine's regional date format.
                        strSQL = strSQL & "#" & VB6Methods.Format6(objCondicao.Valor, "MM/DD/YYYY", 0, 0) & "#"
                    Case suTipoColunaConsulta.suInteger, suTipoColunaConsulta.suLong, suTipoColunaConsulta.suSingle
                        ' Numeric values are inserted unquoted, so they must pass zzzValorNumerico
                        ' before being concatenated.
                        If Not zzzValorNumerico(objCondicao.Valor) Then
                            Err.Raise(-2147221504, "clsConsultaBancoDados", "O valor informado não é um número válido.")
                        End If
                        strSQL = strSQL & objCondicao.Valor
                    Case suTipoColunaConsulta.suGUID
                        ' GUID values are inserted as typed, bare or in the {guid ...} form, once
                        ' zzzValorGuid accepts them.
                        If Not zzzValorGuid(objCondicao.Valor) Then
                            Err.Raise(-2147221504, "clsConsultaBancoDados", "O valor informado não é um identificador válido.")
                        End If
                        strSQL = strSQL & objCondicao.Valor
                    Case suTipoColunaConsulta.suCurrency
                        If Not zzzValorNumerico(objCondicao.Valor) Then
                            Err.Raise(-2147221504, "clsConsultaBancoDados", "O valor informado não é um número válido.")
                        End If
                        strSQL = strSQL & objCondicao.Valor
                    Case suTipoColunaConsulta.suDouble
                        If Not zzzValorNumerico(objCondicao.Valor) Then
                            Err.Raise(-2147221504, "clsConsultaBancoDados", "O valor informado não é um número válido.")
                        End If
                        ' Double values swap decimal commas for points, e.g. 3,5 becomes 3.5.
                        strSQL = strSQL & Replace(objCondicao.Valor, ",", ".")
                End Select
                strSQL = strSQL & VB6Methods.String6(objCondicao.NumeroParentesesDepois, ")")
            Next

            ' Closes the parenthesis opened after WHERE, or after AND when there is a fixed
            ' condition.
            strSQL = strSQL & If(Me.Condicoes(parConsulta).Total > 0, ")", "")

            ' GROUP BY and ORDER BY are appended even when empty, which only adds spaces.
            strSQL = strSQL & " " & GroupBySQL(parConsulta)
            strSQL = strSQL & " " & OrderBySQL(parConsulta)

            ' Goes through the SQL setter; since the query already has columns, that setter does
            ' not split the new statement again.
            SQL(parConsulta) = strSQL

            Return True
        Catch objException As Exception
            ' When supTrataErro returns True, Stop breaks into the debugger.
            If supTrataErro(Err, "") Then
                Stop
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads query parConsulta into parGrid, which must be a PrilaLio.SUGrid, then arranges the
    ''' columns: adds calculated ones, hides everything not in Colunas, applies titles, widths and
    ''' order, and records field types. Returns False when the query cannot be run or any step
    ''' throws.
    ''' </summary>
    Friend Function ExecutaConsulta(parConsulta As Short, parGrid As Object) As Boolean
        Dim objSUGrid As PrilaLio.SUGrid
        Dim objConsultaColuna As ConsultaBDColuna
        Dim intIndice As Short
        Dim intIndiceColuna As Short
        Dim blnTemColunaCalculada As Boolean
        Dim rts As DAORecordset
        Dim strNomeCampo As String

        strNomeCampo = ""

        Try
            objSUGrid = DirectCast(parGrid, PrilaLio.SUGrid)

            Me.NumeroRegistros(parConsulta) = 0

            ' A query with an attached RecordsetXml is disconnected: the grid is built column by
            ' column from it in array mode and no SQL runs.
            Dim rxml As IRecordsetXml = Me.RecordsetXml(parConsulta)
            If rxml IsNot Nothing Then
                Me.NumeroRegistros(parConsulta) = rxml.Total
                objSUGrid.DataMode = PrilaLio.SUGridDataMode.suArray
                objSUGrid.UserLayout = True
                ' Only visible columns become grid columns here, numbered 1, 2, 3 in Colunas
                ' order, with intIndice counting up from zero.
                For Each objConsultaColuna In Me.Colunas(parConsulta)
                    If objConsultaColuna.Visivel Then
                        intIndice = intIndice + 1
                        objSUGrid.Columns = intIndice
                        objSUGrid.ColumnField(intIndice) = objConsultaColuna.NomeCampo
                        Dim objTipoCampo As Object = rxml.Campos(objConsultaColuna.NomeCampo).Tipo

                        ' Text goes left, money right with two decimals and thousands separators,
                        ' dates centred, everything else right; the DAO branch below applies the
                        ' same rule.
                        If objTipoCampo = DAOEnums.DataTypeEnum.dbText OrElse objTipoCampo = DAOEnums.DataTypeEnum.dbMemo OrElse objTipoCampo = DAOEnums.DataTypeEnum.dbChar Then
                            objSUGrid.ColumnHeaderAlign(intIndice) = PrilaLio.SUGridAlignment.suAlignLeft
                            objSUGrid.ColumnAlign(intIndice) = PrilaLio.SUGridAlignment.suAlignLeft
                        ElseIf objTipoCampo = DAOEnums.DataTypeEnum.dbCurrency OrElse objTipoCampo = DAOEnums.DataTypeEnum.dbDecimal Then
                            objSUGrid.ColumnHeaderAlign(intIndice) = PrilaLio.SUGridAlignment.suAlignRight
                            objSUGrid.ColumnAlign(intIndice) = PrilaLio.SUGridAlignment.suAlignRight
                            objSUGrid.ColumnMask(intIndice) = "#,##0.00"
                        ElseIf objTipoCampo = DAOEnums.DataTypeEnum.dbDate OrElse objTipoCampo = DAOEnums.DataTypeEnum.dbTimeStamp Then
                            objSUGrid.ColumnHeaderAlign(intIndice) = PrilaLio.SUGridAlignment.suAlignCenter
                            objSUGrid.ColumnAlign(intIndice) = PrilaLio.SUGridAlignment.suAlignCenter
                        Else
                            objSUGrid.ColumnHeaderAlign(intIndice) = PrilaLio.SUGridAlignment.suAlignRight
                            objSUGrid.ColumnAlign(intIndice) = PrilaLio.SUGridAlignment.suAlignRight
                        End If
                    End If
                Next
                objSUGrid.Rows = rxml.Total
            Else
                ' Connected path: runs the stored SQL against this query's database; on failure
                ' the method returns False with NumeroRegistros already reset to 0.
                If Not supConsultaSQL(Me.SQL(parConsulta), 0, glfConsulta(parConsulta).BancoDados, rts) Then
                    Return False
                End If

                Me.NumeroRegistros(parConsulta) = rts.RecordCount
                ' With several queries sharing one grid, the previous binding and layout are
                ' dropped before the new recordset is attached.
                If glfNumeroConsultas > 1 Then
                    objSUGrid.UserLayout = False
                    objSUGrid.Recordset = Nothing
                End If
                objSUGrid.Recordset = rts

                'Atribui o alinhamento do cabeçalho da coluna do tipo string para a esquerda e o das do tipo currency para a direita
                Dim intTotalColunas As Short
                intTotalColunas = rts.Fields.Count
                ' The recordset's field count is taken as the number of grid columns to align.
                For intIndice = 1 To intTotalColunas
                    ' Grid field names are matched against the recordset in upper case; a name
                    ' containing "]" is taken as bracketed and loses its first and last
                    ' characters, e.g. "[VALOR TOTAL]" becomes "VALOR TOTAL".
                    strNomeCampo = Trim(UCase(objSUGrid.ColumnField(intIndice)))
                    If InStr(strNomeCampo, "]") > 0 Then
                        strNomeCampo = Mid(strNomeCampo, 2, VB6Methods.Len6(strNomeCampo) - 2)
                    End If
                    Select Case rts(strNomeCampo).Type
                        Case DAOEnums.DataTypeEnum.dbText, DAOEnums.DataTypeEnum.dbMemo, DAOEnums.DataTypeEnum.dbChar
                            objSUGrid.ColumnHeaderAlign(intIndice) = PrilaLio.SUGridAlignment.suAlignLeft
                            objSUGrid.ColumnAlign(intIndice) = PrilaLio.SUGridAlignment.suAlignLeft
                        Case DAOEnums.DataTypeEnum.dbCurrency, DAOEnums.DataTypeEnum.dbDecimal
                            objSUGrid.ColumnHeaderAlign(intIndice) = PrilaLio.SUGridAlignment.suAlignRight
                            objSUGrid.ColumnAlign(intIndice) = PrilaLio.SUGridAlignment.suAlignRight
                            objSUGrid.ColumnMask(intIndice) = "#,##0.00"
                        Case DAOEnums.DataTypeEnum.dbDate, DAOEnums.DataTypeEnum.dbTimeStamp
                            objSUGrid.ColumnHeaderAlign(intIndice) = PrilaLio.SUGridAlignment.suAlignCenter
                            objSUGrid.ColumnAlign(intIndice) = PrilaLio.SUGridAlignment.suAlignCenter
                        Case Else
                            objSUGrid.ColumnHeaderAlign(intIndice) = PrilaLio.SUGridAlignment.suAlignRight
                            objSUGrid.ColumnAlign(intIndice) = PrilaLio.SUGridAlignment.suAlignRight
                    End Select
                Next
            End If

            intIndiceColuna = 0
            objSUGrid.Refresh(0)

            objSUGrid.UserLayout = True

            'Para evitar que o grid fique totalmente selecionado ao abrir a consulta
            If objSUGrid.Rows > 0 Then
                objSUGrid.RowIndex = 1
                objSUGrid.TopRow = 1
            End If

            ' Column type 2 marks a calculated field; if the grid already has one, the calculated
            ' columns count as added by an earlier run and are not added again.
            For intIndice = 1 To objSUGrid.Columns
                If objSUGrid.ColumnType(intIndice) = 2 Then '<- SUGridColumnCalculatedField
                    blnTemColunaCalculada = True
                    Exit For
                End If
            Next

            'Se for SQL adiciona as colunas calculadas 
            If Not blnTemColunaCalculada Then
                ' Each calculated column is appended at the end, with its NomeCampo as the grid
                ' expression that zzzCamposIguais later matches on.
                For Each objConsultaColuna In Me.Colunas(parConsulta)
                    If objConsultaColuna.Calculada Then
                        objSUGrid.Columns += 1
                        objSUGrid.ColumnExpression(objSUGrid.Columns) = objConsultaColuna.NomeCampo
                        objSUGrid.ColumnType(objSUGrid.Columns) = PrilaLio.SUGridColumnType.suCalculatedField
                    End If
                Next
            End If

            'Esconde todas as colunas
            For intIndice = 1 To objSUGrid.Columns
                ' Every column is hidden first; in the XML path column 1 starts visible, in the
                ' DAO path none do.
                objSUGrid.ColumnVisible(intIndice) = rxml IsNot Nothing And intIndice = 1
            Next
            'Exibe apenas as da consulta
            For Each objConsultaColuna In Me.Colunas(parConsulta)
                For intIndice = 1 To objSUGrid.Columns
                    If zzzCamposIguais(objConsultaColuna, objSUGrid, intIndice) Then
                        objSUGrid.ColumnVisible(intIndice) = objConsultaColuna.Visivel
                        Exit For
                    End If
                Next
            Next

            ' intIndiceColuna counts every query column, visible or not, so ColumnOrder follows
            ' the position in Colunas and can skip numbers where hidden columns sit.
            For Each objConsultaColuna In Me.Colunas(parConsulta)
                intIndiceColuna = intIndiceColuna + 1
                'Exibe apenas as colunas da consulta com seus respectivos
                'títulos e larguras e na ordem em que devem aparecer para o usuário
                For intIndice = 1 To objSUGrid.Columns
                    If zzzCamposIguais(objConsultaColuna, objSUGrid, intIndice) Then
                        objSUGrid.ColumnName(intIndice) = objConsultaColuna.Descricao
                        If objConsultaColuna.Tamanho > 0 Then
                            objSUGrid.ColumnWidth(intIndice) = objConsultaColuna.Tamanho
                        Else
                            ' With no fixed Tamanho, the width only grows to at least the title's
                            ' length, e.g. width 5 and title "Cliente" give 7.
                            If objSUGrid.ColumnWidth(intIndice) < VB6Methods.Len6(objSUGrid.ColumnName(intIndice)) Then
                                objSUGrid.ColumnWidth(intIndice) = VB6Methods.Len6(objSUGrid.ColumnName(intIndice))
                            End If
                        End If
                        If objConsultaColuna.Visivel Then
                            objSUGrid.ColumnOrder(intIndice) = intIndiceColuna
                        End If
                        Exit For
                    End If
                Next
                ' Types are read from the same source the grid was filled from: the XML recordset
                ' or the grid's bound DAO recordset.
                AtualizaTipoColuna(objConsultaColuna, If(rxml IsNot Nothing, CObj(rxml), objSUGrid.Recordset))
            Next

            Return True
        Catch objException As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Public entry point: checks that every query has SQL, then opens the query window.
    ''' </summary>
    Public Function InvocaConsulta() As Boolean
        Return zzzInvocaConsulta()
    End Function

    ''' <summary>
    ''' Tells whether grid column parIndice shows query column parColunaConsulta, comparing
    ''' case-insensitively. The grid side is the column's expression for calculated columns and its
    ''' field otherwise; the query side is Sinonimo, else NomeCampo after its first dot for
    ''' non-calculated columns, else the whole NomeCampo. E.g. NomeCampo "P.CODIGO" without Sinonimo
    ''' matches a grid field "codigo".
    ''' </summary>
    Private Function zzzCamposIguais(ByVal parColunaConsulta As ConsultaBDColuna, ByVal parGrid As Object, ByVal parIndice As Short) As Boolean
        Dim strNomeCampo As String = ""
        Dim strSinonimoCampo As String = ""
        Dim objGrid As Object = parGrid

        'Caso a coluna seja uma coluna calculada, o nome campo é a expressão utilizada no SQL
        If parColunaConsulta.Calculada Then
            strNomeCampo = UCase(objGrid.ColumnExpression(parIndice))
        Else
            strNomeCampo = UCase(objGrid.ColumnField(parIndice))
        End If

        'Caso a consulta seja em SQL e o NomeCampo não possa ser utilizado, utiliza o título da coluna
        strSinonimoCampo = parColunaConsulta.Sinonimo
        If strSinonimoCampo = "" Then
            If (InStr(parColunaConsulta.NomeCampo, ".") > 0) And Not parColunaConsulta.Calculada Then
                strSinonimoCampo = Mid(parColunaConsulta.NomeCampo, InStr(parColunaConsulta.NomeCampo, ".") + 1)
            Else
                strSinonimoCampo = parColunaConsulta.NomeCampo
            End If
        End If

        zzzCamposIguais = UCase(strNomeCampo) = UCase(strSinonimoCampo)

    End Function

    ''' <summary>
    ''' Splits SQL(parConsulta) into the stored parts and creates one column per selected
    ''' expression. The statement is upper-cased first, so every stored part, quoted literals
    ''' included, is in upper case. The first six characters are dropped as the SELECT keyword; a
    ''' select list of just * shows a message and stops with no columns added.
    ''' </summary>
    Private Sub zzzDescompilaSQL(parConsulta As Short)
        Dim strTermo As String = ""
        Dim strSubstring() As String, intNumeroSubstring() As String
        Dim intPosicao As Short, strTitulo As String = "", strSQL As String = "", strSubSQL As String = ""

        Try
            strSQL = UCase(Trim(SQL(parConsulta)))
            If strSQL = "" Then Exit Sub

            CondicaoSQL(parConsulta) = ""
            GroupBySQL(parConsulta) = ""
            OrderBySQL(parConsulta) = ""
            RelacionamentoSQL(parConsulta) = ""
            SelecaoRegistrosSQL(parConsulta) = ""

            ' Line breaks become spaces so the searches for " FROM ", " AS " and the keywords also
            ' work across lines.
            strSQL = Replace(strSQL, vbCrLf, " ")
            strSQL = LTrim(Mid(strSQL, 7))

            ' Moves leading modifiers into SelecaoRegistrosSQL one word at a time: DISTINCT,
            ' DISTINCTROW, TOP, ALL or a number. E.g. "TOP 10 NOME, CIDADE FROM ..." leaves
            ' SelecaoRegistrosSQL "TOP 10" and the text at "NOME, CIDADE FROM ...". A word AS
            ' right after a modifier is skipped too.
            Do While InStr(1, ";DISTINCT;DISTINCTROW;TOP;ALL;", ";" & Mid(strSQL, 1, InStr(strSQL, " ") - 1) & ";", 1) > 0 Or
                VB6Methods.IsNumeric6(Mid(strSQL, 1, InStr(strSQL, " ") - 1)) 'cláusulas a serem excluídas
                SelecaoRegistrosSQL(parConsulta) = LTrim(SelecaoRegistrosSQL(parConsulta) & " " & Mid(strSQL, 1, InStr(strSQL, " ") - 1))
                strSQL = LTrim(Mid(strSQL, InStr(strSQL, " ")))
                If InStr(UCase(strSQL), "AS ") = 1 Then
                    strSQL = LTrim(Mid(strSQL, InStr(strSQL, " ")))
                End If
            Loop

            intPosicao = 0
            ' Finds the first " FROM " with as many "(" as ")" before it, so a FROM inside a
            ' sub-select in the select list is passed over. Split returns one more piece than
            ' there are delimiters, so equal upper bounds mean equal counts; in "A, (SELECT X FROM
            ' U) AS S FROM T" the first FROM has one "(" and no ")" and is skipped.
            Do
                ReDim strSubstring(0)
                ReDim intNumeroSubstring(0)

                intPosicao = InStr(intPosicao + 1, strSQL, " FROM ", 1)
                strSubstring = VB6Methods.Split6(Left(strSQL, intPosicao), "(", -1, CompareMethod.Binary)
                intNumeroSubstring = VB6Methods.Split6(Left(strSQL, intPosicao), ")", -1, CompareMethod.Binary)
            Loop While (VB6ArrayMethods.UBound6(strSubstring, 1) <> VB6ArrayMethods.UBound6(intNumeroSubstring, 1))

            ' Everything before that FROM is the select list.
            strSubSQL = RTrim(Mid(strSQL, 1, intPosicao))

            If strSubSQL = "*" Then
                supMsgBox("Não é possível utilizar o caráter ""*"" na construção da consulta.", vbExclamation, "")
                Exit Sub
            End If

            ' The remainder keeps its leading space and starts at " FROM ".
            strSQL = Mid(strSQL, intPosicao)

            Do While strSubSQL <> ""
                ' Terms are split at commas outside parentheses using the same balance test, so
                ' "IIF(A,B,C) AS X" stays one term.
                If InStr(strSubSQL, ",") > 0 Then
                    intPosicao = 0
                    Do
                        ReDim strSubstring(0)
                        ReDim intNumeroSubstring(0)
                        ' With no further comma the rest of the list is one term; intPosicao is
                        ' set one past the end so the Mid calls below take all of it and empty
                        ' strSubSQL.
                        If InStr(intPosicao + 1, strSubSQL, ",", 1) > 0 Then
                            intPosicao = InStr(intPosicao + 1, strSubSQL, ",", 1)
                        Else
                            intPosicao = VB6Methods.Len6(strSubSQL) + 1
                            Exit Do
                        End If
                        strSubstring = VB6Methods.Split6(Left(strSubSQL, intPosicao), "(", -1, CompareMethod.Binary)
                        intNumeroSubstring = VB6Methods.Split6(Left(strSubSQL, intPosicao), ")", -1, CompareMethod.Binary)
                    Loop While VB6ArrayMethods.UBound6(strSubstring, 1) <> VB6ArrayMethods.UBound6(intNumeroSubstring, 1)

                    strTermo = Trim(Mid(strSubSQL, 1, intPosicao - 1))
                    strSubSQL = Mid(strSubSQL, intPosicao + 1)
                    strTitulo = ""
                    ' The last " AS " separates expression from title; e.g. "C.NOME AS CLIENTE"
                    ' gives term "C.NOME" and Sinonimo "CLIENTE". The term is also the key used to
                    ' read the column back with Item.
                    If InStrRev(strTermo, " AS ", -1, 1) > 0 Then
                        strTitulo = Trim(Mid(strTermo, InStrRev(strTermo, " AS ", -1, 0) + 4))
                        strTermo = Trim(Mid(strTermo, 1, InStrRev(strTermo, " AS ", -1, 0) - 1))
                    End If
                    Colunas(parConsulta).Adiciona(strTermo, "", False, 0, suTipoColunaConsulta.suText, True, False, 0)
                    If strTitulo <> "" Then
                        Colunas(parConsulta).Item(strTermo).Sinonimo = strTitulo
                    End If
                Else
                    ' Final term after the last comma, or the only term: same split on the last "
                    ' AS ".
                    strSubSQL = Trim(strSubSQL)
                    If InStrRev(strSubSQL, " AS ", -1, 1) > 0 Then
                        strTermo = Trim(Left(strSubSQL, InStrRev(strSubSQL, " AS ", -1, 1)))
                    Else
                        strTermo = strSubSQL
                    End If
                    Colunas(parConsulta).Adiciona(strTermo, "", False, 0, suTipoColunaConsulta.suText, True, False, 0)
                    If strTermo <> strSubSQL Then
                        Colunas(parConsulta).Item(strTermo).Sinonimo = Mid(strSubSQL, InStrRev(strSubSQL, " AS ", -1, 0) + 4)
                    End If
                    strSubSQL = ""
                End If
            Loop

            ' Only the last ORDER BY, and only when it is not inside parentheses, counts as the
            ' statement's own; GROUP BY is then found the same way in what remains before it.
            Dim intPosicaoOrderBy As Integer = InStrRev(strSQL, "ORDER BY", -1, 1)
            If (intPosicaoOrderBy > 0) AndAlso Not zzzPertenceASubSelect(strSQL, intPosicaoOrderBy) Then
                OrderBySQL(parConsulta) = Mid(strSQL, intPosicaoOrderBy)
                strSQL = RTrim(Mid(strSQL, 1, intPosicaoOrderBy - 1))
            End If

            Dim intPosicaoGroupBy As Integer = InStrRev(strSQL, "GROUP BY", -1, 1)
            If (intPosicaoGroupBy > 0) AndAlso Not zzzPertenceASubSelect(strSQL, intPosicaoGroupBy) Then
                GroupBySQL(parConsulta) = Mid(strSQL, intPosicaoGroupBy)
                strSQL = RTrim(Mid(strSQL, 1, intPosicaoGroupBy - 1))
            End If

            ' WHERE is found by its first occurrence and stored with the keyword, which
            ' CompilaSQL's "WHERE " replacement relies on; what is left from FROM on becomes the
            ' join text.
            If InStr(strSQL, "WHERE") > 0 Then
                CondicaoSQL(parConsulta) = Mid(strSQL, InStr(1, strSQL, "WHERE"))
                strSQL = RTrim(Mid(strSQL, 1, InStr(1, strSQL, "WHERE", 1) - 1))
            End If

            RelacionamentoSQL(parConsulta) = Mid(strSQL, InStr(strSQL, "FROM"))

        Catch objException As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Clears previous return values, refuses to open the window if any of queries 1 To
    ''' NumeroConsultas has blank SQL, then hands this object to frmConsultaBancoDados.MostraJanela.
    ''' Returns True once MostraJanela returns.
    ''' </summary>
    Private Function zzzInvocaConsulta() As Boolean
        Dim intIndice As Short

        Try
            Me.ValoresRetorno = New Collection

            For intIndice = 1 To NumeroConsultas
                'SQL
                If Trim(SQL(intIndice)) = "" Then
                    ' 48 is the exclamation message-box style.
                    supSMsgBox("A consulta não pode ser executada porque não foi informado nenhum comando SQL.", 48)
                    Return False
                End If
            Next
            'Se estiver tudo OK invoca a consulta
            frmConsultaBancoDados.MostraJanela(Me)
            Return True

        Catch objException As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Accepts a value only if IsNumeric6 accepts it and every character is a digit or one of + - .
    ''' , E e, since CompilaSQL concatenates the value into the SQL unquoted. E.g. "12,5" and "1E3"
    ''' pass; "12 5" fails the character check whatever IsNumeric6 says; empty or blank text fails.
    ''' </summary>
    Private Function zzzValorNumerico(ByVal parValor As String) As Boolean
        Dim strValor As String = Trim(parValor)

        If strValor = "" OrElse Not VB6Methods.IsNumeric6(strValor) Then
            Return False
        End If
        For Each chrCaractere As Char In strValor
            If Not ((chrCaractere >= "0"c AndAlso chrCaractere <= "9"c) OrElse "+-.,Ee".IndexOf(chrCaractere) >= 0) Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Accepts a GUID written bare or inside a {guid ...} wrapper: the wrapper's first six
    ''' characters and its final brace are removed and the inside is parsed with Guid.TryParse,
    ''' which takes the usual formats with or without braces.
    ''' </summary>
    Private Function zzzValorGuid(ByVal parValor As String) As Boolean
        Dim strValor As String = Trim(parValor)
        Dim objGuid As Guid

        If strValor.StartsWith("{guid ", StringComparison.OrdinalIgnoreCase) AndAlso strValor.EndsWith("}") Then
            strValor = Trim(strValor.Substring(6, strValor.Length - 7))
        End If
        Return Guid.TryParse(strValor, objGuid)
    End Function

    ''' <summary>
    ''' Tells whether position parPosicaoInicial lies inside parentheses by skipping each "(...)"
    ''' pair that opens after it and then looking for a ")" still ahead. In "FROM T WHERE X IN
    ''' (SELECT Y FROM U ORDER BY Y)" the ORDER BY has no "(" after it and a ")" ahead, so it
    ''' belongs to the sub-select; a trailing "ORDER BY F(X)" skips past "(X)" and finds no ")"
    ''' left, so it does not.
    ''' </summary>
    Private Function zzzPertenceASubSelect(ByVal parSQL As String, ByVal parPosicaoInicial As Integer) As Boolean
        Dim intPosicao As Integer

        intPosicao = parPosicaoInicial

        Do While InStr(intPosicao, parSQL, "(", 1) > 0
            intPosicao = InStr(intPosicao, parSQL, ")", 1) + 1
            ' InStr returned 0, meaning a "(" with no ")" after it, so the search falls back to
            ' the original position.
            If intPosicao = 1 Then
                intPosicao = parPosicaoInicial
                Exit Do
            End If
        Loop
        Return (InStr(intPosicao, parSQL, ")", 1) > 0)

    End Function
    ''' <summary>
    ''' Default property, so obj(n) reads or sets the database of query n. The setter grows the
    ''' array through RedimPreserve6 when n is past its end.
    ''' </summary>
    Default Public Property BancoDados(parConsulta As Short) As DAODatabase
        Get
            Return glfConsulta(parConsulta).BancoDados
        End Get
        Set
            If parConsulta > VB6ArrayMethods.UBound6(glfConsulta, 1) Then
                VB6ArrayMethods.RedimPreserve6(glfConsulta, 0, parConsulta)
            End If
            glfConsulta(parConsulta).BancoDados = Value
        End Set
    End Property
    Public Property CodigoConsulta() As Integer
        Get
            Return Me.glfCodigoConsulta
        End Get
        Set
            Me.glfCodigoConsulta = Value
        End Set
    End Property
    Public Property ColunaInicialPesquisaRapida(parConsulta As Short) As ConsultaBDColuna
        Get
            Return glfConsulta(parConsulta).ColunaInicialPesquisaRapida
        End Get
        Set(parValor As ConsultaBDColuna)
            glfConsulta(parConsulta).ColunaInicialPesquisaRapida = parValor
        End Set
    End Property
    Public Property Colunas(parConsulta As Short) As ConsultaBDColunas
        Get
            Return glfConsulta(parConsulta).Colunas
        End Get
        Set(parValor As ConsultaBDColunas)
            glfConsulta(parConsulta).Colunas = parValor
        End Set
    End Property
    Private Property CondicaoSQL(parConsulta As Short) As String
        Get
            Return glfConsulta(parConsulta).CondicaoSQL
        End Get
        Set(parValor As String)
            glfConsulta(parConsulta).CondicaoSQL = parValor
        End Set
    End Property
    Public Property Condicoes(parConsulta As Short) As ConsultaBDCondicoes
        Get
            Return glfConsulta(parConsulta).Condicoes
        End Get
        Set(parValor As ConsultaBDCondicoes)
            glfConsulta(parConsulta).Condicoes = parValor
        End Set
    End Property
    Public Property ConsultaExtensa(parConsulta As Short) As Boolean
        Get
            Return glfConsulta(parConsulta).ConsultaExtensa
        End Get
        Set(parValor As Boolean)
            glfConsulta(parConsulta).ConsultaExtensa = parValor
        End Set
    End Property
    ''' <summary>
    ''' Becomes True only by assigning a non-Nothing RecordsetXml; assigning Nothing later does not
    ''' clear it.
    ''' </summary>
    Public ReadOnly Property EhConsultaDesconectada(parConsulta As Short) As Boolean
        Get
            Return glfConsulta(parConsulta).EhConsultaDesconectada
        End Get
    End Property
    Private Property GroupBySQL(parConsulta As Short) As String
        Get
            Return glfConsulta(parConsulta).GroupBySQL
        End Get
        Set(parValor As String)
            glfConsulta(parConsulta).GroupBySQL = parValor
        End Set
    End Property
    Public Property LarguraJanelaConsulta() As Short
        Get
            Return glfLarguraJanelaConsulta
        End Get
        Set
            glfLarguraJanelaConsulta = Value
        End Set
    End Property
    Public Property LocalizacaoBancoDados(parConsulta As Short) As String
        Get
            Return glfConsulta(parConsulta).LocalizacaoBancoDados
        End Get
        Set(parValor As String)
            glfConsulta(parConsulta).LocalizacaoBancoDados = parValor
        End Set
    End Property

    Public Property MensagemSemRegistros(parConsulta As Short) As String
        Get
            Return glfConsulta(parConsulta).MensagemSemRegistros
        End Get
        Set(parValor As String)
            glfConsulta(parConsulta).MensagemSemRegistros = parValor
        End Set
    End Property
    ''' <summary>
    ''' Reallocates glfConsulta as 0 To Value through Redim6, unlike the RedimPreserve6 resize in
    ''' the BancoDados setter, and gives every element, index 0 included, fresh empty Colunas and
    ''' Condicoes.
    ''' </summary>
    Public Property NumeroConsultas() As Short
        Get
            Return glfNumeroConsultas
        End Get
        Set
            glfNumeroConsultas = Value
            VB6ArrayMethods.Redim6(glfConsulta, 0, Value)
            For i As Integer = 0 To Value
                glfConsulta(i).InitializeUDT()
            Next
        End Set
    End Property
    ''' <summary>
    ''' Written only from within the assembly; ExecutaConsulta sets it to the row count of the
    ''' loaded result.
    ''' </summary>
    Public Property NumeroRegistros(parConsulta As Short) As Integer
        Get
            Return glfConsulta(parConsulta).NumeroRegistros
        End Get
        Friend Set(parValor As Integer)
            glfConsulta(parConsulta).NumeroRegistros = parValor
        End Set
    End Property
    ''' <summary>
    ''' Friend access lets other code in the assembly replace the ORDER BY text, which CompilaSQL
    ''' appends as it stands.
    ''' </summary>
    Friend Property OrderBySQL(parConsulta As Short) As String
        Get
            Return glfConsulta(parConsulta).OrderBySQL
        End Get
        Set(parValor As String)
            glfConsulta(parConsulta).OrderBySQL = parValor
        End Set
    End Property
    Public Property RecordsetXml(ByVal parConsulta As Short) As Object
        Get
            Return glfConsulta(parConsulta).RecordsetXml
        End Get
        Set(ByVal parValor As Object)
            glfConsulta(parConsulta).RecordsetXml = parValor
            If parValor IsNot Nothing Then
                glfConsulta(parConsulta).EhConsultaDesconectada = True
            End If
        End Set
    End Property
    Private Property RelacionamentoSQL(parConsulta As Short) As String
        Get
            Return glfConsulta(parConsulta).RelacionamentoSQL
        End Get
        Set(parValor As String)
            glfConsulta(parConsulta).RelacionamentoSQL = parValor
        End Set
    End Property
    Private Property SelecaoRegistrosSQL(parConsulta As Short) As String
        Get
            Return glfConsulta(parConsulta).SelecaoRegistrosSQL
        End Get
        Set(parValor As String)
            glfConsulta(parConsulta).SelecaoRegistrosSQL = parValor
        End Set
    End Property
    ''' <summary>
    ''' Setting SQL on a query with no columns yet splits it into parts and columns; once columns
    ''' exist, later assignments such as CompilaSQL's only store the text. Colunas must already
    ''' exist, so NumeroConsultas has to be set before SQL.
    ''' </summary>
    Public Property SQL(parConsulta As Short) As String
        Get
            Return glfConsulta(parConsulta).SQL
        End Get
        Set(parValor As String)
            glfConsulta(parConsulta).SQL = parValor
            If Me.Colunas(parConsulta).Total <= 0 Then
                zzzDescompilaSQL(parConsulta)
            End If
        End Set
    End Property
    Public Property TituloConsulta(parConsulta As Short) As String
        Get
            Return glfConsulta(parConsulta).TituloConsulta
        End Get
        Set(parValor As String)
            glfConsulta(parConsulta).TituloConsulta = parValor
        End Set
    End Property
    ''' <summary>
    ''' Replaced by a new Collection at each InvocaConsulta, so values from an earlier window are
    ''' not kept.
    ''' </summary>
    Public Property ValoresRetorno() As Collection
        Get
            Return Me.glfValoresRetorno
        End Get
        Friend Set
            glfValoresRetorno = Value
        End Set
    End Property

End Class
