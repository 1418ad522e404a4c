' Prints the initial documents for the processes of one envio (a batch of processes) from a
' formulário chosen by its code. The user first fixes the document type, then picks a formulário,
' an envio and, optionally, a vara and a range of processes; each field's Leave handler checks its
' value against the database and fills the labels beside it. The print button builds the process
' query, formats the document for each process, and can attach a copy to each process when the
' system parameters allow it. Global state links the steps: glbTipoDocumento is set when the type
' is accepted and later used to find and format the formulário, while glbItemSelect and
' supRetiraRetorno carry the values picked in lookup dialogs.
Imports VBLibrary
Imports VBLibrary.VB6
Imports VBLibrary.VB6.Buid
Imports VBLibrary.VB6Methods
Imports VBLibrary.DefModuloClass
Imports VBLibrary.VB6Control.Okey

Imports LannoLia
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL
Imports LannoLia.modCRRelatorio

Imports VBLibrary.VBRUN.Constants
Imports VBLibrary.VBRUN.Enums

''' <summary>
''' Form for printing the initial documents. Every handler follows the same error pattern: on error
''' the mouse pointer is reset and supVerificaErro decides whether to retry the statement (1) or
''' clear the form (2); any other result just exits.
''' </summary>
Friend Class frmImprDoctosIniciais

    ''' <summary>
    ''' Form-level recordset used by the two process lookups. The print handler declares a local
    ''' variable with the same name, so that handler does not use this field.
    ''' </summary>
    Dim snpProcesso As DAORecordset

    Public Label1 As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        Label1 = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {Label1_007, Label1_006, Label1_005, Label1_004})
        MyBase.ObjectIsInitializing = False
    End Sub

    ''' <summary>
    ''' Checks the inputs, builds the process query, and formats the document when at least one
    ''' process matches. It then marks the envio as having its documents issued only when formatting
    ''' reports success.
    ''' </summary>
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        On Error GoTo PadraoErro

        Dim resRotina As Short
        Dim snpProcesso As DAORecordset
        Dim snpParametroSistema As DAORecordset
        Dim inNrDocumento, inNrFormulario As Short
        Dim dsVara, cdOrgao, cdVara As String
        Dim dsEmitirPara As String

        cdOrgao = "" : cdVara = "" : dsVara = "" : dsEmitirPara = ""
        If supCampoPreenchido(Me.mskCdFormulario) = False Then Exit Sub
        If supCampoPreenchido(Me.mskCdTipoFormulario) = False Then Exit Sub
        If supCampoPreenchido(Me.mskNrEnvio) = False Then Exit Sub
        ' The process range must be given in full or not at all: if either end has a value, the
        ' other end must be filled too.
        If Val(Me.mskcdProcessoInicial.Text) <> 0 Then
            If supCampoPreenchido(Me.mskcdProcessoFinal) = False Then Exit Sub
        End If
        If Val(Me.mskcdProcessoFinal.Text) <> 0 Then
            If supCampoPreenchido(Me.mskcdProcessoInicial) = False Then Exit Sub
        End If

        ' Index 0 is the blank entry that msknrEnvio_Leave adds first, so choosing it leaves
        ' cdOrgao and cdVara empty and does not filter by vara.
        If Me.cmbVara.ListCount <> 0 Then
            If Me.cmbVara.ListIndex <> 0 Then
                ' ItemData holds cdOrgao followed by cdVara padded to six digits. For example,
                ' órgão 3 with vara 27 is stored as "3000027"; Right gives "000027" and Left gives
                ' "3".
                dsVara = Me.cmbVara.ItemData(Me.cmbVara.ListIndex)
                cdVara = Strings.Right(dsVara, 6)
                cdOrgao = Strings.Left(dsVara, Len6(dsVara) - 6)
            End If
        End If

        ' The items are added in Form_Load in the order Ativos, Baixados, Ativos e Baixados. Index
        ' 2 matches neither branch, so dsEmitirPara stays empty and covers both states.
        If Me.cmbEmitirpara.ListIndex = 0 Then
            dsEmitirPara = "Ativos"
        ElseIf Me.cmbEmitirpara.ListIndex = 1 Then
            dsEmitirPara = "Baixados"
        End If

        ' The filters gathered above are handed to MontaSnapshotProcesso before glbProcesso is
        ' opened below, in the same argument position that other calls use for SQL text.
        MontaSnapshotProcesso(Me.mskcdProcessoInicial.Text, Me.mskcdProcessoFinal.Text, Me.mskNrEnvio.Text, cdOrgao, cdVara, dsEmitirPara, False)

        resRotina = supCreateRecordset(glbProcesso, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso)
        If Not resRotina Then Exit Sub

        ' The process recordset only shows whether any process matches, and it is closed on both
        ' branches.
        If Not snpProcesso.EOF Then
            snpProcesso.Close()

            ' The formulário code is the document number followed by a four-digit sequence. For
            ' "120005", the length is 6, so Mid(text, 3, 4) gives 5 as the formulário number and
            ' Mid(text, 1, 2) gives 12 as the document number.
            inNrFormulario = Mid(Me.mskCdFormulario.Text, Len6(Trim(Str6(Me.mskCdFormulario.Text))) - 3, 4)
            inNrDocumento = Mid(Me.mskCdFormulario.Text, 1, Len6(Trim(Str6(Me.mskCdFormulario.Text))) - 4)
            ' Both globals are reset before formatting. Afterwards the envio is marked only if
            ' glbAtualizaDocEmitidos has become -1, and the copy counter is set to 1 only on the
            ' attach path.
            glbAtualizaDocEmitidos = 0
            glbContadorNumVias = 0
            glbSQL = "SELECT * FROM ParametroSistema"
            resRotina = supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpParametroSistema)
            If Not resRotina Then Exit Sub
            ' When the system parameter asks for automatic attachment, the user chooses whether to
            ' save a copy under the application's Anexar folder; otherwise the document is
            ' formatted with no attachment.
            If snpParametroSistema("inAnexaDocAutomaticamente").Value = "S" Then
                resRotina = supFMsgBox("ATENÇÃO: Deseja que uma cópia do documento impresso seja automaticamente anexada a cada um dos respectivos processos?", vbYesNo + vbQuestion, 0)
                If resRotina <> vbYes Then
                    ' This path clears the form and returns before the Envio update below, so the
                    ' envio is never marked as issued when the user declines the attachment.
                    funFormataDocumento(glbTipoDocumento, inNrDocumento, inNrFormulario, "", 0, "N")
                    supLimpaForm(Me)
                    Exit Sub
                Else
                    glbContadorNumVias = 1
                    funFormataDocumento(glbTipoDocumento, inNrDocumento, inNrFormulario, App6.Path & "\Anexar", 6, "S")
                End If
            Else
                funFormataDocumento(glbTipoDocumento, inNrDocumento, inNrFormulario, "", 0, "N")
            End If

            snpParametroSistema.Close()

            If glbAtualizaDocEmitidos = -1 Then
                ' The S value is wrapped in double quotes so it becomes a string literal in the
                ' UPDATE statement.
                glbSQL = "UPDATE Envio SET inDocumentosEmitidos = " & Chr(34) & "S" & Chr(34)
                glbSQL = glbSQL & " WHERE cdEnvio = " & Val(Me.mskNrEnvio.Text)
                resRotina = supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, _
                           TipoRecordset.RECORDSET_EXECUTE, _
                           glbPlataforma)
                ' A failed update only warns the user; the documents have already been formatted
                ' by this point.
                If Not resRotina Then
                    supSMsgBox("Envio não foi marcado como tendo os documentos iniciais emitidos!", vbOKOnly + vbExclamation)
                End If
            End If
        Else
            snpProcesso.Close()
            supSMsgBox("Não existem processos prontos neste envio para emissão dos documentos iniciais!", vbOKOnly + vbExclamation)
        End If

        supLimpaForm(Me)
        Exit Sub

PadraoErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub
    ''' <summary>
    ''' Resets the fields and puts the type back to the fixed value 1, just as Form_Load does.
    ''' LimpaForm re-enables the type field so the user can confirm it again.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        On Error GoTo PadraoErro

        Call LimpaForm()
        Me.mskCdTipoFormulario.Text = 1
        Call supVoltaCampo(Me.mskCdTipoFormulario)
        Exit Sub

PadraoErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub
    ''' <summary>
    ''' Sets up labels, help ids and button permissions, centres the form inside the MDI parent, and
    ''' loads the three Emitir para options in the order the print handler relies on.
    ''' </summary>
    Private Sub Form_Load()

        On Error GoTo PadraoErro

        Call supTornaLabelTransparente(Me)
        Call subPoeHelpContexIdObjetos(Me)
        Call supAtribuiPermissaoBotoes(Me)

        Me.Top = mdiPrincipal.ScaleHeight / 2 - Me.Height / 2
        Me.Left = mdiPrincipal.ScaleWidth / 2 - Me.Width / 2

        Me.cmbEmitirpara.AddItem("Processos Ativos", -1)
        Me.cmbEmitirpara.AddItem("Processos Baixados", -1)
        Me.cmbEmitirpara.AddItem("Processos Ativos e Baixados", -1)

        Call LimpaForm()

        '' carrega o tipo do formulario com 1 default como um campo chave, pois todos os documentos
        '' (formularios), hj, possuem este valor como tipo de documento, no qual esta cadastrada
        '' a estrutura das tabelas da formatacao dos documentos (formularios)
        Me.mskCdTipoFormulario.Text = 1
        Exit Sub

PadraoErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub
    ''' <summary>
    ''' Clears every input and label, empties the vara list until an envio is accepted again,
    ''' re-enables the type field, and selects "Processos Ativos" by default.
    ''' </summary>
    Private Sub LimpaForm()

        On Error GoTo PadraoErro

        Me.mskCdFormulario.Text = ""
        Me.lblFormulario.Caption = ""
        Me.lblTipoFormulario.Caption = ""
        Me.mskCdTipoFormulario.Enabled = True
        Me.lblTipoEditor.Caption = ""

        Me.cmbVara.Clear()
        Me.lblProcInicial.Caption = ""
        Me.lblProcFinal.Caption = ""
        Me.lblDtEnvio.Caption = ""
        Me.lblQuantProcessos.Caption = ""

        Me.mskNrEnvio.Text = ""
        Me.mskcdProcessoInicial.Text = ""
        Me.mskcdProcessoFinal.Text = ""
        Screen6.MousePointer = vbDefault

        Me.cmbEmitirpara.ListIndex = 0

        Exit Sub

PadraoErro:
        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub
    ''' <summary>
    ''' Opens the formulário lookup and builds the code from the two values it returns: the document
    ''' number, then the sequence padded to four digits. For example, 12 and 5 give "120005", which
    ''' mskCdFormulario_Leave splits back the same way.
    ''' </summary>
    Private Sub mskCdFormulario_ClickButton() Handles mskCdFormulario.ButtonClick

        On Error GoTo PadraoErro

        Call funConsultaTabela("Formulario")

        Call supVoltaCampo(Me.mskCdFormulario)
        If String.IsNullOrEmpty(glbItemSelect) = False Then
            Me.mskCdFormulario.Text = supRetiraRetorno()
            Me.mskCdFormulario.Text &= Format6(supRetiraRetorno(), "0000", 0, 0)
            ' The TAB moves focus out of the field, which fires the Leave validation on the value
            ' just filled in.
            Call SendKeys("{TAB}", False)
        End If
        Screen6.MousePointer = vbDefault
        Exit Sub

PadraoErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub
    ''' <summary>
    ''' Accepts a formulário only if it exists for the current glbTipoDocumento and is not a
    ''' template. It then shows the formulário's description and editor type.
    ''' </summary>
    Private Sub mskCdFormulario_Leave() Handles mskCdFormulario.Leave
        Dim snpFormulario As DAORecordset
        On Error GoTo PadraoErro

        If supValidaCampo(Me.mskCdFormulario) = False Then Exit Sub

        Screen6.MousePointer = vbHourglass

        ' At least five characters are needed: one or more for the document number plus four for
        ' the sequence. For example, "12345" gives document 1 and sequence 2345.
        If Me.mskCdFormulario.Text = "" Or Len6(Me.mskCdFormulario.Text) < 5 Then
            supSMsgBox("Código do Formulário inválido!", vbOKOnly + vbExclamation)
            Me.mskCdFormulario.Text = ""
            Call supVoltaCampo(Me.mskCdFormulario)
            Screen6.MousePointer = vbDefault
            Exit Sub
        End If

        Dim inNrSequencia, inNrDocumento As Short

        inNrSequencia = Mid(Me.mskCdFormulario.Text, Len6(Me.mskCdFormulario.Text) - 3, 4)
        inNrDocumento = Mid(Me.mskCdFormulario.Text, 1, Len6(Me.mskCdFormulario.Text) - 4)
        ' The search depends on glbTipoDocumento, which is only set once the type field has been
        ' validated, so the type must be confirmed before the formulário.
        glbSQL = "Select * from Fd_FormataDocumento where cdTipoDocumento = " & glbTipoDocumento & " AND " & _
                 "nrDocumento = " & inNrDocumento & " AND nrSequencia = " & inNrSequencia

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpFormulario) Then
            Screen6.MousePointer = vbDefault
            Exit Sub
        Else
            If snpFormulario.EOF() Then
                snpFormulario.Close()
                supSMsgBox("Formulário não cadastrado!", vbOKOnly + vbExclamation)
                Me.mskCdFormulario.Text = ""
                Call supVoltaCampo(Me.mskCdFormulario)
                Screen6.MousePointer = vbDefault
                Exit Sub
            Else
                ' Sequence 0 identifies the formulário template, which may not be printed.
                If inNrSequencia = 0 Then 'modelo
                    snpFormulario.Close()
                    supSMsgBox("Formulário Modelo, não permitida sua utilização para impressão!", vbOKOnly + vbExclamation)
                    Me.mskCdFormulario.Text = ""
                    Call supVoltaCampo(Me.mskCdFormulario)
                    Screen6.MousePointer = vbDefault
                    Exit Sub
                Else
                    Me.lblFormulario.Caption = snpFormulario("dsDocumento").Value
                    ' Editor types 1 and 2 are named; any other value is labelled as invalid, but
                    ' the formulário is still accepted.
                    If snpFormulario("inTipoFormatacao").Value = 1 Then
                        Me.lblTipoEditor.Caption = "Microsoft WORD"
                    ElseIf snpFormulario("inTipoFormatacao").Value = 2 Then
                        Me.lblTipoEditor.Caption = "Editor de Documentos Jalbenia"
                    Else
                        Me.lblTipoEditor.Caption = "Editor Inválido"
                    End If
                End If
            End If
        End If

        snpFormulario.Close()

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

PadraoErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub
    ''' <summary>
    ''' Picks the final process through a person: the user chooses a person, then the processes
    ''' linked to that person through PessoaProcesso are loaded. The initial process must already be
    ''' filled.
    ''' </summary>
    Private Sub mskcdProcessoFinal_ClickButton() Handles mskcdProcessoFinal.ButtonClick

        On Error GoTo PadraoErro

        If supCampoPreenchido(Me.mskcdProcessoInicial) = False Then Exit Sub
        Screen6.MousePointer = vbHourglass

        Me.mskcdProcessoFinal.Text = ""

        Call funConsultaTabela("Pessoa")

        If String.IsNullOrEmpty(glbItemSelect) = False Then

            glbSQL = "SELECT * FROM Processo INNER JOIN PessoaProcesso "
            glbSQL = glbSQL & "ON Processo.cdProcesso = PessoaProcesso.cdProcesso "
            glbSQL = glbSQL & "WHERE PessoaProcesso.cdPessoa = " & glbItemSelect

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) Then
                Screen6.MousePointer = vbDefault
                Exit Sub
            End If

            If snpProcesso.EOF Then
                supSMsgBox("Não existem Processos cadastrados para esta Pessoa!", vbOKOnly + vbExclamation)
                supVoltaCampo(Me.mskcdProcessoFinal)
                Exit Sub
            Else
                ' Moving to the last record and back makes the snapshot's RecordCount hold the
                ' full number of rows, so a single match can be filled in directly.
                snpProcesso.MoveLast(0)
                snpProcesso.MoveFirst()
                If snpProcesso.RecordCount = 1 Then
                    Me.mskcdProcessoFinal.Text = CStr(snpProcesso("cdprocesso").Value)
                    snpProcesso.Close()
                    Call SendKeys("{TAB}", False)
                    Exit Sub
                Else
                    ' With more than one match, the user chooses in the process lookup, and the
                    ' first returned value becomes the process code.
                    Call funConsultaTabela("Processo")
                    If String.IsNullOrEmpty(glbItemSelect) = False Then
                        Me.mskcdProcessoFinal.Text = supRetiraRetorno()
                        snpProcesso.Close()
                        Call SendKeys("{TAB}", False)
                    Else
                        supVoltaCampo(Me.mskcdProcessoFinal)
                    End If
                End If
            End If
        Else
            supVoltaCampo(Me.mskcdProcessoFinal)
        End If
        Screen6.MousePointer = vbDefault
        Exit Sub
PadraoErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub
    ''' <summary>
    ''' Does the same person-based search as the final-process button, but for the initial process,
    ''' and it has no requirement on the other field.
    ''' </summary>
    Private Sub mskcdProcessoInicial_ClickButton() Handles mskcdProcessoInicial.ButtonClick

        On Error GoTo PadraoErro

        Screen6.MousePointer = vbHourglass

        Me.mskcdProcessoInicial.Text = ""

        Call funConsultaTabela("Pessoa")

        If String.IsNullOrEmpty(glbItemSelect) = False Then

            glbSQL = "SELECT * FROM Processo INNER JOIN PessoaProcesso "
            glbSQL = glbSQL & "ON Processo.cdProcesso = PessoaProcesso.cdProcesso "
            glbSQL = glbSQL & "WHERE PessoaProcesso.cdPessoa = " & glbItemSelect
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) Then
                Screen6.MousePointer = vbDefault
                Exit Sub
            End If

            If snpProcesso.EOF Then
                supSMsgBox("Não existem Processos cadastrados para esta Pessoa!", vbOKOnly + vbExclamation)
                supVoltaCampo(Me.mskcdProcessoInicial)
                Exit Sub
            Else
                snpProcesso.MoveLast(0)
                snpProcesso.MoveFirst()
                If snpProcesso.RecordCount = 1 Then
                    Me.mskcdProcessoInicial.Text = CStr(snpProcesso("cdprocesso").Value)
                    supVoltaCampo(Me.mskcdProcessoInicial)
                    snpProcesso.Close()
                    Call SendKeys("{TAB}", False)
                    Exit Sub
                Else
                    Call funConsultaTabela("Processo")
                    If String.IsNullOrEmpty(glbItemSelect) = False Then
                        Me.mskcdProcessoInicial.Text = supRetiraRetorno()
                        supVoltaCampo(Me.mskcdProcessoInicial)
                        snpProcesso.Close()
                        Call SendKeys("{TAB}", False)
                    Else
                        supVoltaCampo(Me.mskcdProcessoInicial)
                    End If
                End If
            End If
        Else
            supVoltaCampo(Me.mskcdProcessoInicial)
        End If

        Screen6.MousePointer = vbDefault
        Exit Sub

PadraoErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub
    ''' <summary>
    ''' The type lookup returns more than one value; the first is discarded and the second is used
    ''' as the type code.
    ''' </summary>
    Private Sub mskCdTipoFormulario_ClickButton() Handles mskCdTipoFormulario.ButtonClick

        On Error GoTo PadraoErro

        Call funConsultaTabela("Tipo Documento Formatado")
        Call supVoltaCampo(Me.mskCdTipoFormulario)
        If String.IsNullOrEmpty(glbItemSelect) = False Then
            supRetiraRetorno()
            Me.mskCdTipoFormulario.Text = supRetiraRetorno()
            Call SendKeys("{TAB}", False)
        End If
        Screen6.MousePointer = vbDefault
        Exit Sub

PadraoErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub
    ''' <summary>
    ''' Checks the type code against Fd_TipoDocumento, shows its description, and stores it in
    ''' glbTipoDocumento for the formulário search and formatting.
    ''' </summary>
    Private Sub mskCdTipoFormulario_Leave() Handles mskCdTipoFormulario.Leave
        Dim snpTipoDocumento As DAORecordset

        On Error GoTo PadraoErro

        If supValidaCampo(Me.mskCdTipoFormulario) = False Then Exit Sub
        If supCampoPreenchido(Me.mskCdTipoFormulario) = False Then Exit Sub

        Screen6.MousePointer = vbHourglass

        glbSQL = "SELECT DsTipoDocumento FROM Fd_TipoDocumento WHERE cdTipoDocumentoReduzido = " & Val(Me.mskCdTipoFormulario.Text)

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTipoDocumento) Then
            Screen6.MousePointer = vbDefault
            Exit Sub
        Else
            If snpTipoDocumento.EOF Then
                snpTipoDocumento.Close()
                supSMsgBox("Tipo de Formulário não cadastrado!", vbOKOnly + vbExclamation)
                Me.mskCdTipoFormulario.Text = ""
                Call supVoltaCampo(Me.mskCdTipoFormulario)
                Screen6.MousePointer = vbDefault
                Exit Sub
            Else
                Me.lblTipoFormulario.Caption = snpTipoDocumento("dsTipoDocumento").Value
                glbTipoDocumento = Me.mskCdTipoFormulario.Text
                ' The type is locked once it is accepted, so later formulário checks use a fixed
                ' glbTipoDocumento until LimpaForm unlocks it.
                Me.mskCdTipoFormulario.Enabled = False
            End If
        End If

        snpTipoDocumento.Close()

        Screen6.MousePointer = vbDefault
        Exit Sub

PadraoErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub
    Private Sub msknrEnvio_ClickButton() Handles mskNrEnvio.ButtonClick

        On Error GoTo PadraoErro

        Screen6.MousePointer = vbHourglass

        ' The query selects envios that have not had documents issued, meaning
        ' inDocumentosEmitidos is null or N.
        glbSQL = "SELECT Envio.cdEnvio, Envio.cdInicialProcesso, Envio.cdFinalProcesso,"
        glbSQL = glbSQL & " Envio.dtEnvio From Envio"
        glbSQL = glbSQL & " WHERE (Envio.inDocumentosEmitidos Is Null) OR (Envio.inDocumentosEmitidos = " & Chr(34) & "N" & Chr(34) & ")"

        Call funConsultaTabela("Envio")

        If String.IsNullOrEmpty(glbItemSelect) = False Then
            ' The chosen value is taken straight from glbItemSelect, not through supRetiraRetorno
            ' as the other lookups do.
            Me.mskNrEnvio.Text = glbItemSelect
            Call SendKeys("{TAB}", False)
        End If
        Screen6.MousePointer = vbDefault
        Exit Sub

PadraoErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub
    ''' <summary>
    ''' Validates the envio number, asks for confirmation if its documents were already issued,
    ''' loads the varas of its processes into cmbVara, and shows the envio's process range, date and
    ''' process count.
    ''' </summary>
    Private Sub msknrEnvio_Leave() Handles mskNrEnvio.Leave
        Dim snpEnvio, snpVara As DAORecordset

        On Error GoTo PadraoErro

        If supValidaCampo(Me.mskNrEnvio) = False Then Exit Sub
        If supCampoPreenchido(Me.mskNrEnvio) = False Then Exit Sub

        glbSQL = "SELECT * FROM Envio"
        glbSQL = glbSQL & " WHERE Envio.cdEnvio = " & Val(Me.mskNrEnvio.Text)
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpEnvio) Then
            Exit Sub
        End If
        If snpEnvio.EOF Then
            snpEnvio.Close()
            supSMsgBox("Envio não Cadastrado!", vbOKOnly + vbExclamation)
            supVoltaCampo(Me.mskNrEnvio)
            Exit Sub
        End If

        ' An envio marked S can still be printed again, but only after the user confirms.
        If snpEnvio("inDocumentosEmitidos").Value = "S" Then
            If supFMsgBox("Já foram emitidos documentos iniciais para este envio. Deseja emitir mais documentos?", vbYesNo + vbQuestion, 0) <> vbYes Then
                snpEnvio.Close()
                supVoltaCampo(Me.mskNrEnvio)
                Exit Sub
            End If
        End If

        Screen6.MousePointer = vbHourglass

        Me.cmbVara.Clear()

        ' Grouping by envio and vara gives one row for each distinct vara among this envio's
        ' processes, and HAVING keeps only this envio.
        glbSQL = " SELECT Processo.cdEnvio, Vara.cdorgao, Vara.cdVara, Vara.dsVara "
        glbSQL = glbSQL & " FROM Processo INNER JOIN Vara "
        glbSQL = glbSQL & " ON (Processo.cdVara = Vara.cdVara) "
        glbSQL = glbSQL & " AND (Processo.cdOrgao = Vara.cdOrgao) "
        glbSQL = glbSQL & " GROUP BY Processo.cdenvio, Vara.cdOrgao, Vara.cdVara, Vara.dsVara "
        glbSQL = glbSQL & " HAVING Processo.cdEnvio = " & snpEnvio("cdEnvio").Value

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpVara) Then
            Exit Sub
        Else
            If snpVara.EOF = False Then
                ' The blank first entry, selected by default, means no vara filter in the print
                ' handler.
                Me.cmbVara.AddItem("", -1)
                Do While snpVara.EOF = False
                    Me.cmbVara.AddItem(snpVara("dsVara").Value, -1)
                    ' The key is the órgão followed by the vara code padded to six digits, so the
                    ' print handler can split it by taking the last six characters.
                    Me.cmbVara.ItemData(Me.cmbVara.NewIndex) = snpVara("cdOrgao").Value & Format6(snpVara("cdVara").Value, "000000", 0, 0)
                    snpVara.MoveNext()
                Loop
                Me.cmbVara.ListIndex = 0
            End If
        End If
        Screen6.MousePointer = vbDefault

        Me.lblProcInicial.Caption = CStr(snpEnvio("cdInicialProcesso").Value)
        Me.lblProcFinal.Caption = CStr(snpEnvio("cdFinalProcesso").Value)
        Me.lblDtEnvio.Caption = snpEnvio("dtEnvio").Value
        Me.lblQuantProcessos.Caption = CStr(snpEnvio("qtProcessos").Value)

        snpEnvio.Close()
        Exit Sub

PadraoErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub
End Class
