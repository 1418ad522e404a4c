Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Suporte's Formatação de Documentos and Impressão de Documentos Formatados behind the licence check
''' (TorravoPCSessao), on rows the test saves (type of document 981, its document 98, processos 9801 and 9802 of área
''' 9801, varas 980/1 and 980/2, the processo query 1 described "Processo 98"); Word is the stand-in of stubs/Office.
''' </summary>
Public Class TorravoPCFormatacaoTests
    Implements IDisposable

    Private ReadOnly _host As HostDosTestes

    Public Sub New()
        _host = AbreSessao()
        Limpa()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            Limpa()
        Finally
            TorravoPCSessao.Fecha()
        End Try
    End Sub

    Private Shared Sub Limpa()
        For Each comando In {"DELETE FROM FD_FormataArquivo WHERE cdTipoDocumento IN (981, 2) AND nrDocumento = 98",
                             "DELETE FROM FD_FormataDocumentoCampoQuery WHERE cdTipoDocumento IN (981, 2) AND nrDocumento = 98",
                             "DELETE FROM FD_FormataDocumentoQuery WHERE cdTipoDocumento IN (981, 2) AND nrDocumento = 98",
                             "DELETE FROM FD_FormataDocumento WHERE cdTipoDocumento IN (981, 2) AND nrDocumento = 98",
                             "DELETE FROM FD_TipoDocumento WHERE dsTipoDocumento = 'Petições 98'",
                             "DELETE FROM SAJTipoDiversa_FDFormataDocumento WHERE cdTipoDiversa = 9801",
                             "DELETE FROM SAJ_TipoDiversa WHERE cdTipoDiversa = 9801",
                             "DELETE FROM SAJ_PetIntermediaria WHERE cdProcesso IN (9801, 9802)",
                             "DELETE FROM DocumentoProcesso WHERE cdProcesso IN (9801, 9802)",
                             "DELETE FROM Municipio WHERE cdMunicipio = 9801",
                             "DELETE FROM FD_FormataCampoQuery WHERE nrQuery IN (SELECT nrQuery FROM FD_FormataQuery WHERE dsQueryUsuario = 'Processo 98')",
                             "DELETE FROM FD_FormataQuery WHERE dsQueryUsuario = 'Processo 98'",
                             "DELETE FROM Processo WHERE cdProcesso IN (9801, 9802)",
                             "DELETE FROM Vara WHERE cdOrgao = 980",
                             "DELETE FROM Orgao WHERE cdOrgao = 980",
                             "DELETE FROM Assunto WHERE cdArea = 9801",
                             "DELETE FROM TipoAcao WHERE cdArea = 9801",
                             "DELETE FROM Area WHERE cdArea = 9801"}
            Sql(comando)
        Next
    End Sub

    ''' <summary>The centre of a node of a tree, where the user clicks it.</summary>
    Private Shared Function Centro(no As TreeNode) As Drawing.Point
        Return New Drawing.Point(no.Bounds.X + no.Bounds.Width \ 2, no.Bounds.Y + no.Bounds.Height \ 2)
    End Function

    ''' <summary>
    ''' A Word document model (type 981, or the one given, document 98, sequence 1, never formatted) is formatted: chosen
    ''' in the tree, Formata opens it in Word with the field panel; Campo de Tabela inserts the processo's Vara (query 1),
    ''' Campo Informativo a field with its question (query 9999), and Finaliza Formatação saves and stores the model
    ''' (version 1).
    ''' </summary>
    Private Shared Sub FormataModelo(Optional parTipo As Integer = 981)
        Sql("INSERT INTO FD_TipoDocumento (cdTipoDocumento, dsTipoDocumento, inNatureza, cdTipoDocumentoReduzido, nrNivel) VALUES (3, 'Petições 98', 'N', @p0, 1)", parTipo)
        Sql("INSERT INTO FD_FormataDocumento (cdTipoDocumento, nrDocumento, nrSequencia, dsDocumento, nmSubDiretorio, nmArquivoFisico, inTipoFormatacao, nrVersaoDocumento, nrTotalCampos, inPermiteCopia) " &
            "VALUES (@p0, 98, 1, 'Petição 98', '', 'PET98', 1, 0, 0, 1)", parTipo)
        Sql("INSERT INTO FD_FormataQuery (nrQuery, nmQuery, dsQueryUsuario) VALUES (1, 'Processo', 'Processo 98')")
        Sql("INSERT INTO FD_FormataCampoQuery (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo) VALUES (1, 6, 'dsVara', 'Vara 98 - Descrição', 10)")
        Sql("INSERT INTO FD_FormataDocumentoQuery (cdTipoDocumento, nrDocumento, nrQuery, inMultiplosRegistros) VALUES (@p0, 98, 1, 0)", parTipo)
        Sql("INSERT INTO Area (cdArea, dsArea) VALUES (9801, 'Fiscal 98')")
        Sql("INSERT INTO TipoAcao (cdArea, cdTipoAcao, dsTipoAcao) VALUES (9801, 9801, 'Execução 98')")
        Sql("INSERT INTO Assunto (cdArea, cdTipoAcao, cdAssunto, dsAssunto) VALUES (9801, 9801, 9801, 'Dívida 98')")
        Sql("INSERT INTO Orgao (cdOrgao, dsOrgao, nrInstancia) VALUES (980, 'Fórum 98', 1)")
        Sql("INSERT INTO Vara (cdOrgao, cdVara, dsVara) VALUES (980, 1, 'Vara Cível 98')")
        Sql("INSERT INTO Vara (cdOrgao, cdVara, dsVara) VALUES (980, 2, 'Vara Criminal 98')")
        Sql("INSERT INTO Processo (cdProcesso, dtInclusao, inSituacaoProcesso, inNatureza, cdOrgao, cdVara, cdArea, cdTipoAcao, cdAssunto) VALUES (9801, '1998-01-05', 'A', 'J', 980, 1, 9801, 9801, 9801)")
        Sql("INSERT INTO Processo (cdProcesso, dtInclusao, inSituacaoProcesso, inNatureza, cdOrgao, cdVara, cdArea, cdTipoAcao, cdAssunto) VALUES (9802, '1998-01-05', 'A', 'J', 980, 2, 9801, 9801, 9801)")

        ' The model: the type's node opens with a double click, the document is chosen with a click, then Formata.
        Dim tela As Object = AbreTela("mnuArqForCadastramento", "frmFormatacaoDocumento")
        Dim arvore As TreeView = tela.tvwDocumentos
        Dim tipo As TreeNode = arvore.Nodes.Cast(Of TreeNode)().Single(Function(n) n.Text = "Petições 98")
        TorravoPCSessao.Clica(arvore, Centro(tipo), 2)
        TorravoPCSessao.Clica(arvore, Centro(tipo.Nodes.Cast(Of TreeNode)().Single(Function(n) n.Text = "Petição 98")))
        ClicaX(Membro(tela.sbbButtonBar.Buttons("Formata"), "Control"))
        Dim painel As Control = tela.cmdOpenIncluiCampoTabela
        Assert.True(TorravoPCSessao.Espera(Function() painel.Visible AndAlso CBool(tela.cmdCancelar.Enabled), 10), "Sem o painel de campos: " & Msgs())

        ' Campo de Tabela: in its window the query's node opens with a double click, the field is chosen, Insere.
        Dim insercao As New Timer With {.Interval = 200}
        AddHandler insercao.Tick, Sub()
                                      Dim campos As Object = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "frmInserirCampos" AndAlso f.Visible)
                                      If campos Is Nothing Then Return
                                      insercao.Stop()
                                      Dim querys As TreeView = campos.tvwQuerys
                                      Dim query As TreeNode = querys.Nodes.Cast(Of TreeNode)().Single(Function(n) n.Text = "Processo 98")
                                      TorravoPCSessao.Clica(querys, Centro(query), 2)
                                      TorravoPCSessao.Clica(querys, Centro(query.Nodes.Cast(Of TreeNode)().Single(Function(n) n.Text = "Vara 98 - Descrição")))
                                      ClicaX(campos.cmdInserirCampo)
                                  End Sub
        Using insercao
            insercao.Start()
            ClicaX(painel)
            TorravoPCSessao.Espera(Function() Not insercao.Enabled AndAlso Not Application.OpenForms.Cast(Of Form)().Any(Function(f) f.GetType().Name = "frmInserirCampos" AndAlso f.Visible), 20)
        End Using
        ' Campo Informativo: the question typed in the input box once it is drawn and X gives it the focus, Return (apart
        ' from the session's pumping, so that the box's own loop takes it for OK).
        Dim pergunta As New Timer With {.Interval = 200}
        AddHandler pergunta.Tick, Sub()
                                      Dim caixa As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                      If caixa Is Nothing Then Return
                                      pergunta.Stop()
                                      TorravoPCSessao.Desenhada(caixa, 10)
                                      Process.Start(New ProcessStartInfo("sh", $"-c ""for i in $(seq 50); do xdotool windowfocus --sync {caixa.Handle} 2>/dev/null && break; sleep 0.2; done; xdotool type --delay 20 'Parecer 98'; xdotool key Return""") With {.UseShellExecute = False}).Dispose()
                                  End Sub
        Using pergunta
            pergunta.Start()
            ClicaX(tela.cmdOpenIncluiCampoInformativo)
        End Using
        ClicaX(tela.cmdOpenFinalizaFormatacao)
        TorravoPCSessao.Espera(Function() CBool(tela.sbbButtonBar.Visible), 10)
        Assert.Equal("1 2  <1><9999>", Sql("SELECT CONCAT(nrVersaoDocumento, ' ', nrTotalCampos, ' ', dsQuerysUtilizadas) FROM FD_FormataDocumento WHERE cdTipoDocumento = @p0", parTipo))
        FechaTela(DirectCast(tela, Form))
    End Sub

    ''' <summary>
    ''' Impressão de Documentos Formatados of the model (form 980001) for processos 9801 to parFinal: Imprime, and in the
    ''' formatting window what the user does: the outputs given checked and the others not (those that differ clicked),
    ''' the file's name (put in as it is: the field upper-cases what is typed) and Confirma; the answer to the question
    ''' typed in Conteúdo, Confirma; Fecha once the document is done on the screen, the window brought to the front (it
    ''' closes by itself otherwise).
    ''' </summary>
    Private Shared Sub Imprime(parFinal As String, parArquivo As String, ParamArray parSaidas As String())
        Emite("981", "Imprime", parFinal, parArquivo, parSaidas)
    End Sub

    ''' <summary>As Imprime, of the model of the type given, by the button given.</summary>
    Private Shared Sub Emite(parTipo As String, parBotao As String, parFinal As String, parArquivo As String, ParamArray parSaidas As String())
        Dim tela As Object = AbreTela("mnuArqForImpressao", "frmImprDoctoFormatado")
        Digita(tela, tela.mskCdTipoFormulario, parTipo, tela.mskCdFormulario)
        Digita(tela, tela.mskCdFormulario, "980001", tela.mskCdProcessoIni)
        Digita(tela, tela.mskCdProcessoIni, "9801", tela.mskcdProcessoFinal)
        Digita(tela, tela.mskcdProcessoFinal, parFinal, tela.cmbEmitirpara)
        Dim visto As Boolean
        Dim formatacao = Function() Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.GetType().Name = "frmImpressaoFormatacaoDocumento" AndAlso x.Visible)
        Using janela As New Timer With {.Interval = 200}
            AddHandler janela.Tick, Sub()
                                        Dim f As Object = formatacao()
                                        visto = visto OrElse f IsNot Nothing
                                        If f Is Nothing OrElse (CStr(f.Tag) <> "" AndAlso CStr(f.Tag) <> "ESCONDER") Then Return
                                        janela.Stop()
                                        If f.cmdConfirma.Visible Then
                                            For Each saida In {"chkDestinoVideo", "chkDestinoImpressora", "chkDestinoArquivo"}
                                                If (CInt(Membro(f, saida).Value) <> 0) <> parSaidas.Contains(saida) Then ClicaX(Membro(f, saida))
                                            Next
                                            If parArquivo <> "" Then f.msknmArquivoSaida.Text = parArquivo
                                            ClicaX(f.cmdConfirma)
                                        ElseIf CStr(f.Text).EndsWith("Campos Informativos") Then
                                            ClicaX(f.mskCampoInformado)
                                            TorravoPCSessao.XDoTool("type --delay 20 ""Deferido 98""")
                                            ClicaX(f.cmdConfirmaCampo)
                                        ElseIf CStr(f.Tag) = "ESCONDER" Then
                                            TorravoPCSessao.XDoTool("search --maxdepth 1 --name ""Documentos - Gera"" windowraise")
                                            ClicaX(f.cmdCancelaProcesso)
                                        End If
                                        janela.Start()
                                    End Sub
            janela.Start()
            ClicaX(Membro(tela.sbbButtonBar.Buttons(parBotao), "Control"))
            TorravoPCSessao.Espera(Function() visto AndAlso formatacao() Is Nothing, 30)
        End Using
        FechaTela(DirectCast(tela, Form))
    End Sub

    ''' <summary>
    ''' The model written, for processos 9801 to 9802, to the file given: each processo's document in turn (a page break
    ''' between them), with its vara and the answer the user typed to the question in place of the fields.
    ''' </summary>
    <Fact>
    Public Sub FormataModeloEImprimeParaProcessos()
        FormataModelo()
        Dim documento As String = Path.Combine(TorravoPCSessao.Sessao.Pasta, "Peticao98.doc")
        Imprime("9802", documento, "chkDestinoArquivo")
        Dim texto As String = File.ReadAllText(documento)
        Dim quebra As Integer = texto.IndexOf("\page")
        Assert.True(texto.IndexOf("Vara C\u237?vel 98") < quebra AndAlso texto.IndexOf("Vara Criminal 98") > quebra AndAlso
                    texto.Split({"Deferido 98"}, StringSplitOptions.None).Length = 3 AndAlso Not texto.Contains("FORMTEXT"), texto & " " & Msgs())
    End Sub

    ''' <summary>Processo's document parSequencia as DocumentoProcesso keeps it, read as a PDF reader reads its texts.</summary>
    Private Shared Function Documento(parProcesso As Integer, parSequencia As Integer) As String
        Return Text.Encoding.GetEncoding(1252).GetString(If(TryCast(Sql("SELECT sbDocumento FROM DocumentoProcesso WHERE cdProcesso = @p0 AND nrSequencia = @p1", parProcesso, parSequencia), Byte()), {}))
    End Function

    ''' <summary>
    ''' With Anexar Documentos Automaticamente (Customização), the model printed for processos 9801 to 9802, Yes to the
    ''' question whether a copy goes to each processo: each has its own document attached (its vara), a PDF.
    ''' </summary>
    <Fact>
    Public Sub ImprimeEAnexaACadaProcesso()
        FormataModelo()
        Dim anexa = Sql("SELECT inAnexaDocAutomaticamente FROM ParametroSistema")
        Sql("UPDATE ParametroSistema SET inAnexaDocAutomaticamente = 'S'")
        Try
            _host.Resposta = vbYes
            Imprime("9802", "", "chkDestinoImpressora")
        Finally
            Sql("UPDATE ParametroSistema SET inAnexaDocAutomaticamente = @p0", anexa)
        End Try
        Assert.Equal("Petição 98 11", Sql("SELECT CONCAT(MAX(dsDocumento), ' ', MAX(cdTipoDocumento)) FROM DocumentoProcesso WHERE cdProcesso = 9801 AND nrSequencia = 1"))
        Assert.True(Documento(9801, 1).StartsWith("%PDF") AndAlso Documento(9801, 1).Contains("(Vara Cível 98") AndAlso Documento(9802, 1).Contains("(Vara Criminal 98"), Msgs())
    End Sub

    ''' <summary>
    ''' With the SAJ's integration on (a municipality of São Paulo the default one), Gera (a petition, type 2, of the SAJ's
    ''' tipo diversa 9801) for processos 9801 to 9802 (distributed): each processo keeps its petition as a PDF of its own
    ''' document (its vara).
    ''' </summary>
    <Fact>
    Public Sub GeraPeticoesEmPdf()
        FormataModelo(2)
        Sql("INSERT INTO SAJ_TipoDiversa (cdTipoDiversa, nmTipoDiversa) VALUES (9801, 'Penhora 98')")
        Sql("INSERT INTO SAJTipoDiversa_FDFormataDocumento (cdTipoDiversa, cdTipoDocumento, nrDocumento, nrSequencia) VALUES (9801, 2, 98, 1)")
        Sql("INSERT INTO Municipio (cdMunicipio, nmMunicipio, sgUf) VALUES (9801, 'Velmora 98', 'SP')")
        Sql("UPDATE Processo SET nrDistribuicao = CONCAT('000', cdProcesso, '-98.1998.8.26.0001') WHERE cdProcesso IN (9801, 9802)")
        Dim integracao = Sql("SELECT inIntegracaoSAJ FROM ParametroSAJ"), municipio = Sql("SELECT cdMunicipioPadrao FROM ParametroSistema")
        Sql("UPDATE ParametroSAJ SET inIntegracaoSAJ = 'S'")
        Sql("UPDATE ParametroSistema SET cdMunicipioPadrao = 9801")
        Try
            Emite("2", "Gera", "9802", "", "chkDestinoArquivo")
        Finally
            Sql("UPDATE ParametroSAJ SET inIntegracaoSAJ = @p0", integracao)
            Sql("UPDATE ParametroSistema SET cdMunicipioPadrao = @p0", municipio)
        End Try
        Assert.True(Documento(9801, 1).StartsWith("%PDF") AndAlso Documento(9801, 1).Contains("(Vara Cível 98") AndAlso
                    Documento(9802, 1).StartsWith("%PDF") AndAlso Documento(9802, 1).Contains("(Vara Criminal 98"), Msgs())
    End Sub

    ''' <summary>The model printed for processo 9801 on the printer (README's "Print to PNG"): one page, with its text.</summary>
    <Fact>
    Public Sub FormataModeloEImprimeNaImpressora()
        FormataModelo()
        Dim pasta As String = Environment.GetEnvironmentVariable("VB6_PRINT_FOLDER")
        Dim antes As String() = Directory.GetFiles(pasta, "*.png")
        Imprime("9801", "", "chkDestinoImpressora")
        Dim paginas As String() = Directory.GetFiles(pasta, "*.png").Except(antes).ToArray()
        Assert.True(paginas.Length = 1, Msgs())
        Using pagina As New Drawing.Bitmap(paginas(0))
            Assert.True(Enumerable.Range(0, pagina.Width).Any(Function(x) pagina.GetPixel(x, 110).R < 100), paginas(0))
        End Using
    End Sub

    ''' <summary>The model shown for processo 9801 (output Vídeo): Word's window shows its page.</summary>
    <Fact>
    Public Sub FormataModeloEMostraNoVideo()
        FormataModelo()
        Imprime("9801", "", "chkDestinoVideo")
        Dim janela As Form = Nothing
        Assert.True(TorravoPCSessao.Espera(Function()
                                               janela = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.Text.StartsWith("Visualizar impressão"))
                                               Return janela IsNot Nothing
                                           End Function, 10), Msgs())
        Dim pagina As PictureBox = janela.Controls.OfType(Of PictureBox)().Single()
        Assert.True(TorravoPCSessao.Pixels(pagina, pagina.ClientRectangle).Count(Function(p) (p And &HFF) < 100) > 100, Msgs())
    End Sub

End Class
