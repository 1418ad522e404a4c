' Fills an HTML template whose fields are written as [name:NN:word], adding one filled page per
' ProcessaImpressao call to a single HTML document; FinalizaImpressao writes that document over
' the template path. The first call reads the template and keeps its body contents as the model
' for later pages. Each call resolves every field through the base class parser: Tab fields are
' looked up in a query, Rep fields are expanded over all records of their query by cloning a
' marked row, and Dig fields are taken from the informative answers. SalvaDocumentoComoPDF
' converts a finished file with an external wkhtmltopdf process.
Imports System.Text.RegularExpressions

Friend Class clsFormatadorHtml
    Inherits clsFormatadorDocumento

    ''' <summary>
    ''' glfDocumento is the page being filled, glfModelo is the template body reused for every page
    ''' after the first, and glfDocumentoFinal is the document built so far. glfDocumento being
    ''' Nothing marks the first call.
    ''' </summary>
    Private glfDocumento As String
    Private glfDocumentoFinal As String
    Private glfModelo As String

    Public Overrides ReadOnly Property ExtensaoArquivo As String
        Get
            Return ".HTM"
        End Get
    End Property
    Public Overrides ReadOnly Property PrefixoTemp As String
        Get
            Return "htm"
        End Get
    End Property

    ''' <summary>
    ''' Matches placeholders such as [Tab0012Nome:01:Texto], capturing the field name, the two-digit
    ''' part and the final word. The first and last parts allow only letters, digits and
    ''' underscores.
    ''' </summary>
    Public Shared ReadOnly shaCamposRegex As Regex = New Regex("\[(\w+):(\d{2}):(\w+)\]")
    ''' <summary>
    ''' Greedy and Singleline, so it captures everything between the &lt;body&gt; tag (with any
    ''' attributes, in any case) and the last &lt;/body&gt;. Without a match the model is empty and
    ''' later pages have no fields.
    ''' </summary>
    Public Shared ReadOnly shaModeloRegex As Regex = New Regex("<body[^>]*>(.*)</body>", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
    ''' <summary>
    ''' Greedy and case-sensitive, so with several marked blocks it spans from the first start
    ''' marker to the last end marker.
    ''' </summary>
    Private Shared ReadOnly shaLinhaRegex As Regex = New Regex("<!--linha-inicio-->(.*)<!--linha-fim-->", RegexOptions.Singleline)

    Public Overrides Sub ConfiguraDialog(parDialog As PrilaLio.SUCommonDialog)
        With parDialog
            .DefaultExt = "HTM"
            .FileName = "*.HTM"
            .Filter = "Arquivos HTM|*.HTM"
        End With
    End Sub

    ''' <summary>
    ''' Overwrites the file the template was read from, so it has to run after the last
    ''' ProcessaImpressao call, which builds glfDocumentoFinal.
    ''' </summary>
    Public Overrides Sub FinalizaImpressao()
        System.IO.File.WriteAllText(glbFormataDocumento.nmModelo, glfDocumentoFinal)
    End Sub

    Public Overrides Sub ProcessaImpressao()
        Dim wLinhaRep As String

        ' Runs again for every page, so the user row slot is reloaded before fields are resolved.
        CarregaQueriesInternas()

        ' On the first page the whole file, head included, is the working copy. Later pages start
        ' from the body contents only, because they are inserted into the first page's body.
        If glfDocumento Is Nothing Then
            glfDocumento = System.IO.File.ReadAllText(glbFormataDocumento.nmModelo)

            Dim wModeloMatch = shaModeloRegex.Match(glfDocumento)

            glfModelo = wModeloMatch.Groups(1).Value

            glfDocumentoFinal = ""
        Else
            glfDocumento = glfModelo
        End If

        If glbFormataDocumento.nrTotalCampos > 0 Then
            ' Fields are found in the model, not the working copy. Each Match's text is later
            ' replaced at its first remaining occurrence in glfDocumento, so identical
            ' placeholders are filled in order.
            Dim wMatches = shaCamposRegex.Matches(glfModelo)

            For Each wMatch As Match In wMatches
                If GeracaoCancelada() Then
                    Exit For
                End If

                ' Rebuilds the name in the form ProcessaNomeCampo expects, so
                ' [Tab0012Nome:01:Texto] becomes Tab0012Nome@Msk:01|Texto. Rep names also get %01,
                ' which fixes the column at 1. Dig names stay as name@, so the parser returns the
                ' name itself.
                Dim wTexto = wMatch.Groups(1).Value & "@"

                If Left(wTexto, 3) <> "Dig" Then
                    wTexto &= "Msk:" & wMatch.Groups(2).Value & "|" & wMatch.Groups(3).Value
                    If Left(wTexto, 3) = "Rep" Then
                        wTexto &= "%01"
                    End If
                End If

                Dim wQueryRet As Short = 0
                Dim wQueryRep As Short = 0
                Dim wConteudoCampoAux = ""

                ' The field name before the @, used only in the status panel.
                Dim wCampoAux = Left(wTexto, InStr(wTexto, "@") - 1)

                ProcessaNomeCampo(wTexto, wConteudoCampoAux, wQueryRep, wQueryRet)

                ' Names of 14 characters or less, or without a numeric query number after the
                ' prefix, leave the text empty or the query at 0, so their placeholder stays
                ' untouched in the page.
                If wQueryRep > 0 AndAlso wConteudoCampoAux <> "" Then
                    If Left(wTexto, 3) = "Tab" Then
                        'Identifica qual query deve ser consultada para retornar determinado campo
                        Dim wIndQueryRetXXX = IndiceQuery(wQueryRep)
                        If wIndQueryRetXXX = -1 Then
                            zzzInsereErro(wMatch, "Query: " & wQueryRep & " não encontrada. Registro: " & wConteudoCampoAux)
                        Else
                            'Consulta campo a ser inserido na tabela
                            supRetornaConteudoCampo(wIndQueryRetXXX, wConteudoCampoAux, wQueryRep)

                            ' A -1 left in the index after the lookup is taken as failure, and the
                            ' returned text becomes the error message.
                            If wIndQueryRetXXX = -1 Then
                                zzzInsereErro(wMatch, wConteudoCampoAux)
                            Else
                                zzzInsereTexto(wMatch, wConteudoCampoAux)
                            End If
                        End If

                    ElseIf Left(wTexto, 3) = "Rep" Then
                        'Repetitivo
                        Dim wIndQueryRepXXX = IndiceQuery(wQueryRep)
                        If wIndQueryRepXXX = -1 Then
                            zzzInsereErro(wMatch, "Query: " & wQueryRep & " não encontrada. Registro: " & wConteudoCampoAux)
                        Else
                            ' The snapshot is walked record by record and rewound afterwards, so
                            ' other Rep fields on the same query, and the next page, start again
                            ' from the first record.
                            Dim wSnapShot = glbMatrizSnapShot(wIndQueryRepXXX)

                            If wSnapShot.EOF Then
                                'Não há informação para a tabela, insere espaço em branco.
                                zzzInsereTexto(wMatch, " ")
                            Else
                                Dim wExisteRep As Boolean = False

                                ' The lookup can rewrite both the index and the field spec through
                                ' its arguments, so both are restored before every record.
                                Dim wQueryRepXXXBkp = wIndQueryRepXXX
                                Dim wConteudoCampoBkp = wConteudoCampoAux

                                While Not wSnapShot.EOF
                                    'Atualiza painel de status.
                                    AtualizaCampo("Campo Repetitivo: " & wCampoAux &
                                                  " (" & wSnapShot.AbsolutePosition & " de " & wSnapShot.RecordCount & ")")

                                    'Verifica se usuário cancelou relatório.
                                    If GeracaoCancelada() Then
                                        Exit While
                                    End If

                                    wIndQueryRepXXX = wQueryRepXXXBkp
                                    wConteudoCampoAux = wConteudoCampoBkp
                                    supRetornaConteudoCampo(wIndQueryRepXXX, wConteudoCampoAux, wQueryRep)
                                    If wIndQueryRepXXX = -1 Then
                                        'Consulta do repetitivo chegou a um registro inválido.
                                        zzzInsereErro(wMatch, wConteudoCampoAux)
                                        Exit While
                                    End If

                                    ' On the first record of the first Rep field, the marked row
                                    ' is captured and the whole marked block is replaced by its
                                    ' inner row, leaving one copy in place. Each later record
                                    ' inserts another copy before <!--linha-nova-->, so the
                                    ' placeholder in that copy becomes the next first occurrence
                                    ' to fill.
                                    If wExisteRep Then
                                        'Insere linha no modelo antes
                                        If Not String.IsNullOrEmpty(wLinhaRep) Then
                                            glfDocumento = Replace(glfDocumento, "<!--linha-nova-->", wLinhaRep & "<!--linha-nova-->")
                                        End If
                                    Else
                                        wExisteRep = True
                                        If String.IsNullOrEmpty(wLinhaRep) Then
                                            'Procura linha de repetição para repetir a cada registro
                                            'A linha é demarcada em modelo com o prefixo: <!--linha-inicio-->
                                            'E com o sufixo: <!--linha-fim-->
                                            Dim wMatchRepetitivos = shaLinhaRegex.Match(glfDocumento)
                                            If wMatchRepetitivos.Success Then
                                                wLinhaRep = wMatchRepetitivos.Groups(1).Value
                                                glfDocumento = shaLinhaRegex.Replace(glfDocumento, wLinhaRep, 1)
                                            End If
                                        Else
                                            ' A later Rep field clears the saved row on its first
                                            ' record, so it only fills placeholders in rows
                                            ' already inserted instead of adding more. The Rep
                                            ' field after that searches for markers again.
                                            wLinhaRep = String.Empty
                                        End If
                                    End If


                                    zzzInsereTexto(wMatch, wConteudoCampoAux)

                                    wSnapShot.MoveNext()
                                End While 'EOF
                                wSnapShot.MoveFirst()
                            End If
                        End If

                    Else 'Informativo
                        ' Because the parser accepted only Tab, Rep or Dig, this branch gets Dig
                        ' fields, whose parsed text is the full field name. That name is answered
                        ' from the informative fields, and an empty answer becomes a space.
                        AtualizaCampo("Campo Informativo: " & wConteudoCampoAux)

                        Dim wInd = IndiceCampoInformativo(wConteudoCampoAux)
                        If wInd = -1 Then
                            zzzInsereErro(wMatch, "Registro Inválido: " & wTexto)
                        Else
                            wConteudoCampoAux = glbCampoInformativo(wInd).dsResposta
                            If String.IsNullOrEmpty(wConteudoCampoAux) Then
                                wConteudoCampoAux = " "
                            End If

                            'Insere Dado no Campo
                            zzzInsereTexto(wMatch, wConteudoCampoAux)
                        End If
                    End If
                End If
            Next
        End If

        ' The first page keeps the full template document. Each later page is inserted before
        ' every </body>, matched without regard to case, after a paragraph that forces a page
        ' break.
        If String.IsNullOrEmpty(glfDocumentoFinal) Then
            glfDocumentoFinal = glfDocumento
        Else
            glfDocumentoFinal = Replace(glfDocumentoFinal, "</body>", "<p style=""page-break-before: always"">" & glfDocumento & "</body>", 1, -1, CompareMethod.Text)
        End If
    End Sub

    ''' <summary>
    ''' Returns False when the source file is missing or the conversion reports failure. Any
    ''' exception, including a missing converter, reaches the caller unchanged.
    ''' </summary>
    Public Overrides Function SalvaDocumentoComoPDF(parOrigem As String, parDestino As String) As Boolean
        Try
            If Not System.IO.File.Exists(parOrigem) Then
                Return False
            End If

            If Not zzzConverteHtmlParaPdf(parOrigem, parDestino) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    Protected Overrides Sub InsereImagem(parSelecao As Object, parConteudo As String, parObjeto As Object)
    End Sub

    ''' <summary>
    ''' The selection is the regex Match of the placeholder. The value passes through
    ''' supConverteCaracteresEspeciais and replaces only the first occurrence of the placeholder
    ''' text, searching from the start of the page.
    ''' </summary>
    Protected Overrides Sub InsereTexto(parSelecao As Object, parConteudo As String)
        Dim wMatch = CType(parSelecao, Match)

        Dim wConteudoEncoded = supConverteCaracteresEspeciais(parConteudo)

        Me.glfDocumento = Replace(glfDocumento, wMatch.Value, wConteudoEncoded, 1, 1)
    End Sub

    Private Function zzzConverteHtmlParaPdf(parOrigem As String, parDestino As String) As Boolean
        ' The converter is looked for as wkhtmltopdf.exe in the mapped bin folder. It receives the
        ' source and destination paths, each quoted so that a path with spaces stays one argument.
        Dim wCaminhoConverter = String.Format("{0}\wkhtmltopdf.exe", supMapPath("~\bin"))

        If Not System.IO.File.Exists(wCaminhoConverter) Then
            Throw New ArgumentException("O arquivo 'WkHtmlToPdf.exe' não foi encontrado.")
        End If

        Dim wInfo As New ProcessStartInfo(wCaminhoConverter, """" & parOrigem & """ """ & parDestino & """")
        wInfo.WindowStyle = ProcessWindowStyle.Minimized
        ' Awaited: True means the converter has finished.
        Using wProcesso = Process.Start(wInfo)
            If wProcesso IsNot Nothing Then
                wProcesso.WaitForExit()
            End If
        End Using

        Return True
    End Function

    ''' <summary>
    ''' Logs the message for VerificaErros and puts a visible error marker in the field, so it can
    ''' be found in the output.
    ''' </summary>
    Private Sub zzzInsereErro(parMatch As Object, parTexto As String)

        'Adiciona o erro a coleção de erros.
        AdicionaErro(parTexto)

        'Insere a constante de erro no campo.
        zzzInsereTexto(parMatch, "### E R R O ###")
    End Sub

    ''' <summary>
    ''' Goes through the base InsereConteudo, so blank values become a space and image markers are
    ''' routed to InsereImagem.
    ''' </summary>
    Private Sub zzzInsereTexto(parMatch As Object, parTexto As String)
        InsereConteudo(parMatch, parTexto)
    End Sub

End Class
