Imports System.ComponentModel
Imports VBLibrary

<System.Runtime.InteropServices.ProgId("dorsaBex.clsConexoes"), _
VB6ObjectAttribute("dorsaBex.clsConexoes")> _
Public Class clsConexoes
    ''' <summary>
    ''' Event data for ExecutaScript. zzzExecutaScript reads Script and Database back from these
    ''' args after raising the event, so a handler may replace either one; setting Tratado to True
    ''' skips the built-in execution.
    ''' </summary>
    Public Class ScriptArgs
        Inherits EventArgs
        Public Sub New(parScript As String, parDatabase As VBLibrary.DAODatabase)
            Me.Script = parScript
            Me.Database = parDatabase
        End Sub

        Public Property Database As VBLibrary.DAODatabase
        Public Property Script As String
        Public Property Tratado As Boolean
    End Class

    Public Event ExecutaScript As EventHandler(Of ScriptArgs)

    ''' <summary>
    ''' Rows of Nome, Database (the DATABASE value taken from the connect string) and Objeto (the
    ''' DAODatabase itself); the row position is what zzzExecutaScript uses to pick a connection.
    ''' </summary>
    Private glfConexoes As clsContainer
    ''' <summary>
    ''' Set only by AplicaPermissoesUsuario and copied into clrConexoes by MostraJanela.
    ''' </summary>
    Private glfDesenvolvimento As Boolean

    ''' <summary>
    ''' The three fields must be declared here before AdicionaConexao and zzzExecutaScript address
    ''' them by name.
    ''' </summary>
    Public Sub New()
        glfConexoes = New clsContainer
        glfConexoes.AddField("Nome", enuContainerDataType.enuString)
        glfConexoes.AddField("Database", enuContainerDataType.enuString)
        glfConexoes.AddField("Objeto", enuContainerDataType.enuObject)
    End Sub

    ''' <summary>
    ''' Retorna um container com as conexões ativas
    ''' </summary>
    ''' <value></value>
    Friend ReadOnly Property Conexoes() As clsContainer
        Get
            Return glfConexoes
        End Get
    End Property

    Friend Sub AbreExecutaScript(ByVal parMenu As PrilaLio.ISUMenu)
        Dim locBanco As String = ""
        Dim locCaminho As String = ""
        Dim locData As String = ""
        Dim locDescricao As String = ""
        Dim locMensagem As String = ""
        Dim locScript As String = ""
        Dim locSucesso As Boolean

        Try
            ' Outside the desktop environment AbreScript returns True without reading any file, so
            ' ProcessaArquivoScript then receives the empty strings declared above.
            If Not AbreScript(locCaminho, locData, locDescricao, locBanco, locScript) Then Exit Sub
            Call ProcessaArquivoScript(parMenu, locBanco, locCaminho, locData, locDescricao, locMensagem, locScript, locSucesso)
        Catch e As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Friend Function AbreScript(ByRef parCaminho As String,
                               ByRef parData As String,
                               ByRef parDescricao As String,
                               ByRef parBanco As String,
                               ByRef parScript As String) As Boolean
        Dim locDialogo As New clsDialogos

        Try
            If Not supAmbienteDesktop() Then Return True
            ' Selection fails on a cancelled dialog, a missing file or a zero-length file;
            ' zzzSelecionarArquivoScript shows a message only for the last two.
            If Not zzzSelecionarArquivoScript(parCaminho, locDialogo) Then Return False
            If Not LerArquivoScript(parCaminho, parData, parDescricao, parBanco, parScript) Then Return False
            Return True
        Catch e As Exception
            If supTrataErro(Err, "") Then Stop
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The order in which connections are added matters, because a script file names its target
    ''' connection by the number that zzzExecutaScript assigns to Index.
    ''' </summary>
    Public Sub AdicionaConexao(ByVal parNome As String, ByVal parDatabase As VBLibrary.DAODatabase)
        glfConexoes.Insert()
        glfConexoes.FieldByName("Nome").AsString = parNome
        glfConexoes.FieldByName("Database").AsString = supRetornaParametro(parDatabase.Connect, "DATABASE", "")
        glfConexoes.FieldByName("Objeto").AsObject = parDatabase
    End Sub

    <EditorBrowsable(EditorBrowsableState.Never)>
    <Obsolete("Utilize o método [AdicionaConexao]")>
    Public Sub AdicionaDatabase(ByVal parDatabase As VBLibrary.DAODatabase)
        ' The warning appears only in development mode; a Nothing database is ignored, and any
        ' other database is added with an empty name.
        If supModoDesenvolvimento() Then supSMsgBox("O método AdicionaDatabase é obsoleto. Utilize AdicionaConexao.", vbExclamation)
        If parDatabase IsNot Nothing Then Call AdicionaConexao("", parDatabase)
    End Sub

    Public Sub AplicaPermissoesUsuario(ByVal parListaNrSerieDesenvolvimento As String)
        Dim locIndice As Short
        Dim locListaSeries() As String

        ' Reset first, so a match from an earlier call does not survive a new list.
        glfDesenvolvimento = False

        ' The list is semicolon-separated; for example, "111;222" with glbNumeroSerieCopia = "222"
        ' matches at index 1 and stops. Entries are compared as they are, so a space around a
        ' semicolon prevents a match.
        locListaSeries = VB6Methods.Split6(parListaNrSerieDesenvolvimento, ";", -1, CompareMethod.Binary)
        For locIndice = 0 To VB6ArrayMethods.UBound6(locListaSeries, 1)
            If locListaSeries(locIndice) = glbNumeroSerieCopia Then
                glfDesenvolvimento = True
                Exit Sub
            End If
        Next locIndice
    End Sub

    Friend Function GravaScript(ByVal parBanco As String, ByVal parDescricao As String, ByVal parScript As String) As Boolean
        Dim locArquivo As Short
        Dim locAutenticidade As String = ""
        Dim locCaminho As String = ""
        Dim locData As String = ""
        Dim locDialogo As New clsDialogos

        Try
            ' Seleciona o arquivo
            If supAmbienteDesktop() Then
                locDialogo.Filtro = "Arquivos de script (*.scp)|*.scp|Todos os arquivos (*.*)|*.*"
                locCaminho = Trim(locDialogo.SalvaArquivo(0))
                If locCaminho = "" Then Return False
                ' The extension check ignores case, so "backup.SCP" is kept as it is while
                ' "backup" becomes "backup.scp".
                If LCase(Right(locCaminho, 4)) <> ".scp" Then locCaminho = locCaminho & ".scp"
                If VB6Methods.Dir6(locCaminho, FileAttribute.Normal) <> "" Then
                    ' Exit Function here returns False, the Boolean default, so declining to
                    ' overwrite counts as not saved.
                    If supFMsgBox("Deseja substituir o arquivo existente?", vbQuestion + vbYesNo, 0) = vbNo Then Exit Function
                End If
            Else
                ' Outside the desktop the file goes to the application folder, with the user code
                ' padded to five digits (user 42 gives Temp_00042_DownloadScript.scp), and it is
                ' opened afterwards through supAbreArquivo.
                locCaminho = IO.Path.Combine(supCaminhoAplicacao(), "Temp_" & VB6Methods.Format6(glbCdUsuario, "00000", 0, 0) & "_DownloadScript.scp")
            End If

            ' Adiciona a data e calcula o CRC
            locData = Now()
            ' Description and script are cleaned before the signature is taken, so the file and
            ' its signature both hold the cleaned text and LerArquivoScript can match them; the
            ' connection value is not cleaned.
            parDescricao = zzzTrataCaracteres(parDescricao)
            parScript = zzzTrataCaracteres(parScript)
            ' The concatenation order (date, description, connection, script) must stay identical
            ' to the one checked in LerArquivoScript, or every file written here will be rejected.
            locAutenticidade = zzzCalculaCRC(locData & parDescricao & parBanco & parScript)

            ' Escreve o arquivo
            locArquivo = VB6FileMethods.FreeFile6(0)
            VB6FileMethods.FileOpen6(locArquivo, locCaminho, OpenMode.Output, OpenAccess.Write, OpenShare.LockWrite, -1)
            ' The line order written here is the order LerArquivoScript reads. An empty
            ' description or script produces an empty line, which zzzLeLinha later rejects as
            ' missing information.
            VB6FileMethods.FilePrintLine6(locArquivo, zzzEncode(locAutenticidade))
            VB6FileMethods.FilePrintLine6(locArquivo, zzzEncode(locData))
            VB6FileMethods.FilePrintLine6(locArquivo, zzzEncode(parDescricao))
            VB6FileMethods.FilePrintLine6(locArquivo, zzzEncode(parBanco))
            VB6FileMethods.FilePrintLine6(locArquivo, zzzEncode(parScript))
            VB6FileMethods.FileClose6(locArquivo)

            If supAmbienteDesktop() Then
                supSMsgBox("O arquivo de script foi gerado com sucesso.", vbInformation)
            Else
                supAbreArquivo(Nothing, locCaminho)
            End If
            Return True
        Catch e As Exception
            If supTrataErro(Err, "") Then Stop
            Return False
        End Try
    End Function

    Friend Function LerArquivoScript(ByVal parCaminho As String, _
                                     ByRef parData As String, _
                                     ByRef parDescricao As String, _
                                     ByRef parBanco As String, _
                                     ByRef parScript As String) As Boolean
        Dim locArquivo As Short
        Dim locAutenticidade As String = ""

        locArquivo = VB6FileMethods.FreeFile6(0)
        ' On any failed read the file is closed inside zzzLeLinha; once all five lines have been
        ' read, it is closed below.
        VB6FileMethods.FileOpen6(locArquivo, parCaminho, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)

        ' Lê a autenticidade
        If Not zzzLeLinha("autenticidade", locArquivo, locAutenticidade) Then
            Return False
        ElseIf Not zzzLeLinha("data de criação", locArquivo, parData) Then
            Return False
        ElseIf Not zzzLeLinha("descrição", locArquivo, parDescricao) Then
            Return False
        ElseIf Not zzzLeLinha("banco de dados", locArquivo, parBanco) Then
            Return False
        ElseIf Not zzzLeLinha("script", locArquivo, parScript) Then
            Return False
        Else

            VB6FileMethods.FileClose6(locArquivo)

            ' Confirma o integridade
            If zzzCalculaCRC(parData & parDescricao & parBanco & parScript) <> locAutenticidade Then
                supSMsgBox("O arquivo é inválido. Ele foi adulterado ou está corrompido.", vbExclamation)
                Return False
            Else
                Return True
            End If
        End If
    End Function

    Public Sub MostraJanela(Optional ByVal mnuMenu As PrilaLio.ISUMenu = Nothing)
        Try
            ' With no registered connection, a default one is added, named after the first two
            ' characters of the system acronym and using glbDataBaseODBC.
            If glfConexoes.Count = 0 Then Call AdicionaConexao(Left(glbGenericas.SiglaSistema, 2), glbDataBaseODBC)
            ' Both values are placed on clrConexoes before supAbreForm runs, so they are already
            ' set when the form's controller shows the window.
            clrConexoes.glfConexoes = Me
            clrConexoes.glfDesenvolvimento = glfDesenvolvimento
            supAbreForm(mnuMenu, Sub() My.Forms.frmConexoes.Controlador.MostraJanela())
        Catch e As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Friend Sub ProcessaArquivoScript(ByVal parMenu As PrilaLio.ISUMenu, _
                                     ByVal parBanco As String, _
                                     ByVal parCaminho As String, _
                                     ByVal parData As String, _
                                     ByVal parDescricao As String, _
                                     ByRef parMensagem As String, _
                                     ByVal parScript As String, _
                                     ByRef parSucesso As Boolean)
        parMensagem = supFormataString("Data de criação: {1}{0}" & _
                                       "Descrição: {2}{0}{0}" & _
                                       "Deseja prosseguir com a execução do script?", _
                                       vbCrLf, _
                                       parData, _
                                       parDescricao)

        ' vbDefaultButton2 makes No the default button, so simply pressing Enter cancels.
        If supFMsgBox(parMensagem, vbQuestion + vbYesNo + vbDefaultButton2, vbNo) = vbNo Then
            supSMsgBox("Operação cancelada.", vbExclamation)
            Exit Sub
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        ' Val turns the connection field into the index: "2" gives 2, and non-numeric text gives
        ' 0.
        parSucesso = zzzExecutaScript(parScript, Val(parBanco))

        ' The log reads "bem-sucedida" or "mal-sucedida" depending on the result, followed by the
        ' file, creation date and description.
        supLogAtualizacao(parMenu,
                          supFormataString("Execução de script {1}-sucedida.{0}" & _
                                           "Arquivo: {2}{0}" & _
                                           "Criação: {3}{0}" & _
                                           "Descrição: {4}",
                                           vbCrLf,
                                           If(parSucesso, "bem", "mal"),
                                           parCaminho,
                                           parData,
                                           parDescricao))

        If parSucesso Then
            supSMsgBox("O script foi executado com sucesso.", vbInformation)
        Else
            supSMsgBox("O script não foi executado corretamente.", vbExclamation)
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
    End Sub

    Private Function zzzCalculaCRC(ByVal parString As String) As String
        Dim locSeguranca As clsSeguranca

        locSeguranca = New clsSeguranca
        ' The signature is an MD5 from clsSeguranca over the text plus a fixed suffix. GravaScript
        ' and LerArquivoScript both rely on it, so changing the suffix makes existing files fail
        ' the check.
        Return locSeguranca.AssinaturaMD5EmString(parString & "CPCETIL")
    End Function

    Private Function zzzEncode(ByVal parString As String) As String
        Dim locCodigo As Short
        Dim locIndice As Integer
        Dim locRetorno As New AutoStringBuilder

        For locIndice = 1 To VB6Methods.Len6(parString)
            ' Each character code is shifted up by 40 and wrapped by subtracting 255: "A" (65)
            ' becomes 105 and code 230 becomes 15. CR (13) and LF (10) become 53 and 50, which
            ' keeps multi-line scripts on one written line.
            locCodigo = Asc(Mid(parString, locIndice, 1)) + 40
            If locCodigo > 255 Then locCodigo = locCodigo - 255
            locRetorno = locRetorno & CStr(VB6VariantMethods.Chr6(locCodigo))
        Next locIndice
        Return locRetorno
    End Function

    Private Function zzzExecutaScript(ByVal parScript As String, ByVal parIndiceConexao As Short) As Boolean
        Dim locArgs As ScriptArgs
        Dim locDatabase As VBLibrary.DAODatabase
        Dim locIndice As Integer
        Dim locScripts() As String
        Dim locSucesso As Boolean

        Try
            ' Moves the container to the row given by the script file's connection field, so that
            ' number must match the row position of the target connection.
            glfConexoes.Index = parIndiceConexao
            locDatabase = CType(glfConexoes.FieldByName("Objeto").AsObject, VBLibrary.DAODatabase)

            ' Se algum módulo no sistema processar o evendo ExecutaScript, confirma o tratamento da solicitação.
            locArgs = New ScriptArgs(parScript, locDatabase)
            ' If a handler sets Tratado, the script counts as executed and nothing else runs here.
            RaiseEvent ExecutaScript(Me, locArgs)
            If locArgs.Tratado Then Return True

            ' O script pode conter mais de uma instrução. Quebra o script em instruções separadas e
            ' executa uma a uma. Cada instrução é separa por uma quebra de linha, enctrada por pipe (|) e
            ' seguida por hífen e sinal de "maior do que" (->).
            locScripts = VB6Methods.Split6(locArgs.Script, "|->", -1, CompareMethod.Binary)

            supBeginTrans()
            ' All statements share one transaction. The loop stops at the first failure and
            ' everything is rolled back; otherwise everything is committed. With three statements
            ' and the second failing, the third never runs.
            For locIndice = 0 To VB6ArrayMethods.UBound6(locScripts, 1)
                locSucesso = supExecutaSQL(locScripts(locIndice), enuExecutaSQL.enuSemLOG, locArgs.Database)
                If Not locSucesso Then Exit For
            Next locIndice

            If locSucesso Then
                supCommitTrans()
            Else
                supRollback()
            End If
            Return locSucesso
        Catch e As Exception
            If supTrataErro(Err, "") Then Stop
            Return False
        End Try
    End Function

    Private Function zzzDecode(ByVal parString As String) As String
        Dim locCodigo As Short
        Dim locIndice As Integer
        Dim locRetorno As New AutoStringBuilder

        For locIndice = 1 To VB6Methods.Len6(parString)
            ' Reverses the shift of zzzEncode: 105 gives 65, and 15 gives -25, which wraps to 230.
            locCodigo = Asc(Mid(parString, locIndice, 1)) - 40
            If locCodigo < 0 Then locCodigo = locCodigo + 255
            locRetorno = locRetorno & CStr(VB6VariantMethods.Chr6(locCodigo))
        Next locIndice
        Return locRetorno
    End Function

    Private Function zzzLeLinha(ByVal parInformacao As String, ByVal parArquivo As Short, ByRef parRetorno As String) As Boolean
        Dim locTexto As String = ""

        ' Running out of lines means the file holds fewer than five values; the file is closed
        ' here so callers only need to return False.
        If VB6FileMethods.EOF6(parArquivo) Then
            supSMsgBox("O arquivo está incompleto.", vbExclamation)
            VB6FileMethods.FileClose6(parArquivo)
            Return False
        End If

        locTexto = VB6FileMethods.FileLineInput6(parArquivo)
        locTexto = Trim(locTexto)
        ' A line that is empty or holds only spaces is treated as missing information for the
        ' named item.
        If locTexto = "" Then
            supSMsgBox("O arquivo é inválido. Não há informações de " & parInformacao & ".", vbExclamation)
            VB6FileMethods.FileClose6(parArquivo)
            Return False
        Else
            parRetorno = zzzDecode(locTexto)
            Return True
        End If
    End Function

    Private Function zzzSelecionarArquivoScript(ByRef parCaminho As String, ByRef locDialogo As clsDialogos) As Boolean
        locDialogo.Filtro = "Arquivos de script (*.scp)|*.scp|Todos os arquivos (*.*)|*.*"
        parCaminho = locDialogo.SelecionaArquivo(0)
        ' An empty path means the dialog was cancelled, which returns False without a message.
        If parCaminho = "" Then
            Return False
        ElseIf VB6Methods.Dir6(parCaminho, FileAttribute.Normal) = "" Then
            supSMsgBox("O arquivo não existe ou foi excluído.", vbExclamation)
            Return False
        ElseIf FileLen(parCaminho) = 0 Then
            supSMsgBox("O arquivo está vazio.", vbExclamation)
            Return False
        Else
            Return True
        End If
    End Function

    Private Function zzzTrataCaracteres(ByVal parString As String) As String
        ' With Latin-1 codes, á (225) and ä (228) would encode to 10 and 13, a line feed and a
        ' carriage return, and would split the encoded line; replacing them keeps each value on
        ' one line.
        parString = Replace(parString, "á", "a")
        parString = Replace(parString, "ä", "a")
        Return parString
    End Function

End Class
