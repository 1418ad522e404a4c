' Shows a modal report for an exception passed in as XML and tells the caller whether the user
' asked to retry. MostraJanela loads the XML into glfXml, clears glfRetentar and shows the form.
' Form_Load then calls zzzMostraDetalhes, which reads the XML, logs the error remotely, builds the
' report text and colors its labels. The buttons copy, email or export that same text, save a
' screenshot, widen the form, or end with a retry or an exit; only the retry path sets
' glfRetentar, which MostraJanela reads after the form closes.
Option Strict Off
Option Explicit On

Imports VBLibrary
Imports PrilaLio

Friend Class frmDetalhesExcecao
    Inherits PrilaLio.SUForm
    Private Declare Function GetDesktopWindow Lib "user32" () As Integer
    Private Declare Function GetWindowDC Lib "user32" (ByVal hWnd As Integer) As Integer
    Private Declare Function CreateCompatibleDC Lib "gdi32" (ByVal hDC As Integer) As Integer

    Private Declare Function CreateCompatibleBitmap Lib "gdi32" (ByVal hDC As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer) As Integer

    Private Declare Function SelectObject Lib "gdi32" (ByVal hDC As Integer, ByVal hObject As Integer) As Integer

    Private Declare Function BitBlt Lib "gdi32" (ByVal hdcDest As Integer, ByVal XDest As Integer, ByVal YDest As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal lScreenDC As Integer, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal dwRop As Integer) As Integer

    Private Declare Function DeleteDC Lib "gdi32" (ByVal hDC As Integer) As Integer
    Private Declare Function ReleaseDC Lib "user32" (ByVal hWnd As Integer, ByVal hDC As Integer) As Integer

    Private Declare Function OleCreatePictureIndirect Lib "olepro32.dll" (ByRef lpPictDesc As PICTDESC, ByRef riid As Integer, ByVal fOwn As Integer, ByRef ipic As Image) As Integer

    Friend Structure PICTDESC
        Public cbSize As Integer
        Public pictType As Integer
        Public hIcon As Integer
        Public hPal As Integer
    End Structure

    ''' <summary>
    ''' Caption given to cmdRetentar outside the IDE; cmdRetentar_Click compares against it to
    ''' choose between exiting and retrying.
    ''' </summary>
    Const BOTAO_ENCERRAR As String = "&Encerrar"

    ''' <summary>
    ''' Size the form takes once cmdDetalhes expands it, also used to re-center it.
    ''' </summary>
    Const ME_HEIGHT As Short = 6120
    Const ME_WIDTH As Short = 6870
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hWnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

    ''' <summary>
    ''' Set only by the retry branch of cmdRetentar_Click and read by MostraJanela after the form
    ''' closes.
    ''' </summary>
    Private glfRetentar As Boolean

    ''' <summary>
    ''' Holds the exception XML from MostraJanela until Form_Load reads it through
    ''' zzzMostraDetalhes.
    ''' </summary>
    Private glfXml As New Xml.XmlDocument

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub

    '= Retorna: 1 = Tentar executar novamente, -1 = Continuar e 0 = Erro de parâmetro.
    Friend Function MostraJanela(ByVal parXML As String) As Short

        ' Cleared first so a retry from an earlier call does not carry over.
        glfRetentar = False
        If glfXml.TryLoadXml(parXML) Then
            ' Show with 1 is relied on to block until the form unloads, so glfRetentar already
            ' holds the user's choice when it is read below.
            Me.Show(1, Nothing)

            If glfRetentar Then
                MostraJanela = 1
            Else
                MostraJanela = -1
            End If
        Else
            ' XML that fails to load returns 0 without showing the form.
            MostraJanela = 0
        End If

    End Function

    Private Sub cmdCopiarParaAreaTransferencia_Click() Handles cmdCopiarParaAreaTransferencia.Click
        VB6Methods.Clipboard6.Clear()
        VB6Methods.Clipboard6.SetText(rtbMensagem.Text, -1)
    End Sub

    Private Sub cmdDetalhes_Click() Handles cmdDetalhes.Click

        ' Gap between the OK and details buttons, kept so the retry button sits the same distance
        ' from OK after the move; with OK.Left 4000, Detalhes.Left 2500 and Width 1200 the gap is
        ' 300.
        Dim distBotoes As Single = cmdOK.Left - cmdDetalhes.Left - cmdDetalhes.Width

        ' OK moves to the right edge of the message box, level with the copy button.
        cmdOK.Left = rtbMensagem.Left + rtbMensagem.Width - cmdOK.Width
        cmdOK.Top = cmdCopiarParaAreaTransferencia.Top

        cmdRetentar.Top = cmdOK.Top
        cmdRetentar.Left = cmdOK.Left - cmdRetentar.Width - distBotoes

        cmdDetalhes.Visible = False

        rtbMensagem.Visible = True
        rtbMensagem.Enabled = True
        supFormHeight(Me, ME_HEIGHT)
        supFormWidth(Me, ME_WIDTH)

        ' Centers with the new constants rather than Me.Height, since the size was just changed.
        Me.Top = (VisualBasic6_Support.Screen6.Height - ME_HEIGHT) / 2
        Me.Left = (VisualBasic6_Support.Screen6.Width - ME_WIDTH) / 2

        cmdOK.SetFocus()

    End Sub

    Private Sub cmdEnviarEmail_Click() Handles cmdEnviarEmail.Click

        Dim URL As String

        ' The body travels inside a URL, so line breaks become %0A.
        URL = Replace(rtbMensagem.Text, vbCrLf, "%0A")
        URL = "Prezado(a) Senhor(a),%0A%0A" + URL
        ' Escaped after the greeting is added so every & in the text is covered; a bare & would
        ' start another mailto field and cut off the body.
        URL = Replace(URL, "&", "%26")

        URL = "mailto:?subject=[TORRAVO] Falha de execução do sistema&body=" & URL
        ShellExecute(Me.hWnd, "Open", URL, "", "", 0)

    End Sub

    Private Sub cmdExportarArquivoTexto_Click() Handles cmdExportarArquivoTexto.Click

        Dim flArquivo As Short

        dlgSalvarComo.DialogTitle = "Exportar para um Arquivo-Texto"
        dlgSalvarComo.Filter = "Arquivos-texto (*.txt)|*.txt"
        dlgSalvarComo.DefaultExt = "txt"
        ' Suggested name is the upper-case system acronym followed by the current date and time,
        ' separated by underscores.
        dlgSalvarComo.FileName = UCase(glbGenericas.SiglaSistema) & "_" & VB6Methods.Format6(Now, "YYYYMMDD", 0, 0) & "_" & VB6Methods.Format6(Now, "HHMMSS", 0, 0) & ".txt"
        dlgSalvarComo.InitDir = CStr(VB6VariantMethods.CurDir6(""))
        dlgSalvarComo.FilterIndex = 1
        ' With CancelError on, pressing Cancel raises error 32755, which the Resume Next block
        ' below catches to leave without writing.
        dlgSalvarComo.CancelError = True
        dlgSalvarComo.Flags = &H8806 ' PROMPTOVERWRITE + NOCHANGDIR
        On Error Resume Next
        dlgSalvarComo.ShowSave()
        If Err.Number = 32755 Then ' O botão Cancelar foi pressionado.
            Exit Sub
        End If
        On Error GoTo 0 ' Restabelece o tratamento normal de erros.

        ' Output mode creates or overwrites the chosen file, which the dialog's overwrite prompt
        ' has already confirmed.
        flArquivo = VB6FileMethods.FreeFile6(0)
        VB6FileMethods.FileOpen6(flArquivo, dlgSalvarComo.FileName, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)

        VB6FileMethods.FilePrintLine6(flArquivo, rtbMensagem.Text)

        VB6FileMethods.FileClose6(flArquivo)

    End Sub

    Private Sub cmdOK_Click() Handles cmdOK.Click

        VB6Methods.Unload6(Me)

    End Sub

    Private Sub cmdRetentar_Click() Handles cmdRetentar.Click

        Dim respMsgBox As Short

        ' The caption tells which mode Form_Load chose: outside the IDE the button exits the
        ' application, inside it the button retries.
        If cmdRetentar.Caption = BOTAO_ENCERRAR Then

            ' vbDefaultButton2 makes No the default answer, so pressing Enter does not end the
            ' application.
            respMsgBox = supFMsgBox("Deseja realmente encerrar a aplicação?", vbYesNo + vbDefaultButton2 + vbQuestion, 7)
            If respMsgBox = vbYes Then
                supEncerraAplicacao()
            End If
        Else
            ' Set before Unload so that MostraJanela returns 1.
            glfRetentar = True
            VB6Methods.Unload6(Me)
        End If

    End Sub

    Private Sub cmdSalvarCapturaTela_Click() Handles cmdSalvarCapturaTela.Click

        PrilaLio.SUMdiForm.SaveScreenshot()

    End Sub

    Private Sub Form_Load() Handles MyBase.Load

        Me.Top = (VisualBasic6_Support.Screen6.Height - Me.Height) / 2
        Me.Left = (VisualBasic6_Support.Screen6.Width - Me.Width) / 2

        supAtribuiIcone(Me)

        ' Only outside the IDE is retry replaced by the exit button.
        If Not supModoIDE() Then
            cmdRetentar.Caption = BOTAO_ENCERRAR
        End If

        ' Must run after the caption change and after MostraJanela has filled glfXml.
        zzzMostraDetalhes()

    End Sub

    ''' <summary>
    ''' Colors only the first match of parTopico, red for section titles and blue for field labels;
    ''' a topic missing from the text is skipped. InStr is 1-based, hence the minus one for
    ''' SelStart.
    ''' </summary>
    Private Sub zzzAjustaTopico(ByVal parTopico As String, Optional ByVal parEhTitulo As Boolean = False)

        If InStr(rtbMensagem.Text, parTopico) > 0 Then
            rtbMensagem.SelStart = InStr(rtbMensagem.Text, parTopico) - 1
            rtbMensagem.SelLength = VB6Methods.Len6(parTopico)
            rtbMensagem.SelColor = If(parEhTitulo, VBLibrary.VBRUN.ColorConstants.vbRed, VBLibrary.VBRUN.ColorConstants.vbBlue)
        End If

    End Sub

    Private Sub zzzMostraDetalhes()

        Dim tmpDescricao As String
        Dim tmpNumero As String
        Dim tmpRotina As String
        Dim tmpDescricaoErro As String
        Dim tmpVersaoSistema As String

        If Not glfXml Is Nothing Then

            ' Each of these nodes must exist, since SelectSingleNode returns Nothing for a missing
            ' path and reading InnerText from it throws; Numero must also convert with CInt below.
            tmpDescricao = Trim(glfXml.SelectSingleNode("/Excecao/Descricao").InnerText)
            tmpNumero = glfXml.SelectSingleNode("/Excecao/Numero").InnerText
            tmpRotina = Trim(glfXml.SelectSingleNode("/Excecao/Rotina").InnerText)
            tmpDescricaoErro = Trim(glfXml.SelectSingleNode("/Excecao/Traducao").InnerText)
            tmpVersaoSistema = supVersaoSistemaFormatada()

            ' A translated text with this marker is reshaped: its header line is dropped, the SQL
            ' and connection labels are indented, and everything from "Nome do Sistema:" on is
            ' cut, since the AMBIENTE section lists that itself.
            If InStr(tmpDescricaoErro, "Descrição do Erro:") > 0 Then
                tmpDescricaoErro = Replace(tmpDescricaoErro, vbLf, vbCrLf)
                tmpDescricaoErro = Replace(tmpDescricaoErro, "Descrição do Erro: " & vbCrLf, "")
                tmpDescricaoErro = Replace(tmpDescricaoErro, "Comando SQL: " & vbCrLf, "  Comando SQL: ")
                tmpDescricaoErro = Replace(tmpDescricaoErro, "String de Conexão:", "  String de Conexão:")
                If InStr(tmpDescricaoErro, "Nome do Sistema:") > 0 Then
                    tmpDescricaoErro = Strings.Left(tmpDescricaoErro, InStr(tmpDescricaoErro, "Nome do Sistema:") - 1)
                End If
            End If

            'log 2017.02 MANTIS 1447
            clsTratamentoErros.LogRemotoErro(CInt(tmpNumero), tmpDescricao, tmpRotina, tmpVersaoSistema)

            ' Sections are built in order EXCEÇÃO, AMBIENTE, CLIENTE, with blank lines between
            ' them; the coloring calls below search for these same labels.
            Dim mMontaString As New clsMontaString

            mMontaString.Adiciona("EXCEÇÃO", vbCrLf)
            mMontaString.Adiciona("Data e Hora: " & Now, vbCrLf)
            mMontaString.Adiciona("Número: " & glfXml.SelectSingleNode("/Excecao/Numero").InnerText, vbCrLf)
            mMontaString.Adiciona("Descrição: " & tmpDescricaoErro, vbCrLf)
            ' The raw description is added only when no translation exists and the
            ' ExibeErroOriginal property allows it.
            If tmpDescricaoErro = "Não há descrição disponível para este erro." AndAlso supRetornaPropriedade("ExibeErroOriginal", True) Then
                mMontaString.Adiciona("Descrição Original: " & tmpDescricao, vbCrLf)
            End If
            If tmpRotina <> "" Then
                mMontaString.Adiciona("Rotina: " & tmpRotina, vbCrLf)
            End If
            mMontaString.Adiciona(vbCrLf, "")

            mMontaString.Adiciona("AMBIENTE", vbCrLf)
            mMontaString.Adiciona("Executável: " & glbObjetoApp.EXEName, vbCrLf)
            mMontaString.Adiciona("Nome do Sistema: " & glbGenericas.NomeSistema, vbCrLf)
            mMontaString.Adiciona("Versão do Sistema: " & tmpVersaoSistema, vbCrLf)
            mMontaString.Adiciona("Versão da Dorsabex: " & glbGenericas.VersaoRotinas, vbCrLf)
            mMontaString.Adiciona("Usuário do Sistema: " & glbnmUsuario, vbCrLf)
            mMontaString.Adiciona("Nome do Computador: " & zzzNomeComputador(), vbCrLf)
            mMontaString.Adiciona("Usuário do Computador: " & supUsuarioComputador(), vbCrLf)
            mMontaString.Adiciona("Sistema Operacional: " & zzzSistemaOperacional(), vbCrLf)
            mMontaString.Adiciona(vbCrLf, "")

            mMontaString.Adiciona("CLIENTE", vbCrLf)
            mMontaString.Adiciona("Nome: " & glbGenericas.NomeCliente, vbCrLf)
            mMontaString.Adiciona("Número de Série: " & glbGenericas.NumeroSerieCopia, vbCrLf)

            rtbMensagem.Text = mMontaString.Texto

            zzzAjustaTopico("EXCEÇÃO", True)
            zzzAjustaTopico("Data e Hora:")
            zzzAjustaTopico("Número:")
            zzzAjustaTopico("Descrição:")
            zzzAjustaTopico("Descrição Original:")
            zzzAjustaTopico("Rotina:")

            zzzAjustaTopico("AMBIENTE", True)
            zzzAjustaTopico("Executável:")
            zzzAjustaTopico("Nome do Sistema:")
            zzzAjustaTopico("Versão do Sistema:")
            zzzAjustaTopico("Versão da Dorsabex:")
            zzzAjustaTopico("Usuário do Sistema:")
            zzzAjustaTopico("Nome do Computador:")
            zzzAjustaTopico("Usuário do Computador:")
            zzzAjustaTopico("Sistema Operacional:")
            ' These two labels come only from a reshaped translated description; when absent they
            ' are skipped.
            zzzAjustaTopico("Comando SQL:")
            zzzAjustaTopico("String de Conexão:")

            zzzAjustaTopico("CLIENTE", True)
            zzzAjustaTopico("Nome:")
            zzzAjustaTopico("Número de Série:")

            ' Clears the last coloring selection so the text opens at the top with nothing
            ' highlighted.
            rtbMensagem.SelStart = 0
            rtbMensagem.SelLength = 0
        End If

    End Sub

    Private Function zzzNomeComputador() As String

        'obtem o nome do computador
        Dim sNome As String = Space(255)
        ' Passed as the buffer capacity, matching the 255 spaces allocated above.
        Dim lLen As Integer
        lLen = 255
        GetComputerName(sNome, lLen)
        sNome = Trim(sNome)
        'remove o nulo
        zzzNomeComputador = Strings.Left(sNome, VB6Methods.Len6(sNome) - 1)

    End Function

    Private Function zzzSistemaOperacional() As String
        Dim osinfo As OSVERSIONINFOEX

        osinfo = New OSVERSIONINFOEX(True)
        ' Kept for any version the cases below do not match, such as major versions above 6 or 6.2
        ' and later.
        zzzSistemaOperacional = "8/8.1/2012/10"

        ' The size field must hold the structure length before GetVersionEx fills it.
        osinfo.dwOSVersionInfoSize = VB6Methods.Len6(osinfo)
        GetVersionEx(osinfo)
        With osinfo
            Select Case .dwMajorVersion
                Case 5
                    Select Case .dwMinorVersion
                        Case 0 : zzzSistemaOperacional = "2000"
                        Case 1 : zzzSistemaOperacional = "XP"
                        Case 2 : zzzSistemaOperacional = "2003"
                    End Select
                Case 6
                    Select Case .dwMinorVersion
                        ' The product type tells the desktop and server editions apart, since both
                        ' share the same version numbers.
                        Case 0 : zzzSistemaOperacional = If(.wProductType = VER_NT_WORKSTATION, "Vista", "2008")
                        Case 1 : zzzSistemaOperacional = If(.wProductType = VER_NT_WORKSTATION, "7", "2008 R2")
                    End Select
            End Select
        End With
        ' Major 6, minor 1 on a workstation gives "Windows 7 Versão 6.1" followed by the build
        ' number in parentheses.
        zzzSistemaOperacional = "Windows " & zzzSistemaOperacional & " Versão " & osinfo.dwMajorVersion & "." & osinfo.dwMinorVersion
        zzzSistemaOperacional = zzzSistemaOperacional & " (" & osinfo.dwBuildNumber & ")"

    End Function

End Class
