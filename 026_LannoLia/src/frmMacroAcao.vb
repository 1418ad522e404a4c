' Drives a tool window with three modes: recording the user's path through forms and controls,
' following a macro while it runs, or picking columns for a new database table. Each public entry
' point (Gravar, Executa, GeraTabela) sets glfTipoExecucao first, because Form_Load, TrocaDebug,
' the timer and the button bar all branch on it. In recording and execution the timer polls on
' every tick: recording adds checked nodes to trvLog, and execution watches glbMacroExecucao.
' Aceitar turns the checked nodes into either a CREATE TABLE statement or a key list for the
' parent form's InsereListaAcao.
Imports VBLibrary

Partial Friend Class frmMacroAcao
    Inherits PrilaLio.SUForm

    Friend Enum enuTipoExecucao As Integer
        Gravacao = 0
        Execucao = 1
        GeracaoTabela = 2
    End Enum

    Private glfFormMacro As frmMacro
    Private glfAcoes As clsContainer
    Private glfMacro As clsMacro
    ''' <summary>
    ''' The four original sizes are captured in Form_Load, after positioning, and Form_Resize
    ''' measures growth against them.
    ''' </summary>
    Private glfOriginalHeightTree As Single
    Private glfOriginalHeightForm As Single
    Private glfOriginalWidthTree As Single
    Private glfOriginalWidthForm As Single
    Private glfModoDebug As Boolean
    Private glfTipoExecucao As enuTipoExecucao
    ''' <summary>
    ''' Counts recorded items. Its value before each add becomes the first segment of the node key,
    ''' which keeps keys distinct.
    ''' </summary>
    Private glfItemIndex As Short
    ''' <summary>
    ''' Stack of form names seen while recording. Slot 0 is created in Form_Load and is never
    ''' popped, because popping requires UBound &gt; 0.
    ''' </summary>
    Private glfListaForm() As String


    Friend Property Parent() As frmMacro
        Get
            Return glfFormMacro
        End Get
        Set(ByVal value As frmMacro)
            glfFormMacro = value
        End Set
    End Property


    ''' <summary>
    ''' Copies the macro's action tree into trvLog without checkboxes and starts polling with the
    ''' timer.
    ''' </summary>
    Public Sub Executa(ByVal parNodes As VB6Nodes, parDebug As Boolean)
        Try
            Dim lngIndex As Short
            Dim ndoNode As VB6Node

            glfTipoExecucao = enuTipoExecucao.Execucao

            sbbButtonBar.ButtonVisible("Aceitar") = False

            glfModoDebug = parDebug

            Me.Caption = "Executando"

            trvLog.ImageList = glfFormMacro.imlAcoes

            ' Children are attached to trvLog.Nodes.Item(parent.Index), the node at the same
            ' position in the new tree. This only works if trvLog starts empty and each parent
            ' comes before its children in parNodes, so that positions line up.
            For lngIndex = 1 To parNodes.Count
                If parNodes.Item(lngIndex).Parent Is Nothing Then
                    ndoNode = trvLog.Nodes.Add(, 2, parNodes.Item(lngIndex).Key, parNodes.Item(lngIndex).Text, parNodes.Item(lngIndex).Image, parNodes.Item(lngIndex).Image)
                Else
                    ndoNode = trvLog.Nodes.Add(trvLog.Nodes.Item(parNodes.Item(lngIndex).Parent.Index), 4, parNodes.Item(lngIndex).Key, parNodes.Item(lngIndex).Text, parNodes.Item(lngIndex).Image, parNodes.Item(lngIndex).Image)
                End If
                ndoNode.Expanded = True
            Next

            trvLog.CheckBoxes = False
            TrocaDebug()

            timComponentes.Enabled = True
            Me.Show()

        Catch ex As Exception
            If supTrataErro(Err) Then Stop

        End Try

    End Sub

    ''' <summary>
    ''' Lists candidate columns for the table named by the current action's FonteDados, then shows
    ''' the form modally.
    ''' </summary>
    Public Sub GeraTabela(parMacro As clsMacro)
        Dim strFonteDados As String = ""

        On Error GoTo trata_erro

        glfTipoExecucao = enuTipoExecucao.GeracaoTabela

        sbbButtonBar.ButtonVisible("Depurar") = False
        sbbButtonBar.ButtonVisible("Pausar") = False

        Me.Caption = "Gerar Tabela"

        glfMacro = parMacro

        glfAcoes = parMacro.Macros.Fields("Acoes").AsContainer

        strFonteDados = glfAcoes.Fields("FonteDados").AsString

        Dim ndoNode As VB6Node
        Dim intIndex As Short

        ' The container cursor is saved here and restored after the scan, so the caller's current
        ' action stays where it was.
        intIndex = glfAcoes.Index

        ' The current action's NomeCampo becomes a fixed VARCHAR(1000) column. Keys use the form
        ' "name|type", which Aceitar splits apart again.
        If glfAcoes.Fields("NomeCampo").AsString <> "" Then
            ndoNode = trvLog.Nodes.Add(, 2, glfAcoes.Fields("NomeCampo").AsString & "|VARCHAR(1000)", glfAcoes.Fields("NomeCampo").AsString & " - VARCHAR(1000)", 0, 0)
            ndoNode.Checked = True
        End If

        glfAcoes.Index += 1

        ' Scans only the actions after the current one. It keeps those with the same FonteDados,
        ' TipoValor 1 and a non-empty TipoDado.
        While glfAcoes.Index < glfAcoes.Count
            If glfAcoes.Fields("FonteDados").AsString = strFonteDados And glfAcoes.Fields("TipoValor").AsInteger = 1 And glfAcoes.Fields("TipoDado").AsString <> "" Then
                ' An Add that fails, for example because the same Valor and TipoDado already gave
                ' that key, is skipped. The column then appears only once.
                On Error Resume Next
                ndoNode = trvLog.Nodes.Add(, 2, glfAcoes.Fields("Valor").AsString & "|" & glfAcoes.Fields("TipoDado").AsString, glfAcoes.Fields("Valor").AsString & " - " & glfAcoes.Fields("TipoDado").AsString, 0, 0)
                ndoNode.Checked = True
                On Error GoTo 0
            End If

            glfAcoes.MoveNext()
        End While

        glfAcoes.Index = intIndex

        Me.Show(1)

        Exit Sub

trata_erro:
        If supTrataErro(Err) Then Stop

    End Sub

    Public Sub Gravar()
        Try
            glfTipoExecucao = enuTipoExecucao.Gravacao

            sbbButtonBar.ButtonVisible("Depurar") = False

            timComponentes.Enabled = True
            Me.Show()
        Catch ex As Exception
            If supTrataErro(Err) Then Stop

        End Try

    End Sub

    ''' <summary>
    ''' In debug mode the window takes the full MDI height, polls every 50 ms and can be resized.
    ''' Otherwise it sits near the top-right of the MDI, and while executing it shrinks to the
    ''' button bar and polls once a second.
    ''' </summary>
    Public Sub TrocaDebug()
        Try
            trvLog.Visible = glfModoDebug Or glfTipoExecucao = enuTipoExecucao.Gravacao
            If glfModoDebug = True Then
                Me.Top = glbMDI.Top
                Me.Height = glbMDI.Height
                timComponentes.Interval = 50
                Me.BorderStyle = VBRUN.FormBorderStyleConstants.vbSizableToolWindow
            Else
                ' For example, with MDI Left 0, Width 12000 and this form 4000 wide, Left = 0 +
                ' 12000 - 4000 - 300 = 7700.
                Me.Left = glbMDI.Left + glbMDI.Width - Me.Width - 300
                Me.Top = glbMDI.Top + 600
                If glfTipoExecucao = enuTipoExecucao.Execucao Then
                    Me.Height = sbbButtonBar.Top + sbbButtonBar.Height + 450
                    timComponentes.Interval = 1000

                    Me.BorderStyle = VBRUN.FormBorderStyleConstants.vbFixedToolWindow
                End If
            End If
        Catch ex As Exception
            If supTrataErro(Err) Then Stop

        End Try
    End Sub
    Private Sub Form_Load() Handles MyBase.Load
        Try
            ' Table mode is centred on the parent. The other modes use TrocaDebug's placement and
            ' are kept above other windows.
            If glfTipoExecucao = enuTipoExecucao.GeracaoTabela Then
                Me.Top = Parent.Top + Parent.Height / 2 - Me.Height / 2
                Me.Left = Parent.Left + Parent.Width / 2 - Me.Width / 2

            Else
                TrocaDebug()

                SetWindowPos(Me.hWnd, HWND_TOPMOST, 0, 0, 0, 0, SWP_NOSIZE Or SWP_NOMOVE)

            End If

            glfOriginalWidthForm = Me.Width
            glfOriginalHeightForm = Me.Height
            glfOriginalWidthTree = trvLog.Width
            glfOriginalHeightTree = trvLog.Height

            ReDim glfListaForm(0)

            ' Runs after TrocaDebug, so the placement above already used the old flag. From here
            ' on, debug mode can only be on during execution.
            If glfTipoExecucao <> enuTipoExecucao.Execucao Then glfModoDebug = False
        Catch ex As Exception
            If supTrataErro(Err) Then Stop

        End Try
    End Sub

    ''' <summary>
    ''' The tree only grows with the form. If the original form is 5000 wide and the tree 4000, a
    ''' 6000-wide form makes the tree 5000. Below the original size, the tree keeps its last size.
    ''' </summary>
    Private Sub Form_Resize() Handles MyBase.Resize
        Try
            If Me.Width > glfOriginalWidthForm Then
                trvLog.Width = glfOriginalWidthTree + (Me.Width - glfOriginalWidthForm)
            End If

            If Me.Height > glfOriginalHeightForm Then
                trvLog.Height = glfOriginalHeightTree + (Me.Height - glfOriginalHeightForm)
            End If
        Catch ex As Exception
            If supTrataErro(Err) Then Stop

        End Try
    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short) Handles MyBase.Unload
        ' Shows the macro form again however this window closes.
        glfFormMacro.Visible = True
    End Sub



    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        Dim strSQL As String = ""
        Dim arrCampos() As String
        Dim arrCampo() As String
        Dim intIndex As Short

        Try
            Select Case parEvento
                Case "Aceitar"
                    ReDim arrCampos(0)

                    If glfTipoExecucao = enuTipoExecucao.GeracaoTabela Then
                        If supFMsgBox("Será criada a tabela '" & glfAcoes.Fields("FonteDados").AsString & "'" & vbCrLf & "Confirma?", MsgBoxStyle.YesNo, 2) <> MsgBoxResult.Yes Then
                            Exit Sub
                        End If

                        ' The identity key column always comes first and the primary-key
                        ' constraint last, with the checked columns between them.
                        arrCampos(0) = "CHAVE int NOT NULL IDENTITY (1, 1)"

                        ' Closing brackets in the name are doubled so that it stays inside [ ].
                        strSQL = "create table [" & Replace(glfAcoes.Fields("FonteDados").AsString, "]", "]]") & "] ("

                        For intIndex = 1 To trvLog.Nodes.Count
                            If trvLog.Nodes.Item(intIndex).Checked = True Then

                                ' Split is limited to 2 parts, so only the first "|" separates the
                                ' name from the type. For the key "Nome|VARCHAR(1000)" and table
                                ' Clientes, the result is create table [Clientes] (CHAVE int NOT
                                ' NULL IDENTITY (1, 1),[Nome] VARCHAR(1000),CONSTRAINT
                                ' [PK_Clientes] PRIMARY KEY CLUSTERED (CHAVE)).
                                arrCampo = VB6Methods.Split6(trvLog.Nodes.Item(intIndex).Key, "|", 2, CompareMethod.Binary)

                                ReDim Preserve arrCampos(VB6ArrayMethods.UBound6(arrCampos, 1) + 1)
                                arrCampos(VB6ArrayMethods.UBound6(arrCampos, 1)) = "[" & Replace(arrCampo(0), "]", "]]") & "] " & arrCampo(1)
                            End If
                        Next

                        ReDim Preserve arrCampos(VB6ArrayMethods.UBound6(arrCampos, 1) + 1)
                        arrCampos(VB6ArrayMethods.UBound6(arrCampos, 1)) = "CONSTRAINT [PK_" & Replace(glfAcoes.Fields("FonteDados").AsString, "]", "]]") & "] PRIMARY KEY CLUSTERED (CHAVE)"

                        strSQL = strSQL & Join(arrCampos, ",") & ")"

                        ' The result is not checked, and the form unloads either way.
                        If supExecutaSQL(strSQL, 512, glfMacro.Database) Then
                        End If
                    Else
                        ' Slot 0 of arrCampos stays unfilled. The checked keys start at index 1.
                        For intIndex = 1 To trvLog.Nodes.Count
                            If trvLog.Nodes.Item(intIndex).Checked Then
                                ReDim Preserve arrCampos(VB6ArrayMethods.UBound6(arrCampos, 1) + 1)
                                arrCampos(VB6ArrayMethods.UBound6(arrCampos, 1)) = trvLog.Nodes.Item(intIndex).Key
                            End If
                        Next

                        glfFormMacro.InsereListaAcao(arrCampos)
                    End If

                    VB6Methods.Unload6(Me)

                Case "Pausar"
                    ' The paused state of a running macro always mirrors the stopped timer.
                    timComponentes.Enabled = Not timComponentes.Enabled

                    If glfTipoExecucao = enuTipoExecucao.Execucao And glbMacroExecucao IsNot Nothing Then
                        glbMacroExecucao.Pausado = Not timComponentes.Enabled
                    End If

                Case "Cancelar"
                    If glfTipoExecucao = enuTipoExecucao.Execucao And glbMacroExecucao IsNot Nothing Then
                        ' Dropping glbMacroExecucao is also the signal zzzTimerExecucao uses to
                        ' close the window.
                        glbMacroExecucao.Pausado = False
                        glbMacroExecucao = Nothing
                    End If

                    VB6Methods.Unload6(Me)

                Case "Depurar"
                    glfModoDebug = Not glfModoDebug

                    TrocaDebug()
            End Select
        Catch ex As Exception
            If supTrataErro(Err) Then Stop

        End Try

    End Sub

    Private Sub timComponentes_Timer() Handles timComponentes.Timer
        If glfTipoExecucao = enuTipoExecucao.Execucao Then
            zzzTimerExecucao()
        Else
            zzzTimerGravacao()
        End If
    End Sub

    ''' <summary>
    ''' The ID is built by the caller from glfItemIndex before this call increments it. Selecting
    ''' the new node keeps the latest step in view.
    ''' </summary>
    Private Sub zzzAdicionaItemGravacao(ByVal parID As String, ByVal parDescricao As String)
        Dim ndoNode As VB6Node

        Try
            ndoNode = trvLog.Nodes.Add(, 2, parID, parDescricao, 0, 0)
            glfItemIndex += 1
            ndoNode.Checked = True
            ndoNode.Selected = True
        Catch ex As Exception
            If supTrataErro(Err) Then Stop

        End Try
    End Sub

    Private Sub zzzTimerExecucao()
        On Error GoTo trata_erro

        ' Once the running macro is cleared, here or by Cancelar, the parent is reshown and this
        ' window closes.
        If glbMacroExecucao Is Nothing Then
            Parent.Visible = True
            VB6Methods.Unload6(Me)
        Else
            If glfModoDebug Then
                ' Highlights the node whose position matches the executing action's index. An
                ' index with no matching node is ignored.
                On Error Resume Next
                trvLog.Nodes.Item(glbMacroExecucao.Macros.Fields("Acoes").AsContainer.Index).Selected = True
            End If
        End If

        Exit Sub

trata_erro:
        If supTrataErro(Err) Then Stop

    End Sub

    Private Sub zzzTimerGravacao()
        ' Static, so the last recorded control name survives between ticks.
        Static strUltimoControle As String
        Dim objForm As VB6Form
        Dim objControl As Object = Nothing
        Dim strID As String = ""
        Dim blnForm As Boolean

        Try
            objForm = supActiveForm()
            If objForm Is Nothing Or objForm Is Me Then Exit Sub

            ' Works like a stack. With ["", A] on the stack, opening B pushes it and records
            ' "n|B||E". Going back to A, the entry below the top, records "n|B||F" and pops.
            If objForm.Name <> glfListaForm(VB6ArrayMethods.UBound6(glfListaForm, 1)) Then
                ' A switch to the MDI also pops, but only one level per tick, so a deep stack
                ' unwinds over several ticks.
                If VB6ArrayMethods.UBound6(glfListaForm, 1) > 0 AndAlso (glfListaForm(VB6ArrayMethods.UBound6(glfListaForm, 1) - 1) = objForm.Name Or objForm Is glbMDI) Then
                    strID = glfItemIndex & "|" & glfListaForm(VB6ArrayMethods.UBound6(glfListaForm, 1)) & "||F"
                    zzzAdicionaItemGravacao(strID, glfListaForm(VB6ArrayMethods.UBound6(glfListaForm, 1)) & "_FimEstado")

                    ReDim Preserve glfListaForm(VB6ArrayMethods.UBound6(glfListaForm, 1) - 1)
                    blnForm = True
                End If

                If Not blnForm And objForm IsNot glbMDI Then
                    strID = glfItemIndex & "|" & objForm.Name & "||E"
                    zzzAdicionaItemGravacao(strID, objForm.Name & "_Estado")

                    ReDim Preserve glfListaForm(VB6ArrayMethods.UBound6(glfListaForm, 1) + 1)
                    glfListaForm(VB6ArrayMethods.UBound6(glfListaForm, 1)) = objForm.Name
                End If

            End If


            ' The MDI itself has no controls to record.
            If objForm Is glbMDI Then Exit Sub

            objControl = VisualBasic6_Support.Screen6.ActiveControl


            If objControl IsNot Nothing Then
                ' Only the control name is compared, so staying on one control adds no new item.
                If strUltimoControle = objControl.Name Then
                    Exit Sub
                Else
                    ' The key has the form index|form|control|kind. S is used for combo boxes, G
                    ' for SUGrid, T for SUButtonBar and D for any other control.
                    strID = glfItemIndex & "|" & objForm.Name & "|" & objControl.Name & "|"
                    If supTypeOfComboBox(objControl) Then
                        strID = strID & "S"
                    ElseIf supTypeOfSUGrid(objControl) Then
                        strID = strID & "G"
                    ElseIf supTypeOfSUButtonBar(objControl) Then
                        strID = strID & "T"
                    Else
                        strID = strID & "D"
                    End If
                    zzzAdicionaItemGravacao(strID, objForm.Name & "_" & objControl.Name)

                    strUltimoControle = objControl.Name
                End If
            End If

        Catch ex As Exception
            If supTrataErro(Err) Then Stop

        End Try

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub

End Class
