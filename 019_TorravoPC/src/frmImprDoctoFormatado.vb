' Prints a formatted document for a set of processes, or generates intermediate petitions for each
' of them. The user first picks a document type and a form code with its sequence number.
' Processes are then chosen either as a numeric code range on the Faixa tab or as an editable grid
' list on the Relacao tab, which is backed by the locProcessos array, with optional vara and
' status filters. Printing builds one process query into glbProcesso and hands off to
' funFormataDocumento. Petition generation handles one process at a time: it formats the document,
' converts it to PDF and stores it in a transaction. Steps share globals (glbSQL, glbProcesso,
' glbSnapShot, glbItemSelect), so each query must be consumed before the next overwrites it.
Imports IXRORA.Controlador
Imports IXRORA.Negocio
Imports LannoLia
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6VariantMethods
Imports VBLibrary.VBRUN
Imports VisualBasic6_Support

''' <summary>
''' Partial form class; its controls (masked fields, labels, combos, the trgProcessos grid, tabDados
''' and the button bar) are declared elsewhere in the class.
''' </summary>
Class frmImprDoctoFormatado

#Region " Variáveis de Objeto de Tela "
    ''' <summary>
    ''' Reused for several queries: range lookups in the Leave handlers, the existence check before
    ''' printing, and the per-process row that funGravaDocumentoProcesso reads CDPROCESSO from.
    ''' </summary>
    Private snpProcesso As DAORecordset
    Private snpVara As DAORecordset
    Private snpCertidao As DAORecordset
    Private snpParametroSistema As DAORecordset
    ''' <summary>
    ''' Both values are split out of mskCdFormulario.Text before formatting and then shared with
    ''' subTrataProcesso, so they must be set before any document is generated.
    ''' </summary>
    Private locNrSequencia As Short
    Private locCdFormulario As Short
#End Region

    Private locWHERE As String
    Private _controlador As ICertidaoDividaAtivaControlador
    ''' <summary>
    ''' Created lazily on first access and then kept for the life of the form.
    ''' </summary>
    Private ReadOnly Property Controlador As ICertidaoDividaAtivaControlador
        Get
            If _controlador Is Nothing Then _controlador = New CertidaoDividaAtivaControlador
            Return _controlador
        End Get
    End Property

    Private _processoControlador As IProcessoControlador
    ''' <summary>
    ''' Created lazily like Controlador; the setter can replace the instance before its first use.
    ''' </summary>
    Private Property ProcessoControlador As IProcessoControlador
        Get
            If _processoControlador Is Nothing Then _processoControlador = New ProcessoControlador
            Return _processoControlador
        End Get
        Set(value As IProcessoControlador)
            _processoControlador = value
        End Set
    End Property

    ''' <summary>
    ''' Backs the Relacao grid. Its upper bound is kept equal to trgProcessos.Rows, and each element
    ''' is a looked-up process or Nothing for a row not yet filled in.
    ''' </summary>
    Private locProcessos As DTOProcesso()

#Region "Rotinas"

    ''' <summary>
    ''' Validates the chosen processes, turns the vara and status choices into filter values and
    ''' builds the process query. If any rows match, it reads the form code and calls
    ''' funFormataDocumento once for the whole set, optionally attaching the result to each process.
    ''' </summary>
    Public Sub subImprimeProcessos()

        Dim locArea As String = String.Empty
        Dim dtIniVig As String = String.Empty
        Dim locVara As String = String.Empty
        Dim Complemento As String = String.Empty
        Dim codigoVara As String

        ' In list mode, an absent or empty array means there is nothing to print. In range mode,
        ' both ends must be filled and the start must not exceed the end; for example, 120 to 100
        ' is refused and focus returns to the start field.
        If tabDados.Tab = EnumAbas.Relacao Then
            If IsNothing6(locProcessos) Then Exit Sub
            If locProcessos.Length = 0 Then
                Exit Sub
            End If
        Else
            If supCampoPreenchido(mskCdProcessoIni) AndAlso supCampoPreenchido(mskcdProcessoFinal) Then
                If Val(mskCdProcessoIni.Text) > Val(mskcdProcessoFinal.Text) Then
                    supSMsgBox("Código do Processo Inicial maior que Código do Processo Final!", vbExclamation + vbOKOnly)
                    supVoltaCampo(mskCdProcessoIni)
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        End If

        ' The item at index 0 is the blank entry added by LimpaForm, meaning no vara filter. For
        ' any other item, ItemData holds cdOrgao followed by the six-digit vara code. For example,
        ' "12000034" splits into locVara "000034" and locArea "12".
        If cmbVara.ListCount <> 0 Then
            If cmbVara.ListIndex <> 0 Then
                codigoVara = cmbVara.ItemData(cmbVara.ListIndex)
                locVara = Strings.Right(codigoVara, 6)
                locArea = Strings.Left(codigoVara, Len6(codigoVara) - 6)
            End If
        End If

        ' Index 0 and 1 map to "Ativos" and "Baixados". Index 2, the combined option, leaves
        ' dtIniVig empty.
        If cmbEmitirpara.ListIndex = 0 Then
            dtIniVig = "Ativos"
        ElseIf cmbEmitirpara.ListIndex = 1 Then
            dtIniVig = "Baixados"
        End If

        ' In list mode, non-empty entries are joined into a comma list; for example, codes 10 and
        ' 25 give "10, 25". Either builder must run first, because glbProcesso is executed right
        ' after.
        If tabDados.Tab = EnumAbas.Relacao Then
            MontaSnapshotProcessos(String.Join(", ", locProcessos.Where(Function(x) Not IsNothing(x)).Select(Function(x) x.Codigo)), 0, locArea, locVara, dtIniVig, False)
        Else
            MontaSnapshotProcesso(mskCdProcessoIni.Text, mskcdProcessoFinal.Text, 0, locArea, locVara, dtIniVig, False)
        End If

        ' The recordset only proves that at least one process matches; it is closed straight away,
        ' and the formatting call below does the actual work.
        If supCreateRecordset(glbProcesso, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) = True Then
            If Not snpProcesso.EOF Then

                snpProcesso.Close()

                ' The last four characters are the sequence and the rest is the form number; for
                ' example, "150003" gives locNrSequencia 3 and locCdFormulario 15.
                locNrSequencia = Mid(mskCdFormulario.Text, Len6(Trim(Str6(mskCdFormulario.Text))) - 3, 4)
                locCdFormulario = Mid(mskCdFormulario.Text, 1, Len6(Trim(Str6(mskCdFormulario.Text))) - 4)

                ' Reset to 0 here and raised to 1 only when the user chooses to attach copies.
                glbContadorNumVias = 0

                glbSQL = "SELECT * FROM PARAMETROSISTEMA"
                If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpParametroSistema) = True Then
                    ' A value of "S" in the system parameter means the user is asked whether
                    ' copies should be attached to each process.
                    If snpParametroSistema("INANEXADOCAUTOMATICAMENTE").Value = "S" Then
                        If supFMsgBox("ATENÇÃO: Deseja que uma cópia do documento impresso seja automaticamente anexada a cada um dos respectivos processos?", vbYesNo + vbQuestion, 0) <> vbYes Then
                            ' Declining still prints the document without attachment, but the form
                            ' is cleared and the parameter recordset is closed before the early
                            ' exit.
                            funFormataDocumento(glbTipoDocumento, locCdFormulario, locNrSequencia, String.Empty, 0, "N")
                            supLimpaForm(Me)
                            snpParametroSistema.Close()
                            Exit Sub
                        Else
                            ' Accepting prints with output to the Anexar folder under the
                            ' application path, with the flag "S".
                            glbContadorNumVias = 1
                            funFormataDocumento(glbTipoDocumento, locCdFormulario, locNrSequencia, App6.Path & "\Anexar", 6, "S")
                        End If
                    Else
                        funFormataDocumento(glbTipoDocumento, locCdFormulario, locNrSequencia, String.Empty, 0, "N")
                    End If
                    ' Reached in both the no-prompt case and the accept case; the decline case
                    ' closes it before returning.
                    snpParametroSistema.Close()
                End If
            Else
                ' Nothing matched the filters, so the user is told there is no data to format.
                snpProcesso.Close()
                supSMsgBox("Não existem dados para formatação do documento!", 48)
            End If
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Opens the form lookup. The first returned value is the form number and the second is its
    ''' sequence, padded to four digits. For example, 15 and 3 become "150003", which is the layout
    ''' mskCdFormulario_Leave splits.
    ''' </summary>
    Private Sub mskCdFormulario_ClickButton() Handles mskCdFormulario.ButtonClick
        On Error GoTo funErro
        funConsultaTabela("Formulario")
        supVoltaCampo(mskCdFormulario)
        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            mskCdFormulario.Text = supRetiraRetorno()
            mskCdFormulario.Text &= Format6(supRetiraRetorno(), "0000", 0, 0)
            SendKeys("{TAB}", False)
        End If
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub

' Shared handler pattern: supVerificaErro decides between retrying the failing statement (vbOK
' leads to Resume) and clearing the form (vbCancel).
funErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case vbOK
                Resume
            Case vbCancel
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' glbItemSelect is seeded with "Processo" before the lookup opens. The first value returned is
    ''' read into Tabela and not used further; the second becomes the type code.
    ''' </summary>
    Private Sub mskCdTipoFormulario_ClickButton() Handles mskCdTipoFormulario.ButtonClick
        On Error GoTo funErro
        Dim Tabela As String = String.Empty
        glbItemSelect = "Processo"
        funConsultaTabela("Tipo Documento Formatado")
        supVoltaCampo(mskCdTipoFormulario)
        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            Tabela = supRetiraRetorno()
            mskCdTipoFormulario.Text = supRetiraRetorno()
            SendKeys("{TAB}", False)
        End If
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub

funErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case vbOK
                Resume
            Case vbCancel
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Makes the process frame visible and re-enables both form fields.
    ''' </summary>
    Private Sub optOrigem_Click(ByRef Index As Short)
        fraProcesso.Visible = True
        mskCdTipoFormulario.Enabled = True
        mskCdFormulario.Enabled = True
    End Sub

    ''' <summary>
    ''' Printing needs both the form code and the type code; if either is empty, nothing happens.
    ''' </summary>
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        On Error GoTo funErro

        If Not supCampoPreenchido(mskCdFormulario) Then Exit Sub
        If Not supCampoPreenchido(mskCdTipoFormulario) Then Exit Sub

        subImprimeProcessos()
        Exit Sub

funErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case vbOK
                Resume
            Case vbCancel
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Clears the form and puts focus back on the first origin option.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        On Error GoTo funErro
        LimpaForm()
        supVoltaCampo(optOrigem.Item(0))
        Exit Sub

funErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case vbOK
                Resume
            Case vbCancel
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' LimpaForm runs after the status combo is filled, because it sets ListIndex 0, which needs
    ''' the items to exist.
    ''' </summary>
    Private Sub Form_Load()
        On Error GoTo funErro

        subPoeHelpContexIdObjetos(Me)

        supTornaLabelTransparente(Me)

        Screen6.MousePointer = MousePointerConstants.vbHourglass
        supAtribuiPermissaoBotoes(Me)

        ' Centers the form inside the MDI parent; for example, a parent ScaleHeight of 9000 and a
        ' form Height of 3000 give Top 3000.
        Me.Top = (mdiPrincipal.ScaleHeight / 2) - (Me.Height / 2)
        Me.Left = (mdiPrincipal.ScaleWidth / 2) - (Me.Width / 2)

        ' The order of these three items is the order subImprimeProcessos and
        ' subGeraPeticaoIntermediaria rely on when mapping ListIndex to a status.
        cmbEmitirpara.AddItem("Processos Ativos", -1)
        cmbEmitirpara.AddItem("Processos Baixados", -1)
        cmbEmitirpara.AddItem("Processos Ativos e Baixados", -1)

        fraProcesso.Top = 2000
        fraProcesso.Left = 30

        supVoltaCampo(optOrigem_000)

        LimpaForm()
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub

funErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case vbOK
                Resume
            Case vbCancel
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)
        On Error Resume Next
    End Sub

    ''' <summary>
    ''' Resets every field to its start state, including the tab, the grid and the array. If the
    ''' vara query fails, it leaves early, so the vara list stays empty and the array and tab reset
    ''' at the end is skipped.
    ''' </summary>
    Private Sub LimpaForm()
        On Error GoTo funErro

        mskCdFormulario.Text = String.Empty
        lblFormulario.Caption = String.Empty
        lblTipoFormulario.Caption = String.Empty
        mskCdTipoFormulario.Enabled = True
        lblTipoEditor.Caption = String.Empty

        mskCdProcessoIni.Text = String.Empty
        lblAreaIni.Caption = String.Empty
        lblTipoIni.Caption = String.Empty
        lblAssuntoIni.Caption = String.Empty

        mskcdProcessoFinal.Text = String.Empty
        lblAreafim.Caption = String.Empty
        lblTipoFim.Caption = String.Empty
        lblAssuntoFim.Caption = String.Empty

        cmbEmitirpara.ListIndex = 0

        optOrigem.Item(0).Value = True

        fraProcesso.Visible = True
        mskCdTipoFormulario.Text = String.Empty
        cmbVara.Clear()
        optOrigem(0).Enabled = True

        ' Generation stays disabled until mskCdTipoFormulario_Leave accepts a type that allows it.
        sbbButtonBar.ButtonEnabled("Gera") = False

        glbSQL = "Select * from Vara "
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpVara) Then
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If

        ' The blank first item sits at index 0 and stands for no vara filter.
        cmbVara.AddItem(String.Empty, -1)
        While Not snpVara.EOF
            cmbVara.AddItem(snpVara("dsVara").Value, -1)
            ' Stores cdOrgao followed by cdVara padded to six digits, which is the value the two
            ' generation routines split back apart.
            cmbVara.ItemData(cmbVara.NewIndex) = snpVara("cdOrgao").Value & Format6(snpVara("cdVara").Value, "000000", 0, 0)
            snpVara.MoveNext()
        End While

        cmbVara.ListIndex = 0
        locProcessos = Nothing
        trgProcessos.Rows = 0
        tabDados.Tab = EnumAbas.Faixa

        Exit Sub
funErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case vbOK
                Resume
            Case vbCancel
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Checks that the form code names an existing, printable form of the current document type and
    ''' shows its description and editor.
    ''' </summary>
    Private Sub mskCdFormulario_Leave() Handles mskCdFormulario.Leave
        On Error GoTo funErro

        If Not supValidaCampo(mskCdFormulario) Then Exit Sub

        Screen6.MousePointer = MousePointerConstants.vbHourglass

        ' At least five characters are needed for a number of one or more digits plus the
        ' four-digit sequence; for example, "1234" is refused.
        If String.IsNullOrWhiteSpace(mskCdFormulario.Text) _
            OrElse Len6(mskCdFormulario.Text) < 5 Then
            supSMsgBox("Código do Formulário inválido!", vbExclamation + vbOKOnly)
            mskCdFormulario.Text = String.Empty
            supVoltaCampo(mskCdFormulario)
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If

        ' Same split as in subImprimeProcessos, but based on the raw text length.
        Dim nrSequencia As Short = Mid(mskCdFormulario.Text, Len6(mskCdFormulario.Text) - 3, 4)
        Dim cdFormulario As Short = Mid(mskCdFormulario.Text, 1, Len6(mskCdFormulario.Text) - 4)

        Dim locModelo As DAORecordset

        ' glbTipoDocumento must already hold the chosen type, which mskCdTipoFormulario_Leave
        ' sets.
        glbSQL = String.Format(" SELECT  * 
                    FROM    FD_FORMATADOCUMENTO 
                    WHERE   cdTipoDocumento = {0} 
                            AND nrDocumento = {1} 
                            AND nrSequencia = {2}", glbTipoDocumento, cdFormulario, nrSequencia)

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, locModelo) Then
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If

        If locModelo.EOF Then
            locModelo.Close()
            supSMsgBox("Formulário não cadastrado!", vbExclamation + vbOKOnly)
            mskCdFormulario.Text = String.Empty
            supVoltaCampo(mskCdFormulario)
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If

        ' Sequence 0 marks the model form. It is refused even though it exists, so "150000" cannot
        ' be used.
        If nrSequencia = 0 Then
            locModelo.Close()
            supSMsgBox("Formulário Modelo, não permitida sua utilização para impressão!", vbExclamation + vbOKOnly)
            mskCdFormulario.Text = String.Empty
            supVoltaCampo(mskCdFormulario)
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If

        lblFormulario.Caption = locModelo("dsDocumento").Value

        ' Values 1, 2 and 3 each show a named editor in the label; any other value shows an
        ' invalid-editor label but the form is still accepted.
        If locModelo("inTipoFormatacao").Value = 1 Then
            lblTipoEditor.Caption = "Microsoft WORD"
        ElseIf locModelo("inTipoFormatacao").Value = 2 Then
            lblTipoEditor.Caption = "Editor de Documentos Jalbenia"
        ElseIf locModelo("inTipoFormatacao").Value = 3 Then
            lblTipoEditor.Caption = "OpenOffice.org"
        Else
            lblTipoEditor.Caption = "Editor Inválido"
        End If

        locModelo.Close()
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub
funErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case vbOK
                Resume
            Case vbCancel
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Opens the process lookup for the end of the range. On a pick, it returns right after sending
    ''' Tab and skips the mouse-pointer reset below.
    ''' </summary>
    Private Sub mskcdProcessoFinal_ClickButton() Handles mskcdProcessoFinal.ButtonClick
        On Error GoTo funErro
        Screen6.MousePointer = MousePointerConstants.vbHourglass
        funConsultaTabela("Pessoa_Processo")
        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            mskcdProcessoFinal.Text = CStr(glbItemSelect)
            supVoltaCampo(mskcdProcessoFinal)
            SendKeys("{TAB}", False)
            Return
        End If
        supVoltaCampo(mskcdProcessoFinal)
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub

funErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case vbOK
                Resume
            Case vbCancel
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Shows the area, action type and subject of the final process code, or reports that no such
    ''' process exists.
    ''' </summary>
    Private Sub mskcdProcessoFinal_Leave() Handles mskcdProcessoFinal.Leave
        On Error GoTo funErro

        If Not supValidaCampo(mskcdProcessoFinal) Then Exit Sub
        If Not supCampoPreenchido(mskcdProcessoFinal) Then Exit Sub

        ' The type and subject joins match on composite keys that include the area, so a process
        ' whose codes do not line up returns no row. Val means non-numeric text is looked up as 0.
        glbSQL = String.Format(" SELECT  AREA.DSAREA, 
                            TIPOACAO.DSTIPOACAO, 
                            ASSUNTO.DSASSUNTO, 
                            PROCESSO.CDPROCESSO
                    FROM    PROCESSO 
                            INNER JOIN AREA 
                                ON  PROCESSO.CDAREA = AREA.CDAREA
                            INNER JOIN TIPOACAO 
                                ON  PROCESSO.CDTIPOACAO = TIPOACAO.CDTIPOACAO
                                    AND PROCESSO.CDAREA = TIPOACAO.CDAREA
                            INNER JOIN ASSUNTO 
                                ON  PROCESSO.CDASSUNTO = ASSUNTO.CDASSUNTO
                                    AND PROCESSO.CDTIPOACAO = ASSUNTO.CDTIPOACAO
                                    AND PROCESSO.CDAREA = ASSUNTO.CDAREA 
                    WHERE   PROCESSO.CDPROCESSO = {0}", CLng(Val(mskcdProcessoFinal.Text)))

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) Then Exit Sub

        If snpProcesso.EOF Then
            snpProcesso.Close()
            supSMsgBox("Processo não cadastrado!", vbExclamation + vbOKOnly)
            supVoltaCampo(mskcdProcessoFinal)
            Exit Sub
        End If

        lblAreafim.Caption = snpProcesso("DSAREA").Value
        lblTipoFim.Caption = snpProcesso("DSTIPOACAO").Value
        lblAssuntoFim.Caption = snpProcesso("DSASSUNTO").Value
        snpProcesso.Close()
        Exit Sub

funErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case vbOK
                Resume
            Case vbCancel
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Same lookup as for the final code, but it fills the start of the range.
    ''' </summary>
    Private Sub mskCdProcessoIni_ClickButton() Handles mskCdProcessoIni.ButtonClick
        On Error GoTo funErro
        Screen6.MousePointer = MousePointerConstants.vbHourglass
        funConsultaTabela("Pessoa_Processo")
        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            mskCdProcessoIni.Text = CStr(glbItemSelect)
            supVoltaCampo(mskCdProcessoIni)
            SendKeys("{TAB}", False)
            Return
        End If
        supVoltaCampo(mskCdProcessoIni)
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Exit Sub

funErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case vbOK
                Resume
            Case vbCancel
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Shows the details of the start process, then copies its code into the end field so a
    ''' one-process range works without retyping.
    ''' </summary>
    Private Sub mskCdProcessoIni_Leave() Handles mskCdProcessoIni.Leave
        On Error GoTo funErro

        If Not supValidaCampo(mskCdProcessoIni) Then Exit Sub
        If Not supCampoPreenchido(mskCdProcessoIni) Then Exit Sub

        glbSQL = String.Format(" SELECT  AREA.DSAREA, 
                            TIPOACAO.DSTIPOACAO, 
                            ASSUNTO.DSASSUNTO, 
                            PROCESSO.CDPROCESSO
                    FROM    PROCESSO 
                            INNER JOIN AREA 
                                ON  PROCESSO.CDAREA = AREA.CDAREA
                            INNER JOIN TIPOACAO 
                                ON  PROCESSO.CDTIPOACAO = TIPOACAO.CDTIPOACAO
                                    AND PROCESSO.CDAREA = TIPOACAO.CDAREA
                            INNER JOIN ASSUNTO 
                                ON  PROCESSO.CDASSUNTO = ASSUNTO.CDASSUNTO
                                    AND PROCESSO.CDTIPOACAO = ASSUNTO.CDTIPOACAO
                                    AND PROCESSO.CDAREA = ASSUNTO.CDAREA
                    WHERE   PROCESSO.CDPROCESSO = {0}", CLng(Val(mskCdProcessoIni.Text)))


        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) Then Exit Sub

        If snpProcesso.EOF Then
            snpProcesso.Close()
            supSMsgBox("Processo não cadastrado!", vbExclamation + vbOKOnly)
            supVoltaCampo(mskCdProcessoIni)
            Exit Sub
        End If

        lblAreaIni.Caption = snpProcesso("DSAREA").Value
        lblTipoIni.Caption = snpProcesso("DSTIPOACAO").Value
        lblAssuntoIni.Caption = snpProcesso("DSASSUNTO").Value
        snpProcesso.Close()

        ' Copying the start into the end only happens after the start code is confirmed; the end
        ' field's own Leave check then runs when focus moves there.
        mskcdProcessoFinal.Text = mskCdProcessoIni.Text
        supVoltaCampo(mskcdProcessoFinal)

        Exit Sub
funErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case vbOK
                Resume
            Case vbCancel
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Accepts only a document type whose reduced code exists with CDTIPODOCUMENTO below 5. It then
    ''' locks the type in, stores it in glbTipoDocumento and decides whether generation is allowed.
    ''' </summary>
    Private Sub mskCdTipoFormulario_Leave() Handles mskCdTipoFormulario.Leave
        On Error GoTo funErro
        Dim snpTipoFormulario As DAORecordset
        Dim erro As Boolean

        If Not supValidaCampo(mskCdTipoFormulario) Then Exit Sub
        If Not supCampoPreenchido(mskCdTipoFormulario) Then Exit Sub

        Screen6.MousePointer = MousePointerConstants.vbHourglass
        glbSQL = String.Format(" SELECT  DSTIPODOCUMENTO 
                    FROM    FD_TIPODOCUMENTO 
                    WHERE   CDTIPODOCUMENTOREDUZIDO = {0}
                            AND CDTIPODOCUMENTO < 5 ", CLng(Val(mskCdTipoFormulario.Text)))

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTipoFormulario) Then
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If

        If snpTipoFormulario.EOF Then
            snpTipoFormulario.Close()
            supSMsgBox("Tipo de Formulário não cadastrado!", vbExclamation + vbOKOnly)
            mskCdTipoFormulario.Text = String.Empty
            supVoltaCampo(mskCdTipoFormulario)
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If

        lblTipoFormulario.Caption = snpTipoFormulario("DSTIPODOCUMENTO").Value
        ' After this point the type field and the first origin option are disabled, so the type
        ' cannot change until LimpaForm re-enables them.
        glbTipoDocumento = mskCdTipoFormulario.Text
        mskCdTipoFormulario.Enabled = False

        snpTipoFormulario.Close()
        optOrigem.Item(0).Enabled = False

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Dim parametroBLL As New ParametroSAJBLL
        ' Generation is enabled only when either integration check passes and the type code is 2.
        sbbButtonBar.ButtonEnabled("Gera") = (funPossuiIntegracaoSAJ() Or parametroBLL.funPossuiIntegracaoTJE(erro)) And mskCdTipoFormulario.Text = 2
        parametroBLL = Nothing

        ' If the integration check reports a problem, the user is warned and a Ctrl+F4 keystroke
        ' is sent, which in an MDI host closes the active child window.
        If erro Then
            supSMsgBox("Ocorreu um problema ao verificar a parametrização de integração.", 16)
            SendKeys("^{F4}", False)
        End If
        Exit Sub
funErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case vbOK
                Resume
            Case vbCancel
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Only "Gera" with type 2 generates petitions. Any other event, or "Gera" with another type,
    ''' clears the form; an empty required field exits without clearing.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        On Error GoTo funErro

        Select Case parEvento
            Case "Gera"
                If Not supCampoPreenchido(mskCdTipoFormulario) Then Exit Sub
                If Not supCampoPreenchido(mskCdFormulario) Then Exit Sub

                If mskCdTipoFormulario.Text = 2 Then
                    subGeraPeticaoIntermediaria()
                    Exit Sub
                End If
        End Select

        supLimpaForm(Me)
        Exit Sub
funErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case vbOK
                Resume
            Case vbCancel
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Generates one intermediate petition per selected process. Process not-found cases are
    ''' collected and reported together, and the temporary document and PDF files are deleted
    ''' afterwards.
    ''' </summary>
    Private Sub subGeraPeticaoIntermediaria()

        Dim locArea As String = String.Empty
        Dim dtIniVig As String = String.Empty
        Dim locVara As String = String.Empty
        Dim Complemento As String = String.Empty
        Dim locExtensaoPetInt As String = String.Empty
        Dim nroProcessoIni As Integer
        Dim nroProcessoFim As Integer
        Dim TipoDiversa As Short
        Dim processosNaoEncontrados As New ArrayList

        Try
            ' Same input validation as subImprimeProcessos, so the two paths accept the same
            ' selections.
            If tabDados.Tab = EnumAbas.Relacao Then
                If IsNothing6(locProcessos) Then Exit Sub
                If locProcessos.Length = 0 Then
                    Exit Sub
                End If
            Else
                If Not supCampoPreenchido(mskCdProcessoIni) Then Exit Sub
                If Not supCampoPreenchido(mskcdProcessoFinal) Then Exit Sub

                If Val(mskCdProcessoIni.Text) > Val(mskcdProcessoFinal.Text) Then
                    supSMsgBox("Código do Processo Inicial maior que Código do Processo Final!", vbExclamation + vbOKOnly)
                    supVoltaCampo(mskCdProcessoIni)
                    Exit Sub
                End If
            End If

            Dim codigoVara As String

            If cmbVara.ListCount <> 0 Then
                If cmbVara.ListIndex <> 0 Then
                    codigoVara = cmbVara.ItemData(cmbVara.ListIndex)
                    locVara = Strings.Right(codigoVara, 6)
                    locArea = Strings.Left(codigoVara, Len6(codigoVara) - 6)
                End If
            End If

            If cmbEmitirpara.ListIndex = 0 Then
                dtIniVig = "Ativos"
            ElseIf cmbEmitirpara.ListIndex = 1 Then
                dtIniVig = "Baixados"
            End If

            Screen6.MousePointer = MousePointerConstants.vbHourglass

            ' Sets the shared form fields that subTrataProcesso passes on to funFormataDocumento.
            locNrSequencia = Mid(mskCdFormulario.Text, Len6(Trim(Str6(mskCdFormulario.Text))) - 3, 4)
            locCdFormulario = Mid(mskCdFormulario.Text, 1, Len6(Trim(Str6(mskCdFormulario.Text))) - 4)

            ' The returned extension is appended to the output file name in subTrataProcesso and
            ' used when deleting the generated files.
            locExtensaoPetInt = funRetornaFormatoDocumento(mskCdTipoFormulario.Text, locCdFormulario, locNrSequencia)

            ' Finds the CDTIPODIVERSA linked to this form. supCreateRecordset is called without a
            ' target here, and the result is read from glbSnapShot.
            glbProcesso = String.Format("    SELECT  CDTIPODIVERSA 
                                FROM    SAJTIPODIVERSA_FDFORMATADOCUMENTO
                                WHERE   CDTIPODOCUMENTO = {0} 
                                        AND NRDOCUMENTO = {1}
                                        AND NRSEQUENCIA = {2}", CLng(Val(mskCdTipoFormulario.Text)), locCdFormulario, locNrSequencia)
            If Not supCreateRecordset(glbProcesso, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
                Exit Sub
            End If

            ' With no linked code, nothing is generated and the form is cleared.
            If glbSnapShot.EOF Then
                supSMsgBox("Código Tipo Diversa não cadastrado.", vbExclamation + vbOKOnly)
                Screen6.MousePointer = MousePointerConstants.vbDefault
                LimpaForm()
                Exit Sub
            End If

            TipoDiversa = glbSnapShot("CDTIPODIVERSA").Value

            processosNaoEncontrados = New ArrayList

            ' List mode processes every non-empty entry. Range mode calls subTrataProcesso for
            ' every integer in the range, including ones that do not exist; for example, 100 to
            ' 103 gives four calls.
            If tabDados.Tab = EnumAbas.Relacao Then
                For Each processo In locProcessos
                    If Not IsNothing6(processo) Then
                        subTrataProcesso(processo.Codigo, 0, locArea, locVara, dtIniVig, False, locExtensaoPetInt, TipoDiversa, processosNaoEncontrados)
                    End If
                Next
            Else

                nroProcessoIni = mskCdProcessoIni.Text
                nroProcessoFim = mskcdProcessoFinal.Text

                For j = nroProcessoIni To nroProcessoFim
                    subTrataProcesso(j, 0, locArea, locVara, dtIniVig, False, locExtensaoPetInt, TipoDiversa, processosNaoEncontrados)
                Next

            End If

            ' subTrataProcesso already closes and clears snpProcesso on each of its paths.
            If snpProcesso IsNot Nothing Then snpProcesso.Close()

            Screen6.MousePointer = MousePointerConstants.vbDefault

            ' The summary lists every code that matched no process.
            If processosNaoEncontrados.Count = 0 Then
                supSMsgBox("Petição(s) intermediária(s) gerada(s) com sucesso.", 64)
            Else
                Dim message As New System.Text.StringBuilder
                message.AppendLine("Processos não encontrados:")

                For Each processo In processosNaoEncontrados
                    message.AppendLine(processo)
                Next

                supSMsgBox(message.ToString, 64)
            End If

            ' Clears the form before the temporary files are removed.
            LimpaForm()

            'Exclui todos os documentos gerados para o processamento da petição intermediária
            subExcluiDocumentos(App6.Path & "\DoctosSAJ_PINT", locExtensaoPetInt)
            subExcluiDocumentos(App6.Path & "\DoctosSAJ_PINT", ".pdf")

        Catch e As Exception
            Screen6.MousePointer = MousePointerConstants.vbDefault
            supSMsgBox(supRetornaErroTraduzido(Err, True), 16)
        End Try
    End Sub

    ''' <summary>
    ''' Handles one process: it builds and runs a one-process query, formats the document, converts
    ''' it to PDF and records it. A code that matches nothing is added to
    ''' outProcessosNaoEncontrados.
    ''' </summary>
    Private Sub subTrataProcesso(inProcesso As String, inNroEnvio As String, inOrgao As String, ByVal inVara As String, inSituacaoProcesso As String, inNroDistribuicao As Boolean, inExtensaoPetInt As String, inTipoDiversa As Short, ByRef outProcessosNaoEncontrados As ArrayList)

        Dim processoEncontrado As Boolean = False

        ' Start and end are the same code, so the query covers just this process.
        MontaSnapshotProcesso(inProcesso, inProcesso, inNroEnvio, inOrgao, inVara, inSituacaoProcesso, True)

        If Not supCreateRecordset(glbProcesso, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) Then Exit Sub

        If Not snpProcesso.EOF Then
            processoEncontrado = True
            ' The output file is the DoctosSAJ_PINT prefix under the application path with the
            ' extension appended directly.
            funFormataDocumento(mskCdTipoFormulario.Text, locCdFormulario, locNrSequencia, App6.Path & "\DoctosSAJ_PINT" & inExtensaoPetInt, 4, "N")

            ' If PDF conversion fails, the process is skipped silently and is not counted as not
            ' found.
            If modSUFDLIB.supSalvaDocumentoComoPDF(App6.Path & "\DoctosSAJ_PINT" & inExtensaoPetInt, App6.Path & "\DoctosSAJ_PINT.pdf", 0) = False Then
                snpProcesso.Close()
                snpProcesso = Nothing
                Exit Sub
            End If

            ' snpProcesso must still be open here, because funGravaDocumentoProcesso reads
            ' CDPROCESSO from it.
            If Not funGravaDocumentoProcesso(inTipoDiversa) Then
                Screen6.MousePointer = MousePointerConstants.vbDefault
                supSMsgBox("Ocorreu um erro durante geração da petição.", vbExclamation + vbOKOnly)
                LimpaForm()
                snpProcesso.Close()
                snpProcesso = Nothing
                Exit Sub
            End If
        End If

        snpProcesso.Close()
        snpProcesso = Nothing

        ' Only a process with no matching row is reported; a failed conversion or save is not.
        If processoEncontrado = False Then
            outProcessosNaoEncontrados.Add(inProcesso)
        End If

    End Sub

    ''' <summary>
    ''' Stores the generated PDF as the next document of the current process and records a pending
    ''' petition row, all within one transaction. It returns True only when the transaction commits.
    ''' </summary>
    Private Function funGravaDocumentoProcesso(parcdTipoDiversa As Short) As Boolean

        Dim snpDocumentoProcesso As DAORecordset
        Dim nrSequenciaDoc As Short = 1
        Dim resultado As Boolean = False

        supBeginTrans()

        ' COALESCE makes a process with no documents count as 0, so its first document gets
        ' sequence 1. A process whose highest sequence is 4 gets 5.
        glbSQL = "SELECT COALESCE(MAX(NRSEQUENCIA), 0) NRSEQUENCIA FROM DOCUMENTOPROCESSO WHERE CDPROCESSO = " & snpProcesso("CDPROCESSO").Value

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then GoTo finaliza

        If Not glbSnapShot.EOF Then
            nrSequenciaDoc = glbSnapShot("NRSEQUENCIA").Value + 1
        End If

        'pesquisa documento de petição intermediária do processo
        glbSQL = String.Format(" SELECT  * 
                    FROM    DOCUMENTOPROCESSO
                    WHERE   CDPROCESSO = {0}
                            AND NRSEQUENCIA = {1}", snpProcesso("CDPROCESSO").Value, nrSequenciaDoc)

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_DYNASET, glbPlataforma, snpDocumentoProcesso) Then GoTo finaliza

        ' Normally no row has the new number, so one is added with document type 3 and the form
        ' description.
        If snpDocumentoProcesso.EOF Then
            snpDocumentoProcesso.AddNew()

            snpDocumentoProcesso("CDPROCESSO").Value = snpProcesso("CDPROCESSO").Value
            snpDocumentoProcesso("NRSEQUENCIA").Value = nrSequenciaDoc
            snpDocumentoProcesso("DSDOCUMENTO").Value = lblFormulario.Caption
            snpDocumentoProcesso("CDTIPODOCUMENTO").Value = 3
        Else
            ' If a row already has that number, it is edited instead, and the number written to
            ' the petition row drops by one; for example, 5 becomes 4.
            snpDocumentoProcesso.Edit()
            nrSequenciaDoc -= 1
        End If

        snpDocumentoProcesso("DTGRAVADOC").Value = Now()

        ' Função que grava o ARQUIVO no Banco de Dados.
        If supGravaArquivoBanco(App6.Path & "\DoctosSAJ_PINT.pdf", snpDocumentoProcesso("sbdocumento")) Then
            ' The row is saved only if the PDF was written into its sbdocumento field.
            snpDocumentoProcesso.Update(dbUpdateRegular, False)
            ' The new petition row gets status 1 and the given CDTIPODIVERSA.
            glbProcesso = String.Format("INSERT INTO SAJ_PETINTERMEDIARIA (
                            CDPROCESSO, 
                            NRSEQUENCIADOC, 
                            CDSTATUS, 
                            CDTIPODIVERSA
                        ) 
                        VALUES (
                            {0},
                            {1},
                            1,
                            {2}
                        )", snpProcesso("CDPROCESSO").Value, nrSequenciaDoc, parcdTipoDiversa)
            ' The commit happens only after both writes succeed; any earlier failure falls through
            ' to the rollback.
            If supCreateRecordset(glbProcesso, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) = True Then
                supCommitTrans()
                resultado = True
                Return resultado
            End If
        End If
finaliza:
        ' Reached on any failed query, file write or insert; the whole transaction is undone and
        ' the result stays False.
        supRollback()

        Return resultado
    End Function

    ''' <summary>
    ''' Copies the code of the pending petition (status 1, same type) onto the latest document of
    ''' the current process, within a transaction.
    ''' </summary>
    Private Function funGravaDocumentoProcessoPeticao(parcdTipoDiversa As Short) As Boolean
        Dim snpDocumentoProcesso As DAORecordset
        Dim nrSequenciaDoc As Short = 1
        Dim cdPetIntermediaria As Integer
        Dim resultado As Boolean = False

        supBeginTrans()
        glbSQL = "SELECT COALESCE(MAX(NRSEQUENCIA), 0) NRSEQUENCIA FROM DOCUMENTOPROCESSO WHERE CDPROCESSO = " & snpProcesso("CDPROCESSO").Value

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then GoTo finaliza

        ' Unlike funGravaDocumentoProcesso, this uses the highest existing sequence, meaning the
        ' latest document, not the next one.
        If Not glbSnapShot.EOF Then
            nrSequenciaDoc = glbSnapShot("NRSEQUENCIA").Value
        End If

        'pesquisa documento de petição intermediária do processo
        glbSQL = String.Format("SELECT *  FROM SAJ_PETINTERMEDIARIA WHERE CDPROCESSO = {0} AND NRSEQUENCIADOC = {1} AND CDSTATUS = 1 AND CDTIPODIVERSA = {2}", snpProcesso("CDPROCESSO").Value, nrSequenciaDoc, parcdTipoDiversa)

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then GoTo finaliza

        ' If no pending petition matches, cdPetIntermediaria stays 0 and 0 is written.
        If Not glbSnapShot.EOF Then
            cdPetIntermediaria = glbSnapShot("cdPetIntermediariaSAJ").Value
        End If

        'pesquisa documento de petição intermediária do processo
        glbSQL = String.Format(" SELECT  * 
                    FROM    DOCUMENTOPROCESSO
                    WHERE   CDPROCESSO = {0}
                            AND NRSEQUENCIA = {1}", snpProcesso("CDPROCESSO").Value, nrSequenciaDoc)

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_DYNASET, glbPlataforma, snpDocumentoProcesso) Then GoTo finaliza

        If Not snpDocumentoProcesso.EOF Then
            snpDocumentoProcesso.Edit()
            snpDocumentoProcesso("cdPetIntermediariaSAJ").Value = cdPetIntermediaria
            snpDocumentoProcesso.Update(dbUpdateRegular, False)
        End If

        ' The commit happens even when no document row exists; only a failed query rolls back.
        supCommitTrans()
        resultado = True
        Return resultado

finaliza:
        supRollback()
        Return resultado
    End Function

    ''' <summary>
    ''' The lookup button works only in column 1. A pick fills the cell, moves on and clears
    ''' glbItemSelect; otherwise the Home key is sent.
    ''' </summary>
    Private Sub trgProcessos_ClickButton() Handles trgProcessos.ButtonClick
        On Error GoTo funErro
        If trgProcessos.ColumnIndex = 1 Then
            funConsultaTabela("Pessoa_Processo")

            If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
                trgProcessos.ColumnText(trgProcessos.ColumnIndex) = CStr(glbItemSelect)
                SendKeys("{TAB}", False)
                glbItemSelect = Null6
            Else
                SendKeys("{Home}", False)
            End If
        End If

        Exit Sub

funErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case vbOK
                Resume
            Case vbCancel
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Resolves a typed value to a process. A numeric value is tried as a code first, and any value
    ''' can then be tried as a distribution number. The process is stored in locProcessos at the
    ''' edited row and shown across columns 1 to 3.
    ''' </summary>
    Private Sub trgProcessos_ValidateCell(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgProcessos.CellValidate
        Dim processo As DTOProcesso
        Try

            If Not supValidaCampo(trgProcessos) Then Exit Sub

            Select Case Col
                Case 1
                    If Value <> "" Then
                        Try
                            Dim tryParseResult As Integer = 0
                            ' Non-numeric text skips the code lookup and goes straight to the
                            ' distribution-number lookup.
                            If Integer.TryParse(Value, tryParseResult) Then
                                processo = ProcessoControlador.ObterPeloCodigo(Value)
                            End If
                        Catch
                            ' A lookup exception ends validation with Cancel set and
                            ' without storing anything in locProcessos.
                            supSMsgBox(supRetornaErroTraduzido(Err, True), 16)
                            Cancel = True
                            Exit Sub
                        End Try
                        If IsNothing(processo) Then
                            Try
                                processo = ProcessoControlador.ObterPeloNumeroDeDistribuicao(Value)
                            Catch
                                supSMsgBox(supRetornaErroTraduzido(Err, True), 16)
                                Cancel = True
                                Exit Sub
                            End Try
                        End If
                        If IsNothing(processo) Then
                            supSMsgBox("Processo não localizado!", vbExclamation + vbOKOnly)
                            Cancel = True
                            Exit Sub
                        End If
                        ' Duplicates are found with the array's Contains, so equality follows
                        ' DTOProcesso's own comparison.
                        If locProcessos.Contains(processo) Then
                            supSMsgBox("Processo já está na relação!", vbExclamation + vbOKOnly)
                            Cancel = True
                            Exit Sub
                        End If
                    Else
                        supSMsgBox("Campo com conteúdo obrigatório!", vbExclamation + vbOKOnly)
                        Cancel = True
                        Exit Sub
                    End If

                    ' Only reached when the value was filled and resolved to a new process.
                    locProcessos(Row) = processo
                    Me.trgProcessos.ColumnText(1) = locProcessos(Row).Codigo
                    Me.trgProcessos.ColumnText(2) = locProcessos(Row).NrDistribuicao
                    ' Column 3 shows the name of the last person flagged as principal, or nothing
                    ' when none is flagged.
                    Me.trgProcessos.ColumnText(3) = locProcessos(Row).Pessoas.LastOrDefault(Function(x) x.Principal)?.Nome
            End Select
        Catch ex As Exception
            Screen6.MousePointer = MousePointerConstants.vbDefault
            supLimpaForm(Me)
        End Try
    End Sub

    ''' <summary>
    ''' Supplies grid cell text from locProcessos; a row whose entry is Nothing is left blank.
    ''' </summary>
    Private Sub trgProcessos_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles trgProcessos.Fetch
        On Error GoTo funErro

        If locProcessos(Row) IsNot Nothing Then

            Select Case Col
                Case 1
                    Value = locProcessos(Row).Codigo
                Case 2
                    Value = locProcessos(Row).NrDistribuicao
                Case 3
                    Value = locProcessos(Row).Pessoas.LastOrDefault(Function(x) x.Principal)?.Nome
            End Select
        End If

        Exit Sub

funErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case vbOK
                Resume
            Case vbCancel
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub trgProcessos_ExcluirLinha(Row As Integer) Handles trgProcessos.RowDelete
        ExcluiLinha()
    End Sub

    ''' <summary>
    ''' Removes the grid's current row from locProcessos by shifting later entries down one place
    ''' and shrinking the array. Row index 0 is never removed.
    ''' </summary>
    Private Sub ExcluiLinha()

        On Error GoTo funErro

        ' Se a linha a ser exluida for maior que zero
        ' Então movimenta o array
        If trgProcessos.RowIndex > 0 Then
            Dim i As Short
            ' For example, with upper bound 3 and RowIndex 1, entries 2 and 3 move to 1 and 2, and
            ' the bound drops to 2.
            For i = trgProcessos.RowIndex + 1 To trgProcessos.Rows
                locProcessos(i - 1) = locProcessos(i)
            Next i

            ReDim Preserve locProcessos(UBound6(locProcessos, 1) - 1)

            ' Se não existir nenhuma linha no objeto
            ' Então dimencionaria para 1 o tamanho do array
            ' Senão recalcula o array
            If UBound6(locProcessos, 1) = 0 Then
                IncluiNovaLinha()
            Else
                ' When the array shrinks to bound 0, a fresh empty line is added instead, so the
                ' list keeps at least one editable row.
                trgProcessos.Rows = UBound6(locProcessos, 1)
            End If
        End If

        Exit Sub

funErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case vbOK
                Resume
            Case vbCancel
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub trgProcessos_InserirLinha(Row As Integer) Handles trgProcessos.RowInsert
        IncluiNovaLinha()
    End Sub

    ''' <summary>
    ''' Grows the array by one empty entry and sets the grid row count to match the new upper bound.
    ''' </summary>
    Private Sub IncluiNovaLinha()
        On Error GoTo funErro
        ReDim Preserve locProcessos(UBound6(locProcessos, 1) + 1)
        trgProcessos.Rows = UBound6(locProcessos, 1)
        Exit Sub

funErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case vbOK
                Resume
            Case vbCancel
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Switching tabs discards both the range and the list.
    ''' </summary>
    Private Sub tabDados_Click(ByRef value As Short) Handles tabDados.Click
        InicializaArgumentos()
    End Sub

    Private Sub InicializaArgumentos()
        ' Leaves a single Nothing entry and zero grid rows. On the Relacao tab, one row is then
        ' added, giving bound 1 and Rows 1.
        ReDim locProcessos(0)
        locProcessos(0) = Nothing

        mskCdProcessoIni.Text = String.Empty
        lblAreaIni.Caption = String.Empty
        lblTipoIni.Caption = String.Empty
        lblAssuntoIni.Caption = String.Empty

        mskcdProcessoFinal.Text = String.Empty
        lblAreafim.Caption = String.Empty
        lblTipoFim.Caption = String.Empty
        lblAssuntoFim.Caption = String.Empty

        trgProcessos.Rows = 0

        If tabDados.Tab = EnumAbas.Relacao Then
            IncluiNovaLinha()
        End If
    End Sub

#Region "Enums"
    ''' <summary>
    ''' The values match tabDados.Tab indexes: 0 is the code range and 1 is the process list.
    ''' </summary>
    Friend Enum EnumAbas
        Faixa = 0
        Relacao = 1
    End Enum
#End Region

End Class
