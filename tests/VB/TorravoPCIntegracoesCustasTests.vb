Imports System.Diagnostics
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Xml.Linq
Imports LannoLia
Imports Xunit

''' <summary>
''' 019's Integrações TJ/SAJ behind the licence check (TorravoPCSessao): the custas e taxas of the agreements sent through
''' the SOAP client stand-in to the custas replacement (frmGeraCustasTaxasTJ), the SAJ integration's errors
''' (frmErroIntegraSAJ), the documentos iniciais of a shipment (frmImprDoctosIniciais), a processo's formatted document and
''' intermediate petition (frmImprDoctoFormatado) and the anexos of an intermediate
''' petition (frmAnexoPetIntermediaria), on rows the tests save (codes 9700-9749, 970-974 where a field holds three digits
''' or fewer; the formatted documents number 97, of types 970/971 and of types 2 and 4 that the screen requires;
''' default municipality Velmora, the TJ's 970).
''' </summary>
Public Class TorravoPCIntegracoesCustasTests
    Implements IDisposable, IClassFixture(Of SubstitutosIntegracoes)

    Private ReadOnly _host As HostDosTestes
    Private ReadOnly Substitutos As SubstitutosIntegracoes
    Private ParametrosAntes As Dictionary(Of String, Object)
    ''' <summary>The program's folder (App6.Path), where the custas log is written.</summary>
    Private ReadOnly Pasta As String = Path.GetDirectoryName(Application.ExecutablePath)

    Public Sub New(substitutos As SubstitutosIntegracoes)
        Me.Substitutos = substitutos
        _host = AbreSessao()
        Limpa()
        Referencias()
        Configura()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            Limpa()
            RestauraParametroSistema(ParametrosAntes)
            TorravoPCSessao.Chama("modPCPROJET", "funVerificaRetornoAR")
            For Each arquivo In Directory.GetFiles(Pasta, "tj" & Today.ToString("yyyyMMdd") & "*.log").Concat(Directory.GetFiles(Pasta, "9711*.xml"))
                File.Delete(arquivo)
            Next
        Finally
            TorravoPCSessao.Fecha()
        End Try
    End Sub

    Private Shared Sub Limpa()
        For Each comando In {"DELETE FROM AcordoValores WHERE cdProcesso BETWEEN 9700 AND 9749",
                             "DELETE FROM InconsistenciaIntegracaoSAJ WHERE cdProcesso BETWEEN 9700 AND 9749",
                             "DELETE FROM SAJ_PetIntermediaria WHERE cdProcesso BETWEEN 9700 AND 9749",
                             "DELETE FROM DocumentoProcesso WHERE cdProcesso BETWEEN 9700 AND 9749",
                             "DELETE FROM PessoaProcesso WHERE cdProcesso BETWEEN 9700 AND 9749",
                             "DELETE FROM Processo WHERE cdProcesso BETWEEN 9700 AND 9749",
                             "DELETE FROM Pessoa WHERE cdPessoa BETWEEN 9700 AND 9749",
                             "DELETE FROM Municipio WHERE cdMunicipio BETWEEN 9700 AND 9749",
                             "DELETE FROM SAJ_TipoDocumento WHERE cdTipoDocumentoSAJ BETWEEN 9700 AND 9749",
                             "DELETE FROM Envio WHERE cdEnvio BETWEEN 9700 AND 9749",
                             "DELETE FROM Vara WHERE cdOrgao BETWEEN 970 AND 974",
                             "DELETE FROM Orgao WHERE cdOrgao BETWEEN 970 AND 974",
                             "DELETE FROM Assunto WHERE cdArea = 9701",
                             "DELETE FROM TipoAcao WHERE cdArea = 9701",
                             "DELETE FROM Area WHERE cdArea = 9701",
                             "DELETE FROM FD_FormataArquivo WHERE cdTipoDocumento BETWEEN 970 AND 974",
                             "DELETE FROM FD_FormataDocumento WHERE cdTipoDocumento BETWEEN 970 AND 974",
                             "DELETE FROM FD_TipoDocumento WHERE cdTipoDocumentoReduzido BETWEEN 970 AND 974",
                             "DELETE FROM FD_TipoDocumento WHERE dsTipoDocumento = 'Petições 97'",
                             "DELETE FROM FD_FormataArquivo WHERE cdTipoDocumento = 2 AND nrDocumento = 97",
                             "DELETE FROM FD_FormataDocumento WHERE cdTipoDocumento = 2 AND nrDocumento = 97",
                             "DELETE FROM SAJTipoDiversa_FDFormataDocumento WHERE cdTipoDiversa = 9701",
                             "DELETE FROM SAJ_TipoDiversa WHERE cdTipoDiversa = 9701"}
            Sql(comando)
        Next
    End Sub

    ''' <summary>
    ''' The municipality (Velmora, the TJ's 970); processos 9701 and 9702 distributed in May 1997; processos 9711 and
    ''' 9712 (March 1997) of the executado Rui Réu 97; processo 9722, active, of área/tipo de ação/assunto 9701, in the
    ''' vara 970/1 and shipment 9702 (no documents emitted yet).
    ''' </summary>
    Private Shared Sub Referencias()
        Sql("INSERT INTO Municipio (cdMunicipio, nmMunicipio, sgUf, cdMunicipioTJ) VALUES (9701, 'Velmora', 'RJ', 970)")
        For Each cd In {9701, 9702}
            Sql("INSERT INTO Processo (cdProcesso, dtInclusao, inSituacaoProcesso, nrDistribuicao, dtDistribuicao) VALUES (@p0, '1997-05-02', 'A', @p1, '1997-05-06')", cd, "1997.001.00" & cd & "-0")
        Next
        Sql("INSERT INTO Pessoa (cdPessoa, nmPessoa, inNaturezaJuridica, nrCnpjCpf) VALUES (9711, 'Rui Réu 97', 'F', 99988877766)")
        For Each p In {New With {.Cd = 9711, .Dia = 5}, New With {.Cd = 9712, .Dia = 20}}
            Sql("INSERT INTO Processo (cdProcesso, dtInclusao, inSituacaoProcesso, inNatureza, nrPasta) VALUES (@p0, @p1, 'A', 'J', @p2)", p.Cd, New Date(1997, 3, p.Dia), "P" & p.Cd)
            Sql("INSERT INTO PessoaProcesso (cdProcesso, cdPessoa, inPrincipalPessoa, inTipoPessoa) VALUES (@p0, 9711, 'S', 2)", p.Cd)
        Next
        Sql("INSERT INTO Area (cdArea, dsArea) VALUES (9701, 'Fiscal 97')")
        Sql("INSERT INTO TipoAcao (cdArea, cdTipoAcao, dsTipoAcao) VALUES (9701, 9701, 'Execução 97')")
        Sql("INSERT INTO Assunto (cdArea, cdTipoAcao, cdAssunto, dsAssunto) VALUES (9701, 9701, 9701, 'Dívida 97')")
        Sql("INSERT INTO Orgao (cdOrgao, dsOrgao, nrInstancia) VALUES (970, 'Fórum 97', 1)")
        Sql("INSERT INTO Vara (cdOrgao, cdVara, dsVara) VALUES (970, 1, 'Vara Cível 97')")
        Sql("INSERT INTO Envio (cdEnvio, cdInicialProcesso, cdFinalProcesso, dtEnvio, qtDividaAvulsa, qtCertidoes, qtProcessos, qtExecutados, inDocumentosEmitidos) VALUES (9702, 9722, 9722, '1997-05-03', 0, 0, 1, 1, 'N')")
        Sql("INSERT INTO Processo (cdProcesso, dtInclusao, inSituacaoProcesso, inNatureza, cdEnvio, cdOrgao, cdVara, inRejeitadoTJ, cdArea, cdTipoAcao, cdAssunto, nrDistribuicao) VALUES (9722, '1997-05-01', 'A', 'J', 9702, 970, 1, 'N', 9701, 9701, 9701, '1997.001.009722-0')")
    End Sub

    ''' <summary>The customisation the screens read (ParametroSistema): sending by web service to the custas replacement.</summary>
    Private Sub Configura()
        ParametrosAntes = GuardaParametroSistema()
        Sql("UPDATE ParametroSistema SET inRetornoAR = 'S', cdMunicipioPadrao = 9701, inTpEnvioTJRJ = 2, nmLink = 'http://127.0.0.1:8734/', nmLogin = 'pc97', nmSenha = 's97'")
        Assert.True(CBool(TorravoPCSessao.Chama("modPCPROJET", "funVerificaRetornoAR")))
    End Sub

    ''' <summary>An agreement of processo cd (parcel 1 of 2 of a debt of 1000,00) with the custas of the table and that taxa judiciária.</summary>
    Private Shared Sub Acordo(cd As Integer, taxa As Decimal)
        Sql("INSERT INTO AcordoValores (cdProcesso, nrNossoNumero, dtEnvioBanco, anCertidao, nrCertidao, vlTotalTributo, nrParcela, nrTotalParcelas, VlAtosOficiaisjustica, " &
            "vlAtosEscDividaAtiva, vlAtosDistribuidores1, vlCAARJ, vlAtosDistribuidores2, vlAcrescimo, vlTaxajudiciaria, dtVencimento, vlTotalBoletoBancario, VlFUNPERJ, VlFUNDPERJ, nrDistribuicao) " &
            "VALUES (@p0, @p1, '1997-06-01 10:30:00', 1997, @p0, 1000, 1, 2, 10, 20, 5, 3, 4, 7, @p2, '1997-07-01', 1069, 2, 2, @p3)", cd, "9700000000000" & cd, taxa, "1997.001.00" & cd & "-0")
    End Sub

    ''' <summary>
    ''' Gera Custas e Taxas by web service: with a wrong password the TJ refuses the login (the program's message, nothing
    ''' stamped); then the agreement of processo 9701 passes every check of the TJ (code 0: finished, kept by the TJ,
    ''' stamped with the date); with nothing left, nothing is sent; the agreement of 9702, whose taxa judiciária is not the
    ''' table's 2% of the debt, comes back with code 22, which the log tells; sent again (Reenvio dos dados of the day),
    ''' 9701's comes back with code 3.
    ''' </summary>
    <Fact>
    Public Sub GeraCustasTaxasTJPorWebService()
        Substitutos.IniciaCustas()
        Try
            GeraCustasTaxasTJ()
        Finally
            Substitutos.ParaCustas()
        End Try
    End Sub

    Private Sub GeraCustasTaxasTJ()
        Dim custas = Path.Combine(Substitutos.PastaCustas, "custas.xml")
        Call New XElement("CustasTJ", New XElement("Usuario", New XAttribute("login", "pc97"), New XAttribute("senha", "s97"), New XAttribute("codigoMunicipio", "970")),
                     New XElement("Tabela", New XAttribute("tamanhoNossoNumero", "17"), New XAttribute("atosOficiais", "10.00"), New XAttribute("atosEscrivaes", "20.00"),
                                  New XAttribute("caarj", "3.00"), New XAttribute("atosDistribuidores", "9.00"), New XAttribute("acrescimo", "7.00"), New XAttribute("fundperj", "2.00"),
                                  New XAttribute("funperj", "2.00"), New XAttribute("taxaMinima", "10.00"), New XAttribute("taxaMaxima", "500.00"), New XAttribute("taxaPercentual", "2"))).Save(custas)
        Acordo(9701, 20D)
        Dim tela As Object = AbreTela("mnuGeraCustaTaxaTJ", "frmGeraCustasTaxasTJ")
        Assert.Equal("Reenvio dos dados", CStr(tela.chkRegerarArquivo.Caption))

        Sql("UPDATE ParametroSistema SET nmSenha = 'errada'")
        Dim antes = _host.Mensagens.Count
        tela.sbbButtonBar_Grava()
        Assert.Equal("Não foi possível conectar ao Web Service do TJ. Verifique login e/ou senha", Msgs(antes))
        Assert.IsType(Of DBNull)(Sql("SELECT dtGeracaoTJ FROM AcordoValores WHERE cdProcesso = 9701"))

        Sql("UPDATE ParametroSistema SET nmSenha = 's97'")
        antes = _host.Mensagens.Count
        tela.sbbButtonBar_Grava()
        Assert.Equal("Geração das custas e taxas para o TJ finalizada!", Msgs(antes))
        Assert.Equal(Today.ToString("yyyy-MM-dd") & " 1", Sql("SELECT CONCAT(CONVERT(VARCHAR(10), dtGeracaoTJ, 120), ' ', nrSequencialGeracao) FROM AcordoValores WHERE cdProcesso = 9701"))
        Dim envio = XElement.Load(custas).Elements("Envio").Single()
        Assert.Equal({"970", "97000000000009701", "01/07/1997", "1069,00", "1997.001.009701-0", "1997/9701", "06/05/1997", "1000,00", "1", "2", "20,00"},
                     {"codigoMunicipio", "nossoNumero", "dataVencimento", "valorDocumento", "numeroProcesso", "certidao", "dataDistribuicao", "valorDivida", "parcela", "totalParcelas", "taxaJudiciaria"}.Select(Function(c) CStr(envio.Attribute(c))))

        antes = _host.Mensagens.Count
        tela.sbbButtonBar_Grava()
        Assert.Equal("Não há custas e taxas a serem enviadas ao TJ!", Msgs(antes))

        Acordo(9702, 25D)
        _host.Resposta = vbNo
        antes = _host.Mensagens.Count
        tela.sbbButtonBar_Grava()
        Assert.StartsWith("O TJ apontou pendências. O arquivo ", Msgs(antes))
        Dim log = Directory.GetFiles(Pasta, "tj" & Today.ToString("yyyyMMdd") & "*.log").Single()
        Assert.Equal({"Processo 1997.001.009702-0 - nosso número 97000000000009702: 22 - Valor da Taxa Judiciária incorreto"}, File.ReadAllLines(log, Text.Encoding.Default).Select(Function(l) l.TrimEnd()).Where(Function(l) l <> "").ToArray())
        Assert.Single(XElement.Load(custas).Elements("Envio"))

        ' Reenvio dos dados of today's agreements: the TJ already has 9701's nosso número (code 3).
        File.Delete(log)
        tela.chkRegerarArquivo.Value = 1
        tela.mskdtRegeracao.Text = Today.ToString("dd/MM/yyyy")
        tela.sbbButtonBar_Grava()
        log = Directory.GetFiles(Pasta, "tj" & Today.ToString("yyyyMMdd") & "*.log").Single()
        Assert.Equal({"Processo 1997.001.009701-0 - nosso número 97000000000009701: 03 - Nosso número já cadastrado",
                      "Processo 1997.001.009702-0 - nosso número 97000000000009702: 22 - Valor da Taxa Judiciária incorreto"},
                     File.ReadAllLines(log, Text.Encoding.Default).Select(Function(l) l.TrimEnd()).Where(Function(l) l <> "").ToArray())
        FechaTela(tela)
    End Sub

    ''' <summary>The texts of columns of a screen's SUGrid, row by row.</summary>
    Private Shared Function Grade(grade_ As Object, ParamArray colunas As Short()) As String()
        Return Enumerable.Range(1, CInt(grade_.Rows)).Select(Function(r)
                                                                grade_.RowIndex = r
                                                                Return String.Join(" ", colunas.Select(Function(c) CStr(grade_.ColumnText(c))))
                                                            End Function).ToArray()
    End Function

    ''' <summary>
    ''' Consulta Erros da Integração: the SAJ's inconsistencies of processos 9711 (initial petition, two errors) and 9712
    ''' (an intermediate petition, one error) are listed on the Processos tab, one row a processo with its errors below;
    ''' a range of processos or of inclusion dates that is wrong or matches none gets the program's message. The XML sent to
    ''' the SAJ and its answer are saved where the save dialog says. Discarding the intermediate petition deletes its error
    ''' and document and sets the petition's status 4.
    ''' </summary>
    <Fact>
    Public Sub ConsultaErrosIntegracaoSAJ()
        Sql("INSERT INTO InconsistenciaIntegracaoSAJ (cdProcesso, cdEnvio, cdErro, dsMensagem, dsFaseIntegracao, XML_DADOS_ENVIO, XML_DADOS_RETORNO) VALUES (9711, 9711, 1, 'CPF do réu inválido', 'Pet. Inicial', '<Peticao processo=""9711""/>', '<Resposta erro=""1""/>')")
        Sql("INSERT INTO InconsistenciaIntegracaoSAJ (cdProcesso, cdEnvio, cdErro, dsMensagem, dsFaseIntegracao) VALUES (9711, 9711, 2, 'Endereço do réu incompleto', 'Pet. Inicial')")
        Sql("INSERT INTO DocumentoProcesso (cdProcesso, nrSequencia, dsDocumento, sbDocumento, dtGravaDoc, cdTipoDocumento) VALUES (9712, 1, 'Petição 9712', 0x25504446, '1997-03-21', 4)")
        Sql("INSERT INTO SAJ_PetIntermediaria (cdProcesso, nrSequenciaDoc, cdStatus, cdTipoDiversa) VALUES (9712, 1, 2, 1)")
        Dim peticao = CLng(Sql("SELECT MAX(cdPetIntermediariaSAJ) FROM SAJ_PetIntermediaria WHERE cdProcesso = 9712"))
        Sql("UPDATE DocumentoProcesso SET cdPetIntermediariaSAJ = @p0 WHERE cdProcesso = 9712", peticao)
        Sql("INSERT INTO InconsistenciaIntegracaoSAJ (cdProcesso, cdEnvio, cdErro, dsMensagem, dsFaseIntegracao, nrSequenciaDocumentoProcesso) VALUES (9712, 9712, 3, 'Documento sem assinatura', 'Pet. Intermediária', 1)")

        Dim tela As Object = AbreTela("mnuConsultaErrosIntegracao", "frmErroIntegraSAJ")
        Dim consulta = Function(inicial As String, final As String, dtInicial As String, dtFinal As String) As String
                           Dim antes = _host.Mensagens.Count
                           tela.tabDados.Tab = 0
                           tela.mskcdProcessoInicial.Text = inicial
                           tela.mskcdProcessoFinal.Text = final
                           tela.mskdtInclusaoInicial.Text = dtInicial
                           tela.mskdtInclusaoFinal.Text = dtFinal
                           tela.tabDados.Tab = 1
                           TorravoPCSessao.Espera(Function() False, 0)
                           Return Msgs(antes)
                       End Function
        Assert.Equal("Processo inicial não pode ser maior que processo final.", consulta("9712", "9711", "", ""))
        Assert.Equal(0, CInt(tela.tabDados.Tab))
        Assert.Equal("Nenhum processo encontrado para os filtros de busca informados.", consulta("9711", "9712", "01/01/1996", "31/01/1996"))
        Assert.Equal("", consulta("9711", "9712", "01/03/1997", "31/03/1997"))
        Assert.Equal({"9711 9711 05/03/1997 P9711 Rui Réu 97 Pet. Inicial", "9712 9712 20/03/1997 P9712 Rui Réu 97 Pet. Intermediária"}, Grade(tela.trgProcessos, 1, 2, 3, 4, 5, 6))
        tela.trgProcessos.RowIndex = 1
        TorravoPCSessao.Espera(Function() False, 0)
        Assert.Equal({"1 CPF do réu inválido", "2 Endereço do réu incompleto"}, Grade(tela.trgListaErros, 1, 2))

        ' The XML sent to the SAJ and the one it answered (columns 8 and 10), saved where the save dialog says.
        Dim clique = CType(tela, Object).GetType().GetMethod("trgProcessos_ClickOnPoint", BindingFlags.Instance Or BindingFlags.NonPublic)
        _host.Resposta = vbNo
        For Each coluna In {New With {.Col = 8S, .Arquivo = "9711.xml", .Raiz = "Peticao"}, New With {.Col = 10S, .Arquivo = "9711_RET.xml", .Raiz = "Resposta"}}
            File.Delete(Path.Combine(Pasta, coluna.Arquivo))
            Dim relogio As New Timer With {.Interval = 200}
            AddHandler relogio.Tick, Sub()
                                         Dim dialogo = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                         If dialogo Is Nothing Then Return
                                         relogio.Stop()
                                         dialogo.AcceptButton.PerformClick()
                                     End Sub
            relogio.Start()
            Dim antes1 = _host.Mensagens.Count
            clique.Invoke(tela, New Object() {1, coluna.Col, CShort(1), False})
            relogio.Dispose()
            Assert.Equal("Arquivo salvo!" & Environment.NewLine & "Deseja visualizar o arquivo agora?", Msgs(antes1))
            Assert.Equal(coluna.Raiz, XElement.Load(Path.Combine(Pasta, coluna.Arquivo)).Name.LocalName)
        Next

        Dim antes2 = _host.Mensagens.Count
        _host.Resposta = vbYes
        clique.Invoke(tela, New Object() {2, CShort(9), CShort(1), False})
        Assert.Equal("Deseja descartar a petição Petição 9712?", Msgs(antes2))
        Assert.Equal({"9711"}, Grade(tela.trgProcessos, 1))
        Assert.Equal("0 0 4", Sql("SELECT CONCAT((SELECT COUNT(*) FROM InconsistenciaIntegracaoSAJ WHERE cdProcesso = 9712), ' ', (SELECT COUNT(*) FROM DocumentoProcesso WHERE cdProcesso = 9712), ' ', cdStatus) FROM SAJ_PetIntermediaria WHERE cdProcesso = 9712"))
        Assert.Equal(2, CInt(Sql("SELECT COUNT(*) FROM InconsistenciaIntegracaoSAJ WHERE cdProcesso = 9711")))
        FechaTela(tela)
    End Sub

    ''' <summary>Runs one of a screen's Private event handlers (a field's Leave, a button's click).</summary>
    Private Shared Sub Evento(tela As Object, nome As String, ParamArray argumentos As Object())
        CType(tela, Object).GetType().GetMethod(nome, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(tela, argumentos)
        TorravoPCSessao.Espera(Function() False, 0)
    End Sub

    ''' <summary>
    ''' Emite Documentos Iniciais: the type of form and the form (not the model) are checked in FD_*, the shipment 9701
    ''' (documents already emitted: the user is asked) shows its processos and its varas; with its only processo baixado,
    ''' none is ready for the active ones. Wrong codes get the program's messages. The documents of shipment 9702 are
    ''' formatted and written, and the shipment marked emitted.
    ''' </summary>
    <Fact>
    Public Sub EmiteDocumentosIniciaisConfereEnvioEFormulario()
        Sql("INSERT INTO FD_TipoDocumento (cdTipoDocumento, dsTipoDocumento, cdTipoDocumentoReduzido) VALUES (970, 'Iniciais 97', 970)")
        Sql("INSERT INTO FD_FormataDocumento (cdTipoDocumento, nrDocumento, nrSequencia, dsDocumento, inTipoFormatacao, nrVersaoDocumento) VALUES (970, 97, 0, 'Modelo 97', 1, 1), (970, 97, 1, 'Citação 97', 1, 1)")
        Sql("INSERT INTO Envio (cdEnvio, cdInicialProcesso, cdFinalProcesso, dtEnvio, qtDividaAvulsa, qtCertidoes, qtProcessos, qtExecutados, inDocumentosEmitidos) VALUES (9701, 9721, 9721, '1997-05-02', 0, 0, 1, 1, 'S')")
        ' The órgão's code has three digits: the screen keeps it with the vara's six in a combo's ItemData (a Long).
        Sql("INSERT INTO Processo (cdProcesso, dtInclusao, inSituacaoProcesso, inNatureza, cdEnvio, cdOrgao, cdVara, inRejeitadoTJ) VALUES (9721, '1997-05-01', 'B', 'J', 9701, 970, 1, 'N')")

        Dim tela As Object = AbreTela("mnuIntegEmiteDoctos", "frmImprDoctosIniciais")
        Foca(TorravoPCSessao.Principal)
        Dim campo = Function(controle As String, texto As String) As String
                        Return Me.Campo(tela, controle, texto)
                    End Function
        Assert.Equal("Tipo de Formulário não cadastrado!", campo("mskCdTipoFormulario", "974"))
        Assert.Equal("", campo("mskCdTipoFormulario", "970"))
        Assert.Equal("Iniciais 97", CStr(tela.lblTipoFormulario.Caption))
        Assert.Equal("Código do Formulário inválido!", campo("mskCdFormulario", "9701"))
        Assert.Equal("Formulário não cadastrado!", campo("mskCdFormulario", "980001"))
        Assert.Equal("Formulário Modelo, não permitida sua utilização para impressão!", campo("mskCdFormulario", "970000"))
        Assert.Equal("", campo("mskCdFormulario", "970001"))
        Assert.Equal("Citação 97 Microsoft WORD", CStr(tela.lblFormulario.Caption) & " " & CStr(tela.lblTipoEditor.Caption))

        Assert.Equal("Envio não Cadastrado!", campo("mskNrEnvio", "9749"))
        _host.Resposta = vbNo
        Assert.Equal("Já foram emitidos documentos iniciais para este envio. Deseja emitir mais documentos?", campo("mskNrEnvio", "9701"))
        Assert.Equal("", CStr(tela.lblProcInicial.Caption))
        _host.Resposta = vbYes
        campo("mskNrEnvio", "9701")
        Assert.Equal("9721 9721 1", CStr(tela.lblProcInicial.Caption) & " " & CStr(tela.lblProcFinal.Caption) & " " & CStr(tela.lblQuantProcessos.Caption))
        Assert.Equal({"", "Vara Cível 97"}, Enumerable.Range(0, CInt(tela.cmbVara.ListCount)).Select(Function(i) CStr(tela.cmbVara.List(i))))

        Dim antes2 = _host.Mensagens.Count
        Evento(tela, "sbbButtonBar_Imprime")
        Assert.Equal("Não existem processos prontos neste envio para emissão dos documentos iniciais!", Msgs(antes2))
        Assert.Equal("S", Sql("SELECT inDocumentosEmitidos FROM Envio WHERE cdEnvio = 9701"))

        ' Shipment 9702's active processo 9722: with no copy to attach (inAnexaDocAutomaticamente 'N') the document is
        ' formatted from its model to the file that the formatting window is given, and the shipment is marked emitted.
        Sql("UPDATE ParametroSistema SET inAnexaDocAutomaticamente = 'N'")
        Sql("INSERT INTO FD_FormataArquivo (cdTipoDocumento, nrDocumento, nrSequencia, inTipoFormatacao, sbDocumento) VALUES (970, 97, 1, 1, @p0)", MODELO)
        Dim documento = Path.Combine(TorravoPCSessao.Sessao.Pasta, "Citacao97.doc")
        File.Delete(documento)
        FechaTela(DirectCast(tela, Form))
        tela = AbreTela("mnuIntegEmiteDoctos", "frmImprDoctosIniciais")
        Foca(TorravoPCSessao.Principal)
        campo("mskCdTipoFormulario", "970")
        campo("mskCdFormulario", "970001")
        Assert.Equal("", campo("mskNrEnvio", "9702"))
        Assert.Equal("9722 9722 1", CStr(tela.lblProcInicial.Caption) & " " & CStr(tela.lblProcFinal.Caption) & " " & CStr(tela.lblQuantProcessos.Caption))
        Dim antes3 = _host.Mensagens.Count
        Using FormataParaArquivo(documento)
            Evento(tela, "sbbButtonBar_Imprime")
        End Using
        Assert.Contains(Msgs(antes3), {"", SEM_IMPRESSORA})
        Assert.Equal(MODELO, File.ReadAllBytes(documento))
        Assert.Equal("S", Sql("SELECT inDocumentosEmitidos FROM Envio WHERE cdEnvio = 9702"))
        FechaTela(DirectCast(tela, Form))
    End Sub

    ''' <summary>The model of the documents (Word), as FD_FormataArquivo keeps it.</summary>
    Private Shared ReadOnly MODELO As Byte() = Text.Encoding.ASCII.GetBytes("Modelo 97 (Word)")

    ''' <summary>What the formatting window's configuration tells where the system lists no printer (the output goes to a file).</summary>
    Private Const SEM_IMPRESSORA As String = "A impressora padrão não foi definida."

    ''' <summary>Gives the window the X input focus (no window manager runs under Xvfb), so that it is the active form.</summary>
    Private Shared Sub Foca(janela As Form)
        If Form.ActiveForm Is janela Then Return
        TorravoPCSessao.XDoTool("windowfocus --sync " & janela.Handle.ToInt64())
        TorravoPCSessao.Espera(Function() Form.ActiveForm IsNot Nothing, 2)
    End Sub

    ''' <summary>Types a code in a field of the screen and leaves it as Tab leaves it (its Leave checks the code); the messages given.</summary>
    Private Function Campo(tela As Object, controle As String, texto As String) As String
        Dim antes = _host.Mensagens.Count
        Dim c As Control = CallByName(tela, controle, CallType.Get)
        c.Focus()
        TorravoPCSessao.Espera(Function() False, 0)
        CObj(c).Text = texto
        DirectCast(tela, Form).SelectNextControl(c, True, True, True, True)
        TorravoPCSessao.Espera(Function() False, 0)
        Return Msgs(antes)
    End Function

    ''' <summary>
    ''' Documento Formatado (Impressão de Documentos Formatados) of processo 9722: a type of form must be one of the
    ''' formatting's types (below 5) and the first processo not above the last (the program's messages); the document is
    ''' formatted from its model to the file that the formatting window is given. Gera makes the intermediate petition.
    ''' </summary>
    <Fact>
    Public Sub DocumentoFormatadoDoProcesso()
        Sql("UPDATE ParametroSistema SET inAnexaDocAutomaticamente = 'N'")
        Sql("INSERT INTO FD_TipoDocumento (cdTipoDocumento, dsTipoDocumento, cdTipoDocumentoReduzido) VALUES (970, 'Iniciais 97', 970), (4, 'Formatados 97', 971)")
        Sql("INSERT INTO FD_FormataDocumento (cdTipoDocumento, nrDocumento, nrSequencia, dsDocumento, inTipoFormatacao, nrVersaoDocumento) VALUES (971, 97, 1, 'Notificação 97', 1, 1)")
        Sql("INSERT INTO FD_FormataArquivo (cdTipoDocumento, nrDocumento, nrSequencia, inTipoFormatacao, sbDocumento) VALUES (971, 97, 1, 1, @p0)", MODELO)
        Dim documento = Path.Combine(TorravoPCSessao.Sessao.Pasta, "Notificacao97.doc")
        File.Delete(documento)

        Dim tela As Object = AbreTela("mnuArqForImpressao", "frmImprDoctoFormatado")
        Foca(TorravoPCSessao.Principal)
        Assert.Equal("Tipo de Formulário não cadastrado!", Campo(tela, "mskCdTipoFormulario", "970"))
        Assert.Equal("", Campo(tela, "mskCdTipoFormulario", "971"))
        Assert.Equal("", Campo(tela, "mskCdFormulario", "970001"))
        Assert.Equal("Formatados 97 Notificação 97 Microsoft WORD", CStr(tela.lblTipoFormulario.Caption) & " " & CStr(tela.lblFormulario.Caption) & " " & CStr(tela.lblTipoEditor.Caption))
        Assert.Equal("", Campo(tela, "mskCdProcessoIni", "9722"))
        Assert.Equal("Fiscal 97 Execução 97 Dívida 97 9722", CStr(tela.lblAreaIni.Caption) & " " & CStr(tela.lblTipoIni.Caption) & " " & CStr(tela.lblAssuntoIni.Caption) & " " & CStr(tela.mskcdProcessoFinal.Text))

        tela.mskcdProcessoFinal.Text = "9721"
        Dim antes = _host.Mensagens.Count
        Evento(tela, "sbbButtonBar_Imprime")
        Assert.Equal("Código do Processo Inicial maior que Código do Processo Final!", Msgs(antes))

        tela.mskcdProcessoFinal.Text = "9722"
        antes = _host.Mensagens.Count
        Using FormataParaArquivo(documento)
            Evento(tela, "sbbButtonBar_Imprime")
        End Using
        Assert.Contains(Msgs(antes), {"", SEM_IMPRESSORA})
        Assert.Equal(MODELO, File.ReadAllBytes(documento))

        ' Gera (a petition, type 2, with the TJE's integration on): the petition of the SAJ's tipo diversa 9701 is formatted
        ' to the program's file, saved as PDF and kept in the processo (its document, sequence 1) with the petition to send.
        Dim integracao = Sql("SELECT inIntegracaoSAJ FROM ParametroSAJ")
        Sql("UPDATE ParametroSAJ SET inIntegracaoSAJ = 'S'")
        Try
            Sql("INSERT INTO FD_TipoDocumento (cdTipoDocumento, dsTipoDocumento, cdTipoDocumentoReduzido) VALUES (2, 'Petições 97', 2)")
            Sql("INSERT INTO FD_FormataDocumento (cdTipoDocumento, nrDocumento, nrSequencia, dsDocumento, inTipoFormatacao, nrVersaoDocumento) VALUES (2, 97, 1, 'Penhora 97', 1, 1)")
            Sql("INSERT INTO FD_FormataArquivo (cdTipoDocumento, nrDocumento, nrSequencia, inTipoFormatacao, sbDocumento) VALUES (2, 97, 1, 1, @p0)", MODELO)
            Sql("INSERT INTO SAJ_TipoDiversa (cdTipoDiversa, nmTipoDiversa) VALUES (9701, 'Penhora 97')")
            Sql("INSERT INTO SAJTipoDiversa_FDFormataDocumento (cdTipoDiversa, cdTipoDocumento, nrDocumento, nrSequencia) VALUES (9701, 2, 97, 1)")
            Evento(tela, "sbbButtonBar_Limpa")
            Foca(TorravoPCSessao.Principal)
            Assert.Equal("", Campo(tela, "mskCdTipoFormulario", "2"))
            Assert.Equal("", Campo(tela, "mskCdFormulario", "970001"))
            Assert.Equal("", Campo(tela, "mskCdProcessoIni", "9722"))
            Assert.True(CBool(tela.sbbButtonBar.ButtonEnabled("Gera")))
            antes = _host.Mensagens.Count
            Using FormataParaArquivo(Nothing)
                Evento(tela, "sbbButtonBar_OutrosEventos", "Gera")
            End Using
            Assert.EndsWith("Petição(s) intermediária(s) gerada(s) com sucesso.", Msgs(antes))
            Assert.Equal("Penhora 97 3", Sql("SELECT CONCAT(dsDocumento, ' ', cdTipoDocumento) FROM DocumentoProcesso WHERE cdProcesso = 9722 AND nrSequencia = 1"))
            Dim peticao = Text.Encoding.ASCII.GetString(DirectCast(Sql("SELECT sbDocumento FROM DocumentoProcesso WHERE cdProcesso = 9722 AND nrSequencia = 1"), Byte()))
            Assert.True(peticao.StartsWith("%PDF") AndAlso peticao.Contains("(Modelo 97"), peticao)
            Assert.Equal("1 1 9701", Sql("SELECT CONCAT(nrSequenciaDoc, ' ', cdStatus, ' ', cdTipoDiversa) FROM SAJ_PetIntermediaria WHERE cdProcesso = 9722"))
        Finally
            Sql("UPDATE ParametroSAJ SET inIntegracaoSAJ = @p0", integracao)
        End Try
        FechaTela(DirectCast(tela, Form))
    End Sub

    ''' <summary>
    ''' Anexos of an intermediate petition (opened as Integra Processos SAJ's column Anexar opens it, for processo 9712
    ''' and its petition): a PDF of the SAJ's document type is kept in the processo after the petition's own document
    ''' (sequence 2) and listed; no file, a file that is not there, one that is no PDF or no type is refused with the program's
    ''' message; the anexo is removed.
    ''' </summary>
    <Fact>
    Public Sub AnexosDaPeticaoIntermediaria()
        Sql("INSERT INTO SAJ_TipoDocumento (cdTipoDocumentoSAJ, nmTipoDocumentoSAJ) VALUES (9701, 'Procuração 97'), (9702, 'Certidão 97')")
        Sql("INSERT INTO SAJ_PetIntermediaria (cdProcesso, nrSequenciaDoc, cdStatus, cdTipoDiversa) VALUES (9712, 1, 1, 1)")
        Dim peticao = CInt(Sql("SELECT MAX(cdPetIntermediariaSAJ) FROM SAJ_PetIntermediaria WHERE cdProcesso = 9712"))
        Sql("INSERT INTO DocumentoProcesso (cdProcesso, nrSequencia, dsDocumento, sbDocumento, dtGravaDoc, cdTipoDocumento, cdPetIntermediariaSAJ) VALUES (9712, 1, 'Petição 9712', 0x25504446, '1997-03-21', 3, @p0)", peticao)
        Dim pdf = Path.Combine(TorravoPCSessao.Sessao.Pasta, "Procuracao97.pdf")
        File.WriteAllBytes(pdf, Text.Encoding.ASCII.GetBytes("%PDF-1.4 procuração 97"))
        File.WriteAllText(Path.ChangeExtension(pdf, "txt"), "texto")

        TorravoPCSessao.Formulario("frmAnexoPetIntermediaria").GetType().GetMethod("Carrega").Invoke(TorravoPCSessao.Formulario("frmAnexoPetIntermediaria"), New Object() {9712, peticao})
        Dim tela As Object = TorravoPCSessao.Formulario("frmAnexoPetIntermediaria")
        Assert.True(TorravoPCSessao.Espera(Function() CBool(tela.Visible), 10))
        Assert.Empty(Grade(tela.trgAnexos, 2))
        Dim tipo = Enumerable.Range(0, CInt(tela.cbotpDocumento.ListCount)).First(Function(i) CStr(tela.cbotpDocumento.List(i)) = "Procuração 97")
        For Each recusa In {New With {.Arquivo = "", .Tipo = tipo, .Msg = "Arquivo deve ser informado."},
                            New With {.Arquivo = Path.ChangeExtension(pdf, "doc"), .Tipo = tipo, .Msg = "O caminho não está disponível."},
                            New With {.Arquivo = Path.ChangeExtension(pdf, "txt"), .Tipo = tipo, .Msg = "Não é permitido anexar arquivos com esta extensão!"},
                            New With {.Arquivo = pdf, .Tipo = -1, .Msg = "Tipo de Documento não informado"}}
            Dim antes = _host.Mensagens.Count
            tela.msknmArquivo.Text = recusa.Arquivo
            tela.cbotpDocumento.ListIndex = recusa.Tipo
            tela.cmdAnexar.PerformClick()
            Assert.Equal(recusa.Msg, Msgs(antes))
        Next
        tela.cbotpDocumento.ListIndex = tipo
        tela.cmdAnexar.PerformClick()
        TorravoPCSessao.Espera(Function() False, 0)
        Assert.Equal("Procuracao97.pdf 9701 4", Sql("SELECT CONCAT(dsDocumento, ' ', cdTipoDocumentoSAJ, ' ', cdTipoDocumento) FROM DocumentoProcesso WHERE cdProcesso = 9712 AND nrSequencia = 2 AND cdPetIntermediariaSAJ = @p0", peticao))
        Assert.Equal(File.ReadAllBytes(pdf), DirectCast(Sql("SELECT sbDocumento FROM DocumentoProcesso WHERE cdProcesso = 9712 AND nrSequencia = 2"), Byte()))
        Assert.Equal({"Procuração 97 Procuracao97.pdf"}, Grade(tela.trgAnexos, 1, 2))

        Dim antes2 = _host.Mensagens.Count
        _host.Resposta = vbYes
        tela.GetType().GetMethod("trgAnexos_ClickOnPoint", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(tela, New Object() {1, CShort(3), CShort(1), False})
        Assert.Equal("Deseja remover o anexo Procuracao97.pdf?", Msgs(antes2))
        Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM DocumentoProcesso WHERE cdProcesso = 9712 AND nrSequencia = 2")))
        FechaTela(DirectCast(tela, Form))
    End Sub

End Class
