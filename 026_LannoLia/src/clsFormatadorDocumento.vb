' Fills document templates with query results and informative answers, and reports progress and
' errors on the shared print form. Each output format supplies its own file extension, temp
' prefix, dialog setup, page processing, finishing step, PDF conversion, and the actual text and
' image insertion. InsereConteudo routes each field value to one of the two insertion hooks.
' Cancellation and the output choice live in global state: RelatorioCancelado reads and writes a
' shared flag, and the Saida properties decode bits of the shared output setting. TerminaProcesso
' stays set once GeracaoCancelada has seen a cancel.
Imports VBLibrary

Friend MustInherit Class clsFormatadorDocumento
    ''' <summary>
    ''' Set to True when the user declines to continue after field errors in VerificaErros.
    ''' </summary>
    Protected Property FechaDocumento As Boolean
    ''' <summary>
    ''' Nothing here resets this, so once it is True every later GeracaoCancelada call keeps
    ''' returning True.
    ''' </summary>
    Protected Property TerminaProcesso As Boolean

    ''' <summary>
    ''' Every UI helper below goes through the application's default instance of the print form, so
    ''' all formatters share one progress panel and one error list.
    ''' </summary>
    Private ReadOnly Property FormImpressao As frmImpressaoFormatacaoDocumento
        Get
            Return My.Forms.frmImpressaoFormatacaoDocumento
        End Get
    End Property

    ''' <summary>
    ''' Backed by a global, so a cancel set elsewhere is seen by the generation loop on its next
    ''' GeracaoCancelada check.
    ''' </summary>
    Protected Property RelatorioCancelado As Boolean
        Get
            Return glbRelatorioCancelado
        End Get
        Set(value As Boolean)
            glbRelatorioCancelado = value
        End Set
    End Property

    ''' <summary>
    ''' The output targets are bit flags of inSaida: 1 is screen, 2 is printer and 4 is file. For
    ''' example, inSaida = 5 makes SaidaVideo and SaidaArquivo True and SaidaImpressora False.
    ''' </summary>
    Protected ReadOnly Property SaidaArquivo As Boolean
        Get
            Return (glbFormataDocumento.inSaida And 4) = 4
        End Get
    End Property
    Protected ReadOnly Property SaidaImpressora As Boolean
        Get
            Return (glbFormataDocumento.inSaida And 2) = 2
        End Get
    End Property
    Protected ReadOnly Property SaidaVideo As Boolean
        Get
            Return (glbFormataDocumento.inSaida And 1) = 1
        End Get
    End Property

    ''' <summary>
    ''' When the internal user query is enabled, loads the current user's row into the last slot of
    ''' the snapshot array, so that slot must already exist before this runs. On a failed lookup the
    ''' slot is left as it was.
    ''' </summary>
    Protected Shared Sub CarregaQueriesInternas()
        Dim wConsulta As DAORecordset

        ' Verifica se a Query interna de "Usuário" está habilitada.
        If supUtilizaQuery(9998) Then
            If xxxConsulta_Usuario(glbCdUsuario, wConsulta) Then
                glbMatrizSnapShot(VB6ArrayMethods.UBound6(glbMatrizSnapShot, 1)) = wConsulta
            End If
        End If
    End Sub

    ''' <summary>
    ''' Scans linearly from index 1 and returns the first informative field whose Word field name
    ''' matches, or -1 when none does, so callers test for -1 before indexing.
    ''' </summary>
    Protected Shared Function IndiceCampoInformativo(parCampo As String) As Integer
        Dim wInd As Integer

        For wInd = 1 To VB6ArrayMethods.UBound6(glbCampoInformativo, 1)
            If glbCampoInformativo(wInd).nmCampoWord = parCampo Then
                Return wInd
            End If
        Next

        Return -1
    End Function

    ''' <summary>
    ''' Returns the first position in glbNumeroQuery that holds parQuery, which is also the index
    ''' into glbMatrizSnapShot used by callers; -1 means the query is not loaded.
    ''' </summary>
    Protected Shared Function IndiceQuery(parQuery As Short) As Short
        Dim wInd As Integer

        For wInd = 1 To VB6ArrayMethods.UBound6(glbNumeroQuery, 1)
            If glbNumeroQuery(wInd) = parQuery Then
                Return CShort(wInd)
            End If
        Next

        Return -1
    End Function

    ''' <summary>
    ''' Changes the ByRef outputs only for names longer than 14 characters that start with Tab, Rep
    ''' or Dig; otherwise callers keep their initial values. Characters 4 to 7 become the query
    ''' number when numeric. For Tab the text is everything after the first @, so
    ''' Tab0012Nome@Msk:01|Texto gives query 12 and text Msk:01|Texto.
    ''' </summary>
    Protected Shared Sub ProcessaNomeCampo(parCampo As String, ByRef parTexto As String,
                                           ByRef parQuery As Short, ByRef parColuna As Short)
        If Len(parCampo) > 14 Then
            If InStr("Tab Rep Dig", Left(parCampo, 3)) > 0 Then
                If IsNumeric(Mid(parCampo, 4, 4)) Then
                    parQuery = CShort(Mid(parCampo, 4, 4))
                End If

                If Left(parCampo, 3) <> "Dig" Then
                    If InStr(parCampo, "@") > 0 Then
                        parTexto = Mid(parCampo, InStr(parCampo, "@") + 1)
                    End If

                    ' Rep also needs a %, whose numeric tail becomes the column and is cut from
                    ' the text. For example, Rep0005Valor@Msk:02|Y%01 gives query 5, column 1 and
                    ' text Msk:02|Y. A missing % or a non-numeric tail yields a single space.
                    If Left(parCampo, 3) = "Rep" Then
                        If InStr(parTexto, "%") = 0 Then
                            parTexto = " "
                        Else
                            If IsNumeric(Mid(parTexto, InStr(parTexto, "%") + 1)) Then
                                parColuna = CShort(Mid(parTexto, InStr(parTexto, "%") + 1))
                                parTexto = Left(parTexto, InStr(parTexto, "%") - 1)
                            Else
                                parTexto = " "
                            End If
                        End If
                    End If
                Else
                    ' Dig keeps the whole name minus a trailing @ as the text, for example
                    ' Dig0001NomeCli@ gives Dig0001NomeCli; without the trailing @ the text is a
                    ' single space.
                    If Right(parCampo, 1) = "@" Then
                        parTexto = Left(parCampo, Len(parCampo) - 1)
                    Else
                        parTexto = " "
                    End If
                End If
            End If 'IF InStr("Tab Rep Dig", Left(parCampo, 3)) > 0 THEN
        End If 'IF Len(parCampo) > 14 THEN
    End Sub

    ''' <summary>
    ''' Errors only accumulate in the form's list here; VerificaErros later decides from that list
    ''' whether generation continues.
    ''' </summary>
    Protected Sub AdicionaErro(parErro As String)
        FormImpressao.lstErroCampo.AddItem(parErro, -1)
    End Sub

    Protected Sub AtivaAplicacao()
        supAppActivate(FormImpressao.Caption)
    End Sub

    Protected Sub AtualizaCampo(parTexto As String)
        FormImpressao.lblCampo.Caption = parTexto
    End Sub

    Protected Sub AtualizaProgresso(parEtapa As String, parPercentual As Short)
        FormImpressao.zzzAtualizaProgresso(parEtapa, parPercentual)
    End Sub

    ''' <summary>
    ''' Pumps pending window messages first, so a Cancel click can be handled and can set the shared
    ''' flag before it is read. The HTML loop calls this once per field and once per record.
    ''' </summary>
    Protected Function GeracaoCancelada() As Boolean
        VB6Methods.DoEvents6()

        If RelatorioCancelado Then
            'Ajusta variável de controle para que o sistema finalize a rotina
            TerminaProcesso = True
        End If

        Return TerminaProcesso
    End Function

    ''' <summary>
    ''' Returns the text of the selected printer entry, or an empty string when nothing is selected
    ''' (ListIndex -1).
    ''' </summary>
    Protected Function ImpressoraSelecionada() As String
        With FormImpressao.cboImpressora
            If .ListIndex <> -1 Then
                Return .List(.ListIndex)
            Else
                Return ""
            End If
        End With
    End Function


    ''' <summary>
    ''' Null, empty or whitespace-only content becomes one space, so a field is never left blank.
    ''' Content starting with the 10-character &lt;FDIMGTMP&gt; marker is treated as an image: Mid
    ''' keeps what follows the marker, drops the last 11 characters, and passes the rest to
    ''' InsereImagem. Anything else goes to InsereTexto.
    ''' </summary>
    Protected Sub InsereConteudo(parSelecao As Object, parConteudo As String, Optional parObjeto As Object = Nothing)
        If String.IsNullOrWhiteSpace(parConteudo) Then
            parConteudo = " "
        End If

        If parConteudo.StartsWith("<FDIMGTMP>", StringComparison.Ordinal) Then
            Dim wNmArquivo = Mid(parConteudo, 11, VB6Methods.Len6(parConteudo) - 21)
            InsereImagem(parSelecao, wNmArquivo, parObjeto)
        Else
            InsereTexto(parSelecao, parConteudo)
        End If
    End Sub

    ''' <summary>
    ''' Returns True when no field errors were logged or the user chooses to continue. Otherwise it
    ''' sets the shared cancel flag and FechaDocumento and returns False. When errors exist, the
    ''' error frame is moved over the processing frame whatever the answer.
    ''' </summary>
    Protected Function VerificaErros() As Boolean
        Dim wInd As Integer

        'Verifica se existiu erro ao processar as linhas.
        If FormImpressao.lstErroCampo.ListCount > 0 Then
            'Se existir erro ativa form de erros e perguta se continua gerando o relatório
            'Ajusta o Frame de erro e o torna visível movendo-o sobre o frame do processamento.
            FormImpressao.fraErro.Top = FormImpressao.fraFormatando.Top
            FormImpressao.fraErro.Left = FormImpressao.fraFormatando.Left
            FormImpressao.fraFormatando.Visible = False
            FormImpressao.fraErro.Visible = True
            FormImpressao.fraErro.Enabled = True
            FormImpressao.lstErroCampo.Enabled = True

            wInd = supFMsgBox("A rotina de Formatação de Documentos identificou problemas em alguns campos definidos no Microsoft Word." & vbCrLf &
                              vbCrLf &
                              "Estes campos foram assinalados no documento pela constante: " & vbCrLf &
                              "### E R R O ###." & vbCrLf &
                              vbCrLf &
                              "Deseja continuar o processamento?",
                              vbYesNo + vbQuestion, 7)

            ' Any answer other than Yes stops generation.
            If wInd <> vbYes Then
                'Usuário cancelou a geração do relatório
                RelatorioCancelado = True
                FechaDocumento = True
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Builds the user lookup by concatenating the numeric code into the SQL. Returns
    ''' supConsultaSQL's success flag, with the recordset passed back through parRetorno.
    ''' </summary>
    Private Shared Function xxxConsulta_Usuario(parcdUsuario As Short, ByRef parRetorno As DAORecordset) As Boolean
        Dim wTamanho As Integer
        Dim wSQL As String

        wSQL = "SELECT " &
               "cdUsuario, " &
               "nmUsuario, " &
               "nmCompletoUsuario, " &
               "nrCPFCGC, " &
               "nrMatricula " &
               "FROM Usuario " &
               "WHERE cdUsuario = " & parcdUsuario

        wTamanho = 512

        Return supConsultaSQL(wSQL, wTamanho, Nothing, parRetorno)
    End Function

    ''' <summary>
    ''' Contract implemented by each output format; the two insertion hooks below are reached only
    ''' through InsereConteudo.
    ''' </summary>
    Public MustOverride ReadOnly Property ExtensaoArquivo As String
    Public MustOverride ReadOnly Property PrefixoTemp As String

    Public MustOverride Sub ConfiguraDialog(parDialog As PrilaLio.SUCommonDialog)
    Public MustOverride Sub FinalizaImpressao()
    Public MustOverride Sub ProcessaImpressao()
    Public MustOverride Function SalvaDocumentoComoPDF(parOrigem As String, parDestino As String) As Boolean

    Protected MustOverride Sub InsereTexto(parSelecao As Object, parConteudo As String)
    Protected MustOverride Sub InsereImagem(parSelecao As Object, parConteudo As String, parObjeto As Object)
End Class
