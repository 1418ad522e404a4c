' Prints one of five location tables (Bairro, Logradouro, Municipio, TipoLogradouro,
' UnidadeFederacao) as an XLS report through the supXLS routines. The table is picked by combo
' index, and rows are sorted by code or by name. The Imprime handler builds the SQL from the combo
' index, the optional municipality filter and the sort option. It opens snpRelatorio as a snapshot
' and, when rows exist, passes control to ImprimeTabela. ImprimeTabela writes one sheet row per
' record and calls ImprimeCabecalho at page breaks and, for Bairro and Logradouro, at each change
' of municipality. The two routines share the open recordset, the row counter locLinha and the
' title flag locImprimiCabecalho, so the header routine only works while the recordset sits on a
' row.
#Region "Option"
Option Strict Off
#End Region

#Region "Imports"
Imports VB = Microsoft.VisualBasic
Imports System.Diagnostics
Imports System.Windows.Forms
Imports TORRAVO.Utils.Functions
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUEXCEL
Imports LannoLia.modSUSQL
#End Region

Friend Class frmRelTabelasLocalizacao
    Inherits PrilaLio.SUForm

#Region "Declarações"
    ''' <summary>
    ''' Snapshot opened by the Imprime handler and read row by row in ImprimeTabela; ImprimeTabela
    ''' closes it on normal completion, on setup failure and on the error path.
    ''' </summary>
    Private snpRelatorio As VBLibrary.DAORecordset
    Private snpNumerico As VBLibrary.DAORecordset

    Private locRel As String
    ''' <summary>
    ''' Report title chosen per table in the Imprime handler; ImprimeTabela and ImprimeCabecalho
    ''' print it at the top of each page.
    ''' </summary>
    Private locTituloGrafico As String

    ''' <summary>
    ''' Current sheet row, starting at 2; the supXLS calls receive it and supXLSPulaLinha advances
    ''' it, and the page-break test is computed from it.
    ''' </summary>
    Private locLinha As Integer

    ''' <summary>
    ''' Title flag: 1 means the title still has to be printed on the current page, 2 means it has
    ''' been printed.
    ''' </summary>
    Private locImprimiCabecalho As Short

    ''' <summary>
    ''' Tagged parameter string built in ImprimeTabela and passed to supXLSInicializaRelatorio.
    ''' </summary>
    Private locParametro As String

    ''' <summary>
    ''' Page numbers of the current row and of the row nine lines ahead; when they differ, a new
    ''' page is started.
    ''' </summary>
    Private loctotPaginasAtual As Short
    Private loctotPaginasFutur As Short

    ''' <summary>
    ''' Two sort options: index 1 sorts each query by code, any other choice sorts by name; the
    ''' Limpa button selects index 1.
    ''' </summary>
    Public optClassificacao As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)

#End Region

#Region "Inicialização"
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        optClassificacao = New VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optClassificacao_000, optClassificacao_001})
        MyBase.ObjectIsInitializing = False
    End Sub
#End Region

#Region "Controles"
    ''' --------------------------------------------------------------------------------------------
    ''' <summary>
    '''     Evento clique da combo de tabelas de Localização.
    ''' </summary>
    ''' --------------------------------------------------------------------------------------------
    Private Sub cboTabelasLocalizacao_Click() Handles cboTabelasLocalizacao.Click

        ' Indexes 0 and 1 build the Bairro and Logradouro queries, which accept a municipality
        ' filter, so the field is shown only for them. Every case clears the code and its
        ' description, so a new choice starts unfiltered.
        Select Case cboTabelasLocalizacao.ListIndex
            Case 0
                Me.mskcdMunicipio.Visible = True
                Me.mskcdMunicipio.Text = ""
                Me.lbldsMunicipio.Caption = ""

            Case 1
                Me.mskcdMunicipio.Visible = True
                Me.mskcdMunicipio.Text = ""
                Me.lbldsMunicipio.Caption = ""

            Case 2
                Me.mskcdMunicipio.Visible = False
                Me.mskcdMunicipio.Text = ""
                Me.lbldsMunicipio.Caption = ""

            Case 3
                Me.mskcdMunicipio.Visible = False
                Me.mskcdMunicipio.Text = ""
                Me.lbldsMunicipio.Caption = ""

            Case 4
                Me.mskcdMunicipio.Visible = False
                Me.mskcdMunicipio.Text = ""
                Me.lbldsMunicipio.Caption = ""

        End Select

    End Sub

    Private Sub cboTabelasLocalizacao_DropDown() Handles cboTabelasLocalizacao.DropDown

        On Error GoTo TRATA_ERRO

        ' Marks in the combo's Tag that its list has been opened.
        cboTabelasLocalizacao.Tag = "Drop Down"

        Exit Sub

TRATA_ERRO:

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        ' The handler's result decides recovery: 1 retries the failing statement with Resume, 2
        ' clears the form, and any other value just leaves the routine.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime

        On Error GoTo TRATA_ERRO

        ' ListIndex -1 means no table is selected, so nothing is queried.
        If cboTabelasLocalizacao.ListIndex = -1 Then
            supSMsgBox("Tabela para impressão não informada!", vbOKOnly + vbExclamation)
            Exit Sub
        End If

        Select Case cboTabelasLocalizacao.ListIndex

            Case 0
                locTituloGrafico = "Relação de Bairros"
                glbSQL = "SELECT * FROM Bairro "
                If Me.mskcdMunicipio.Text <> "" Then
                    ' Val keeps only the leading numeric part of the text, so "12a" becomes 12.
                    ' CLng then makes the filter an integer literal in the WHERE clause.
                    glbSQL = glbSQL & " WHERE cdmunicipio = " & CLng(Val(Me.mskcdMunicipio.Text)) & " "
                End If
                ' cdMunicipio always comes first in the ORDER BY. This keeps each municipality's
                ' rows contiguous, which ImprimeTabela needs to print one group header per
                ' municipality.
                If optClassificacao(1).Value = True Then
                    glbSQL = glbSQL & "ORDER BY cdMunicipio, cdBairro"
                Else
                    glbSQL = glbSQL & "ORDER BY cdMunicipio, nmBairro"
                End If

            Case 1
                locTituloGrafico = "Relação de Logradouros"
                glbSQL = "SELECT * FROM Logradouro "
                If Me.mskcdMunicipio.Text <> "" Then
                    glbSQL = glbSQL & " WHERE cdmunicipio = " & CLng(Val(Me.mskcdMunicipio.Text)) & " "
                End If
                If optClassificacao(1).Value = True Then
                    glbSQL = glbSQL & "ORDER BY cdMunicipio, cdLogradouro"
                Else
                    glbSQL = glbSQL & "ORDER BY cdMunicipio, naLogradouro"
                End If

            ' Municipio, TipoLogradouro and UnidadeFederacao take no municipality filter, only the
            ' sort choice.
            Case 2
                locTituloGrafico = "Relação de Municípios"
                glbSQL = "SELECT * FROM Municipio "
                If optClassificacao(1).Value = True Then
                    glbSQL = glbSQL & "ORDER BY cdMunicipio"
                Else
                    glbSQL = glbSQL & "ORDER BY nmMunicipio"
                End If


            Case 3
                locTituloGrafico = "Relação de Tipos de Logradouro"
                glbSQL = "SELECT * FROM TipoLogradouro "
                If optClassificacao(1).Value = True Then
                    glbSQL = glbSQL & "ORDER BY cdTpLogradouro"
                Else
                    glbSQL = glbSQL & "ORDER BY nmTpLogradouro"
                End If

            Case 4
                locTituloGrafico = "Relação de Unidades de Federação"
                glbSQL = "SELECT * FROM UnidadeFederacao "
                If optClassificacao(1).Value = True Then
                    glbSQL = glbSQL & "ORDER BY sgUF"
                Else
                    glbSQL = glbSQL & "ORDER BY nmUF"
                End If

        End Select

        ' Shows the hourglass while supCreateRecordset opens the snapshot; both the failure and
        ' success paths restore the default pointer.
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpRelatorio) Then
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        ' An empty result is reported instead of printed. For indexes 0 and 1 the message also
        ' allows that the municipality filter matched no rows.
        If snpRelatorio.EOF Then
            If cboTabelasLocalizacao.ListIndex = 0 Then
                supSMsgBox("A tabela " & cboTabelasLocalizacao.List(cboTabelasLocalizacao.ListIndex) & " está vazia ou não existem Bairros com o Município selecionado!", vbOKOnly + vbExclamation)
            ElseIf cboTabelasLocalizacao.ListIndex = 1 Then
                supSMsgBox("A tabela " & cboTabelasLocalizacao.List(cboTabelasLocalizacao.ListIndex) & " está vazia ou não existem Logradouros com o Município selecionado!", vbOKOnly + vbExclamation)
            Else
                supSMsgBox("A tabela " & cboTabelasLocalizacao.List(cboTabelasLocalizacao.ListIndex) & " está vazia!", vbOKOnly + vbExclamation)
            End If
        Else
            ' ImprimeTabela relies on this EOF test: it reads the first row's cdMunicipio before
            ' its loop.
            ImprimeTabela(locTituloGrafico)
        End If

        ' The form is cleared after printing or after the empty-table message.
        Call supLimpaForm(Me)

        Exit Sub

TRATA_ERRO:

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' --------------------------------------------------------------------------------------------
    ''' <summary>
    '''     Rotina executada quando o botão Limpa for pressionado
    ''' </summary>
    ''' --------------------------------------------------------------------------------------------
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        On Error GoTo TRATA_ERRO

        ' Returns the form to its initial state: Imprime enabled, no table selected, sort by code,
        ' municipality field hidden.
        sbbButtonBar.ButtonEnabled("Imprime") = True
        cboTabelasLocalizacao.Enabled = True
        cboTabelasLocalizacao.ListIndex = -1
        Me.optClassificacao(1).Value = True

        Call supVoltaCampo(cboTabelasLocalizacao)

        Me.mskcdMunicipio.Visible = False
        lbldsMunicipio.Caption = ""

        Exit Sub

TRATA_ERRO:

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub
#End Region

#Region "Eventos Form"
    ''' <summary>
    ''' Fills the table combo and centres the form in the main MDI window. With ScaleHeight 9000 and
    ''' Height 5000, Top becomes 4500 − 2500 = 2000.
    ''' </summary>
    Private Sub Form_Load()

        On Error GoTo TRATA_ERRO

        Call subPoeHelpContexIdObjetos(Me)

        Call supAtribuiPermissaoBotoes(Me)

        Call supTornaLabelTransparente(Me)

        Me.Top = (mdiPrincipal.ScaleHeight / 2) - (Me.Height / 2)
        Me.Left = (mdiPrincipal.ScaleWidth / 2) - (Me.Width / 2)

        cboTabelasLocalizacao.AddItem("Unidade da Federação")
        cboTabelasLocalizacao.AddItem("Município")
        cboTabelasLocalizacao.AddItem("Tipo de Logradouro")
        cboTabelasLocalizacao.AddItem("Bairro")
        cboTabelasLocalizacao.AddItem("Logradouro")

        ' Defers the first clearing of the form to the first Paint event, handled in Form_Paint.
        Me.Tag = "#LIMPAR#"

        Exit Sub

TRATA_ERRO:

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    Private Sub Form_Paint()

        On Error GoTo TRATA_ERRO

        ' The Tag is reset before clearing, so later repaints do not clear again. KeyPreview is
        ' switched on only after this first clear.
        If Me.Tag = "#LIMPAR#" Then
            Me.Tag = ""
            supLimpaForm(Me)
            Me.KeyPreview = True
        End If

        Exit Sub

TRATA_ERRO:

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Writes the report for the open snpRelatorio. The caller must have opened it with at least
    ''' one row, and the combo index must be the one used to build the query.
    ''' </summary>
    Private Sub ImprimeTabela(ByVal PARTITULOGRAFICO As String)

        On Error GoTo TRATA_ERRO

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        locLinha = 2

        ' Joins, in tags, the version formatted as "@@@.@@.@@", the upper-cased prefecture name,
        ' and the user code padded to three digits as a file name (user 7 gives "007.XLS"). It
        ' also adds the current time as hh:mm, then fixed ME, MD, MS, MI, CS, CI and ORIENT tags.
        locParametro = "<@" & VBLibrary.VB6Methods.Format6(VERSAO_ATUAL, "@@@.@@.@@") & "@><@" & UCase(glbNmPrefeitura.Value) & "@><@" & VBLibrary.VB6Methods.Format6(glbCdUsuario, "000") & ".XLS@><@" & VBLibrary.VB6Methods.Format6(Now, "hh:mm") & "@><ME:01,00><MD:01,00><MS:02,00><MI:05,00><CS:01,00><CI:00,00><ORIENT:1>"
        ' The LOGO tag is added only when the global logo option is on.
        If glbIdImprimeLogoRelatorios = True Then locParametro = locParametro & "<LOGO>"
        ' If initialization fails, the rows and finalization are skipped. Only the recordset is
        ' closed, the cursor restored and the form cleared.
        If Not supXLSInicializaRelatorio(8, locParametro, False) Then
            snpRelatorio.Close()
            GoTo FIM_RELATORIO
        End If
        ' Resets the global header bounds before the first header is printed.
        glbCabecLinIni = 0
        glbCabecColIni = 0
        glbCabecColFim = 0

        ' Marks the title as pending, so the first ImprimeCabecalho call prints it. For Bairro and
        ' Logradouro, that call also prints the first municipality line.
        locImprimiCabecalho = 1
        ImprimeCabecalho(locTituloGrafico)

        glbCabecLinFim = 0

#Region "Relação de Bairros - Descrição: "
        If cboTabelasLocalizacao.ListIndex = 0 Then

            Dim locMunicipio As Integer
            ' Holds the previous row's municipality. It starts from the first row, so no group
            ' header is repeated before that row.
            locMunicipio = snpRelatorio("cdMunicipio").Value

            Do While snpRelatorio.EOF = False
                ' A change of municipality starts a new group header. ImprimeCabecalho reads the
                ' municipality from the current row, so it has to run before that row is printed
                ' and before MoveNext.
                If Val(locMunicipio) <> Val(snpRelatorio("cdMunicipio").Value) Then
                    ImprimeCabecalho(locTituloGrafico)
                End If

                Call supXLSImprimeCelula(snpRelatorio("cdBairro"), locLinha, 1, "C", 8, , , , , , 0)
                Call supXLSImprimeCelula(snpRelatorio("nmBairro"), locLinha, 2, "E", 8, , , , , , 0)
                Call supXLSPulaLinha(1, locLinha)

                ' Page test used in every loop. With 60 lines per page and locLinha 52,
                ' Int(52/60)=0 and Int(61/60)=1, so a new page starts. With locLinha 50, both
                ' values are 0 and printing continues.
                loctotPaginasAtual = Int(locLinha / glbnrLinhasPorPagina)
                loctotPaginasFutur = Int((locLinha + 9) / glbnrLinhasPorPagina)

                ' After a page break the title is pending again, and ImprimeCabecalho reprints it
                ' with the column headings.
                If (loctotPaginasFutur - loctotPaginasAtual) <> 0 Then

                    Call supXLSNovaPagina(locLinha)
                    locImprimiCabecalho = 1
                    ImprimeCabecalho(locTituloGrafico)

                End If

                ' Prints the title if it is still pending here. ImprimeCabecalho normally sets the
                ' flag to 2 after printing it.
                If locImprimiCabecalho = 1 Then
                    Call supXLSImprimeCelula(PARTITULOGRAFICO, locLinha, 1, "C", 10, XL_ESTILO.XL_NEGRITO)
                    locImprimiCabecalho = 2
                End If

                locMunicipio = snpRelatorio("cdMunicipio").Value
                snpRelatorio.MoveNext()
            Loop

            ' Column widths for the code and description columns.
            Call supXLSAjustaColuna(1, 9)
            Call supXLSAjustaColuna(2, 74)

        End If
#End Region

#Region "Relação de Logradouros - Descrição: "
        If cboTabelasLocalizacao.ListIndex = 1 Then

            ' Same grouping by municipality as the Bairro block, with the Logradouro code and name
            ' columns.
            Dim locMunicipio As Integer
            locMunicipio = snpRelatorio("cdMunicipio").Value

            Do While snpRelatorio.EOF = False
                If Val(locMunicipio) <> Val(snpRelatorio("cdMunicipio").Value) Then
                    ImprimeCabecalho(locTituloGrafico)
                End If

                Call supXLSImprimeCelula(snpRelatorio("CdLogradouro"), locLinha, 1, "C", 8, , , , , , 0)
                Call supXLSImprimeCelula(snpRelatorio("naLogradouro"), locLinha, 2, "E", 8, , , , , , 0)
                Call supXLSPulaLinha(1, locLinha)

                loctotPaginasAtual = Int(locLinha / glbnrLinhasPorPagina)
                loctotPaginasFutur = Int((locLinha + 9) / glbnrLinhasPorPagina)

                If (loctotPaginasFutur - loctotPaginasAtual) <> 0 Then

                    Call supXLSNovaPagina(locLinha)
                    locImprimiCabecalho = 1
                    ImprimeCabecalho(locTituloGrafico)

                End If

                If locImprimiCabecalho = 1 Then
                    Call supXLSImprimeCelula(PARTITULOGRAFICO, locLinha, 1, "C", 10, XL_ESTILO.XL_NEGRITO)
                    locImprimiCabecalho = 2
                End If

                locMunicipio = snpRelatorio("cdMunicipio").Value
                snpRelatorio.MoveNext()
            Loop

            Call supXLSAjustaColuna(1, 9)
            Call supXLSAjustaColuna(2, 74)

        End If
#End Region

#Region "Relação de Municípios - Descrição: "
        ' Municipalities are printed without grouping: code, name, UF and the code in column 4
        ' (heading "Código do TJ").
        If cboTabelasLocalizacao.ListIndex = 2 Then

            Do While snpRelatorio.EOF = False

                Call supXLSImprimeCelula(snpRelatorio("cdMunicipio"), locLinha, 1, "C", 8, , , , , , 0)
                Call supXLSImprimeCelula(snpRelatorio("nmMunicipio"), locLinha, 2, "E", 8, , , , , , 0)
                Call supXLSImprimeCelula(snpRelatorio("sgUF"), locLinha, 3, "C", 8, , , , , , 0)
                Call supXLSImprimeCelula(snpRelatorio("cdMunicipioTJ"), locLinha, 4, "C", 8, , , , , , 0)
                Call supXLSPulaLinha(1, locLinha)

                loctotPaginasAtual = Int(locLinha / glbnrLinhasPorPagina)
                loctotPaginasFutur = Int((locLinha + 9) / glbnrLinhasPorPagina)

                If (loctotPaginasFutur - loctotPaginasAtual) <> 0 Then

                    Call supXLSNovaPagina(locLinha)
                    locImprimiCabecalho = 1
                    ImprimeCabecalho(locTituloGrafico)

                End If

                If locImprimiCabecalho = 1 Then
                    Call supXLSImprimeCelula(PARTITULOGRAFICO, locLinha, 1, "C", 10, XL_ESTILO.XL_NEGRITO)
                    locImprimiCabecalho = 2
                End If

                snpRelatorio.MoveNext()

            Loop

            ' Widths for the four Municipio columns; column 2 is narrowed to 45 to make room for
            ' columns 3 and 4.
            Call supXLSAjustaColuna(1, 9)
            Call supXLSAjustaColuna(2, 45)
            Call supXLSAjustaColuna(3, 6)
            Call supXLSAjustaColuna(4, 40)
        End If
#End Region

#Region "Relação de Tipos de Logradouro - Descrição: "
        ' Street types: code, name and the code in column 3 (heading "Código do TJ"), with no
        ' grouping.
        If cboTabelasLocalizacao.ListIndex = 3 Then
            Do While snpRelatorio.EOF = False

                Call supXLSImprimeCelula(snpRelatorio("cdTpLogradouro"), locLinha, 1, "C", 8, , , , , , 0)
                Call supXLSImprimeCelula(snpRelatorio("NmTpLogradouro"), locLinha, 2, "E", 8, , , , , , 0)
                Call supXLSImprimeCelula(snpRelatorio("cdTpLogradouroTJ"), locLinha, 3, "C", 8, , , , , , 0)
                Call supXLSPulaLinha(1, locLinha)

                loctotPaginasAtual = Int(locLinha / glbnrLinhasPorPagina)
                loctotPaginasFutur = Int((locLinha + 9) / glbnrLinhasPorPagina)

                If (loctotPaginasFutur - loctotPaginasAtual) <> 0 Then

                    Call supXLSNovaPagina(locLinha)
                    locImprimiCabecalho = 1
                    ImprimeCabecalho(locTituloGrafico)

                End If

                If locImprimiCabecalho = 1 Then
                    Call supXLSImprimeCelula(PARTITULOGRAFICO, locLinha, 1, "C", 10, XL_ESTILO.XL_NEGRITO)
                    locImprimiCabecalho = 2
                End If

                snpRelatorio.MoveNext()

            Loop

            Call supXLSAjustaColuna(1, 9)
            Call supXLSAjustaColuna(2, 50)
            Call supXLSAjustaColuna(3, 35)
        End If
#End Region

#Region "Relação de Unidades de Federação - Descrição: "
        ' Federative units: sgUF serves as the code column, sorted by sgUF or nmUF.
        If cboTabelasLocalizacao.ListIndex = 4 Then

            Do While snpRelatorio.EOF = False

                Call supXLSImprimeCelula(snpRelatorio("sgUF"), locLinha, 1, "C", 8, , , , , , 0)
                Call supXLSImprimeCelula(snpRelatorio("nmUF"), locLinha, 2, "E", 8, , , , , , 0)
                Call supXLSPulaLinha(1, locLinha)

                loctotPaginasAtual = Int(locLinha / glbnrLinhasPorPagina)
                loctotPaginasFutur = Int((locLinha + 9) / glbnrLinhasPorPagina)

                If (loctotPaginasFutur - loctotPaginasAtual) <> 0 Then

                    Call supXLSNovaPagina(locLinha)
                    locImprimiCabecalho = 1
                    ImprimeCabecalho(locTituloGrafico)

                End If

                If locImprimiCabecalho = 1 Then
                    Call supXLSImprimeCelula(PARTITULOGRAFICO, locLinha, 1, "C", 10, XL_ESTILO.XL_NEGRITO)
                    locImprimiCabecalho = 2
                End If

                snpRelatorio.MoveNext()

            Loop

            Call supXLSAjustaColuna(1, 9)
            Call supXLSAjustaColuna(2, 74)

        End If
#End Region

        ' Closes the recordset before page setup and finalization, which use only the global
        ' margin and orientation settings.
        snpRelatorio.Close()

        Call supXLSAjustaPagina(glbnrMargemEsquerda, glbnrMargemDireita, glbnrMargemSuperior, glbnrMargemInferior, glbnrMargemCabecSuperior, glbnrMargemCabecInferior, glbnrOrientacao)

        ' Finalization receives the global page-break setting, the title and the prefecture name.
        Call supXLSFinalizaRelatorio(glbQuebraPagina, PARTITULOGRAFICO, glbNmPrefeitura.Value, False, True)

' Shared exit for normal completion and for a failed report initialization: restores the pointer
' and clears the form.
FIM_RELATORIO:

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Call supLimpaForm(Me)

        Exit Sub

TRATA_ERRO:

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        ' Reached when the error handler does not Resume; closes the recordset on the error path.
        snpRelatorio.Close()

    End Sub

    ''' <summary>
    ''' Writes a page or group header at locLinha. When the row falls within nine lines of a page
    ''' end it starts a new page, and if the title is pending it prints it. It then merges columns 1
    ''' to 5 of that row and skips four lines before the headings.
    ''' </summary>
    Sub ImprimeCabecalho(ByVal PARTITULOGRAFICO As String)
        Try
            loctotPaginasAtual = Int(locLinha / glbnrLinhasPorPagina)
            loctotPaginasFutur = Int((locLinha + 9) / glbnrLinhasPorPagina)

            ' Same page test as the print loops, so a header is never left at the foot of a page.
            If (loctotPaginasFutur - loctotPaginasAtual) <> 0 Then

                Call supXLSNovaPagina(locLinha)
                locImprimiCabecalho = 1

            End If

            If locImprimiCabecalho = 1 Then
                Call supXLSImprimeCelula(PARTITULOGRAFICO, locLinha, 1, "C", 10, XL_ESTILO.XL_NEGRITO)
                locImprimiCabecalho = 2
            End If


            Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 5)
            Call supXLSPulaLinha(4, locLinha)

            ' For Bairro and Logradouro, the municipality line uses the current recordset row. It
            ' shows its code and the name returned by ProcuraMunicipio, across a merged row of
            ' columns 1 to 5.
            If cboTabelasLocalizacao.ListIndex = 0 Then
                Call supXLSImprimeCelula("Município: " & snpRelatorio("cdMunicipio").Value & "  -  " & ProcuraMunicipio(snpRelatorio("cdMunicipio").Value), locLinha, 1, "E", 9)
                Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 5)
                Call supXLSPulaLinha(1, locLinha)
                Call supXLSImprimeCelula("Código", locLinha, 1, "C", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSImprimeCelula("Descrição", locLinha, 2, "E", 10, XL_ESTILO.XL_NEGRITO)
                ' Heading rows are shaded gray across columns 1 to 5, whatever the number of
                ' columns the table uses.
                Call supXLSPintaCelulas(locLinha, 1, locLinha, 5, enuIndiceCores.CINZA_25)

            ElseIf cboTabelasLocalizacao.ListIndex = 1 Then
                Call supXLSImprimeCelula("Município: " & snpRelatorio("cdMunicipio").Value & "  -  " & ProcuraMunicipio(snpRelatorio("cdMunicipio").Value), locLinha, 1, "E", 9)
                Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 5)
                Call supXLSPulaLinha(1, locLinha)
                Call supXLSImprimeCelula("Código", locLinha, 1, "C", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSImprimeCelula("Descrição", locLinha, 2, "E", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSPintaCelulas(locLinha, 1, locLinha, 5, enuIndiceCores.CINZA_25)

            ElseIf cboTabelasLocalizacao.ListIndex = 2 Then
                Call supXLSImprimeCelula("Código", locLinha, 1, "C", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSImprimeCelula("Descrição", locLinha, 2, "E", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSImprimeCelula("UF", locLinha, 3, "C", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSImprimeCelula("Código do TJ", locLinha, 4, "C", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSPintaCelulas(locLinha, 1, locLinha, 5, enuIndiceCores.CINZA_25)

            ElseIf cboTabelasLocalizacao.ListIndex = 3 Then
                Call supXLSImprimeCelula("Código", locLinha, 1, "C", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSImprimeCelula("Descrição", locLinha, 2, "E", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSImprimeCelula("Código do TJ", locLinha, 3, "C", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSPintaCelulas(locLinha, 1, locLinha, 5, enuIndiceCores.CINZA_25)

            ElseIf cboTabelasLocalizacao.ListIndex = 4 Then
                Call supXLSImprimeCelula("Sigla", locLinha, 1, "C", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSImprimeCelula("Descrição", locLinha, 2, "E", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSPintaCelulas(locLinha, 1, locLinha, 5, enuIndiceCores.CINZA_25)
            End If

            ' Leaves two lines between the headings and the first data row.
            Call supXLSPulaLinha(2, locLinha)
        Catch ex As Exception
            ' Errors are shown as a translated message and not raised, so the calling loop keeps
            ' printing.
            supSMsgBox(supRetornaErroTraduzido(Err, (True)), vbOKOnly + vbCritical)
        End Try
    End Sub

    ''' --------------------------------------------------------------------------------------------
    ''' <summary>
    '''     Código executado ao fechar o formulário
    ''' </summary>
    ''' <param name="Cancel">
    '''     Para cancelar a descarga de um formulário, defina o argumento Cancel a True
    ''' </param>
    ''' --------------------------------------------------------------------------------------------
    Private Sub Form_Unload(ByRef Cancel As Short)

    End Sub
#End Region

#Region "Evento da Chamada do Form de Consulta Genérica"
    Private Sub mskcdMunicipio_ClickButton() Handles mskcdMunicipio.ButtonClick

        On Error GoTo TRATA_ERRO

        ' Define qual Tabela sera Pesquisada
        Call funConsultaTabela("Municipio")

        ' Coloca o Foco no Campo
        Call supVoltaCampo(mskcdMunicipio)

        ' Recebe os dados da Tabela Selecionada
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            ' A selection from the lookup fills the field.
            mskcdMunicipio.Text = glbItemSelect

            ' TAB moves focus out of the field, which fires mskcdMunicipio_Leave so the code is
            ' validated and its name is looked up.
            Call SendKeys("{TAB}")
        Else
            ' Cancelling the lookup clears the whole form, not just this field.
            Call supLimpaForm(Me)
        End If

        Exit Sub

TRATA_ERRO:

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    Private Sub mskcdMunicipio_Leave() Handles mskcdMunicipio.Leave

        On Error GoTo TRATA_ERRO

        ' If supValidaCampo rejects the field, the routine stops before the lookup.
        If Not supValidaCampo(mskcdMunicipio) Then Exit Sub

        ' An empty code is accepted and means no municipality filter in the Imprime query.
        If mskcdMunicipio.Text <> "" Then

            lbldsMunicipio.Caption = ProcuraMunicipio(Me.mskcdMunicipio.Text)

            ' An empty name from ProcuraMunicipio means the code does not exist. The user is
            ' warned, and focus goes back to the field so the code can be corrected.
            If Me.lbldsMunicipio.Caption = "" Then
                supSMsgBox("Município não cadastrado!", vbExclamation + vbOKOnly)
                supVoltaCampo(Me.mskcdMunicipio)
                Exit Sub
            End If

        End If

        Exit Sub

TRATA_ERRO:

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub
#End Region

End Class
