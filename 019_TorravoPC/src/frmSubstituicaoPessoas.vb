' Lets a user pick a leaving person and a staying person, by code or by CPF/CNPJ, and passes the
' pair to the person controller, whose effect the confirmation message describes as moving the
' leaving person's data and deleting that record. Both code fields share one lookup flow: on
' Leave, an input longer than 7 characters is resolved as a CPF/CNPJ into a person code, the
' person must exist, equal codes are rejected, and only then is the Grava button enabled. The
' Imprime button opens a panel whose OK button writes an XLS listing of persons whose CPF/CNPJ
' occurs more than once, either sorted by name or grouped by CPF/CNPJ. The report depends on
' form-level state (current row, header flag, current group) that cmdOK_Click sets before
' ImprimeCabecalho reads it, and report 6's stored title is switched for the run and switched back
' afterwards.
Option Explicit On

Imports IXRORA.Controlador
Imports TORRAVO.Utils
Imports LannoLia
Imports VBLibrary.VBRUN

Friend Class frmSubstituicaoPessoas

    ''' <summary>
    ''' Current worksheet row, passed as the row argument to every supXLS helper during report
    ''' generation; cmdOK_Click starts it at 2.
    ''' </summary>
    Private locLinha As Integer
    ''' <summary>
    ''' Holds the page index of the current row; compared with loctotPaginasFutur to decide whether
    ''' a page break is needed.
    ''' </summary>
    Private loctotPaginasAtual As Short
    ''' <summary>
    ''' Holds the page index the row will reach 9 rows later; a higher value than loctotPaginasAtual
    ''' means a break is due.
    ''' </summary>
    Private loctotPaginasFutur As Short

    ''' <summary>
    ''' Header state: 1 means the next ImprimeCabecalho prints the full title block, 2 means the
    ''' title was already printed and only a separator row is written.
    ''' </summary>
    Private locImprimiCabecalho As Short
    ''' <summary>
    ''' Formatted CPF/CNPJ of the group being printed in grouped mode; a change in this value
    ''' between rows starts a new group header.
    ''' </summary>
    Private locCNpjCPF As String

    ''' <summary>
    ''' Recordset used by both Leave handlers to resolve a CPF/CNPJ into a person code; each handler
    ''' closes it on every path after opening it.
    ''' </summary>
    Private snpPessoaCPFCNPJ As VBLibrary.DAORecordset

#Region " Classes "

    Private _controlador As IPessoaControlador = Nothing

    ''' <summary>
    ''' Creates a PessoaControlador on first read and reuses it after that; the setter lets another
    ''' IPessoaControlador be supplied before first use.
    ''' </summary>
    Private Property Controlador() As IPessoaControlador
        Get
            If _controlador Is Nothing Then
                _controlador = New PessoaControlador()
            End If

            Return _controlador
        End Get
        Set(ByVal value As IPessoaControlador)
            _controlador = value
        End Set
    End Property

    Private _controleProgresso As ControleProgresso = Nothing

    ''' <summary>
    ''' Created and added to the form's Controls only on first access, so the progress control
    ''' exists only once a substitution runs; later accesses reuse the same instance.
    ''' </summary>
    Private ReadOnly Property ControleProgresso() As ControleProgresso
        Get
            If _controleProgresso Is Nothing Then
                _controleProgresso = New ControleProgresso()
                Me.Controls.Add(_controleProgresso)
            End If
            Return _controleProgresso
        End Get
    End Property

#End Region
   
#Region "Metodos"

    ''' <summary>
    ''' Sets the name and main title of report 6 in ParametrosRelatorio: the substitution title when
    ''' parSubstitui is True, the general person list title otherwise. The result starts False and
    ''' is set True depending on the supCreateRecordset result.
    ''' </summary>
    Private Function FunMudaNomeRelatorio(parSubstitui As Boolean) As Boolean

        FunMudaNomeRelatorio = False
        glbSQL = "UPDATE ParametrosRelatorio SET "
        If parSubstitui = True Then
            glbSQL = glbSQL & "nmRelatorio = " & Chr(34) & "Substituição de Pessoas" & Chr(34)
            glbSQL = glbSQL & ", dsTituloPrincipal = " & Chr(34) & "Substituição de Pessoas" & Chr(34)
        Else
            glbSQL = glbSQL & "nmRelatorio = " & Chr(34) & "Relação de Pessoas" & Chr(34)
            glbSQL = glbSQL & ", dsTituloPrincipal = " & Chr(34) & "Relação de Pessoas" & Chr(34)
        End If
        ' The report code 6 is the same one cmdOK_Click passes to supXLSInicializaRelatorio, so
        ' both calls act on the same report.
        glbSQL = glbSQL + " WHERE cdRelatorio = " & 6
        If (Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, 4, glbPlataforma)) = 0 Then

            FunMudaNomeRelatorio = True

        End If

    End Function

#End Region

#Region "cmdCancela_Click"

    ''' <summary>
    ''' Reverses sbbButtonBar_Imprime: re-enables the button bar and both code fields and hides the
    ''' report options panel. Also called at the end of report generation and when no duplicates
    ''' exist.
    ''' </summary>
    Private Sub cmdCancela_Click() Handles cmdCancela.Click
        'cmdCancela -> Botão
        sbbButtonBar.Enabled = True
        mskCdPessoaSai.Enabled = True
        mskCdPessoaFica.Enabled = True
        panConsultaGeral.Visible = False
        supValidaCampo(mskCdPessoaSai)

    End Sub
#End Region

#Region "ImprimeCabecalho"

    ''' <summary>
    ''' Writes the header for a page or a CPF/CNPJ group at locLinha, including a page break when
    ''' fewer than 9 rows remain on the current page. Its output depends on the header state flag
    ''' and on which listing option is selected.
    ''' </summary>
    Sub ImprimeCabecalho()
        'ImprimeCabecalho -> Rotina Chamada
        Try

            ' Worked example with 50 rows per page: at row 45, Int(45/50)=0 and Int(54/50)=1, so a
            ' new page starts; at row 10 both give 0 and no break occurs.
            loctotPaginasAtual = Int(locLinha / glbnrLinhasPorPagina)
            loctotPaginasFutur = Int((locLinha + 9) / glbnrLinhasPorPagina)
            If (loctotPaginasFutur - loctotPaginasAtual) > 0 Then
                supXLSNovaPagina(locLinha)
                locImprimiCabecalho = 1
            End If

            ' In state 1 the mode label and title are printed, and the title is merged across
            ' columns 1–6. The flag then moves to 2, so later group headers on the same page print
            ' only a separator row.
            If locImprimiCabecalho = 1 Then
                If optListarPorNome.Value = True Then
                    supXLSImprimeCelula("Listar por Nome da Pessoa", locLinha, 1, "E", 12, 0, "", 0, 0, "", 0, "", False, 0)
                Else
                    supXLSImprimeCelula("Agrupar por CPF/CNPJ", locLinha, 1, "E", 12, 0, "", 0, 0, "", 0, "", False, 0)
                End If

                supXLSPulaLinha(2, locLinha)
                supXLSImprimeCelula("Substituição de Pessoas", locLinha, 1, "C", 10, 1, "", 0, 0, "", 0, "", False, 0)
                supXLSAgrupaCelulas(locLinha, 1, locLinha, 6, 0, False)

                supXLSPulaLinha(2, locLinha)
                locImprimiCabecalho = 2
            Else
                supXLSAgrupaCelulas(locLinha, 1, locLinha, 6, 0, False)
                supXLSPulaLinha(1, locLinha)
            End If

            If optAgruparporCPF.Value = True Then
                ' Formatted values of 15 or more characters are labelled "CNPJ:", shorter ones
                ' "CPF:"; a 14-character value gets "CPF:".
                supXLSImprimeCelula(If(VBLibrary.VB6Methods.Len6(locCNpjCPF) >= 15, "CNPJ:", "CPF:"), locLinha, 1, "D", 8, 1, "", 0, 0, "", 1, "", False, 0)
                supXLSImprimeCelula(locCNpjCPF, locLinha, 2, "E", 8, 0, "", 0, 0, "", 1, "", False, 0)
                supXLSPulaLinha(1, locLinha)
            End If


            supXLSImprimeCelula("Código", locLinha, 1, "C", 10, 1, "", 0, 0, "", 0, "", False, 0)
            supXLSImprimeCelula("Nome", locLinha, 2, "E", 10, 1, "", 0, 0, "", 0, "", False, 0)
            supXLSImprimeCelula("Identidade", locLinha, 3, "E", 10, 1, "", 0, 0, "", 0, "", False, 0)

            ' The name listing has an extra CNPJ/CPF column, so its header spans 5 grey-shaded
            ' columns. In the grouped listing the CPF/CNPJ is already in the group line, so 4
            ' columns are used.
            If optListarPorNome.Value = True Then
                supXLSImprimeCelula("CNPJ/CPF", locLinha, 4, "E", 10, 1, "", 0, 0, "", 0, "", False, 0)
                supXLSImprimeCelula("Nascimento/Abertura", locLinha, 5, "C", 10, 1, "", 0, 0, "", 0, "", False, 0)
                supXLSPintaCelulas(locLinha, 1, locLinha, 5, enuIndiceCores.CINZA_25, 0)
            Else
                supXLSImprimeCelula("Nascimento/Abertura", locLinha, 4, "C", 10, 1, "", 0, 0, "", 0, "", False, 0)
                supXLSPintaCelulas(locLinha, 1, locLinha, 4, enuIndiceCores.CINZA_25, 0)
            End If
            supXLSPulaLinha(1, locLinha)
        Catch objError As System.Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

#End Region

#Region "cmdOK_Click"

    ''' <summary>
    ''' Builds the duplicate CPF/CNPJ report from the selected option and writes it as an XLS
    ''' through the supXLS helpers. Every path after the report is renamed ends at Limpa_Variaveis,
    ''' which restores the title and the form.
    ''' </summary>
    Private Sub cmdOK_Click() Handles cmdOk.Click
        'cmdOK -> Botão
        Dim lclsnpRelatorio As VBLibrary.DAORecordset
        Dim locCabecRelatorio = ""
        On Error GoTo Trata_Erro

        ' The formatted column uses FUNFORMATACPFCNPJ mode 2 for natural persons
        ' (InNaturezaJuridica 'F') and mode 1 otherwise. COALESCE turns a null result into an
        ' empty string.
        glbSQL = "SELECT cdPessoa, naPessoa, nrIdentidade, DtNascimento, nrCnpjCPF, "
        glbSQL = glbSQL & " COALESCE((CASE WHEN Pessoa.InNaturezaJuridica = 'F' THEN dbo.FUNFORMATACPFCNPJ(nrCNPJCPF, 2) "
        glbSQL = glbSQL & " ELSE dbo.FUNFORMATACPFCNPJ(nrCNPJCPF, 1) END), '') AS nrCnpjCpfForm "
        glbSQL = glbSQL & " FROM Pessoa WHERE nrCnpjCPF IN "
        ' Keeps only persons whose nrCnpjCPF appears in more than one row of Pessoa.
        glbSQL = glbSQL & " ( SELECT nrCnpjCPF FROM Pessoa GROUP BY nrCnpjCPF HAVING count(*) > 1) "

        ' In grouped mode, ordering by nrCnpjCPF first keeps each CPF/CNPJ's rows consecutive,
        ' which the group-change test in the loop needs.
        If optListarPorNome.Value = True Then
            glbSQL = glbSQL & " ORDER BY naPessoa "
        Else
            glbSQL = glbSQL & " ORDER BY nrCnpjCPF, napessoa"
        End If

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, lclsnpRelatorio) Then

            GoTo Trata_Erro

        End If

        ' An empty result shows a message, clears and resets the form, and exits before the report
        ' title is changed, so no restore step is needed.
        If lclsnpRelatorio.EOF Then
            supSMsgBox("Não foram encontradas pessoas com CPF/CNPJ Duplicados.", vbExclamation)
            supLimpaForm(Me)
            VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
            lclsnpRelatorio.Close()
            cmdCancela_Click()
            Exit Sub

        Else

            VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbHourglass

        End If
        ' If the title switch fails, the method exits before any report is started.
        If FunMudaNomeRelatorio(True) = False Then

            lclsnpRelatorio.Close()
            VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub

        End If

        ' Starts the first data row at row 2.
        locLinha = 2

        ' Header tag string: version formatted as @@@.@@.@@, the prefecture name trimmed and
        ' uppercased, the user code padded to three digits with .XLS, and the current time,
        ' followed by fixed margin and orientation tags.
        locCabecRelatorio = "<@" & VBLibrary.VB6Methods.Format6(VERSAO_ATUAL, "@@@.@@.@@", 0, 0) & _
                            "@><@" & UCase(Trim(glbNmPrefeitura.Value)) & _
                            "@><@" & VBLibrary.VB6Methods.Format6(glbCdUsuario, "000", 0, 0) & ".XLS@><@" & _
                            VBLibrary.VB6Methods.Format6(Now, "hh:mm", 0, 0) & _
                            "@><ME:01,00><MD:01,00><MS:02,00><MI:05,00><CS:01,65><CI:00,00><ORIENT:1>"

        If glbIdImprimeLogoRelatorios Then
            locCabecRelatorio = locCabecRelatorio + "<LOGO>"

        End If

        'CdRelatorio fixo para o relatório: 6
        If Not supXLSInicializaRelatorio(6, locCabecRelatorio, False) Then

            cmdCancela_Click()
            lclsnpRelatorio.Close()

            GoTo Limpa_Variaveis

        End If

        ' Clears the shared header range globals before the rows are written.
        glbCabecLinIni = 0
        glbCabecColIni = 0
        glbCabecColFim = 0

        ' Forces the first ImprimeCabecalho call to print the full title block.
        locImprimiCabecalho = 1

        ' In name mode a single header is printed before the loop; in grouped mode the first group
        ' change inside the loop prints it.
        If optListarPorNome.Value = True Then
            ImprimeCabecalho()

        End If

        glbCabecLinFim = 0
        locCNpjCPF = ""

        Do While Not lclsnpRelatorio.EOF

            ' locCNpjCPF starts empty, so the first row's formatted value normally differs from it
            ' and opens the first group.
            If optAgruparporCPF.Value And locCNpjCPF <> lclsnpRelatorio!nrCnpjCpfForm.Value Then

                locCNpjCPF = lclsnpRelatorio!nrCnpjCpfForm.Value
                ImprimeCabecalho()

            End If

            supXLSImprimeCelula(lclsnpRelatorio!cdPessoa, locLinha, 1, "C", 8, 0, "", 0, 0, "", 1, "", False, 0)
            supXLSImprimeCelula(lclsnpRelatorio!naPessoa, locLinha, 2, "E", 8, 0, "", 0, 0, "", 1, "", False, 0)
            supXLSImprimeCelula(lclsnpRelatorio!nrIdentidade, locLinha, 3, "E", 8, 0, "", 0, 0, "", 1, "", False, 0)

            If optListarPorNome.Value = True Then
                supXLSImprimeCelula(lclsnpRelatorio!nrCnpjCpfForm, locLinha, 4, "E", 8, 0, "", 0, 0, "", 0, "", False, 0)
                supXLSImprimeCelula(VBLibrary.VB6Methods.Format6(lclsnpRelatorio!dtNascimento.Value, "DD/MM/YYYY", 0, 0), locLinha, 5, "C", 8, 0, "", 0, 0, "", 0, "", False, 0)
            Else
                supXLSImprimeCelula(VBLibrary.VB6Methods.Format6(lclsnpRelatorio!dtNascimento.Value, "DD/MM/YYYY", 0, 0), locLinha, 4, "C", 8, 0, "", 0, 0, "", 0, "", False, 0)
            End If

            supXLSPulaLinha(1, locLinha)

            ' Same look-ahead test as in ImprimeCabecalho: when the next 9 rows would cross a page
            ' boundary, a new page starts and the header is reprinted in full.
            loctotPaginasAtual = Int(locLinha / glbnrLinhasPorPagina)
            loctotPaginasFutur = Int((locLinha + 9) / glbnrLinhasPorPagina)
            If (loctotPaginasFutur - loctotPaginasAtual) > 0 Then

                supXLSNovaPagina(locLinha)

                locImprimiCabecalho = 1
                ImprimeCabecalho()

            End If

            If locImprimiCabecalho = 1 Then

                supXLSImprimeCelula("Substituição de Pessoas", locLinha, 1, "C", 10, 1, "", 0, 0, "", 0, "", False, 0)

                locImprimiCabecalho = 2

            End If

            lclsnpRelatorio.MoveNext()

        Loop

        lclsnpRelatorio.Close()

        ' Column widths follow the layout: columns 1–3 are shared, column 5 exists only in the
        ' name listing.
        supXLSAjustaColuna(1, 9)
        supXLSAjustaColuna(2, 31)
        supXLSAjustaColuna(3, 18)
        If optListarPorNome.Value = True Then
            supXLSAjustaColuna(4, 25)
            supXLSAjustaColuna(5, 25)
        Else
            supXLSAjustaColuna(4, 25)
        End If

        supXLSAjustaPagina(glbnrMargemEsquerda, glbnrMargemDireita, glbnrMargemSuperior, glbnrMargemInferior, glbnrMargemCabecSuperior, glbnrMargemCabecInferior, glbnrOrientacao, 75)

        supXLSFinalizaRelatorio(glbQuebraPagina, " Substituição de Pessoas", glbNmPrefeitura.Value, False, True)

' Reached after a normal finish, after a failed report start, and after an error through Resume.
' It restores the mouse pointer and the report's general title.
Limpa_Variaveis:
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault

        ' If the title cannot be restored, the method exits without resetting the panel or
        ' clearing the form.
        If FunMudaNomeRelatorio(False) = False Then

            Exit Sub

        End If

        cmdCancela_Click()
        supLimpaForm(Me)

        Exit Sub
' Shows the translated error, then resumes at Limpa_Variaveis so the title restore and form reset
' still run.
Trata_Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        Resume Limpa_Variaveis

    End Sub

#End Region

#Region "sbbButtonBar_Grava"

    ''' <summary>
    ''' Runs the substitution only after the checks pass in order: save permission, both codes
    ''' filled, user confirmation, and button authorization. Answering No clears the form instead.
    ''' </summary>
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        'sbbButtonBar_Grava -> Botão Grava

        Try
            If supPermiteGravacao(Me, False, True) = False Then Exit Sub
            If supCampoPreenchido(mskCdPessoaSai) = False Then Exit Sub
            If supCampoPreenchido(mskCdPessoaFica) = False Then Exit Sub

            If supFMsgBox("ATENÇÃO! Os dados do processo da pessoa retirada serão remanejados para a pessoa inserida e o cadastro da pessoa retirada será removido da base de dados. Esta operação não poderá ser desfeita. Deseja prosseguir?", vbQuestion + vbYesNo, 0) = vbNo Then

                supLimpaForm(Me)

                Exit Sub

            End If

            If supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) = False Then Exit Sub

            ' Both fields hold person codes at this point, because the Leave handlers replace a
            ' CPF/CNPJ with the matching cdPessoa. The progress control is created here on first
            ' use.
            Controlador.SubstituirPessoa(Convert.ToInt32(mskCdPessoaSai.Text), Convert.ToInt32(mskCdPessoaFica.Text), ControleProgresso)

            supSMsgBox("Substituição de Pessoas efetuada com sucesso.", vbInformation)

            supLimpaForm(Me)

        Catch vae As ValidationException

            ' Validation failures from the controller show their message and keep the form's
            ' contents for correction.
            supSMsgBox(vae.Message, vbCritical)

        Catch objError As System.Exception
            VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault

            ' The form is cleared only when supVerificaErro returns 2.
            If supVerificaErro(Err) = 2 Then

                supLimpaForm(Me)

            End If
            Exit Sub
        End Try

    End Sub

#End Region

#Region "sbbButtonBar_Imprime"

    ''' <summary>
    ''' Locks the code fields and button bar while the report options panel is open, and defaults to
    ''' the name listing; cmdCancela_Click undoes this.
    ''' </summary>
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        'sbbButtonBar_Imprime -> Botão imprime

        sbbButtonBar.Enabled = False
        mskCdPessoaSai.Enabled = False
        mskCdPessoaFica.Enabled = False

        panConsultaGeral.Visible = True
        optListarPorNome.Value = True

    End Sub

#End Region

#Region "sbbButtonBar_Limpa"

    ''' <summary>
    ''' Resets the form to its entry state: Grava disabled until both Leave handlers accept a valid
    ''' pair, fields cleared and focus on the leaving person's field.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        'sbbButtonBar_Limpa -> Botão Limpa
        On Error GoTo Trata_Erro

        sbbButtonBar.ButtonEnabled("Grava") = False

        mskCdPessoaSai.Enabled = True
        mskCdPessoaFica.Enabled = True
        panConsultaGeral.Visible = False

        mskCdPessoaSai.Clear()
        mskCdPessoaFica.Clear()

        supVoltaCampo(mskCdPessoaSai)

        Exit Sub

Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault

        ' Result 1 makes Resume retry the statement that failed; result 2 clears the form; any
        ' other result leaves the handler as is.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

#End Region

#Region "Form_Load"

    ''' <summary>
    ''' Sets up permissions, help ids, transparent labels and centring, and hides the report panel.
    ''' The form opens in code-entry mode.
    ''' </summary>
    Private Sub Form_Load()

        Try
            supAtribuiPermissaoBotoes(Me)
            subPoeHelpContexIdObjetos(Me)
            supTornaLabelTransparente(Me)
            supCentralizaForm(Me)

            panConsultaGeral.Visible = False

        Catch objError As System.Exception
            If supVerificaErro(Err) = 2 Then

                supLimpaForm(Me)

            End If

        End Try

    End Sub

#End Region

#Region "Form_Unload"

    ''' <summary>
    ''' Unloads the form through Unload6; a failure is routed through supVerificaErro and may clear
    ''' the form.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short)

        Try
            VBLibrary.VB6Methods.Unload6(Me)

        Catch objError As System.Exception

            If supVerificaErro(Err) = 2 Then

                supLimpaForm(Me)

            End If

        End Try

    End Sub

#End Region

#Region "mskcdPessoaSai_ClickButton"

    ''' <summary>
    ''' Opens the Pessoa_CPFCNPJ lookup with an empty preset. glbItemSelect stays empty if nothing
    ''' is chosen, which leaves the field unchanged.
    ''' </summary>
    Private Sub mskcdPessoaSai_ClickButton() Handles mskCdPessoaSai.ButtonClick
        'mskcdPessoaSai_ClickButton -> Máscara
        On Error GoTo Trata_Erro

        glbItemSelect = ""

        funConsultaTabela("Pessoa_CPFCNPJ")

        supVoltaCampo(mskCdPessoaSai)
        If CStr(glbItemSelect) <> "" Then

            mskCdPessoaSai.Text = glbItemSelect
            ' The Tab keystroke moves focus out of the field, so the Leave handler validates the
            ' chosen code just as it does for typed input.
            modRotinas.SendKeys("{Tab}", False)

        End If
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault

        Exit Sub

Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

#End Region

#Region "mskcdPessoaSai_Leave"

    ''' <summary>
    ''' Turns the leaving person input into a valid person code and shows the person's description.
    ''' The Grava button is enabled only when the staying code is also present and different.
    ''' </summary>
    Private Sub mskcdPessoaSai_Leave() Handles mskCdPessoaSai.Leave
        'mskcdPessoaSai_Leave -> Máscara
        On Error GoTo Trata_Erro

        If supValidaCampo(mskCdPessoaSai) = False Then

            Exit Sub

        End If

        If supCampoPreenchido(mskCdPessoaSai) = False Then

            Exit Sub

        End If

        ' More than 7 characters is treated as a CPF/CNPJ: an 11-digit CPF is looked up in
        ' nrCnpjCPF, while a code such as "1234" goes straight to ProcuraPessoa.
        If VBLibrary.VB6Methods.Len6(mskCdPessoaSai.Text) > 7 Then
            ' Val reduces the text to its numeric value before it is placed in the SQL, so only
            ' digits reach the comparison.
            glbSQL = "SELECT cdPessoa FROM Pessoa WHERE nrCnpjCPF = " & Val(mskCdPessoaSai.Text)

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, snpPessoaCPFCNPJ) Then

                VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault

                Exit Sub

            End If


            If Not snpPessoaCPFCNPJ.EOF Then

                ' Several people sharing the number are resolved by opening the lookup preset with
                ' the typed value, and the chosen code replaces the text.
                If snpPessoaCPFCNPJ.RecordCount > 1 Then

                    snpPessoaCPFCNPJ.Close()

                    glbItemSelect = CType(mskCdPessoaSai.Text, VBLibrary.VB6Variant)
                    funConsultaTabela("Pessoa_CPFCNPJ")

                    If CStr(glbItemSelect) <> "" Then
                        mskCdPessoaSai.Text = CStr(glbItemSelect)

                    End If

                Else

                    ' A single match replaces the CPF/CNPJ text with that person's code, so the
                    ' description lookup and the equality check below work on codes.
                    mskCdPessoaSai.Text = CStr(snpPessoaCPFCNPJ!cdPessoa.Value)
                    snpPessoaCPFCNPJ.Close()

                End If

            Else

                snpPessoaCPFCNPJ.Close()
                supSMsgBox("CPF/CNPJ não encontrado!", vbExclamation)
                supVoltaCampo(mskCdPessoaSai)

                Exit Sub

            End If

        End If

        ' An empty description from ProcuraPessoa means no person has this code.
        mskCdPessoaSai.Description = ProcuraPessoa(mskCdPessoaSai.Text)
        If mskCdPessoaSai.Description = "" Then

            supSMsgBox("Pessoa não cadastrada!", vbExclamation)
            supVoltaCampo(mskCdPessoaSai)

            Exit Sub

        Else
            ' The equality check and Grava enabling happen only when both fields are filled;
            ' otherwise the other field's Leave handler performs them later.
            If mskCdPessoaSai.Text <> "" And mskCdPessoaFica.Text <> "" Then

                If mskCdPessoaSai.Text = mskCdPessoaFica.Text Then
                    supSMsgBox("A pessoa que sai não pode ser igual à pessoa que fica.", vbExclamation)
                    supVoltaCampo(mskCdPessoaSai)

                    Exit Sub

                Else

                    sbbButtonBar.ButtonEnabled("Grava") = supPermiteGravacao(Me, False, False)

                End If

            End If

        End If

        Exit Sub

Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

#End Region

#Region "mskCdPessoaFica_ClickButton"

    ''' <summary>
    ''' Same lookup flow as for the leaving person, applied to the staying person's field.
    ''' </summary>
    Private Sub mskCdPessoaFica_ClickButton() Handles mskCdPessoaFica.ButtonClick
        'mskCdPessoaFica_ClickButton -> Máscara 
        On Error GoTo Trata_Erro

        glbItemSelect = ""
        funConsultaTabela("Pessoa_CPFCNPJ")

        supVoltaCampo(mskCdPessoaFica)
        If CStr(glbItemSelect) <> "" Then

            mskCdPessoaFica.Text = CStr(glbItemSelect)
            modRotinas.SendKeys("{Tab}", False)

        End If
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault

        Exit Sub

Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

#End Region

#Region "mskCdPessoaFica_Leave"

    ''' <summary>
    ''' Same resolution as the leaving person's handler, but it also requires the leaving person's
    ''' field to be filled before doing anything.
    ''' </summary>
    Private Sub mskCdPessoaFica_Leave() Handles mskCdPessoaFica.Leave

        'mskCdPessoaFica_Leave -> Máscara 
        On Error GoTo Trata_Erro

        If supValidaCampo(mskCdPessoaFica) = False Then

            Exit Sub

        End If

        If supCampoPreenchido(mskCdPessoaSai) = False Then

            Exit Sub

        End If

        If supCampoPreenchido(mskCdPessoaFica) = False Then

            Exit Sub

        End If

        ' Inputs longer than 7 characters are treated as CPF/CNPJ, as in the leaving person's
        ' handler.
        If VBLibrary.VB6Methods.Len6(mskCdPessoaFica.Text) > 7 Then
            glbSQL = "SELECT cdPessoa FROM Pessoa WHERE nrCnpjCPF = " & Val(mskCdPessoaFica.Text)

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, snpPessoaCPFCNPJ) Then

                VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault

                Exit Sub

            End If


            If Not snpPessoaCPFCNPJ.EOF Then

                If snpPessoaCPFCNPJ.RecordCount > 1 Then

                    snpPessoaCPFCNPJ.Close()
                    glbItemSelect = CType(mskCdPessoaFica.Text, VBLibrary.VB6Variant)
                    funConsultaTabela("Pessoa_CPFCNPJ")

                    If CStr(glbItemSelect) <> "" Then
                        mskCdPessoaFica.Text = CStr(glbItemSelect)

                    End If

                Else

                    mskCdPessoaFica.Text = CStr(snpPessoaCPFCNPJ!cdPessoa.Value)
                    snpPessoaCPFCNPJ.Close()

                End If

            Else

                snpPessoaCPFCNPJ.Close()
                supSMsgBox("CPF/CNPJ não encontrado!", vbExclamation)
                supVoltaCampo(mskCdPessoaFica)

                Exit Sub

            End If

        End If

        mskCdPessoaFica.Description = ProcuraPessoa(mskCdPessoaFica.Text)
        ' Unlike the leaving person's handler, a missing description is reported only when the
        ' field has text.
        If mskCdPessoaFica.Description = "" And mskCdPessoaFica.Text <> "" Then

            supSMsgBox("Pessoa não cadastrada!", vbExclamation)
            supVoltaCampo(mskCdPessoaFica)

            Exit Sub

        Else

            If mskCdPessoaFica.Text <> "" And mskCdPessoaSai.Text <> "" Then

                If mskCdPessoaFica.Text = mskCdPessoaSai.Text Then

                    supSMsgBox("A pessoa que fica não pode ser igual à pessoa que sai.", vbExclamation)
                    supVoltaCampo(mskCdPessoaFica)

                    Exit Sub
                Else

                    ' Grava's state follows supPermiteGravacao, so a user without save permission
                    ' keeps it disabled even with a valid pair.
                    sbbButtonBar.ButtonEnabled("Grava") = supPermiteGravacao(Me, False, False)

                End If

            End If

        End If

        Exit Sub
Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault

        ' Result 1 retries the failing statement; result 2 clears the form.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

#End Region

End Class
