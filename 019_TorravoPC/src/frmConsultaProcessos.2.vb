' Partial form code that fills a process-consultation screen from the current row of snpProcesso.
' It shows the latest progress step, linked certificates, court costs with their total, and
' scheduled commitments, and it can open the agenda screen for a chosen commitment. Every fill
' method reads cdProcesso from snpProcesso, so that recordset must already sit on a process row.
' The certificate, cost and agenda rows go into 1-based arrays that back grids, and the grids'
' Rows count is taken from each array's upper bound. The database methods share the global glbSQL
' and send failures to an L0 handler that calls supVerificaErro: a result of 1 retries the failing
' statement, 2 clears the form, and anything else just leaves.
Option Strict Off
Option Explicit On

Imports Torravo.PC.Dominio
Imports Torravo.PC.Negocio
Imports RDO
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL
Imports VBLibrary
Imports VBLibrary.modVBLibrary
Imports VisualBasic6_Support
Imports IXRORA.Controlador

Partial Friend Class frmConsultaProcessos
    Inherits PrilaLio.SUForm

#Region "Propriedades"

    ''' <summary>
    ''' Controla classe.
    ''' </summary>
    ''' <value>Objeto.</value>
    ''' <returns>ProcessoControlador Object.</returns>
    Private Property Controlador() As IProcessoControlador
        Get
            ' Creates a ProcessoControlador the first time it is read, when nothing has been
            ' assigned through the setter, and reuses that instance afterwards.
            If Me._controlador Is Nothing Then
                Me._controlador = New ProcessoControlador
            End If

            Return Me._controlador
        End Get
        Set(value As IProcessoControlador)
            ' Lets another IProcessoControlador replace the lazily created one; the getter only
            ' builds a default while the field is Nothing.
            Me._controlador = value
        End Set
    End Property

#End Region

#Region "Campos Privados"

    ''' <summary>
    ''' Controla classe.
    ''' </summary>
    ''' <value>Objeto.</value>
    ''' <returns>CertidaoDividaAtivaControlador Object.</returns>
    Private ReadOnly Property ControladorCDA() As ICertidaoDividaAtivaControlador
        Get
            ' Read-only and lazy: one CertidaoDividaAtivaControlador is created on first access
            ' and kept in the field for later calls.
            If Me._controladorCDA Is Nothing Then
                Me._controladorCDA = New CertidaoDividaAtivaControlador()
            End If

            Return Me._controladorCDA
        End Get
    End Property

#End Region

#Region "Controles"

    ''' <summary>
    ''' Display labels and images for the general process data and the current progress step; the
    ''' clear and fill methods below set their Caption and Picture.
    ''' </summary>
    Public WithEvents lblPrazoFase As PrilaLio.SULabel
    Public WithEvents lblDtTermino As PrilaLio.SULabel
    Public WithEvents lblDtInicio As PrilaLio.SULabel
    Public WithEvents lblFaseAndamento As PrilaLio.SULabel
    Public WithEvents lblNrSequencia As PrilaLio.SULabel
    Public WithEvents imgIntimacao As PrilaLio.SUImage
    Public WithEvents imgPetIntermediaria As PrilaLio.SUImage
    Public WithEvents imgPetInicial As PrilaLio.SUImage
    Public WithEvents lblProbabilidadePerda As PrilaLio.SULabel
    Public WithEvents lblValorEstimado As PrilaLio.SULabel
    Public WithEvents lblValorPedidoCausa As PrilaLio.SULabel
    Public WithEvents lblJulgamento As PrilaLio.SULabel
    Public WithEvents lblNivelInstancia As PrilaLio.SULabel
    Public WithEvents lblFase As PrilaLio.SULabel
    Public WithEvents lblValorCustas As PrilaLio.SULabel
    Public WithEvents lblSituacao As PrilaLio.SULabel
    Public WithEvents lblProcedimento As PrilaLio.SULabel
    Public WithEvents lblNatureza As PrilaLio.SULabel
    Public WithEvents lblDsAssunto As PrilaLio.SULabel
    Public WithEvents lblDsArea As PrilaLio.SULabel
    Public WithEvents lblDsTipoAcao As PrilaLio.SULabel
    Public WithEvents lblDsOrgao As PrilaLio.SULabel
    Public WithEvents lblDsVara As PrilaLio.SULabel
    Public WithEvents lblDtInclusao As PrilaLio.SULabel
    Public WithEvents lblDtDistribuicao As PrilaLio.SULabel
    Public WithEvents lblFolhas As PrilaLio.SULabel
    Public WithEvents lblPasta As PrilaLio.SULabel
    Public WithEvents lblVolumes As PrilaLio.SULabel
    Public WithEvents lblValorSucumbRecebido As PrilaLio.SULabel
    Public WithEvents lblValorSucumbCalc As PrilaLio.SULabel
    Public WithEvents lblValorCausa As PrilaLio.SULabel

#End Region

#Region "Metodos Privados"

    ''' <summary>
    ''' Abre a tela Agenda de acordo com o código passado.
    ''' </summary>
    ''' <param name="parLinha">Linha da agenda selecionada.</param>
    Sub subAbreAgenda(ByVal parLinha As Short)

        ' The flag and the selected row's person, agenda code, date and time are copied into
        ' globals before the authorization check, so they change even when the agenda screen is
        ' then refused.
        glbChamouConsultaAgenda = True

        glbPessoa = Me.locAgenda(parLinha).cdPessoa
        glbCdAgenda = Me.locAgenda(parLinha).cdAgenda
        ' dtAgenda and hrAgenda are strings made with "dd/mm/yyyy" and "hh:mm" in
        ' subPreencheCompromissos, so CDate turns the text back into date values; a time stored as
        ' "14:30" becomes glbHora.
        glbData = CDate(Me.locAgenda(parLinha).dtAgenda)
        glbHora = CDate(Me.locAgenda(parLinha).hrAgenda)
        ' The agenda form opens only after authorization for the agenda menu passes, and only
        ' after its help context, function permissions and log entry are set.
        If supVerificaAutorizacao(mdiPrincipal.mnuManAgenda, "") Then
            glbContextIDFuncao = mdiPrincipal.mnuManAgenda.HelpContextID
            supLePermissoesFuncao(mdiPrincipal.mnuManAgenda)
            supLog(mdiPrincipal.mnuManAgenda, "")
            frmAgenda.Show(vbModeless, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Blanks every progress-step field so that, on a later fill, any column that is Null stays
    ''' empty instead of keeping the previous process's value.
    ''' </summary>
    Sub sublimpaCamposAndamento()

        Me.lblNrSequencia.Caption = ""
        Me.lblFaseAndamento.Caption = ""
        Me.lblDtInicio.Caption = ""
        Me.lblDtTermino.Caption = ""
        Me.lblPrazoFase.Caption = ""
        Me.lblSetorServentia.Caption = ""
        Me.lblDestinoRemessa.Caption = ""

        Me.mskDescFase.Text = ""
        Me.lblNrMaco.Caption = ""
        Me.lblTipoArquivamento.Caption = ""
        Me.lblTipoAto.Caption = ""
        Me.lbldtAtoJuiz.Caption = ""
        Me.mskObsFase.Text = ""
        Me.lblDtPublicacao.Caption = ""
        Me.lblnrflsDiario.Caption = ""

    End Sub


    ''' <summary>
    ''' Resets the general-data labels, the e-mail and homepage fields, and the three document
    ''' images, which are given an empty picture.
    ''' </summary>
    Sub subLimpaDadosGerais()

        Me.lblCdProcesso.Caption = ""
        Me.lblCdProcessoSP.Caption = ""
        Me.lblCdProcessoOrigem.Caption = ""
        Me.lblNrDistribuicao.Caption = ""
        Me.lblCdEnvio.Caption = ""
        Me.lblInRejeitadoTj.Caption = ""
        Me.lblDsArea.Caption = ""
        Me.lblDsTipoAcao.Caption = ""
        Me.lblDsAssunto.Caption = ""
        Me.lblDsOrgao.Caption = ""
        Me.lblDsVara.Caption = ""
        Me.lblNivelInstancia.Caption = ""
        Me.lblNatureza.Caption = ""
        Me.lblProcedimento.Caption = ""
        Me.lblSituacao.Caption = ""
        Me.lblJulgamento.Caption = ""
        Me.lblFase.Caption = ""
        Me.lblDtInclusao.Caption = ""
        Me.lblDtDistribuicao.Caption = ""
        Me.lblFolhas.Caption = ""
        Me.lblVolumes.Caption = ""
        Me.lblPasta.Caption = ""
        Me.lblValorCausa.Caption = ""
        Me.lblValorSucumbCalc.Caption = ""
        Me.lblValorSucumbRecebido.Caption = ""
        Me.lblValorCustas.Caption = ""
        Me.lblValorPedidoCausa.Caption = ""
        Me.lblValorEstimado.Caption = ""
        Me.lblProbabilidadePerda.Caption = ""
        locEmail = ""
        lochomepage = ""
        locEmailVara = ""
        Me.imgPetInicial.Picture = VB6Methods.LoadPicture6(Nothing, Nothing, Nothing, Nothing, Nothing)
        Me.imgPetIntermediaria.Picture = VB6Methods.LoadPicture6(Nothing, Nothing, Nothing, Nothing, Nothing)
        Me.imgIntimacao.Picture = VB6Methods.LoadPicture6(Nothing, Nothing, Nothing, Nothing, Nothing)

    End Sub

    Sub subPreencheAndamento()

        On Error GoTo L0

        ' Reads every progress step of the current process in nrSequencia order, so the last row
        ' is the one with the highest sequence.
        glbSQL = "SELECT * FROM Andamento WHERE cdProcesso = " & snpProcesso("cdProcesso").Value
        glbSQL = glbSQL & " ORDER BY nrSequencia"
        ' A result greater than zero raises error 32000, which sends control to the L0 handler.
        If supCreateRecordset(glbSQL, False, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAndamento) > 0 Then
            Err.Raise(32000)
        End If
        ' A process with no progress steps just gets its progress fields cleared.
        If snpAndamento.EOF Then
            sublimpaCamposAndamento()
            Exit Sub
        End If
        ' Moves to the last row, the newest step, before PreencheCamposAndamento reads
        ' snpAndamento.
        snpAndamento.MoveLast(0)
        PreencheCamposAndamento()
        Exit Sub
L0:
        Screen6.MousePointer = vbNormal
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Fills the progress fields from the row where snpAndamento currently sits;
    ''' subPreencheAndamento places it on the latest step first.
    ''' </summary>
    Private Sub PreencheCamposAndamento()

        On Error GoTo L0

        Dim snpFase As DAORecordset
        Dim SQL As String

        SQL = "SELECT Fase.dsFase, Andamento.cdProcesso, Andamento.nrsequencia "

        ' Clearing comes first because each column below is copied only when it is not Null.
        sublimpaCamposAndamento()
        Me.lblNrSequencia.Caption = snpAndamento("nrSequencia").Value

        SQL = SQL & "FROM Andamento INNER JOIN Fase ON Andamento.cdFase = Fase.cdFase "
        SQL = SQL & "WHERE Andamento.cdProcesso = " & snpProcesso("cdprocesso").Value
        ' The sequence number just written to the label is reused as the SQL filter, which pulls
        ' the phase description for this exact step through the Fase join.
        SQL = SQL & " AND Andamento.nrSequencia = " & Me.lblNrSequencia.Caption

        ' When the call returns False the pointer is reset and the method leaves, with only the
        ' sequence number filled.
        If Not supCreateRecordset(SQL, False, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpFase) Then
            Screen6.MousePointer = vbNormal
            Exit Sub
        End If

        If Not snpFase.EOF Then
            Me.lblFaseAndamento.Caption = snpFase("dsFase").Value
        End If

        snpFase.Close()

        If Not IsNull(snpAndamento("dtInicioFase")) Then Me.lblDtInicio.Caption = snpAndamento("dtInicioFase").Value

        If Not IsNull(snpAndamento("dtTerminoFase")) Then Me.lblDtTermino.Caption = snpAndamento("dtTerminoFase").Value

        If Not IsNull(snpAndamento("qtPrazoFase")) Then Me.lblPrazoFase.Caption = snpAndamento("qtPrazoFase").Value

        If Not IsNull(snpAndamento("nmSetorServentia")) Then Me.lblSetorServentia.Caption = snpAndamento("nmSetorServentia").Value

        If Not IsNull(snpAndamento("nmDestinoRemessa")) Then Me.lblDestinoRemessa.Caption = snpAndamento("nmDestinoRemessa").Value

        If Not IsNull(snpAndamento("dsTextoFase")) Then Me.mskDescFase.Text = snpAndamento("dsTextoFase").Value

        If Not IsNull(snpAndamento("nrMaco")) Then Me.lblNrMaco.Caption = snpAndamento("nrMaco").Value

        ' Code 1 shows "Definitivo" and 2 shows "Provisório"; any other value leaves the label
        ' blank.
        If Not IsNull(snpAndamento("inTipoArquivamento")) Then
            If snpAndamento("inTipoArquivamento").Value = 1 Then
                Me.lblTipoArquivamento.Caption = "Definitivo"
            ElseIf snpAndamento("inTipoArquivamento").Value = 2 Then
                Me.lblTipoArquivamento.Caption = "Provisório"
            End If
        End If

        If Not IsNull(snpAndamento("dtAtoJuiz")) Then Me.lbldtAtoJuiz.Caption = snpAndamento("dtAtoJuiz").Value

        ' Act types 1 to 4 map to Despacho, Sentença, Decisão and Assinatura; other codes leave
        ' the label blank.
        If Not IsNull(snpAndamento("inTipoAto")) Then
            If snpAndamento("inTipoAto").Value = 1 Then
                Me.lblTipoAto.Caption = "Despacho"
            ElseIf snpAndamento("inTipoAto").Value = 2 Then
                Me.lblTipoAto.Caption = "Sentença"
            ElseIf snpAndamento("inTipoAto").Value = 3 Then
                Me.lblTipoAto.Caption = "Decisão"
            ElseIf snpAndamento("inTipoAto").Value = 4 Then
                Me.lblTipoAto.Caption = "Assinatura"
            End If
        End If

        If Not IsNull(snpAndamento("dsObservacaoFase")) Then Me.mskObsFase.Text = snpAndamento("dsObservacaoFase").Value

        If Not IsNull(snpAndamento("dtPublicacao")) Then Me.lblDtPublicacao.Caption = snpAndamento("dtPublicacao").Value

        If Not IsNull(snpAndamento("nrFolhasDO")) Then Me.lblnrflsDiario.Caption = snpAndamento("nrFolhasDO").Value

        Exit Sub

L0:
        Screen6.MousePointer = vbNormal
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Gets the certificates linked to the process from the controller rather than through SQL, and
    ''' handles failures with Try/Catch instead of the L0 handler.
    ''' </summary>
    Sub subPreencheCertidoes()

        Try

            Dim lista = Me.Controlador.ObterCertidoesVinculadasAoProcesso(Me.snpProcesso("cdProcesso").Value)

            If lista.Count > 0 Then

                ' ReDim to Count gives indexes 0..Count; slot 0 stays unused so array index n
                ' matches grid row n. With 3 certificates, positions 1..3 are filled from list
                ' items 0..2.
                ReDim locCertidao(lista.Count)

                For Me.locContador = 1 To lista.Count

                    Me.locCertidao(Me.locContador).AnoCertidao = lista.ElementAtOrDefault(Me.locContador - 1).Ano
                    Me.locCertidao(Me.locContador).nrCertidao = lista.ElementAtOrDefault(Me.locContador - 1).Numero
                    Me.locCertidao(Me.locContador).dtEmissao = lista.ElementAtOrDefault(Me.locContador - 1).DataGeracao
                    Me.locCertidao(Me.locContador).naPessoa = lista.ElementAtOrDefault(Me.locContador - 1).Nome
                    Me.locCertidao(Me.locContador).Valor = lista.ElementAtOrDefault(Me.locContador - 1).Valor
                    Me.locCertidao(Me.locContador).ValorOriginal = lista.ElementAtOrDefault(Me.locContador - 1).ValorPrincipal
                    Me.locCertidao(Me.locContador).ValorJuro = lista.ElementAtOrDefault(Me.locContador - 1).ValorJuros
                    Me.locCertidao(Me.locContador).ValorCorrecao = lista.ElementAtOrDefault(Me.locContador - 1).ValorCorrecao
                    Me.locCertidao(Me.locContador).ValorMulta = lista.ElementAtOrDefault(Me.locContador - 1).ValorMulta

                Next

                ' UBound equals the item count, so the grid gets exactly one row per certificate.
                Me.trgCertidao.Rows = VB6ArrayMethods.UBound6(Me.locCertidao, 1)
                Me.trgCertidao.Refresh(0)
                Me.trgCertidao.Enabled = True

            End If
        Catch ex As Exception
            ' Any exception only shows its message; the grid keeps whatever it held before.
            supSMsgBox(ex.Message, vbOKOnly + vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the process's court costs into locCustas and shows their sum in lblTotalCustas.
    ''' </summary>
    Sub subPreencheCustas()

        On Error GoTo L0

        Dim totCustas As Double
        totCustas = 0
        glbSQL = "SELECT * FROM Custas WHERE cdProcesso = " & Me.snpProcesso("cdprocesso").Value

        If Not supCreateRecordset(glbSQL, False, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpCustas) Then
            Screen6.MousePointer = vbNormal
            Exit Sub
        End If

        If Not snpCustas.EOF Then
            ' Going to the last row and back to the first makes RecordCount cover every row before
            ' it sizes the array and bounds the loop.
            snpCustas.MoveLast(0)
            snpCustas.MoveFirst()

            ReDim locCustas(snpCustas.RecordCount)


            For Me.locContador = 1 To snpCustas.RecordCount

                Me.locCustas(Me.locContador).cdTipoCustas = CShort(snpCustas("cdTipoCustas").Value)
                ' Each row calls funProcuradsTipoCustas for its description, which runs a separate
                ' query and overwrites glbSQL.
                Me.locCustas(Me.locContador).dstpCustas = funProcuradsTipoCustas(snpCustas("cdTipoCustas").Value)
                Me.locCustas(Me.locContador).dtTipoCustas = snpCustas("dtTipoCustas").Value
                Me.locCustas(Me.locContador).vlCustas = VB6Methods.Format6(snpCustas("vldascustas").Value, "###,###,##0.00", 0, 0)
                ' The running total adds the formatted value of each row; it stays 0 when the
                ' process has no costs.
                totCustas = totCustas + Me.locCustas(Me.locContador).vlCustas
                snpCustas.MoveNext()
            Next
            Me.trgCustasProcesso.Rows = VB6ArrayMethods.UBound6(Me.locCustas, 1)
            Me.trgCustasProcesso.Refresh(0)
            Me.trgCustasProcesso.Enabled = True
        End If
        snpCustas.Close()

        ' A zero total, including the no-rows case, shows an empty label instead of 0,00.
        If totCustas = 0 Then
            Me.lblTotalCustas.Caption = ""
        Else
            Me.lblTotalCustas.Caption = VB6Methods.Format6(totCustas, "###,###,##0.00", 0, 0)
        End If
        Exit Sub
L0:
        Screen6.MousePointer = vbNormal
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Loads the process's agenda commitments in date order into locAgenda, which subAbreAgenda
    ''' later reads by row.
    ''' </summary>
    Sub subPreencheCompromissos()

        On Error GoTo L0

        glbSQL = "SELECT * FROM Agenda WHERE cdProcesso = " & Me.snpProcesso("cdProcesso").Value & " ORDER BY dtCompromisso"

        If Not supCreateRecordset(glbSQL, False, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAgenda) Then
            Screen6.MousePointer = vbNormal
            Exit Sub
        End If

        If Not snpAgenda.EOF Then
            ReDim locAgenda(snpAgenda.RecordCount)

            For Me.locContador = 1 To snpAgenda.RecordCount
                Me.locAgenda(Me.locContador).cdAgenda = CInt(snpAgenda("cdAgenda").Value)
                ' Only the value "S" counts as settled; any other value, including Null, is taken
                ' as not settled.
                If snpAgenda("inbaixado").Value = "S" Then
                    Me.locAgenda(Me.locContador).inbaixado = True
                Else
                    Me.locAgenda(Me.locContador).inbaixado = False
                End If
                ' Date and time are kept as separate formatted strings from the same dtCompromisso
                ' value, and subAbreAgenda converts them back with CDate.
                Me.locAgenda(Me.locContador).dtAgenda = VB6Methods.Format6(snpAgenda("dtCompromisso").Value, "dd/mm/yyyy", 0, 0)
                Me.locAgenda(Me.locContador).hrAgenda = VB6Methods.Format6(snpAgenda("dtCompromisso").Value, "hh:mm", 0, 0)

                ' Type 1 is shown as "Prazo"; every other type code is shown as "Audiência".
                If snpAgenda("cdTipoCompromisso").Value = 1 Then
                    Me.locAgenda(Me.locContador).inTipoCompromisso = "Prazo"
                Else
                    Me.locAgenda(Me.locContador).inTipoCompromisso = "Audiência"
                End If

                ' The description and the person name come from lookup functions that use this
                ' row's type, commitment and person codes.
                Me.locAgenda(Me.locContador).dsCompromisso = ProcuraTipoCompromisso(snpAgenda("cdTipoCompromisso").Value, _
                                                                                    snpAgenda("cdCompromisso").Value)
                Me.locAgenda(Me.locContador).cdPessoa = CInt(snpAgenda("cdPessoa").Value)
                Me.locAgenda(Me.locContador).nmPessoa = ProcuraPessoa(snpAgenda("cdPessoa").Value)

                snpAgenda.MoveNext()
            Next

            Me.trgAgenda.Rows = VB6ArrayMethods.UBound6(Me.locAgenda, 1)
            Me.trgAgenda.Refresh(0)
            Me.trgAgenda.Enabled = True
        End If

        snpAgenda.Close()
        Exit Sub

L0:
        Screen6.MousePointer = vbNormal
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Função que  retorna o tipo de custa passado.
    ''' </summary>
    ''' <param name="PTPCUSTAS">Código do tipo de custas.</param>
    Function funProcuradsTipoCustas(ByVal PTPCUSTAS As String) As String

        ' Returns the description of a cost type, or an empty string when no row matches or an
        ' error is not retried.
        On Error GoTo L0

        funProcuradsTipoCustas = ""

        ' Val turns the code text into a number, so text that does not start with digits gives 0.
        glbSQL = "SELECT dsTipoCustas FROM TIPOCUSTAS WHERE cdTipoCustas = " & Val(PTPCUSTAS)
        If supCreateRecordset(glbSQL, False, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) = True Then
            ' The lookup reads the shared glbSnapShot recordset after the call and closes it when
            ' it is done.
            If glbSnapShot.EOF = False Then
                funProcuradsTipoCustas = glbSnapShot("dsTipoCustas").Value
            End If
            glbSnapShot.Close()
        End If

        Exit Function

L0:
        Screen6.MousePointer = vbNormal
        If supVerificaErro(Err) = 1 Then
            Resume
        End If

    End Function


#End Region

End Class
