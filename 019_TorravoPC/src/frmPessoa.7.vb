' Handles field-level events of the pessoa form: masked fields for state codes, the person's name,
' documents, and three indexed address blocks 0, 1 and 2, which tabEndereco_Click pairs with
' fraCorrespondencia, fraResidencial and fraComercial. Leave handlers first pass the field to
' supValidaCampo and stop when it returns False, then apply lookups such as ProcuraSgUF against
' UnidadeFederacao. Button clicks open a UnidadeFederacao picker through funConsultaTabela, read
' the choice from the shared glbItemSelect, and send TAB so the field's Leave validation runs.
' While any panCopiaDados panel is visible, tab clicks are ignored. Each handler with On Error
' shares one error path that resets the mouse pointer and lets supVerificaErro choose between
' retrying and clearing the form.
Imports PrilaLio
Imports LannoLia
Imports VBLibrary
Imports VBLibrary.VBRUN
Imports VisualBasic6_Support
Imports TORRAVO.Utils
Imports Torravo.PC.Controlador
Imports Torravo.PC.Dominio

Partial Class frmPessoa
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Validates the birthplace state code. Unlike the other state fields, it may not stay empty: a
    ''' blank value is replaced by the sgUF of the row with code "NI" when that row exists in
    ''' UnidadeFederacao, and otherwise the user is told the naturalidade is mandatory.
    ''' </summary>
    Private Sub msksgEstadoNaturalidade_Leave() Handles msksgEstadoNaturalidade.Leave
        Dim parResult As String

        On Error GoTo Trata_Erro

        parResult = vbNullString

        ' Valida Campo
        If Not supValidaCampo(msksgEstadoNaturalidade) Then Exit Sub

        If msksgEstadoNaturalidade.Text = vbNullString Then
            ' Chr(34) wraps the literal in double quotes, so the query ends with SgUF = "NI". The
            ' result lands in the shared snpUF recordset, opened as a snapshot.
            glbSQL = "SELECT sgUF FROM UnidadeFederacao WHERE SgUF = " & Chr(34) & "NI" & Chr(34)
            ' A False return from supCreateRecordset ends the handler without a message, leaving
            ' the field blank.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpUF) Then Exit Sub
            ' EOF right after opening means no row matched, so there is no default to fall back
            ' on.
            If Not (snpUF.EOF) Then
                msksgEstadoNaturalidade.Text = snpUF("sgUF").Value
            Else
                supSMsgBox("É obrigatório informar a naturalidade!", vbExclamation)
                supVoltaCampo(msksgEstadoNaturalidade)
                Exit Sub
            End If
        End If

        ' Procura UF
        parResult = ProcuraSgUF(msksgEstadoNaturalidade.Text)

        ' Verifica
        If Not msksgEstadoNaturalidade.Text = vbNullString Then
            ' An empty result from ProcuraSgUF is treated as an unregistered code, and the field
            ' is handed back through supVoltaCampo.
            If parResult = vbNullString Then
                supSMsgBox("Unidade da Federação não cadastrada!", vbExclamation)
                supVoltaCampo(msksgEstadoNaturalidade)
            End If
        End If

        Exit Sub

' Shared error path. The pointer is reset first so an hourglass does not outlive the error. A
' supVerificaErro result of 1 re-executes the failing statement through Resume, 2 runs
' supLimpaForm on the whole form, and any other value just leaves the Sub.
Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                ' Resume with no label retries the same statement, so a failure that persists
                ' comes back here each time.
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Opens the UnidadeFederacao picker for the identity-document state field. funConsultaTabela
    ''' leaves the choice in the shared glbItemSelect; an empty value means nothing was picked, and
    ''' the field keeps its text.
    ''' </summary>
    Private Sub msksgIdentidade_ButtonClick() Handles msksgIdentidade.ButtonClick
        On Error GoTo Trata_Erro

        Screen6.MousePointer = MousePointerConstants.vbHourglass
        funConsultaTabela("UnidadeFederacao")
        ' supVoltaCampo is called before the selection is copied, so the field is targeted even
        ' when the picker returns nothing.
        supVoltaCampo(msksgIdentidade)
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            msksgIdentidade.Text = glbItemSelect
            ' TAB is sent without waiting, so focus moves on afterwards and msksgIdentidade_Leave
            ' validates the picked code the same way as a typed one.
            SendKeys("{TAB}", False)
        End If

        ' The hourglass set at the start is cleared here on success and in Trata_Erro on failure.
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Keeps the field to uppercase letters. Codes up to 8 pass untouched, so backspace (8) still
    ''' works. Example: 'b' (98) becomes 'B' (66) and is accepted, while '5' (53) is not in the
    ''' list, so the key beeps and KeyAscii is set to 0, which drops the keystroke.
    ''' </summary>
    Private Sub msksgIdentidade_KeyPress(ByRef KeyAscii As Short) Handles msksgIdentidade.KeyPress
        On Error GoTo Trata_Erro

        If KeyAscii <= 8 Then Exit Sub

        ' Transforma para maiúscula
        KeyAscii = Asc(UCase(VB6VariantMethods.Chr6(KeyAscii)))

        ' Verifica se é uma letra
        If InStr("AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz", VB6VariantMethods.Chr6(KeyAscii)) = 0 Then
            Beep()
            KeyAscii = 0
        End If
        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Unlike the birthplace field, an empty identity state is allowed. Only a non-empty code must
    ''' exist in UnidadeFederacao.
    ''' </summary>
    Private Sub msksgIdentidade_Leave() Handles msksgIdentidade.Leave
        Dim parResult As String

        On Error GoTo Trata_Erro

        parResult = vbNullString

        ' Valida Campo
        If Not supValidaCampo(msksgIdentidade) Then Exit Sub

        If Not msksgIdentidade.Text = vbNullString Then
            ' Procura UF
            parResult = ProcuraSgUF(msksgIdentidade.Text)

            If parResult = vbNullString Then
                supSMsgBox("Unidade da Federação não cadastrada!", vbExclamation)
                supVoltaCampo(msksgIdentidade)
            End If
        End If

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Same picker flow as msksgIdentidade_ButtonClick, targeting the OAB state field instead.
    ''' </summary>
    Private Sub msksgOAB_ButtonClick() Handles msksgOAB.ButtonClick
        On Error GoTo Trata_Erro

        Screen6.MousePointer = MousePointerConstants.vbHourglass
        funConsultaTabela("UnidadeFederacao")
        supVoltaCampo(msksgOAB)

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            msksgOAB.Text = glbItemSelect
            SendKeys("{TAB}", False)
        End If

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Same letter filter as msksgIdentidade_KeyPress, with the same example: 'b' becomes 'B', and
    ''' '5' is beeped and dropped.
    ''' </summary>
    Private Sub msksgOAB_KeyPress(ByRef KeyAscii As Short) Handles msksgOAB.KeyPress
        On Error GoTo Trata_Erro

        If KeyAscii <= 8 Then Exit Sub

        ' Transforma para maiúscula
        KeyAscii = Asc(UCase(VB6VariantMethods.Chr6(KeyAscii)))

        ' Verifica se é uma letra
        If InStr("AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz", VB6VariantMethods.Chr6(KeyAscii)) = 0 Then
            Beep()
            KeyAscii = 0
        End If
        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Checks the OAB state code against UnidadeFederacao when it is filled. An unknown code exits
    ''' at once, so the msknrOAB check below is not reached.
    ''' </summary>
    Private Sub msksgOAB_Leave() Handles msksgOAB.Leave
        Dim parResult As String

        On Error GoTo Trata_Erro

        parResult = vbNullString

        ' Valida Campo
        If Not supValidaCampo(msksgOAB) Then Exit Sub

        If Not msksgOAB.Text = vbNullString Then

            ' Procura UF
            parResult = ProcuraSgUF(msksgOAB.Text)

            If parResult = vbNullString Then
                supSMsgBox("Unidade da Federação não cadastrada!", vbExclamation)
                supVoltaCampo(msksgOAB)
                Exit Sub
            End If
        End If

        ' When an OAB number is present, the state field is also passed to supCampoPreenchido. The
        ' handler ends whatever that returns.
        If Not msknrOAB.Text = vbNullString Then
            If supCampoPreenchido(msksgOAB) Then Exit Sub
        End If

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Switches to the Fisica layout. It closes any open copy panel, returns tabPessoa to its first
    ''' page, and hides frmDadosCadJuridica. It also disables msknrCNPJ, mskdtAbertura and
    ''' mskinscEstadual so they take no input while that frame is hidden.
    ''' </summary>
    Private Sub optFisica_Click() Handles optFisica.Click
        ' All three copy panels are closed first, because tabPessoa_Click and tabEndereco_Click
        ' ignore clicks while any of them stays visible.
        If panCopiaDados(0).Visible = True Then
            panCopiaDados(0).Visible = False
        End If
        If panCopiaDados(1).Visible = True Then
            panCopiaDados(1).Visible = False
        End If
        If panCopiaDados(2).Visible = True Then
            panCopiaDados(2).Visible = False
        End If

        tabPessoa.Tab = 0
        frmDadosCadJuridica.Visible = False

        msknrCNPJ.Enabled = False
        mskdtAbertura.Enabled = False
        mskinscEstadual.Enabled = False

        frmDadosCadFisica.Visible = True
        frmDocFisica.Visible = True
    End Sub

    ''' <summary>
    ''' Mirror of optFisica_Click for the Juridica layout. The Juridica frame is shown, placed at
    ''' Top 480 and Left 180, and its three document fields are enabled again.
    ''' </summary>
    Private Sub optJuridica_Click() Handles optJuridica.Click
        If panCopiaDados(0).Visible = True Then
            panCopiaDados(0).Visible = False
        End If
        If panCopiaDados(1).Visible = True Then
            panCopiaDados(1).Visible = False
        End If
        If panCopiaDados(2).Visible = True Then
            panCopiaDados(2).Visible = False
        End If

        tabPessoa.Tab = 0
        frmDadosCadFisica.Visible = False
        frmDocFisica.Visible = False

        frmDadosCadJuridica.Visible = True
        frmDadosCadJuridica.Top = 480
        frmDadosCadJuridica.Left = 180

        msknrCNPJ.Enabled = True
        mskdtAbertura.Enabled = True
        mskinscEstadual.Enabled = True
    End Sub

    ''' <summary>
    ''' Opens the copy panel for address block Index at a fixed spot (Left 4900, Top 100) and brings
    ''' it to the front with ZOrder(0). The frame of that same block is disabled and the other two
    ''' are enabled. For example, with Index 1, fraResidencial is locked while fraCorrespondencia
    ''' and fraComercial stay editable.
    ''' </summary>
    Private Sub picCopia_Click(ByRef Index As Short)
        panCopiaDados(Index).Left = 4900
        panCopiaDados(Index).Top = 100
        panCopiaDados(Index).Visible = True
        panCopiaDados(Index).ZOrder(0)

        ' Select Case.
        Select Case Index
            ' The index-to-frame pairing matches tabEndereco_Click: 0 is fraCorrespondencia, 1 is
            ' fraResidencial, 2 is fraComercial. Cases 0 and 2 target cmdCopiaResidencial, and
            ' case 1 targets cmdCopiaComercial. Any other Index leaves the frames as they are.
            Case 0
                fraCorrespondencia.Enabled = False
                fraResidencial.Enabled = True
                fraComercial.Enabled = True
                supVoltaCampo(cmdCopiaResidencial(Index))

            Case 1
                fraResidencial.Enabled = False
                fraCorrespondencia.Enabled = True
                fraComercial.Enabled = True
                supVoltaCampo(cmdCopiaComercial(Index))

            Case 2
                fraComercial.Enabled = False
                fraResidencial.Enabled = True
                fraCorrespondencia.Enabled = True
                supVoltaCampo(cmdCopiaResidencial(Index))
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Empties every input of address block Index, including the segment, bairro and CEP labels,
    ''' then hands mskcdMunicipio of the same block to supVoltaCampo so entry restarts there.
    ''' </summary>
    Private Sub picLimpa_Click(ByRef Index As Short)
        mskcdMunicipio(Index).Clear()
        mskdsComplemento(Index).Clear()
        msknrImovel(Index).Clear()
        msknrImovelExtra(Index).Clear()
        msknrTelResidencial(Index).Clear()
        msknrCel(Index).Clear()
        msknrTelComercial(Index).Clear()
        msknrFax(Index).Clear()
        mskdsEmail(Index).Clear()
        mskdsBairroExtra(Index).Clear()
        mskdsLogradouroExtra(Index).Clear()
        mskcdCep(Index).Clear()
        mskcdLogradouro(Index).Clear()
        msknrSegmento(Index).Clear()
        lbldsSegmento(Index).Caption = ""
        lblnmBairro(Index).Caption = ""
        lblCep(Index).Caption = ""
        supVoltaCampo(mskcdMunicipio(Index))
    End Sub

    ''' <summary>
    ''' Only runs the shared field validation; its result changes nothing else in the form.
    ''' </summary>
    Private Sub mskdscomplemento_Leave(ByRef Index As Short)
        On Error GoTo Trata_Erro

        If supValidaCampo(mskdsComplemento(Index)) = False Then Exit Sub

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' The bairro text is checked with supCampoPreenchido only when the block's mskcdMunicipio
    ''' holds a code. Val turns the text into a number, so "" or non-numeric text gives 0 and skips
    ''' the check, while "123" gives 123 and applies it.
    ''' </summary>
    Private Sub mskdsBairroExtra_Leave(ByRef Index As Short)
        On Error GoTo Trata_Erro

        If Not supValidaCampo(mskdsBairroExtra(Index)) Then
            Exit Sub
        End If

        If Val(mskcdMunicipio(Index).Text) > 0 Then
            If Not supCampoPreenchido(mskdsBairroExtra(Index)) Then
                Exit Sub
            End If
        End If

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Follows mskdsBairroExtra_Leave, with one addition: an early exit while that block's copy
    ''' panel is visible, so the filled-in check is skipped during a copy.
    ''' </summary>
    Private Sub mskdsLogradouroExtra_Leave(ByRef Index As Short)
        On Error GoTo Trata_Erro

        If supValidaCampo(mskdsLogradouroExtra(Index)) = False Then Exit Sub

        If panCopiaDados(Index).Visible Then
            Exit Sub
        End If

        If Val(mskcdMunicipio(Index).Text) > 0 Then
            If supCampoPreenchido(mskdsLogradouroExtra(Index)) = False Then Exit Sub
        End If

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Requires a name, then capitalises only the first letter of the trimmed text. For example, "
    ''' maria souza " becomes "Maria souza", with the rest kept as typed. A non-empty name enables
    ''' the Grava button.
    ''' </summary>
    Private Sub msknmPessoa_Leave() Handles msknmPessoa.Leave
        On Error GoTo Trata_Erro

        If supValidaCampo(msknmPessoa) = False Then Exit Sub

        If Not supCampoPreenchido(msknmPessoa) Then
            supVoltaCampo(msknmPessoa)
            Exit Sub
        Else
            msknmPessoa.Text = UCase(Strings.Left(Trim(msknmPessoa.Text), 1)) & Mid(Trim(msknmPessoa.Text), 2)
            If msknmPessoa.Text <> vbNullString Then
                sbbButtonBar.ButtonEnabled("Grava") = True
            End If
        End If

        msknmPessoa.Text = UCase(Strings.Left(Trim(msknmPessoa.Text), 1)) & Mid(Trim(msknmPessoa.Text), 2)
        ' Len < 31 means names of up to 30 characters are copied to msknaPessoa, and a
        ' 31-character name is not. msknaPessoa is filled only while it is empty, so text the user
        ' typed there is kept.
        If Len(Trim(msknmPessoa.Text)) < 31 And msknaPessoa.Text = vbNullString Then
            msknaPessoa.Text = msknmPessoa.Text
        End If
        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' This handler and the msknrImovelExtra, msknrTelResidencial and msknrTitulo Leave handlers
    ''' below only run supValidaCampo. A failed check just ends the handler.
    ''' </summary>
    Private Sub msknrfax_Leave(ByRef Index As Short)
        On Error GoTo Trata_Erro

        If supValidaCampo(msknrFax(Index)) = False Then Exit Sub
        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub msknrImovelExtra_Leave(ByRef Index As Short)
        On Error GoTo Trata_Erro

        If supValidaCampo(msknrImovelExtra(Index)) = False Then Exit Sub
        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub msknrTelResidencial_Leave(ByRef Index As Short)
        On Error GoTo Trata_Erro

        If supValidaCampo(msknrTelResidencial(Index)) = False Then Exit Sub

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub msknrTitulo_Leave() Handles msknrTitulo.Leave
        On Error GoTo Trata_Erro

        If supValidaCampo(msknrTitulo) = False Then Exit Sub

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Builds a mailto: URI from the e-mail of address block Index and passes it to
    ''' funChamaAplicativoAssociado, showing the hourglass only while that call runs.
    ''' </summary>
    Private Sub picEmailHabilitado_Click(ByRef Index As Short)
        Screen6.MousePointer = MousePointerConstants.vbHourglass
        funChamaAplicativoAssociado(Me, "mailto:" & mskdsEmail(Index).Text, 0)
        Screen6.MousePointer = MousePointerConstants.vbDefault
    End Sub

    ''' <summary>
    ''' Moves focus to mskcdMunicipio of the chosen address tab, but only when that tab's frame is
    ''' enabled; picCopia_Click disables the frame of the block being copied. Clicks are ignored
    ''' while the Limpa button is executing or any copy panel is open.
    ''' </summary>
    Private Sub tabEndereco_Click(ByRef PreviousTab As Short) Handles tabEndereco.Click
        On Error GoTo Trata_Erro

        If sbbButtonBar.Buttons("Limpa").IsExecuting Then
            Exit Sub
        End If

        If panCopiaDados(0).Visible Or panCopiaDados(1).Visible Or panCopiaDados(2).Visible Then
            Exit Sub
        End If

        ' VERIFICA SE ESTA EXECUTANDO LIMPAFORM
        If sbbButtonBar.Buttons("Limpa").IsExecuting Then
            Exit Sub
        End If

        ' Select Case
        Select Case tabEndereco.Tab
            Case 0
                If fraCorrespondencia.Enabled Then
                    supVoltaCampo(mskcdMunicipio(0))
                End If

            Case 1
                If fraResidencial.Enabled Then
                    supVoltaCampo(mskcdMunicipio(1))
                End If

            Case 2
                If fraComercial.Enabled Then
                    supVoltaCampo(mskcdMunicipio(2))
                End If
            Case Else
        End Select

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub
Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Opening tab 1 resets tabEndereco to its first page and, if fraCorrespondencia is enabled,
    ''' targets mskcdMunicipio(0); tab 0 needs no action. It uses the same Limpa and copy-panel
    ''' guards as tabEndereco_Click.
    ''' </summary>
    Private Sub tabPessoa_Click(ByRef PreviousTab As Short) Handles tabPessoa.Click
        On Error GoTo Trata_Erro

        If sbbButtonBar.Buttons("Limpa").IsExecuting Then
            Exit Sub
        End If

        If panCopiaDados(0).Visible Or panCopiaDados(1).Visible Or panCopiaDados(2).Visible Then
            Exit Sub
        End If

        ' Select Case
        Select Case tabPessoa.Tab
            Case 0
            Case 1
                tabEndereco.Tab = 0
                If fraCorrespondencia.Enabled Then
                    supVoltaCampo(mskcdMunicipio(0))
                End If
            Case Else
        End Select
        ' Fim do SELECT CASE.

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub
Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Each numbered control's event is routed to the shared indexed handler, with its suffix as
    ''' Index, so 000, 001 and 002 reach blocks 0, 1 and 2.
    ''' </summary>
    Private Sub mskcdMunicipio_000_Leave(sender As Object, e As EventArgs) Handles mskcdMunicipio_000.Leave
        mskcdMunicipio_Leave(0)
    End Sub

    Private Sub mskcdMunicipio_001_Leave(sender As Object, e As EventArgs) Handles mskcdMunicipio_001.Leave
        mskcdMunicipio_Leave(1)
    End Sub

    Private Sub mskcdMunicipio_002_Leave(sender As Object, e As EventArgs) Handles mskcdMunicipio_002.Leave
        mskcdMunicipio_Leave(2)
    End Sub

    Private Sub mskcdMunicipio_000_Enter(sender As Object, e As EventArgs) Handles mskcdMunicipio_000.Enter
        mskcdMunicipio_Enter(0)
    End Sub

    Private Sub mskcdMunicipio_001_Enter(sender As Object, e As EventArgs) Handles mskcdMunicipio_001.Enter
        mskcdMunicipio_Enter(1)
    End Sub

    Private Sub mskcdMunicipio_002_Enter(sender As Object, e As EventArgs) Handles mskcdMunicipio_002.Enter
        mskcdMunicipio_Enter(2)
    End Sub

    Private Sub mskcdLogradouro_000_Enter(sender As Object, e As EventArgs) Handles mskcdLogradouro_000.Enter
        mskcdLogradouro_Enter(0)
    End Sub

    Private Sub mskcdLogradouro_001_Enter(sender As Object, e As EventArgs) Handles mskcdLogradouro_001.Enter
        mskcdLogradouro_Enter(1)
    End Sub

    Private Sub mskcdLogradouro_002_Enter(sender As Object, e As EventArgs) Handles mskcdLogradouro_002.Enter
        mskcdLogradouro_Enter(2)
    End Sub

    ''' <summary>
    ''' After the shared handler runs, panLogradouro_000.Tag records whether a logradouro code is
    ''' present: True for any text, False when empty. The _001 and _002 handlers below do the same
    ''' for their own panels.
    ''' </summary>
    Private Sub mskcdLogradouro_000_Leave(sender As Object, e As EventArgs) Handles mskcdLogradouro_000.Leave
        mskcdLogradouro_Leave(0)
        If mskcdLogradouro_000.Text <> vbNullString Then
            panLogradouro_000.Tag = True
        Else
            panLogradouro_000.Tag = False
        End If
    End Sub

    Private Sub mskcdLogradouro_001_Leave(sender As Object, e As EventArgs) Handles mskcdLogradouro_001.Leave
        mskcdLogradouro_Leave(1)
        If mskcdLogradouro_001.Text <> vbNullString Then
            panLogradouro_001.Tag = True
        Else
            panLogradouro_001.Tag = False
        End If
    End Sub

    Private Sub mskcdLogradouro_002_Leave(sender As Object, e As EventArgs) Handles mskcdLogradouro_002.Leave
        mskcdLogradouro_Leave(2)
        If mskcdLogradouro_002.Text <> vbNullString Then
            panLogradouro_002.Tag = True
        Else
            panLogradouro_002.Tag = False
        End If
    End Sub

End Class
