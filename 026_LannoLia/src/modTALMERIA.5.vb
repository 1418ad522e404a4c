Imports System.IO
Imports System.Net
Imports VBLibrary

Partial Public Module modTALMERIA

#Region "Métodos Públicos"

    Friend Function supImportaArquivoBanco(parCodigo As Integer, parCaminho As String, parDescricao As String) As Integer
        Dim bytCodigoArquivo As Integer
        Dim rsArquivo As DAORecordset

        If Not supArquivoExiste(parCaminho) Then Return False

        bytCodigoArquivo = parCodigo

        If bytCodigoArquivo = 0 Then bytCodigoArquivo = xxxRetorna_SU_Arquivo_MAX_cdArquivo() + 1

        If Not xxxConsulta_SU_Arquivo_Dynamic(bytCodigoArquivo, rsArquivo) Then Return False

        If Not rsArquivo.EOF Then
            rsArquivo.Edit()
        Else
            rsArquivo.AddNew()
            rsArquivo("cdArquivo").Value = bytCodigoArquivo
        End If

        rsArquivo("nmArquivo").Value = Path.GetFileName(parCaminho)
        rsArquivo("dsArquivo").Value = If(String.IsNullOrWhiteSpace(parDescricao), " ", Trim(parDescricao))
        rsArquivo("dtArquivo").Value = Now
        rsArquivo("tmArquivo").Value = FileLen6(parCaminho)

        If Not supGravaArquivoBanco(parCaminho, rsArquivo("sbArquivo")) Then
            rsArquivo.Close()
            Return 0
        End If

        rsArquivo.Update()
        rsArquivo.Close()

        Return bytCodigoArquivo
    End Function

    ''' <summary>
    ''' Inicializa um form (modal) de forma a permitir sua utilização como pop-up.
    ''' </summary>
    ''' <typeparam name="TForm">Tipo do form a ser inicializado.</typeparam>
    ''' <typeparam name="TControlador">Tipo do controlador do form inicializado.</typeparam>
    Public Function supInicializaFormModal(Of TForm As ISUFormControlado(Of TControlador), TControlador As SUControlador)() As TControlador
        Return TALMERIA.supInicializaFormModal(Of TForm, TControlador)
    End Function

    ''' <summary>
    ''' Inicializa o componente GTChart.
    ''' </summary>
    ''' <remarks>A rotina é específica para projetos Windows.</remarks>
    Public Function supInicializaGrafico() As Object
        Return TALMERIA.supInicializaGrafico()
    End Function

    ''' <summary>
    ''' Tem a mesma funcionalidade do método original, porém, apresenta um formulário modal do sistema.
    ''' </summary>
    ''' <param name="parRotulo">Texto do rótulo do formulário.</param>
    ''' <param name="parTitulo">Texto do título do formulário.</param>
    ''' <param name="parPadrao">Valor padrão pré-digitado no formulário.</param>
    ''' <param name="parParametros">Parâmetros adicionais no formulário. Os parâmetros possíveis são:<para/>
    ''' <list type="table">
    ''' <item><term>U</term>: <description>Impede o pré-preenchimento do formulário com o valor padrão anterior.</description></item>
    ''' <item><term>Uppercase</term>: <description>Converte o texto digitado em maísculas.</description></item>
    ''' <item><term>Capitalize</term>: <description>Converte o texto digitado em iniciais maiúsculas (caixa-alta).</description></item>
    ''' <item><term>Trim</term>: <description>Remove espaços em branco do texto digitado.</description></item>
    ''' </list>
    ''' </param>
    Public Function supInputBox(parRotulo As String, _
                               Optional ByVal parTitulo As String = "", _
                               Optional ByVal parPadrao As String = "", _
                               Optional ByVal parParametros As String = "") As String

        Return TALMERIA.supInputBox(parRotulo, parTitulo, parPadrao, parParametros)

    End Function

    ''' <summary>
    ''' Trap para a tecla pressionada no evento KeyPress de um controle para somente aceitar valores numéricos. Deve ser utilizada nos campos de código.
    ''' </summary>
    ''' <param name="parCampo">Controle a ser controlado pelo trap.</param>
    ''' <param name="KeyAscii">Parâmetro do evento KeyPress do controle original.</param>
    Public Sub supInputNumerico(parCampo As Object, ByRef KeyAscii As Short)
        Dim blnPromptChar As Boolean, blnInteiro As Boolean

        Dim sngPromptChar As Short

        Dim intMax As Short, intMin As Short, bytTam As Short
        Dim bytVirgula As Short

        Try
            If Not supTypeOfControl(parCampo) Then Exit Sub

            If supTypeOfBravoVex(parCampo) Then
                parCampo.TextBox.Tag = parCampo.Tag
                parCampo = parCampo.TextBox
            End If

            If supTypeOfTextBox(parCampo) Then
                sngPromptChar = 0
            Else
                sngPromptChar = Asc(parCampo.PromptChar)
            End If

            If KeyAscii = 46 Then KeyAscii = 44

            If Left(parCampo.Tag, 1) <> "N" Then Exit Sub

            intMax = Mid$(parCampo.Tag, InStr(parCampo.Tag, " ") + 1, InStr(parCampo.Tag, ",") - InStr(parCampo.Tag, " ") - 1)
            intMin = Mid$(parCampo.Tag, InStr(parCampo.Tag, ",") + 1, Len6(parCampo.Tag) - InStr(parCampo.Tag, ","))
            bytVirgula = InStr(parCampo.Text, ",")
            bytTam = parCampo.SelStart

            If KeyAscii = 8 Then
                If bytVirgula > 0 Then
                    If bytVirgula = bytTam Then
                        If parCampo.SelStart = Len6(parCampo.Text) Then
                            Exit Sub
                        End If
                        If intMax < Len6(parCampo.Text) - 1 Then
                            KeyAscii = 0
                        End If
                    End If
                End If
                Exit Sub
            End If

            If bytVirgula = 0 Then
                If KeyAscii <> 44 Then
                    If Len6(Trim$(parCampo.Text)) = intMax Then
                        KeyAscii = sngPromptChar
                        Exit Sub
                    End If
                End If
            End If

            blnInteiro = (bytVirgula = 0 Or bytVirgula > bytTam)
            blnPromptChar = Not blnInteiro

            If KeyAscii = 44 Then
                If bytVirgula Then
                    KeyAscii = sngPromptChar
                    Exit Sub
                End If

                If bytTam = 0 Then
                    If (Len6(Trim$(parCampo.Text)) < intMin) Then
                        KeyAscii = 48
                        My.Computer.Keyboard.SendKeys(",")
                        Exit Sub
                    End If
                End If

                If Len6(parCampo.Text) - bytTam > intMin Then
                    KeyAscii = sngPromptChar
                End If
                Exit Sub
            Else
                If Not IsNumeric6(Chr6(KeyAscii)) Then
                    KeyAscii = sngPromptChar
                    Exit Sub
                End If
            End If

            If parCampo.MaxLength = parCampo.SelLength And parCampo.MaxLength > 0 Then
                parCampo.Text = ""
                bytVirgula = 0
                bytTam = 0
            End If

            If blnInteiro Then
                If bytVirgula > intMax Then
                    KeyAscii = sngPromptChar
                    Exit Sub
                ElseIf (bytTam + 1 > intMax) Then
                    KeyAscii = sngPromptChar
                    Exit Sub
                End If
            End If
            If blnPromptChar Then
                If (Len6(parCampo.Text) - bytVirgula + 1) > intMin Then
                    KeyAscii = sngPromptChar
                End If
            End If
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Public Function supInStr(parString As String, parBusca As String) As Boolean
        Return InStr(1, parString, parBusca, 1) > 0
    End Function

    Public Function supIsDate(ByVal parData As String) As Boolean
        Try
            If Len6(parData) <> 10 Then Return False
            If Mid(parData, 3, 1) <> "/" Or Mid(parData, 6, 1) <> "/" Then Return False
            If Not IsNumeric6(Mid(parData, 1, 2)) Or Not IsNumeric6(Mid(parData, 4, 2)) Or Not IsNumeric6(Mid(parData, 7, 4)) Then Return False
            If Mid(parData, 4, 2) > "12" Or Val(Mid(parData, 4, 2)) < 1 Then Return False
            If Val(Left(parData, 2)) < 1 Then Return False
            'verifica se o mês é um daqueles com mais de 30 dias
            Select Case Mid(parData, 4, 2)
                Case "01", "03", "05", "07", "08", "10", "12"
                    If Mid(parData, 1, 2) > "31" Then Return False
                Case "04", "06", "09", "11"
                    If Mid(parData, 1, 2) > "30" Then Return False
                Case "02"
                    If Mid(parData, 1, 2) > "29" Then Return False
                Case Else
                    If Mid(parData, 1, 2) > "31" Or Val(Mid(parData, 1, 2)) < 1 Then Return False
            End Select
            Dim intAno As Short = CShort(Mid(parData, 7, 10))
            If (Mid(parData, 1, 5) = "29/02") And Not ((intAno Mod 4 = 0) And ((intAno Mod 100 <> 0) Or (intAno Mod 400 = 0))) Then Return False

            Return True
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Grava o conteúdo de um campo binário de uma tabela em um arquivo.
    ''' </summary>
    ''' <param name="parCaminho">Caminho completo do arquivo.</param>
    ''' <param name="parCampoBinario">Campo binário.</param>
    Public Function supLeArquivoBanco(parCaminho As String, parCampoBinario As DAOField) As Boolean
        If parCampoBinario.FieldSize = 0 Then Return False

        Dim intArquivo As Short, binBloco As Byte(), bytBloco As Short, bytResto As Short
        Dim intSize As Integer

        If File.Exists(parCaminho) Then File.Delete(parCaminho)

        intArquivo = FreeFile6()
        FileOpen6(intArquivo, parCaminho, OpenMode.Binary, OpenAccess.Write, OpenShare.LockWrite)

        Const bytTamMax = 16384

        intSize = (parCampoBinario.FieldSize \ bytTamMax)
        bytResto = parCampoBinario.FieldSize Mod bytTamMax
        bytBloco = bytTamMax

        For intLoop = 0 To intSize
            If intLoop = intSize Then bytBloco = bytResto
            If bytBloco > 0 Then
                binBloco = parCampoBinario.GetChunk(intLoop * bytTamMax, bytBloco)
                FilePut6(intArquivo, binBloco)
            End If
        Next

        FileClose6(intArquivo)

        Return True
    End Function

    ''' <summary>
    ''' Verifica o status de uma licença.
    ''' </summary>
    ''' <param name="parModulo">Módulo a ser verificado.</param>
    ''' <param name="parExibeMensagem">Indica se a rotina deve exibir uma mensagem informando o módulo não licenciado.</param>
    Public Function supLeLicencaModulos(parModulo As Short, parExibeMensagem As Boolean) As Boolean
        Dim dblUsuarios As Double
        Dim rsSU_Parametros_Modulo As New clsContainer

        Try
            If Not xxxConsulta_Parametros_Modulo(rsSU_Parametros_Modulo) Then Return False

            If rsSU_Parametros_Modulo("inLicencaModulos").AsString <> "" And rsSU_Parametros_Modulo("dsSenhaAtivacaoModulos").AsString <> "" Then
                If supChecaLicencaModulos(rsSU_Parametros_Modulo("nrSerie").AsString, rsSU_Parametros_Modulo("dsSenhaAtivacaoModulos").AsString, dblUsuarios) Then
                    If (rsSU_Parametros_Modulo("inLicencaModulos").AsDouble = dblUsuarios) Then
                        If rsSU_Parametros_Modulo("inLicencaModulos").AsDouble And (2 ^ parModulo) Then
                            Return True
                        End If
                    End If
                End If
            End If

            If parExibeMensagem Then
                supSMsgBox("O módulo não pôde ser ativado porque não foi adquirida uma licença para a sua utilização.", vbExclamation)
            End If

            Return False

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Carrega as configurações de path de banco e estação necessárias para o sistema, lendo a entrada correspondente da seção <c>[DATABASE]</c>
    ''' armazenada no arquivo INI.
    ''' </summary>
    ''' <param name="parMDB">Caminho completo para o arquivo MDB. Se a aplicação possuir mais de um banco anexado, este parâmetro deve
    '''   ser configurado para o path do banco <i>proprietário</i>, que contém a linhas da grade frontal das tabelas.</param>
    ''' <param name="parINI">Caminho completo para o arquivo INI de configuração da estação.</param>
    ''' <param name="parPossuiBancoAnexado">Informa se o app é responsável por anexar algum banco de dados em tempo de execução, como
    '''   os bancos de grade de dados, <c>EXE</c> e <c>DLL</c>.</param>
    Public Function supLePathSistema(parMDB As String, parINI As String, Optional parPossuiBancoAnexado As Boolean = False) As Boolean
        Try
            glbImprimeNegrito = (UCase(Trim(supRetornaValorEntradaINI(parINI, "IMPRESSAO", "NEGRITO", ""))) <> "FALSE")

            If supAmbienteDesktop() Then
                glbPathDatabase = Trim(supRetornaValorEntradaINI(parINI, "DATABASE", "PATH", ""))

                If supTextoInicia(glbPathDatabase, ".") Then
                    glbPathDatabase = Path.GetFullPath(glbPathDatabase)
                End If
            Else
                glbPathDatabase = supCaminhoAplicacao
            End If

            supAtribuiPropriedade("ExibeErroOriginal", UCase(Trim(supRetornaValorEntradaINI(parINI, "OPCOES", "ExibeErroOriginal", ""))) <> "FALSE")
            supAtribuiPropriedade("LogRemotoLocal", UCase(Trim(supRetornaValorEntradaINI(parINI, "OPCOES", "LogRemotoLocal", ""))) = "TRUE")
            supAtribuiPropriedade("DesabilitaImagemFundo", UCase(Trim(supRetornaValorEntradaINI(parINI, "OPCOES", "DesabilitaImagemFundo", ""))) = "TRUE")
            supAtribuiPropriedade("AtualizacaoCadastral", UCase(Trim(supRetornaValorEntradaINI(parINI, "OPCOES", "AtualizacaoCadastral", ""))) = "TRUE")
            supAtribuiPropriedade("RelatorioNaoModal", UCase(Trim(supRetornaValorEntradaINI(parINI, "OPCOES", "RelatorioNaoModal", ""))) = "TRUE")

            supAtribuiPropriedade("IntegradoGD", UCase(Trim(supRetornaValorEntradaINI(parINI, "GD", "Integrado", ""))) = "TRUE")
            supAtribuiPropriedade("ProvedorGD", CInt(Val(Trim(supRetornaValorEntradaINI(parINI, "GD", "Provedor", "0")))))
            supAtribuiPropriedade("ServidorGD", Trim(supRetornaValorEntradaINI(parINI, "GD", "Servidor", "")))
            supAtribuiPropriedade("AmbienteGD", CInt(Val(Trim(supRetornaValorEntradaINI(parINI, "GD", "Ambiente", "0")))))

            supAtribuiPropriedade("MunicipioTenant", Trim(supRetornaValorEntradaINI(parINI, "TENANT", "Municipio", "")))
            supAtribuiPropriedade("EntidadeTenant", Trim(supRetornaValorEntradaINI(parINI, "TENANT", "Entidade", "")))

            supAtribuiPropriedade("ServidorAuth", Trim(supRetornaValorEntradaINI(parINI, "AUTH", "Servidor", "")))
            supAtribuiPropriedade("SegredoAuth", Trim(supRetornaValorEntradaINI(parINI, "AUTH", "Segredo", "")))

            supAtribuiPropriedade("ServidorLogin", Trim(supRetornaValorEntradaINI(parINI, "LOGIN", "Servidor", "")))

            supAtribuiPropriedade("UrlProxy", Trim(supRetornaValorEntradaINI(parINI, "PROXY", "URL", "")))
            supAtribuiPropriedade("UsuarioProxy", Trim(supRetornaValorEntradaINI(parINI, "PROXY", "USUARIO", "")))
            supAtribuiPropriedade("SenhaProxy", supDescriptografaXOR(Trim(supRetornaValorEntradaINI(parINI, "PROXY", "SENHA", "")), supRetornaProxyUsuario()))

            If UCase(Trim(supRetornaValorEntradaINI(parINI, "OPCOES", "ImplementacaoDAO", "DAO"))) = "ADO" Then
                DAOFactory.Implementation = DAOFactory.DAOImplementation.ADO
            End If

            ' Aumenta o nível de segurança do protocolo quando se usa o .NET
            ' (Requerido assim que o SharePoint desabilitar todos os protocolos inseguros (SSL...) no Azure)
            If UCase(Trim(supRetornaValorEntradaINI(parINI, "OPCOES", "NaoConfiguraTLS", ""))) <> "TRUE" Then
                'https://technet.microsoft.com/library/security/3009008
                'https://support.microsoft.com/en-us/kb/2992611
                If ServicePointManager.SecurityProtocol Then ' Tls, Tls11... requerido para targets acima de 4.0
                    ServicePointManager.SecurityProtocol = ServicePointManager.SecurityProtocol Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
                End If
            End If

            If glbPathDatabase = "" Then
                supMsgBox("A entrada PATH da seção DATABASE é obrigatória, não tendo sido informada no arquivo " _
                          + parINI + ".", MsgBoxStyle.Exclamation)

                Return False
            Else
                If Not Directory.Exists(glbPathDatabase) Then
                    supMsgBox((CType("", AutoStringBuilder) _
                            & String.Format("A entrada PATH da seção DATABASE informada no arquivo '{0}' ", parINI) _
                            & "é inválida ou o usuário atual não tem as permissões necessárias para sua utilização. " _
                            & "Várias rotinas do sistema dependem desta informação, " _
                            & "como por exemplo as rotinas de impressão. " _
                            & "Entre em contado com o administrador/suporte para configurar o arquivo corretamente.").ToString(), MsgBoxStyle.Exclamation)
                End If
            End If

            If Not zzzVerificaVersaoNetFramework() Then Return False

            Return True
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
            Return False
        End Try
    End Function

#End Region

End Module
