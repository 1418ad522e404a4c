' Builds the filter for a process dossier report and writes sections of that report into an Excel
' sheet through the shared Excel helper routines. funFiltrosProcesso turns the filled filter
' fields into a WHERE clause and appends it to the global glbSQL. ImprimeCabecalho,
' subImprimeAndamento and subImprimeEnderCorrespondencia each write one section starting at the
' row held in locLinha and advance it, so the sections stack in the order they are called. Both
' section subs read cdProcesso from the current row of snpProcesso, so that recordset must be open
' and positioned first. Both also overwrite glbSQL with their own queries.
Imports IXRORA.Dominio
Imports IXRORA.Negocio
Imports PrilaLio.VB6
Imports VBLibrary
Imports LannoLia
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUMSGBOX
Imports LannoLia.modSUEXCEL
Imports LannoLia.modSULSTVIEW
Imports LannoLia.modSUSQL
Imports IXRORA.Controlador

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class frmRelProntuarioProcesso
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Process recordset whose current row supplies cdProcesso to both section subs.
    ''' </summary>
    Dim snpProcesso As DAORecordset
    ''' <summary>
    ''' Current Excel row; every print call receives it and supXLSPulaLinha moves it forward, which
    ''' keeps the sections from overwriting each other.
    ''' </summary>
    Dim locLinha As Integer
    Dim locCdProcesso As Double
    Dim loclinhaProc As Integer
    Dim locParametro As String
    Dim locContador As Int16
    Dim locWHERE As String
    Dim locPrimeiraPagina As Boolean
    Dim glfprimeiraVez As Boolean
    ''' <summary>
    ''' Compared only to "SP" when filtering by distribution number; that value alone enables the
    ''' extra selected-process condition.
    ''' </summary>
    Dim locSGUFMunicipio As String

    Dim _controlador As ICertidaoDividaAtivaControlador
    ''' <summary>
    ''' Creates the controller on first access and returns the same instance afterwards.
    ''' </summary>
    Private ReadOnly Property Controlador As ICertidaoDividaAtivaControlador
        Get
            If _controlador Is Nothing Then
                _controlador = New Global.IXRORA.Controlador.CertidaoDividaAtivaControlador
            End If
            Return _controlador
        End Get
    End Property

    ''' <summary>
    ''' Each filled field adds one condition, prefixed with WHERE while the clause is still empty
    ''' and with AND after that. Returns True once the clause is appended to glbSQL. Returns False,
    ''' without touching glbSQL, when no person type is selected or an exception occurs.
    ''' </summary>
    Private Function funFiltrosProcesso() As Boolean

        Dim locTipoPessoa As String
        locTipoPessoa = ""

        Try

            'INICIALIZA VARIAVEL
            locWHERE = ""

            'PROCESSOS
            If (mskcdProcessoInicial.Text <> "") And _
               (mskcdProcessoFinal.Text <> "") Then

                ' locWHERE was just reset, so the range is always the first condition and takes
                ' the WHERE branch. Val reads the masked text as a number: "12" and "30" give
                ' BETWEEN 12 AND 30.
                If locWHERE <> "" Then
                    locWHERE = locWHERE & _
                                " AND Processo.cdprocesso BETWEEN " & Val(mskcdProcessoInicial.Text) & " AND " & Val(mskcdProcessoFinal.Text)
                Else
                    locWHERE = locWHERE & _
                                " WHERE Processo.cdprocesso BETWEEN " & Val(mskcdProcessoInicial.Text) & " AND " & Val(mskcdProcessoFinal.Text)
                End If

            End If

            'Nr Distribuição
            If mskNrDistribuicao.Text <> "" Then

                ' For SP with a positive selected process code, an equality on that process comes
                ' before the distribution-number match. Otherwise only the distribution number
                ' filters.
                If locSGUFMunicipio = "SP" Then
                    If Val(mskCdProcessoSelecionado.Text) > 0 Then
                        If locWHERE <> "" Then
                            locWHERE = locWHERE + " AND "
                        Else
                            locWHERE = locWHERE + " WHERE "
                        End If

                        locWHERE = locWHERE + " Processo.cdprocesso = " & Val(mskCdProcessoSelecionado.Text)

                    End If

                End If

                If locWHERE <> "" Then
                    locWHERE = locWHERE & _
                                " AND "
                Else
                    locWHERE = locWHERE & _
                                " WHERE "
                End If
                ' The value is wrapped in double quotes and each embedded double quote is doubled,
                ' so 12"3 becomes "12""3".
                locWHERE = locWHERE & _
                            " nrDistribuicao = """ & Replace(mskNrDistribuicao.Text, """", """""") & """"

            End If

            ' Area, action type and subject each add an equality when filled; Val turns
            ' non-numeric text into 0.
            If mskCdArea.Text <> "" Then
                If locWHERE = "" Then
                    locWHERE = locWHERE & " where Processo.cdarea = " & Val(mskCdArea.Text)
                Else
                    locWHERE = locWHERE & " and Processo.cdarea = " & Val(mskCdArea.Text)
                End If
            End If


            If mskCdTipoAcao.Text <> "" Then
                If locWHERE = "" Then
                    locWHERE = locWHERE & " where Processo.cdTipoAcao = " & Val(mskCdTipoAcao.Text)
                Else
                    locWHERE = locWHERE & " and Processo.cdTipoAcao = " & Val(mskCdTipoAcao.Text)
                End If
            End If

            If mskcdAssunto.Text <> "" Then
                If locWHERE = "" Then
                    locWHERE = locWHERE & " where Processo.cdAssunto = " & Val(mskcdAssunto.Text)
                Else
                    locWHERE = locWHERE & " and Processo.cdAssunto = " & Val(mskcdAssunto.Text)
                End If
            End If

            ' The person-type condition is built only when the selected-persons option is chosen.
            If optPessoasSelecionadas.Value = True Then
                For locContador = 0 To lstTipoPessoa.ListCount - 1
                    ' When chTodos is 1, every item is selected first, so every type enters the
                    ' list.
                    If chTodos.Value = 1 Then
                        lstTipoPessoa.Selected(locContador) = True
                    End If
                    If lstTipoPessoa.Selected(locContador) = True Then
                        ' Accumulates the ItemData of the selected items as "#2#5", with a leading
                        ' separator before each code.
                        locTipoPessoa = locTipoPessoa & "#" & lstTipoPessoa.ItemData(locContador)
                    End If
                Next
                If locTipoPessoa = "" Then
                    Call supSMsgBox("Nenhum Tipo de Pessoa foi selecionado!", vbExclamation)
                    Call supVoltaCampo(lstTipoPessoa)
                    funFiltrosProcesso = False
                    Exit Function
                End If
                Dim TipoPessoa() As String
                ' Because the string starts with "#", the element at index 0 is empty and the
                ' codes begin at index 1. "#2#5" yields "", "2", "5", which becomes
                ' (PessoaProcesso.inTipoPessoa = 2 OR PessoaProcesso.inTipoPessoa = 5).
                TipoPessoa = VB6Methods.Split6(locTipoPessoa, "#", -1, CompareMethod.Binary)

                If locWHERE = "" Then
                    locWHERE = locWHERE & _
                               " where " & _
                               "(PessoaProcesso.inTipoPessoa = " & TipoPessoa(1)
                Else
                    locWHERE = locWHERE & _
                               " and " & _
                               "(PessoaProcesso.inTipoPessoa = " & TipoPessoa(1)
                End If

                For locContador = 2 To VB6ArrayMethods.UBound6(TipoPessoa, 1)

                    locWHERE = locWHERE & _
                               " OR PessoaProcesso.inTipoPessoa = " & TipoPessoa(locContador)

                Next

                ' The closing parenthesis keeps the OR group as a single condition next to the
                ' preceding AND conditions.
                locWHERE = locWHERE & _
                           ")"
            End If

            ' The clause is appended, so glbSQL must already hold the SELECT and FROM part when
            ' this runs.
            glbSQL = glbSQL & locWHERE


            funFiltrosProcesso = True

        Catch EX As Exception
            ' The translated error is shown and the filter is reported as failed.
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            funFiltrosProcesso = False

        End Try


    End Function

    ''' <summary>
    ''' Writes the bold title across columns 1 to 13, then leaves three rows before the next
    ''' section.
    ''' </summary>
    Sub ImprimeCabecalho()
        Try


            Call supXLSImprimeCelula("Prontuário do Processo", locLinha, 1, "C", 11, XL_ESTILO.XL_NEGRITO)
            Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 13)
            Call supXLSPulaLinha(3, locLinha)

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the most recent phases of the current process. The count comes from
    ''' mskUltimosAndamentos.
    ''' </summary>
    Sub subImprimeAndamento()

        Dim snpAndamento As DAORecordset

        On Error GoTo Trata_Erro

        ' Descending order on nrSequencia makes TOP pick the highest sequences. For example, 5
        ' gives the last five phases, newest first.
        glbSQL = "SELECT TOP " & Val(mskUltimosAndamentos.Text) & " * FROM Andamento WHERE cdProcesso = " & snpProcesso("cdProcesso").Value

        glbSQL = glbSQL & " ORDER BY nrSequencia DESC"

        ' A non-zero return means the recordset could not be created. Error 32000 sends control to
        ' Trata_Erro.
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAndamento) > 0 Then
            Err.Raise(32000)
        End If

        Call supXLSPulaLinha(2, locLinha)

        Call supXLSImprimeCelula("Andamento do Processo", locLinha, 1, "E", 10, XL_ESTILO.XL_NEGRITO)
        Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 13)
        Call supXLSPintaCelulas(locLinha, 1, locLinha, 1, 15)

        Call supXLSPulaLinha(2, locLinha)

        ' Column headers are written only when there is at least one phase. Otherwise a single
        ' notice row replaces the table.
        If Not snpAndamento.EOF Then

            Call supXLSImprimeCelula("Seqüência     Fase", locLinha, 1, "E", 10, XL_ESTILO.XL_NEGRITO)
            Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 6)
            Call supXLSImprimeCelula("Início", locLinha, 7, "E", 10, XL_ESTILO.XL_NEGRITO)
            Call supXLSAgrupaCelulas(locLinha, 7, locLinha, 8)
            Call supXLSImprimeCelula("Término", locLinha, 9, "E", 10, XL_ESTILO.XL_NEGRITO)
            Call supXLSAgrupaCelulas(locLinha, 9, locLinha, 10)
            Call supXLSImprimeCelula("Prazo", locLinha, 11, "E", 10, XL_ESTILO.XL_NEGRITO)

            Call supXLSPulaLinha(1, locLinha)
            While Not snpAndamento.EOF

                ' Sequence and phase share the merged columns 1 to 6. The phase code is padded to
                ' two digits, so phase 3 prints "03 - " followed by the name returned by
                ' ProcuraFase.
                Call supXLSImprimeCelula(Space(5) & _
                                         snpAndamento("nrSequencia").Value & _
                                         Space(16) & _
                                         VB6Methods.Format6(snpAndamento("cdfase").Value, "00", 0, 0) & " - " & _
                                         ProcuraFase(snpAndamento("cdfase").Value), _
                                         locLinha, 1, "E", 10, 0)
                Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 6)
                Call supXLSImprimeCelula(snpAndamento("dtinicioFase"), locLinha, 7, "E", 10, 0, , , , , XL_FORMATO.XL_DATA2)
                Call supXLSAgrupaCelulas(locLinha, 7, locLinha, 8)
                Call supXLSImprimeCelula(snpAndamento("dtTerminofase"), locLinha, 9, "E", 10, 0, , , , , XL_FORMATO.XL_DATA2)
                Call supXLSAgrupaCelulas(locLinha, 9, locLinha, 10)
                Call supXLSImprimeCelula(snpAndamento("qtPrazoFase"), locLinha, 11, "E", 10, 0)

                ' The recordset advances before the row skip, so each phase lands on its own row
                ' and the loop reaches EOF.
                snpAndamento.MoveNext()
                Call supXLSPulaLinha(1, locLinha)

            End While

        Else
            Call supXLSImprimeCelula("Não foram registrados andamentos para este processo!", locLinha, 1, "E", 10, 0)
            Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 6)
            Call supXLSPulaLinha(1, locLinha)
        End If

        snpAndamento.Close()

        Exit Sub

Trata_Erro:

        ' Restores the default mouse pointer before the error is reported.
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' A result of 1 retries the failing statement through Resume. A result of 2 clears the
        ' form. Any other value leaves the sub.
        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)

        End Select

    End Sub

    ''' <summary>
    ''' Writes the mailing address of the principal person of type 2 linked to the current process.
    ''' </summary>
    Sub subImprimeEnderCorrespondencia()

        Dim snpTemp As DAORecordset


        On Error GoTo Trata_Erro

        ' When inLocalExtra is 'N', CEP, district and street come from the street-position,
        ' district and street tables. Otherwise they come from the free-text columns of Endereco.
        ' Only addresses of type 1 are selected.
        glbSQL = String.Format("SELECT Endereco.nrImovel, Municipio.sgUF, Endereco.cdMunicipio, TipoLogradouro.naTpLogradouro, 
                           IIf(Endereco.inLocalExtra = 'N', PosicaoLogradouro.cdCep, Endereco.cdCep) AS cdCep,
                           IIf(Endereco.inLocalExtra = 'N', Bairro.nmBairro, Endereco.dsBairro) AS nmBairro, Endereco.dsComplemento, 
                           IIf(Endereco.inLocalExtra = 'N', Logradouro.nmLogradouro, Endereco.dsLogradouro) AS nmLogradouro 
                        FROM Endereco 
                   LEFT JOIN PosicaoLogradouro 
                          ON Endereco.cdMunicipio = PosicaoLogradouro.cdMunicipio 
                         AND Endereco.cdLogradouro = PosicaoLogradouro.cdLogradouro 
                         AND Endereco.nrSegmento = PosicaoLogradouro.nrSegmento 
                   LEFT JOIN Bairro 
                          ON PosicaoLogradouro.cdMunicipio = Bairro.cdMunicipio 
                         AND PosicaoLogradouro.cdBairro = Bairro.cdBairro 
                   LEFT JOIN Municipio 
                          ON Endereco.cdMunicipio = Municipio.cdMunicipio                         
                   LEFT JOIN Logradouro 
                          ON PosicaoLogradouro.cdMunicipio = Logradouro.cdMunicipio 
                         AND PosicaoLogradouro.cdLogradouro = Logradouro.cdLogradouro 
                         AND Municipio.cdMunicipio = Logradouro.cdMunicipio 
                   LEFT JOIN TipoLogradouro 
                          ON PosicaoLogradouro.cdTpLogradouro = TipoLogradouro.cdTpLogradouro 
                  INNER JOIN Pessoa P 
                          ON P.cdPessoa = Endereco.cdPessoa 
                  INNER JOIN PessoaProcesso PP 
                          ON PP.cdPessoa = P.cdPessoa 
                         AND PP.inTipoPessoa = 2
                         AND PP.inPrincipalPessoa = 'S'
                       WHERE PP.cdProcesso = {0}
                         AND Endereco.inTipoEnderEco = 1                    
                    ORDER BY PP.cdPessoa ", snpProcesso("cdProcesso").Value)

        ' On failure this section is skipped silently after restoring the pointer, unlike the
        ' phase section, which raises an error.
        If supCreateRecordset(glbSQL, 0, _
                              glbDatabase, glbDataBaseODBC, _
                              TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, _
                              snpTemp) > 0 Then

            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

            Exit Sub

        End If

        Call supXLSPulaLinha(2, locLinha)
        Call supXLSImprimeCelula("Endereço de Correspondência - (Réu/Titular da CDA)", locLinha, 1, "E", 10, XL_ESTILO.XL_NEGRITO)
        Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 13)
        Call supXLSPintaCelulas(locLinha, 1, locLinha, 1, 15)

        Call supXLSPulaLinha(2, locLinha)
        ' Only the first row of the ordered result is printed, even if several persons or
        ' addresses match.
        If Not snpTemp.EOF Then

            ' Produces a line of the form "type street,number - district - municipality - UF". The
            ' municipality name comes from ProcuraMunicipio.
            Call supXLSImprimeCelula(snpTemp("naTpLogradouro").Value & " " & _
                                     snpTemp("nmLogradouro").Value & "," & _
                                     snpTemp("nrImovel").Value & " - " & _
                                     snpTemp("nmBairro").Value & " - " & _
                                     ProcuraMunicipio(snpTemp("cdMunicipio").Value) & " - " & _
                                     snpTemp("sgUF").Value, _
                                     locLinha, 1, "E", 10, _
                                     0)

            Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 13)

            Call supXLSPulaLinha(1, locLinha)
            ' CEP and complement each take their own row below the address line.
            Call supXLSImprimeCelula("CEP " & snpTemp("cdCep").Value, locLinha, 1, "E", 10, 0)
            Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 7)
            Call supXLSPulaLinha(1, locLinha)
            Call supXLSImprimeCelula(snpTemp("dsComplemento"), locLinha, 1, "E", 10, 0)
            Call supXLSPulaLinha(1, locLinha)

        Else
            Call supXLSImprimeCelula("Não existe endereço do correspondente!", locLinha, 1, "E", 10, 0)
            Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 6)
            Call supXLSPulaLinha(1, locLinha)
        End If

        snpTemp.Close()

        Exit Sub

' Same handling as in the phase section: retry, clear the form, or leave.
Trata_Erro:


        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)

        End Select

    End Sub

End Class
