' Builds SQL command text for DELETE, INSERT, SELECT and UPDATE from an object exposing a Tabela
' name and one property per field, each holding an ICampo. Field names come from a shared Reflexao
' instance, and each field object is fetched by a late-bound property read. Per-field SET and
' WHERE fragments are produced by calling, through CallByName, the public method named "Monta"
' plus the field's type name, so those method names must match the field classes exactly. A
' Boolean flag passed along the loop makes each fragment after the first begin with its connector.
' Field Texto values are written into the SQL as given, without quoting.
Option Explicit On

Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports LannoLia.JalbeniaInfra


Namespace JalbeniaInfra
''' <summary>
''' The ProgId attribute registers the class for COM clients under this name.
''' </summary>
<System.Runtime.InteropServices.ProgId("JalbeniaInfra.MontaSql"),
VBLibrary.VB6ObjectAttribute("JalbeniaInfra.MontaSql")>
Public Class MontaSql

    ''' <summary>
    ''' One Reflexao is shared by all instances, and the field-name lists used by every clause come
    ''' from it.
    ''' </summary>
    Private Shared ReadOnly shaReflexao As New Reflexao()

    ''' <summary>
    ''' Monta um comando DELETE
    ''' </summary>
    Public Function MontaComandoDelete(parObjetoRA As Object,
                                       Optional parSelecionaPelaPK As Boolean = True) As String

        Dim strWhere As String, strFrom As String

        ' The DELETE text has no trailing space, and the WHERE text supplies its own leading
        ' space, so the two can be joined directly.
        strFrom = Me.MontaClausulaDelete(parObjetoRA)
        strWhere = Me.MontaClausulaWhere(parObjetoRA, parSelecionaPelaPK)

        ' MontaClausulaWhere returns a single space when no field qualifies, and Trim turns that
        ' into an empty string. For example, with parSelecionaPelaPK True and no PK field in a
        ' nonzero state, the result would be "DELETE FROM T ", so the error is raised before any
        ' text is returned.
        If Trim(strWhere) = "" Then
            ' The source of the error is the runtime type name of this instance, so callers can
            ' see which builder refused the command.
            Err.Raise(-2147221504, TypeName6(Me), "Não é permitida a execução de um comando DELETE sem a clausula WHERE.")
        End If

        MontaComandoDelete = strFrom & strWhere
    End Function

    ''' <summary>
    ''' Monta um comando INSERT
    ''' </summary>
    Public Function MontaComandoInsert(parObjetoRA As Object) As String

        ' Only edited fields are listed and no WHERE is added, so a field that is not edited is
        ' left out of both the column list and the value list.
        Return MontaClausulaInsert(parObjetoRA)

    End Function

    ''' <summary>
    ''' Monta um comando SELECT
    ''' </summary>
    Public Function MontaComandoSelect(parObjetoRA As Object,
                                       Optional parSelecionaPelaPK As Boolean = True) As String

        ' The order matters: SELECT ... FROM, then WHERE (a single space when empty), then ORDER
        ' BY (empty when no field sorts). For example, "SELECT A, B FROM T" & " WHERE A = 1" & "
        ' ORDER BY B".
        Return Me.MontaClausulaSelect(parObjetoRA) &
               Me.MontaClausulaWhere(parObjetoRA, parSelecionaPelaPK) &
               Me.MontaClausulaOrderBy(parObjetoRA)

    End Function

    ''' <summary>
    ''' Monta um comando UPDATE
    ''' </summary>
    Public Function MontaComandoUpdate(parObjetoRA As Object,
                                       Optional parSelecionaPelaPK As Boolean = True) As String

        ' The result is the SET clause followed by whatever MontaClausulaWhere returns, which is a
        ' single space when no field qualifies. No check on an empty WHERE is made here.
        MontaComandoUpdate = Me.MontaClausulaUpdate(parObjetoRA) &
                             Me.MontaClausulaWhere(parObjetoRA, parSelecionaPelaPK)

    End Function

    ''' <summary>
    ''' Monta a cláusula UPDATE.
    ''' </summary>
    ''' <remarks>Deve conter apenas os campos editados.</remarks>
    Public Function MontaClausulaUpdate(parObjetoRA As Object) As String

        Dim strListaAtributos() As String
        Dim objCampo As ICampo
        Dim i As Integer
        Dim strMontaClausula As MontaString
        Dim blnMontouCampo As Boolean

        strMontaClausula = New MontaString()

        'Lista todos os atributos das classes filhas
        strListaAtributos = ListaCamposEditados(parObjetoRA)

        ' If no field ends up in the loop, the text stays "UPDATE T SET " with nothing after SET.
        strMontaClausula.Adiciona("UPDATE " & parObjetoRA.Tabela & " SET ")

        'Monta a clausula SET para cada campo do DOMINIO RA
        For i = 1 To UBound6(strListaAtributos, 1)

            ' The list is read from index 1 up to its upper bound, so an entry at index 0 is not
            ' used. The same indexing is used by every loop in this class.
            objCampo = ObtemCampo(parObjetoRA, strListaAtributos(i))

            ' Fields whose Estado converts to zero add nothing to the SET list.
            If CInt(objCampo.Estado) <> 0 Then
                ' PK fields never go into SET. With the default parSelecionaPelaPK they are the
                ' ones that form the WHERE instead.
                If Not objCampo.PK Then
                    ' The method is found by name. A CampoString goes to MontaCampoString and a
                    ' CampoDate goes to MontaCampoDate, and a field type without a matching public
                    ' method makes CallByName raise an error. For fields A (Texto 'x') and B
                    ' (Texto 5), the loop yields "A = 'x'" and then ", B = 5".
                    strMontaClausula.Adiciona(CStr(CallByName(Me, "Monta" & TypeName6(objCampo), CallType.Method, objCampo, blnMontouCampo, enuTipoClausula.eSet, ", ")))
                    ' The flag is set only after a fragment has been added, so a skipped PK or
                    ' zero-state field never causes a leading ", ".
                    blnMontouCampo = True
                End If
            End If

        Next

        Return strMontaClausula.Texto

    End Function

    ''' <summary>
    ''' Monta a cláusula DELETE.
    ''' </summary>
    Public Function MontaClausulaDelete(parObjetoRA As Object) As String

        ' Only the table name follows, and the WHERE text is added by MontaComandoDelete.
        MontaClausulaDelete = "DELETE FROM " & parObjetoRA.Tabela

    End Function

    ''' <summary>
    ''' Monta a cláusula SELECT.
    ''' </summary>
    ''' <remarks>Deve conter apenas os campos não ocultos, ou seja, os que fazem parte da tela.</remarks>
    Public Function MontaClausulaSelect(parObjetoRA As Object) As String

        Dim strListaAtributos() As String
        Dim i As Short
        Dim strMontaClausula As MontaString

        strMontaClausula = New MontaString()

        'Lista todos os atributos das classes filhas
        strListaAtributos = ListaCampos(parObjetoRA)

        ' Every listed field is selected, whatever its state. For Nome values ID and NOME on table
        ' T, the result is "SELECT ID, NOME FROM T". An empty list gives "SELECT  FROM T".
        strMontaClausula.Adiciona("SELECT ")

        'Monta a clausula SELECT para cada campo do DOMINIO RA
        For i = 1 To UBound6(strListaAtributos, 1)

            'Monta a clausula SELECT
            strMontaClausula.Adiciona(CStr(ObtemCampo(parObjetoRA, strListaAtributos(i)).Nome))
            ' A separator goes only between items, so no comma trails the last column.
            If i < UBound6(strListaAtributos, 1) Then
                strMontaClausula.Adiciona(", ")
            End If

        Next

        strMontaClausula.Adiciona(" FROM " & parObjetoRA.Tabela)

        Return strMontaClausula.Texto

    End Function

    ''' <summary>
    ''' Monta a clausula INSERT.
    ''' </summary>
    ''' <remarks>Apenas os campos editados devem fazer parte da clausula.</remarks>
    Public Function MontaClausulaInsert(parObjetoRA As Object) As String

        Dim strListaAtributos() As String
        Dim i As Short
        Dim strMontaClausula As MontaString

        strMontaClausula = New MontaString()

        'Lista todos campos editados
        strListaAtributos = ListaCamposEditados(parObjetoRA)

        ' No space is written between the table name and the opening parenthesis, which gives text
        ' such as "INSERT INTO T(A, B)".
        strMontaClausula.Adiciona("INSERT INTO " & parObjetoRA.Tabela & "(")

        'Lista os nomes dos campos do INSERT
        For i = 1 To UBound6(strListaAtributos, 1)

            ' The column names and, below, the values are read from the same list in two passes,
            ' so they pair by position.
            strMontaClausula.Adiciona(CStr(ObtemCampo(parObjetoRA, strListaAtributos(i)).Nome))
            If i < UBound6(strListaAtributos, 1) Then
                strMontaClausula.Adiciona(", ")
            End If

        Next

        strMontaClausula.Adiciona(") VALUES (")

        'Lista os nomes dos valores do INSERT
        For i = 1 To UBound6(strListaAtributos, 1)

            ' Texto is written as is. For a string field it must already carry its quotes, so that
            ' A = 'x' and B = 5 give "VALUES ('x', 5)".
            strMontaClausula.Adiciona(CStr(ObtemCampo(parObjetoRA, strListaAtributos(i)).Texto))
            If i < UBound6(strListaAtributos, 1) Then
                strMontaClausula.Adiciona(", ")
            End If

        Next

        ' With no edited field, the result is "INSERT INTO T() VALUES ()".
        strMontaClausula.Adiciona(")")

        Return strMontaClausula.Texto

    End Function

    ''' <summary>
    ''' Monta a clausula WHERE.
    ''' </summary>
    ''' <remarks>Deve conter apenas campos que posusuem algum valor.</remarks>
    Public Function MontaClausulaWhere(parObjetoRA As Object,
                                              Optional parSelecionaPelaPK As Boolean = True) As String

        Dim strListaAtributos() As String

        Dim i As Integer
        Dim strMontaClausula As MontaString
        Dim blnMontouCampo As Boolean
        Dim objCampo As ICampo
        Dim strWhere As String

        'Lista todos os atributos das classes filhas
        strListaAtributos = ListaCampos(parObjetoRA)
        ' Unlike UPDATE and INSERT, the WHERE draws on all listed fields, not only the edited
        ' ones.
        strMontaClausula = New MontaString()

        For i = 1 To UBound6(strListaAtributos, 1)

            'Monta as cláusulas WHEREs
            objCampo = ObtemCampo(parObjetoRA, strListaAtributos(i))
            ' Fields whose Estado converts to zero never take part in the filter.
            If CInt(objCampo.Estado) <> 0 Then
                ' With parSelecionaPelaPK True, only PK fields with a nonzero state filter the
                ' rows. With False, every field with a nonzero state does, joined by " AND ".
                If Not parSelecionaPelaPK OrElse objCampo.PK Then
                    ' This uses the same dispatch as the SET clause, but passes eWhere and " AND
                    ' ". For PK fields ID (Texto 7) and COD (Texto 'a'), it yields "ID = 7 AND COD
                    ' = 'a'" when their Operador is " = ".
                    strMontaClausula.Adiciona(CStr(CallByName(Me, "Monta" & TypeName6(objCampo), CallType.Method, objCampo, blnMontouCampo, enuTipoClausula.eWhere, " AND ")))
                    blnMontouCampo = True
                End If
            End If

        Next

        ' Some type builders start their fragments with a space, so the text after WHERE may hold
        ' doubled spaces. That has no effect on the SQL.
        If strMontaClausula.Texto <> "" Then
            strWhere = " WHERE " & strMontaClausula.Texto
        Else
            ' With no qualifying field, a single space is returned. The callers rely on this:
            ' MontaComandoDelete trims it to detect a missing filter.
            strWhere = " " & strMontaClausula.Texto
        End If

        Return strWhere

    End Function

    ''' <summary>
    ''' Monta a cláusula ORDER BY.
    ''' </summary>
    Public Function MontaClausulaOrderBy(parObjetoRA As Object) As String

        Dim strOthis As MontaString
        Dim i As Short
        Dim j As Short

        Dim strListaConsulta() As String
        Dim strTroca As String

        strOthis = New MontaString()

        'Lista todos os campos
        strListaConsulta = ListaCampos(parObjetoRA)

        'Ordena os campos de acordo com sua ordenação
        For i = 1 To UBound6(strListaConsulta, 1)
            ' This is an exchange sort that compares position i with every position j. It leaves
            ' the list in ascending Ordem. For example, Ordem values 3, 1, 2 become 1, 3, 2 after
            ' i = 2 and 1, 2, 3 after i = 3.
            For j = 1 To UBound6(strListaConsulta, 1)
                ' Both field objects are fetched again on each comparison, so the cost grows with
                ' the square of the field count.
                If ObtemCampo(parObjetoRA, strListaConsulta(i)).Ordem < ObtemCampo(parObjetoRA, strListaConsulta(j)).Ordem Then
                    ' Only the names are swapped. The field objects on parObjetoRA stay where they
                    ' are.
                    strTroca = strListaConsulta(i)
                    strListaConsulta(i) = strListaConsulta(j)
                    strListaConsulta(j) = strTroca
                End If
            Next
        Next

        For i = 1 To UBound6(strListaConsulta, 1)
            ' Only fields with Ordenar set appear, in the sorted order. Fields with Ordem 2 and 1
            ' but Ordenar True and False give just the first one's name.
            If ObtemCampo(parObjetoRA, strListaConsulta(i)).Ordenar Then
                ' A comma is added only once something has been written, so the list never starts
                ' with a separator.
                If strOthis.Texto <> "" Then
                    strOthis.Adiciona(", ")
                End If
                strOthis.Adiciona(CStr(ObtemCampo(parObjetoRA, CStr(strListaConsulta(i))).Nome))
            End If
        Next

        If strOthis.Texto <> "" Then
            MontaClausulaOrderBy = " ORDER BY " & strOthis.Texto
        Else
            ' Nothing is returned when no field sorts, so MontaComandoSelect ends at the WHERE
            ' text.
            MontaClausulaOrderBy = ""
        End If
    End Function


    ''' <summary>
    ''' Monta um campo do tipo Memo
    ''' </summary>
    Public Function MontaCampoMemo(parCampo As CampoMemo,
                                   ByVal parMontouCampo As Boolean,
                                   ByVal parClausula As enuTipoClausula,
                                   ByVal parConector As String) As String

        MontaCampoMemo = ""

        ' When a fragment has already been written, the connector (", " for SET or " AND " for
        ' WHERE) comes first. Every type builder below does the same.
        If parMontouCampo Then
            MontaCampoMemo = parConector
        End If

        ' In SET, a field in the eNulo state becomes "Nome = NULL". Otherwise Texto is written as
        ' given.
        If parClausula = enuTipoClausula.eSet Then
            'Monta cláusula SET
            MontaCampoMemo = MontaCampoMemo & parCampo.Nome & " = " & If(parCampo.Estado = enuEstado.eNulo, "NULL", parCampo.Texto)

        ElseIf parClausula = enuTipoClausula.eWhere Then
            'Monta cláusula WHERE
            If parCampo.Estado = enuEstado.eNulo Then
                ' The null and not-null states are checked before the operator, so they override
                ' UsaLike and Operador.
                MontaCampoMemo = MontaCampoMemo & parCampo.Nome & " IS NULL"
            ElseIf parCampo.Estado = enuEstado.eNaoNulo Then
                MontaCampoMemo = MontaCampoMemo & parCampo.Nome & " IS NOT NULL"
            Else
                If parCampo.UsaLike = True Then
                    ' MontaLike returns text that begins with a space and uses the upper-cased
                    ' field name and the field's Valor, not its Texto.
                    MontaCampoMemo = MontaCampoMemo & Me.MontaLike(parCampo)
                ElseIf parCampo.Operador = " IN " Or parCampo.Operador = " NOT IN " Then
                    ' IN and NOT IN match only when Operador is spelled with the surrounding
                    ' spaces, and Texto is wrapped in parentheses as a ready list, such as "COD IN
                    ' ('a','b')".
                    MontaCampoMemo = MontaCampoMemo & parCampo.Nome & parCampo.Operador & "(" & parCampo.Texto & ")"
                Else
                    ' Any other memo comparison is written with LIKE against Texto, not with
                    ' Operador.
                    MontaCampoMemo = MontaCampoMemo & parCampo.Nome & " LIKE " & parCampo.Texto
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Monta um campo do tipo String
    ''' </summary>
    Public Function MontaCampoString(parCampo As CampoString,
                                     ByVal parMontouCampo As Boolean,
                                     ByVal parClausula As enuTipoClausula,
                                     ByVal parConector As String) As String

        MontaCampoString = ""

        If parMontouCampo Then
            MontaCampoString = parConector
        End If

        If parClausula = enuTipoClausula.eSet Then
            'Monta cláusula SET
            MontaCampoString = MontaCampoString & parCampo.Nome & " = " & If(parCampo.Estado = enuEstado.eNulo, "NULL", parCampo.Texto)

        ElseIf parClausula = enuTipoClausula.eWhere Then
            'Monta cláusula WHERE
            If parCampo.Estado = enuEstado.eNulo Then
                MontaCampoString = MontaCampoString & parCampo.Nome & " IS NULL"
            ElseIf parCampo.Estado = enuEstado.eNaoNulo Then
                MontaCampoString = MontaCampoString & parCampo.Nome & " IS NOT NULL"
            Else
                If parCampo.UsaLike = True Then
                    ' With UsaLike, the CampoString overload of MontaLike is chosen from the
                    ' declared parameter type.
                    MontaCampoString = MontaCampoString & Me.MontaLike(parCampo)
                ElseIf parCampo.Operador = " IN " Or parCampo.Operador = " NOT IN " Then
                    MontaCampoString = MontaCampoString & parCampo.Nome & parCampo.Operador & "(" & parCampo.Texto & ")"
                Else
                    ' Operador carries its own spaces. With Operador " = " and Texto 'abc', the
                    ' fragment is "NOME = 'abc'".
                    MontaCampoString = MontaCampoString & parCampo.Nome & parCampo.Operador & parCampo.Texto
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Monta um campo do tipo Boolean
    ''' </summary>
    Public Function MontaCampoBoolean(parCampo As CampoBoolean,
                                      ByVal parMontouCampo As Boolean,
                                      ByVal parClausula As enuTipoClausula,
                                      ByVal parConector As String) As String

        MontaCampoBoolean = ""

        If parMontouCampo Then
            MontaCampoBoolean = parConector
        End If

        If parClausula = enuTipoClausula.eSet Then
            'Monta cláusula SET
            MontaCampoBoolean = MontaCampoBoolean & parCampo.Nome & " = " & If(parCampo.Estado = enuEstado.eNulo, "NULL", parCampo.Texto)

        ElseIf parClausula = enuTipoClausula.eWhere Then
            'Monta cláusula WHERE
            If CInt(parCampo.Estado) <> 0 Then
                If parCampo.Estado = enuEstado.eNulo Then
                    ' The Boolean fragments begin with a space, so after the connector the text
                    ' has a doubled space, such as " AND  ATIVO IS NULL".
                    MontaCampoBoolean = MontaCampoBoolean & " " & parCampo.Nome & " IS NULL"
                Else
                    ' Any non-null state, including eNaoNulo, is written as Nome, Operador and
                    ' Texto.
                    MontaCampoBoolean = MontaCampoBoolean & " " & parCampo.Nome & parCampo.Operador & parCampo.Texto
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Monta um campo do tipo Integer
    ''' </summary>
    Public Function MontaCampoInteger(parCampo As CampoInteger,
                                      ByVal parMontouCampo As Boolean,
                                      ByVal parClausula As enuTipoClausula,
                                      ByVal parConector As String) As String

        MontaCampoInteger = ""

        If parMontouCampo Then
            MontaCampoInteger = parConector
        End If

        If parClausula = enuTipoClausula.eSet Then
            'Monta cláusula SET
            MontaCampoInteger = MontaCampoInteger & parCampo.Nome & " = " & If(parCampo.Estado = enuEstado.eNulo, "NULL", parCampo.Texto)

        ElseIf parClausula = enuTipoClausula.eWhere Then
            'Monta cláusula WHERE
            If parCampo.EstadoValorFinal = enuEstado.eNaoInformado Or CDbl(parCampo.Texto) = CDbl(parCampo.ValorFinal) Then
                If parCampo.Estado = enuEstado.eNulo Then
                    MontaCampoInteger = MontaCampoInteger & parCampo.Nome & " IS NULL"
                ElseIf parCampo.Estado = enuEstado.eNaoNulo Then
                    MontaCampoInteger = MontaCampoInteger & parCampo.Nome & " IS NOT NULL"
                ElseIf parCampo.Operador = " IN " Or parCampo.Operador = " NOT IN " Then
                    MontaCampoInteger = MontaCampoInteger & parCampo.Nome & parCampo.Operador & "(" & parCampo.Texto & ")"
                Else
                    ' When start and end are equal, the field's own Operador is overwritten with "
                    ' = ", and that change stays on the object after this call. For example, Texto
                    ' 5, ValorFinal 5 and Operador " >= " give "NOME = 5".
                    If CDbl(parCampo.Texto) = CDbl(parCampo.ValorFinal) Then
                        parCampo.Operador = " = "
                    End If
                    MontaCampoInteger = MontaCampoInteger & parCampo.Nome & parCampo.Operador & parCampo.Texto
                End If
            ElseIf parCampo.Estado <> enuEstado.eNaoInformado And parCampo.EstadoValorFinal <> enuEstado.eNaoInformado And
                   parCampo.Estado <> enuEstado.eNulo And parCampo.EstadoValorFinal <> enuEstado.eNulo Then
                ' This branch runs when both ends are set and neither is null. Texto 5 and
                ' ValorFinal 10 give " NOME BETWEEN 5 AND 10", with the leading space that this
                ' and the partial branch add.
                MontaCampoInteger = MontaCampoInteger & " " & parCampo.Nome & " BETWEEN " & parCampo.Texto & " AND " & CStr(parCampo.ValorFinal)
            Else
                If parCampo.Estado <> enuEstado.eNaoInformado Then
                    ' This partial range runs when one end is unset or one is null. A start in the
                    ' eNaoNulo state is written as "= Texto", not as IS NOT NULL.
                    MontaCampoInteger = MontaCampoInteger & " " & parCampo.Nome & If(parCampo.Estado = enuEstado.eNulo, " IS NULL", " = " & parCampo.Texto)
                End If
                If parCampo.EstadoValorFinal <> enuEstado.eNaoInformado Then
                    ' The connector goes between the two halves only if the start half was
                    ' written. An unset start with ValorFinal 10 gives just " NOME <= 10".
                    If parCampo.Estado <> enuEstado.eNaoInformado Then
                        MontaCampoInteger = MontaCampoInteger & parConector
                    End If
                    MontaCampoInteger = MontaCampoInteger & " " & parCampo.Nome & If(parCampo.EstadoValorFinal = enuEstado.eNulo, " IS NULL", " <= " & CStr(parCampo.ValorFinal))
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Monta um campo do tipo Long
    ''' </summary>
    Public Function MontaCampoLong(parCampo As CampoLong,
                                   ByVal parMontouCampo As Boolean,
                                   ByVal parClausula As enuTipoClausula,
                                   ByVal parConector As String) As String

        MontaCampoLong = ""

        If parMontouCampo Then
            MontaCampoLong = parConector
        End If

        If parClausula = enuTipoClausula.eSet Then
            'Monta cláusula SET
            MontaCampoLong = MontaCampoLong & parCampo.Nome & " = " & If(parCampo.Estado = enuEstado.eNulo, "NULL", parCampo.Texto)

        ElseIf parClausula = enuTipoClausula.eWhere Then
            'Monta cláusula WHERE
            If parCampo.EstadoValorFinal = enuEstado.eNaoInformado Then
                If parCampo.Estado = enuEstado.eNulo Then
                    MontaCampoLong = MontaCampoLong & parCampo.Nome & " IS NULL"
                ElseIf parCampo.Estado = enuEstado.eNaoNulo Then
                    MontaCampoLong = MontaCampoLong & parCampo.Nome & " IS NOT NULL"
                ElseIf parCampo.Operador = " IN " Or parCampo.Operador = " NOT IN " Then
                    MontaCampoLong = MontaCampoLong & parCampo.Nome & parCampo.Operador & "(" & parCampo.Texto & ")"
                Else
                    MontaCampoLong = MontaCampoLong & parCampo.Nome & parCampo.Operador & parCampo.Texto
                End If
            ElseIf parCampo.Estado <> enuEstado.eNaoInformado And parCampo.EstadoValorFinal <> enuEstado.eNaoInformado And
                   parCampo.Estado <> enuEstado.eNulo And parCampo.EstadoValorFinal <> enuEstado.eNulo Then
                ' The start is taken from Texto and the end from ValorFinal converted with CStr.
                MontaCampoLong = MontaCampoLong & " " & parCampo.Nome & " BETWEEN " & parCampo.Texto & " AND " & CStr(parCampo.ValorFinal)
            Else
                If parCampo.Estado <> enuEstado.eNaoInformado Then
                    MontaCampoLong = MontaCampoLong & " " & parCampo.Nome & If(parCampo.Estado = enuEstado.eNulo, " IS NULL", " = " & parCampo.Texto)
                End If
                If parCampo.EstadoValorFinal <> enuEstado.eNaoInformado Then
                    If parCampo.Estado <> enuEstado.eNaoInformado Then
                        MontaCampoLong = MontaCampoLong & parConector
                    End If
                    MontaCampoLong = MontaCampoLong & " " & parCampo.Nome & If(parCampo.EstadoValorFinal = enuEstado.eNulo, " IS NULL", " <= " & CStr(parCampo.ValorFinal))
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Monta um campo do tipo Single
    ''' </summary>
    Public Function MontaCampoSingle(parCampo As CampoSingle,
                                     ByVal parMontouCampo As Boolean,
                                     ByVal parClausula As enuTipoClausula,
                                     ByVal parConector As String) As String

        MontaCampoSingle = ""

        If parMontouCampo Then
            MontaCampoSingle = parConector
        End If

        If parClausula = enuTipoClausula.eSet Then
            'Monta cláusula SET
            MontaCampoSingle = MontaCampoSingle & parCampo.Nome & " = " & If(parCampo.Estado = enuEstado.eNulo, "NULL", parCampo.Texto)

        ElseIf parClausula = enuTipoClausula.eWhere Then
            'Monta cláusula WHERE
            If parCampo.EstadoValorFinal = enuEstado.eNaoInformado Or CDbl(parCampo.Texto) = CDbl(parCampo.ValorFinal) Then
                If parCampo.Estado = enuEstado.eNulo Then
                    MontaCampoSingle = MontaCampoSingle & parCampo.Nome & " IS NULL"
                ElseIf parCampo.Estado = enuEstado.eNaoNulo Then
                    MontaCampoSingle = MontaCampoSingle & parCampo.Nome & " IS NOT NULL"
                ElseIf parCampo.Operador = " IN " Or parCampo.Operador = " NOT IN " Then
                    MontaCampoSingle = MontaCampoSingle & parCampo.Nome & parCampo.Operador & "(" & parCampo.Texto & ")"
                Else
                    If CDbl(parCampo.Texto) = CDbl(parCampo.ValorFinal) Then
                        ' Operador is changed on the field object when the ends are equal, the
                        ' same as in the Integer builder.
                        parCampo.Operador = " = "
                    End If
                    MontaCampoSingle = MontaCampoSingle & parCampo.Nome & parCampo.Operador & parCampo.Texto
                End If
            ElseIf parCampo.Estado <> enuEstado.eNaoInformado And parCampo.EstadoValorFinal <> enuEstado.eNaoInformado And
                   parCampo.Estado <> enuEstado.eNulo And parCampo.EstadoValorFinal <> enuEstado.eNulo Then
                ' CStr formats ValorFinal with the current culture, while Texto is used as given.
                MontaCampoSingle = MontaCampoSingle & " " & parCampo.Nome & " BETWEEN " & parCampo.Texto & " AND " & CStr(parCampo.ValorFinal)
            Else
                If parCampo.Estado <> enuEstado.eNaoInformado Then
                    ' A null start gives " NOME IS NULL". Any other informed start gives " NOME =
                    ' " followed by Texto.
                    MontaCampoSingle = MontaCampoSingle & " " & parCampo.Nome & If(parCampo.Estado = enuEstado.eNulo, " IS NULL", " = " & parCampo.Texto)
                End If
                If parCampo.EstadoValorFinal <> enuEstado.eNaoInformado Then
                    If parCampo.Estado <> enuEstado.eNaoInformado Then
                        MontaCampoSingle = MontaCampoSingle & parConector
                    End If
                    MontaCampoSingle = MontaCampoSingle & " " & parCampo.Nome & If(parCampo.EstadoValorFinal = enuEstado.eNulo, " IS NULL", " <= " & CStr(parCampo.ValorFinal))
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Monta um campo do tipo Double
    ''' </summary>
    Public Function MontaCampoDouble(parCampo As CampoDouble,
                                     ByVal parMontouCampo As Boolean,
                                     ByVal parClausula As enuTipoClausula,
                                     ByVal parConector As String) As String

        MontaCampoDouble = ""

        If parMontouCampo Then
            MontaCampoDouble = parConector
        End If

        If parClausula = enuTipoClausula.eSet Then
            'Monta cláusula SET
            MontaCampoDouble = MontaCampoDouble & parCampo.Nome & " = " & If(parCampo.Estado = enuEstado.eNulo, "NULL", parCampo.Texto)
        ElseIf parClausula = enuTipoClausula.eWhere Then
            'Monta cláusula WHERE
            If parCampo.EstadoValorFinal = enuEstado.eNaoInformado Or CDbl(parCampo.Texto) = CDbl(parCampo.ValorFinal) Then
                If parCampo.Estado = enuEstado.eNulo Then
                    MontaCampoDouble = MontaCampoDouble & parCampo.Nome & " IS NULL"
                ElseIf parCampo.Estado = enuEstado.eNaoNulo Then
                    MontaCampoDouble = MontaCampoDouble & parCampo.Nome & " IS NOT NULL"
                ElseIf parCampo.Operador = " IN " Or parCampo.Operador = " NOT IN " Then
                    MontaCampoDouble = MontaCampoDouble & parCampo.Nome & parCampo.Operador & "(" & parCampo.Texto & ")"
                Else
                    If CDbl(parCampo.Texto) = CDbl(parCampo.ValorFinal) Then
                        parCampo.Operador = " = "
                    End If
                    MontaCampoDouble = MontaCampoDouble & parCampo.Nome & parCampo.Operador & parCampo.Texto
                End If
            ElseIf parCampo.Estado <> enuEstado.eNaoInformado And parCampo.EstadoValorFinal <> enuEstado.eNaoInformado And
                   parCampo.Estado <> enuEstado.eNulo And parCampo.EstadoValorFinal <> enuEstado.eNulo Then
                ' The end value is formatted with at least one decimal digit and no grouping, and
                ' then any comma becomes a dot. Under a comma-decimal culture 2.5 gives "2,5",
                ' which becomes "2.5", and 3 gives "3.0". The start still comes from Texto
                ' unchanged.
                MontaCampoDouble = MontaCampoDouble & " " & parCampo.Nome & " BETWEEN " & parCampo.Texto & " AND " & Replace(Format6(parCampo.ValorFinal, "#######0.0#######", 0, 0), ",", ".")
            Else
                If parCampo.Estado <> enuEstado.eNaoInformado Then
                    ' In the partial range, the start is also reformatted from Texto, unlike the
                    ' BETWEEN branch above.
                    MontaCampoDouble = MontaCampoDouble & " " & parCampo.Nome & If(parCampo.Estado = enuEstado.eNulo, " IS NULL", " = " & Replace(Format6(parCampo.Texto, "#######0.0#######", 0, 0), ",", "."))
                End If
                If parCampo.EstadoValorFinal <> enuEstado.eNaoInformado Then
                    If parCampo.Estado <> enuEstado.eNaoInformado Then
                        MontaCampoDouble = MontaCampoDouble & parConector
                    End If
                    ' The end of a partial range uses the same formatting, which gives text such
                    ' as " NOME <= 10.0".
                    MontaCampoDouble = MontaCampoDouble & " " & parCampo.Nome & If(parCampo.EstadoValorFinal = enuEstado.eNulo, " IS NULL", " <= " & Replace(Format6(parCampo.ValorFinal, "#######0.0#######", 0, 0), ",", "."))
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Monta um campo do tipo Currency
    ''' </summary>
    Public Function MontaCampoCurrency(parCampo As CampoCurrency,
                                       ByVal parMontouCampo As Boolean,
                                       ByVal parClausula As enuTipoClausula,
                                       ByVal parConector As String) As String

        MontaCampoCurrency = ""

        If parMontouCampo Then
            MontaCampoCurrency = parConector
        End If

        If parClausula = enuTipoClausula.eSet Then
            'Monta cláusula SET
            MontaCampoCurrency = MontaCampoCurrency & parCampo.Nome & " = " & If(parCampo.Estado = enuEstado.eNulo, "NULL", parCampo.Texto)
        ElseIf parClausula = enuTipoClausula.eWhere Then
            'Monta cláusula WHERE
            If parCampo.EstadoValorFinal = enuEstado.eNaoInformado Or CDbl(parCampo.Texto) = CDbl(parCampo.ValorFinal) Then
                If parCampo.Estado = enuEstado.eNulo Then
                    MontaCampoCurrency = MontaCampoCurrency & parCampo.Nome & " IS NULL"
                ElseIf parCampo.Estado = enuEstado.eNaoNulo Then
                    MontaCampoCurrency = MontaCampoCurrency & parCampo.Nome & " IS NOT NULL"
                ElseIf parCampo.Operador = " IN " Or parCampo.Operador = " NOT IN " Then
                    MontaCampoCurrency = MontaCampoCurrency & parCampo.Nome & parCampo.Operador & "(" & parCampo.Texto & ")"
                Else
                    If CDbl(parCampo.Texto) = CDbl(parCampo.ValorFinal) Then
                        parCampo.Operador = " = "
                    End If
                    MontaCampoCurrency = MontaCampoCurrency & parCampo.Nome & parCampo.Operador & parCampo.Texto
                End If
            ElseIf parCampo.Estado <> enuEstado.eNaoInformado And parCampo.EstadoValorFinal <> enuEstado.eNaoInformado And
                   parCampo.Estado <> enuEstado.eNulo And parCampo.EstadoValorFinal <> enuEstado.eNulo Then
                ' Only the end of the range goes through Format6. The start is whatever Texto
                ' already holds.
                MontaCampoCurrency = MontaCampoCurrency & " " & parCampo.Nome & " BETWEEN " & parCampo.Texto & " AND " & Replace(Format6(parCampo.ValorFinal, "#######0.0#######", 0, 0), ",", ".")
            Else
                If parCampo.Estado <> enuEstado.eNaoInformado Then
                    MontaCampoCurrency = MontaCampoCurrency & " " & parCampo.Nome & If(parCampo.Estado = enuEstado.eNulo, " IS NULL", " = " & Replace(Format6(parCampo.Texto, "#######0.0#######", 0, 0), ",", "."))
                End If
                If parCampo.EstadoValorFinal <> enuEstado.eNaoInformado Then
                    If parCampo.Estado <> enuEstado.eNaoInformado Then
                        MontaCampoCurrency = MontaCampoCurrency & parConector
                    End If
                    ' When the start is unset, this half stands alone without a connector.
                    MontaCampoCurrency = MontaCampoCurrency & " " & parCampo.Nome & If(parCampo.EstadoValorFinal = enuEstado.eNulo, " IS NULL", " <= " & Replace(Format6(parCampo.ValorFinal, "#######0.0#######", 0, 0), ",", "."))
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Monta um campo do tipo Date
    ''' </summary>
    Public Function MontaCampoDate(parCampo As CampoDate,
                                   ByVal parMontouCampo As Boolean,
                                   ByVal parClausula As enuTipoClausula,
                                   ByVal parConector As String) As String

        MontaCampoDate = ""
        ' Only the range end uses this #-delimited literal, built from ValorFinal. If TipoData
        ' matches none of the three cases, it stays empty.
        Dim strValorDataAccess As String = ""

        'Monta a data da classe
        Select Case parCampo.TipoData
            Case enuTipoData.eData
                ' The pattern gives month, day and year. In the time patterns, mm follows hh and
                ' so means minutes.
                strValorDataAccess = "#" & Format6(parCampo.ValorFinal, "MM/DD/YYYY", 0, 0) & "#"
            Case enuTipoData.eHora
                strValorDataAccess = "#" & Format6(parCampo.ValorFinal, "hh:mm:ss", 0, 0) & "#"
            Case enuTipoData.eDataHora
                strValorDataAccess = "#" & Format6(parCampo.ValorFinal, "MM/DD/YYYY hh:mm:ss", 0, 0) & "#"
        End Select

        If parMontouCampo Then
            MontaCampoDate = parConector
        End If

        If parClausula = enuTipoClausula.eSet Then
            'Monta cláusula SET
            If parCampo.Estado = enuEstado.eNulo Then
                ' In SET, the start value Texto is used, and strValorDataAccess is not.
                MontaCampoDate = MontaCampoDate & parCampo.Nome & " = NULL"
            Else
                MontaCampoDate = MontaCampoDate & parCampo.Nome & " = " & parCampo.Texto
            End If
        ElseIf parClausula = enuTipoClausula.eWhere Then
            'Monta cláusula WHERE
            If parCampo.EstadoValorFinal = enuEstado.eNaoInformado Or parCampo.Valor = parCampo.ValorFinal Then
                If parCampo.Estado = enuEstado.eNulo Then
                    MontaCampoDate = MontaCampoDate & parCampo.Nome & " IS NULL"
                ElseIf parCampo.Estado = enuEstado.eNaoNulo Then
                    MontaCampoDate = MontaCampoDate & parCampo.Nome & " IS NOT NULL"
                ElseIf parCampo.Operador = " IN " Or parCampo.Operador = " NOT IN " Then
                    MontaCampoDate = MontaCampoDate & parCampo.Nome & parCampo.Operador & "(" & parCampo.Texto & ")"
                Else
                    'Monta o parâmetro "WHERE" considerando valor
                    If parCampo.Valor = parCampo.ValorFinal Then
                        ' As in the numeric builders, Operador is overwritten on the field object
                        ' when the ends match.
                        parCampo.Operador = " = "
                    End If
                    ' An extra space is written after Operador, which gives text such as "DATA =
                    ' #...#". The doubled space has no effect on the SQL.
                    MontaCampoDate = MontaCampoDate & parCampo.Nome & parCampo.Operador & " " & parCampo.Texto
                End If
            ElseIf parCampo.Estado <> enuEstado.eNaoInformado And parCampo.EstadoValorFinal <> enuEstado.eNaoInformado And
                   parCampo.Estado <> enuEstado.eNulo And parCampo.EstadoValorFinal <> enuEstado.eNulo Then
                ' The start comes from Texto as given, and the end from the #-delimited literal.
                MontaCampoDate = MontaCampoDate & parCampo.Nome & " BETWEEN " & parCampo.Texto

                MontaCampoDate = MontaCampoDate & " AND " & strValorDataAccess
            Else
                If parCampo.Estado <> enuEstado.eNaoInformado Then
                    If parCampo.Estado = enuEstado.eNulo Then
                        MontaCampoDate = MontaCampoDate & parCampo.Nome & " IS NULL"
                    ElseIf parCampo.Estado = enuEstado.eNaoNulo Then
                        ' Unlike the numeric builders, the date partial range writes IS NOT NULL
                        ' for the eNaoNulo state, on either end.
                        MontaCampoDate = MontaCampoDate & parCampo.Nome & " IS NOT NULL"
                    Else
                        MontaCampoDate = MontaCampoDate & parCampo.Nome & " = " & parCampo.Texto
                    End If
                End If
                If parCampo.EstadoValorFinal <> enuEstado.eNaoInformado Then
                    If parCampo.Estado <> enuEstado.eNaoInformado Then
                        MontaCampoDate = MontaCampoDate & parConector
                    End If
                    If parCampo.EstadoValorFinal = enuEstado.eNulo Then
                        MontaCampoDate = MontaCampoDate & parCampo.Nome & " IS NULL"
                    ElseIf parCampo.EstadoValorFinal = enuEstado.eNaoNulo Then
                        MontaCampoDate = MontaCampoDate & parCampo.Nome & " IS NOT NULL"
                    Else
                        ' The end of the partial range is always written through
                        ' strValorDataAccess, so an unmatched TipoData gives "NOME <= " with
                        ' nothing after it.
                        MontaCampoDate = MontaCampoDate & parCampo.Nome & " <= " & strValorDataAccess
                    End If
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Monta um campo do tipo Byte
    ''' </summary>
    Public Function MontaCampoByte(parCampo As CampoByte,
                                   ByVal parMontouCampo As Boolean,
                                   ByVal parClausula As enuTipoClausula,
                                   ByVal parConector As String) As String

        MontaCampoByte = ""

        If parMontouCampo Then
            MontaCampoByte = parConector
        End If

        If parClausula = enuTipoClausula.eSet Then
            'Monta cláusula SET
            MontaCampoByte = MontaCampoByte & parCampo.Nome & " = " & If(parCampo.Estado = enuEstado.eNulo, "NULL", parCampo.Texto)

        ElseIf parClausula = enuTipoClausula.eWhere Then
            'Monta cláusula WHERE
            If parCampo.EstadoValorFinal = enuEstado.eNaoInformado Or CDbl(parCampo.Texto) = CDbl(parCampo.ValorFinal) Then
                If parCampo.Estado = enuEstado.eNulo Then
                    MontaCampoByte = MontaCampoByte & parCampo.Nome & " IS NULL"
                ElseIf parCampo.Estado = enuEstado.eNaoNulo Then
                    MontaCampoByte = MontaCampoByte & parCampo.Nome & " IS NOT NULL"
                ElseIf parCampo.Operador = " IN " Or parCampo.Operador = " NOT IN " Then
                    MontaCampoByte = MontaCampoByte & parCampo.Nome & parCampo.Operador & "(" & parCampo.Texto & ")"
                Else
                    If CDbl(parCampo.Texto) = CDbl(parCampo.ValorFinal) Then
                        parCampo.Operador = " = "
                    End If
                    MontaCampoByte = MontaCampoByte & parCampo.Nome & parCampo.Operador & parCampo.Texto
                End If
            ElseIf parCampo.Estado <> enuEstado.eNaoInformado And parCampo.EstadoValorFinal <> enuEstado.eNaoInformado And
                   parCampo.Estado <> enuEstado.eNulo And parCampo.EstadoValorFinal <> enuEstado.eNulo Then
                MontaCampoByte = MontaCampoByte & parCampo.Nome & " BETWEEN " & parCampo.Texto & " AND " & CStr(parCampo.ValorFinal)
            Else
                If parCampo.Estado <> enuEstado.eNaoInformado Then
                    MontaCampoByte = MontaCampoByte & parCampo.Nome & If(parCampo.Estado = enuEstado.eNulo, " IS NULL", " = " & parCampo.Texto)
                End If
                If parCampo.EstadoValorFinal <> enuEstado.eNaoInformado Then
                    If parCampo.Estado <> enuEstado.eNaoInformado Then
                        ' The connector separates the start and end halves only when both are
                        ' written.
                        MontaCampoByte = MontaCampoByte & parConector
                    End If
                    MontaCampoByte = MontaCampoByte & parCampo.Nome & If(parCampo.EstadoValorFinal = enuEstado.eNulo, " IS NULL", " <= " & CStr(parCampo.ValorFinal))
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Monta o conteúdo do campo IN (value1, value2...)
    ''' </summary>
    Public Function MontaIn(parCampo As CampoString,
                            ByVal parMontouCampo As Boolean,
                            ByVal parClausula As enuTipoClausula,
                            ByVal parConector As String) As String

        MontaIn = ""

        If parMontouCampo Then
            MontaIn = parConector
        End If

        ' Text is produced only for WHERE. For any other clause, the result is the connector or an
        ' empty string.
        If parClausula = enuTipoClausula.eWhere Then
            'Monta cláusula WHERE
            If parCampo.Estado = enuEstado.eNulo Then
                MontaIn = MontaIn & parCampo.Nome & " IS NULL"
            ElseIf parCampo.Estado = enuEstado.eNaoNulo Then
                MontaIn = MontaIn & parCampo.Nome & " IS NOT NULL"
            Else
                ' Semicolons are accepted as separators and are turned into commas before
                ' splitting. The field's Texto is overwritten by this and by the steps below.
                parCampo.Texto = Replace(parCampo.Texto, ";", ",")
                Dim aux() As String = Split6(parCampo.Texto, ",", -1, CompareMethod.Binary)
                If InStr(parCampo.Texto, ",") > 0 Then
                    parCampo.Texto = ""
                    For i As Short = 0 To UBound6(aux, 1)
                        ' Each item is wrapped in single quotes, with its embedded quotes doubled,
                        ' and a comma follows. Items are not trimmed, so "a, b" gives 'a',' b'.
                        parCampo.Texto &= "'" & Replace(aux(i), "'", "''") & "',"
                    Next
                Else
                    ' A single item gets the same quoting. An empty Texto becomes "''," here and
                    ' ends as "NOME IN ('')".
                    parCampo.Texto = "'" & Replace(parCampo.Texto, "'", "''") & "',"
                End If
                ' This removes the final comma. For example, "a;b'c" becomes "'a','b''c'", and the
                ' fragment is "NOME IN ('a','b''c')".
                parCampo.Texto = Mid(parCampo.Texto, 1, Len6(parCampo.Texto) - 1)
                MontaIn = MontaIn & parCampo.Nome & " IN (" & parCampo.Texto & ")"
            End If
        End If

    End Function

    ''' <summary>
    ''' Monta um campo do tipo Binary
    ''' </summary>
    Public Function MontaCampoBinary(parCampo As CampoBinary,
                                     ByVal parMontouCampo As Boolean,
                                     ByVal parClausula As enuTipoClausula,
                                     ByVal parConector As String) As String

        MontaCampoBinary = ""

        If parMontouCampo Then
            MontaCampoBinary = parConector
        End If

        If parClausula = enuTipoClausula.eSet Then
            'Monta cláusula SET
            If parCampo.Estado = enuEstado.eNulo Then
                MontaCampoBinary = MontaCampoBinary & parCampo.Nome & " = NULL"
            Else
                ' The value is wrapped in the ODBC scalar escape CONVERT(..., SQL_BINARY), and a
                ' trailing space follows.
                MontaCampoBinary = MontaCampoBinary & parCampo.Nome & " = {fn CONVERT(" & parCampo.Texto & ",SQL_BINARY)} "
            End If
        ElseIf parClausula = enuTipoClausula.eWhere Then
            'Monta cláusula WHERE
            If parCampo.Estado = enuEstado.eNulo Then
                MontaCampoBinary = MontaCampoBinary & parCampo.Nome & " IS NULL"
            ElseIf parCampo.Estado = enuEstado.eNaoNulo Then
                MontaCampoBinary = MontaCampoBinary & parCampo.Nome & " IS NOT NULL"
            ElseIf parCampo.UsaLike = True Then
                ' LIKE here compares against the converted Texto directly and does not go through
                ' MontaLike, so no % is added.
                MontaCampoBinary = MontaCampoBinary & parCampo.Nome & " LIKE {fn CONVERT(" & parCampo.Texto & ",SQL_BINARY)} "
            Else
                MontaCampoBinary = MontaCampoBinary & parCampo.Nome & " = {fn CONVERT(" & parCampo.Texto & ",SQL_BINARY)} "
            End If
        End If

    End Function

    ''' <summary>
    ''' Gera expressões LIKE para o parâmetro parCampo (Memo)
    ''' </summary>
    Public Function MontaLike(parCampo As CampoMemo) As String

        Dim strLike As String

        ' The * wildcard is turned into %, and the result is written back to the field's Valor, so
        ' the field keeps the changed text.
        parCampo.Valor = Replace(parCampo.Valor, "*", "%")

        ' A value that starts with % is used unchanged, and no trailing % is added. "*abc" becomes
        ' "%abc".
        If Mid(parCampo.Valor, 1, 1) = "%" Then
            strLike = parCampo.Valor
        ElseIf Mid(parCampo.Valor, Len6(parCampo.Valor), 1) <> "%" Then
            strLike = parCampo.Valor & "%"
        Else
            strLike = parCampo.Valor
        End If

        ' The name is upper-cased, the pattern is wrapped in double quotes, and any embedded
        ' double quote is doubled. Valor abc gives " NOME LIKE ""abc%""" as VB text, which is NOME
        ' LIKE "abc%" in the SQL.
        Return " " & UCase(parCampo.Nome) & " LIKE """ & Replace(strLike, """", """""") & """"

    End Function

    ''' <summary>
    ''' Gera expressões LIKE para o parâmetro parCampo (String)
    ''' </summary>
    Public Function MontaLike(parCampo As CampoString) As String

        Dim strLike As String

        ' This is the same as the CampoMemo overload. The compiler picks this one when the
        ' argument is declared as CampoString.
        parCampo.Valor = Replace(parCampo.Valor, "*", "%")

        If Mid(parCampo.Valor, 1, 1) = "%" Then
            strLike = parCampo.Valor
        ElseIf Mid(parCampo.Valor, Len6(parCampo.Valor), 1) <> "%" Then
            ' Only a value that neither starts nor ends with % gets the trailing wildcard.
            strLike = parCampo.Valor & "%"
        Else
            strLike = parCampo.Valor
        End If

        ' The leading space lets the result follow a connector directly.
        Return " " & UCase(parCampo.Nome) & " LIKE """ & Replace(strLike, """", """""") & """"

    End Function

#Region "Métodos Privados"

    ''' <summary>
    ''' Monta uma lista com os nomes dos campos editados.
    ''' </summary>
    Private Shared Function ListaCamposEditados(parObjetoRA As Object) As String()
        ' The returned array is read from index 1 by the callers, and only these names go into
        ' UPDATE and INSERT.
        Return shaReflexao.ListaCamposEditados(parObjetoRA)
    End Function

    ''' <summary>
    ''' Monta uma lista com os nomes dos campos.
    ''' </summary>
    Private Shared Function ListaCampos(parObjetoRA As Object) As String()
        ' This full list feeds SELECT, WHERE and ORDER BY.
        Return shaReflexao.ListaCampos(parObjetoRA)
    End Function

    ''' <summary>
    ''' Retorna o objeto parObjetoRA.&lt;Propriedade&gt;
    ''' </summary>
    Private Shared Function ObtemCampo(parObjetoRA As Object, ByVal parNome As String) As ICampo
        ' This reads the named property by late binding and casts it to ICampo. A missing
        ' property, or a value that does not implement ICampo, raises an error here.
        Return CType(CallByName(parObjetoRA, parNome, CallType.Get), ICampo)
    End Function

#End Region

End Class
End Namespace
