' Runs a document formatting process in steps, where the current step is chosen by writing a
' keyword into txtServico. Its Change handler rebuilds the panels, caption, height and help
' context for one of four steps: choosing a model, configuring output, answering informative
' fields or showing generation progress. The same keyword is copied into Tag, and the next Paint
' event runs the pending action once (process, finalize, hide or send a keystroke) and clears Tag.
' Confirming the configuration stores a destination bitmask in glbFormataDocumento and hides the
' form. Document selection is shared with a lazily created controller, and the cancel buttons set
' the shared glbRelatorioCancelado flag except while formatting.
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6FileMethods
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods
Imports VBLibrary.VBRUN

<VBLibrary.VB6ObjectAttribute("dorsaBex.frmImpressaoFormatacaoDocumento")> _
Public Partial Class frmImpressaoFormatacaoDocumento
    Inherits PrilaLio.SUForm
    Implements ISUFormControlado(Of clrImpressaoFormatacaoDocumento)

    ''' <summary>
    ''' Holds the single controller for this form; it is created on the first read of Controlador
    ''' and reused afterwards.
    ''' </summary>
    Private glfControlador As clrImpressaoFormatacaoDocumento

    Public ReadOnly Property Controlador() As clrImpressaoFormatacaoDocumento Implements ISUFormControlado(Of clrImpressaoFormatacaoDocumento).Controlador
        Get
            If glfControlador Is Nothing Then
                ' Lazy creation means the controller and its control references exist only once
                ' something asks for them.
                glfControlador = Me.CriaAssociaControlador
            End If
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrImpressaoFormatacaoDocumento Implements ISUFormControlado(Of clrImpressaoFormatacaoDocumento).CriaAssociaControlador
        ' Hands the controller this form and the same four control instances, so both sides act on
        ' one set of controls; each call builds a new controller, so callers should go through
        ' Controlador to keep a single one.
        Return New clrImpressaoFormatacaoDocumento(Me) With {.cmdCancelaDocumento = cmdCancelaDocumento,
                                                             .cmdConfirmaDocumento = cmdConfirmaDocumento,
                                                             .lstChaves = lstChaves,
                                                             .tvwDocumentos = tvwDocumentos}
    End Function

    ''' <summary>
    ''' Filled by reference from supNomeImpressoraPadrao in the configuration step and compared
    ''' against each listed printer to preselect it.
    ''' </summary>
    Private glfNmImpressoraPadrao As String = ""
    ''' <summary>
    ''' Counts completed calls to zzzProcessaFormatacao; multiplied by 100 and divided by
    ''' nrRepeticoes it gives the progress value, and it is reset to 0 when the documents step opens
    ''' or the progress bar starts at 0.
    ''' </summary>
    Private glfNrRepeticao As Integer
    ''' <summary>
    ''' Service keywords compared against both txtServico.Text (which step to lay out) and Tag
    ''' (which deferred action Paint runs).
    ''' </summary>
    Private Const OP_CONFIGURACAO As String = "CONFIGURAÇÃO"
    Private Const OP_DOCUMENTOS As String = "DOCUMENTOS"
    Private Const OP_ESCONDER As String = "ESCONDER"
    Private Const OP_FINALIZA As String = "FINALIZA FORMATAÇÃO COM"
    Private Const OP_FORMATACAO As String = "FORMATAÇÃO"
    Private Const OP_INFORMADOS As String = "INFORMADOS"

    Private _Caminho As String

    <Obsolete()> _
    Public Property Caminho() As String
        Get
            Return _Caminho
        End Get
        Set(ByVal value As String)
            _Caminho = value
        End Set
    End Property

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    Private Sub cboPerguntas_Click() Handles cboPerguntas.Click
        Try
            If Me.cboPerguntas.ListIndex <> -1 Then
                ' ItemData of each question holds its index in glbCampoInformativo, so the stored
                ' answer of that field is shown for editing.
                mskCampoInformado.Text = glbCampoInformativo(Me.cboPerguntas.ItemData(Me.cboPerguntas.ListIndex)).dsResposta
                ' The Next button is enabled on every question except the last.
                cmdProximaPergunta.Enabled = Me.cboPerguntas.ListIndex <> Me.cboPerguntas.ListCount - 1
            End If
        Catch excecao As Exception
            ' Same error pattern as throughout the form: supTrataErro receives Err, and the Stop
            ' statement breaks into the debugger only when it returns True.
            If supTrataErro(Err, "") = True Then Stop
        End Try
    End Sub

    Private Sub cboPerguntas_LostFocus() Handles cboPerguntas.LostFocus
        Call supValidaCampo(cboPerguntas)
    End Sub

    Private Sub chkDestinoArquivo_Click() Handles chkDestinoArquivo.Click
        ' The output file name can be edited only while the file destination is checked.
        Me.msknmArquivoSaida.Enabled = (Me.chkDestinoArquivo.Value <> 0)
    End Sub

    Private Sub chkDestinoImpressora_Click() Handles chkDestinoImpressora.Click
        ' Copies and printer selection apply only to printer output, so they follow that checkbox.
        Me.mskNrCopias.Enabled = (Me.chkDestinoImpressora.Value <> 0)
        Me.lblImpressora.Enabled = (Me.chkDestinoImpressora.Value <> 0)
        Me.cboImpressora.Enabled = (Me.chkDestinoImpressora.Value <> 0)
    End Sub

    Private Sub cmdCancela_Click() Handles cmdCancela.Click
        Call zzzCancelaOperacao()
    End Sub

    Private Sub cmdCancelaCampo_Click() Handles cmdCancelaCampo.Click
        Call zzzCancelaOperacao()
    End Sub

    Private Sub cmdCancelaDocumento_Click() Handles cmdCancelaDocumento.Click
        ' The controller handles the document cancellation first; zzzCancelaOperacao then unloads
        ' the form and sets the cancel flag unless a formatting run is in progress.
        Me.Controlador.cmdCancelaDocumento_Click()
        Call zzzCancelaOperacao()
    End Sub

    Private Sub cmdCancelaProcesso_Click() Handles cmdCancelaProcesso.Click
        ' After finalization Tag is OP_ESCONDER and this button reads "&Fecha", so pressing it
        ' runs the Paint logic that hides the form; during generation it only raises the shared
        ' cancel flag.
        If Me.Tag = OP_ESCONDER Then
            Form_Paint()
        Else
            glbRelatorioCancelado = True
        End If
    End Sub

    Private Sub cmdConfirma_Click() Handles cmdConfirma.Click

        On Error GoTo cmdConfirma_Click_Err

        If supContemFoco(cmdConfirma) = False Then Exit Sub

        ' At least one of video, printer or file must be chosen before the destination mask is
        ' built.
        If Me.chkDestinoVideo.Value = CheckBoxConstants.vbUnchecked And
           Me.chkDestinoImpressora.Value = CheckBoxConstants.vbUnchecked And
           Me.chkDestinoArquivo.Value = CheckBoxConstants.vbUnchecked Then
            Call supSMsgBox("O destino não foi informado.", 48)
            Me.chkDestinoVideo.SetFocus()
            Exit Sub
        End If

        If Me.chkDestinoImpressora.Value <> 0 Then
            If supCampoPreenchido(Me.mskNrCopias) = False Then
                ' An empty copy count is replaced with the stored value and the confirmation
                ' stops, so the user must press Confirm again.
                Me.mskNrCopias.Text = glbFormataDocumento.nrCopiasImprimir
                Exit Sub
            End If
        End If

        If Me.chkDestinoArquivo.Value <> 0 Then
            If Trim(Me.msknmArquivoSaida.Text) = "" Then
                Call supSMsgBox("O nome do arquivo de saída não foi informado.", 48)
                Me.msknmArquivoSaida.SetFocus()
                Exit Sub
            End If

            ' An existing file is deleted only after the user answers Yes, so the later Append
            ' probe starts from an empty file; answering No leaves everything unchanged.
            If supArquivoExiste(Me.msknmArquivoSaida.Text) = True Then
                If supFMsgBox("Arquivo " & Me.msknmArquivoSaida.Text & " já existe. Deseja recriá-lo?", vbQuestion + vbYesNo, 0) = vbNo Then
                    Exit Sub
                End If
                Call supExcluiArquivo(Me.msknmArquivoSaida.Text)
            End If

            'Descoberta se o arquivo pode ser criado no disco (tem nome válido).
            On Error Resume Next
            ' The file is opened in Append mode, which creates it if absent, and closed at once;
            ' with On Error Resume Next an invalid path shows up as a nonzero Err.Number instead
            ' of jumping to the error label.
            Dim intArquivo As Short
            intArquivo = FreeFile6(0)
            FileOpen6(intArquivo, Me.msknmArquivoSaida.Text, OpenMode.Append, OpenAccess.Default, OpenShare.Default, -1)
            If Err.Number <> 0 Then
                intArquivo = 0
                Call supSMsgBox("Erro na criação do arquivo de saída.", 48)
                Exit Sub
            Else
                FileClose6(New Integer() {intArquivo})
            End If

            glbFormataDocumento.nmArquivoSaida = Me.msknmArquivoSaida.Text

            ' Restores the normal handler so errors after the probe reach cmdConfirma_Click_Err
            ' again.
            On Error GoTo cmdConfirma_Click_Err
        End If

        ' Destinations are packed as bits: video 1, printer 2, file 4, so video plus file gives 5;
        ' txtServico_Change decodes the same bits to restore the checkboxes.
        glbFormataDocumento.inSaida = 0

        If Me.chkDestinoVideo.Value <> 0 Then glbFormataDocumento.inSaida += 1
        If Me.chkDestinoImpressora.Value <> 0 Then glbFormataDocumento.inSaida += 2
        If Me.chkDestinoArquivo.Value <> 0 Then glbFormataDocumento.inSaida += 4

        ' Hiding rather than unloading keeps the form and its values loaded after confirmation.
        Me.Hide()
        Exit Sub

cmdConfirma_Click_Err:
        If supTrataErro(Err, "") = True Then Stop
    End Sub

    Private Sub cmdConfirmaCampo_Click() Handles cmdConfirmaCampo.Click
        Try
            If supContemFoco(cmdConfirmaCampo) = False Then Exit Sub
            ' Answers were already written back by mskCampoInformado_LostFocus, so confirming only
            ' hides the form.
            Me.Hide()
        Catch excecao As Exception
            If supTrataErro(Err, "") = True Then Stop
        End Try
    End Sub

    Private Sub cmdConfirmaDocumento_Click() Handles cmdConfirmaDocumento.Click
        ' The controller processes the chosen document before the form is hidden.
        Me.Controlador.cmdConfirmaDocumento_Click()
        Me.Hide()
    End Sub

    Private Sub cmdProximaPergunta_Click() Handles cmdProximaPergunta.Click
        Try
            If supContemFoco(cmdProximaPergunta) = False Then Exit Sub
            If Me.cboPerguntas.ListIndex <> -1 Then
                ' On the last question focus jumps to the confirm button; otherwise the list
                ' advances one item and focus returns to the answer field.
                If Me.cboPerguntas.ListIndex = Me.cboPerguntas.ListCount - 1 Then
                    Me.cmdConfirmaCampo.SetFocus()
                Else
                    Me.cboPerguntas.ListIndex += 1
                    Me.mskCampoInformado.SetFocus()
                End If
            End If
        Catch excecao As Exception
            If supTrataErro(Err, "") = True Then Stop
        End Try
    End Sub

    Private Sub cmdSetFocus_Click() Handles cmdSetFocus.Click
        Try
            ' Puts focus on the main control of the current step, chosen by the keyword in
            ' txtServico; other keywords do nothing.
            Select Case Me.txtServico.Text
                Case OP_CONFIGURACAO
                    Call Me.cmdConfirma.SetFocus()
                Case OP_DOCUMENTOS
                    Call Me.tvwDocumentos.SetFocus()
                Case OP_INFORMADOS
                    Call Me.mskCampoInformado.SetFocus()
            End Select
        Catch excecao As Exception
            If supTrataErro(Err, "") = True Then Stop
        End Try
    End Sub

    Private Sub Form_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles Me.KeyDown
        Try
            ' Escape with no modifier raises the cancel flag and invalidates the form so Paint
            ' runs; every other key goes to supForm_KeyDown.
            If KeyCode = Keys.Escape Then
                If Shift = 0 Then
                    glbRelatorioCancelado = True
                    Call Me.Invalidate()
                End If
            Else
                Call supForm_KeyDown(KeyCode, Shift, Me)
            End If
        Catch excecao As Exception
            If supTrataErro(Err, "") = True Then Stop
        End Try
    End Sub

    Private Sub Form_Load() Handles Me.Load
        Try
            Call supCentralizaForm(Me)
            Call supTornaLabelTransparente(Me)
        Catch excecao As Exception
            If supTrataErro(Err, "") = True Then Stop
        End Try
    End Sub

    Private Sub Form_Paint() Handles Me.Paint
        Dim txtServico As String = ""

        Try
            ' Tag works as a one-shot command: it is read and cleared before acting, so repaints
            ' during a long step do not run the same command again.
            txtServico = Me.Tag
            If txtServico <> "" Then
                Me.Tag = ""
                ' Lets pending window messages be processed before the possibly long action
                ' starts.
                DoEvents6()
                Me.Enabled = True
                Select Case txtServico
                    Case OP_FORMATACAO
                        Call zzzProcessaFormatacao()
                    Case OP_FINALIZA
                        Call zzzFinalizaFormatacao()
                    Case OP_ESCONDER
                        Me.Tag = ""
                        Me.Hide()
                    Case OP_INFORMADOS
                        Me.Tag = ""
                        ' Sends Alt+X to the application once the informative-fields step has been
                        ' painted.
                        My.Computer.Keyboard.SendKeys("%X")
                    Case Else
                        Me.Tag = ""
                End Select
            End If
        Catch excecao As Exception
            If supTrataErro(Err, "") = True Then Stop
        End Try
    End Sub

    Private Sub mskCampoInformado_KeyPress(ByRef KeyAscii As Short) Handles mskCampoInformado.KeyPress
        ' Rejects double quote (34) and single quote (39) by turning the key into 0.
        If KeyAscii = 34 Or KeyAscii = 39 Then
            KeyAscii = 0
        End If
    End Sub

    Private Sub mskCampoInformado_LostFocus() Handles mskCampoInformado.LostFocus
        Try
            Call supValidaCampo(mskCampoInformado)
            ' Writes the edited answer back to the glbCampoInformativo element whose index is
            ' stored in the selected question's ItemData.
            glbCampoInformativo(cboPerguntas.ItemData(cboPerguntas.ListIndex)).dsResposta = mskCampoInformado.Text
        Catch excecao As Exception
            If supTrataErro(Err, "") = True Then Stop
        End Try
    End Sub

    Private Sub msknmArquivoSaida_ButtonClick() Handles msknmArquivoSaida.ButtonClick
        Try
            Formatador.ConfiguraDialog(dlgLocalizacaoWord)
            With dlgLocalizacaoWord
                .DialogTitle = "Localização do Arquivo de Saída"
                .Flags = 12
                ' With CancelError set, closing the dialog raises an exception; the inner Try
                ' absorbs it so the file name stays unchanged.
                .CancelError = True
                Try
                    .ShowOpen()
                    msknmArquivoSaida.Text = .FileName
                Catch excecao As Exception
                    'Nada a fazer.
                End Try
                ' Focus returns to the file name field whether or not a file was picked.
                Call supVoltaCampo(msknmArquivoSaida)
            End With
        Catch excecao As Exception
            If supTrataErro(Err, "") = True Then Stop
        End Try
    End Sub

    Private Sub msknmArquivoSaida_KeyPress(ByRef KeyAscii As Short) Handles msknmArquivoSaida.KeyPress
        ' Each typed character is converted to upper case before it reaches the field.
        KeyAscii = Asc(UCase(Chr6(KeyAscii)))
    End Sub

    Private Sub msknmArquivoSaida_LostFocus() Handles msknmArquivoSaida.LostFocus
        Try
            If supValidaCampo(Me.msknmArquivoSaida) = False Then Exit Sub

            ' A name without a dot gets Formatador.ExtensaoArquivo appended, so "RELATORIO"
            ' becomes "RELATORIO" followed by that extension; a name that already contains a dot
            ' is left as typed.
            If msknmArquivoSaida.Text <> "" And InStr(msknmArquivoSaida.Text, ".") = 0 Then
                msknmArquivoSaida.Text = Trim(msknmArquivoSaida.Text) & Formatador.ExtensaoArquivo
            End If

        Catch excecao As Exception
            If supTrataErro(Err, "") = True Then Stop
        End Try
    End Sub

    Private Sub msknrCopias_LostFocus() Handles mskNrCopias.LostFocus
        Try
            If supValidaCampo(mskNrCopias) = False Then Exit Sub

            Me.mskNrCopias.Text = Me.mskNrCopias.Text

            ' An empty count falls back to the stored nrCopiasImprimir; otherwise the typed count
            ' becomes the new stored value.
            If supCampoPreenchido(mskNrCopias) = False Then
                mskNrCopias.Text = glbFormataDocumento.nrCopiasImprimir
                Exit Sub
            End If

            glbFormataDocumento.nrCopiasImprimir = Me.mskNrCopias.Text

        Catch excecao As Exception
            If supTrataErro(Err, "") = True Then Stop
        End Try
    End Sub

    Private Sub tvwDocumentos_Click() Handles tvwDocumentos.Click
        Try
            If Me.tvwDocumentos.SelectedItem IsNot Nothing Then
                ' lstChaves runs parallel to the tree with an offset of one: node Index n matches
                ' list item n - 1, and Index 0 is skipped.
                If Me.tvwDocumentos.SelectedItem.Index > 0 Then
                    ' The last character of the key picks the formatter panel: 1 shows the Word
                    ' panel, 3 the Libre panel, 2 neither; any other digit leaves both panels as
                    ' they were.
                    Select Case CShort(Val(Strings.Right(Me.lstChaves.List(Me.tvwDocumentos.SelectedItem.Index - 1), 1)))
                        Case 1  'Documento em Word.
                            Me.picFormatadorWord.Visible = True
                            Me.picFormatadorLibre.Visible = False
                        Case 2
                            Me.picFormatadorWord.Visible = False
                            Me.picFormatadorLibre.Visible = False
                        Case 3
                            Me.picFormatadorWord.Visible = False
                            Me.picFormatadorLibre.Visible = True
                    End Select
                End If
            End If
        Catch excecao As Exception
            If supTrataErro(Err, "") = True Then Stop
        End Try
    End Sub

    Private Sub tvwDocumentos_DblClick() Handles tvwDocumentos.DblClick
        Try
            Me.cmdConfirmaDocumento.Enabled = True
            Me.cmdConfirmaDocumento.SetFocus()
            ' Setting a command button's Value to True fires its Click, so a double click confirms
            ' the document through cmdConfirmaDocumento_Click.
            Me.cmdConfirmaDocumento.Value = True
        Catch excecao As Exception
            If supTrataErro(Err, "") = True Then Stop
        End Try
    End Sub

    Private Sub tvwDocumentos_KeyPress(ByRef KeyAscii As Short) Handles tvwDocumentos.KeyPress
        Try
            ' Enter on a node with Index above 0 acts like a double click.
            If KeyAscii = Keys.Return And Me.tvwDocumentos.SelectedItem.Index > 0 Then
                Call tvwDocumentos_DblClick()
            End If
        Catch excecao As Exception
            If supTrataErro(Err, "") = True Then Stop
        End Try
    End Sub

    Private Sub tvwDocumentos_KeyUp(ByRef KeyCode As Short, ByRef Shift As Short) Handles tvwDocumentos.KeyUp
        ' Keeps the formatter panels in step with keyboard navigation in the tree.
        Call tvwDocumentos_Click()
    End Sub

    Private Sub txtServico_Change() Handles txtServico.Change
        Dim intIndice As Short
        Dim inPosicaoCaractere As Short
        Dim clcImpressoras As Collection
        Dim txtImpressora As Object = Nothing

        Try
            Select Case Me.txtServico.Text
                Case OP_DOCUMENTOS
                    Call zzzDesabilitaConfiguracao()

                    Me.panDocumentos.Top = 0
                    Me.panDocumentos.Left = 0
                    Me.panDocumentos.Visible = True
                    Me.panDocumentos.Enabled = True
                    ' Scrolls the first node into view.
                    Me.tvwDocumentos.Nodes(1).EnsureVisible()

                    ' The form height follows the documents panel plus 375.
                    Call supFormHeight(Me, Me.panDocumentos.Height + 375)

                    ' Paint has no case for this keyword and simply clears it.
                    Me.Tag = OP_DOCUMENTOS

                    Me.Caption = "Formatação de Documentos - Escolher Modelo"
                    Me.HelpContextID = 990150000

                    ' A new model choice starts a fresh repetition count.
                    glfNrRepeticao = 0

                Case OP_CONFIGURACAO
                    Me.fraDestino.Enabled = True
                    Me.fraArquivoDestino.Enabled = True
                    Me.cmdConfirma.Enabled = True
                    Me.cmdCancela.Enabled = True
                    Me.cmdConfirma.Visible = True
                    Me.cmdCancela.Visible = True
                    Me.fraFormatando.Visible = False
                    Me.fraFormatando.Enabled = False
                    Me.panDocumentos.Visible = False
                    Me.panDocumentos.Enabled = False

                    Call zzzMostraInformacoes()

                    Me.mskNrCopias.Text = glbFormataDocumento.nrCopiasImprimir

                    Dim inRetornoAPI As Short

                    glfNmImpressoraPadrao = ""
                    inRetornoAPI = supNomeImpressoraPadrao(glfNmImpressoraPadrao)

                    clcImpressoras = New clsConfiguracaoRelatorio().ObtemImpressorasSistema
                    ' Each system printer is added; the one whose name equals the default printer
                    ' is selected, and if none matches nothing is selected.
                    For Each txtImpressora In clcImpressoras
                        Call Me.cboImpressora.AddItem(txtImpressora, -1)
                        If txtImpressora = glfNmImpressoraPadrao Then
                            Me.cboImpressora.ListIndex = Me.cboImpressora.NewIndex
                        End If
                    Next

                    ' The checkboxes are restored only when a previous mask exists; for example 6
                    ' checks printer and file and unchecks video.
                    If glbFormataDocumento.inSaida > 0 Then
                        Me.chkDestinoVideo.Value = If((glbFormataDocumento.inSaida And 1) = 1, CheckBoxConstants.vbChecked, CheckBoxConstants.vbUnchecked)
                        Me.chkDestinoImpressora.Value = If((glbFormataDocumento.inSaida And 2) = 2, CheckBoxConstants.vbChecked, CheckBoxConstants.vbUnchecked)
                        Me.chkDestinoArquivo.Value = If((glbFormataDocumento.inSaida And 4) = 4, CheckBoxConstants.vbChecked, CheckBoxConstants.vbUnchecked)
                    End If

                    Call supFormHeight(Me, 4695)

                    ' This value matches no Paint case, so the next Paint only clears it.
                    Me.Tag = "CONFIGURAÇÕES"

                    Me.Caption = "Formatação de Documentos - Configurações"
                    Me.HelpContextID = 990160000

                Case OP_FORMATACAO
                    Me.Tag = OP_FORMATACAO      'Para impedir que o form seja reexecutado com o mesmo comando.

                    ' On repeated passes the layout is rebuilt only when the generation screen is
                    ' not already showing, so its state is kept between repetitions.
                    If glbinImpressaoRepeticao = False Or Me.Caption <> "Formatação de Documentos - Geração" Then
                        Call zzzDesabilitaConfiguracao()

                        Me.lblEstadoProcesso.Caption = "A geração do documento formatado está em andamento."
                        Me.cmdCancelaProcesso.Caption = "&Cancela"

                        Me.panDocumentos.Visible = False
                        Me.panDocumentos.Enabled = False
                        Me.fraCampoInformado.Visible = False

                        Me.fraFormatando.Visible = True
                        Me.fraFormatando.Enabled = True
                        Me.fraFormatando.Top = Me.fraDestino.Top
                        Me.fraFormatando.Left = Me.fraDestino.Left
                        Call supFormHeight(Me, 4275)
                        Me.Caption = "Formatação de Documentos - Geração"
                        Me.HelpContextID = 990170000

                        ' A progress value of 0 means a fresh run, so the counter resets;
                        ' otherwise the model information is shown again.
                        If Me.panProgresso.Value = 0 Then
                            glfNrRepeticao = 0
                            Me.lblEtapa.Caption = "Formatando o Documento"
                        Else
                            Call zzzMostraInformacoes()
                        End If
                    End If

                Case OP_INFORMADOS
                    Call zzzDesabilitaConfiguracao()

                    Me.panDocumentos.Visible = False
                    Me.panDocumentos.Enabled = False

                    Me.fraFormatando.Visible = False
                    Me.fraCampoInformado.Visible = True
                    Me.fraCampoInformado.Enabled = True
                    Me.fraCampoInformado.Top = Me.fraDestino.Top
                    Me.fraCampoInformado.Left = Me.fraDestino.Left

                    Me.lstClassificacao.Clear()

                    ' For each field, the loop finds the last "_" in nmCampoWord and keeps the
                    ' text after it as a five-digit sort key, with ItemData pointing back to the
                    ' array index; for "CAMPO_7" the underscore is at position 6, Right takes 7 -
                    ' 6 = 1 character, giving "00007".
                    For intIndice = 1 To UBound6(glbCampoInformativo, 1)

                        inPosicaoCaractere = Len6(glbCampoInformativo(intIndice).nmCampoWord)

                        ' If there is no underscore the position ends at 0 and the whole field
                        ' name is formatted.
                        Do While inPosicaoCaractere >= 1
                            If Mid(glbCampoInformativo(intIndice).nmCampoWord, inPosicaoCaractere, 1) = "_" Then
                                Exit Do
                            End If
                            inPosicaoCaractere -= 1
                        Loop

                        Me.lstClassificacao.AddItem(Format6(Strings.Right(glbCampoInformativo(intIndice).nmCampoWord,
                                                                          Len6(glbCampoInformativo(intIndice).nmCampoWord) - inPosicaoCaractere),
                                                            "00000", 0, 0), -1)
                        Me.lstClassificacao.ItemData(Me.lstClassificacao.NewIndex) = intIndice
                    Next

                    ' Questions are added in lstClassificacao's order, with inPosicaoCaractere
                    ' reused here to hold the array index from ItemData.
                    For intIndice = 0 To Me.lstClassificacao.ListCount - 1
                        inPosicaoCaractere = Me.lstClassificacao.ItemData(intIndice)

                        Me.cboPerguntas.AddItem(glbCampoInformativo(inPosicaoCaractere).dsPergunta, -1)
                        Me.cboPerguntas.ItemData(Me.cboPerguntas.NewIndex) = inPosicaoCaractere
                    Next

                    ' The first question is selected at once.
                    Me.cboPerguntas.ListIndex = 0

                    ' With a single field there is no next question to move to.
                    If UBound6(glbCampoInformativo, 1) = 1 Then
                        Me.cmdProximaPergunta.Enabled = False
                    End If

                    Call supFormHeight(Me, 5190)

                    Me.Caption = "Formatação de Documentos - Campos Informativos"
                    Me.Tag = OP_INFORMADOS
                    Me.HelpContextID = 990180000

                    Call zzzMostraInformacoes()

                Case OP_FINALIZA
                    ' Only queues finalization; zzzFinalizaFormatacao runs on the next Paint.
                    Me.Tag = OP_FINALIZA
            End Select

            ' Centers the form on the screen, using integer division by 2, after its height has
            ' changed.
            Me.Top = (VisualBasic6_Support.Screen6.Height - Me.ScaleHeight) \ 2
            Me.Left = (VisualBasic6_Support.Screen6.Width - Me.ScaleWidth) \ 2

        Catch excecao As Exception
            If supTrataErro(Err, "") = True Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Sets the step text and percentage and refreshes both controls at once, so the change appears
    ''' without waiting for a repaint.
    ''' </summary>
    Friend Sub zzzAtualizaProgresso(parEtapa As String, parPercentual As Short)
        Try
            Me.lblEtapa.Caption = parEtapa
            Me.panProgresso.Value = parPercentual

            Me.lblEtapa.Refresh()
            Me.panProgresso.Refresh()
        Catch excecao As Exception
            If supTrataErro(Err, "") = True Then Stop
        End Try
    End Sub

    Private Sub zzzCancelaOperacao()
        ' While formatting, cancelling does not raise the shared cancel flag.
        If Me.txtServico.Text <> OP_FORMATACAO Then
            glbRelatorioCancelado = True
        End If

        Try
            ' Any error while unloading is ignored.
            Unload6(Me)
        Catch Excecao As Exception
        End Try
    End Sub

    Private Sub zzzDesabilitaConfiguracao()
        ' Hides and disables the destination frames and the configuration buttons for every step
        ' other than configuration.
        Me.fraDestino.Enabled = False
        Me.fraArquivoDestino.Enabled = False
        Me.cmdConfirma.Enabled = False
        Me.cmdCancela.Enabled = False
        Me.cmdConfirma.Visible = False
        Me.cmdCancela.Visible = False
    End Sub

    Private Sub zzzFinalizaFormatacao()
        Try
            Me.Tag = ""

            ' Clearing txtServico fires its Change with an empty keyword, which matches no case
            ' and only re-centers the form.
            Me.txtServico.Text = ""

            Me.panProgresso.Value = 100

            Me.panProgresso.Refresh()

            'Finaliza a formatação.
            Formatador.FinalizaImpressao()

            ' Tag is set to OP_ESCONDER so that the "&Fecha" button or Paint hides the form
            ' afterwards.
            Me.Tag = OP_ESCONDER

            If glbRelatorioCancelado = False Then
                ' The completion image is shown only when the run was not cancelled.
                Me.imgAdvertencia.Image = My.Resources.OutlookTaskMarkComplete
            End If

            Me.lblEstadoProcesso.Caption = "A geração do documento foi concluída."
            Me.cmdCancelaProcesso.Caption = "&Fecha"

            ' An explicit refresh is made when the run was cancelled or when video is not among
            ' the destinations (bit 1 clear).
            If glbRelatorioCancelado = True Or (glbFormataDocumento.inSaida And 1) <> 1 Then
                Me.Refresh()
            End If

        Catch excecao As Exception
            If supTrataErro(Err, "") = True Then Stop
        End Try
    End Sub

    Private Sub zzzMostraInformacoes()
        ' Copies the model name, update date, versions and copy count from glbFormataDocumento
        ' into the labels and the copies field.
        Me.lblnmArquivoFisico.Caption = glbFormataDocumento.nmModelo
        Me.lbldtAtualizacao.Caption = glbFormataDocumento.dtAtualizacaoModeloPadrao
        Me.lblNrVersao.Caption = glbFormataDocumento.nrVersaoModeloPadrao
        Me.lblnrGravacao.Caption = glbFormataDocumento.nrVersaoDocumento
        Me.mskNrCopias.Text = glbFormataDocumento.nrCopiasImprimir
    End Sub

    Private Sub zzzProcessaFormatacao()
        Try
            Me.Tag = ""

            ' Tag and txtServico are cleared before the run so the same command is not started
            ' again.
            Me.txtServico.Text = ""
            glfNrRepeticao += 1
            Me.lblCampo.Caption = "Gerando documento."
            Me.lblCampo.Refresh()

            Formatador.ProcessaImpressao()

            Try
                ' Integer percentage of repetitions done: the 2nd of 4 gives 200 \ 4 = 50; a
                ' failure here, such as nrRepeticoes being 0, is ignored and the bar keeps its
                ' value.
                Me.panProgresso.Value = (glfNrRepeticao * 100) \ glbFormataDocumento.nrRepeticoes
            Catch excecao As Exception
            End Try

            ' During repeated printing the form only hides between passes, and finalization waits
            ' for a later OP_FINALIZA; otherwise this pass finalizes at once.
            If glbinImpressaoRepeticao = True Then
                Me.Hide()
            Else
                Call zzzFinalizaFormatacao()
            End If
        Catch excecao As Exception
            If supTrataErro(Err, "") = True Then Stop
        End Try
    End Sub
End Class
