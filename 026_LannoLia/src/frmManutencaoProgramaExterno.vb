' Maintains the list of external programs shown in a tree view that the caller lends to the modal
' form. Each program sits at node index code + 1, with its key set to "P" plus its position, its
' text as "code - name" and its command line in Tag. Saving or deleting changes the tree first, or
' right after the commit. The ProgramaExterno rows for the running executable are then rebuilt or
' renumbered inside one transaction, so database codes match node positions. Edits enable the
' Grava button only after the first paint.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports VBLibrary.VBRUN
Imports VisualBasic6_Support

Friend Class frmManutencaoProgramaExterno
    Inherits PrilaLio.SUForm
	
    ''' <summary>
    ''' Tree view borrowed from the caller; it is set only while the modal form is open.
    ''' </summary>
    Private glfTreeView As VB6TreeView
    ''' <summary>
    ''' Stays False until the first paint, so values loaded before the form is shown do not enable
    ''' Grava.
    ''' </summary>
    Private glfInicializou As Boolean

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
    ''' Shows the form modally and then drops the tree reference, so every handler that uses
    ''' glfTreeView must run while the form is open.
    ''' </summary>
    Friend Sub MostraJanela(ByVal parTreeView As VB6TreeView)
        Try
            glfTreeView = parTreeView
            Me.Show(1, Nothing)
            glfTreeView = Nothing
        Catch ex As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub
	
    Private Sub chkParametrosSistema_Click() Handles chkParametrosSistema.Click

        Call zzzHabilitaGrava()

        ' The decrypted option only adds to the system-parameters marker, so unchecking the parent
        ' also clears and disables it.
        If chkParametrosSistema.Value = 0 Then
            chkDescriptografado.Value = CheckBoxConstants.vbUnchecked
        End If
        chkDescriptografado.Enabled = chkParametrosSistema.Value = 1

    End Sub
	
    Private Sub chkDescriptografado_Click() Handles chkDescriptografado.Click

        Call zzzHabilitaGrava()

    End Sub
	
    Private Sub Form_Load() Handles MyBase.Load

        glfInicializou = False

        Call supAtribuiIcone(Me)
        Call supCentralizaForm(Me)

    End Sub

    Private Sub Form_Paint() Handles MyBase.Paint
        Try
            If Not glfInicializou Then
                glfInicializou = True

                If Not mskNome.Locked Then
                    Call supVoltaCampo(mskNome)
                End If
            End If
        Catch ex As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try

    End Sub

    Private Sub mskLinhaComando_Change() Handles mskLinhaComando.Change

        Call zzzHabilitaGrava()

    End Sub
	
    ''' <summary>
    ''' Opens a file picker for the command line and fills the name from the file when the name is
    ''' empty.
    ''' </summary>
    Private Sub mskLinhaComando_ButtonClick() Handles mskLinhaComando.ButtonClick
        On Error GoTo label
        With dlgBuscaPasta
            ' With CancelError set, a cancel raises an error, and Resume Next turns that into a
            ' silent exit.
            .CancelError = True
            .Filter = "Executáveis (*.exe)|*.exe|Todos os arquivos (*.*)|*.*"
            .DialogTitle = "Selecione um aplicativo"
            .Flags = 4096
            .InitDir = App6.Path
            On Error Resume Next
            Call .ShowOpen()
            If Err.Number <> 0 Then
                Exit Sub
            End If
            On Error GoTo label
            If mskNome.Text = "" Then
                ' Keeps the title up to its first dot, so "calc.exe" gives "calc" and "a.b.exe"
                ' gives "a".
                If InStr(.FileTitle, ".") > 0 Then
                    mskNome.Text = VB.Left(.FileTitle, InStr(.FileTitle, ".") - 1)
                Else
                    mskNome.Text = .FileTitle
                End If
            End If
            mskLinhaComando.Text = .FileName
        End With
        Exit Sub
label:
        If supTrataErro(Err, "") Then
            Stop
        End If
    End Sub

    Private Sub mskNome_Change() Handles mskNome.Change

        Call zzzHabilitaGrava()

    End Sub

    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui

        Dim lclNode As VB6Node
        Dim intCont As Short

        Try
            ' Needs a selected node and a code; the user must confirm and hold rights before
            ' anything changes.
            If glfTreeView.SelectedItem Is Nothing Or mskCodigo.Text = "" Then
                Exit Sub
            ElseIf Not supConfirmaExclusao() Then
                Exit Sub
            ElseIf Not supVerificaAutorizacao(mnuProgramasExternos, "Exclui") Then
                Exit Sub
            End If

            supBeginTrans()

            If Not supExecutaSQL("DELETE FROM ProgramaExterno" & " WHERE cdProgramaExterno = " & mskCodigo.Text & " AND nmExecutavel = '" & zzzExecutavel() & "'", 512, Nothing) Then
                supRollback()
                Exit Sub
            End If

            ' Closes the gap so codes stay continuous: deleting code 3 turns rows 4, 5, … into 3,
            ' 4, … for this executable only.
            If Not supExecutaSQL("UPDATE ProgramaExterno SET cdProgramaExterno = (cdProgramaExterno - 1)" & " WHERE cdProgramaExterno > " & mskCodigo.Text & " AND nmExecutavel = '" & zzzExecutavel() & "'", 512, Nothing) Then
                supRollback()
                Exit Sub
            End If

            supCommitTrans()

            With glfTreeView
                ' The node index is code + 1, so code 3 removes node 4, and the loop renumbers the
                ' nodes that shift into 4…Count.
                .Nodes.Remove((CDbl(mskCodigo.Text) + 1))
                For intCont = CDbl(mskCodigo.Text) + 1 To .Nodes.Count
                    lclNode = .Nodes.Item((intCont))
                    ' Text after the first "-" keeps its leading space, so "5 - X" becomes "4 -
                    ' X"; the key is rebuilt to match.
                    lclNode.Text = (intCont - 1) & " -" & Mid(lclNode.Text, InStr(lclNode.Text, "-") + 1)
                    lclNode.Key = "P" & (intCont - 1)
                Next
                ' After the last program is deleted, the new last node is selected; otherwise the
                ' node that moved into the freed position is.
                If CDbl(mskCodigo.Text) = .Nodes.Count Then
                    .SelectedItem = .Nodes.Item(.Nodes.Count)
                Else
                    .SelectedItem = .Nodes.Item((Val(mskCodigo.Text) + 1))
                End If
                .SelectedItem.EnsureVisible()
            End With
            sbbButtonBar.Buttons.Item("Grava").Enabled = False

            VB6Methods.Unload6(Me)
        Catch ex As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try

    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava

        Dim lclNode As VB6Node
        Dim intCont As Short
        Dim strLinhaComando As String

        strLinhaComando = ""

        Try
            If Not supCampoPreenchido(mskNome) Then
                Exit Sub
            ElseIf Not supCampoPreenchido(mskLinhaComando) Then
                Exit Sub
            Else
                strLinhaComando = Trim(mskLinhaComando.Text)
                If Not supArquivoExiste(strLinhaComando) Then
                    ' A missing file is only a warning; the user may still save.
                    If supFMsgBox("O arquivo """ & strLinhaComando & """ não foi encontrado no diretório informado. Deseja continuar a gravação assim mesmo?", vbYesNo + vbQuestion, 0) = vbNo Then
                        Exit Sub
                    End If
                End If
            End If

            If Not supVerificaAutorizacao(mnuProgramasExternos, "Grava") Then
                Exit Sub
            End If

            ' Options are stored as markers at the end of the command line, for example "prog.exe
            ' <PARAMETROS_SISTEMA><DESCRIPTOGRAFADO>".
            If chkParametrosSistema.Value = CheckBoxConstants.vbChecked Then
                strLinhaComando = strLinhaComando & " <PARAMETROS_SISTEMA>"
                If chkDescriptografado.Value = CheckBoxConstants.vbChecked Then
                    strLinhaComando = strLinhaComando & "<DESCRIPTOGRAFADO>"
                End If
            End If

            With glfTreeView
                ' An existing row means an edit of node code + 1; otherwise a new node is added
                ' with key "P" plus code + 1.
                If supExisteSQL("SELECT cdProgramaExterno FROM ProgramaExterno" & " WHERE cdProgramaExterno = " & mskCodigo.Text & " AND nmExecutavel = '" & zzzExecutavel() & "'", 512, Nothing) Then
                    .Nodes.Item((CDbl(mskCodigo.Text) + 1)).Text = (mskCodigo.Text & " - " & mskNome.Text)
                    .Nodes.Item((CDbl(mskCodigo.Text) + 1)).Tag = strLinhaComando
                Else
                    .Nodes.Add(Nothing, 2, "P" & CStr(CDbl(mskCodigo.Text) + 1), mskCodigo.Text & " - " & mskNome.Text, 0, 0)
                    .Nodes.Item(.Nodes.Count).Tag = strLinhaComando
                End If

                supBeginTrans()

                ' Every row for this executable is deleted and rewritten from the tree, so the
                ' tree is the source of truth for order and codes.
                If Not supExecutaSQL("DELETE FROM ProgramaExterno" & " WHERE nmExecutavel = '" & zzzExecutavel() & "'", 512, Nothing) Then
                    supRollback()
                    Exit Sub
                End If

                For intCont = 2 To .Nodes.Count
                    lclNode = .Nodes.Item(intCont)
                    ' Node n is stored as code n - 1, with the description taken from after the
                    ' first "-" and the command line from Tag, apostrophes doubled.
                    If Not supExecutaSQL("INSERT INTO ProgramaExterno (cdProgramaExterno, dsProgramaExterno, dsLinhaComando, nmExecutavel)" & " VALUES (" & intCont - 1 & ", '" & supDuplicaApostrofo(Trim(Mid(lclNode.Text, InStr(lclNode.Text, "-") + 1))) & "', '" & supDuplicaApostrofo(lclNode.Tag) & "', '" & zzzExecutavel() & "')", 512, Nothing) Then
                        supRollback()
                        Exit Sub
                    End If
                Next

                supCommitTrans()
            End With
            sbbButtonBar.Buttons.Item("Grava").Enabled = False

            VB6Methods.Unload6(Me)
        Catch ex As Exception
            ' Undoes a half-finished rewrite if the error came while the transaction was open.
            If glbInTransacao Then Call supRollback()
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try

    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        Try
            ' Restores the values kept in each control's Tag and disables Grava until the next
            ' edit.
            mskNome.Text = mskNome.Tag
            mskLinhaComando.Text = mskLinhaComando.Tag
            chkParametrosSistema.Value = Val(chkParametrosSistema.Tag)
            chkDescriptografado.Value = Val(chkDescriptografado.Tag)
            sbbButtonBar.Buttons.Item("Grava").Enabled = False

            Call supVoltaCampo(mskNome)
        Catch ex As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try

    End Sub

    Private Function zzzExecutavel() As String

        ' Rows are scoped by the running executable's name, doubled for quoting inside SQL
        ' literals.
        zzzExecutavel = supDuplicaApostrofo(glbObjetoApp.EXEName)

    End Function
	
    Private Sub zzzHabilitaGrava()

        ' Locking the command line also blocks saving, and changes made before the first paint are
        ' ignored.
        If (glfInicializou And Not mskLinhaComando.Locked) Then
            sbbButtonBar.Buttons.Item("Grava").Enabled = True
        End If

    End Sub
End Class
