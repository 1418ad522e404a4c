' Checks and evaluates filter expressions written in a small VB-like dialect by turning each one
' into a 1-based array of Item tokens and reducing that array to a single value. AvaliaExpressao
' runs three steps in order: zzzCompilaExpressao splits, classifies, checks order and adds
' precedence brackets; zzzSubstituicaoValoresExpressao puts the current DAO row's field values in
' place of unknown names; zzzComputaExpressao collapses the leftmost ready operation until one
' item remains. VerificaSintaxeExpressao only compiles, adding a trial computation on placeholder
' values. Both public methods clear the two glf error fields first, and zzzErro sets them. Option
' Compare Text makes the tests on tokens, function names and field names case-insensitive.
Option Compare Text
Option Explicit On

Imports VBLibrary

'O Evolum arquiva as condições de recuperação/impressão das
'rotinas na forma de strings. Essas strings armazenam as expressões
'verdadeiras que serão avaliadas para a recuperação/impressão das
'linhas de uma rotina específica.
'
'Para a composição destas expressões é criado um pequeno
'"dialeto" de VB. A sintaxe do "dialeto" permite a inserção de expressões
'imbricadas totalmente ao estilo VB. Em tempo de recuperação/impressão
'de uma rotina, estas expressões são lidas para cada linha que compõe
'a rotina e as mesmas são substituídas pelos seus valores. Ao final, uma
'expressão verdadeira, somente com valores, é avaliada. O resultado da avaliação, de tipo
'booleano, é que determinará a aceitação ou não daquela linha para a recuperação/impressão.
'
'Essa classe é responsável pelas tarefas de verificação da sintaxe de
'uma expressão antes de arquivá-la, substituição dos valores de cada linha
'pelas expressões verdadeiras e a avaliação da expressão.
'No arquivamento de uma expressão o método "Compila" verifica se a sintaxe
'da expressão está OK. Essencialmente ele "quebra" a expressão em unidades
'mínimas, seus operandos, e verifica se a sequencia dessas unidades é
'adequada. Aqui ocorre a verificação de todos os operadores utilizados e
'os parâmetros das funções também suportadas.
'
'No processo de recuperação/impressão é utilizado também o método "compila"
'para particionar a expressão em unidades. Em seguida o que é feito é a
'substituição dos valores pelos nomes dos campos da tabela corrente.
'
'O terceiro passo é avaliar a expressão verdadeira utilizando recursos próprios
'do "dialeto".

<VB6ObjectAttribute("suAnaExp.clsAnalisadorExpressoes")>
Public Class clsAnalisadorExpressoes

    ''' <summary>
    ''' Text of the most recent error. zzzErro overwrites it, so when several checks fail in one
    ''' call only the last message survives. Both public methods reset it to an empty string before
    ''' they start.
    ''' </summary>
    Dim glfDescricaoUltimoErro As String = ""
    ''' <summary>
    ''' Set by zzzErro and cleared at the start of each public call. Besides feeding OcorreuErro, it
    ''' is read by zzzCompilaExpressao after its trial computation to decide whether the syntax
    ''' check passed. Any path that records an error therefore makes VerificaSintaxeExpressao return
    ''' False.
    ''' </summary>
    Dim glfOcorreuErro As Boolean
    '******************************************************************************************
    '** Possíveis tipos das unidades mínimas das expressões a serem analisadas.
    '** No caso das funções, os parâmetros são "particionados" como um operando autônomo.
    '******************************************************************************************
    Private Enum TipoItem
        ''' <summary>
        ''' Covers + - * / \ ^ &amp; and Mod. Only ^ and the * / \ group get precedence brackets
        ''' from zzzCompilaExpressao; the others are reduced strictly left to right.
        ''' </summary>
        OperadorAritmetico = 0
        ''' <summary>
        ''' The six comparisons = &lt;&gt; &lt; &gt; &lt;= &gt;=. Each one is wrapped in brackets
        ''' during compilation and evaluates to the string "True" or "False", not to a Boolean.
        ''' </summary>
        OperadorComparacao = 1
        ''' <summary>
        ''' Not, And, Or, Xor, Eqv, Imp and Like. They get no brackets of their own, so they apply
        ''' to whatever the comparison groups and the left-to-right reduction leave on each side of
        ''' them.
        ''' </summary>
        OperadorLogico = 2
        ValorBooleano = 3
        ''' <summary>
        ''' Written as Null in the text, with Null6 as its value after zzzConverteValorTipo. Null
        ''' database fields of any handled type also arrive with this type.
        ''' </summary>
        ValorNulo = 4
        ValorNumero = 5
        ''' <summary>
        ''' A literal between double quotes, stored with the quotes removed. Text and GUID fields
        ''' are given this type too when substituted.
        ''' </summary>
        ValorString = 6
        ''' <summary>
        ''' A literal between # signs, or a date field. The stored value is what CDate6 returns once
        ''' the # signs are removed.
        ''' </summary>
        ValorData = 7
        ''' <summary>
        ''' A name from the supported function list. Its arguments follow as separate items: "(",
        ''' values separated by Virgula items, and ")". Now is the one name that is checked without
        ''' brackets.
        ''' </summary>
        Funcao = 8
        ''' <summary>
        ''' Holds "(" both for brackets typed in the expression and for those zzzCompilaExpressao
        ''' inserts to force precedence. During computation it resets the operand slots, and that
        ''' reset is how grouping takes effect.
        ''' </summary>
        AbreParentese = 9
        FechaParentese = 10
        Virgula = 11
        ''' <summary>
        ''' Any token nothing else matched, normally a field name. zzzSubstituicaoValoresExpressao
        ''' replaces it with the field's value and type; during a syntax-only check it is replaced
        ''' by the string "1" instead.
        ''' </summary>
        ValorDesconhecido = 12
    End Enum
    ''' <summary>
    ''' One token of the expression. Every Item array in the class is 1-based: slot 0 is allocated
    ''' but holds no token, and the insertion loops read it as scratch when they shift items from
    ''' position 1.
    ''' </summary>
    Private Structure Item
        Public Tipo As TipoItem
        ''' <summary>
        ''' The converted value for literals and substituted fields. For everything else it holds
        ''' the token text: an operator symbol, a function name, a bracket or a comma.
        ''' </summary>
        Public Valor As Object
    End Structure
    '******************************************************************************************
    Public Function AvaliaExpressao(ByVal parExpressao As String, Optional ByVal parRecordset As Object = Nothing, _
    Optional ByVal parBookmark As Object = Nothing) As Object
        ' Filled by zzzCompilaExpressao through ByRef and then reduced in place by the later
        ' steps. Its length changes on every reduction.
        Dim lwCollItens() As Item

        '** Inicializa o objeto que avalia a expressão.
        glfOcorreuErro = False
        ' Both error fields are cleared so that OcorreuErro after the call reflects only this
        ' evaluation.
        glfDescricaoUltimoErro = ""

        '** Compila a expressão para dividi-la nos operandos que a compõem.
        If Not zzzCompilaExpressao(parExpressao, False, lwCollItens) Then
            ' Compilation failed because of unbalanced or misplaced tokens or wrong argument
            ' counts, and the reason is already in DescricaoUltimoErro. No trial computation runs
            ' here because the second argument is False, so unknown names survive to the
            ' substitution step.
            AvaliaExpressao = Null6
            Exit Function
        End If
        '** Substitui nomes de campos por seus valores na tabela corrente (caso seja necessário).
        If Not zzzSubstituicaoValoresExpressao(lwCollItens, parRecordset, parBookmark) Then
            ' Substitution fails when the recordset argument is not a DAORecordset or one of its
            ' fields has a type that step does not handle. The cursor position has been put back
            ' before it returns.
            AvaliaExpressao = Null6
            Exit Function
        End If

        ' The value left in the last item. Its type depends on the final operation: comparisons
        ' give the string "True" or "False", And, Or and Xor give a Boolean, and functions and
        ' arithmetic give their own types. An exception inside the computation gives Null6.
        AvaliaExpressao = zzzComputaExpressao(lwCollItens)
    End Function
    '******************************************************************************************
    Public ReadOnly Property DescricaoUltimoErro() As String
        Get
            ' Message from the last zzzErro call made during the most recent AvaliaExpressao or
            ' VerificaSintaxeExpressao. It is empty when nothing failed.
            DescricaoUltimoErro = glfDescricaoUltimoErro
        End Get
    End Property
    '******************************************************************************************
    Public ReadOnly Property OcorreuErro() As Boolean

        Get
            OcorreuErro = glfOcorreuErro
        End Get
    End Property
    '******************************************************************************************
    Public Function VerificaSintaxeExpressao(ByVal parExpressao As String) As Boolean
        ' Receives the compiled tokens but is discarded; only the success flag is returned.
        Dim lwCollItens() As Item

        '** Inicializa o objeto que avalia a expressão.
        glfOcorreuErro = False
        glfDescricaoUltimoErro = ""

        ' True only when tokenising, the bracket balance, the order checks and a trial computation
        ' with unknown names set to "1" all succeed. Names are not checked against any table, so
        ' an unknown field name still passes.
        Return zzzCompilaExpressao(parExpressao, True, lwCollItens)
    End Function
    '******************************************************************************************
    '** Objetivo: Calcula o valor da expressão, considerando que ela é uma expressão
    '**          válida e só contém valores.
    '******************************************************************************************
    Private Function zzzComputaExpressao(ByRef parOperandos() As Item) As Object
        ' Scan position in parOperandos. It returns to 1 after every reduction, so each pass
        ' starts again from the left on the shortened array.
        Dim lwInd As Integer
        Dim lwIndR As Integer
        ' Name of the function whose argument list is being read. It is cleared when an operator
        ' or a plain "(" is met, so a function is reduced only once each of its arguments is
        ' already a single value.
        Dim lwUltimaFuncao As String
        ' Operator met most recently. The binary step uses it once two values have been collected.
        Dim lwUltimoOperador As String
        ' True between a function name and the "(" that follows it. That bracket is then treated
        ' as the start of the call, and it keeps lwUltimaFuncao instead of clearing it.
        Dim lwOperadorOk As Boolean
        Dim lwResultado As Object
        ' Slots for the values read since the last reset, filled in order. Six are kept because
        ' Replace, the longest call, takes six arguments. At a function's closing bracket, the
        ' number of filled slots selects the arity.
        Dim lwOperando1 As Object
        Dim lwOperando2 As Object
        Dim lwOperando3 As Object
        Dim lwOperando4 As Object
        Dim lwOperando5 As Object
        Dim lwOperando6 As Object

        '** Observe que a função "zzzCompilaExpressao" ordena a expressão de modo que
        '** as subexpressões contidas entre parênteses e as funções com parâmetros são
        '** avaliados primeiro que os outros membros da expressão.
        '** Os operadores ficam ordenados por precedência.
        '** Os cálculos da expressão são combinações binárias de operandos e operadores,
        '** sendo que o caso unário se aplica às operações com os operadores "Not" e "-"
        '** que só possuem um operando.

        lwInd = 1
        lwUltimaFuncao = ""
        lwUltimoOperador = ""
        lwOperadorOk = False
        lwResultado = Nothing
        ' Empty6 marks a slot as free. The value case below fills the first slot for which
        ' IsEmpty6 is true.
        lwOperando1 = Empty6
        lwOperando2 = Empty6
        lwOperando3 = Empty6
        lwOperando4 = Empty6
        lwOperando5 = Empty6
        lwOperando6 = Empty6

        ' Any exception in the loop is treated as a syntax error in the Catch block. Examples are
        ' an index past the array end, a failed conversion, or an operator applied to incompatible
        ' values.
        Try
            ' Runs until one item remains, or while that single item is still a function, so a
            ' lone Now is turned into its date value before the loop stops. With an empty
            ' expression the array has only slot 0, so reading item 1 throws inside the Try and
            ' the result is Null6.
            Do While UBound6(parOperandos) > 1 Or parOperandos(1).Tipo = TipoItem.Funcao

                ' Virgula, FechaParentese and ValorDesconhecido items have no case here. They fall
                ' straight to the function and operator checks that follow.
                Select Case parOperandos(lwInd).Tipo
                    '** O "(" anterior a uma função simboliza uma noção de chamada de função
                    '** e não é armazenado na coleção de operandos. Em função dessa inconsistência
                    '** futura é que se trata essa questão aqui de modo diferente.
                    '** Isto é, trata o "(" que segue uma função sem armazená-lo.
                    '** Quando eu achar o ")" que fecha a chamada o tratamento é outro.
                    Case TipoItem.AbreParentese
                        ' A bracket pair around exactly one item, as in ( 5 ), is collapsed to
                        ' that item when the "(" does not belong to a function call. Example: ( 5
                        ' ) + 2 at positions 1 to 5 becomes 5 + 2 at positions 1 to 3, and the
                        ' array shrinks by two.
                        If lwInd + 2 <= UBound6(parOperandos) _
                         AndAlso Not lwOperadorOk _
                         AndAlso parOperandos(lwInd + 2).Tipo = TipoItem.FechaParentese Then
                            '** Move os operandos uma posição para cima na coleção de operandos.
                            parOperandos(lwInd).Tipo = parOperandos(lwInd + 1).Tipo
                            parOperandos(lwInd).Valor = parOperandos(lwInd + 1).Valor
                            ' Items after the ")" move two slots left, over the old value and ")"
                            ' positions, which closes the gap.
                            For lwIndR = lwInd + 3 To UBound6(parOperandos)
                                parOperandos(lwIndR - 2).Tipo = parOperandos(lwIndR).Tipo
                                parOperandos(lwIndR - 2).Valor = parOperandos(lwIndR).Valor
                            Next
                            '** Redimensiona a coleção para comportar o item reduzido em 2 posições.
                            ReDim Preserve parOperandos(UBound6(parOperandos) - 2)
                            '** Volta o contador para reinicializar o processo.
                            lwInd = 1
                            ' The array has changed shape, so the scan restarts at item 1 with
                            ' every slot and marker cleared.
                            lwUltimoOperador = ""
                            lwOperadorOk = False
                            lwUltimaFuncao = ""
                            lwOperando1 = Empty6
                            lwOperando2 = Empty6
                            lwOperando3 = Empty6
                            lwOperando4 = Empty6
                            lwOperando5 = Empty6
                            lwOperando6 = Empty6
                        Else
                            lwInd = lwInd + 1
                            ' For a call's "(" the pending function name is kept. A plain "("
                            ' opens a nested group, so any pending function is dropped and found
                            ' again on a later pass. Clearing the operand slots below means only
                            ' values inside the innermost group are paired.
                            If lwOperadorOk Then
                                lwOperadorOk = False
                            Else
                                lwUltimaFuncao = ""
                            End If
                            lwUltimoOperador = ""
                            lwOperando1 = Empty6
                            lwOperando2 = Empty6
                            lwOperando3 = Empty6
                            lwOperando4 = Empty6
                            lwOperando5 = Empty6
                            lwOperando6 = Empty6
                        End If
                        ' A bracket never completes an operation, so the function and operator
                        ' checks are skipped.
                        Continue Do

                    Case TipoItem.ValorNulo, TipoItem.ValorNumero, TipoItem.ValorString, TipoItem.ValorBooleano, _
                    TipoItem.ValorData
' Jump target for Now after it has been replaced by the current date and time.
header_ValorNulo_ValorNumero_ValorString_ValorData_ValorBooleano:
                        ' Example: in Left ( "abcd" , 2 ) the string fills slot 1 and the 2 fills
                        ' slot 2; commas add nothing. A seventh or later value would overwrite
                        ' slot 6.
                        If IsEmpty6(lwOperando1) Then
                            lwOperando1 = parOperandos(lwInd).Valor
                        Else
                            If IsEmpty6(lwOperando2) Then
                                lwOperando2 = parOperandos(lwInd).Valor
                            Else
                                If IsEmpty6(lwOperando3) Then
                                    lwOperando3 = parOperandos(lwInd).Valor
                                Else
                                    If IsEmpty6(lwOperando4) Then
                                        lwOperando4 = parOperandos(lwInd).Valor
                                    Else
                                        If IsEmpty6(lwOperando5) Then
                                            lwOperando5 = parOperandos(lwInd).Valor
                                        Else
                                            lwOperando6 = parOperandos(lwInd).Valor
                                        End If
                                    End If
                                End If
                            End If
                        End If

                    Case TipoItem.Funcao
                        ' Now has no arguments, so it becomes a date value in its own slot and is
                        ' then handled like any literal.
                        If CStr(parOperandos(lwInd).Valor) = "Now" Then
                            parOperandos(lwInd).Tipo = TipoItem.ValorData
                            parOperandos(lwInd).Valor = Now
                            GoTo header_ValorNulo_ValorNumero_ValorString_ValorData_ValorBooleano
                        Else
                            ' Any other function: its name is remembered, its "(" is expected
                            ' next, and the values collected so far are dropped so that only its
                            ' arguments are counted.
                            lwUltimaFuncao = CStr(parOperandos(lwInd).Valor)
                            lwOperadorOk = True
                            lwOperando1 = Empty6
                            lwOperando2 = Empty6
                            lwOperando3 = Empty6
                            lwOperando4 = Empty6
                            lwOperando5 = Empty6
                            lwOperando6 = Empty6
                        End If

                    Case TipoItem.OperadorAritmetico, TipoItem.OperadorComparacao, _
                    TipoItem.OperadorLogico
                        ' An operator binds to the value just before it: the most recent filled
                        ' slot is moved into slot 1 and the others are cleared. Example: in Left (
                        ' "abcd" , 1 + 1 ) the "+" finds "abcd" and 1 collected. The 1 becomes the
                        ' left operand, and Left waits for a later pass.
                        If Not IsEmpty6(lwOperando6) Then
                            lwOperando1 = lwOperando6
                            lwOperando2 = Empty6
                            lwOperando3 = Empty6
                            lwOperando4 = Empty6
                            lwOperando5 = Empty6
                            lwOperando6 = Empty6
                        End If
                        If Not IsEmpty6(lwOperando5) Then
                            lwOperando1 = lwOperando5
                            lwOperando2 = Empty6
                            lwOperando3 = Empty6
                            lwOperando4 = Empty6
                            lwOperando5 = Empty6
                        End If
                        If Not IsEmpty6(lwOperando4) Then
                            lwOperando1 = lwOperando4
                            lwOperando2 = Empty6
                            lwOperando3 = Empty6
                            lwOperando4 = Empty6
                        End If
                        If Not IsEmpty6(lwOperando3) Then
                            lwOperando1 = lwOperando3
                            lwOperando2 = Empty6
                            lwOperando3 = Empty6
                        End If
                        If Not IsEmpty6(lwOperando2) Then
                            lwOperando1 = lwOperando2
                            lwOperando2 = Empty6
                        End If
                        ' Clearing the function name defers the enclosing call until this
                        ' operation has been reduced and the scan restarts.
                        lwUltimoOperador = CStr(parOperandos(lwInd).Valor)
                        lwUltimaFuncao = ""
                        lwOperadorOk = False
                End Select


                ' A function is reduced when its closing bracket is reached, and the number of
                ' filled slots decides the arity, tried from six down to one. With k arguments the
                ' call spans 2k + 2 items (name, "(", k values, k - 1 commas, ")"). The name
                ' therefore sits at lwInd - (2k + 1): 13, 11, 9, 7, 5 or 3 back. The result is
                ' written over the name and the rest of the call is removed.
                If lwUltimaFuncao <> "" Then
                    If parOperandos(lwInd).Tipo = TipoItem.FechaParentese Then
                        If Not IsEmpty6(lwOperando6) Then
                            Select Case lwUltimaFuncao
                                Case "Replace"
                                    If Not IsEmpty6(lwOperando6) Then

                                        ' Six arguments map to Replace(text, find, replacement,
                                        ' start, count, compare).
                                        parOperandos(lwInd - 13).Tipo = TipoItem.ValorString
                                        parOperandos(lwInd - 13).Valor = Replace(CStr(lwOperando1), CStr(lwOperando2), _
                                        CStr(lwOperando3), _
                                        CInt(lwOperando4), CInt(lwOperando5), CInt(lwOperando6))
                                    End If
                                ' A name that does not take this many arguments is not reduced
                                ' here. Because a function is still pending, the operator step
                                ' below only advances the scan.
                                Case Else
                                    GoTo header_Operador
                            End Select
                            '** Reivindica posições na coleção de operandos ocupadas por valores
                            '** que não ficam em evidência após o cálculo.
                            For lwIndR = lwInd + 1 To UBound6(parOperandos)
                                If Not IsEmpty6(lwOperando6) Then
                                    parOperandos(lwIndR - 13).Tipo = parOperandos(lwIndR).Tipo
                                    parOperandos(lwIndR - 13).Valor = parOperandos(lwIndR).Valor
                                End If
                            Next
                            If Not IsEmpty6(lwOperando6) Then
                                '** Redimensiona a coleção para comportar o item reduzido em "x" posições.
                                ReDim Preserve parOperandos(UBound6(parOperandos) - 13)
                            End If
                            '** Volta o contador para reinicializar o processo.
                            lwInd = 1
                            lwUltimoOperador = ""
                            lwOperadorOk = False
                            lwUltimaFuncao = ""
                            lwOperando1 = Empty6
                            lwOperando2 = Empty6
                            lwOperando3 = Empty6
                            lwOperando4 = Empty6
                            lwOperando5 = Empty6
                            lwOperando6 = Empty6
                            Continue Do
                        End If
                        If Not IsEmpty6(lwOperando5) Then
                            Select Case lwUltimaFuncao
                                Case "Replace"
                                    If Not IsEmpty6(lwOperando5) Then

                                        parOperandos(lwInd - 11).Tipo = TipoItem.ValorString
                                        ' With five arguments the compare mode is fixed to
                                        ' vbTextCompare, and the fifth value is the count.
                                        parOperandos(lwInd - 11).Valor = Replace(CStr(lwOperando1), CStr(lwOperando2), _
                                        CStr(lwOperando3), _
                                        CInt(lwOperando4), CInt(lwOperando5), vbTextCompare)
                                    End If
                                Case Else
                                    GoTo header_Operador
                            End Select
                            '** Reivindica posições na coleção de operandos ocupadas por valores
                            '** que não ficam em evidência após o cálculo.
                            For lwIndR = lwInd + 1 To UBound6(parOperandos)
                                If Not IsEmpty6(lwOperando5) Then
                                    parOperandos(lwIndR - 11).Tipo = parOperandos(lwIndR).Tipo
                                    parOperandos(lwIndR - 11).Valor = parOperandos(lwIndR).Valor
                                End If
                            Next
                            If Not IsEmpty6(lwOperando5) Then
                                '** Redimensiona a coleção para comportar o item reduzido em "x" posições.
                                ReDim Preserve parOperandos(UBound6(parOperandos) - 11)
                            End If
                            '** Volta o contador para reinicializar o processo.
                            lwInd = 1
                            lwUltimoOperador = ""
                            lwOperadorOk = False
                            lwUltimaFuncao = ""
                            lwOperando1 = Empty6
                            lwOperando2 = Empty6
                            lwOperando3 = Empty6
                            lwOperando4 = Empty6
                            lwOperando5 = Empty6
                            lwOperando6 = Empty6
                            Continue Do
                        End If
                        If Not IsEmpty6(lwOperando4) Then
                            Select Case lwUltimaFuncao
                                ' Four arguments serve two names. Replace takes a start position
                                ' as its fourth value, while Instr is handled in the case just
                                ' below.
                                Case "Replace"
                                    If Not IsEmpty6(lwOperando4) Then

                                        parOperandos(lwInd - 9).Tipo = TipoItem.ValorString
                                        parOperandos(lwInd - 9).Valor = Replace(CStr(lwOperando1), CStr(lwOperando2), _
                                        CStr(lwOperando3), CInt(lwOperando4))
                                    End If
                                Case "Instr"
                                    If Not IsEmpty6(lwOperando4) Then

                                        parOperandos(lwInd - 9).Tipo = TipoItem.ValorString
                                        ' Four-argument Instr is (start, text, sought, compare).
                                        ' The last value is used as a CompareMethod number: 0 for
                                        ' binary, 1 for text.
                                        parOperandos(lwInd - 9).Valor = InStr(CInt(lwOperando1), CStr(lwOperando2), _
                                        CStr(lwOperando3), _
                                        CInt(lwOperando4))
                                    End If
                                Case Else
                                    GoTo header_Operador
                            End Select
                            '** Reivindica posições na coleção de operandos ocupadas por valores
                            '** que não ficam em evidência após o cálculo.
                            For lwIndR = lwInd + 1 To UBound6(parOperandos)
                                If Not IsEmpty6(lwOperando4) Then
                                    parOperandos(lwIndR - 9).Tipo = parOperandos(lwIndR).Tipo
                                    parOperandos(lwIndR - 9).Valor = parOperandos(lwIndR).Valor
                                End If
                            Next
                            If Not IsEmpty6(lwOperando4) Then
                                '** Redimensiona a coleção para comportar o item reduzido em "x" posições.
                                ReDim Preserve parOperandos(UBound6(parOperandos) - 9)
                            End If
                            '** Volta o contador para reinicializar o processo.
                            lwInd = 1
                            lwUltimoOperador = ""
                            lwOperadorOk = False
                            lwUltimaFuncao = ""
                            lwOperando1 = Empty6
                            lwOperando2 = Empty6
                            lwOperando3 = Empty6
                            lwOperando4 = Empty6
                            lwOperando5 = Empty6
                            lwOperando6 = Empty6
                            Continue Do
                        End If
                        If Not IsEmpty6(lwOperando3) Then
                            Select Case lwUltimaFuncao
                                ' Three arguments. DateAdd6 and DateDiff6 receive the interval
                                ' text and the other two values in the order written.
                                Case "DateAdd"
                                    parOperandos(lwInd - 7).Tipo = TipoItem.ValorData
                                    parOperandos(lwInd - 7).Valor = DateAdd6(lwOperando1, lwOperando2, lwOperando3)
                                Case "DateDiff"
                                    parOperandos(lwInd - 7).Tipo = TipoItem.ValorNumero
                                    parOperandos(lwInd - 7).Valor = DateDiff6(lwOperando1, lwOperando2, lwOperando3)
                                Case "DateSerial"
                                    parOperandos(lwInd - 7).Tipo = TipoItem.ValorData
                                    parOperandos(lwInd - 7).Valor = DateSerial(CInt(lwOperando1), CInt(lwOperando2), _
                                    CInt(lwOperando3))
                                ' Both branches reach IIf as values already computed on earlier
                                ' passes, so neither branch is skipped. Only the choice between
                                ' them depends on the condition.
                                Case "IIf"
                                    parOperandos(lwInd - 7).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 7).Valor = IIf(CBool(lwOperando1), lwOperando2, _
                                    lwOperando3)
                                Case "Instr"
                                    parOperandos(lwInd - 7).Tipo = TipoItem.ValorString
                                    ' Three-argument Instr is (text, sought, compare), with the
                                    ' third value converted to a CompareMethod.
                                    parOperandos(lwInd - 7).Valor = InStr(CStr(lwOperando1), _
                                    CStr(lwOperando2), CType(CInt(lwOperando3), CompareMethod))
                                Case "Mid"
                                    parOperandos(lwInd - 7).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 7).Valor = Mid(CStr(lwOperando1), CInt(lwOperando2), _
                                    CInt(lwOperando3))
                                Case "Mid$"
                                    parOperandos(lwInd - 7).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 7).Valor = Mid(CStr(lwOperando1), CInt(lwOperando2), _
                                    CInt(lwOperando3))
                                Case "Replace"
                                    parOperandos(lwInd - 7).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 7).Valor = Replace(CStr(lwOperando1), CStr(lwOperando2), _
                                    CStr(lwOperando3))
                                Case Else
                                    GoTo header_Operador
                            End Select
                            '*** Reivindica posições na coleção de operandos ocupadas por valores
                            '*** que não ficam em evidência após o cálculo.
                            For lwIndR = lwInd + 1 To UBound6(parOperandos)
                                ' The seven items after the result's slot are dropped: "(", three
                                ' values, two commas and ")".
                                parOperandos(lwIndR - 7).Tipo = parOperandos(lwIndR).Tipo
                                parOperandos(lwIndR - 7).Valor = parOperandos(lwIndR).Valor
                            Next
                            '** Redimensiona a coleção para comportar o item reduzido em "x" posições.
                            ReDim Preserve parOperandos(UBound6(parOperandos) - 7)
                            '** Volta o contador para reinicializar o processo.
                            lwInd = 1
                            lwUltimoOperador = ""
                            lwOperadorOk = False
                            lwUltimaFuncao = ""
                            lwOperando1 = Empty6
                            lwOperando2 = Empty6
                            lwOperando3 = Empty6
                            lwOperando4 = Empty6
                            lwOperando5 = Empty6
                            lwOperando6 = Empty6
                            Continue Do
                        End If
                        If Not IsEmpty6(lwOperando2) Then
                            Select Case lwUltimaFuncao
                                Case "DatePart"
                                    parOperandos(lwInd - 5).Tipo = TipoItem.ValorNumero
                                    parOperandos(lwInd - 5).Valor = DatePart6(lwOperando1, lwOperando2)
                                Case "Format"
                                    parOperandos(lwInd - 5).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 5).Valor = Format6(lwOperando1, CStr(lwOperando2))
                                Case "Format$"
                                    parOperandos(lwInd - 5).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 5).Valor = Format6(lwOperando1, CStr(lwOperando2))
                                Case "Instr"
                                    parOperandos(lwInd - 5).Tipo = TipoItem.ValorString
                                    ' Two-argument Instr searches with vbTextCompare.
                                    parOperandos(lwInd - 5).Valor = InStr(CStr(lwOperando1), _
                                    CStr(lwOperando2), vbTextCompare)
                                Case "Left"
                                    parOperandos(lwInd - 5).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 5).Valor = Left(CStr(lwOperando1), CInt(lwOperando2))
                                Case "Left$"
                                    parOperandos(lwInd - 5).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 5).Valor = Left(CStr(lwOperando1), CInt(lwOperando2))
                                Case "Right"
                                    parOperandos(lwInd - 5).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 5).Valor = Right(CStr(lwOperando1), CInt(lwOperando2))
                                Case "Right$"
                                    parOperandos(lwInd - 5).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 5).Valor = Right(CStr(lwOperando1), CInt(lwOperando2))
                                Case "String"
                                    parOperandos(lwInd - 5).Tipo = TipoItem.ValorString
                                    ' String6 receives the count first and then the character
                                    ' value unchanged.
                                    parOperandos(lwInd - 5).Valor = String6(CInt(lwOperando1), lwOperando2)
                                Case "String$"
                                    parOperandos(lwInd - 5).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 5).Valor = String6(CInt(lwOperando1), lwOperando2)
                                Case Else
                                    GoTo header_Operador
                            End Select
                            '** Reivindica posições na coleção de operandos ocupadas por valores
                            '** que não ficam em evidência após o cálculo.
                            For lwIndR = lwInd + 1 To UBound6(parOperandos)
                                parOperandos(lwIndR - 5).Tipo = parOperandos(lwIndR).Tipo
                                parOperandos(lwIndR - 5).Valor = parOperandos(lwIndR).Valor
                            Next
                            '** Redimensiona a coleção para comportar o item reduzido em "x" posições.
                            ReDim Preserve parOperandos(UBound6(parOperandos) - 5)
                            '** Volta o contador para reinicializar o processo.
                            lwInd = 1
                            lwUltimoOperador = ""
                            lwOperadorOk = False
                            lwUltimaFuncao = ""
                            lwOperando1 = Empty6
                            lwOperando2 = Empty6
                            lwOperando3 = Empty6
                            lwOperando4 = Empty6
                            lwOperando5 = Empty6
                            lwOperando6 = Empty6
                            Continue Do
                        End If
                        ' One argument. The call spans the name, "(", the value and ")", so the
                        ' name is three items back.
                        If Not IsEmpty6(lwOperando1) Then

                            Select Case lwUltimaFuncao
                                Case "Abs"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorNumero
                                    parOperandos(lwInd - 3).Valor = Abs6(lwOperando1)
                                Case "Asc"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorNumero
                                    parOperandos(lwInd - 3).Valor = Asc(lwOperando1)
                                Case "Chr"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 3).Valor = Chr6(lwOperando1)
                                Case "Chr$"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 3).Valor = Chr6(lwOperando1)
                                Case "CBool"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorBooleano
                                    parOperandos(lwInd - 3).Valor = CBool(lwOperando1)

                                Case "CByte"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorNumero
                                    parOperandos(lwInd - 3).Valor = CByte(lwOperando1)
                                Case "CCur"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorNumero
                                    parOperandos(lwInd - 3).Valor = CDec(lwOperando1)
                                Case "CDate"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorData
                                    parOperandos(lwInd - 3).Valor = CDate6(lwOperando1)
                                Case "CDbl"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorNumero
                                    parOperandos(lwInd - 3).Valor = CDbl(lwOperando1)
                                Case "CDec"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorNumero
                                    parOperandos(lwInd - 3).Valor = CDec(lwOperando1)
                                ' These follow VB6 sizes: CInt yields a 16-bit Short, CLng a
                                ' 32-bit Integer, and CCur is mapped to a Decimal.
                                Case "CInt"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorNumero
                                    parOperandos(lwInd - 3).Valor = CShort(lwOperando1)
                                Case "CLng"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorNumero
                                    parOperandos(lwInd - 3).Valor = CInt(lwOperando1)
                                Case "CSng"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorNumero
                                    parOperandos(lwInd - 3).Valor = CSng(lwOperando1)
                                Case "CStr"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 3).Valor = CStr(lwOperando1)
                                Case "CVar"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorString
                                    ' CVar passes the value through unchanged.
                                    parOperandos(lwInd - 3).Valor = lwOperando1
                                Case "CVDate"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorData
                                    parOperandos(lwInd - 3).Valor = CDate6(lwOperando1)
                                Case "DateValue"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorData
                                    parOperandos(lwInd - 3).Valor = DateValue(CStr(lwOperando1))
                                Case "Day"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorNumero
                                    parOperandos(lwInd - 3).Valor = DateAndTime.Day(CDate(lwOperando1))
                                Case "Exp"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 3).Valor = Math.Exp(CDbl(lwOperando1))
                                Case "Fix"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 3).Valor = Fix(lwOperando1)
                                Case "Int"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 3).Valor = Int(lwOperando1)
                                Case "IsDate"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorBooleano
                                    parOperandos(lwInd - 3).Valor = IsDate6(lwOperando1)
                                Case "IsNull"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorBooleano
                                    parOperandos(lwInd - 3).Valor = IsNull6(lwOperando1)
                                Case "IsNumeric"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorBooleano
                                    parOperandos(lwInd - 3).Valor = IsNumeric6(lwOperando1)
                                Case "LCase"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 3).Valor = LCase(lwOperando1)
                                Case "LCase$"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 3).Valor = LCase(lwOperando1)
                                Case "Len"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorNumero
                                    parOperandos(lwInd - 3).Valor = Len6(lwOperando1)
                                Case "Log"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorNumero
                                    parOperandos(lwInd - 3).Valor = Math.Log(CDbl(lwOperando1))
                                Case "LTrim"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 3).Valor = LTrim(CStr(lwOperando1))
                                Case "LTrim$"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 3).Valor = LTrim(CStr(lwOperando1))
                                Case "Month"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorNumero
                                    parOperandos(lwInd - 3).Valor = Month(CDate(lwOperando1))
                                Case "RTrim"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 3).Valor = RTrim(CStr(lwOperando1))
                                Case "RTrim$"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 3).Valor = RTrim(CStr(lwOperando1))
                                Case "Sgn"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorNumero
                                    parOperandos(lwInd - 3).Valor = Math.Sign(lwOperando1)
                                Case "Space"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 3).Valor = Space(CInt(lwOperando1))
                                Case "Space$"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 3).Valor = Space(CInt(lwOperando1))
                                Case "Sqr"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorNumero
                                    parOperandos(lwInd - 3).Valor = Math.Sqrt(CDbl(lwOperando1))
                                Case "Str"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 3).Valor = Str6(lwOperando1)
                                Case "Str$"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 3).Valor = Str6(lwOperando1)
                                Case "Trim"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 3).Valor = Trim(CStr(lwOperando1))
                                Case "Trim$"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 3).Valor = Trim(CStr(lwOperando1))
                                Case "UCase"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 3).Valor = UCase(lwOperando1)
                                Case "UCase$"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorString
                                    parOperandos(lwInd - 3).Valor = UCase(lwOperando1)
                                Case "Val"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorNumero
                                    parOperandos(lwInd - 3).Valor = Val(lwOperando1)
                                Case "WeekDay"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorNumero
                                    parOperandos(lwInd - 3).Valor = Weekday6(CDate(lwOperando1))
                                Case "Year"
                                    parOperandos(lwInd - 3).Tipo = TipoItem.ValorNumero
                                    parOperandos(lwInd - 3).Valor = Year(CDate(lwOperando1))
                                Case Else
                                    GoTo header_Operador
                            End Select
                            '*** Reivindica posições na coleção de operandos ocupadas por valores
                            '*** que não ficam em evidência após o cálculo.
                            For lwIndR = lwInd + 1 To UBound6(parOperandos)
                                parOperandos(lwIndR - 3).Tipo = parOperandos(lwIndR).Tipo
                                parOperandos(lwIndR - 3).Valor = parOperandos(lwIndR).Valor
                            Next
                            '** Redimensiona a coleção para comportar o item reduzido em "x" posições.
                            ReDim Preserve parOperandos(UBound6(parOperandos) - 3)
                            '** Volta o contador para reinicializar o processo.
                            lwInd = 1
                            lwUltimoOperador = ""
                            lwOperadorOk = False
                            lwUltimaFuncao = ""
                            lwOperando1 = Empty6
                            lwOperando2 = Empty6
                            lwOperando3 = Empty6
                            lwOperando4 = Empty6
                            lwOperando5 = Empty6
                            lwOperando6 = Empty6
                            Continue Do
                        End If
                    End If
                End If

' Binary step. It fires once two values are collected and no function is pending. The left value
' then sits at lwInd - 2 and the right value at lwInd, so the result replaces the left value and
' the operator and right value are removed. Example: 2 * 3 at positions 1 to 3 reduces at lwInd =
' 3 to 6 at position 1.
header_Operador:
                If Not IsEmpty6(lwOperando1) _
                 AndAlso Not IsEmpty6(lwOperando2) _
                 AndAlso lwUltimaFuncao = "" Then

                    Select Case lwUltimoOperador
                        Case "+"
                            parOperandos(lwInd - 2).Tipo = TipoItem.ValorNumero
                            lwResultado = lwOperando1 + lwOperando2
                        Case "&"
                            parOperandos(lwInd - 2).Tipo = TipoItem.ValorString
                            lwResultado = lwOperando1 & lwOperando2
                        Case "-"
                            parOperandos(lwInd - 2).Tipo = TipoItem.ValorNumero
                            lwResultado = lwOperando1 - lwOperando2
                        Case "*"
                            parOperandos(lwInd - 2).Tipo = TipoItem.ValorNumero
                            lwResultado = lwOperando1 * lwOperando2
                        Case "/"
                            parOperandos(lwInd - 2).Tipo = TipoItem.ValorNumero
                            lwResultado = lwOperando1 / lwOperando2
                        Case "\"
                            parOperandos(lwInd - 2).Tipo = TipoItem.ValorNumero
                            lwResultado = lwOperando1 \ lwOperando2
                        Case "^"
                            parOperandos(lwInd - 2).Tipo = TipoItem.ValorNumero
                            lwResultado = lwOperando1 ^ lwOperando2
                        Case "Mod"
                            parOperandos(lwInd - 2).Tipo = TipoItem.ValorNumero
                            ' Mod converts both sides to Integer before dividing.
                            lwResultado = CInt(lwOperando1) Mod CInt(lwOperando2)
                        Case "="
                            parOperandos(lwInd - 2).Tipo = TipoItem.ValorBooleano
                            ' Comparisons store "True" or "False" as text. Under Option Compare
                            ' Text, string values compare without regard to case.
                            If lwOperando1 = lwOperando2 Then
                                lwResultado = "True"
                            Else
                                lwResultado = "False"
                            End If
                        Case "<>"
                            parOperandos(lwInd - 2).Tipo = TipoItem.ValorBooleano
                            If lwOperando1 <> lwOperando2 Then
                                lwResultado = "True"
                            Else
                                lwResultado = "False"
                            End If
                        Case "<"
                            parOperandos(lwInd - 2).Tipo = TipoItem.ValorBooleano
                            If lwOperando1 < lwOperando2 Then
                                lwResultado = "True"
                            Else
                                lwResultado = "False"
                            End If
                        Case ">"
                            parOperandos(lwInd - 2).Tipo = TipoItem.ValorBooleano
                            If lwOperando1 > lwOperando2 Then
                                lwResultado = "True"
                            Else
                                lwResultado = "False"
                            End If
                        Case "<="
                            parOperandos(lwInd - 2).Tipo = TipoItem.ValorBooleano
                            If lwOperando1 <= lwOperando2 Then
                                lwResultado = "True"
                            Else
                                lwResultado = "False"
                            End If
                        Case ">="
                            parOperandos(lwInd - 2).Tipo = TipoItem.ValorBooleano
                            If lwOperando1 >= lwOperando2 Then
                                lwResultado = "True"
                            Else
                                lwResultado = "False"
                            End If
                        Case "Not"
                            parOperandos(lwInd - 2).Tipo = TipoItem.ValorBooleano
                            lwResultado = Not lwOperando2
                        Case "And"
                            parOperandos(lwInd - 2).Tipo = TipoItem.ValorBooleano
                            ' And, Or and Xor turn the text results of comparisons back into
                            ' Booleans before combining; other values pass through unchanged.
                            ' Example: ( 1 = 1 ) And ( 2 > 3 ) becomes "True" And "False", then
                            ' True And False, giving False.
                            lwResultado = IIf(lwOperando1 = "True", True, _
                            IIf(lwOperando1 = "False", False, lwOperando1)) And _
                            IIf(lwOperando2 = "True", True, _
                            IIf(lwOperando2 = "False", False, lwOperando2))
                        Case "Or"
                            parOperandos(lwInd - 2).Tipo = TipoItem.ValorBooleano
                            lwResultado = IIf(lwOperando1 = "True", True, _
                            IIf(lwOperando1 = "False", False, lwOperando1)) Or _
                            IIf(lwOperando2 = "True", True, _
                            IIf(lwOperando2 = "False", False, lwOperando2))
                        Case "Xor"
                            parOperandos(lwInd - 2).Tipo = TipoItem.ValorBooleano
                            lwResultado = IIf(lwOperando1 = "True", True, _
                            IIf(lwOperando1 = "False", False, lwOperando1)) Xor _
                            IIf(lwOperando2 = "True", True, _
                            IIf(lwOperando2 = "False", False, lwOperando2))
                        Case "Eqv"
                            parOperandos(lwInd - 2).Tipo = TipoItem.ValorBooleano
                            ' Eqv is true when both sides convert to the same Boolean.
                            lwResultado = CBool(lwOperando1) = CBool(lwOperando2)
                        Case "Imp"
                            parOperandos(lwInd - 2).Tipo = TipoItem.ValorBooleano
                            lwResultado = Not lwOperando1 Or lwOperando2
                        Case "Like"
                            parOperandos(lwInd - 2).Tipo = TipoItem.ValorBooleano
                            ' Like uses the text comparison mode set by Option Compare Text, so
                            ' patterns ignore case.
                            lwResultado = lwOperando1 Like lwOperando2
                    End Select

                    parOperandos(lwInd - 2).Valor = lwResultado
                    '** Reivindica posições na coleção de operandos ocupadas por valores
                    '** que não ficam em evidência após o cálculo.
                    For lwIndR = lwInd + 1 To UBound6(parOperandos)
                        parOperandos(lwIndR - 2).Tipo = parOperandos(lwIndR).Tipo
                        parOperandos(lwIndR - 2).Valor = parOperandos(lwIndR).Valor
                    Next
                    '** Redimensiona a coleção para comportar o item reduzido em "x" posições.
                    ReDim Preserve parOperandos(UBound6(parOperandos) - 2)
                    '** Volta o contador para reinicializar o processo.
                    lwInd = 1
                    lwUltimaFuncao = ""
                    lwUltimoOperador = ""
                    lwOperadorOk = False
                    lwOperando1 = Empty6
                    lwOperando2 = Empty6
                    lwOperando3 = Empty6
                    lwOperando4 = Empty6
                    lwOperando5 = Empty6
                    lwOperando6 = Empty6
                Else
                    ' Not ready yet: move to the next item and keep collecting.
                    lwInd = lwInd + 1
                End If

            Loop

            '** Retorna o único item restante da coleção.
            zzzComputaExpressao = parOperandos(1).Valor

        Catch ex As Exception
            '** Se houver algum erro me algum momento da tentativa de execução
            '** desta função é porque há erros de sintaxe da expressão e nada
            '** pode ser feito.
            zzzErro("Não foi possível avaliar a expressão. Há erros de sintaxe.")
            ' The array may be partly reduced by now. The caller receives Null6 along with the
            ' message recorded just above.
            zzzComputaExpressao = Null6
        End Try

    End Function
    '******************************************************************************************
    '** Objetivo: Verifica se uma expressão é sintaticamente válida e calcula o número
    '**          de operandos, operadores e funções presentes na expressão.
    '******************************************************************************************
    Private Function zzzCompilaExpressao(ByVal parExpressao As String, ByVal parBuscaErros As Boolean, _
    ByRef parOperandos() As Item) As Boolean
        ' Holds one character of the remaining text at a time.
        Dim lwItem As VB6FixedString
        Dim lwInd As Integer
        ' Serves as the bracket depth counter in step 4 and as the insertion position in step 6.
        Dim lwContador As Integer
        Dim lwContador2 As Integer
        ' True between an opening and a closing double quote. Delimiters are ignored while it is
        ' set.
        Dim lwAspas As Boolean
        ' Characters of the token being built. They are flushed to lwCollAux when a delimiter is
        ' met.
        Dim lwBuffer As String
        ' Raw tokens from step 1, one per slot from index 1. Each operator symbol is still a
        ' single character at this stage.
        Dim lwCollAux() As String
        ' Tokens after two-character comparisons have been merged and each unary minus has been
        ' glued to its operand.
        Dim lwColHelper() As Object

        '***
        '*** Passo 1: Particiona a expressão em operadores, parêntese, vírgula,
        '*** nome de funções e parâmetros das funções e valores.
        '*** Os valores literais, expressos como strings formadas por caracteres
        '*** delimitados por aspas, date-time literals formados por duas jogadas
        '*** de caracteres "#" envolvendo o date-time
        '*** são considerados como um tudo.
        '***

        '** Inicializa o contador de aspas.
        lwAspas = False
        '** Armazena o buffer de impressão
        lwBuffer = ""

        '** Isola valores númericos.
        lwItem = New VB6FixedString(1)
        ' Slot 0 stays unused, so the first token lands at index 1.
        ReDim lwCollAux(0)

        ' Consumes the text from the left, one character per pass. parExpressao is ByVal, so the
        ' caller's string is untouched.
        Do While parExpressao <> ""
' Re-entered directly after a doubled quote has been consumed.
ProximoCaractere:
            lwItem.Value = Left(parExpressao, 1)
            If lwItem.Value = """" Then
                ' Two quotes in a row are copied into the buffer together and skip the toggle. A
                ' literal such as "a""b" therefore stays one token, and the doubled quote remains
                ' doubled in its value.
                If Mid(parExpressao, 2, 1) = """" Then
                    lwBuffer = lwBuffer & lwItem.Value & lwItem.Value
                    parExpressao = Mid(parExpressao, 3)
                    GoTo ProximoCaractere
                Else
                    ' A single quote opens or closes a literal.
                    lwAspas = Not lwAspas
                End If
            End If
            If Not lwAspas Then
                ' Outside quotes, a token ends at an operator symbol, a bracket, a comma, a space
                ' or the last character. A "/" is not a delimiter while the buffer starts with
                ' "#", so a date literal written with slashes stays whole. Letters are never
                ' delimiters, so word operators such as Mod or And must be separated from their
                ' neighbours by spaces or brackets.
                If (InStr("+-*/\^&()=<>, ", lwItem.Value) > 0 _
                 AndAlso (lwItem.Value <> "/" OrElse Left(lwBuffer, 1) <> "#")) Or _
                   (Len6(parExpressao) = 1) Then
                    ' The final character belongs to the last token unless it is itself a
                    ' delimiter.
                    If InStr("+-*/\^&()=<>, ", lwItem.Value) = 0 _
                     AndAlso Len6(parExpressao) = 1 Then
                        lwBuffer = lwBuffer & lwItem.Value
                    End If
                    ' Only non-blank buffers become tokens, so runs of spaces produce nothing.
                    If Trim(lwBuffer) <> "" Then
                        ReDim Preserve lwCollAux(UBound6(lwCollAux) + 1)
                        lwCollAux(UBound6(lwCollAux)) = lwBuffer
                        lwBuffer = ""
                    End If
                    ' The delimiter itself becomes a one-character token. The space is left out of
                    ' this list and is dropped. Example: a>=10 gives a, >, = and 10.
                    If InStr("+-*/\^&()=<>,", lwItem.Value) > 0 Then
                        ReDim Preserve lwCollAux(UBound6(lwCollAux) + 1)
                        lwCollAux(UBound6(lwCollAux)) = lwItem.Value
                    End If
                Else
                    ' Any other character extends the current token.
                    lwBuffer = lwBuffer & lwItem.Value
                End If
                parExpressao = Mid(parExpressao, 2)
            Else
                ' Inside a literal every character goes into the buffer, including spaces,
                ' brackets and the quote marks themselves. That lets step 2 recognise the literal
                ' by its quotes.
                lwBuffer = lwBuffer & lwItem.Value
                parExpressao = Mid(parExpressao, 2)
            End If
        Loop

        '** Transfere os itens restantes para o array de itens da expressão.
        ReDim lwColHelper(0)
        ' Rebuilds the token list, joining the pairs that step 1 split.
        For lwInd = 1 To UBound6(lwCollAux)
            ' Merging looks at the next token, so it is skipped for the last one.
            If lwInd < UBound6(lwCollAux) Then
                ' A < or > followed by >, < or = is merged into one token. Only <>, <= and >= are
                ' later recognised as comparisons.
                If (lwCollAux(lwInd) = "<" Or lwCollAux(lwInd) = ">") AndAlso _
                 (lwCollAux(lwInd + 1) = ">" Or lwCollAux(lwInd + 1) = "<" Or _
                 lwCollAux(lwInd + 1) = "=") Then
                    ReDim Preserve lwColHelper(UBound6(lwColHelper) + 1)
                    lwColHelper(UBound6(lwColHelper)) = lwCollAux(lwInd) & lwCollAux(lwInd + 1)
                    ' lwInd jumps past the pair, and the token after it is handled in this same
                    ' pass by the unary-minus test and the append below. The loop's own step then
                    ' moves beyond it.
                    lwInd = lwInd + 2
                End If
                ' A minus is unary when it is the first token or follows an operator, "(" or a
                ' comma, and it is then glued to the next token. Example: x >= -5 gives x, >=, -5,
                ' because the raw token before the minus is the "=" of the merged pair. The -5 is
                ' then classified as a number.
                If lwCollAux(lwInd) = "-" Then
                    '** Caso seja um operador binário e não um sinal unário.
                    If lwInd > 1 Then
                        ' The previous raw token plus ";" is searched in the list, so a minus
                        ' after a value or ")" stays a binary arithmetic operator.
                        If InStr("+;^;-;*;\;/;Mod;&;(;>;>=;=;<>;<;<=;,;", lwCollAux(lwInd - 1) & ";") > 0 Then
                            ReDim Preserve lwColHelper(UBound6(lwColHelper) + 1)
                            lwColHelper(UBound6(lwColHelper)) = lwCollAux(lwInd) & lwCollAux(lwInd + 1)
                            lwInd = lwInd + 1
                            ' Skips the plain append, because the glued token has already been
                            ' stored and its second half consumed.
                            GoTo End_While
                        End If
                    Else
                        ReDim Preserve lwColHelper(UBound6(lwColHelper) + 1)
                        lwColHelper(UBound6(lwColHelper)) = lwCollAux(lwInd) & lwCollAux(lwInd + 1)
                        lwInd = lwInd + 1
                        GoTo End_While
                    End If
                End If
            End If
            ReDim Preserve lwColHelper(UBound6(lwColHelper) + 1)
            lwColHelper(UBound6(lwColHelper)) = lwCollAux(lwInd)
End_While:
        Next
        ' One Item per joined token, again 1-based.
        ReDim parOperandos(UBound6(lwColHelper))

        '**
        '** Passo 2: Classifica as unidades da expressão segundo tipos padrões do Evolum.
        '**
        For lwInd = 1 To UBound6(parOperandos)
            ' Each name is wrapped in semicolons on both sides so that only whole tokens match.
            ' Under Option Compare Text the lists also match regardless of case.
            If InStr(";+;^;-;*;\;/;Mod;&;", ";" & lwColHelper(lwInd) & ";") > 0 Then
                parOperandos(lwInd).Tipo = TipoItem.OperadorAritmetico

            ElseIf InStr("=;<>;<;>;<=;>=;", lwColHelper(lwInd) & ";") > 0 Then
                parOperandos(lwInd).Tipo = TipoItem.OperadorComparacao

            ElseIf InStr(";Not;And;Or;Xor;Eqv;Imp;Like;", ";" & lwColHelper(lwInd) & ";") > 0 Then
                parOperandos(lwInd).Tipo = TipoItem.OperadorLogico

            ElseIf InStr(";Abs;Asc;Chr;Chr$;CBool;CByte;CCur;CDate;CDbl;CDec;CInt" & _
            ";CLng;CSng;CStr;CVar;CVDate;DateAdd;DateDiff;DatePart;DateSerial" & _
            ";DateValue;Day;Exp;Fix;Format;Format$;IIf;Int;Instr" & _
            ";IsDate;IsNull;IsNumeric;LCase;LCase$;Left;Left$;Len;Log;LTrim;LTrim$;Mid" & _
            ";Mid$;Month;Now;Replace" & _
            ";Right;Right$;RTrim;RTrim$;Sgn;" & _
            "Space;Space$;Sqr;Str;Str$;String;String$;Trim;Trim$" & _
            ";UCase;UCase$;Val;WeekDay;Year;", ";" & lwColHelper(lwInd) & ";") > 0 Then
                '*** Está sendo acrescentado aqui Instr, que não tem na relação de funções
                '*** VB do Evolum. Instr é a única função normal de ser chamada
                '*** sem os parênteses. Neste caso, vai passar a ser obrigatório usar
                '*** aqueles parênteses.
                parOperandos(lwInd).Tipo = TipoItem.Funcao

            ElseIf CStr(lwColHelper(lwInd)) = "Null" Then
                parOperandos(lwInd).Tipo = TipoItem.ValorNulo
                ' Null takes Null6 as its value.
                lwColHelper(lwInd) = zzzConverteValorTipo(lwColHelper(lwInd), TipoItem.ValorNulo)

            ElseIf InStr(";True;False;", ";" & lwColHelper(lwInd) & ";") > 0 Then
                parOperandos(lwInd).Tipo = TipoItem.ValorBooleano
                ' The True or False text is stored as a Boolean.
                lwColHelper(lwInd) = zzzConverteValorTipo(lwColHelper(lwInd), TipoItem.ValorBooleano)

            Else
                If CStr(lwColHelper(lwInd)) = "(" Then
                    parOperandos(lwInd).Tipo = TipoItem.AbreParentese

                ElseIf CStr(lwColHelper(lwInd)) = ")" Then
                    parOperandos(lwInd).Tipo = TipoItem.FechaParentese

                ElseIf CStr(lwColHelper(lwInd)) = "," Then
                    parOperandos(lwInd).Tipo = TipoItem.Virgula

                ElseIf IsNumeric6(lwColHelper(lwInd)) Then
                    parOperandos(lwInd).Tipo = TipoItem.ValorNumero
                    ' Numbers, including those glued to a unary minus, are converted through Val.
                    lwColHelper(lwInd) = zzzConverteValorTipo(lwColHelper(lwInd), TipoItem.ValorNumero)

                ElseIf Left(CStr(lwColHelper(lwInd)), 1) = "#" And Right(CStr(lwColHelper(lwInd)), 1) = "#" Then
                    ' Any token that starts and ends with # is a date. The # signs are removed
                    ' before CDate6 parses it.
                    parOperandos(lwInd).Tipo = TipoItem.ValorData
                    lwColHelper(lwInd) = zzzConverteValorTipo(lwColHelper(lwInd), TipoItem.ValorData)

                ElseIf Left(CStr(lwColHelper(lwInd)), 1) = """" And Right(CStr(lwColHelper(lwInd)), 1) = """" Then
                    parOperandos(lwInd).Tipo = TipoItem.ValorString
                    ' The outer quotes are removed; doubled quotes inside stay as two characters.
                    lwColHelper(lwInd) = zzzConverteValorTipo(Mid(CStr(lwColHelper(lwInd)), 2, Len6(lwColHelper(lwInd)) - 2), _
                    TipoItem.ValorString)
                Else
                    ' Everything left, normally a field name, is kept as unknown with its text as
                    ' the value.
                    parOperandos(lwInd).Tipo = TipoItem.ValorDesconhecido
                End If
            End If
            ' For operators, functions, brackets and commas the value is the token text itself.
            parOperandos(lwInd).Valor = lwColHelper(lwInd)
        Next

        '***
        '*** Passo 4: Verifica se o número de "(" é igual ao de ")"
        '***
        lwContador = 0
        ' Counts "(" up and ")" down. Only the total is compared here; misplaced brackets are
        ' caught by the order check that follows.
        For lwInd = 1 To UBound6(parOperandos)
            If parOperandos(lwInd).Tipo = TipoItem.AbreParentese Then
                lwContador = lwContador + 1
            ElseIf parOperandos(lwInd).Tipo = TipoItem.FechaParentese Then
                lwContador = lwContador - 1
            End If
        Next
        If lwContador <> 0 Then
            ' Unbalanced counts stop compilation before the order check runs.
            zzzErro("Há problemas de sintaxe involvendo o número de parênteses da expressão.")
            zzzCompilaExpressao = False
            Exit Function
        End If

        '***
        '*** Passo 5: Verifica se a sequencia dos itens é sintáticamente válida.
        '***
        If Not zzzVerificaSequenciaOperandos(parOperandos, 1, UBound6(parOperandos)) Then
            zzzCompilaExpressao = False
            Exit Function
        End If

        '***
        '*** Passo 6: Delimita com parênteses as operações de maior precedência, procurando
        '*** deixar a expressão o mais próximo possível da ordenação "normal" da expressão.
        '*** Fase 1: operador de exponenciação.
        lwInd = 1
        lwContador = 0
        ' Phase 1 puts a bracket pair around each ^ and its two operands. Example: 2 * 3 ^ 2
        ' becomes 2 * ( 3 ^ 2 ), and phase 2 then gives ( 2 * ( 3 ^ 2 ) ), so the computation
        ' yields 18.
        Do While lwInd < UBound6(parOperandos)
            If parOperandos(lwInd).Tipo = TipoItem.OperadorAritmetico AndAlso CStr(parOperandos(lwInd).Valor) = "^" Then
                ' The left operand is a bracketed group. The loop walks back to its matching "(",
                ' counting ")" up and "(" down until the count returns to zero.
                If parOperandos(lwInd - 1).Tipo = TipoItem.FechaParentese Then
                    '** Retroage verificando onde começa o parentese anterior a operação.
                    lwContador = 0
                    lwContador2 = lwInd - 1
                    Do While lwContador2 >= 1
                        If parOperandos(lwContador2).Tipo = TipoItem.AbreParentese Then
                            lwContador = lwContador - 1
                        ElseIf parOperandos(lwContador2).Tipo = TipoItem.FechaParentese Then
                            lwContador = lwContador + 1
                        End If
                        If lwContador = 0 Then Exit Do
                        lwContador2 = lwContador2 - 1
                    Loop
                    ' When that "(" opens a function's arguments, the function name becomes the
                    ' start. Abs ( x ) ^ 2 is therefore wrapped as ( Abs ( x ) ^ 2 ).
                    If lwContador2 > 1 Then
                        If parOperandos(lwContador2 - 1).Tipo = TipoItem.Funcao Then
                            '** Caso o parêntese anterior seja o paramêtro da numa função, o
                            '** maior parentese é o da função.
                            lwContador2 = lwContador2 - 1
                        End If
                    End If
                    ' Start of the left operand, where the "(" will be inserted.
                    lwContador = lwContador2
                Else
                    ' Otherwise the left operand is the single item before the operator.
                    lwContador = lwInd - 1
                End If
                '** Insere um novo item na coleção de operandos.
                ReDim Preserve parOperandos(UBound6(parOperandos) + 1)
                ' Shifts everything from the insertion point one slot right, reading down to slot
                ' lwContador - 1 (slot 0 when inserting at position 1), then writes "(" there.
                For lwContador2 = UBound6(parOperandos) To lwContador Step -1
                    parOperandos(lwContador2).Tipo = parOperandos(lwContador2 - 1).Tipo
                    parOperandos(lwContador2).Valor = parOperandos(lwContador2 - 1).Valor
                Next
                '** Insere o "(".
                parOperandos(lwContador).Tipo = TipoItem.AbreParentese
                parOperandos(lwContador).Valor = "("

                ' The insertion has moved the operator one slot right.
                lwInd = lwInd + 1

                ' If the right operand is a function call, the scan steps onto its name so the
                ' bracket test below finds its argument list.
                If parOperandos(lwInd + 1).Tipo = TipoItem.Funcao Then
                    lwInd = lwInd + 1
                End If

                ' The right operand is in brackets: scan forward to the matching ")", which marks
                ' the operand's end.
                If parOperandos(lwInd + 1).Tipo = TipoItem.AbreParentese Then
                    '** Retroage verificando onde termina o parentese do operador.
                    lwContador = 0
                    For lwContador2 = lwInd + 1 To UBound6(parOperandos)
                        If parOperandos(lwContador2).Tipo = TipoItem.FechaParentese Then
                            lwContador = lwContador - 1
                        ElseIf parOperandos(lwContador2).Tipo = TipoItem.AbreParentese Then
                            lwContador = lwContador + 1
                        End If
                        If lwContador = 0 Then Exit For
                    Next
                    ' End of the right operand; the ")" goes just after it.
                    lwContador = lwContador2
                Else
                    ' Otherwise the right operand is the single next item.
                    lwContador = lwInd + 1
                End If
                '** Insere um novo item na coleção de operandos.
                ReDim Preserve parOperandos(UBound6(parOperandos) + 1)
                ' Shifts the items after the operand one slot right and writes ")" just after it.
                For lwContador2 = UBound6(parOperandos) To lwContador + 1 Step -1
                    parOperandos(lwContador2).Tipo = parOperandos(lwContador2 - 1).Tipo
                    parOperandos(lwContador2).Valor = parOperandos(lwContador2 - 1).Valor
                Next
                '** Insere o ")".
                parOperandos(lwContador + 1).Tipo = TipoItem.FechaParentese
                parOperandos(lwContador + 1).Valor = ")"
                '** Reinicia o processo passando à frente da operação corrente.
                lwInd = lwInd + 1
            End If
            lwInd = lwInd + 1
        Loop

        '** Fase 2: operadores de multiplicação, divisão, divisão inteira.
        lwInd = 1
        lwContador = 0

        Do While lwInd < UBound6(parOperandos)
            ' Phase 2 repeats the same wrapping for *, \ and /, after the ^ groups exist. Example:
            ' 1 + 2 * 3 becomes 1 + ( 2 * 3 ). Without it, the left-to-right computation would
            ' give ( 1 + 2 ) * 3 = 9 instead of 7. Mod is not in this group.
            If parOperandos(lwInd).Tipo = TipoItem.OperadorAritmetico _
             AndAlso (CStr(parOperandos(lwInd).Valor) = "*" _
              Or CStr(parOperandos(lwInd).Valor) = "\" _
               Or CStr(parOperandos(lwInd).Valor) = "/") Then
                ' Same backward search as in phase 1.
                If parOperandos(lwInd - 1).Tipo = TipoItem.FechaParentese Then
                    lwContador = 0
                    For lwContador2 = lwInd - 1 To 1 Step -1
                        If parOperandos(lwContador2).Tipo = TipoItem.AbreParentese Then
                            lwContador = lwContador - 1
                        ElseIf parOperandos(lwContador2).Tipo = TipoItem.FechaParentese Then
                            lwContador = lwContador + 1
                        End If
                        If lwContador = 0 Then Exit For
                    Next
                    ' As in phase 1, a function name in front of the group becomes the start of
                    ' the left operand.
                    If lwContador2 > 1 Then
                        If parOperandos(lwContador2 - 1).Tipo = TipoItem.Funcao Then
                            lwContador2 = lwContador2 - 1
                        End If
                    End If
                    lwContador = lwContador2
                Else
                    lwContador = lwInd - 1
                End If
                ReDim Preserve parOperandos(UBound6(parOperandos) + 1)
                For lwContador2 = UBound6(parOperandos) To lwContador Step -1
                    parOperandos(lwContador2).Tipo = parOperandos(lwContador2 - 1).Tipo
                    parOperandos(lwContador2).Valor = parOperandos(lwContador2 - 1).Valor
                Next
                parOperandos(lwContador).Tipo = TipoItem.AbreParentese
                parOperandos(lwContador).Valor = "("
                lwInd = lwInd + 1
                If parOperandos(lwInd + 1).Tipo = TipoItem.Funcao Then
                    lwInd = lwInd + 1
                End If
                If parOperandos(lwInd + 1).Tipo = TipoItem.AbreParentese Then
                    lwContador = 0
                    For lwContador2 = lwInd + 1 To UBound6(parOperandos)
                        If parOperandos(lwContador2).Tipo = TipoItem.FechaParentese Then
                            lwContador = lwContador - 1
                        ElseIf parOperandos(lwContador2).Tipo = TipoItem.AbreParentese Then
                            lwContador = lwContador + 1
                        End If
                        If lwContador = 0 Then Exit For
                    Next
                    lwContador = lwContador2
                Else
                    lwContador = lwInd + 1
                End If
                ReDim Preserve parOperandos(UBound6(parOperandos) + 1)
                For lwContador2 = UBound6(parOperandos) To lwContador + 1 Step -1
                    parOperandos(lwContador2).Tipo = parOperandos(lwContador2 - 1).Tipo
                    parOperandos(lwContador2).Valor = parOperandos(lwContador2 - 1).Valor
                Next
                parOperandos(lwContador + 1).Tipo = TipoItem.FechaParentese
                parOperandos(lwContador + 1).Valor = ")"
                lwInd = lwInd + 1
            End If
            lwInd = lwInd + 1
        Loop

        '** Fase 3: operadores de diferença
        lwInd = 1
        lwContador = 0

        ' Wrapping comparisons turns each one into a single value before And, Or and the other
        ' logical operators are applied, since those are never wrapped. For example, a = 1 Or b =
        ' 2 becomes ( a = ( 1 ) ) Or ( b = ( 2 ) ).
        Do While lwInd < UBound6(parOperandos)
            If parOperandos(lwInd).Tipo = TipoItem.OperadorComparacao Then
                If CStr(parOperandos(lwInd).Valor) = "=" _
                 OrElse CStr(parOperandos(lwInd).Valor) = "<>" _
                  OrElse CStr(parOperandos(lwInd).Valor) = "<=" _
                   OrElse CStr(parOperandos(lwInd).Valor) = ">=" _
                    OrElse CStr(parOperandos(lwInd).Valor) = "<" _
                     OrElse CStr(parOperandos(lwInd).Valor) = ">" Then

                    ' The left operand runs back to a logical operator, a comparison, a comma or
                    ' an unmatched "(", so sums and differences stay inside it.
                    lwContador = zzzFimOperando(parOperandos, lwInd - 1, -1) + 1
                    ' Inserts "(" at the start of the left operand by shifting everything from
                    ' there one slot right.
                    ReDim Preserve parOperandos(UBound6(parOperandos) + 1)
                    For lwContador2 = UBound6(parOperandos) To lwContador Step -1
                        parOperandos(lwContador2).Tipo = parOperandos(lwContador2 - 1).Tipo
                        parOperandos(lwContador2).Valor = parOperandos(lwContador2 - 1).Valor
                    Next
                    parOperandos(lwContador).Tipo = TipoItem.AbreParentese
                    parOperandos(lwContador).Valor = "("
                    lwInd = lwInd + 1
                    ' The right operand runs forward to a logical operator, a comparison, a comma
                    ' or an unmatched ")", or to the end of the expression.
                    lwContador = zzzFimOperando(parOperandos, lwInd + 1, 1) - 1
                    ' Evaluation runs left to right, so the right operand gets its own pair too:
                    ' 10 = a + 1 becomes ( 10 = ( a + 1 ) ).
                    ReDim Preserve parOperandos(UBound6(parOperandos) + 3)
                    ' Items after the right operand move three slots right. Example with x < 5 at
                    ' positions 1 to 3: the left search returns 0, so "(" goes in at 1 and the
                    ' operator moves to 3. The right search stops past the end at 5, giving
                    ' lwContador = 4. The array grows to 7 and the 5 moves to position 5; "(" at 4
                    ' and ")" at 6 and 7 then give ( x < ( 5 ) ).
                    For lwContador2 = UBound6(parOperandos) To lwContador + 4 Step -1
                        parOperandos(lwContador2).Tipo = parOperandos(lwContador2 - 3).Tipo
                        parOperandos(lwContador2).Valor = parOperandos(lwContador2 - 3).Valor
                    Next
                    ' The right operand itself moves one slot right to make room for its own "(".
                    For lwContador2 = lwContador + 1 To lwInd + 2 Step -1
                        parOperandos(lwContador2).Tipo = parOperandos(lwContador2 - 1).Tipo
                        parOperandos(lwContador2).Valor = parOperandos(lwContador2 - 1).Valor
                    Next
                    parOperandos(lwInd + 1).Tipo = TipoItem.AbreParentese
                    parOperandos(lwInd + 1).Valor = "("
                    parOperandos(lwContador + 2).Tipo = TipoItem.FechaParentese
                    parOperandos(lwContador + 2).Valor = ")"
                    parOperandos(lwContador + 3).Tipo = TipoItem.FechaParentese
                    parOperandos(lwContador + 3).Valor = ")"
                    ' Together with the step below, this resumes scanning at the right operand's
                    ' first item.
                    lwInd = lwInd + 1
                End If
            End If
            lwInd = lwInd + 1
        Loop

        '***
        '*** Passo 7: Verifica agora, ao final, se houve algum valor desconhecido
        '*** na coleção de operandos.
        '***
        If parBuscaErros Then
            ' Syntax-only run. Unknown names become the string "1", so the trial computation has a
            ' value wherever a field would be.
            For lwContador = 1 To UBound6(parOperandos)
                If parOperandos(lwContador).Tipo = TipoItem.ValorDesconhecido Then
                    parOperandos(lwContador).Tipo = TipoItem.ValorString
                    parOperandos(lwContador).Valor = "1"
                End If
            Next
            ' The result is discarded; only whether zzzErro was called matters. This call also
            ' reduces parOperandos in place.
            zzzComputaExpressao(parOperandos)
            zzzCompilaExpressao = Not glfOcorreuErro
            Exit Function
        Else
            ' Evaluation path: unknown names are left for zzzSubstituicaoValoresExpressao, and no
            ' trial run is made.
            zzzCompilaExpressao = True
            Exit Function
        End If

    End Function
    ''' <summary>
    ''' Walks from parInicio by parPasso (-1 back, 1 forward) to the end of a comparison's operand: a
    ''' logical operator, a comparison or a comma outside brackets, or an unmatched bracket. Returns that
    ''' item's index, or the index past the last item looked at.
    ''' </summary>
    Private Function zzzFimOperando(ByRef parOperandos() As Item, ByVal parInicio As Integer, ByVal parPasso As Integer) As Integer
        ' Bracket depth relative to the start. It is positive while the walk is inside a nested
        ' group.
        Dim lwNivel As Integer = 0
        Dim lwInd As Integer
        ' Runs toward item 1 when stepping back and toward the last item when stepping forward.
        ' When nothing stops it, the For leaves lwInd one step outside the range, at 0 or at the
        ' last index plus one.
        For lwInd = parInicio To If(parPasso < 0, 1, UBound6(parOperandos)) Step parPasso
            If parOperandos(lwInd).Tipo = TipoItem.AbreParentese Then
                ' A "(" adds parPasso and a ")" subtracts it, so the level goes negative only at a
                ' bracket left unmatched in the direction of travel. Example: walking back from b
                ' in ( a + b, the items b, + and a keep the level at 0, and "(" takes it to -1, so
                ' that index is returned.
                lwNivel = lwNivel + parPasso
            ElseIf parOperandos(lwInd).Tipo = TipoItem.FechaParentese Then
                lwNivel = lwNivel - parPasso
            End If
            If lwNivel < 0 OrElse (lwNivel = 0 AndAlso _
             (parOperandos(lwInd).Tipo = TipoItem.OperadorLogico _
              OrElse parOperandos(lwInd).Tipo = TipoItem.OperadorComparacao _
              OrElse parOperandos(lwInd).Tipo = TipoItem.Virgula)) Then
                Exit For
            End If
        Next
        Return lwInd
    End Function
    '******************************************************************************************
    '** Objetivo: Função que converte um parValor para o tipo passado como argumento atravéz
    '**          de parTipo
    '******************************************************************************************
    Private Function zzzConverteValorTipo(ByVal parValor As Object, ByVal parTipo As TipoItem) As Object
        ' Only the five value types are handled, and any other type leaves the result Nothing.
        ' Both callers pass only those five.
        Select Case parTipo
            Case TipoItem.ValorBooleano
                ' Any text other than True, in any case under Option Compare Text, gives False.
                If CStr(parValor) = "True" Then
                    zzzConverteValorTipo = True
                Else
                    zzzConverteValorTipo = False
                End If

            Case TipoItem.ValorData
                ' Removes every #, not only the outer pair, before CDate6 parses the rest.
                parValor = Replace(CStr(parValor), "#", "")
                zzzConverteValorTipo = CDate6(parValor)

            Case TipoItem.ValorNulo
                zzzConverteValorTipo = Null6

            Case TipoItem.ValorNumero
                ' Val parses the number and the result keeps its sign. For "-2.5", Abs6 gives 2.5
                ' and Math.Sign gives -1, so -2.5 is returned; "0" gives 0.
                zzzConverteValorTipo = Abs6(Val(parValor)) * Math.Sign(Val(parValor))

            Case TipoItem.ValorString
                zzzConverteValorTipo = CStr(parValor)

        End Select
    End Function
    '******************************************************************************************
    '** Objetivo: Substitui os "valores conhecidos" nos itens da expressão pelos
    '**           respectivos valores para os campos da tabela corrente.
    '******************************************************************************************
    Private Function zzzSubstituicaoValoresExpressao(ByRef parOperandos() As Item, ByVal parRecordset As Object, _
    ByVal parBookmark As Object) As Boolean


        '*****************************************************************************
        'Dimensionamento das variáveis
        '*****************************************************************************
        Dim lwRs As DAORecordset
        Dim lwInd As Integer
        Dim lwInd2 As Integer
        Dim lwCampo As DAOField
        Dim lwTipoCampo As TipoItem
        Dim lwValor As Object = Nothing
        ' Bookmark of the row that is current on entry. It is put back before every return made
        ' after it was read.
        Dim lwPosicao As Byte()

        '*****************************************************************************
        'Início da sub-rotina
        '*****************************************************************************

        If parRecordset Is Nothing Then
            ' No recordset means nothing to substitute, and success is returned, so field names
            ' stay unknown.
            zzzSubstituicaoValoresExpressao = True
            Exit Function
        ElseIf Not TypeOf parRecordset Is DAORecordset Then
            zzzErro("Ocorreu algum com erro na recuperação dos tipos de dados do grupo de registros.")
            zzzSubstituicaoValoresExpressao = False
            Exit Function
        End If

        lwRs = parRecordset
        ' The caller's row is saved, and the row identified by parBookmark is then made current so
        ' its field values can be read.
        lwPosicao = lwRs.Bookmark
        lwRs.Bookmark = parBookmark

        ' Each field is read once, and its value is placed wherever its name appears.
        For lwInd2 = 0 To lwRs.Fields.Count - 1

            lwCampo = parRecordset.Fields(lwInd2)

            Select Case lwCampo.Type

                Case DAOEnums.DataTypeEnum.dbBoolean
                    If IsNull6(lwCampo.Value) Then
                        lwTipoCampo = TipoItem.ValorNulo
                        ' Null fields of every handled type use the text Null, which
                        ' zzzConverteValorTipo turns into Null6.
                        lwValor = "Null"
                    Else
                        lwTipoCampo = TipoItem.ValorBooleano
                        ' Any nonzero stored value counts as True. The text form is converted back
                        ' to a Boolean below.
                        lwValor = If(CInt(lwCampo.Value) = 0, "False", "True")
                    End If

                Case DAOEnums.DataTypeEnum.dbByte, DAOEnums.DataTypeEnum.dbInteger, DAOEnums.DataTypeEnum.dbLong, _
                DAOEnums.DataTypeEnum.dbCurrency, DAOEnums.DataTypeEnum.dbSingle, DAOEnums.DataTypeEnum.dbDouble, _
                DAOEnums.DataTypeEnum.dbBigInt, DAOEnums.DataTypeEnum.dbNumeric, _
                DAOEnums.DataTypeEnum.dbDecimal, DAOEnums.DataTypeEnum.dbFloat
                    If IsNull6(lwCampo.Value) Then
                        lwTipoCampo = TipoItem.ValorNulo
                        lwValor = "Null"
                    Else
                        lwTipoCampo = TipoItem.ValorNumero
                        ' Every numeric field type is widened to Double.
                        lwValor = CDbl(lwCampo.Value)
                    End If

                Case DAOEnums.DataTypeEnum.dbDate, DAOEnums.DataTypeEnum.dbTime, DAOEnums.DataTypeEnum.dbTimeStamp
                    If IsNull6(lwCampo.Value) Then
                        lwTipoCampo = TipoItem.ValorNulo
                        lwValor = "Null"
                    Else
                        lwTipoCampo = TipoItem.ValorData
                        ' Dates are wrapped in # and parsed again by zzzConverteValorTipo, so the
                        ' value passes through its text form.
                        lwValor = "#" & CStr(lwCampo.Value) & "#"
                    End If

                Case DAOEnums.DataTypeEnum.dbText, DAOEnums.DataTypeEnum.dbMemo, DAOEnums.DataTypeEnum.dbChar, _
                DAOEnums.DataTypeEnum.dbGUID
                    If IsNull6(lwCampo.Value) Then
                        lwTipoCampo = TipoItem.ValorNulo
                        lwValor = "Null"
                    Else
                        lwTipoCampo = TipoItem.ValorString
                        ' Text and GUID values are used as they are.
                        lwValor = lwCampo.Value
                    End If

                Case DAOEnums.DataTypeEnum.dbBinary, DAOEnums.DataTypeEnum.dbLongBinary, DAOEnums.DataTypeEnum.dbVarBinary
                    ' A binary field has no value to substitute, so its name stays unknown.
                    Continue For

                ' Any other field type aborts the whole substitution, after the starting row has
                ' been restored.
                Case Else
                    lwRs.Bookmark = lwPosicao
                    zzzErro("Ocorreu algum com erro na recuperação dos tipos de dados do grupo de registros.")
                    zzzSubstituicaoValoresExpressao = False
                    Exit Function
            End Select

            '*****************************************************************************
            'Como cada elemento da expressão se limitará a ser uma coluna
            'da tabela sua busca ficará simples
            '*****************************************************************************

            For lwInd = 1 To UBound6(parOperandos)

                ' Only items that are still unknown are matched, so an item already replaced by an
                ' earlier field is not revisited.
                If parOperandos(lwInd).Tipo = TipoItem.ValorDesconhecido Then
                    ' The name must match exactly, ignoring case under Option Compare Text, and
                    ' every occurrence is replaced. A field name containing a space or an operator
                    ' symbol cannot match, since the tokeniser splits it.
                    If CStr(parOperandos(lwInd).Valor) = lwCampo.Name Then
                        parOperandos(lwInd).Valor = zzzConverteValorTipo(lwValor, lwTipoCampo)
                        parOperandos(lwInd).Tipo = lwTipoCampo
                    End If
                End If
            Next
        Next
        ' Restores the row that was current on entry.
        lwRs.Bookmark = lwPosicao

        zzzSubstituicaoValoresExpressao = True

    End Function
    '******************************************************************************************
    '** Objetivo: Verifica se uma sequencia de itens de uma expressão é estruturalmente válida.
    '******************************************************************************************
    Private Function zzzVerificaSequenciaOperandos(ByRef parOperandos() As Item, _
    ByVal parItemInicio As Integer, ByVal parItemFim As Integer) As Boolean
        Dim lwInd As Integer
        ' Number of "(" seen while searching for the end of a call; lwInd3 counts the ")".
        Dim lwInd2 As Integer
        Dim lwInd3 As Integer
        Dim lwContador As Integer
        Dim lwNomeFuncao As String
        ' Result from zzzControlaVirgulasReplace: 0 means an error, 1 that the call closed, 2 that
        ' one more argument was read.
        Dim lwRetornoChamada As Integer

        '**
        '** Não use o TipoItem.ValorDesconhecido aqui, pois neste passo as operações
        '** com campos de tabela ainda não foram substituídas pelos seus valores.
        '**

        lwNomeFuncao = ""

        ' lwInd is moved forward inside the loop, past each function's argument list, once those
        ' arguments have been checked recursively.
        For lwInd = parItemInicio To parItemFim
            Select Case parOperandos(lwInd).Tipo

                Case TipoItem.OperadorAritmetico, TipoItem.OperadorComparacao, _
                TipoItem.OperadorLogico, TipoItem.Virgula
                    ' An operator or comma may not start or end the range, and may not be followed
                    ' by another operator, ")" or a comma. Not is a logical operator too, so it
                    ' cannot open a range or follow another operator.
                    If lwInd = parItemInicio Or lwInd = parItemFim Then
                        zzzErro("Há um erro de sintaxe envolvendo a expressão: " & _
                        CStr(parOperandos(lwInd).Valor) & ".")
                        zzzVerificaSequenciaOperandos = False
                        Exit Function
                    ElseIf parOperandos(lwInd + 1).Tipo = TipoItem.OperadorAritmetico Or _
                    parOperandos(lwInd + 1).Tipo = TipoItem.OperadorComparacao Or _
                    parOperandos(lwInd + 1).Tipo = TipoItem.OperadorLogico Or _
                    parOperandos(lwInd + 1).Tipo = TipoItem.FechaParentese Or _
                    parOperandos(lwInd + 1).Tipo = TipoItem.Virgula Then
                        zzzErro("Há um erro de sintaxe envolvendo a expressão: " & _
                        CStr(parOperandos(lwInd).Valor) & ".")
                        zzzVerificaSequenciaOperandos = False
                        Exit Function
                    End If

                ' A value may end the range but may not be followed directly by another value or a
                ' comma. The function cases cut the separating commas out of the ranges they
                ' check, so a comma met after a value here is either an extra argument or one
                ' outside any call.
                Case TipoItem.ValorBooleano, TipoItem.ValorNulo, TipoItem.ValorNumero, TipoItem.ValorString, _
                TipoItem.ValorData, TipoItem.ValorDesconhecido
                    '** Não é o último item da expressão, pois sempre virá um operador depois
                    '** de um valor.
                    If lwInd >= parItemFim Then
                    ElseIf parOperandos(lwInd + 1).Tipo = TipoItem.ValorBooleano Or _
                    parOperandos(lwInd + 1).Tipo = TipoItem.ValorNulo Or _
                    parOperandos(lwInd + 1).Tipo = TipoItem.ValorNumero Or _
                    parOperandos(lwInd + 1).Tipo = TipoItem.ValorString Or _
                    parOperandos(lwInd + 1).Tipo = TipoItem.ValorData Or _
                    parOperandos(lwInd + 1).Tipo = TipoItem.ValorDesconhecido Or _
                    parOperandos(lwInd + 1).Tipo = TipoItem.Virgula Then
                        zzzErro("Há um erro de sintaxe envolvendo a expressão: " & _
                        CStr(parOperandos(lwInd).Valor) & ".")
                        zzzVerificaSequenciaOperandos = False
                        Exit Function
                    End If

                ' This rule rejects an empty pair "()", and with it any call written with no
                ' arguments.
                Case TipoItem.AbreParentese
                    If lwInd = parItemFim Then
                        zzzErro("O " & Chr(34) & "(" & Chr(34) & " não pode terminar uma expressão.")
                        zzzVerificaSequenciaOperandos = False
                        Exit Function
                    ElseIf parOperandos(lwInd + 1).Tipo = TipoItem.OperadorAritmetico Or _
                    parOperandos(lwInd + 1).Tipo = TipoItem.OperadorComparacao Or _
                    parOperandos(lwInd + 1).Tipo = TipoItem.OperadorLogico Or _
                    parOperandos(lwInd + 1).Tipo = TipoItem.FechaParentese Or _
                    parOperandos(lwInd + 1).Tipo = TipoItem.Virgula Then
                        zzzErro("O " & Chr(34) & "(" & Chr(34) & " está mal posicionado na expressão.")
                        zzzVerificaSequenciaOperandos = False
                        Exit Function
                    End If

                ' A ")" may not open the range, nor be followed by a value, a function name or
                ' "(".
                Case TipoItem.FechaParentese
                    If lwInd = parItemInicio Then
                        zzzErro("O " & Chr(34) & ")" & Chr(34) & " não pode iniciar uma expressão.")
                        zzzVerificaSequenciaOperandos = False
                        Exit Function
                    ElseIf lwInd < parItemFim Then
                        '** Sempre há um operador depois de um ")".
                        If parOperandos(lwInd + 1).Tipo = TipoItem.ValorBooleano Or _
                        parOperandos(lwInd + 1).Tipo = TipoItem.ValorNulo Or _
                        parOperandos(lwInd + 1).Tipo = TipoItem.ValorNumero Or _
                        parOperandos(lwInd + 1).Tipo = TipoItem.ValorString Or _
                        parOperandos(lwInd + 1).Tipo = TipoItem.ValorData Or _
                        parOperandos(lwInd + 1).Tipo = TipoItem.ValorDesconhecido Or _
                        parOperandos(lwInd + 1).Tipo = TipoItem.Funcao Or _
                        parOperandos(lwInd + 1).Tipo = TipoItem.AbreParentese Then
                            zzzErro("O " & Chr(34) & ")" & Chr(34) & " está mal posicionado na expressão.")
                            zzzVerificaSequenciaOperandos = False
                            Exit Function
                        End If
                    End If

                Case TipoItem.Funcao
                    lwNomeFuncao = parOperandos(lwInd).Valor

                    ' Now takes no brackets. The only rule is that it may not be followed by a
                    ' value or a comma.
                    If lwNomeFuncao = "Now" Then
                        If lwInd < parItemFim Then
                            If parOperandos(lwInd + 1).Tipo = TipoItem.ValorBooleano Or _
                            parOperandos(lwInd + 1).Tipo = TipoItem.ValorNulo Or _
                            parOperandos(lwInd + 1).Tipo = TipoItem.ValorNumero Or _
                            parOperandos(lwInd + 1).Tipo = TipoItem.ValorString Or _
                            parOperandos(lwInd + 1).Tipo = TipoItem.ValorData Or _
                            parOperandos(lwInd + 1).Tipo = TipoItem.ValorDesconhecido Or _
                            parOperandos(lwInd + 1).Tipo = TipoItem.Virgula Then
                                zzzErro("Há um erro de sintaxe envolvendo a função Now.")
                                zzzVerificaSequenciaOperandos = False
                                Exit Function
                            End If
                        End If
                    ElseIf InStr(";Abs;Asc;Chr;Chr$;CVDate;DateValue;Day;Exp;Fix;Int;IsDate;IsNull" & _
                    ";IsNumeric;LCase;LCase$;Len;Log;LTrim;LTrim$;Month;Now;RTrim;RTrim$;Sgn;Space;Space$;Sqr;" & _
                    "Str;Str$;Trim;Trim$;UCase;UCase$;Val;WeekDay;Year;", ";" & lwNomeFuncao & ";") > 0 Then
                        ' A one-argument function needs at least "(", a value and ")" after its
                        ' name.
                        If (parItemFim - lwInd) < 3 Then
                            zzzErro("O número de operandos para a função " & lwNomeFuncao & " é inválido.")
                            zzzVerificaSequenciaOperandos = False
                            Exit Function
                        End If
                        If parOperandos(lwInd + 1).Tipo <> TipoItem.AbreParentese Then
                            zzzErro("A função " & lwNomeFuncao & " não foi aberta por um parêntese.")
                            zzzVerificaSequenciaOperandos = False
                            Exit Function
                        Else
                            lwInd2 = 0
                            lwInd3 = 0
                            ' Finds the call's ")" by counting brackets after the "(": the search
                            ' stops when closing brackets outnumber opening ones by one. Example:
                            ' in Abs ( ( 1 ) ) the inner pair balances, and the last ")" ends the
                            ' call.
                            For lwContador = lwInd + 2 To parItemFim
                                If parOperandos(lwContador).Tipo = TipoItem.AbreParentese Then
                                    lwInd2 = lwInd2 + 1
                                End If
                                If parOperandos(lwContador).Tipo = TipoItem.FechaParentese Then
                                    lwInd3 = lwInd3 + 1
                                End If
                                If lwInd3 = (lwInd2 + 1) Then
                                    Exit For
                                End If
                            Next
                            ' If no closing bracket was found, the last item of the range is
                            ' tested instead, which produces the error below.
                            If lwContador > parItemFim Then lwContador = parItemFim
                            If parOperandos(lwContador).Tipo <> TipoItem.FechaParentese Then
                                zzzErro("A função " & lwNomeFuncao & " não foi fechada por um parêntese.")
                                zzzVerificaSequenciaOperandos = False
                                Exit Function
                            End If
                            ' The argument is checked on its own range. lwInd then jumps to the
                            ' call's ")", and the loop moves past it.
                            If Not zzzVerificaSequenciaOperandos(parOperandos, lwInd + 2, lwContador - 1) Then
                                zzzVerificaSequenciaOperandos = False
                                Exit Function
                            Else
                                lwInd = lwContador
                            End If
                        End If
                    ElseIf InStr(";DatePart;Format;Format$;Left;Left$;Right;Right$;" & _
                    "String;String$;Instr;", ";" & parOperandos(lwInd).Valor & ";") > 0 Then
                        ' A two-argument function needs "(", a value, a comma, a value and ")",
                        ' which is at least five items after its name.
                        If (parItemFim - lwInd) < 5 Then
                            zzzErro("O número de operandos para a função " & _
                            parOperandos(lwInd).Valor & " é inválido.")
                            zzzVerificaSequenciaOperandos = False
                            Exit Function
                        End If
                        If parOperandos(lwInd + 1).Tipo <> TipoItem.AbreParentese Then
                            zzzErro("A função " & lwNomeFuncao & " não foi aberta por um parêntese.")
                            zzzVerificaSequenciaOperandos = False
                            Exit Function
                        Else
                            lwInd2 = 0
                            lwInd3 = 0
                            ' Finds the first comma at the call's own level. The opening and
                            ' closing brackets counted so far must be equal when the comma is met,
                            ' so commas inside nested calls are skipped.
                            For lwContador = lwInd + 2 To parItemFim
                                If parOperandos(lwContador).Tipo = TipoItem.AbreParentese Then
                                    lwInd2 = lwInd2 + 1
                                End If
                                If parOperandos(lwContador).Tipo = TipoItem.FechaParentese Then
                                    lwInd3 = lwInd3 + 1
                                End If
                                If lwInd3 = lwInd2 Then
                                    If parOperandos(lwContador).Tipo = TipoItem.Virgula Then
                                        Exit For
                                    End If
                                End If
                            Next
                            ' No such comma before the end of the range means the second argument
                            ' is missing.
                            If lwContador >= parItemFim Then
                                zzzErro("A função " & lwNomeFuncao & " não tem o número de parâmetros necessário.")
                                zzzVerificaSequenciaOperandos = False
                                Exit Function
                            End If
                            If Not zzzVerificaSequenciaOperandos(parOperandos, lwInd + 2, lwContador - 1) Then
                                zzzVerificaSequenciaOperandos = False
                                Exit Function
                            End If
                            ' Continues with the second argument, which runs to the call's ")".
                            ' Any further comma inside it is rejected by the value rule when that
                            ' range is checked.
                            lwInd = lwContador + 1
                            lwInd2 = 0
                            lwInd3 = 0
                            For lwContador = lwInd To parItemFim
                                If parOperandos(lwContador).Tipo = TipoItem.AbreParentese Then
                                    lwInd2 = lwInd2 + 1
                                End If
                                If parOperandos(lwContador).Tipo = TipoItem.FechaParentese Then
                                    lwInd3 = lwInd3 + 1
                                End If
                                If lwInd3 = (lwInd2 + 1) Then
                                    Exit For
                                End If
                            Next
                            If lwContador > parItemFim Then lwContador = parItemFim
                            If parOperandos(lwContador).Tipo <> TipoItem.FechaParentese Then
                                zzzErro("A função " & lwNomeFuncao & " não foi fechada por um parêntese.")
                                zzzVerificaSequenciaOperandos = False
                                Exit Function
                            End If
                            If Not zzzVerificaSequenciaOperandos(parOperandos, lwInd, lwContador - 1) Then
                                zzzVerificaSequenciaOperandos = False
                                Exit Function
                            End If
                            lwInd = lwContador
                        End If
                    ElseIf InStr(";DateAdd;DateDiff;DateSerial;IIf;Mid;Mid$;Replace;", ";" & _
                    parOperandos(lwInd).Valor & ";") > 0 Then
                        lwNomeFuncao = parOperandos(lwInd).Valor
                        ' Three-argument functions need at least seven items after the name;
                        ' Replace may take up to six arguments. The first two arguments are found
                        ' the same way as in the two-argument case.
                        If (parItemFim - lwInd) < 7 Then
                            zzzErro("O número de operandos para a função " & _
                            parOperandos(lwInd).Valor & " é inválido.")
                            zzzVerificaSequenciaOperandos = False
                            Exit Function
                        End If
                        If parOperandos(lwInd + 1).Tipo <> TipoItem.AbreParentese Then
                            zzzErro("A função " & lwNomeFuncao & " não foi aberta por um parêntese.")
                            zzzVerificaSequenciaOperandos = False
                            Exit Function
                        Else
                            lwInd2 = 0
                            lwInd3 = 0
                            For lwContador = lwInd + 2 To parItemFim
                                If parOperandos(lwContador).Tipo = TipoItem.AbreParentese Then
                                    lwInd2 = lwInd2 + 1
                                End If
                                If parOperandos(lwContador).Tipo = TipoItem.FechaParentese Then
                                    lwInd3 = lwInd3 + 1
                                End If
                                If lwInd3 = lwInd2 Then
                                    If parOperandos(lwContador).Tipo = TipoItem.Virgula Then
                                        Exit For
                                    End If
                                End If
                            Next
                            If lwContador >= parItemFim Then
                                zzzErro("A função " & lwNomeFuncao & " não tem o número de parâmetros necessário.")
                                zzzVerificaSequenciaOperandos = False
                                Exit Function
                            End If
                            If Not zzzVerificaSequenciaOperandos(parOperandos, lwInd + 2, lwContador - 1) Then
                                zzzVerificaSequenciaOperandos = False
                                Exit Function
                            End If
                            lwInd = lwContador + 1
                            lwInd2 = 0
                            lwInd3 = 0
                            For lwContador = lwInd To parItemFim
                                If parOperandos(lwContador).Tipo = TipoItem.AbreParentese Then
                                    lwInd2 = lwInd2 + 1
                                End If
                                If parOperandos(lwContador).Tipo = TipoItem.FechaParentese Then
                                    lwInd3 = lwInd3 + 1
                                End If
                                If lwInd3 = lwInd2 Then
                                    If parOperandos(lwContador).Tipo = TipoItem.Virgula Then
                                        Exit For
                                    End If
                                End If
                            Next
                            If lwContador >= parItemFim Then
                                zzzErro("A função " & lwNomeFuncao & " não tem o número de parâmetros necessário.")
                                zzzVerificaSequenciaOperandos = False
                                Exit Function
                            End If
                            If Not zzzVerificaSequenciaOperandos(parOperandos, lwInd, lwContador - 1) Then
                                zzzVerificaSequenciaOperandos = False
                                Exit Function
                            End If
                            lwInd = lwContador + 1
                            ' Replace may have a fourth, fifth and sixth argument. Each helper
                            ' call reads one more argument and its comma (2), finds the call's ")"
                            ' and jumps to end_replace with lwContador on it (1), or fails (0).
                            ' Example: for Replace ( a , b , c , d ) the first call reads c, the
                            ' second finds the ")" after d, and d is checked at end_replace.
                            If UCase(lwNomeFuncao) = "REPLACE" Then
                                lwRetornoChamada = zzzControlaVirgulasReplace(lwInd, lwContador, parItemFim, parOperandos, lwNomeFuncao)
                                If lwRetornoChamada = 0 Then

                                    zzzVerificaSequenciaOperandos = False
                                    Exit Function

                                ElseIf lwRetornoChamada = 1 Then

                                    GoTo end_replace

                                End If
                                lwRetornoChamada = zzzControlaVirgulasReplace(lwInd, lwContador, parItemFim, parOperandos, lwNomeFuncao)
                                If lwRetornoChamada = 0 Then

                                    zzzVerificaSequenciaOperandos = False
                                    Exit Function

                                ElseIf lwRetornoChamada = 1 Then

                                    GoTo end_replace

                                End If
                                lwRetornoChamada = zzzControlaVirgulasReplace(lwInd, lwContador, parItemFim, parOperandos, lwNomeFuncao)
                                If lwRetornoChamada = 0 Then

                                    zzzVerificaSequenciaOperandos = False
                                    Exit Function

                                ElseIf lwRetornoChamada = 1 Then

                                    GoTo end_replace

                                End If
                            End If
                            ' Without an early close, the remaining argument runs to the call's
                            ' ")", which is found by the usual count.
                            lwInd2 = 0
                            lwInd3 = 0
                            For lwContador = lwInd To parItemFim
                                If parOperandos(lwContador).Tipo = TipoItem.AbreParentese Then
                                    lwInd2 = lwInd2 + 1
                                End If
                                If parOperandos(lwContador).Tipo = TipoItem.FechaParentese Then
                                    lwInd3 = lwInd3 + 1
                                End If
                                If lwInd3 = (lwInd2 + 1) Then
                                    Exit For
                                End If
                            Next
' Reached with lwContador on the call's ")" or past the range. The last argument is then checked
' on its own range.
end_replace:
                            If lwContador > parItemFim Then lwContador = parItemFim
                            If parOperandos(lwContador).Tipo <> TipoItem.FechaParentese Then
                                zzzErro("A função " & lwNomeFuncao & " não foi fechada por um parêntese.")
                                zzzVerificaSequenciaOperandos = False
                                Exit Function
                            End If
                            If Not zzzVerificaSequenciaOperandos(parOperandos, lwInd, lwContador - 1) Then
                                zzzVerificaSequenciaOperandos = False
                                Exit Function
                            End If
                            lwInd = lwContador
                        End If
                    End If
            End Select
        Next

        zzzVerificaSequenciaOperandos = True

    End Function
    '******************************************************************************************
    '** Objetivo: Serve à função "zzzVerificaSequenciaOperandos" para tratar os parêmetros
    '**          da Replace e funções semelhantes.
    '******************************************************************************************
    Private Function zzzControlaVirgulasReplace(ByRef parContador As Integer, ByRef parContador2 As Integer, _
    ByVal parItemFim As Integer, ByRef parOperandos() As Item, ByVal parNomeFuncao As String) As Integer
        ' Bracket counters for this argument; they start at 0 on each call.
        Dim lwInd2 As Integer
        Dim lwInd3 As Integer

        ' The scan starts at the first item of the argument.
        parContador2 = parContador

        Do While parContador2 <= parItemFim
            If parOperandos(parContador2).Tipo = TipoItem.AbreParentese Then
                lwInd2 = lwInd2 + 1
            End If
            If parOperandos(parContador2).Tipo = TipoItem.FechaParentese Then
                lwInd3 = lwInd3 + 1
            End If
            ' A comma met with balanced counts belongs to the Replace call itself and ends this
            ' argument.
            If lwInd3 = lwInd2 Then
                If parOperandos(parContador2).Tipo = TipoItem.Virgula Then
                    Exit Do
                End If
            End If
            ' One more ")" than "(" is the call's closing bracket. There are no further arguments,
            ' and parContador2 is left on that bracket for the caller.
            If lwInd3 = (lwInd2 + 1) Then
                zzzControlaVirgulasReplace = 1

                Exit Function
            End If
            parContador2 = parContador2 + 1
        Loop

        ' At least four items must remain from the argument's start: this argument, a comma,
        ' another argument and ")".
        If parItemFim - parContador < 3 Then
            zzzErro("O número de operandos para a função " & parNomeFuncao & " é inválido.")
            zzzControlaVirgulasReplace = 0
            Exit Function
        End If
        ' A comma on or past the last item of the range leaves no room for the next argument.
        If parContador2 >= parItemFim Then
            zzzErro("A função " & parNomeFuncao & " não tem o número de parâmetros necessário.")
            zzzControlaVirgulasReplace = 0
            Exit Function
        End If
        ' Checks this argument without its comma.
        If Not zzzVerificaSequenciaOperandos(parOperandos, parContador, parContador2 - 1) Then
            zzzControlaVirgulasReplace = 0
            Exit Function
        End If
        ' parContador moves to the first item after the comma, ready for the next call or for the
        ' final scan.
        parContador = parContador2 + 1

        zzzControlaVirgulasReplace = 2
    End Function
    '******************************************************************************************
    '** Objetivo: gerencia a emissão de alertas de erro.
    '******************************************************************************************
    Private Sub zzzErro(ByVal parErro As String)
        ' Only records the error; nothing is thrown, so callers must check the return value or
        ' OcorreuErro.
        glfOcorreuErro = True
        glfDescricaoUltimoErro = parErro
    End Sub
    '******************************************************************************************
End Class
