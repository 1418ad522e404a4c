' Builds the SQL INSERT for a new Pessoa row, checks the three address blocks, and handles focus
' and copying between those blocks. subIncluirPessoas reads the form controls and leaves the
' finished statement in the shared glbSQL string, using funNumeroSQL for numeric columns.
' funVerificaEnderPreenchido walks the address control arrays at index 0 (correspondence), 1
' (residential) and 2 (commercial), using the shared glfContador and locIndex variables. The copy
' and cancel handlers fill one block from another, hide that block's panCopiaDados overlay and
' re-enable its frame. Most handlers reset the mouse pointer and pass errors to supVerificaErro,
' which picks between retry, clearing the form or giving up.
Imports IXRORA.Controlador
Imports IXRORA.Dominio
Imports LannoLia.modTALMERIA
Imports TorravoUtils.modFuncoesGlobaisUtil
Imports VBLibrary
Imports VisualBasic6_Support
Partial Friend Class frmPessoa
    Inherits PrilaLio.SUForm

    '---------------------------------------------------------------------
    ' FORM TYPE : CADASTRO
    ' NOME      : CADASTRO DE PESSOAS DE LIGAÇÃO
    ' COMENTÁRIO: CADASTRO DE FORMA GERAL DE PESSOA DE LIGAÇÃO, ONDE PODE
    ' SER INCLUIDA,EXCLUIDA,CONSULTADA OU ALTERAR. FOI USADA A TABELA
    ' DE PESSOAS DE LIGAÇÂO PARCIALMENTE OU TOTALMENTE.
    ' OBS : ERROS TRATADOS EM TODAS OPERAÇÕES DE BANCO DE DADOS.
    '---------------------------------------------------------------------

    Public Sub subIncluirPessoas()


        ' Values are matched to columns by position only, so the column list and the VALUES list
        ' must stay in the same order, with 28 entries each.
        glbSQL = "INSERT INTO Pessoa ("

        glbSQL = glbSQL & "cdPessoa, "
        glbSQL = glbSQL & "nrContribuinteGlobal, "
        glbSQL = glbSQL & "nmPessoa, "
        glbSQL = glbSQL & "naPessoa, "
        glbSQL = glbSQL & "inNaturezaJuridica, "
        glbSQL = glbSQL & "nrCnpjCpf, "
        glbSQL = glbSQL & "nridentidade, "
        glbSQL = glbSQL & "nmOrgaoIdentidade, "
        glbSQL = glbSQL & "sgEstadoIdentidade, "
        glbSQL = glbSQL & "nrCarteiraProf, "
        glbSQL = glbSQL & "nrSerieCarteiraProf, "
        glbSQL = glbSQL & "dtExpedicaoCarteiraProf, "
        glbSQL = glbSQL & "nrPis, "
        glbSQL = glbSQL & "dtCadastroPisPasep, "
        glbSQL = glbSQL & "nrTituloEleitoral, "
        glbSQL = glbSQL & "nrZonaEleitoral, "
        glbSQL = glbSQL & "nrSecaoEleitoral, "
        glbSQL = glbSQL & "cdEstadoCivil, "
        glbSQL = glbSQL & "cdNacionalidade, "
        glbSQL = glbSQL & "sgEstadoNaturalidade, "
        glbSQL = glbSQL & "inSexo, "
        glbSQL = glbSQL & "dtNascimento, "
        glbSQL = glbSQL & "nmMae, "
        glbSQL = glbSQL & "nmPai, "
        glbSQL = glbSQL & "dtUltimaAtualizacao, "
        glbSQL = glbSQL & "nrInscricaoEstadual, "
        glbSQL = glbSQL & "inJuiz, "
        glbSQL = glbSQL & "inDeficienteFisico) "

        glbSQL = glbSQL & "VALUES ("

        ' The code has no empty check, so an empty or non-numeric code raises error 13 from
        ' funNumeroSQL instead of writing Null.
        glbSQL = glbSQL & funNumeroSQL(mskcdPessoa.Text)
        ' The optional text pattern is: empty text becomes an unquoted Null, and any other text
        ' goes through supDuplicaAspas and is wrapped in double quotes. IIf evaluates both
        ' branches, which is harmless here because both are plain string expressions.
        glbSQL = glbSQL & ", " & IIf(mskContrGlobal.Text = "", "Null", """" & supDuplicaAspas(mskContrGlobal.Text) & """")
        glbSQL = glbSQL & ", """ & supDuplicaAspas(Trim(msknmPessoa.Text)) & """"
        glbSQL = glbSQL & ", """ & supDuplicaAspas(Trim(msknaPessoa.Text)) & """"
        ' A natural person (F) fills the personal columns. A legal entity (J) in the Else branch
        ' writes Null into those same positions.
        If optFisica.Value = True Then
            glbSQL = glbSQL & ", ""F"""

            ' This uses If() rather than IIf() because If() short-circuits. funNumeroSQL runs only
            ' when there is text, whereas IIf would call funNumeroSQL("") and raise error 13 even
            ' for a blank field.
            glbSQL = glbSQL & ", " & If(msknrCPF.Text = "", "Null", funNumeroSQL(msknrCPF.Text))
            glbSQL = glbSQL & ", " & IIf(msknrIdentidade.Text = "", "Null", """" & supDuplicaAspas(Trim(msknrIdentidade.Text)) & """")
            glbSQL = glbSQL & ", " & IIf(msknmOrgaoIdentidade.Text = "", "Null", """" & supDuplicaAspas(Trim(msknmOrgaoIdentidade.Text)) & """")
            glbSQL = glbSQL & ", " & IIf(msksgIdentidade.Text = "", "Null", """" & supDuplicaAspas(Trim(msksgIdentidade.Text)) & """")
            glbSQL = glbSQL & ", " & IIf(msknrCartProfissional.Text = "", "Null", """" & supDuplicaAspas(Trim(msknrCartProfissional.Text)) & """")
            glbSQL = glbSQL & ", " & IIf(msknrSerieCartProfissional.Text = "", "Null", """" & supDuplicaAspas(Trim(msknrSerieCartProfissional.Text)) & """")
            ' Dates are written as #...# literals in month/day/year order, whatever order the
            ' field was typed in.
            glbSQL = glbSQL & ", " & IIf(Me.mskdtCartProfissional.Text = "", "Null", "#" & VB6Methods.Format6(mskdtCartProfissional.Text, "MM/DD/YYYY", 0, 0) & "# ")
            glbSQL = glbSQL & ", " & If(msknrPIS.Text = "", "Null", funNumeroSQL(msknrPIS.Text))
            glbSQL = glbSQL & ", " & IIf(Me.mskdtCadastroPIS.Text = "", "Null", "#" & VB6Methods.Format6(mskdtCadastroPIS.Text, "MM/DD/YYYY", 0, 0) & "# ")
            glbSQL = glbSQL & ", " & If(msknrTitulo.Text = "", "Null", funNumeroSQL(msknrTitulo.Text))
            glbSQL = glbSQL & ", " & If(msknrZona.Text = "", "Null", funNumeroSQL(msknrZona.Text))
            glbSQL = glbSQL & ", " & If(msknrSecao.Text = "", "Null", funNumeroSQL(msknrSecao.Text))
            ' The combo's list index is stored directly as the civil status code 1 to 6.
            If cmbEstadoCivil.ListIndex = 1 Then
                glbSQL = glbSQL & ", " & 1
            ElseIf cmbEstadoCivil.ListIndex = 2 Then
                glbSQL = glbSQL & ", " & 2
            ElseIf cmbEstadoCivil.ListIndex = 3 Then
                glbSQL = glbSQL & ", " & 3
            ElseIf cmbEstadoCivil.ListIndex = 4 Then
                glbSQL = glbSQL & ", " & 4
            ElseIf cmbEstadoCivil.ListIndex = 5 Then
                glbSQL = glbSQL & ", " & 5
            ElseIf cmbEstadoCivil.ListIndex = 6 Then
                glbSQL = glbSQL & ", " & 6
            End If
            ' Index 1 or 2 is stored as is. Any other index, including 0 or no selection (-1), is
            ' stored as 3.
            If cmbNacionalidade.ListIndex = 1 Then
                glbSQL = glbSQL & ", " & 1
            ElseIf cmbNacionalidade.ListIndex = 2 Then
                glbSQL = glbSQL & ", " & 2
            Else
                glbSQL = glbSQL & ", " & 3
            End If
            glbSQL = glbSQL & ", """ & supDuplicaAspas(msksgEstadoNaturalidade.Text) & """"

            ' Index 1 gives M and index 2 gives F. Any other index, including no selection, gives
            ' N.
            If cmbSexo.ListIndex = 1 Then

                glbSQL = glbSQL & ", ""M"""

            ElseIf cmbSexo.ListIndex = 2 Then

                glbSQL = glbSQL & ", ""F"""
            Else

                glbSQL = glbSQL & ", ""N"""

            End If
            glbSQL = glbSQL & ", " & IIf(Me.mskdtNascimento.Text = "", "Null", "#" & VB6Methods.Format6(mskdtNascimento.Text, "MM/DD/YYYY", 0, 0) & "# ")
            glbSQL = glbSQL & ", " & IIf(msknmMae.Text = "", "Null", """" & supDuplicaAspas(Trim(msknmMae.Text)) & """")
            glbSQL = glbSQL & ", " & IIf(msknmPai.Text = "", "Null", """" & supDuplicaAspas(Trim(msknmPai.Text)) & """")
            ' dtUltimaAtualizacao gets today's date. The format keeps only month, day and year, so
            ' the time of day is dropped.
            glbSQL = glbSQL & ",#" & VB6Methods.Format6(Now, "MM/DD/YYYY", 0, 0) & "# "
            ' nrInscricaoEstadual is always Null for a natural person.
            glbSQL = glbSQL & ", Null"

            ' The check compares the displayed text, so anything other than exactly "Sim",
            ' including blank, is stored as N.
            If cmbJuiz.Text = "Sim" Then
                glbSQL = glbSQL & ", ""S"""
            Else
                glbSQL = glbSQL & ", ""N"""
            End If
            ' The mapping is: blank gives NULL, "Não" gives 1, "Sim" gives 2, and any other text
            ' gives 0.
            If cmbDefienteFisico.Text = vbNullString Then
                glbSQL = glbSQL & ",NULL"
            ElseIf cmbDefienteFisico.Text = "Não" Then
                glbSQL = glbSQL & ",1"
            ElseIf cmbDefienteFisico.Text = "Sim" Then
                glbSQL = glbSQL & ",2"
            Else
                glbSQL = glbSQL & ",0"
            End If
            glbSQL = glbSQL & " )"
        Else
            ' J fills inNaturezaJuridica and the CNPJ fills nrCnpjCpf. The 15 Nulls that follow
            ' cover the columns nridentidade through inSexo (positions 7 to 21).
            glbSQL = glbSQL & ", ""J"""
            glbSQL = glbSQL & ", " & If(msknrCNPJ.Text = "", "Null", funNumeroSQL(msknrCNPJ.Text))
            glbSQL = glbSQL & ", Null"
            glbSQL = glbSQL & ", Null"
            glbSQL = glbSQL & ", Null"
            glbSQL = glbSQL & ", Null"
            glbSQL = glbSQL & ", Null"
            glbSQL = glbSQL & ", Null"
            glbSQL = glbSQL & ", Null"
            glbSQL = glbSQL & ", Null"
            glbSQL = glbSQL & ", Null"
            glbSQL = glbSQL & ", Null"
            glbSQL = glbSQL & ", Null"
            glbSQL = glbSQL & ", Null"
            glbSQL = glbSQL & ", Null"
            glbSQL = glbSQL & ", Null"
            glbSQL = glbSQL & ", Null"
            ' This value lands in position 22, the dtNascimento column, so a legal entity's
            ' opening date is stored there.
            glbSQL = glbSQL & ", " & IIf(Me.mskdtAbertura.Text = "", "Null", "#" & VB6Methods.Format6(mskdtAbertura.Text, "MM/DD/YYYY", 0, 0) & "# ")
            glbSQL = glbSQL & ", Null"
            glbSQL = glbSQL & ", Null"
            glbSQL = glbSQL & ",#" & VB6Methods.Format6(Now, "MM/DD/YYYY", 0, 0) & "# "
            ' The state registration is always quoted, so a blank field is stored as an empty
            ' string rather than Null.
            glbSQL = glbSQL & ", """ & supDuplicaAspas(Trim(mskinscEstadual.Text)) & """"
            glbSQL = glbSQL & ", Null"
            glbSQL = glbSQL & ", Null"
            glbSQL = glbSQL & " )"
        End If

    End Sub

    ''' <summary>
    ''' Parses integer text with NumberStyles.Integer in the invariant culture, which allows
    ''' surrounding spaces and a leading sign but no separators. For example, " 0042 " gives "42"
    ''' and "-5" gives "-5". Text with dots, dashes, commas or letters (for example "12.345") fails.
    ''' </summary>
    Private Function funNumeroSQL(ByVal texto As String) As String
        Dim valor As Decimal
        If Not Decimal.TryParse(Trim(texto), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, valor) Then
            ' Error 13 is raised through Err, so it goes to the caller's On Error handler if one
            ' is active. subIncluirPessoas has no handler, so the error passes on to whoever
            ' called it.
            Err.Raise(13)
        End If
        ' Formatting with the invariant culture and no grouping gives plain digits that are safe
        ' to splice into the SQL text.
        Return valor.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function
    '---------------------------------------------------------------------
    ' INICIO DA FUNÇÃO
    ' FUN : fun_Verifica_Endereco_Preenchido
    ' PROP : VERIFICA SE OS CAMPOS DE ENDEREÇO(CORRESPONDENCIA,RESIDENCIAL,COMERCIAL)
    ' FORAM PREENCHIDOS CORRETAMENTE. SE OS CAMPOS DE LOGRADOURO FORAM
    ' MARCADOS (SIM),OS CAMPOS ENDEREÇO ABAIXO DEVEM ESTAR PREENCHIDOS
    ' VOLTA : TRUE ==>> SE TODOS OS CAMPOS FOREM PREENCHIDOS CORRETAMENTE
    ' FALSE ==>> SE ALGUMA COISA NÃO FOR PREENCHIDA CORRETAMENTE
    '---------------------------------------------------------------------
    Public Function funVerificaEnderPreenchido() As Boolean
        ' Returns True only when every started address block has its required fields and the
        ' correspondence block has a municipality code.
        On Error GoTo Trata_Erro

        ' The function starts as False, so every early Exit Function and every handled error path
        ' returns False.
        funVerificaEnderPreenchido = False

        locItem = 0
        ' glfContador is shared and is overwritten here with 2, the upper bound that covers blocks
        ' 0, 1 and 2.
        glfContador = 2
        For locIndex = 0 To glfContador
            locItem = 1 + locIndex
            ' A block is checked only when at least one of these 13 fields has text, so blocks the
            ' user never touched are skipped.
            If mskcdMunicipio(locIndex).Text <> "" Or _
            mskdsComplemento(locIndex).Text <> "" Or _
            msknrImovel(locIndex).Text <> "" Or _
            msknrTelResidencial(locIndex).Text <> "" Or _
            msknrCel(locIndex).Text <> "" Or _
            msknrTelComercial(locIndex).Text <> "" Or _
            msknrFax(locIndex).Text <> "" Or _
            mskdsEmail(locIndex).Text <> "" Or _
            mskdsBairroExtra(locIndex).Text <> "" Or _
            mskdsLogradouroExtra(locIndex).Text <> "" Or _
            mskcdCep(locIndex).Text <> "" Or _
            mskcdLogradouro(locIndex).Text <> "" Or _
            msknrSegmento(locIndex).Text <> "" Then
                ' The first failed check exits at once with False, so later fields and later
                ' blocks are not examined.
                If Not supCampoPreenchido(mskcdMunicipio(locIndex)) Then
                    Exit Function
                End If
                ' A Tag of True means coded-street mode, which requires the street code and
                ' segment. Any other value means free-text mode, which requires street text,
                ' neighbourhood and CEP.
                If panLogradouro(locIndex).Tag = True Then
                    If Not supCampoPreenchido(mskcdLogradouro(locIndex)) Then
                        Exit Function
                    End If
                    If Not supCampoPreenchido(msknrSegmento(locIndex)) Then
                        Exit Function
                    End If
                Else
                    If Not supCampoPreenchido(mskdsLogradouroExtra(locIndex)) Then
                        Exit Function
                    End If
                    If Not supCampoPreenchido(mskdsBairroExtra(locIndex)) Then
                        Exit Function
                    End If
                    If Not supCampoPreenchido(mskcdCep(locIndex)) Then
                        Exit Function
                    End If
                End If
            End If
        Next locIndex
        ' This check applies even when the loop skipped block 0 as untouched. Val("") and Val of
        ' non-numeric text both give 0, so both fail here. The code then brings the address tabs
        ' forward and moves focus to the field.
        If Val(mskcdMunicipio(0).Text) = 0 Then
            Call supSMsgBox("É obrigatório informar o endereço de correspondência.", vbExclamation + vbOKOnly)
            tabEndereco.Tab = 0
            tabPessoa.Tab = 1
            Call supVoltaCampo(mskcdMunicipio(0))
            Exit Function
        End If

        funVerificaEnderPreenchido = True

        Exit Function

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' A result of 1 resumes at the failing statement. A result of 2 clears the form. Any other
        ' result leaves the function, which still returns False.
        Select Case supVerificaErro(Err)
        Case 1
            Resume
        Case 2
            Call supLimpaForm(Me)
        End Select

    End Function
    '---------------------------------------------------------------------
    ' FIM DA FUNÇÃO
    '---------------------------------------------------------------------
    Private Sub chkProcurador_Enter() Handles chkProcurador.Enter
        ' Switches to tab 0 so the focused control is on the visible page.
        tabPessoa.Tab = 0
    End Sub


    Private Sub chkProcurador_Leave() Handles chkProcurador.Leave
        ' Hands the checkbox to supValidaCampo when focus leaves it.
        Call supValidaCampo(chkProcurador)
    End Sub

    Private Sub cmbEstadoCivil_Enter() Handles cmbEstadoCivil.Enter
        On Error GoTo Trata_Erro
        ' Same page switch as the other Enter handlers, with the standard error routing.
        tabPessoa.Tab = 0
        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
        Case 1
            Resume
        Case 2
            Call supLimpaForm(Me)
        End Select

    End Sub
    Private Sub cmbJuiz_Enter() Handles cmbJuiz.Enter
        On Error GoTo Trata_Erro
        ' Brings tab 0 forward on entry, like the other personal-data combos.
        tabPessoa.Tab = 0
        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
        Case 1
            Resume
        Case 2
            Call supLimpaForm(Me)
        End Select
    End Sub


    Private Sub cmbJuiz_Leave() Handles cmbJuiz.Leave
        ' Hands the combo to supValidaCampo when focus leaves it.
        Call supValidaCampo(cmbJuiz)
    End Sub

    Private Sub cmbNacionalidade_Enter() Handles cmbNacionalidade.Enter
        On Error GoTo Trata_Erro
        ' Same tab 0 switch on entry.
        tabPessoa.Tab = 0
        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
        Case 1
            Resume
        Case 2
            Call supLimpaForm(Me)
        End Select

    End Sub

    Private Sub cmbSexo_Enter() Handles cmbSexo.Enter
        On Error GoTo Trata_Erro
        ' Same tab 0 switch on entry.
        tabPessoa.Tab = 0
        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
        Case 1
            Resume
        Case 2
            Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub cmdCancelaCopia_Click(ByRef Index As Short)
        ' Cancelling hides block Index's copy overlay and re-enables its frame. Index 0, 1 and 2
        ' map to the correspondence, residential and commercial frames, and any other index leaves
        ' all frames unchanged.
        panCopiaDados(Index).Visible = False
        If Index = 0 Then
            fraCorrespondencia.Enabled = True
        ElseIf Index = 1 Then
            fraResidencial.Enabled = True
        ElseIf Index = 2 Then
            fraComercial.Enabled = True
        End If
    End Sub
    Private Sub cmdCopiaComercial_Click(ByRef Index As Short)
        On Error GoTo Trata_Erro

        ' Copies the commercial block (2) into block Index. The street code is copied first
        ' because whether it is empty decides the panel: empty shows the free-text panel and hides
        ' the coded one.
        mskcdLogradouro(Index).Text = mskcdLogradouro(2).Text
        If mskcdLogradouro(Index).Text = "" Then
            panLocalExtra(Index).Visible = True
            panLogradouro(Index).Visible = False
        Else
            panLocalExtra(Index).Visible = False
            panLogradouro(Index).Visible = True
        End If
        mskcdMunicipio(Index).Text = mskcdMunicipio(2).Text
        mskdsComplemento(Index).Text = mskdsComplemento(2).Text
        msknrImovel(Index).Text = msknrImovel(2).Text
        ' msknrImovelExtra is assigned twice. The later assignment wins, so the target ends up
        ' with the source's msknrImovelExtra, not its msknrImovel.
        msknrImovelExtra(Index).Text = msknrImovel(2).Text
        msknrTelResidencial(Index).Text = msknrTelResidencial(2).Text
        msknrCel(Index).Text = msknrCel(2).Text
        msknrTelComercial(Index).Text = msknrTelComercial(2).Text
        msknrFax(Index).Text = msknrFax(2).Text
        mskdsEmail(Index).Text = mskdsEmail(2).Text
        mskdsBairroExtra(Index).Text = mskdsBairroExtra(2).Text
        mskdsLogradouroExtra(Index).Text = mskdsLogradouroExtra(2).Text
        msknrImovelExtra(Index).Text = msknrImovelExtra(2).Text
        mskcdCep(Index).Text = mskcdCep(2).Text
        msknrSegmento(Index).Text = msknrSegmento(2).Text
        ' Captions and Description values are copied as well, so the target shows the same
        ' looked-up names as the source.
        lblnmBairro(Index).Caption = lblnmBairro(2).Caption
        mskcdMunicipio(Index).Description = mskcdMunicipio(2).Description
        mskcdLogradouro(Index).Description = mskcdLogradouro(2).Description
        lbldsSegmento(Index).Caption = lbldsSegmento(2).Caption
        lblCep(Index).Caption = lblCep(2).Caption
        ' Closing works as in cmdCancelaCopia_Click: the overlay is hidden and the target frame
        ' re-enabled.
        panCopiaDados(Index).Visible = False
        If Index = 0 Then
            fraCorrespondencia.Enabled = True
        ElseIf Index = 1 Then
            fraResidencial.Enabled = True
        ElseIf Index = 2 Then
            fraComercial.Enabled = True
        End If
        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
        Case 1
            Resume
        Case 2
            Call supLimpaForm(Me)
        End Select

    End Sub
    ''' <summary>
    ''' Same copy as the commercial version, but the source is the correspondence block (0). The
    ''' street code is copied both here and again later, which gives the same value both times.
    ''' </summary>
    Private Sub cmdCopiaCorrespondencia_Click(ByRef Index As Short)
        On Error GoTo Trata_Erro

        mskcdLogradouro(Index).Text = mskcdLogradouro(0).Text
        If mskcdLogradouro(Index).Text = "" Then
            panLocalExtra(Index).Visible = True
            panLogradouro(Index).Visible = False
        Else
            panLocalExtra(Index).Visible = False
            panLogradouro(Index).Visible = True
        End If
        mskcdMunicipio(Index).Text = mskcdMunicipio(0).Text
        mskdsComplemento(Index).Text = mskdsComplemento(0).Text
        msknrImovel(Index).Text = msknrImovel(0).Text
        msknrImovelExtra(Index).Text = msknrImovel(0).Text
        msknrTelResidencial(Index).Text = msknrTelResidencial(0).Text
        msknrCel(Index).Text = msknrCel(0).Text
        msknrTelComercial(Index).Text = msknrTelComercial(0).Text
        msknrFax(Index).Text = msknrFax(0).Text
        mskdsEmail(Index).Text = mskdsEmail(0).Text
        mskdsBairroExtra(Index).Text = mskdsBairroExtra(0).Text
        mskdsLogradouroExtra(Index).Text = mskdsLogradouroExtra(0).Text
        ' As in the commercial copy, this overwrites the earlier assignment from msknrImovel.
        msknrImovelExtra(Index).Text = msknrImovelExtra(0).Text
        mskcdCep(Index).Text = mskcdCep(0).Text
        mskcdLogradouro(Index).Text = mskcdLogradouro(0).Text
        msknrSegmento(Index).Text = msknrSegmento(0).Text
        lblnmBairro(Index).Caption = lblnmBairro(0).Caption
        mskcdMunicipio(Index).Description = mskcdMunicipio(0).Description
        mskcdLogradouro(Index).Description = mskcdLogradouro(0).Description
        lbldsSegmento(Index).Caption = lbldsSegmento(0).Caption
        lblCep(Index).Caption = lblCep(0).Caption
        ' The overlay is hidden and the target frame re-enabled only after every field is copied.
        ' An error that is not resumed leaves the frame disabled.
        panCopiaDados(Index).Visible = False
        If Index = 0 Then
            fraCorrespondencia.Enabled = True
        ElseIf Index = 1 Then
            fraResidencial.Enabled = True
        ElseIf Index = 2 Then
            fraComercial.Enabled = True
        End If
        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
        Case 1
            Resume
        Case 2
            Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Same copy again, with the residential block (1) as the source.
    ''' </summary>
    Private Sub cmdCopiaResidencial_Click(ByRef Index As Short)
        On Error GoTo Trata_Erro

        mskcdLogradouro(Index).Text = mskcdLogradouro(1).Text
        If mskcdLogradouro(Index).Text = "" Then
            panLocalExtra(Index).Visible = True
            panLogradouro(Index).Visible = False
        Else
            panLocalExtra(Index).Visible = False
            panLogradouro(Index).Visible = True
        End If
        mskcdMunicipio(Index).Text = mskcdMunicipio(1).Text
        mskdsComplemento(Index).Text = mskdsComplemento(1).Text
        msknrImovel(Index).Text = msknrImovel(1).Text
        msknrImovelExtra(Index).Text = msknrImovel(1).Text
        msknrTelResidencial(Index).Text = msknrTelResidencial(1).Text
        msknrCel(Index).Text = msknrCel(1).Text
        msknrTelComercial(Index).Text = msknrTelComercial(1).Text
        msknrFax(Index).Text = msknrFax(1).Text
        mskdsEmail(Index).Text = mskdsEmail(1).Text
        mskdsBairroExtra(Index).Text = mskdsBairroExtra(1).Text
        mskdsLogradouroExtra(Index).Text = mskdsLogradouroExtra(1).Text
        ' This overwrites the earlier assignment, so the extra number comes from the source's
        ' msknrImovelExtra.
        msknrImovelExtra(Index).Text = msknrImovelExtra(1).Text
        mskcdCep(Index).Text = mskcdCep(1).Text
        msknrSegmento(Index).Text = msknrSegmento(1).Text
        lblnmBairro(Index).Caption = lblnmBairro(1).Caption
        mskcdMunicipio(Index).Description = mskcdMunicipio(1).Description
        mskcdLogradouro(Index).Description = mskcdLogradouro(1).Description
        lbldsSegmento(Index).Caption = lbldsSegmento(1).Caption
        lblCep(Index).Caption = lblCep(1).Caption
        ' Hides the overlay and re-enables the target frame, as in the other copy handlers.
        panCopiaDados(Index).Visible = False
        If Index = 0 Then
            fraCorrespondencia.Enabled = True
        ElseIf Index = 1 Then
            fraResidencial.Enabled = True
        ElseIf Index = 2 Then
            fraComercial.Enabled = True
        End If
        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
        Case 1
            Resume
        Case 2
            Call supLimpaForm(Me)
        End Select
    End Sub

End Class
