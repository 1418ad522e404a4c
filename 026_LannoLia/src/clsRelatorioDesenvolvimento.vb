' Collects variables, connections and data containers for a report, then hands them to the
' external suprexec.exe together with the report file path in CaminhoRelatorio. zzzChamaSupReExec
' serialises variables and connections into separator-delimited strings and writes each container,
' or one merged dataset when AgrupaContainers is set, to temporary XML/XSD files. It then
' XOR-encodes the arguments and runs the process on a background task that deletes the temporary
' files, runs an optional follow-up action and raises Concluido. GeraRelatorio, MostraRelatorio
' and zzzPublicaGD all go through that method, while MostraEditor opens the editor through
' late-bound COM objects and stores the edited XML in XmlRelatorio.
Imports System.Collections.Generic
Imports LannoLia.suInterop
Imports VBLibrary.VB6Methods

<Global.VBLibrary.VB6ObjectAttribute("dorsaBex.clsRelatorioDesenvolvimento")> _
<Global.System.Runtime.InteropServices.ProgId("dorsaBex.clsRelatorioDesenvolvimento")> _
Public Class clsRelatorioDesenvolvimento
    '----------------------------------------------------------------
    ' CONSTANTES
    '----------------------------------------------------------------
    Private Const CAMPO_NOME As String = "Nome"
    Private Const CAMPO_PATHDATA As String = "PathData"
    Private Const CAMPO_PATHSCHEMA As String = "PathSchema"
    Private Const CAMPO_VALOR As String = "Valor"
    ''' <summary>
    ''' This key is passed to supCriptografaXOR for every command-line argument built in
    ''' zzzChamaSupReExec.
    ''' </summary>
    Private Const CHAVE_CRIPTOGRAFIA As String = "DevReport"
    ''' <summary>
    ''' SEPARADOR_CHAVE opens each entry and SEPARADOR_VALOR splits its name from its value, so
    ''' variables A=1 and B=2 serialise as §A¬1§B¬2. For that reason, names and values must not
    ''' contain either character.
    ''' </summary>
    Private Const SEPARADOR_CHAVE As String = "§"
    Private Const SEPARADOR_VALOR As String = "¬"
    '----------------------------------------------------------------
    ' VARIÁVEIS LOCAIS
    '----------------------------------------------------------------
    Private glfAssinantes As New clsContainer
    Private glfCaminho As String = ""                       'Caminho do arquivo XML/FRX do relatório
    Private glfConexoes As New clsContainer
    ''' <summary>
    ''' Each row holds a connection name, the container object, and the PathData/PathSchema
    ''' temporary file paths filled in during generation.
    ''' </summary>
    Private glfContainers As New clsContainer
    Private glfErro As String = ""
    Private glfGravacaoNegada As Boolean                    'Alterações no relatório serão permitidas apenas no destino
    Private glfParametros As String = ""
    Private glfParametrosRelatorio As New clsParametrosRelatorio
    Private glfVariaveis As New clsContainer
    Private glfXmlRelatorio As String = ""                  'XML do RDLC, TDM ou FRX de origem
    '----------------------------------------------------------------
    ' CONSTRUTOR
    '----------------------------------------------------------------
    Public Sub New()
        ' The columns must exist before any Insert, because ConfiguraVariavel, AdicionaConexao,
        ' AdicionaContainer and zzzChamaSupReExec address these fields by name.
        glfVariaveis.AddField(CAMPO_NOME, enuContainerDataType.enuString)
        glfVariaveis.AddField(CAMPO_VALOR, enuContainerDataType.enuString)
        glfConexoes.AddField(CAMPO_NOME, enuContainerDataType.enuString)
        glfConexoes.AddField(CAMPO_VALOR, enuContainerDataType.enuString)
        glfContainers.AddField(CAMPO_NOME, enuContainerDataType.enuString)
        glfContainers.AddField(CAMPO_VALOR, enuContainerDataType.enuObject)
        glfContainers.AddField(CAMPO_PATHDATA, enuContainerDataType.enuString)
        glfContainers.AddField(CAMPO_PATHSCHEMA, enuContainerDataType.enuString)
    End Sub
    '----------------------------------------------------------------
    ' PROPRIEDADES DA CLASSE (PUBLIC)
    '----------------------------------------------------------------
    Public Property AgrupaContainers As Boolean             'Permite que todos os containers sejam processados em um único arquivo XML
    Public Property CaminhoRelatorio As String
        Get
            Return glfCaminho
        End Get
        Set(ByVal pValue As String)
            glfCaminho = pValue
        End Set
    End Property
    Public Property GravacaoNegada As Boolean
        Get
            Return glfGravacaoNegada
        End Get
        Set(ByVal pValue As Boolean)
            glfGravacaoNegada = pValue
        End Set
    End Property
    Public ReadOnly Property Erro As String
        Get
            Erro = glfErro
        End Get
    End Property
    Public Property Numero As Integer
    Public Property Parametros As String
        Get
            Return glfParametros
        End Get
        Set(pValor As String)
            glfParametros = pValor
        End Set
    End Property
    Public Property XmlRelatorio As String
        Get
            Return glfXmlRelatorio
        End Get
        Set(ByVal pValue As String)
            glfXmlRelatorio = pValue
        End Set
    End Property
    '----------------------------------------------------------------
    ' MÉTODOS DA CLASSE (PUBLIC)
    '----------------------------------------------------------------
    Public Sub AdicionaConexao(ByVal parNome As String, ByVal parConexao As String)
        ' Strips a leading ODBC; prefix regardless of case, so odbc;DSN=Vendas is stored as
        ' DSN=Vendas. Each call inserts a new row, even for a name already added.
        If UCase(Left(parConexao, 5)) = "ODBC;" Then parConexao = Mid(parConexao, 6)
        glfConexoes.Insert()
        glfConexoes.Fields(CAMPO_NOME).AsString = parNome
        glfConexoes.Fields(CAMPO_VALOR).AsString = parConexao
    End Sub
    Public Sub AdicionaContainer(ByVal parNomeConexao As String, parContainer As clsContainer)
        ' Only the name and the container are set here. PathData and PathSchema stay empty until
        ' zzzChamaSupReExec writes the temporary files in ungrouped mode.
        glfContainers.Insert()
        glfContainers.Fields(CAMPO_NOME).AsString = parNomeConexao
        glfContainers.Fields(CAMPO_VALOR).AsContainer = parContainer
    End Sub
    Public Sub ConfiguraAssinantes(ByVal parAssinantes As clsContainer)
        ' Copies the rows of parAssinantes into glfAssinantes. A non-empty list later lets
        ' zzzPublicaGD skip the signer lookup and dialog.
        glfAssinantes.LoadFromContainer(parAssinantes, "", False)
    End Sub
    Public Sub ConfiguraVariavel(ByVal parNome As String, ByVal parValor As Object)
        ' Works as an update-or-insert by name. When Locate finds the row it becomes current and
        ' only its value is overwritten; otherwise a new row is appended at the end. parValor is
        ' stored as text.
        If Not glfVariaveis.Locate(CAMPO_NOME, parNome) Then
            glfVariaveis.MoveLast()
            glfVariaveis.Insert()
            glfVariaveis.Fields(CAMPO_NOME).AsString = parNome
        End If
        glfVariaveis.Fields(CAMPO_VALOR).AsString = parValor
    End Sub
    Public Event Concluido As EventHandler(Of ConcluidoEventArgs)
    Public Class ConcluidoEventArgs
        Inherits EventArgs
        Public Sub New(parSucesso As Boolean, parErro As String)
            Me.Sucesso = parSucesso
            Me.Erro = parErro
        End Sub
        Public Property Erro As String
        Public Property Sucesso As Boolean
    End Class
    ''' <summary>
    ''' Stores the message so Erro can be read afterwards, then raises Concluido. When called from
    ''' the background task, handlers run on that task's thread.
    ''' </summary>
    Protected Overridable Sub OnConcluido(ByVal e As ConcluidoEventArgs)
        glfErro = e.Erro
        RaiseEvent Concluido(Me, e)
    End Sub
    Public Function GeraRelatorio(ByVal parCaminhoArquivo As String, ByVal parOpcoes As String) As Boolean
        ' Always waits for the process and runs no follow-up action, so the result reflects the
        ' exit code and is True only when it is 0.
        Return zzzChamaSupReExec(parCaminhoArquivo, parOpcoes, True, Nothing)
    End Function
    Public Sub MostraEditor()
        '---------------------------------------------------------------------------------------------------------------------------------------
        Dim mclsConfig As Object = Nothing             'clsConfig
        Dim mclsService As Object = Nothing             'clsService
        '---------------------------------------------------------------------------------------------------------------------------------------

        Try

            ' Both objects are late-bound, so members such as ReportXMlString, AddConnection and
            ' ShowReportEditor are resolved at run time.
            mclsConfig = CreateObject6("Torravo.DevReport.Interop.ReportConfig", "")
            mclsService = CreateObject6("Torravo.DevReport.Interop.ReportService", "")

            ' An empty CaminhoRelatorio means the report comes from the in-memory XmlRelatorio;
            ' otherwise the editor opens the file.
            If CaminhoRelatorio = "" Then
                mclsConfig.ReportXMlString = XmlRelatorio
            Else
                mclsConfig.FileName = CaminhoRelatorio
            End If

            mclsConfig.PermissionDenied = glfGravacaoNegada

            glfConexoes.MoveFirst()

            While Not glfConexoes.EOF()
                mclsConfig.AddConnection(glfConexoes.Fields(CAMPO_NOME).AsString, glfConexoes.Fields(CAMPO_VALOR).AsString)
                glfConexoes.MoveNext()
            End While

            mclsService.ShowReportEditor(mclsConfig)

            ' Copies back whatever the editor left in the config, so edits to a file-based report
            ' also become the in-memory XML.
            XmlRelatorio = mclsConfig.ReportXMlString

            mclsService = Nothing
            mclsConfig = Nothing

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub
    Public Sub MostraRelatorio()
        Dim mstrPath As String = ""
        Dim mstrFormato As String = ""
        ' The report is modal by default. The RelatorioNaoModal property can turn this off only on
        ' desktop, because the block below forces modal mode elsewhere.
        Dim mblfModal As Boolean = Not CBool(supRetornaPropriedade("RelatorioNaoModal", False))

        If Not supAmbienteDesktop() Then
            ' Outside the desktop, the report is rendered to a uniquely named temporary PDF and
            ' then downloaded. On desktop, an empty path and format are passed to suprexec.exe.
            mstrPath = supPathCombine(supGetTempPath(), "rel-" & supGeraGUID() & ".pdf")
            mstrFormato = "pdf"
            mblfModal = True
        End If

        ' zzzFinalizaRelatorio runs inside the background task after the process ends, which is
        ' where the document-management publication is offered.
        If zzzChamaSupReExec(mstrPath, mstrFormato, mblfModal, AddressOf zzzFinalizaRelatorio) Then
            If Not supAmbienteDesktop() Then supBaixaArquivo(mstrPath, "application/pdf")
        End If
    End Sub
    Private Function zzzChamaSupReExec(ByVal parCaminhoArquivo As String, ByVal parOpcoes As String, ByVal parModal As Boolean, parAction As Action) As Boolean
        Dim mintRetorno As Integer
        Dim mstrComando As String = "", mstrConnectionTB As String = ""
        ' Works on a copy so the CONEXAO_TB suffix appended below never accumulates in
        ' glfParametros across calls.
        Dim mstrParametros As String = glfParametros
        Dim mstrArquivoResposta As String = "", mstrComandoCompleto As String = ""
        Dim mlstFilenameXml As New List(Of Tuple(Of String, String))
        Dim mqrySaida As SimpleDataSet
        Dim mstrVariaveis As String = "", mstrConexoes As String = ""
        Dim mstrPathDataConsolidado As String, mstrPathSchemaConsolidado As String

        Try

            glfErro = ""

            '---------------------------------------------------------------------------------------------------------------------------------------
            ' PARÂMETRO PÚBLICO TABELAS
            '---------------------------------------------------------------------------------------------------------------------------------------
            If InStr(glfParametros, "<PUBLICA_TB|") > 0 Then
                mstrConnectionTB = supRetornaConexaoSistema("TB")
                If mstrConnectionTB <> "" Then mstrParametros &= "<CONEXAO_TB:" & mstrConnectionTB & ">"
            End If
            '---------------------------------------------------------------------------------------------------------------------------------------
            ' CONFIGURAÇÃO DAS VARIÁVEIS PARA O REPORT
            '---------------------------------------------------------------------------------------------------------------------------------------
            If Numero > 0 Then
                ' Report parameters are reloaded only when Numero differs from the loaded code.
                ' For example, Numero 12 with nmRelatorio Vendas yields the title Vendas (12).
                If glfParametrosRelatorio.cdRelatorio <> Numero Then glfParametrosRelatorio.Carrega(Numero)
                ConfiguraVariavel("TORRAVOTituloRelatorio", String.Format("{0} ({1})", glfParametrosRelatorio.nmRelatorio, Numero))
            End If

            If InStr(glfParametros, "<IMPRIME_RODAPE>") > 0 Then
                ' These variables remain in glfVariaveis after the call. Because ConfiguraVariavel
                ' updates by name, a later run overwrites them instead of adding duplicates.
                ConfiguraVariavel("TORRAVOInicioImpressao", Format6(Now(), "YYYY-MM-DD HH:NN:SS", 0, 0))
                ' The footer value is an expression that refers to TORRAVOInicioImpressao by name,
                ' so both variables must be set together.
                ConfiguraVariavel("TORRAVORodape", "{string.Format(""GARMETIX " & glbGenericas.SiglaProduto & " - Emissão: {0:dd/MM/yyyy à\\s H\\hm\\min} - Duração: {1}h{2:mm\\mss\\s\\e\\g}"", Time, (int)(Time - DateTime.Parse(TORRAVOInicioImpressao)).TotalHours, DateTime.FromOADate(Time.ToOADate() - DateTime.Parse(TORRAVOInicioImpressao).ToOADate()))}")
            End If

            glfVariaveis.MoveFirst()

            While Not glfVariaveis.EOF
                mstrVariaveis &= SEPARADOR_CHAVE & glfVariaveis.Fields(CAMPO_NOME).AsString
                mstrVariaveis &= SEPARADOR_VALOR & glfVariaveis.Fields(CAMPO_VALOR).AsString
                glfVariaveis.MoveNext()
            End While
            '---------------------------------------------------------------------------------------------------------------------------------------
            ' CONFIGURAÇÃO DAS CONEXÕES PARA O REPORT
            '---------------------------------------------------------------------------------------------------------------------------------------
            glfConexoes.MoveFirst()

            While Not glfConexoes.EOF()

                mstrConexoes &= SEPARADOR_CHAVE & glfConexoes.Fields(CAMPO_NOME).AsString
                mstrConexoes &= SEPARADOR_VALOR & glfConexoes.Fields(CAMPO_VALOR).AsString
                glfConexoes.MoveNext()

            End While
            '---------------------------------------------------------------------------------------------------------------------------------------
            ' SE UTILIZAR AGRUPAMENTO, FAZ O MERGE DOS DATASETS
            '---------------------------------------------------------------------------------------------------------------------------------------
            If AgrupaContainers Then
                ' In grouped mode all containers share one DATA connection entry pointing at a
                ' single pair of temporary files. Those files are written after the loop, once
                ' every table has been added.
                mqrySaida = New SimpleDataSet

                mstrPathDataConsolidado = supGeraNomeTemporario("xml", -1)
                mstrPathSchemaConsolidado = supGeraNomeTemporario("xml", -1)

                mstrConexoes &= SEPARADOR_CHAVE & "DATA" & SEPARADOR_VALOR & CAMPO_PATHDATA & "=" & mstrPathDataConsolidado & ";" & CAMPO_PATHSCHEMA & "=" & mstrPathSchemaConsolidado
            End If

            glfContainers.MoveFirst()

            While Not glfContainers.EOF()

                Dim mqryTemp As SimpleDataSet

                ' Each container is converted on every call, so changes made to a container after
                ' AdicionaContainer are included in the output.
                mqryTemp = glfContainers.Fields(CAMPO_VALOR).AsContainer().ToSimpleDataSet()

                If AgrupaContainers Then
                    mqrySaida.AddTable(mqryTemp.ExtractTable())
                Else
                    mqrySaida = mqryTemp
                    ' Ungrouped, each container gets its own XML and XSD file and its own
                    ' connection entry under the name given to AdicionaContainer, for example
                    ' §Clientes¬PathData=a.xml;PathSchema=a.xsd.
                    Dim mstrDados = New Tuple(Of String, String)(supGeraNomeTemporario("xml", -1), supGeraNomeTemporario("xsd", -1))
                    mlstFilenameXml.Add(mstrDados)
                    glfContainers.Fields(CAMPO_PATHDATA).AsString = mstrDados.Item1
                    glfContainers.Fields(CAMPO_PATHSCHEMA).AsString = mstrDados.Item2
                    mqrySaida.WriteXml(glfContainers.Fields(CAMPO_PATHDATA).AsString)
                    mqrySaida.WriteXsd(glfContainers.Fields(CAMPO_PATHSCHEMA).AsString)
                    mstrConexoes &= SEPARADOR_CHAVE & glfContainers.Fields(CAMPO_NOME).AsString
                    mstrConexoes &= SEPARADOR_VALOR & CAMPO_PATHDATA & "=" & glfContainers.Fields(CAMPO_PATHDATA).AsString
                    mstrConexoes &= ";" & CAMPO_PATHSCHEMA & "=" & glfContainers.Fields(CAMPO_PATHSCHEMA).AsString
                End If

                glfContainers.MoveNext()
            End While

            If AgrupaContainers Then
                mqrySaida.WriteXml(mstrPathDataConsolidado)
                mqrySaida.WriteXsd(mstrPathSchemaConsolidado)
            End If

            '---------------------------------------------------------------------------------------------------------------------------------------
            ' CHAMA O EXECUTÁVEL PARA EXECUTAR EM BACKGROUND
            '---------------------------------------------------------------------------------------------------------------------------------------
            mstrArquivoResposta = supGeraNomeTemporario("err", -1)
            ' suprexec.exe receives the error file path through /err. The file is read only on a
            ' non-zero exit code and is deleted afterwards.
            mstrComando = "suprexec.exe"
            ' Only /var and /cnn are wrapped in [[ ]] before encoding; the other arguments are
            ' encoded as they are.
            mstrComando &= " /mrt:" & zzzCriptografaDado(glfCaminho, False)
            mstrComando &= " /var:" & zzzCriptografaDado(mstrVariaveis, True)
            mstrComando &= " /cnn:" & zzzCriptografaDado(mstrConexoes, True)
            mstrComando &= " /out:" & zzzCriptografaDado(parCaminhoArquivo, False)
            mstrComando &= " /fmt:" & zzzCriptografaDado(parOpcoes, False)
            mstrComando &= " /par:" & zzzCriptografaDado(mstrParametros, False)
            mstrComando &= " /err:" & zzzCriptografaDado(mstrArquivoResposta, False)

            ' Captured in a local so the cleanup in the task uses the mode that produced the
            ' temporary files, even if AgrupaContainers changes while the task runs.
            Dim mblfAgrupaContainers As Boolean = AgrupaContainers

            Dim mtskChamaSupReExec As Task = Task.Run(
                Sub()
                    Try
                        Dim strErro As String = ""

                        ' Errors inside the task do not reach the outer Catch. Instead, they set
                        ' mintRetorno to -1 and reach subscribers through Concluido with the
                        ' exception text.
                        mintRetorno = supExecutaShellInternal(mstrComando, 0)

                        If mintRetorno <> 0 Then strErro = supLeTodoArquivoTexto(mstrArquivoResposta)

                        supExcluiArquivo(mstrArquivoResposta)

                        '---------------------------------------------------------------------------------------------------------------------------------------
                        ' EXCLUI OS ARQUIVOS TEMPORÁRIOS
                        '---------------------------------------------------------------------------------------------------------------------------------------
                        If mblfAgrupaContainers Then
                            supExcluiArquivo(mstrPathDataConsolidado)
                            supExcluiArquivo(mstrPathSchemaConsolidado)
                        Else
                            For Each mstrDados In mlstFilenameXml
                                supExcluiArquivo(mstrDados.Item1)
                                supExcluiArquivo(mstrDados.Item2)
                            Next
                        End If

                        '---------------------------------------------------------------------------------------------------------------------------------------
                        ' DISPARA ACTION APÓS A SUPREEXEC
                        '---------------------------------------------------------------------------------------------------------------------------------------
                        If Not parAction Is Nothing Then parAction()

                        '---------------------------------------------------------------------------------------------------------------------------------------
                        ' NOTIFICA OS ASSINANTES DO EVENTO
                        '---------------------------------------------------------------------------------------------------------------------------------------
                        OnConcluido(New ConcluidoEventArgs(mintRetorno = 0, strErro))
                    Catch ex As Exception
                        mintRetorno = -1
                        OnConcluido(New ConcluidoEventArgs(False, ex.ToString))
                    End Try
                End Sub)

            ' Without waiting, the result below reads mintRetorno as it is at that moment, which
            ' is 0 unless the task has already finished with a non-zero code.
            If parModal Then mtskChamaSupReExec.Wait()

            zzzChamaSupReExec = mintRetorno = 0

        Catch ex As Exception
            ' Failures while preparing files or the command show a translated message and return
            ' False, and no Concluido is raised in that case.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbExclamation)
            zzzChamaSupReExec = False
        End Try
    End Function
    Private Function zzzCriptografaDado(ByVal parDado As String, ByVal parEncapsular As Object) As String
        ' parEncapsular is an Object evaluated as a Boolean. Wrapping turns §A¬1 into [[§A¬1]]
        ' before XOR encoding with CHAVE_CRIPTOGRAFIA.
        If parEncapsular Then parDado = "[[" & parDado & "]]"
        Return supCriptografaXOR(parDado, CHAVE_CRIPTOGRAFIA)
    End Function
    Private Sub zzzFinalizaRelatorio()
        ' This runs from the background task. With an MDI form present, the publication is queued
        ' onto that form's thread through BeginInvoke; otherwise it runs on the task's thread.
        If supTemMDI() Then
            glbMDI.BeginInvoke(New Action(Sub() zzzPublicaGD()))
        Else
            zzzPublicaGD()
        End If
    End Sub
    Private Function zzzIntegradoGD() As Boolean
        Dim mobjGestaoDocumentos As New clsGestaoDocumentos

        ' Returns True only when document management is integrated, its provider is pvdENVOL, and
        ' the loaded report parameters enable integration.
        If Not mobjGestaoDocumentos.Integrado Then
            Return False
        ElseIf mobjGestaoDocumentos.Provedor <> pvdENVOL Then
            Return False
        Else
            Return glfParametrosRelatorio.inIntegradoGD
        End If
    End Function
    Private Sub zzzPublicaGD()
        Dim mblfEnviaGD As Boolean
        '------------------------------------------------------------------------------------------------------------------------------------
        If supAmbienteDesktop() AndAlso Numero > 0 AndAlso zzzIntegradoGD() AndAlso _
                supFMsgBox("Deseja enviar documento para assinatura eletrônica?", vbYesNo + vbQuestion, 0) = vbYes Then
            ' Signers set through ConfiguraAssinantes skip the lookup and the dialog. Otherwise
            ' they are loaded for Numero, and clrAssinantesGD.MostraJanela decides whether to
            ' send.
            If glfAssinantes.Count = 0 Then
                xxxConsulta_Usuario_IJ_SU_Assinante(Numero, glfAssinantes)
                mblfEnviaGD = clrAssinantesGD.MostraJanela(Numero, glfAssinantes)
            Else
                mblfEnviaGD = True
            End If
        End If

        ' Renders the report again as a PDF, modally, so the file exists before PublicaRelatorio
        ' is called. This second run raises Concluido once more.
        If mblfEnviaGD Then
            Using clsProgresso.CriaSimples("Aguarde, enviando para", "assinatura eletrônica...")
                Dim mstrCaminho As String = supPathCombine(supGetTempPath(), "rel-" & supGeraGUID() & ".pdf")
                Dim mobjGestaoDocumentos As clsGestaoDocumentos

                If zzzChamaSupReExec(mstrCaminho, "pdf", True, Nothing) Then
                    mobjGestaoDocumentos = New clsGestaoDocumentos

                    mobjGestaoDocumentos.PublicaRelatorio(mstrCaminho, glfParametrosRelatorio, glfAssinantes)
                End If
            End Using
        End If
    End Sub
End Class
