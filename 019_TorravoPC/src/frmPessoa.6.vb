' Event handlers for a person-registration form. Each lookup button opens `funConsultaTabela` for
' one table and reads the chosen key back from `glbItemSelect`. Each Leave handler checks its
' field, builds SQL into the shared `glbSQL`, and reads the matches through `supCreateRecordset`.
' When a check fails, the handler shows a message and sends focus back with `supVoltaCampo`.
' `mskcdPessoa_Leave` must run first: it sets `locNovoRegistro` and `locNovaPessoaInformada`,
' loads any stored person through `MostraDados` while `snpPessoa` is open, and then locks the code
' field. Handlers that use `On Error` share the same `Trata_Erro` block.
Option Strict Off
Option Explicit On

Imports LannoLia
Imports VBLibrary
Imports VisualBasic6_Support

Partial Friend Class frmPessoa
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' `Index` picks one element of the municipality control array. The chosen code goes only into
    ''' that element, and the Tab moves focus off it once the lookup returns a key.
    ''' </summary>
    Private Sub mskcdMunicipio_ButtonClick(ByRef Index As Short)
        On Error GoTo Trata_Erro
        Call funConsultaTabela("Municipio")
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdMunicipio(Index).Text = CStr(glbItemSelect)
            Call SendKeys("{TAB}", False)
        End If
        ' The mouse pointer is reset on the normal path as well as in `Trata_Erro`, so it is
        ' default whichever way the lookup ends.
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

' `Resume` runs the failing statement again, so this repeats for as long as `supVerificaErro`
' returns 1. A result of 2 clears the form through `supLimpaForm`; any other result ends the sub
' and leaves the fields as they are.
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' The checks run in order. A municipality that `ProcuraMunicipio` cannot describe leaves an
    ''' empty `Description`, which is treated as "not registered" and sends focus back to the field.
    ''' </summary>
    Private Sub mskcdMunicipio_Leave(ByRef Index As Short)
        On Error GoTo Trata_Erro

        If Not supValidaCampo(mskcdMunicipio(Index)) Then Exit Sub

        If Not supCampoPreenchido(mskcdMunicipio(Index)) Then Exit Sub

        ' An empty code stops here, so `ProcuraMunicipio` is never asked about blank text.
        If mskcdMunicipio(Index).Text = "" Then Exit Sub

        mskcdMunicipio(Index).Description = Trim(ProcuraMunicipio(mskcdMunicipio(Index).Text))
        If mskcdMunicipio(Index).Description = "" Then
            Call supSMsgBox("Município não cadastrado!", 48)
            Call supVoltaCampo(mskcdMunicipio(Index))
        End If

        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Works the same way as the municipality lookup, but for table `Pessoa`. The chosen code is
    ''' written to the single code field.
    ''' </summary>
    Private Sub mskcdPessoa_ButtonClick() Handles mskcdPessoa.ButtonClick
        On Error GoTo Trata_Erro
        Call funConsultaTabela("Pessoa")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdPessoa.Text = CStr(glbItemSelect)
            Call SendKeys("{Tab}", False)
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' A stored person is shown; a code nobody has, or no code, starts a new person that Grava
    ''' inserts (with no code, under the next number). The code is then locked until Limpa.
    ''' </summary>
    Private Sub mskcdPessoa_Leave() Handles mskcdPessoa.Leave
        On Error GoTo Trata_Erro

        If Not supValidaCampo(mskcdPessoa) Then Exit Sub

        ' `Val` gives 0 for empty or non-numeric text (for example "abc"), so that case starts a
        ' new person with no code. Text such as "12a" gives 12 and is searched as code 12.
        If Val(mskcdPessoa.Text) = 0 Then
            locNovoRegistro = True
            locNovaPessoaInformada = False
            sbbButtonBar.ButtonEnabled("Exclui") = False
        Else
            ' The code passes through `Val` and `CLng` before being joined into the SQL, so only a
            ' number reaches the query.
            glbSQL = "Select * from Pessoa where cdPessoa = " & CLng(Val(mskcdPessoa.Text))
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoa) Then Exit Sub

            If snpPessoa.EOF Then
                locNovoRegistro = True
                ' `locNovaPessoaInformada` is True only when a code was typed but no row has it.
                ' The new record then keeps that typed code.
                locNovaPessoaInformada = True
                sbbButtonBar.ButtonEnabled("Exclui") = False
            Else
                locNovoRegistro = False
                locNovaPessoaInformada = False
                ' `MostraDados` is called while `snpPessoa` is still open. The close below must
                ' come after it.
                Call MostraDados()
            End If

            Call snpPessoa.Close()
        End If

        ' The code field stays disabled from here on, so the person cannot be switched without
        ' going back through the code that re-enables it.
        mskcdPessoa.Enabled = False
        Call supVoltaCampo(msknmPessoa)

        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Only a non-empty opening date is checked. This handler has no error trap and never sends
    ''' focus back itself.
    ''' </summary>
    Private Sub mskdtAbertura_Leave() Handles mskdtAbertura.Leave

        If supValidaCampo(mskdtAbertura) Then
            If mskdtAbertura.Text <> "" Then
                If Not supValidaData(mskdtAbertura, mskdtAbertura) Then Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' The PIS registration date must fall strictly after the birth date, and it is compared only
    ''' when both fields hold text.
    ''' </summary>
    Private Sub mskdtCadastroPIS_Leave() Handles mskdtCadastroPIS.Leave

        If supValidaCampo(mskdtCadastroPIS) Then
            If Trim(mskdtCadastroPIS.Text) <> "" Then
                If supValidaData(mskdtCadastroPIS, VB6SpecialMethods.ByVal6(VB6VariantMethods.Null6)) Then
                    If Trim(mskdtNascimento.Text) <> "" Then
                        ' `DateDiff6("d", PIS, birth)` is 0 or more when the birth date is on or
                        ' after the PIS date. For example, PIS on 10 Jan and birth on 15 Jan gives
                        ' 5, so it is rejected; the same day gives 0 and is rejected too.
                        If VB6VariantMethods.DateDiff6("d", mskdtCadastroPIS.FormattedText, mskdtNascimento.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) >= 0 Then
                            Call supSMsgBox("A data do cadastro do PIS não pode ser menor ou igual a data de nascimento.", 48)
                            Call supVoltaCampo(mskdtCadastroPIS)
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub mskdtNascimento_Leave() Handles mskdtNascimento.Leave

        On Error GoTo Trata_Erro

        If Not supValidaCampo(mskdtNascimento) Then Exit Sub

        If mskdtNascimento.Text = "" Then Exit Sub

        ' `locdtNascimento` is passed as the second argument here; the other date fields pass
        ' other values.
        If Not supValidaData(mskdtNascimento, locdtNascimento) Then
            Call supVoltaCampo(mskdtNascimento)
            Exit Sub
        End If

        ' Verifica se a data de nascimento é maior ou igual a data corrente
        If VB6VariantMethods.DateDiff6("d", mskdtNascimento.FormattedText, Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) <= 0 Then
            Call supSMsgBox("Data igual ou maior que data corrente!", 48)
            Call supVoltaCampo(mskdtNascimento)
        Else

            ' Verifica se a data de nascimento é menor que a data de expedição da carteira profissional
            If Trim(mskdtCartProfissional.Text) <> "" Then
                ' A work-card date on or before the birth date gives 0 or less. That error exits
                ' at once, so the PIS comparison below runs only when this one passes.
                If VB6VariantMethods.DateDiff6("d", mskdtNascimento.FormattedText, mskdtCartProfissional.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) <= 0 Then
                    Call supSMsgBox("A data de nascimento não pode ser maior ou igual a data de expedição da carteira profissional.", 48)
                    Call supVoltaCampo(mskdtNascimento)
                    Exit Sub
                End If
            End If

            ' Verifica se a data de nascimento é menor que a data de cadastro do PIS
            If Trim(mskdtCadastroPIS.Text) <> "" Then
                ' The same rule, from the birth side, as `mskdtCadastroPIS_Leave`: the PIS date
                ' must be at least one day after the birth date.
                If VB6VariantMethods.DateDiff6("d", mskdtNascimento.FormattedText, mskdtCadastroPIS.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) <= 0 Then
                    Call supSMsgBox("A data de nascimento não pode ser maior ou igual a data do cadastro do PIS.", 48)
                    Call supVoltaCampo(mskdtNascimento)
                End If
            End If
        End If

        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' A CEP is demanded only when that row's municipality code is above 0; with no municipality,
    ''' an empty CEP is accepted. Nothing is looked up here.
    ''' </summary>
    Private Sub mskcdCep_Leave(ByRef Index As Short)
        On Error GoTo Trata_Erro

        If Not supValidaCampo(mskcdCep(Index)) Then Exit Sub

        If Val(mskcdMunicipio(Index).Text) > 0 Then
            If Not supCampoPreenchido(mskcdCep(Index)) Then Exit Sub
        End If
        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Works the same way as the other lookups, for table `ContribuinteGlobal`.
    ''' </summary>
    Private Sub mskContrGlobal_ButtonClick() Handles mskContrGlobal.ButtonClick
        On Error GoTo Trata_Erro
        Call funConsultaTabela("ContribuinteGlobal")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskContrGlobal.Text = CStr(glbItemSelect)
            Call SendKeys("{Tab}", False)
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskContrGlobal_Leave() Handles mskContrGlobal.Leave
        On Error GoTo Trata_Erro

        If Not supValidaCampo(mskContrGlobal) Then Exit Sub

        ' Blank and "0" both mean "no number" and skip the search entirely.
        If Trim(mskContrGlobal.Text) <> "" And Trim(mskContrGlobal.Text) <> "0" Then
            glbSQL = "Select * from Pessoa " &
                     "where nrContribuinteGlobal = """ & Replace(mskContrGlobal.Text, """", """""") & """"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoa) Then Exit Sub

            If Not snpPessoa.EOF Then
                If mskcdPessoa.Text <> "" Then
                    ' The prompt appears only when the current code differs from the owner's. For
                    ' example, typing a number owned by person 22 while on person 15 asks the
                    ' user. Answering anything but Yes clears the field and keeps person 15.
                    If CDbl(mskcdPessoa.Text) <> Val(snpPessoa("cdPessoa").Value) Then
                        If supFMsgBox("Este número de Contribuinte Global pertence a pessoa número " & snpPessoa("cdPessoa").Value & "." & Chr(10) & vbCrLf & Chr(13) & "Para consultar a pessoa número " & snpPessoa("cdPessoa").Value & " pressione [Sim]." & Chr(10) & vbCrLf & Chr(13) & "Para continuar na pessoa atual pressione [Não].", vbQuestion + vbYesNo, 0) <> vbYes Then
                            mskContrGlobal.Text = ""
                            Call snpPessoa.Close()
                            Call supVoltaCampo(mskContrGlobal)
                            Exit Sub
                        End If
                    End If
                End If

                ' The code field is enabled only long enough to write the owner's code and load
                ' that person, then locked again.
                mskcdPessoa.Enabled = True
                mskcdPessoa.Text = snpPessoa("cdPessoa").Value

                Call MostraDados()

                mskcdPessoa.Enabled = False
            End If

            Call snpPessoa.Close()

            Call supVoltaCampo(msknmPessoa)
        End If

        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Both the municipality and the street must be filled. They are passed to the lookup through
    ''' `glbItemSelect` as "municipality@street", for example "3550@120". The same variable then
    ''' carries the chosen segment back.
    ''' </summary>
    Private Sub msknrSegmento_ButtonClick(ByRef Index As Short)
        On Error GoTo Trata_Erro

        If Not supCampoPreenchido(mskcdMunicipio(Index)) Then Exit Sub
        If Not supCampoPreenchido(mskcdLogradouro(Index)) Then Exit Sub

        glbItemSelect = mskcdMunicipio(Index).Text & "@" &
                        mskcdLogradouro(Index).Text
        Call funConsultaTabela("PosicaoLogradouro")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            msknrSegmento(Index).Text = CStr(glbItemSelect)
            Call SendKeys("{Tab}", False)
        End If

        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub msknrSegmento_Leave(ByRef Index As Short)
        On Error GoTo Trata_Erro
        Dim rsPosLogra As DAORecordset
        Dim rsBairro As DAORecordset
        Dim rsTpLogradouro As DAORecordset

        If Not supValidaCampo(msknrSegmento(Index)) Then Exit Sub

        ' A street needs a municipality, and a municipality plus a street needs a segment. These
        ' guards run before any query.
        If mskcdLogradouro(Index).Text <> "" Then
            If Not supCampoPreenchido(mskcdMunicipio(Index)) Then Exit Sub
        End If

        If mskcdMunicipio(Index).Text <> "" And mskcdLogradouro(Index).Text <> "" Then
            If Not supCampoPreenchido(msknrSegmento(Index)) Then Exit Sub
        End If

        ' With no street, there is no segment to look up. Focus moves to the extra
        ' street-description field, but only if it is visible.
        If mskcdLogradouro(Index).Text = "" Then
            If CType(mskdsLogradouroExtra(Index), VB6UserControl).Visible = True Then Call supVoltaCampo(mskdsLogradouroExtra(Index))
            Exit Sub
        End If

        If msknrSegmento(Index).Text = "" Or CDbl(msknrSegmento(Index).Text) = 0 Then
            CType(lbldsSegmento(Index), VB6Label).Caption = ""
            CType(lblnmBairro(Index), VB6Label).Caption = ""
            CType(lblCep(Index), VB6Label).Caption = ""
        End If
        ' The query needs a nonzero municipality and a street code above 0; otherwise the sub ends
        ' with the labels as they stand. The three codes are joined into the SQL as typed.
        If CDbl(mskcdMunicipio(Index).Text) <> 0 Then
            If CDbl(mskcdLogradouro(Index).Text) > 0 Then
                glbSQL = "Select DsSegmento, cdTpLogradouro, CdBairro, cdCep "
                glbSQL = glbSQL & "from PosicaoLogradouro where "
                glbSQL = glbSQL & "cdMunicipio = " & mskcdMunicipio(Index).Text
                glbSQL = glbSQL & " AND cdLogradouro = " & mskcdLogradouro(Index).Text
                glbSQL = glbSQL & " AND nrSegmento = " & msknrSegmento(Index).Text
            Else
                Exit Sub
            End If

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rsPosLogra) Then Exit Sub

            If Not rsPosLogra.EOF Then
                CType(lbldsSegmento(Index), VB6Label).Caption = If(rsPosLogra("DsSegmento").Value <> "", Trim(CStr(rsPosLogra("DsSegmento").Value)), "")
                ' The CEP is shown with the mask "#####-###", so 12345678 appears as 12345-678.
                CType(lblCep(Index), VB6Label).Caption = VB6Methods.Format6(rsPosLogra("cdCep").Value, "#####-###", 0, 0)

                glbSQL = "Select naTpLogradouro from TipoLogradouro where cdTpLogradouro = " & rsPosLogra("cdTpLogradouro").Value
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rsTpLogradouro) Then Exit Sub
                ' An unknown street type gives an empty prefix. The street description then starts
                ' with a space before `loclblLogradouro`.
                loclblTpLogradouro = If(rsTpLogradouro.EOF, "", rsTpLogradouro("naTpLogradouro").Value)

                mskcdLogradouro(Index).Description = loclblTpLogradouro & " " & loclblLogradouro

                glbSQL = "Select nmBairro " & "From Bairro " & "where cdMunicipio = " & mskcdMunicipio(Index).Text
                glbSQL = glbSQL & " AND cdBairro = " & rsPosLogra("cdBairro").Value

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rsBairro) Then Exit Sub
                ' A neighbourhood code with no `Bairro` row shows the text "Bairro não cadastrado"
                ' instead of leaving the label blank.
                CType(lblnmBairro(Index), VB6Label).Caption = If(rsBairro.EOF, "Bairro não cadastrado", rsBairro("nmBairro").Value)
                Call rsTpLogradouro.Close()
                Call rsBairro.Close()
                Call rsPosLogra.Close()
                ' All three recordsets are closed before this exit. Only the not-found branch
                ' below reaches the message.
                Exit Sub
            Else
                Call rsPosLogra.Close()
                Call supSMsgBox("Segmento não cadastrado!", 48)
                Call supVoltaCampo(msknrSegmento(Index))
            End If
        End If

        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' The CNPJ must pass `supValidaCGC` before the duplicate check. An invalid number returns
    ''' focus and skips the database search.
    ''' </summary>
    Private Sub msknrCNPJ_Leave() Handles msknrCNPJ.Leave
        On Error GoTo Trata_Erro
        If Not supValidaCampo(msknrCNPJ) Then Exit Sub

        If msknrCNPJ.Text <> "" Then
            If Not supValidaCGC(msknrCNPJ) Then
                Call supSMsgBox("Número do CNPJ inválido!", 48)
                Call supVoltaCampo(msknrCNPJ)
                Exit Sub
            End If

            ' For a new person with no code, `Val` gives 0, so the search excludes only `cdPessoa`
            ' 0.
            If funCPFCNPJDuplicado(CInt(Val(mskcdPessoa.Text)), Val(msknrCNPJ.Text), "CNPJ") Then
                Call supVoltaCampo(msknrCNPJ)
            End If
        End If

        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub


    ''' <summary>
    ''' Returns True only when another person, with a different `cdPessoa`, already has this number;
    ''' it also shows that person's code and name. A zero number or a failed query returns False.
    ''' The SQL is built from numbers only.
    ''' </summary>
    Private Function funCPFCNPJDuplicado(parcdPessoa As Integer, parCPFCNPJ As Double, parTipoValor As String) As Boolean
        Dim rsCPFCNPJ As DAORecordset

        funCPFCNPJDuplicado = False

        If Val(parCPFCNPJ) <> 0 Then
            glbSQL = "SELECT cdPessoa,nmPessoa FROM PESSOA WHERE nrCnpjCPF = " & Val(parCPFCNPJ)
            glbSQL = glbSQL & " And cdPessoa <> " & Val(parcdPessoa)

            ' `Not` on a successful result gives False, and False compared with 0 is True under
            ' `Option Strict Off`. So this branch runs only when the recordset was created.
            If (Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rsCPFCNPJ)) = 0 Then
                If Not rsCPFCNPJ.EOF Then
                    Call supSMsgBox("Existe outra pessoa cadastrada com este número de " & parTipoValor & ". " & Chr(10) & "Pessoa: " & rsCPFCNPJ("cdPessoa").Value & "/" & rsCPFCNPJ("nmPessoa").Value, 48)
                    funCPFCNPJDuplicado = True
                End If
                Call rsCPFCNPJ.Close()
            End If
        End If
    End Function

    ''' <summary>
    ''' Works like the CNPJ check, with `supValidaCPF`. Here the duplicate check sits in the `Else`
    ''' branch, so it runs only for a valid CPF.
    ''' </summary>
    Private Sub msknrCPF_Leave() Handles msknrCPF.Leave
        On Error GoTo Trata_Erro
        If Not supValidaCampo(msknrCPF) Then Exit Sub

        If msknrCPF.Text <> "" Then
            If Not supValidaCPF(msknrCPF) Then
                Call supSMsgBox("Número do CPF inválido!", 48)
                Call supVoltaCampo(msknrCPF)
            Else
                If funCPFCNPJDuplicado(CInt(Val(mskcdPessoa.Text)), Val(msknrCPF.Text), "CPF") Then
                    Call supVoltaCampo(msknrCPF)
                End If
            End If
        End If

        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Both branches are empty, so only whatever `supValidaCampo` itself does takes effect; its
    ''' result leads nowhere.
    ''' </summary>
    Private Sub msknrZona_Leave() Handles msknrZona.Leave
        On Error GoTo Trata_Erro
        If supValidaCampo(msknrZona) Then
        Else
        End If

        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub msksgEstadoNaturalidade_ButtonClick() Handles msksgEstadoNaturalidade.ButtonClick
        On Error GoTo Trata_Erro
        ' The hourglass shows while the lookup runs and is reset on both exit paths.
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        Call funConsultaTabela("UnidadeFederacao")
        ' Focus goes back to the state field before the result is written, so the Tab that follows
        ' moves on from that field.
        Call supVoltaCampo(msksgEstadoNaturalidade)

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            msksgEstadoNaturalidade.Text = CStr(glbItemSelect)
            Call SendKeys("{TAB}", False)
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub msksgEstadoNaturalidade_KeyPress(ByRef KeyAscii As Short) Handles msksgEstadoNaturalidade.KeyPress
        On Error GoTo Trata_Erro
        ' Codes of 8 or below, such as Backspace, pass unchanged. Every other key is upper-cased
        ' and kept only if it is a letter A–Z. For example, "b" becomes "B", while "1", Tab (9),
        ' Enter (13) and accented letters beep and are dropped by setting `KeyAscii` to 0.
        If KeyAscii > 8 Then
            KeyAscii = Asc(UCase(VB6VariantMethods.Chr6(KeyAscii)))
            If InStr("AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz", VB6VariantMethods.Chr6(KeyAscii)) = 0 Then
                Call Beep()
                KeyAscii = 0
            End If
        End If

        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

End Class
