Imports System.Text
Imports System.Windows.Forms
Imports VBLibrary
Imports VBLibrary.VBRUN

''' <summary>
'''    Rotinas genéricas que não se enquadram em módulos específicos.
''' </summary>
Friend Module modGenericas

    '*************************
    '* Constantes públicas
    '*************************

    ''' <summary>
    '''    Descrição retornada por <see cref="modGenericas.supDescricaoErro" /> quando
    '''    o código não foi encontrado no resource.
    ''' </summary>
    ''' 
    Public Const MENSAGEM_DESCONHECIDA As String = "Não há descrição disponível para este erro."

    ''' <summary>
    '''    Mensagem de erro a ser apresentada ao usuário.
    ''' </summary>
    ''' 
    Public Const MENSAGEM_ERRO_CONTATO As String = "Favor contatar a filial mais próxima para regularizar a situação. " & _
                                                   "Todos os pedidos estão submetidos às condições descritas no " & _
                                                   "licenciamento do sistema."

    ''' <summary>
    '''    Empresa de desenvolvimento do SimpliSUS.
    ''' </summary>
    ''' 
    Public Const NOME_JALBENIA As String = "JALBENIA"

    ''' <summary>
    '''    Empresa de desenvolvimento do SimpliSF.
    ''' </summary>
    ''' 
    Public Const NOME_GARMETIX As String = "GARMETIX"

    ''' <summary>
    '''    String vazia
    ''' </summary>
    ''' 
    Public Const STRING_EMPTY As String = ""

    ''' <summary> Valor limpo. Utilizada nas funções de armazenamento de registros. </summary>
    Public Const TAG_LIMPA As String = "#LIMPA#"

    '***************************
    '* Declarações públicas
    '***************************

    Public glbBotoesPadrao() As typBotaoPadrao

    Public glbCampoInibido As String = ""

    Public glbCodigoIdentificadorSistema As String = ""

    Public glbDiretorioAplicacao As String = ""

    Public glbEmpresaProprietaria As Short
    ''' <summary>
    '''    Handler do hook de teclado da aplicação.
    ''' </summary>
    Public glbHookKeyboardGenericas As Integer
    ''' <summary>
    '''    Objeto de tratamento de erros.
    ''' </summary>
    ''' 
    Public glbInstanciaTratamentoErros As clsTratamentoErros = New clsTratamentoErros

    Public glbInicioImpressao As DateTime

    ''' <summary>
    '''    Flag para determinar se os <b>LostFocus</b> dos textboxes devem ser forçados
    '''    ou não.
    ''' </summary>
    ''' 
    Public glbInibeLostFocus As Boolean

    Public glbMDI As VB6Form

    ''' <summary>
    '''    Nome do cliente.
    ''' </summary>
    ''' 
    Public glbNomeCliente As String = ""

    ''' <summary>
    '''    Número da cópia.
    ''' </summary>
    ''' 
    Public glbNumeroSerieCopia As String = ""

    Public glbObjetoApp As VB6App
    Public glbObjetoForms As Object
    Public glbObjetoScreen As VB6Screen

    Public glbModoGrafico As Boolean
    Public glbNumeroInstanciasGenericas As Integer

    Public glbNumeroUsuariosLicenciados As Short

    Public glbRastreador As IChamavel

    Public glbSuporteVB6 As clsSuporteVB6

    Public glbVbCommand As String = ""

    Public glbVersaoSistema As Integer

    '***************************
    '* Funções públicas
    '***************************

    ''' <summary>
    '''     Retorna o Form ativo.
    ''' </summary>
    ''' 
    ''' <returns>Form ativo ou objeto Screen.</returns>
    Public Function supActiveForm() As Object
        Dim mForm As Form = Form.ActiveForm
        ' For an MDI container the active child is used instead. When there is no child, or no
        ' form is active, Screen6.ActiveForm is used.
        If Not mForm Is Nothing AndAlso mForm.IsMdiContainer Then
            mForm = mForm.ActiveMdiChild
        End If

        If mForm Is Nothing Then
            mForm = Screen6.ActiveForm
        End If

        Return mForm
    End Function

    ''' <summary>
    '''     Traz para o topo uma janela de uma aplicação existente.
    ''' </summary>
    ''' 
    ''' <returns> <b>True</b>, se o aplicativo foi trazido para o topo e
    '''           <b>False</b>, caso contrário.</returns>
    Public Function supAppActivate(ByVal parTitulo As String) As Boolean
        Try
            ' Outside the desktop environment nothing is activated, but True is still returned;
            ' False means only that AppActivate6 threw.
            If (supAmbienteDesktop()) Then
                VB6Methods.AppActivate6(parTitulo, False)
            End If
            Return True
        Catch
            Return False
        End Try

    End Function

    ''' <summary> Retorna o diretório da aplicação. </summary>
    ''' 
    ''' <returns> Diretório da aplicação. </returns>
    Public Function supAppPath() As String
        If Not glbObjetoApp Is Nothing Then
            supAppPath = glbObjetoApp.Path
        Else
            supAppPath = App6.Path
        End If
    End Function

    ''' <summary> Função que retorna a descrição do erro correspondente ao código. </summary>
    ''' 
    ''' <param name="parCodigoErro"> Código de erro cuja descrição será retornada. </param>
    ''' 
    ''' <returns>
    '''     Descrição do erro correspondente ao código ou <see
    '''     cref="modGenericas.MENSAGEM_DESCONHECIDA" /> caso não seja encontrada a
    '''     descrição.
    ''' </returns>
    Public Function supDescricaoErro(ByVal parCodigoErro As Integer) As String
        ' Any exception while loading or cutting the text returns MENSAGEM_DESCONHECIDA.
        Try
            Dim mMensagem = Replace(LoadResString6(parCodigoErro), "{CR}", vbNewLine)

            ' After {CR} has become a line break, any remaining brace means the message sits from
            ' position 5 up to the next "}" after it. For example, "E01{Falha}" yields "Falha".
            ' Without a "}" after position 5 the length is negative, Mid throws, and the catch
            ' returns MENSAGEM_DESCONHECIDA.
            If InStr(mMensagem, "{") > 0 Then mMensagem = Mid(mMensagem, 5, InStr(5, mMensagem, "}") - 5)

            Return mMensagem
        Catch parException As Exception
            Return modGenericas.MENSAGEM_DESCONHECIDA
        End Try

    End Function

    ''' <summary>
    '''     Retorna <b>True</b> se o domínio está definido com a jalbenia ou se o sistema
    '''     está em modo de desenvolvimento.
    ''' </summary>
    ''' 
    ''' <returns>
    '''    Se está em modo de desenvolvimento.
    ''' </returns>
    ''' 
    Public Function supDominioJalbeniaOuDesenvolvimento() As Boolean
        ' Or, not OrElse, is used, so supModoDesenvolvimento runs even when the domain check
        ' already matched.
        Return supInStr(supRetornaNomeDominio(), NOME_JALBENIA) Or supModoDesenvolvimento()
    End Function

    ''' <summary>
    '''     Determina se o executável é uma DLL para rodar <b>ActiveX</b>.
    ''' </summary>
    ''' 
    ''' <returns> <b>True</b>, se o executável é uma DLL para rodar <b>ActiveX</b>.
    '''           <b>False</b>, caso contrário. </returns>
    Public Function supEhDll() As Boolean
        ' Graphic mode and a missing App object both rule out the DLL case before the App object
        ' is read. After that, any non-desktop environment also counts as DLL, even when not
        ' started for automation.
        If glbModoGrafico Then
            Return False
        End If
        If glbObjetoApp Is Nothing Then
            Return False
        End If
        Return Not supAmbienteDesktop() OrElse glbObjetoApp.StartMode = ApplicationStartConstants.vbSModeAutomation
    End Function

    ''' <summary>
    '''     Chamada do sistema operacional para executar outro programa.
    ''' </summary>
    ''' 
    ''' <param name="parComando">    Programa e linha de comando que será
    '''                              executada, incluindo parâmetros. </param>
    ''' <param name="parEstiloJanela">  Determina a que estado o programa executado
    '''                              deve ser trazido.  Se for omitido, será
    '''                              considerado o valor <b>VBHide</b>. </param>
    ''' 
    ''' <returns>
    '''     Código do erro detectado no programa ou zero, se não houve erro ou não foi
    '''     trapeado pelo programa principal.
    ''' </returns>
    Public Function supExecutaShellInternal(ByVal parComando As String,
                                            Optional ByVal parEstiloJanela As Short = Nothing) As Integer
        Try
            Dim mProcessInfo As PROCESS_INFORMATION
            Dim mRetorno As Integer
            Dim mStartupInfo As STARTUPINFO
            ' cb must hold the structure size for CreateProcessA to accept it.
            mStartupInfo.cb = Len6(mStartupInfo)
            ' dwFlags = 1 (STARTF_USESHOWWINDOW) makes the new process honour wShowWindow. An
            ' omitted parEstiloJanela becomes 0, which is SW_HIDE.
            mStartupInfo.dwFlags = 1
            mStartupInfo.wShowWindow = parEstiloJanela

            ' With no application name, the program is taken from the first space-delimited token
            ' of parComando, so a path containing spaces must be quoted. The 1 makes handles
            ' inheritable, and &H20 is NORMAL_PRIORITY_CLASS.
            mRetorno = CreateProcessA("", parComando, 0, 0, 1, &H20, 0, "", mStartupInfo, mProcessInfo)

            If mRetorno <> 0 Then
                ' Polls every 100 ms. 258 is WAIT_TIMEOUT, so the loop ends once the process has
                ' exited or the wait fails. The calling thread is blocked for the whole run of the
                ' external program, with no time limit.
                Do
                    Threading.Thread.Sleep(100)
                    mRetorno = WaitForSingleObject(mProcessInfo.hProcess, 0)
                Loop While (mRetorno = 258)
                ' GetExitCodeProcess overwrites mRetorno, so the program's exit code is returned.
                ' If the process could not be created, mRetorno is 0 and is returned as is.
                Call GetExitCodeProcess(mProcessInfo.hProcess, mRetorno)

                ' Both handles from CreateProcessA belong to this call and are closed once the
                ' exit code has been read.
                CloseHandle(mProcessInfo.hThread)
                CloseHandle(mProcessInfo.hProcess)
            End If

            Return mRetorno

        Catch mException As Exception
            If supTrataErro(Err, "") Then Debugger.Break()

            Return 0
        End Try

    End Function

    ''' <summary>
    '''     Deteta se um campo em uma lista de flags está ativo.
    ''' </summary>
    ''' 
    ''' <param name="parValor">  Conteúdo do campo a ser analisado. </param>
    ''' <param name="parFlag">  Flag a ser investigada. </param>
    ''' 
    ''' <returns>
    '''     <b>True</b> se o flag estiver ativo na variável <i>parValor</i>, caso
    '''     contrário, <b>False</b>.
    ''' </returns>
    Public Function supFlagAtiva(ByVal parValor As Integer, ByVal parFlag As Integer) As Boolean
        ' Every bit of parFlag must be set. 6 with flag 2 gives True, while 6 with flag 3 gives
        ' False (6 And 3 = 2). A flag of 0 always gives True.
        Return ((parValor And parFlag) = parFlag)
    End Function

    ''' <summary>
    '''     Retorna o nome dos formulários ativos.
    ''' </summary>
    ''' 
    ''' <returns>
    '''     String correspondente ao nome dos formulários ativos.
    ''' </returns>
    Public Function supFormsAtivos() As String
        ' An empty name comes back both when no form is active and when supActiveForm returns
        ' something that is not a Form.
        Dim mFormulario = TryCast(supActiveForm(), Form)
        If Not mFormulario Is Nothing Then
            Return mFormulario.Name
        End If

        Return ""
    End Function

    ''' <summary>
    '''     Gera a linha do rodapé dos relatórios.
    ''' </summary>
    ''' 
    ''' <param name="parInicio">
    '''     Data/hora de início do relatório.
    ''' </param>
    ''' 
    ''' <returns>
    '''     String do rodapé dos relatórios.
    ''' </returns>
    '''
    Public Function supGeraLinhaRodape(ByVal parInicio As Date) As String
        ' The end time is read once, so the emission time and the duration use the same instant.
        Dim mTermino As Date = Now
        ' mDuracao holds only the elapsed time as a Date; minutes and seconds are formatted from
        ' it, while the hour count comes separately from DateDiff6. For example, a run from
        ' 09:00:00 to 10:15:30 prints "1h15m30seg".
        Dim mDuracao As Date = DoubleToDate6(DateToDouble6(mTermino) - DateToDouble6(parInicio))

        'Nome do SimpliSUS
        Dim RetornoLinhaRodape As String = "GARMETIX" & " " & glbGenericas.SiglaProduto

        'Mensagem, indicando o fim da impressão
        RetornoLinhaRodape = RetornoLinhaRodape & " - Emissão: " & Format6(mTermino, "DD/MM/YYYY \à\s H\hN\m\i\n")

        'Duração da impressão
        RetornoLinhaRodape = RetornoLinhaRodape & " - Duração: " & (DateDiff6("s", parInicio, mTermino) \ 3600) & "h" & Format6(mDuracao, "NN\mSS\s\e\g")

        'Inclui no rodapé o código do usuário que solicitou o relatório.
        RetornoLinhaRodape = RetornoLinhaRodape & " (" & glbCdUsuario & ")"

        Return RetornoLinhaRodape
    End Function

    ''' <summary>
    ''' Retorna uma referência de objeto recém criado, caso o objeto já
    ''' não tenha sido criado.
    ''' </summary>
    ''' <param name="parClass">classe do VB a qual você quer a nova instância</param>
    ''' <param name="parWasGetObject">informa para o chamador se o objeto retornado é 
    ''' novo, ou não.</param>
    ''' <returns>Uma cópia nova e válida do objeto requisitado do VB</returns>
    ''' <remarks>Parte da lógica aqui implementada advém da resposta ao seguinte:
    ''' http://stackoverflow.com/questions/505482/c-what-is-the-equivalent-to-vbs-getobject-function
    ''' </remarks>
    Public Function supGetOrCreateObject(ByVal parClass As String, ByRef parWasGetObject As Boolean) As Object
        ' parWasGetObject is only ever set to True and never reset, so the caller must pass False
        ' in. When attaching and creating both fail, Nothing is returned and no error reaches the
        ' caller.
        supGetOrCreateObject = Nothing

        Try
            ' GetObject with no path attaches to an instance of parClass that is already running.
            ' Any failure here just moves on to creating a new instance.
            supGetOrCreateObject = GetObject(, parClass)
        Catch ex As Exception

        End Try

        If supGetOrCreateObject Is Nothing Then
            Try
                supGetOrCreateObject = CreateObject6(parClass, "")
            Catch ex As Exception

            End Try
        Else
            parWasGetObject = True
        End If
    End Function

    ''' <summary>
    '''     Cria um nome de arquivo temporário.
    ''' </summary>
    ''' 
    ''' <param name="lpszPath">     Path temporário. </param>
    ''' <param name="lpPrefixString">  Três primeiros caractéres do nome da função, caso
    '''                             for definido o parâmetro <i>wUnique</i> com zero.
    '''                             </param>
    ''' <param name="wUnique">      Um valor inteiro qualquer ou zero. </param>
    ''' 
    ''' <returns> String correspondente ao nome do arquivo temporário. </returns>
    ''' 
    Public Function supGetTempFileName(ByVal lpszPath As String, _
                                       ByVal lpPrefixString As String, _
                                       ByVal wUnique As Integer) As String
        Dim mTempFileName As String
        ' 260 characters is MAX_PATH. With wUnique 0, GetTempFileName also creates the empty file,
        ' which the caller then owns; with a nonzero value only the name is built.
        mTempFileName = Space(260)
        Call GetTempFileName(lpszPath, lpPrefixString, wUnique, mTempFileName)
        supGetTempFileName = zzzAjustaStringAPI(mTempFileName)
    End Function

    ''' <summary>
    '''     Retorna o path de arquivos temporários.
    ''' </summary>
    ''' 
    ''' <returns> String contendo o path de arquivos temporários. </returns>
    Public Function supGetTempPath() As String
        Dim mPath As String
        mPath = Space(260)
        ' The returned path ends with a backslash, so a file name can be appended directly.
        Call GetTempPath(260, mPath)
        supGetTempPath = zzzAjustaStringAPI(mPath)
    End Function

    ''' <summary>
    '''    Rotina para leitura de um arquivo texto na sua totalidade.
    ''' </summary>
    ''' 
    ''' <param name="parCaminho"> Caminho e nome do arquivo a ser lido. </param>
    ''' 
    ''' <returns> String contendo o conteúdo total do arquivo texto. </returns>
    Public Function supLeTodoArquivoTexto(ByVal parCaminho As String) As String

        Dim mNumeroArquivo As Integer = FreeFile6()
        ' OpenShare.Shared lets other processes keep the file open for reading and writing
        ' meanwhile.
        FileOpen6(mNumeroArquivo, parCaminho, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

        ' LOF6 is converted to Integer, so files over 2 GB do not fit; the whole file is read as
        ' one string.
        Dim mTexto As String
        Try
            mTexto = FileInputString6(mNumeroArquivo, CType(LOF6(mNumeroArquivo), Integer))
        Finally
            FileClose6(mNumeroArquivo)
        End Try

        Return mTexto
    End Function

    ''' <summary>
    '''     Retorna se o login unificado está ativo.
    ''' </summary>
    ''' 
    ''' <returns> <b>True</b> o login unificado está ativo, caso contrário, <b>False</b>.</returns>
    ''' 
    Public Function supLoginUnificadoAtivo() As Boolean
        ' Unified login counts as active whenever the ServidorLogin property is non-empty; its
        ' value is not checked further.
        Return Not String.IsNullOrEmpty(supRetornaServidorLogin())
    End Function

    ''' <summary>
    '''     Habilita ou desabilita MDI.
    ''' </summary>
    ''' 
    ''' <param name="parEnabled"> Se parEnabled for <b>True</b>, será
    '''                        habilitado o MDI, caso contrário, será
    '''                        desabilitado o <b>MDI</b>. </param>
    ''' 
    ''' <returns> Valor anterior do MDI. </returns> 
    Public Function supMDIEnabled(ByVal parEnabled As Boolean) As Boolean
        Dim mRetorno As Boolean
        ' Without an MDI nothing changes and False is returned, the same value as a disabled MDI.
        If supTemMDI() Then
            mRetorno = glbMDI.Enabled
            ' Enabled is written only when the value actually changes.
            If mRetorno <> parEnabled Then glbMDI.Enabled = parEnabled
        End If
        Return mRetorno
    End Function

    ''' <summary>
    '''     Retorna o controle de menu principal.
    ''' </summary>
    ''' 
    ''' <param name="parForm">    Form cujo controle de menu principal será
    '''                         retornado. </param>
    ''' 
    ''' <returns> Menu principal do form especificado ou <b>Nothing</b>, caso o
    '''           controle não seja encontrado. </returns>
    Public Function supMenuPrincipal(ByVal parForm As VB6Form) As VB6MainMenu
        ' Only direct children named MenuStrip1 are searched. When there is none, FirstOrDefault
        ' gives Nothing.
        Return parForm.Controls.Find("MenuStrip1", False).FirstOrDefault
    End Function

    ''' <summary>
    '''     Determina se o sistema está em modo IDE.
    ''' </summary>
    ''' 
    ''' <returns> <b>True</b>, se está em modo IDE. <b>False</b>, caso contrário.
    ''' </returns>
    Public Function supModoIDE() As Boolean
        ' This is True whenever any debugger is attached, not only inside the IDE.
        Return Debugger.IsAttached
    End Function

    ''' <summary>
    '''     Atribui ao mouse pointer o valor <b>Default</b>, retornado o valor anterior.
    ''' </summary>
    ''' 
    ''' <returns> Valor anterior do Mouse Pointer. </returns> 
    Public Function supMouseDefault() As MousePointerConstants
        Return supMousePointer(MousePointerConstants.vbDefault)
    End Function

    ''' <summary>
    '''     Atribui ao mouse pointer o valor <b>Hourglass</b>, retornado o valor
    '''     anterior.
    ''' </summary>
    ''' 
    ''' <returns> Valor anterior do Mouse Pointer. </returns> 
    Public Function supMouseHourglass() As MousePointerConstants
        Return supMousePointer(MousePointerConstants.vbHourglass)
    End Function

    ''' <summary>
    '''     Atribui a valor do mouse pointer, retornado o valor anterior.
    ''' </summary>
    ''' 
    ''' <returns> Valor anterior do Mouse Pointer. </returns> 
    Public Function supMousePointer(ByVal parPointer As MousePointerConstants) As MousePointerConstants
        Dim mRetorno As MousePointerConstants
        ' The previous pointer is returned so the caller can restore it by passing it back here
        ' after supMouseHourglass.
        mRetorno = Screen6.MousePointer
        Screen6.MousePointer = parPointer
        Return mRetorno
    End Function

    ''' <summary>
    '''     Retorna o nome da empresa proprietária.
    ''' </summary>
    ''' 
    ''' <returns> Nome da empresa proprietária. </returns>
    Public Function supNomeEmpresa() As String
        ' Values outside 0 to 2, including negatives, give the same name as 1.
        Select Case glbEmpresaProprietaria
            Case 0
                Return NOME_JALBENIA
            Case 1
                Return NOME_GARMETIX
            Case 2
                Return "ZENTRIX"
            Case Else
                Return NOME_GARMETIX
        End Select
    End Function

    ''' <summary>
    '''     Retorna o nome da Prefeitura.
    ''' </summary>
    ''' 
    ''' <returns> Nome da Prefeitura </returns>
    ''' 
    Public Function supNomePrefeitura() As String
        Return supValorSQL("SELECT nmPrefeitura FROM Parametros", 512, Nothing, "nmPrefeitura", "")
    End Function

    ''' <summary>
    '''     Obtém a versão um <i>Application</i> (e.g. <i>.EXE, .OCX, .DLL</i>) que não
    '''     está em execução.
    ''' </summary>
    ''' 
    ''' <param name="parArquivo"> Caminho e nome do arquivo para o qual a função
    '''                        retornará a versão. </param>
    ''' 
    ''' <returns>
    '''     String correspondente a versão do arquivo passado por parâmetro.
    ''' </returns>
    Public Function supObtemVersao(parArquivo As String) As String
        Try
            Dim fileVersionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(parArquivo)
            ' Only the major, minor and private parts are used, and the build part is skipped, so
            ' 4.8.1234.56 becomes "4.8.56".
            Return $"{fileVersionInfo.FileMajorPart}.{fileVersionInfo.FileMinorPart}.{fileVersionInfo.FilePrivatePart}"
        Catch mException As Exception
            ' On failure the path, padded or cut to 20 characters, is returned with a message
            ' instead of a version. A 30-character path loses its last 10 characters.
            Return Left(parArquivo & Space(20), 20) & " - Não foi possível determinar a versão."
        End Try
    End Function

    ''' <summary>
    '''     Gera uma string contendo a pilha de execução, com os nomes das classes e
    '''     métodos da pilha de execução, separados por hífen.
    ''' </summary>
    ''' 
    ''' <param name="parInicio">   Indica a partir de qual frame começa a pilha de
    '''                         execução a ser exibida; </param>
    ''' <param name="parTamanho">   Indica o tamanho da pilha a ser exibida.
    '''                         </param>
    ''' 
    ''' <returns> String contendo a pilha de execução formatada, separada por hífen. </returns>
    ''' 
    ''' <remarks>   Foram utilizados classes e métodos para não haver forma de
    '''             determinar o nome exato do evento que executou (VB6). </remarks>
    ''' 
    Public Function supPilhaExecucao(ByVal parInicio As Integer, ByVal parTamanho As Integer) As String
        Dim mPilhaExecucao As New Text.StringBuilder()
        ' Frame 0 is this method itself, so parInicio 1 starts at the caller; for example, (1, 2)
        ' gives "Caller.Method - ItsCaller.Method". A shorter stack returns fewer frames, and
        ' inlined methods do not appear as frames.
        With New StackTrace()
            Dim mFrames As StackFrame() = .GetFrames()
            For mNumeroFrames As Int32 = parInicio To mFrames.Length() - 1
                If mNumeroFrames >= parInicio + parTamanho Then Exit For
                If mNumeroFrames > parInicio Then mPilhaExecucao.Append(" - ")
                ' A method without a declaring type appends nothing before the dot.
                mPilhaExecucao.Append(mFrames(mNumeroFrames).GetMethod().DeclaringType?.Name)
                mPilhaExecucao.Append(".")
                mPilhaExecucao.Append(mFrames(mNumeroFrames).GetMethod().Name)
            Next
        End With
        Return mPilhaExecucao.ToString()
    End Function

    ''' <summary>
    '''     Detecta o primeiro log da impressão por dia.
    ''' </summary>
    ''' 
    ''' <param name="parRelatorio"> Nome do relatório. </param>
    ''' 
    ''' <returns> <b>True</b>, se é o primeiro log do dia, <b>False</b>, caso
    '''           contrário.  </returns>
    Public Function supPrimeiroLogDia(ByVal parRelatorio As String) As Boolean
        ' The "day" period is 12 hours, so two runs at least 12 hour boundaries apart on the same
        ' day both count as first.
        Return zzzPrimeiroLog(parRelatorio, 12)
    End Function

    ''' <summary>
    '''     Detecta o primeiro log da impressão por quinzena.
    ''' </summary>
    ''' 
    ''' <param name="parRelatorio"> Nome do relatório. </param>
    ''' 
    ''' <returns> <b>True</b>, se é o primeiro log da quinzena <b>False</b>, caso
    '''           contrário.  </returns>
    Public Function supPrimeiroLogQuinzena(ByVal parRelatorio As String) As Boolean
        ' 348 hours is 14.5 days.
        Return zzzPrimeiroLog(parRelatorio, 348)
    End Function

    ''' <summary>
    '''     Detecta o primeiro log da impressão por semana.
    ''' </summary>
    ''' 
    ''' <param name="parRelatorio"> Nome do relatório. </param>
    ''' 
    ''' <returns> <b>True</b>, se é o primeiro log da semana <b>False</b>, caso
    '''           contrário.  </returns>
    Public Function supPrimeiroLogSemana(ByVal parRelatorio As String) As Boolean
        ' 156 hours is 6.5 days, so this can return True again half a day before a full week has
        ' passed.
        Return zzzPrimeiroLog(parRelatorio, 156)
    End Function

    ''' <summary>
    '''     Detecta o primeiro log da impressão por tarde.
    ''' </summary>
    ''' 
    ''' <param name="parRelatorio"> Nome do relatório. </param>
    ''' 
    ''' <returns> <b>True</b>, se é o primeiro log do dia, <b>False</b>, caso
    '''           contrário.  </returns>
    Public Function supPrimeiroLogTarde(ByVal parRelatorio As String) As Boolean
        ' Before 14:00 the result is always False and the log table is not touched, so a morning
        ' run does not start the 12-hour period. From 14:00 on this is the same check as
        ' supPrimeiroLogDia.
        If VB6VariantMethods.DatePart6("h", Now) < 14 Then
            'Antes das duas horas da tarde
            Return False
        Else
            Return supPrimeiroLogDia(parRelatorio)
        End If
    End Function

    ''' <summary> Returna a referência para objeto App do VB6Screen ou VisualBasic6_Support. </summary>
    ''' 
    ''' <returns> Objeto App. </returns>
    Public Function supObjetoApp() As VB6App
        ' glbObjetoApp, when set, takes precedence over App6; supAppPath follows the same rule.
        Return If(glbObjetoApp, App6)
    End Function

    ''' <summary>
    '''     Obtém a versão do arquivo Automation DLL com o executável principal.
    ''' </summary>
    ''' 
    ''' <param name="parNomeCompleto"> Nome completo do arquivo .DLL.  Ex.:
    '''                             JalbeniaDE.DEServico </param>
    ''' 
    ''' <returns>
    '''     String correspondente à versão do arquivo binário especificado por parâmetro.
    ''' </returns>
    Public Function supObtemVersaoDLL(ByVal parNomeCompleto As String) As String
        Dim mTempString As String
        mTempString = parNomeCompleto & "\Clsid"
        ' The ProgID's Clsid default value gives the class GUID. The default value under
        ' CLSID\{guid}\InProcServer32 then gives the DLL path whose version is read.
        mTempString = "CLSID\" & glbGenericas.LeEntradaRegistry(HKEY_CLASSES_ROOT, mTempString, "", "") & "\InProcServer32"
        Return supObtemVersao(glbGenericas.LeEntradaRegistry(HKEY_CLASSES_ROOT, mTempString, "", ""))
    End Function

    ''' <summary>
    '''     Obtém a versão do arquivo Automation DLL.
    ''' </summary>
    ''' 
    ''' <param name="parNome"> Nome das últimas três letras do arquivo .DLL.  Ex.: pois
    '''                     o nome do arquivo é JalbeniaDE.DESERVICO </param>
    ''' 
    ''' <returns> String com a versão do arquivo ou <b>vbNullString</b>, caso não seja
    '''           possível determinar a versão. </returns>
    Public Function supObtemVersaoDLLIntegracao(ByVal parNome As String) As String
        ' parNome is used twice: "AB" builds a name ending in "AB.ABServico".
        Return supObtemVersaoDLL("Jalbenia" & parNome & "." & parNome & "Servico")
    End Function

    ''' <summary>
    '''     Procura o controle de um formulário.
    ''' </summary>
    ''' 
    ''' <param name="parForm">    Formulário contendo o controle. </param>
    ''' <param name="parNome">    Nome do controle. </param>
    ''' 
    ''' <returns>
    '''     Objeto controle caso o controle seja encontrado. Caso contrário, <b>Nothing</b>.
    ''' </returns>
    Public Function supProcuraControle(ByVal parForm As VB6Form, ByVal parNome As String) As Object
        For Each mControle In parForm.Controls6
            ' Names are compared without case, and the first match wins.
            If supTextoIguais(mControle.Name, parNome) Then Return mControle
        Next

        Return Nothing
    End Function

    ''' <summary>
    '''     Registra um evento de rastreamento (log) de usuário.
    ''' </summary>
    ''' 
    ''' <param name="parEvento">      Um inteiro cuja interpretação do seu valor dentro do
    '''                            sistema é de responsabilidade da aplicação,
    '''                            ou seja, os inteiros são genéricos. </param>
    ''' <param name="parParametros">    Campo texto para ser utilizado a critério
    '''                            do desenvolvedor. </param>
    Public Sub supRastrear(ByVal parEvento As String, ByVal parParametros As Object)
        ' When glbRastreador is not set, events are dropped silently.
        If glbRastreador IsNot Nothing Then glbRastreador.Chama(parEvento, parParametros)
    End Sub
    ''' <summary>
    '''    Retorna a data e hora da compilação do programa
    ''' </summary>
    ''' <returns>Data da aplicação</returns>
    Public Function supRetornaDataAplicacao() As Date

        ' The value is the executable file's date as FileDateTime6 reports it. When App.Path &
        ' EXEName & ".exe" does not exist, Now is returned instead.
        Dim AppDirectory As String = supObjetoApp.Path & "\" & supObjetoApp.EXEName & ".exe"
        If supArquivoExiste(AppDirectory) Then
            Return FileDateTime6(AppDirectory)
        End If

        Return Now

    End Function

    ''' <summary>
    '''     Obtém o atributo que desativa o plano de fundo com o logotipo da aplicação.
    ''' </summary>
    ''' 
    ''' <returns> <b>True</b>, se não deve carregar o plano de fundo de imagem, caso
    '''           contrário, <b>False</b>. </returns>
    Public Function supRetornaDesabilitaImagemFundo() As Boolean
        Return supRetornaPropriedade("DesabilitaImagemFundo", False)
    End Function

    ''' <summary> Obtém o atributo que indica que todas os logs remotos devem ser apresentados
    '''           localmente. </summary>
    ''' <returns> <b>True</b>, se todas os logs remotos devem ser apresentados 
    '''           localmente, caso contrário, <b>False</b>. </returns>
    Public Function supRetornaLogRemotoLocal() As Boolean
        Return supRetornaPropriedade("LogRemotoLocal", False)
    End Function

    ''' <summary>
    '''     Retorna o nome do servidor ProxyWS.
    ''' </summary>
    ''' 
    ''' <returns>String contendo o nome do servidor ProxyWS ou <b>vbNullString</b> caso o atributo "UrlProxy" não esteja definido no simplisus.xml.</returns>
    ''' 
    Public Function supRetornaProxy() As String
        Return supRetornaPropriedade("UrlProxy", STRING_EMPTY)
    End Function

    ''' <summary>
    '''     Retorna a senha do proxy.
    ''' </summary>
    ''' 
    ''' <returns>
    '''     String contendo a senha do proxy ou <b>vbNullString</b>, caso não
    '''     definida.
    ''' </returns>
    Public Function supRetornaProxySenha() As String
        Return supRetornaPropriedade("SenhaProxy", STRING_EMPTY)
    End Function

    ''' <summary>
    '''     Retorna o usuário do proxy.
    ''' </summary>
    ''' 
    ''' <returns>
    '''     String contendo o usuário do proxy ou <b>vbNullString</b>, caso não
    '''     definido.
    ''' </returns>
    Public Function supRetornaProxyUsuario() As String
        Return supRetornaPropriedade("UsuarioProxy", STRING_EMPTY)
    End Function

    ''' <summary>
    '''     Retorna o servidor de login unificado. 
    ''' </summary>
    ''' 
    ''' <returns>
    '''     String contendo o nome do servidor de login unificado ou <b>vbNullString</b>
    '''     caso o servidor não esteja definido.
    ''' </returns>
    ''' 
    Public Function supRetornaServidorLogin() As String
        Return supRetornaPropriedade("ServidorLogin", STRING_EMPTY)
    End Function

    ''' <summary>
    '''     Retorna se existe um MDI.
    ''' </summary>
    ''' 
    ''' <returns>
    '''     <b>True</b>, se existe MDI, caso contrário, <b>False</b>.
    ''' </returns>
    Public Function supTemMDI() As Boolean
        Return Not glbMDI Is Nothing
    End Function

    ''' <summary>
    '''     Verifica se um texto, sem considerar maiúsculas de minúsculas, é igual a
    '''     qualquer item de uma vetor de strings.
    ''' </summary>
    ''' 
    ''' <param name="parTexto">  Texto a ser analisado. </param>
    ''' <param name="parLista">  Vetor com as strings a serem comparadas. </param>
    ''' 
    ''' <returns> <b>True</b>, caso sejam de fato iguais ou <b>False</b>, caso
    '''           contrário o valor retornado será <b>False</b>. </returns>
    Public Function supTextoAlgum(ByVal parTexto As String, ParamArray parLista() As String) As Boolean
        ' An empty list gives False.
        For Each mItem In parLista
            If supTextoIguais(parTexto, mItem) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    '''     Verifica se um texto contém um conjunto de caracteres, sem considerar
    '''     maiúsculas de minúsculas.
    ''' </summary>
    ''' 
    ''' <param name="parTexto1">  Texto que será investigado se contém <i>parTexto2</i>.
    '''                        </param>
    ''' <param name="parTexto2">  Texto a ser procurado em <i>parTexto1</i> </param>
    ''' 
    ''' <returns> <b>True</b>, se <i>parTexto1</i> contém <i>parTexto2</i>,
    '''           <b>False</b>, caso contrário. </returns>
    Public Function supTextoContem(ByVal parTexto1 As String, ByVal parTexto2 As String) As Boolean
        ' An empty parTexto2 always gives True, since IndexOf finds an empty string at position 0.
        parTexto1 = FixNullString6(parTexto1)
        parTexto2 = FixNullString6(parTexto2)

        Return parTexto1.IndexOf(parTexto2, StringComparison.OrdinalIgnoreCase) <> -1
    End Function

    ''' <summary>
    '''     Verifica se dois textos são idênticos, sem considerar maiúsculas de
    '''     minúsculas.
    ''' </summary>
    ''' 
    ''' <param name="parTexto1">  Primeiro texto a ser comparado. </param>
    ''' <param name="parTexto2">  Segundo texto a ser comparado. </param>
    ''' 
    ''' <returns> <b>True</b>, caso sejam de fato iguais ou <b>False</b>, caso
    '''           contrário, o valor retornado será <b>False</b>. </returns>
    Public Function supTextoIguais(ByVal parTexto1 As String, ByVal parTexto2 As String) As Boolean
        ' Two Nothing values are equal, but Nothing and "" are not, because no null fixing is done
        ' here. OrdinalIgnoreCase ignores culture, so accents count: "e" never equals "é".
        Return String.Equals(parTexto1, parTexto2, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    '''     Verifica se um texto inicia com um conjunto de caracteres, sem considerar
    '''     maiúsculas de minúsculas.
    ''' </summary>
    ''' 
    ''' <param name="parTexto1">  Texto que será investigado se inicia com <i>parTexto2</i>.
    '''                        </param>
    ''' <param name="parTexto2">  Texto a ser procurado em <i>parTexto1</i> </param>
    ''' 
    ''' <returns> <b>True</b>, se <i>parTexto1</i> inicia com <i>parTexto2</i>,
    '''           <b>False</b>, caso contrário. </returns>
    Public Function supTextoInicia(ByVal parTexto1 As String, ByVal parTexto2 As String) As Boolean
        parTexto1 = FixNullString6(parTexto1)
        parTexto2 = FixNullString6(parTexto2)

        ' An empty parTexto2 always gives True.
        Return parTexto1.StartsWith(parTexto2, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    '''     Verifica se um texto termina com um conjunto de caracteres, sem considerar
    '''     maiúsculas de minúsculas.
    ''' </summary>
    ''' 
    ''' <param name="parTexto1">  Texto que será investigado se termina com <i>parTexto2</i>.
    '''                        </param>
    ''' <param name="parTexto2">  Texto a ser procurado em <i>parTexto1</i> </param>
    ''' 
    ''' <returns> <b>True</b>, se <i>parTexto1</i> termina com <i>parTexto2</i>,
    '''           <b>False</b>, caso contrário. </returns>
    Public Function supTextoTermina(ByVal parTexto1 As String, ByVal parTexto2 As String) As Boolean
        parTexto1 = FixNullString6(parTexto1)
        parTexto2 = FixNullString6(parTexto2)

        ' An empty parTexto2 always gives True.
        Return parTexto1.EndsWith(parTexto2, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    '''     Verifica o tipo de um objeto (retorna <b>True</b>, caso seja
    '''     <b>ComboBox</b>).
    ''' </summary>
    ''' 
    ''' <param name="parControl"> Objeto a ser analisado. </param>
    ''' 
    ''' <returns> <b>True</b>, caso seja <b>ComboBox</b> ou <b>False</b>, caso
    '''           contrário. </returns>
    Public Function supTypeOfComboBox(ByVal parControl As Object) As Boolean
        ' TypeOf ... Is gives False for Nothing, here and in the other supTypeOf functions.
        Return TypeOf parControl Is VB6ComboBox
    End Function

    ''' <summary>
    '''     Verifica o tipo de um objeto (retorna <b>True</b>, caso seja
    '''     <b>Control</b>).
    ''' </summary>
    ''' 
    ''' <param name="parControl"> Objeto a ser analisado. </param>
    ''' 
    ''' <returns> <b>True</b>, caso seja <b>Control</b> ou <b>False</b>, caso
    '''           contrário. </returns>
    Public Function supTypeOfControl(ByVal parControl As Object) As Boolean
        Return TypeOf parControl Is Control
    End Function

    ''' <summary>
    '''     Verifica o tipo de um objeto (retorna <b>True</b>, caso seja
    '''     <b>VB6Form</b>).
    ''' </summary>
    ''' 
    ''' <param name="parObject"> Objeto a ser analisado. </param>
    ''' 
    ''' <returns> <b>True</b>, caso seja <b>VB6Form</b> ou <b>False</b>, caso
    '''           contrário. </returns>
    Public Function supTypeOfForm(ByVal parObject As Object) As Boolean
        Return TypeOf parObject Is VB6Form
    End Function

    ''' <summary>
    '''     Verifica o tipo de um objeto (retorna <b>True</b>, caso seja
    '''     <b>MaskEdBox</b>).
    ''' </summary>
    ''' 
    ''' <param name="parControl"> Objeto a ser analisado. </param>
    ''' 
    ''' <returns> <b>True</b>, caso seja <b>MaskEdBox</b> ou <b>False</b>, caso
    '''           contrário. </returns>
    Public Function supTypeOfMaskEdBox(ByVal parControl As Object) As Boolean
        Return TypeOf parControl Is VB6MaskEdBox
    End Function

    ''' <summary>
    '''     Verifica o tipo de um objeto (retorna <b>True</b>, caso seja
    '''     <b>Menu</b>).
    ''' </summary>
    ''' 
    ''' <param name="parControl"> Objeto a ser analisado. </param>
    ''' 
    ''' <returns> <b>True</b>, caso seja <b>Menu</b> ou <b>False</b>, caso contrário. </returns>
    Public Function supTypeOfMenu(ByVal parControl As Object) As Boolean
        Return TypeOf parControl Is VB6Menu
    End Function

    ''' <summary>
    '''     Verifica o tipo de um objeto (retorna <b>True</b>, caso seja
    '''     <b>SUButtonBar</b>).
    ''' </summary>
    ''' 
    ''' <param name="parControl"> Objeto a ser analisado. </param>
    ''' 
    ''' <returns> <b>True</b>, caso seja <b>SUButtonbar</b> ou <b>False</b>, caso
    '''           contrário. </returns>
    Public Function supTypeOfSUButtonBar(ByVal parControl As Object) As Boolean
        Return TypeOf parControl Is PrilaLio.SUButtonBar
    End Function

    ''' <summary>
    '''     Verifica o tipo de um objeto (retorna <b>True</b>, caso seja
    '''     <b>SUGrid</b>).
    ''' </summary>
    ''' 
    ''' <param name="parControl"> Objeto a ser analisado. </param>
    ''' 
    ''' <returns> <b>True</b>, caso seja <b>SUGrid</b> ou <b>False</b>, caso
    '''           contrário. </returns>
    Public Function supTypeOfSUGrid(ByVal parControl As Object) As Boolean
        Return TypeOf parControl Is PrilaLio.SUGrid
    End Function

    ''' <summary>
    '''     Verifica o tipo de um objeto (retorna <b>True</b>, caso seja
    '''     <b>BravoVex</b>).
    ''' </summary>
    ''' 
    ''' <param name="parControl"> Objeto a ser analisado. </param>
    ''' 
    ''' <returns> <b>True</b>, caso seja <b>BravoVex</b> ou <b>False</b>, caso
    '''           contrário. </returns>
    Public Function supTypeOfBravoVex(ByVal parControl As Object) As Boolean
        ' ISUMask is an interface, so any class implementing it counts as BravoVex.
        Return TypeOf parControl Is PrilaLio.ISUMask
    End Function

    ''' <summary>
    '''     Verifica o tipo de um objeto (retorna <b>True</b>, caso seja
    '''     <b>TextBox</b>).
    ''' </summary>
    ''' 
    ''' <param name="parControl"> Objeto a ser analisado. </param>
    ''' 
    ''' <returns> <b>True</b>, caso seja <b>TextBox</b> ou <b>False</b>, caso
    '''           contrário. </returns>
    Public Function supTypeOfTextBox(ByVal parControl As Object) As Boolean
        Return TypeOf parControl Is VB6TextBox
    End Function

    ''' <summary>
    '''     Retorna o usuário logado no computador.
    ''' </summary>
    ''' 
    ''' <returns> Usuário logado no computador. </returns>
    Public Function supUsuarioComputador() As String
        Dim mUser As String
        mUser = Space(255)
        GetUserNameEx(2, mUser, 255)
        ' The result is cut at the first null character written by the API.
        mUser = Left(mUser, InStr(mUser, vbNullChar) - 1)
        Return mUser
    End Function

    ''' <summary>
    '''     Retorna a partir da versão do sistema a versão maior.
    ''' </summary>
    ''' 
    ''' <returns>
    '''     String correspondente a versão maior.
    ''' </returns>
    Public Function supVersaoMaior() As String
        ' Takes the first three characters of VersaoSistema; a shorter string is returned whole.
        Return Mid(glbGenericas.VersaoSistema, 1, 3)
    End Function

    ''' <summary>
    '''     Retorna a versão do sistema formatada.
    ''' </summary>
    ''' 
    ''' <returns>
    '''     String correspondente a versão do sistema.
    ''' </returns>
    Public Function supVersaoSistemaFormatada() As String
        If glbVersaoRelease > 0 Then
            Return Format6(glbVersaoRelease, "####\.##\.##\.###")
        Else
            ' For example, 40102 gives "4.01.02".
            Return Format6(glbVersaoSistema, "####\.##\.##")
        End If
    End Function

    '***************************
    '*         Private
    '***************************

    ''' <summary>
    '''     Cria a tabela que contém os últimos Logs
    ''' </summary>
    ''' <returns> Booleano indicando o sucesso.</returns>
    Private Function xxxCria_Tabela_SNE_TempDb_TorravoLogger() As Boolean
        ' The table lives in SQL Server's tempdb, which the server rebuilds empty on each restart.
        ' All history is lost then, and every report counts as a first run again. The IF OBJECT_ID
        ' guard makes it safe to run before every check, and the index matches the lookup by
        ' Relatorio ordered by DataExecucao.
        Dim mComandoSQL = "IF OBJECT_ID('TEMPDB.DBO.PRONIMLOGGER') IS NULL" &
                          " BEGIN" &
                          "   CREATE TABLE TEMPDB.DBO.PRONIMLOGGER (Relatorio VARCHAR(50), DataExecucao DATETIME);" &
                          "   CREATE NONCLUSTERED INDEX IDX_PLOGGER_01 ON TEMPDB.DBO.PRONIMLOGGER (Relatorio, DataExecucao);" &
                          " END"

        Return supExecutaSQL(mComandoSQL, 640, Nothing)
    End Function

    ''' <summary>
    '''     Insere um novo Log de Relatório
    ''' </summary>
    ''' <returns> Booleano indicando o sucesso.</returns>
    Private Function xxxInsere_TempDb_TorravoLogger(ByVal parRelatorio As String) As Boolean
        ' Quotes are doubled so the report name stays inside the SQL literal. GETDATE() uses the
        ' database server's clock, the same clock the DATEDIFF lookup compares against. Names
        ' longer than the 50-character Relatorio column do not fit.
        Return supExecutaSQL("INSERT INTO TEMPDB.DBO.PRONIMLOGGER VALUES ('" & Replace(parRelatorio, "'", "''") & "', GETDATE())", 512, Nothing)
    End Function

    ''' <summary>
    '''     Retorna a diferença em horas desde a última execução do relatório 
    '''     especificado.
    ''' </summary>
    ''' <param name="parRelatorio">Nome do relatório, conforme depositado na tabela.</param>
    ''' <returns>Integer com a diferença.</returns>
    Private Function xxxRetorna_TempDb_TorravoLogger_Horas(ByVal parRelatorio As String) As Integer
        ' DATEDIFF(HOUR, ...) counts hour boundaries crossed, not elapsed time, so a row from
        ' 10:59 read at 11:01 already gives 1. TOP 1 with ORDER BY DataExecucao DESC looks only at
        ' the newest run. NOLOCK reads without waiting on writers and can see uncommitted rows.
        Dim mComandoSQL = "SELECT TOP 1 DATEDIFF(HOUR, DataExecucao, GETDATE()) AS Horas" &
                          " FROM TEMPDB.DBO.PRONIMLOGGER WITH (NOLOCK)" &
                          " WHERE Relatorio = '" & Replace(parRelatorio, "'", "''") & "'" &
                          " ORDER BY DataExecucao DESC"

        ' 365 * 24 = 8760 is passed as the default value. It exceeds every period used here (12,
        ' 156 and 348 hours), so whenever that default comes back the report counts as not yet
        ' logged.
        Return supValorSQL(mComandoSQL, 512, Nothing, "Horas", 365 * 24)
    End Function

    ''' <summary>
    '''     Retorna a n primeiras posições de uma string recebida por uma API.
    ''' </summary>
    ''' 
    ''' <returns> String formatado. </returns>
    Private Function zzzAjustaStringAPI(ByVal parString As String) As String
        Dim mTamanho As Integer
        mTamanho = InStr(parString, vbNullChar) ' Procura pelo vbNullChar
        ' Without a null character the string is returned unchanged, padding included.
        If mTamanho > 0 Then ' Se 'mTamanho' for maior do que 0.
            parString = Left(parString, mTamanho - 1)
        End If
        Return parString
    End Function

    ''' <summary>
    '''     Determina o primeiro log de um relatório, considernado a quantidade de horas do último log.
    ''' </summary>
    ''' <returns> Booleano indicando o sucesso.</returns>
    Private Function zzzPrimeiroLog(ByVal parRelatorio As String, ByVal parHoras As Integer) As Boolean

        'Recria tabela, caso não exista 
        If Not xxxCria_Tabela_SNE_TempDb_TorravoLogger() Then Return False

        'Analisa diferença
        If xxxRetorna_TempDb_TorravoLogger_Horas(parRelatorio) < parHoras Then Return False

        'Se chegou aqui, precisa emitir
        If Not xxxInsere_TempDb_TorravoLogger(parRelatorio) Then Return False

        ' True is returned only when the table exists, the newest entry for this report is at
        ' least parHoras old, and a new row was inserted. The insert happens only on this path, so
        ' the period restarts from the last True result, not from every call.
        Return True
    End Function

End Module
