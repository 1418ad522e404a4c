' Runs a modal test window that executes the active rules of one call against field values the
' user types. Chamada and Campos must be set before MostraJanela, which takes the database from
' the rule engine, shows the form modally and drops its references once the form closes. The grid
' trgValores reads each field's description and value from the Campos collection through Fetch,
' and writes values back through CellValidate after a type check. The "Valida" button event loads
' the call's rules and runs each rule's VBScript in a ScriptControl against a dictionary of field
' values, listing every rule as aborted, executed or not executed.
Option Strict Off
Option Explicit On

Imports VBLibrary.VBRUN
Imports PrilaLio
Imports System.Windows.Forms

Friend Class frmEditorRegrasTeste
    Inherits PrilaLio.SUForm

    Private glfBancoDados As VBLibrary.DAODatabase
    Private glfCampos As Collection
    Private glfChamada As VBLibrary.VB6Node
    Private glfEditorRegras As frmEditorRegras
    Private glfExecutando As Boolean
    Private glfMotor As clsMotorRegras

    ''' <summary>
    ''' Image keys that zzzRegistra passes as the icon of each result row in lvwTesteRegra.
    ''' </summary>
    Private Const IMG_ABORTOU As String = "REGRAABORTADA"
    Private Const IMG_EXECUTOU As String = "REGRAEXECUTADA"
    Private Const IMG_NAOEXECUTOU As String = "REGRANAOEXECUTOU"

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub


    Friend WriteOnly Property Chamada() As VBLibrary.VB6Node
        Set(ByVal Value As VBLibrary.VB6Node)

            glfChamada = Value

        End Set
    End Property

    Friend WriteOnly Property Campos() As Collection
        Set(ByVal Value As Collection)

            glfCampos = Value

        End Set
    End Property

    Private Sub Form_Load() Handles MyBase.Load

        Try

            supAtribuiIcone(Me)
            supCentralizaForm(Me)

            ' The tag acts as a one-time flag: the first Paint sees it, clears it and calls
            ' supLimpaForm, and later paints skip the call.
            Tag = "#LIMPA#"

            ' Needs Chamada to be set before the form loads; if it is Nothing, the exception goes
            ' to supTrataErro.
            lblNomeChamada.Caption = "Chamada: " & glfChamada.Text
        Catch exError As Exception
            If supTrataErro(Err, "") Then Stop

        End Try


    End Sub

    Private Sub Form_Paint() Handles MyBase.Paint

        If Tag = "#LIMPA#" Then
            Tag = ""
            supLimpaForm(Me)
        End If


    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short) Handles MyBase.Unload

        glfExecutando = False

    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        Dim objCampo As clsCondicao

        Try
            Me.trgValores.Clear()
            Me.lvwTesteRegra.ListItems.Clear()

            ' Resets each field to a default for its type: "0" for Integer and Currency, today's
            ' date as DD/MM/YYYY for Date, and an empty string otherwise.
            For Each objCampo In glfCampos

                Select Case objCampo.Tipo
                    Case VariantType.Integer, VariantType.Currency

                        objCampo.Valor = "0"

                    Case VariantType.Date

                        objCampo.Valor = VBLibrary.VB6Methods.Format6(System.DateTime.Now, "DD/MM/YYYY", 0, 0)

                    Case Else

                        objCampo.Valor = ""

                End Select

            Next
            ' The grid row count matches the collection size, and the 1-based rows map straight to
            ' collection items; the cursor goes to row 1, column 2, the first value cell.
            Me.trgValores.Rows = glfCampos.Count
            Me.trgValores.RowIndex = 1
            Me.trgValores.ColumnIndex = 2
            supVoltaCampo(trgValores)

        Catch exError As Exception
            If supTrataErro(Err, "") Then Stop

        End Try


    End Sub

    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos

        Select Case parEvento

            Case "Valida"
                Call zzzValida()

        End Select

    End Sub

    Private Sub trgValores_ButtonClickExt(ByVal Col As Short) Handles trgValores.ButtonClickExt

        Dim strValor As String = ""

        If Col = 2 Then

            ' A column 2 button asks the rules editor to look up a value for the current row's
            ' field; the cell text is replaced only if strValor is non-empty after the call.
            glfEditorRegras.zzzConsultaTabela(glfCampos(trgValores.RowIndex).Campo, strValor)

        End If

        If strValor <> "" Then

            trgValores.Text = strValor

        End If

    End Sub

    Private Sub trgValores_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles trgValores.Fetch

        Try

            If Col = 1 Then
                ' Row is used directly as the collection index; column 1 shows the description and
                ' any other column shows the value.
                Value = glfCampos.Item(Row).Descricao
            Else
                Value = glfCampos.Item(Row).Valor
            End If

        Catch exError As Exception
            If supTrataErro(Err, "") Then Stop

        End Try

    End Sub

    Private Sub trgValores_CellValidate(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgValores.CellValidate

        Try

            If Col = 2 Then

                ' zzzValidaTipoCampo can rewrite Value by reference (Date input is converted), so
                ' the rewritten text is what gets stored; invalid input sets Cancel and the
                ' collection keeps its previous value.
                If zzzValidaTipoCampo(glfCampos.Item(Row).Tipo, Value) = False Then

                    supSMsgBox("O valor informado é inválido para este campo.", MsgBoxStyle.Exclamation)

                    Cancel = True

                Else

                    glfCampos.Item(Row).Valor = Value

                End If

            End If

        Catch exError As Exception
            If supTrataErro(Err, "") Then Stop

        End Try

    End Sub

    Public Sub MostraJanela(ByVal parMotor As clsMotorRegras, ByVal parEditorRegras As frmEditorRegras)

        Try

            glfMotor = parMotor

            glfBancoDados = glfMotor.BancoDados

            glfEditorRegras = parEditorRegras

            ' Show with 1 is modal, so the lines after it run only once the form has closed.
            MyBase.Show(1, Nothing)

            glfEditorRegras = Nothing

            glfBancoDados = Nothing

            glfMotor = Nothing

        Catch exError As Exception
            If supTrataErro(Err, "") Then Stop

        End Try

    End Sub

    Private Function zzzValida() As Boolean


        Dim objReturn As Object = Nothing
        Dim objDictionary As Object
        Dim strRegra As String = ""
        Dim objRs As clsContainer
        Dim objScript As clsObjetoCOM
        Dim strScript As String = ""

        On Error GoTo error_zzzValida

        Me.lvwTesteRegra.ListItems.Clear()


        ' A Nothing result ends silently, while an empty result warns that there are no active
        ' rules.
        objRs = funSelecionaRegras(glfBancoDados, glfChamada.Text, 0)

        If objRs Is Nothing Then Exit Function

        If objRs.EOF Then

            supSMsgBox("Não há regras ativas cadastradas.", MsgBoxStyle.Exclamation)

            Exit Function

        End If

        ' The dictionary is built once from the current field values and passed to every rule's
        ' Executa.
        objDictionary = zzzMontaDicionario(glfCampos)

        objScript = New clsObjetoCOM

        ' A single ScriptControl serves all rules; Reset before each rule discards the previous
        ' rule's code and objects, and AddObject then exposes this form to the script as
        ' MotorRegras.
        objScript.Inicializa(VBLibrary.VB6Methods.CreateObject6("ScriptControl", ""))

        objScript.Objeto.Language = "VBScript"

        While Not objRs.EOF

            strRegra = objRs.FieldByName("nmRegra").AsString

            strScript = funMontaScript(objRs.FieldByName("dsVbs").AsString)

            ' Errors from Reset, AddObject or AddCode are caught here. Any error number marks
            ' the rule as aborted, and Executa is not run.
            On Error Resume Next

            With objScript.Objeto

                .Reset()

                .AddObject("MotorRegras", Me)

                .AddCode(strScript)

                If Err.Number <> 0 Then

                    Call zzzRegistra(strRegra, "Execução abortada", IMG_ABORTOU)

                Else

                    objReturn = .CodeObject.Executa(objDictionary)

                    ' The rule counts as executed when the collection returned by Executa has at
                    ' least one item; a count of zero is listed as not executed.
                    If objReturn.Count = 0 Then Call zzzRegistra(strRegra, "Não executou", IMG_NAOEXECUTOU) Else Call zzzRegistra(strRegra, "Executou", IMG_EXECUTOU)

                    objReturn = Nothing

                End If

            End With

            ' Restores the normal handler, so failures outside the per-rule block reach
            ' error_zzzValida.
            On Error GoTo error_zzzValida

            objRs.MoveNext()

        End While

        objScript.Dispose()

        Return True

' Reached only through an error, so the function returns its default of False after supTrataErro.
error_zzzValida:

        If supTrataErro(Err, "") Then Stop

    End Function

    Private Function zzzMontaDicionario(ByVal parCampos As Collection) As Object

        Dim objCampo As clsCondicao
        Dim objDcto As Object = Nothing

        Try

            objDcto = funCriaDictionary()

            For Each objCampo In parCampos

                ' Keys are the Campo names and values are the current Valor strings.
                objDcto(objCampo.Campo) = objCampo.Valor

            Next

            Return objDcto

        Catch exError As Exception
            If supTrataErro(Err, "") Then Stop

        End Try

    End Function

    Private Sub zzzRegistra(ByVal parRegra As String, ByVal parMensagem As String, ByVal parImagem As String)

        ' Appends a row at the end, with the message as text, the image key as icon and the rule
        ' name in the first subitem.
        Me.lvwTesteRegra.ListItems.Add(-1, Nothing, parMensagem, 0, parImagem).SubItems(1) = parRegra

    End Sub

    Private Function zzzValidaTipoCampo(ByVal parTipo As VariantType, ByRef parValor As String) As Boolean

        ' String and Array accept any text; other types are checked in the Select below, and
        ' unknown types warn and are rejected.
        If parTipo = VariantType.String Or parTipo = VariantType.Array Then

            Return True

        Else

            Select Case parTipo

                Case VariantType.Currency

                    If VBLibrary.VB6Methods.IsNumeric6(parValor) = False Then Return False

                Case VariantType.Integer

                    If VBLibrary.VB6Methods.IsNumeric6(parValor) = False Then Return False

                    ' Periods become commas so any decimal separator is caught; for example,
                    ' "12.5" becomes "12,5" and fails, while "12" passes.
                    parValor = Replace(parValor, ".", ",")

                    If InStr(1, parValor, ",") > 0 Then Return False

                Case VariantType.Date

                    If VBLibrary.VB6Methods.IsDate6(parValor) = False Then Return False

                    ' Writes the converted date back into the ByRef argument, so the caller stores
                    ' the converted form.
                    parValor = VBLibrary.VB6Methods.CDate6(parValor)

                Case Else

                    supSMsgBox("O tipo do campo configurado no sistema é desconhecido.", MsgBoxStyle.Exclamation)

                    Return False

            End Select

            Return True

        End If

    End Function


End Class
