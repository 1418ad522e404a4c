' Controller for a document-formatting form that works with either Microsoft Word or LibreOffice,
' chosen by glbtpFormatador, and batch-converts stored documents picked in a tree view. The cancel
' handler first checks that the active editor is still reachable. If the editor is gone, it
' finalizes and closes the form without asking. Otherwise it asks for confirmation, and a
' confirmed cancel sets glfCampo to "#CANCELADO#" before finalizing. The three conversion handlers
' share one loop over checked tree nodes: parse the keys from lstChaves, convert, store, and clean
' up in a Finally block, with one summary message at the end.
Imports PrilaLio

<VBLibrary.VB6Object("dorsaBex.frmFormatacaoDocumento")>
Partial Public Class clrFormatacaoDocumento
Inherits SUControlador

  Private Declare Function GetForegroundWindow Lib "user32" () As Integer

  Private Declare Function RemoveMenu Lib "user32" (ByVal hMenu As Integer, ByVal nPosition As Integer, ByVal wFlags As Integer) As Integer

  ''' <summary>
  ''' Short-typed flags (S suffix) for the RemoveMenu wFlags argument; MF_BYPOSITION makes nPosition
  ''' a zero-based item position instead of a command identifier.
  ''' </summary>
  Private Const MF_BYPOSITION = &H400S
  Private Const MF_REMOVE = &H1000S
  Private Const DOCUMENTO_ARMAZENADO As String = "<Documento armazenado no banco de dados>"

  ''' <summary>
  ''' Declared Public, unlike the other constants, so the same marker text is visible outside this
  ''' class.
  ''' </summary>
  Public Const PLACEHOLDER_CAMPO_HTML As String = "[Sup9999_0001_1:01:InsereCampoHtml]"

  Private Const SENHA_DOCUMENTO As String = "<SENHA_DOCUMENTO>"

  Private glfDocumentoOpenOffice As Object

  Private glfDocumentoWord As Object

  Private glfFormCaption As String

  Private glfIgnoraLog As Boolean

  Private glfInstanciaWord As Object

  Private glfCampo As String

  Private glfNmArquivo As String

  Private glfNmModelo As String

  Private glfOpenOffice As typOpenOffice

  Private glfPath As String

  Private glfPermissaoExclusao As Short

  Private glfPermissaoGravacao As Short

  Private glfProcessando As Short

  Private glfQueries As String

  Private glfTag As String

  Friend WithEvents timConsultaEditor As SUTimer

  Friend WithEvents tvwConversao As ISUTreeView

  Public Property Caminho As String
    Get
      Return glfPath
    End Get
    Set(ByVal value As String)
      glfPath = value
    End Set
  End Property

  ''' <summary>
  ''' Exposes a Boolean as a String. Get returns "True" or "False". Set goes through CBool, so "1"
  ''' gives True, "0" gives False, and text such as "abc" throws InvalidCastException.
  ''' </summary>
  Public Property IgnoraLog As String
    Get
      Return CStr(glfIgnoraLog)
    End Get
    Set(ByVal value As String)
      glfIgnoraLog = CBool(value)
    End Set
  End Property

  Public Property FormCaption As String
    Get
      Return glfFormCaption
    End Get
    Set(ByVal value As String)
      ' The form caption is only updated in the desktop environment, but the value is stored in
      ' every case.
      If supAmbienteDesktop() Then Form.Caption = value
      glfFormCaption = value
    End Set
  End Property

  Public Sub cmdCancelaCopia_Click()
    ' Both cancel buttons, for copying and for properties, only call
    ' zzzAlternaApresentacaoFormulario with False.
    zzzAlternaApresentacaoFormulario(False)

  End Sub

  Public Sub cmdCancelaPropriedades_Click()
    zzzAlternaApresentacaoFormulario(False)

  End Sub

  Public Sub cmdCancelar_Click()
    Try
      ' Captured before the Select disables the timer, so a declined cancel can restore it. For
      ' any formatter other than Word or LibreOffice the timer is never touched, so restoring it
      ' changes nothing.
      Dim blnTimerAtivo As Boolean = timConsultaEditor.Enabled
      Select Case glbtpFormatador
        Case T_Formatador.tpFor_MSWord
          ' The timer is stopped before the editor checks and is restored to its previous state
          ' if the cancel is not confirmed.
          timConsultaEditor.Enabled = False
          If Not supInstanciaWordValida(glfInstanciaWord) _
          Or Not zzzDocumentoValidoWord() Then
            Call supSMsgBox("O Microsoft Word foi encerrado de forma inesperada. Para finalizar a formatação e salvar as informações no banco de dados utilize o botão ""Finaliza Formatação"". A formatação de documentos será cancelada.", vbExclamation + vbOKOnly)
            ' Here glfCampo still holds its current value, not the cancel marker, when
            ' finalization runs. glfProcessando is then reset to 0 before the form is closed, and
            ' the confirmation prompt is skipped.
            Call cmdOpenFinalizaFormatacao_Click()
            glfProcessando = 0
            Call supFechaForm(Form)
            Exit Sub
          End If
        Case T_Formatador.tpFor_OpenOffice
          timConsultaEditor.Enabled = False
          If Not supDesktopValidoOpenOffice(glfOpenOffice) Then
            Call supSMsgBox("O LibreOffice foi encerrado de forma inesperada. Para finalizar a formatação e salvar as informações no banco de dados utilize o botão ""Finaliza Formatação"". A formatação de documentos será cancelada.", vbExclamation + vbOKOnly)
            Call cmdOpenFinalizaFormatacao_Click()
            glfProcessando = 0
            Call supFechaForm(Form)
            Exit Sub
          End If
      End Select
      ' On Yes, glfCampo must hold "#CANCELADO#" before cmdOpenFinalizaFormatacao_Click runs,
      ' because that is the only place the marker is set before the call.
      If supFMsgBox("Confirma o cancelamento da Formatação do Documento?", vbQuestion + vbYesNo, 0) = vbYes Then
        glfCampo = "#CANCELADO#"
        Call cmdOpenFinalizaFormatacao_Click()
      Else
        timConsultaEditor.Enabled = blnTimerAtivo
      End If
      ' Cleared after both Yes and No, so the cancel marker never outlives this handler.
      glfCampo = ""
    Catch objException As Exception
      ' Any error goes to supTrataErro, and the debugger breaks only when that call returns True.
      If supTrataErro(Err, "") Then System.Diagnostics.Debugger.Break()
    End Try

  End Sub

  Friend WithEvents cmdConverteOpenHtml As ISUCommandButton

  Public Sub cmdConverteOpenHtml_Click()
    Dim intConvertidos As Integer
    Dim blnErro As Boolean
    ' One prefix is taken from a new clsFormatadorOpen instance and reused for every node in the
    ' loop.
    Dim strPrefixo As String = New clsFormatadorOpen().PrefixoTemp
    Dim objNode As Object
    Dim objIndice As Object
    Dim shtChave1 As Short, shtChave2 As Short, shtChave3 As Short
    Dim strArquivoDestino As String = Nothing, strArquivoOrigem As String = Nothing, strCampos As String = Nothing
    Try
      If supFMsgBox("ATENÇÃO! Todos os documentos do LibreOffice selecionados serão convertidos para HTML (somente usando na WEB). Deseja continuar?", vbExclamation + vbYesNo + vbDefaultButton2, 0) = vbNo Then
        Exit Sub
      End If
      For Each objNode In tvwConversao.Nodes
        ' Image 5 picks the LibreOffice-type nodes here; the two Word handlers filter on Image 3
        ' instead.
        If objNode.Checked AndAlso objNode.Image = 5 Then
          objIndice = objNode.Index
          ' Node indexes start at 1 and list positions at 0, so node 1 reads List(0). A key such
          ' as "000100020003" splits into 1, 2 and 3. A non-numeric slice makes CShort throw,
          ' which ends the whole loop in the outer Catch with no summary message.
          Dim strChave As String = lstChaves.List(objIndice - 1)
          shtChave1 = CShort(Left(strChave, 4))
          shtChave2 = CShort(Mid(strChave, 5, 4))
          shtChave3 = CShort(Mid(strChave, 9, 4))
          ' The last argument is 3 for this source; the Word handlers pass 1.
          If xxxExiste_FD_FormataArquivo(shtChave1, shtChave2, shtChave3, 3) Then
            Try
              Call zzzPreparaConversao(objNode, strPrefixo, strArquivoDestino, strCampos, strArquivoOrigem)
              ' A failed conversion sets blnErro and stops the loop; the Finally block still runs
              ' for the current node.
              If Not zzzConverteOpenParaHtml(shtChave1, shtChave2, shtChave3, strArquivoDestino) Then
                blnErro = True
                Exit For
              End If
              strCampos = zzzCarregaCamposConversaoHTML(strArquivoDestino, strCampos)
              ' Receives the running count and blnErro along with target type 2. A False result
              ' stops the loop without setting blnErro here.
              If Not zzzGravaDocumentoConversao(objNode, intConvertidos, strArquivoDestino, blnErro, shtChave1, shtChave2, shtChave3, 2, strCampos) Then
                Exit For
              End If
            Finally
              ' Runs after success, after Exit For, and when an exception propagates, so every
              ' processed node is cleaned up.
              Call zzzTrataNodeExcluiArquivo(objNode, strArquivoOrigem, strArquivoDestino)
            End Try
          End If
        End If
      Next
      ' Runs even when no node was selected, but not when an exception reached the outer Catch.
      Call zzzExibeMsgConversao(intConvertidos, blnErro)
    Catch objException As Exception
      If supTrataErro(Err, "") Then System.Diagnostics.Debugger.Break()
    End Try

  End Sub

  Friend WithEvents cmdConverteWordHtml As ISUCommandButton

  ''' <summary>
  ''' Same loop as the LibreOffice-to-HTML handler, except that it selects Image 3 nodes, checks
  ''' with type 1 and calls the Word converter.
  ''' </summary>
  Public Sub cmdConverteWordHtml_Click()
    Dim intConvertidos As Integer
    Dim blnErro As Boolean
    Dim strPrefixo As String = New clsFormatadorOpen().PrefixoTemp
    Dim objNode As Object
    Dim objIndice As Object
    Dim shtChave1 As Short, shtChave2 As Short, shtChave3 As Short
    Dim strArquivoDestino As String = Nothing, strArquivoOrigem As String = Nothing, strCampos As String = Nothing
    Try
      If supFMsgBox("ATENÇÃO! Todos os documentos do Microsoft Word selecionados serão convertidos para HTML (somente usando na WEB). Caso o documento contenha um cabeçalho ou rodapé, essa informação não será convertida. Deseja continuar?", vbExclamation + vbYesNo + vbDefaultButton2, 0) = vbNo Then
        Exit Sub
      End If
      For Each objNode In tvwConversao.Nodes
        If objNode.Checked AndAlso objNode.Image = 3 Then
          objIndice = objNode.Index
          Dim strChave As String = lstChaves.List(objIndice - 1)
          shtChave1 = CShort(Left(strChave, 4))
          shtChave2 = CShort(Mid(strChave, 5, 4))
          shtChave3 = CShort(Mid(strChave, 9, 4))
          If xxxExiste_FD_FormataArquivo(shtChave1, shtChave2, shtChave3, 1) Then
            Try
              Call zzzPreparaConversao(objNode, strPrefixo, strArquivoDestino, strCampos, strArquivoOrigem)
              If Not zzzConverteWordParaHtml(shtChave1, shtChave2, shtChave3, strArquivoDestino) Then
                blnErro = True
                Exit For
              End If
              strCampos = zzzCarregaCamposConversaoHTML(strArquivoDestino, strCampos)
              If Not zzzGravaDocumentoConversao(objNode, intConvertidos, strArquivoDestino, blnErro, shtChave1, shtChave2, shtChave3, 2, strCampos) Then
                Exit For
              End If
            Finally
              Call zzzTrataNodeExcluiArquivo(objNode, strArquivoOrigem, strArquivoDestino)
            End Try
          End If
        End If
      Next
      Call zzzExibeMsgConversao(intConvertidos, blnErro)
    Catch objException As Exception
      If supTrataErro(Err, "") Then System.Diagnostics.Debugger.Break()
    End Try

  End Sub

  Friend WithEvents cmdConverteWordOpen As ISUCommandButton

  ''' <summary>
  ''' Unlike the HTML handlers, strCampos comes from the converter call itself (no
  ''' zzzCarregaCamposConversaoHTML), and the stored type is 3.
  ''' </summary>
  Public Sub cmdConverteWordOpen_Click()
    Dim intConvertidos As Integer
    Dim blnErro As Boolean
    Dim strPrefixo As String = New clsFormatadorOpen().PrefixoTemp
    Dim objNode As Object
    Dim objIndice As Object
    Dim shtChave1 As Short, shtChave2 As Short, shtChave3 As Short
    Dim strArquivoDestino As String = Nothing, strArquivoOrigem As String = Nothing, strCampos As String = Nothing
    Try
      If supFMsgBox("ATENÇÃO! Todos os documentos do Microsoft Word selecionados serão convertidos para LibreOffice. Documentos previamente gravados serão substituídos. Essa operação não poderá ser desfeita. Deseja continuar?", vbExclamation + vbYesNo + vbDefaultButton2, 0) = vbNo Then
        Exit Sub
      End If
      For Each objNode In tvwConversao.Nodes
        If objNode.Checked AndAlso objNode.Image = 3 Then
          objIndice = objNode.Index
          Dim strChave As String = lstChaves.List(objIndice - 1)
          shtChave1 = CShort(Left(strChave, 4))
          shtChave2 = CShort(Mid(strChave, 5, 4))
          shtChave3 = CShort(Mid(strChave, 9, 4))
          If xxxExiste_FD_FormataArquivo(shtChave1, shtChave2, shtChave3, 1) Then
            Try
              Call zzzPreparaConversao(objNode, strPrefixo, strArquivoDestino, strCampos, strArquivoOrigem)
              If Not zzzConverteWordParaOpen(shtChave1, shtChave2, shtChave3, strArquivoDestino, strCampos) Then
                blnErro = True
                Exit For
              End If
              If Not zzzGravaDocumentoConversao(objNode, intConvertidos, strArquivoDestino, blnErro, shtChave1, shtChave2, shtChave3, 3, strCampos) Then
                Exit For
              End If
              ' The node's image changes only after a successful store. The node then counts as a
              ' LibreOffice document for cmdConverteOpenHtml_Click.
              objNode.Image = 5
            Finally
              Call zzzTrataNodeExcluiArquivo(objNode, strArquivoOrigem, strArquivoDestino)
            End Try
          End If
        End If
      Next
      Call zzzExibeMsgConversao(intConvertidos, blnErro)
    Catch objException As Exception
      If supTrataErro(Err, "") Then System.Diagnostics.Debugger.Break()
    End Try

  End Sub

  Friend WithEvents lvwDocumentos As SUListView
  Friend WithEvents cmdImportaTudo As ISUCommandButton

  Friend WithEvents panFormatacao As ISUPictureBox

  Friend WithEvents fraDocumento As ISUFrame

  Friend WithEvents lblnmArquivoFisicoP As ISULabel

  Friend WithEvents lbldtAtualizacao As ISULabel

  Friend WithEvents lblnrGravacao As ISULabel

  Friend WithEvents lblnmFormatador As ISULabel

  Friend WithEvents lblNrVersao As ISULabel

  Friend WithEvents lblnrVersaoWord As ISULabel
  Friend WithEvents fraAviso As ISUFrame

  Friend WithEvents lblMensagemFormatacao As ISULabel

  Friend WithEvents fraOperacao As ISUFrame

  Friend WithEvents lblEtapa As ISULabel
  Friend WithEvents lblCancelarOperacao As ISULabel

  Friend WithEvents cmdImporta As ISUCommandButton

  Friend WithEvents cmdExporta As ISUCommandButton

  ''' <summary>
  ''' Holds one key string per tree node, in node order; the conversion handlers depend on that
  ''' alignment.
  ''' </summary>
  Public WithEvents lstChaves As ISUListBox
End Class
