' Part of the process form: it splits a process's people into client and non-client grids,
' computes the next per-year cdProcessoSP, and validates the lookup fields for origin process,
' action type, organ, vara and dates as they lose focus. Lookup buttons call funConsultaTabela and
' read the choice back from the shared glbItemSelect, then send Tab so the field's Leave handler
' validates it. Leave handlers fill description labels or icons, or show a message and return
' focus with supVoltaCampo. Queries go through supCreateRecordset into shared recordsets, and
' errors go to a TrataErro block that asks supVerificaErro whether to retry or clear the form.
Imports IXRORA.Controlador
Imports IXRORA.Dominio
Imports LannoLia
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL
Imports VBLibrary
Imports VBLibrary.VBRUN
Imports VisualBasic6_Support

Partial Friend Class frmProcesso
    Inherits PrilaLio.SUForm

#Region "Interfaces"

    ' Backing field of the lazy Controlador property in frmProcesso.vb (no events of it are handled).
    Private _controlador As IProcessoControlador

#End Region

#Region "Funções Privadas"


    ''' <summary>
    ''' Rebuilds both person arrays from pListaPessoas, keeping input order within each group, and
    ''' resizes the two grids to match.
    ''' </summary>
    Private Sub PreencheDadosPessoas(pListaPessoas As IList(Of DTOPessoaProcesso))

        ' The Exclui button is enabled whenever people are loaded, even when the list is empty.
        sbbButtonBar.ButtonEnabled("Exclui") = True

        ' ReDim to the count gives count+1 slots, and filling starts at index 1, so slot 0 stays
        ' unused; with 3 clients the array has indexes 0..3 and rows go into 1..3.
        ReDim locProcesso_PessoaClientes(pListaPessoas.Where(Function(x) x.IsCliente).Count())
        ReDim locProcesso_PessoaOutras(pListaPessoas.Where(Function(x) x.IsCliente = False).Count())

        ' Separate write cursors for each array; both start at 1 to match the 1-based filling.
        Dim PessoaClientes As Integer = 1
        Dim PessoaOutras As Integer = 1

        For locContador = 0 To pListaPessoas.Count - 1

            If pListaPessoas(locContador).IsCliente Then

                locProcesso_PessoaClientes(PessoaClientes).cdPessoa = pListaPessoas(locContador).Codigo
                locProcesso_PessoaClientes(PessoaClientes).nmPessoa = pListaPessoas(locContador).Nome
                locProcesso_PessoaClientes(PessoaClientes).dtNascimento = pListaPessoas(locContador).DataNascimento
                locProcesso_PessoaClientes(PessoaClientes).inPrincipal = If(pListaPessoas(locContador).Principal = True, "Sim", "Não")
                ' A blank or whitespace CPF/CNPJ is stored as 0 instead of the text.
                locProcesso_PessoaClientes(PessoaClientes).nrCpfCnpj = If(String.IsNullOrWhiteSpace(pListaPessoas(locContador).CpfCnpj), 0, pListaPessoas(locContador).CpfCnpj)
                locProcesso_PessoaClientes(PessoaClientes).dsTipoPessoa = pListaPessoas(locContador).DescricaoTipoPessoa()
                locProcesso_PessoaClientes(PessoaClientes).inTipoPessoa = pListaPessoas(locContador).CodigoTipoPessoa
                locProcesso_PessoaClientes(PessoaClientes).dsEmail = ProcuraEmailPessoa(pListaPessoas(locContador).Email)

                PessoaClientes = PessoaClientes + 1

            Else

                ' Runs once for each non-client person. CInt needs the action type, area and
                ' subject fields to hold numbers, because empty text throws. The lock is set only
                ' when all four nested conditions hold.
                If Controlador.VerificaSeProcessoEExecucaoFiscal(CInt(mskCdTipoAcao.Text), CInt(mskCdArea.Text), CInt(mskcdAssunto.Text)) Then

                    ' Val returns 0 for empty text, so a process without a code skips the
                    ' VerificaSeProcessoUsaNovoConceito call.
                    If Val(mskcdProcesso.Text) > 0 Then

                        If Controlador.VerificaSeProcessoUsaNovoConceito(CInt(mskcdProcesso.Text)) Then

                            ' Only people whose type code is 2 get BloqueiaEdicao; others keep the
                            ' array's default value.
                            If pListaPessoas(locContador).CodigoTipoPessoa = 2 Then

                                locProcesso_PessoaOutras(PessoaOutras).BloqueiaEdicao = True

                            End If

                        End If

                    End If

                End If

                locProcesso_PessoaOutras(PessoaOutras).cdPessoa = pListaPessoas(locContador).Codigo
                locProcesso_PessoaOutras(PessoaOutras).nmPessoa = pListaPessoas(locContador).Nome
                locProcesso_PessoaOutras(PessoaOutras).dtNascimento = pListaPessoas(locContador).DataNascimento
                locProcesso_PessoaOutras(PessoaOutras).inPrincipal = If(pListaPessoas(locContador).Principal = True, "Sim", "Não")
                locProcesso_PessoaOutras(PessoaOutras).nrCpfCnpj = If(String.IsNullOrWhiteSpace(pListaPessoas(locContador).CpfCnpj), 0, pListaPessoas(locContador).CpfCnpj)
                locProcesso_PessoaOutras(PessoaOutras).dsTipoPessoa = pListaPessoas(locContador).DescricaoTipoPessoa()
                locProcesso_PessoaOutras(PessoaOutras).inTipoPessoa = pListaPessoas(locContador).CodigoTipoPessoa
                locProcesso_PessoaOutras(PessoaOutras).dsEmail = ProcuraEmailPessoa(pListaPessoas(locContador).Email)

                PessoaOutras = PessoaOutras + 1

            End If

        Next locContador

        ' UBound6 returns the upper bound, which equals the group's count, so a group with 3
        ' people gets 3 rows.
        trgPessoaClientes.Rows = VB6ArrayMethods.UBound6(locProcesso_PessoaClientes, 1)
        Call trgPessoaClientes.Refresh(0)
        trgPessoaOutras.Rows = VB6ArrayMethods.UBound6(locProcesso_PessoaOutras, 1)
        Call trgPessoaOutras.Refresh(0)

    End Sub

    ''' <summary>
    ''' Returns MAX(cdProcessoSP)+1 among processes whose dtAnoExercicio equals the year of the
    ''' inclusion date, or 500001 when that year has none.
    ''' </summary>
    Function proxSequenciaProcessoSP() As Integer

        On Error GoTo TrataErro

        Dim locSQL As String

        locSQL = "SELECT max(cdProcessoSP)+1 cdProcessoSP FROM Processo "

        ' Default kept when MAX is NULL. If the year's highest value is 500010, the query yields
        ' 500011 and replaces it at 113.
        proxSequenciaProcessoSP = 500001

        ' CDate needs mskdtInclusao to hold a valid date, otherwise the error handler takes over.
        locSQL = locSQL & " WHERE dtAnoExercicio = " & Year(CDate(mskdtInclusao.Text))

        If supCreateRecordset(locSQL,
                              0,
                              glbDatabase,
                              glbDataBaseODBC,
                              TipoRecordset.RECORDSET_SNAPSHOT,
                              glbPlataforma) > 0 Then
            ' A nonzero result from supCreateRecordset is turned into error 32000 so it goes
            ' through the TrataErro block below.
            Err.Raise(32000)
        End If

        If Not IsNull(glbSnapShot!cdProcessoSP) Then
            proxSequenciaProcessoSP = glbSnapShot!cdProcessoSP.Value
        End If

        ' glbSnapShot is a shared recordset, so it is closed before returning.
        Call glbSnapShot.Close

        Exit Function

' supVerificaErro decides: 1 retries the failing statement with Resume, 2 clears the form with
' supLimpaForm. Any other value leaves the function with its current value. The same handler
' appears in the routines below.
TrataErro:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Function
        End Select

    End Function

    Private Sub mskcdProcessoOrigem_ClickButton() Handles mskcdprocessoOrigem.ButtonClick

        On Error GoTo TrataErro

        ' funConsultaTabela opens the lookup; the chosen code comes back in glbItemSelect, which
        ' is empty when nothing was picked.
        Call funConsultaTabela("Pessoa_Processo")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdprocessoOrigem.Text = glbItemSelect
            ' Tab moves focus off the field, which fires mskcdProcessoOrigem_Leave to validate the
            ' chosen code.
            Call SendKeys("{TAB}", False)
            Exit Sub
        Else
            Call supVoltaCampo(mskcdprocessoOrigem)
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If

TrataErro:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub

    ''' <summary>
    ''' Rejects an origin equal to the current process code, then requires the origin to exist in
    ''' Processo.
    ''' </summary>
    Private Sub mskcdProcessoOrigem_Leave() Handles mskcdprocessoOrigem.Leave

        On Error GoTo TrataErro

        If Not supValidaCampo(mskcdprocessoOrigem) Then Exit Sub

        If mskcdProcesso.Text <> "" Then
            ' This compares the field texts, so it only catches codes that are typed the same way.
            If mskcdProcesso.Text = mskcdprocessoOrigem.Text Then
                Call supSMsgBox("Número do processo de origem não pode ser igual ao processo atual!", vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskcdprocessoOrigem)
                Exit Sub
            End If
        End If

        If mskcdprocessoOrigem.Text <> "" Then
            Dim locCdProcessoOrigem As Long
            ' Text that is not a valid Long is reported as an unregistered process, and only the
            ' parsed number is put into the SQL at 183.
            If Not Long.TryParse(mskcdprocessoOrigem.Text, locCdProcessoOrigem) Then
                Call supSMsgBox("Processo não cadastrado!", vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskcdprocessoOrigem)
                Exit Sub
            End If
            glbSQL = "Select * from Processo where cdprocesso = " & locCdProcessoOrigem
            ' If the query call does not succeed, the handler exits without a message and focus is
            ' not returned.
            If Not supCreateRecordset(glbSQL, _
                                  0, _
                                  glbDatabase, _
                                  glbDataBaseODBC, _
                                  TipoRecordset.RECORDSET_SNAPSHOT, _
                                  glbPlataforma, _
                                  snpProcesso) Then
                Exit Sub
            End If
            ' EOF on the snapshot means no process has that code; the recordset is closed on both
            ' branches.
            If snpProcesso.EOF Then
                Call snpProcesso.Close
                Call supSMsgBox("Processo não cadastrado!", vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskcdprocessoOrigem)
                Exit Sub
            Else
                Call snpProcesso.Close
            End If
        End If

        Exit Sub

TrataErro:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub

    Private Sub mskCdTipoAcao_ClickButton() Handles mskCdTipoAcao.ButtonClick

        On Error GoTo TrataErro

        ' The action type list depends on the area, so the button does nothing until an area is
        ' entered.
        If Not supCampoPreenchido(mskCdArea) Then Exit Sub

        ' glbItemSelect is loaded with the area code before the lookup and read back after it, so
        ' it carries both input and result.
        glbItemSelect = mskCdArea.Text

        Call funConsultaTabela("TipoAcao")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskCdTipoAcao.Text = glbItemSelect
            Call SendKeys("{TAB}", False)
        End If

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Exit Sub

TrataErro:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub

    Private Sub mskCdTipoAcao_Leave() Handles mskCdTipoAcao.Leave

        On Error GoTo TrataErro

        If Not supValidaCampo(mskCdTipoAcao) Then Exit Sub

        ' An action type without an area is cleared rather than validated.
        If Not supCampoPreenchido(mskCdArea) Then
            Call mskCdTipoAcao.Clear()
            Exit Sub
        End If

        If Not supCampoPreenchido(mskCdTipoAcao) Then Exit Sub

        ' ProcuraTipoAcao looks up by area and code; an empty description after Trim means the
        ' pair is not registered.
        mskCdTipoAcao.Description = Trim(ProcuraTipoAcao(mskCdArea.Text, mskCdTipoAcao.Text))

        If mskCdTipoAcao.Description = "" Then
            Call supSMsgBox("Tipo de Ação não cadastrado!", vbExclamation + vbOKOnly)
            Call supVoltaCampo(mskCdTipoAcao)
            Exit Sub
        End If

        Exit Sub

TrataErro:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub

    Private Sub mskcdOrgao_ClickButton() Handles mskcdOrgao.ButtonClick

        On Error GoTo TrataErro

        Call funConsultaTabela("Orgao")

        ' Focus is returned to the organ field before the chosen code is written into it.
        Call supVoltaCampo(mskcdOrgao)

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdOrgao.Text = glbItemSelect
            SendKeys("{Tab}", False)
            Exit Sub
        End If

        Exit Sub

TrataErro:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select


    End Sub

    Private Sub mskcdOrgao_Leave() Handles mskcdOrgao.Leave

        On Error GoTo TrataErro

        ' Both icons are reset to the disabled image (index 2) first, so an early exit or a
        ' cleared code leaves e-mail and site off; index 1 is the enabled image.
        picEmailHabilitado.Picture = imgEmail.ListImages(2).ExtractIcon
        picEmailHabilitado.Enabled = False
        picSiteHabilitado.Picture = imgSite.ListImages(2).ExtractIcon
        picSiteHabilitado.Enabled = False

        If Not supValidaCampo(mskcdOrgao) Then Exit Sub

        ' Val gives 0 for blank or non-numeric text, so those values clear the organ and instance
        ' labels instead of failing the lookup.
        If Val(mskcdOrgao.Text) = 0 Then
            lblOrgao.Caption = ""
            lblInstancia.Caption = ""
            Exit Sub
        Else
            lblOrgao.Caption = ProcuraOrgao(mskcdOrgao.Text)
            If lblOrgao.Caption <> "" Then
                ' locEmail and lochomepage are form-level fields, so the values found here stay
                ' available after this handler.
                locEmail = ProcuraEmailOrgao(mskcdOrgao.Text)
                If locEmail <> "" Then
                    picEmailHabilitado.Picture = imgEmail.ListImages(1).ExtractIcon
                    picEmailHabilitado.Enabled = True
                Else
                    picEmailHabilitado.Picture = imgEmail.ListImages(2).ExtractIcon
                    picEmailHabilitado.Enabled = False
                End If
                lochomepage = ProcuraHomePageOrgao(mskcdOrgao.Text)
                If lochomepage <> "" Then
                    picSiteHabilitado.Picture = imgSite.ListImages(1).ExtractIcon
                    picSiteHabilitado.Enabled = True
                Else
                    picSiteHabilitado.Picture = imgSite.ListImages(2).ExtractIcon
                    picSiteHabilitado.Enabled = False
                End If
                ' The instance label is filled only for a registered organ.
                lblInstancia.Caption = ProcuraInstancia(mskcdOrgao.Text)
            Else
                Call supSMsgBox("Órgão não cadastrado!", vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskcdOrgao)
                picEmailHabilitado.Picture = imgEmail.ListImages(2).ExtractIcon
                picEmailHabilitado.Enabled = False
                picSiteHabilitado.Picture = imgSite.ListImages(2).ExtractIcon
                picSiteHabilitado.Enabled = False
            End If
        End If

        Exit Sub

TrataErro:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub

    Private Sub mskcdVara_ClickButton() Handles mskcdVara.ButtonClick

        On Error GoTo TrataErro

        ' A vara belongs to an organ, so the vara lookup needs the organ code, which is passed
        ' through glbItemSelect as at 224.
        If Not supCampoPreenchido(mskcdOrgao) Then Exit Sub

        glbItemSelect = mskcdOrgao.Text

        Call funConsultaTabela("Vara")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdVara.Text = glbItemSelect
            SendKeys("{TAB}", False)
        End If

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Exit Sub

TrataErro:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub

    Private Sub mskcdVara_Leave() Handles mskcdVara.Leave

        On Error GoTo TrataErro

        If Not supValidaCampo(mskcdVara) Then Exit Sub

        ' A zero or blank vara clears the label and turns off the vara e-mail icon.
        If Val(mskcdVara.Text) = 0 Then
            lblVara.Caption = ""
            picEmailVara.Picture = imgVara.ListImages(2).ExtractIcon
            picEmailVara.Enabled = False
            Exit Sub
        End If

        ' A vara typed without an organ is cleared, because ProcuraVara needs both codes.
        If Not supCampoPreenchido(mskcdOrgao) Then
            mskcdVara.Clear()
            lblVara.Caption = ""
            picEmailVara.Picture = imgVara.ListImages(2).ExtractIcon
            picEmailVara.Enabled = False
            Exit Sub
        End If

        lblVara.Caption = ProcuraVara(mskcdOrgao.Text, mskcdVara.Text)
        If lblVara.Caption = "" Then
            Call supSMsgBox("Vara não cadastrada!", vbExclamation + vbOKOnly)
            Call supVoltaCampo(mskcdVara)
            Exit Sub
        Else
            ' The e-mail icon is enabled only when the vara has an e-mail; locEmailVara keeps the
            ' value on the form.
            locEmailVara = ProcuraEmailVara(mskcdOrgao.Text, mskcdVara.Text)
            If locEmailVara <> "" Then
                picEmailVara.Picture = imgVara.ListImages(1).ExtractIcon
                picEmailVara.Enabled = True
            Else
                picEmailVara.Picture = imgVara.ListImages(2).ExtractIcon
                picEmailVara.Enabled = False
            End If
        End If

        Exit Sub

TrataErro:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub
    Private Sub mskDtDistribuicao_Leave() Handles mskDtDistribuicao.Leave

        If Not String.IsNullOrWhiteSpace(mskNrDistribuicao) Then
            If Not supCampoPreenchido(mskDtDistribuicao) Then Exit Sub
        End If

    End Sub

    Private Sub mskdtInclusao_Enter() Handles mskdtInclusao.Enter

        ' Entering the inclusion date switches to the first tab and, when the field is empty,
        ' fills it with the current date and time.
        tabProcesso.Tab = 0
        If mskdtInclusao.Text = "" Then
            mskdtInclusao.Text = Now
        End If

    End Sub

    Private Sub mskdtInclusao_Leave() Handles mskdtInclusao.Leave

        ' The checks run in order, and the first one that fails ends the handler.
        If Not supValidaCampo(mskdtInclusao) Then Exit Sub
        If Not supCampoPreenchido(mskdtInclusao) Then Exit Sub
        If Not supValidaData(mskdtInclusao, mskdtInclusao) Then Exit Sub
        Exit Sub

    End Sub

#End Region

End Class
