' Lists the update files recorded in table OcorrenciaCertidaoAtualizacao in a grid, filtered by
' the selected situation option. The Consulta button runs the query and copies each record into
' the form-level array locOcorrencias, then sets the grid's row count. The grid then pulls each
' cell from that array through its Fetch event. Limpa empties the array and grid and resets the
' filter. Every handler passes errors to supVerificaErro, resuming on 1 and clearing the form on
' 2.
Imports LannoLia
Imports VBLibrary
Imports VisualBasic6_Support

Partial Friend Class frmConsArqOcorrCert
    Inherits PrilaLio.SUForm

    Dim snpAtuaOcorrenciaCertidao As VBLibrary.DAORecordset
    Dim locContador As Short
    ''' <summary>
    ''' Filled from slot 1 upward, with slot 0 left empty, so record n sits at index n and the
    ''' array's upper bound equals the number of grid rows.
    ''' </summary>
    Dim locOcorrencias() As typConsOcorrCertidoes

    Private Sub Carrega_TrueGrid()
        On Error GoTo Trata_Erro

        trgArqOcorrencias.Rows = 0
        ' Resetting to one empty slot means an empty or failed query leaves no stale rows for
        ' Fetch to read.
        ReDim locOcorrencias(0)

        'BUSCA OCORRENCIAS
        glbSQL = "SELECT * "
        glbSQL = glbSQL & "FROM OcorrenciaCertidaoAtualizacao "
        ' Item(0) keeps only records that have an update date and Item(1) only those without one.
        ' With neither selected, no WHERE is added and every record is listed. Given the array
        ' order built in InitializeComponents, Item(0) is the control optSituacao_002.
        If optSituacao.Item(0).Value = True Then
            glbSQL = glbSQL & " WHERE dtAtualizacaoAR Is Not Null"
        ElseIf optSituacao.Item(1).Value = True Then
            glbSQL = glbSQL & " WHERE dtAtualizacaoAR Is Null"
        End If

        If Not supCreateRecordset(glbSQL, _
                                            0, _
                                            glbDatabase, _
                                            glbDataBaseODBC, _
                                            TipoRecordset.RECORDSET_SNAPSHOT, _
                                            glbPlataforma, _
                                            snpAtuaOcorrenciaCertidao) Then
            Exit Sub
        End If

        If Not snpAtuaOcorrenciaCertidao.EOF Then

            ' The upper bound equals RecordCount, so slots 1 to RecordCount hold the records and
            ' slot 0 stays empty.
            ReDim locOcorrencias(snpAtuaOcorrenciaCertidao.RecordCount)
            For locContador = 1 To snpAtuaOcorrenciaCertidao.RecordCount
                ' The number is padded to four digits, so a file number of 7 becomes PCAR0007.txt.
                locOcorrencias(locContador).nrArquivo = "PCAR" & VB6Methods.Format6(snpAtuaOcorrenciaCertidao("nrArquivo").Value, "0000", 0, 0) & ".txt"

                locOcorrencias(locContador).dtGeracao = snpAtuaOcorrenciaCertidao("dtGeracao").Value
                locOcorrencias(locContador).QtOcorrencia = snpAtuaOcorrenciaCertidao("qtOcorrencias").Value
                ' A null update date is stored as an empty string, so Fetch shows a blank cell.
                locOcorrencias(locContador).DtAtualizacao = If(IsNull(snpAtuaOcorrenciaCertidao("dtAtualizacaoAR")) = False, snpAtuaOcorrenciaCertidao("dtAtualizacaoAR").Value, "")
                snpAtuaOcorrenciaCertidao.MoveNext()
            Next

            ' Rows is set only after the array is full, because the grid reads each cell back from
            ' it through Fetch.
            trgArqOcorrencias.Rows = VB6ArrayMethods.UBound6(locOcorrencias, 1)
            trgArqOcorrencias.Refresh(0)
        Else
            supSMsgBox("Não existem informações com esta situação", vbExclamation)
        End If

        snpAtuaOcorrenciaCertidao.Close()
        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' Result 1 retries the failing statement; result 2 clears the form.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        On Error GoTo Trata_Erro

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        Call Carrega_TrueGrid()

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub
Trata_Erro:

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        End Select
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        On Error GoTo Trata_Erro

        Call Limpa_Form()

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

    Private Sub Form_Load()
        On Error GoTo Trata_Erro

        Call subPoeHelpContexIdObjetos(Me)
        Call supAtribuiPermissaoBotoes(Me)
        Call supTornaLabelTransparente(Me)

        ' Centres the form on the main MDI window: with ScaleHeight 6000 and Height 2000, Top
        ' becomes 3000 − 1000 = 2000.
        Me.Top = mdiPrincipal.ScaleHeight / 2 - Me.Height / 2
        Me.Left = mdiPrincipal.ScaleWidth / 2 - Me.Width / 2

        ' When glbRetornoAR is False, a message is shown and the form unloads during its own load.
        If glbRetornoAR = False Then
            Call subExibeMensagemSemRetornoAR()
            VB6Methods.Unload6(Me)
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


    Private Sub Form_Unload(ByRef Cancel As Short)

    End Sub

    Private Sub Limpa_Form()

        On Error GoTo Trata_Erro

        trgArqOcorrencias.Rows = 0
        ReDim locOcorrencias(0)
        ' Restores the default filter, which lists only records that have an update date.
        optSituacao.Item(0).Value = True

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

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
    ''' Row indexes locOcorrencias directly, so it depends on the fill starting at slot 1. Columns 1
    ''' to 4 are the file name, generation date, count and update date; any other column leaves
    ''' Value unchanged.
    ''' </summary>
    Private Sub trgArqOcorrencias_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgArqOcorrencias.Fetch
        On Error GoTo Trata_Erro

        Select Case col
            Case 1
                Value = locOcorrencias(Row).nrArquivo
            Case 2
                Value = locOcorrencias(Row).dtGeracao
            Case 3
                Value = CStr(locOcorrencias(Row).QtOcorrencia)
            Case 4
                Value = locOcorrencias(Row).DtAtualizacao
        End Select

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

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        optSituacao = New VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optSituacao_002, optSituacao_001, optSituacao_000})
        MyBase.ObjectIsInitializing = False
    End Sub

    ''' <summary>
    ''' Groups the three option buttons so that Carrega_TrueGrid and Limpa_Form can read them by
    ''' index.
    ''' </summary>
    Public optSituacao As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)


End Class
