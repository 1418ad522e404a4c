' Lets the user pick a licence file, checks its content, shows the values it carries and, on save,
' stores it and reloads the licence globals from Parametros. The first Form_Paint fills the fields
' from the Parametros row through zzzCarregaCamposTelaBancoDados. Choosing a file, leaving the
' path field and saving all go through zzzCarregaCamposTelaArquivoLic, which calls zzzValida to
' read and verify the file. sbbButtonBar_Grava then compares the file's serial with
' glfParametrosBanco, may ask for a token authorization, passes glfParametrosArquivoLic to
' glfSeguranca.GravaLicenca and calls zzzAtribuiValores. glfParametrosArquivoLic is the state
' shared by validation, display and saving.
Imports VBLibrary

Public Class clrLicencaUsoChavePublica
    Inherits SUControlador

    'variáveis globais a tipo de form ou subform
    Private glfClicouGrava As Boolean
    ''' <summary>
    ''' Set by Form_Load and cleared on the first Form_Paint, so the initial load and the offer to
    ''' use an existing file run once per form load.
    ''' </summary>
    Private glfPrimeiraVez As Short
    Private glfRequerLicencaModulos As Boolean

    ''' <summary>
    ''' Result of the Parametros query; its EOF tells Grava whether a licence is already installed,
    ''' and its nrSerie is compared with the file's serial.
    ''' </summary>
    Private glfParametrosBanco As clsContainer
    ''' <summary>
    ''' Passed to glfSeguranca.VerificaChavePublicaValida and afterwards read for the keys Serie,
    ''' Cliente, Usuarios and Expiracao; Grava adds CaminhoLIC before saving, and
    ''' zzzCarregaCamposTelaBancoDados empties it.
    ''' </summary>
    Private glfParametrosArquivoLic As New VB6Dictionary
    Private glfSeguranca As New clsSeguranca

    ''' <summary>
    ''' True only after a save that reached the end of Grava; Limpa resets it to False.
    ''' </summary>
    Public ReadOnly Property ClicouGrava() As Boolean
        Get
            Return glfClicouGrava
        End Get
    End Property

    Public Property RequerLicencaModulos() As Boolean
        Get
            Return glfRequerLicencaModulos
        End Get
        Set(ByVal Value As Boolean)
            glfRequerLicencaModulos = Value
        End Set
    End Property

    Public Sub Form_Load()
        glfPrimeiraVez = True
    End Sub

    Public Sub Form_Paint()
        Try
            ' First paint only: fields are loaded from the database, then a stored local path to
            ' an existing, non-empty file is offered for use.
            If glfPrimeiraVez = True Then
                glfPrimeiraVez = False
                Call sbbButtonBar_Limpa()
                Call supVoltaCampo(mskArquivoLicenca)
                ' Paths starting with \\ (network shares) get no prompt.
                If Left(mskArquivoLicenca.Text, 2) <> "\\" Then
                    If supCampoPreenchido(mskArquivoLicenca) Then
                        'está preenchido, então verifica se existe
                        If supArquivoExiste(mskArquivoLicenca.Text) Then
                            'arquivo existe, então verifica se está ok
                            If FileLen(mskArquivoLicenca.Text) > 0 Then
                                ' Answering No keeps the values loaded from the database.
                                If glbGenericas.EmiteQuestionamento("Um arquivo de licença foi encontrado no caminho especificado. Deseja utilizar esse arquivo?", vbYesNo) = vbYes Then
                                    mskArquivoLicenca.Text = mskArquivoLicenca.Text
                                    Call zzzCarregaCamposTelaArquivoLic()
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch e As Exception
            ' supTrataErro decides whether to break into the debugger with Stop; most handlers in
            ' this class use the same pattern.
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Public Sub Form_Unload(ByRef Cancel As Short)
        Try
            ' A form tagged "Hide" is kept alive by cancelling its unload.
            If Form.Tag = "Hide" Then
                Cancel = True
            End If
        Catch e As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' The dialog starts in the folder of the current path, or in the application path when the
    ''' field is empty, a network path or a missing folder; the chosen file is then loaded and
    ''' validated.
    ''' </summary>
    Public Sub mskArquivoLicenca_ButtonClick()
        Dim wpfUltimoPath As String = ""
        Dim wpfCurDir As String = ""

        On Error GoTo Trata_Erro

        wpfUltimoPath = Trim(mskArquivoLicenca.Text)
        If Left(wpfUltimoPath, 2) = "\\" Then wpfUltimoPath = ""
        If wpfUltimoPath <> "" Then
            ' Keeps everything up to and including the last backslash, e.g. C:\Lic\123.lic gives
            ' C:\Lic\.
            wpfUltimoPath = Left(mskArquivoLicenca.Text, InStrRev(mskArquivoLicenca.Text, "\"))
            If supDiretorioExiste(wpfUltimoPath) = False Then wpfUltimoPath = ""
        End If
        If wpfUltimoPath = "" Then
            wpfUltimoPath = glbObjetoApp.Path
        End If

        With dlgNomeArquivo
            .CancelError = True
            .DialogTitle = "Caminho do arquivo de licença de uso"
            .Filter = "Arquivos de licença (*.lic)|*.lic|Todos os arquivos (*.*)|*.*"
            .Flags = 2048 Or 4
            .InitDir = wpfUltimoPath
            ' With a serial on screen, the suggested name is its formatted text plus .lic.
            If Trim(mskNrSerie.Text) <> "" Then
                .FileName = mskNrSerie.FormattedText & ".lic"
            End If
        End With

        ' CancelError makes cancelling the dialog raise an error; under Resume Next any error from
        ' ShowOpen leaves the sub with the field unchanged.
        On Error Resume Next
        ' The working directory is saved before the dialog and restored after a successful pick,
        ' taking the first two characters (e.g. C:) as the drive.
        wpfCurDir = VB6VariantMethods.CurDir6("")
        dlgNomeArquivo.ShowOpen()
        If Err.Number <> 0 Then
            Exit Sub
        End If
        ChDrive(Left(wpfCurDir, 2))
        ChDir(wpfCurDir)

        On Error GoTo Trata_Erro

        mskArquivoLicenca.Text = dlgNomeArquivo.FileName
        Call zzzCarregaCamposTelaArquivoLic()
        Exit Sub

Trata_Erro:
        ' Error 52 sets the application path and retries the failing statement with Resume.
        If Err.Number = 52 Then wpfUltimoPath = supCaminhoAplicacao() : Resume
        If supTrataErro(Err, "") Then Stop
    End Sub

    Public Sub mskArquivoLicenca_Leave()
        Try
            ' Loads only when the field passes mask validation and is filled; an unusable file
            ' shows its message from zzzValida.
            If Not supValidaCampo(mskArquivoLicenca) Then Exit Sub
            If Not supCampoPreenchido(mskArquivoLicenca) Then Exit Sub
            Call zzzCarregaCamposTelaArquivoLic()
        Catch e As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Public Sub sbbButtonBar_Grava()
        Dim wpfTrocaLicenca As Boolean
        Dim wpfTrocaLicencaMsg As String
        Dim wpfAmbienteDesktop As Boolean

        Try
            ' Saving re-reads and re-validates the file, so a file changed on disk since it was
            ' chosen is checked again.
            If Not zzzCarregaCamposTelaArquivoLic() Then Exit Sub
            wpfAmbienteDesktop = supAmbienteDesktop()
            wpfTrocaLicenca = False
            ' Outside the desktop environment, every question below starts with the warning that
            ' the user will be logged out.
            wpfTrocaLicencaMsg = If(wpfAmbienteDesktop, String.Empty, "<strong>Atenção!</strong> Você será desconectado e precisará logar novamente. ")
            ' With a Parametros row, a different serial needs confirmation and counts as a licence
            ' change, while the same serial needs confirmation only outside desktop; with no row
            ' it is a first install, also a licence change.
            If glfParametrosBanco.EOF = False Then
                If glfParametrosArquivoLic.Item("Serie") <> glfParametrosBanco.Fields("nrSerie").AsString Then
                    If glbGenericas.EmiteQuestionamento("O número de série no arquivo de licença de uso informado é diferente do já instalado no sistema (você pode estar utilizando um arquivo incorreto)." & vbNewLine & wpfTrocaLicencaMsg & "Deseja continuar?", vbYesNo) = vbNo Then Call supVoltaCampo(mskArquivoLicenca) : Exit Sub
                    wpfTrocaLicenca = True
                Else
                    If wpfAmbienteDesktop = False Then
                        If glbGenericas.EmiteQuestionamento(wpfTrocaLicencaMsg & "Deseja continuar?", vbYesNo) = vbNo Then
                            Exit Sub
                        End If
                    End If
                End If
            Else
                wpfTrocaLicenca = True
            End If
            ' A licence change needs a "TrocaLicenca" token authorization unless
            ' supDominioJalbeniaOuDesenvolvimento returns True.
            If wpfTrocaLicenca Then
                If supDominioJalbeniaOuDesenvolvimento() = False Then
                    If supVerificaAutorizacaoToken("TrocaLicenca", "", CStr(glfParametrosArquivoLic.Item("Serie")), True) = False Then
                        Call supVoltaCampo(mskArquivoLicenca)
                        Exit Sub
                    End If
                End If
            End If

            ' The chosen path is saved together with the licence data.
            glfParametrosArquivoLic.Item("CaminhoLIC") = mskArquivoLicenca.Text

            ' Hourglass and progress are undone in Finally, also after the early exit when
            ' GravaLicenca fails.
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
            Call supMostraProgresso("Salvando as informações", "Aguarde")
            ' DoEvents lets the progress message paint before the save runs.
            VB6Methods.DoEvents6()

            If glfSeguranca.GravaLicenca(glfParametrosArquivoLic) = False Then Exit Sub

            ' After the save, the globals are reloaded from Parametros so the running session uses
            ' the new licence.
            Call zzzAtribuiValores()

            sbbButtonBar.Buttons.Item("Grava").Enabled = False

            Call supFechaForm(Form)
            ' Callers read ClicouGrava to learn that the licence was saved.
            glfClicouGrava = True

            ' Outside desktop the application is ended, matching the logout warning shown before.
            If wpfAmbienteDesktop = False Then
                Call supEncerraAplicacao()
            End If
        Catch e As Exception
            If supTrataErro(Err, "") Then Stop
        Finally
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Call supEscondeProgresso()
        End Try
    End Sub
    ''' <summary>
    ''' Resets ClicouGrava, reloads the installed licence values and puts focus back on the path
    ''' field.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try
            glfClicouGrava = False
            Call zzzCarregaCamposTelaBancoDados()
            Call supVoltaCampo(mskArquivoLicenca)
        Catch e As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Clears the dictionary and fields, then loads the Parametros row; the path field is filled
    ''' only in the desktop environment: empty with no serial, otherwise dsCaminhoLIC or, when that
    ''' is blank, the serial's .lic file in the application path.
    ''' </summary>
    Private Sub zzzCarregaCamposTelaBancoDados()
        Try
            glfParametrosArquivoLic.RemoveAll()

            mskNrSerie.Clear()
            mskNmPrefeitura.Clear()
            mskNrUsuarios.Clear()
            mskDtExpiracao.Clear()
            mskArquivoLicenca.Clear()

            glfParametrosBanco = New clsContainer
            ' If the query fails, the fields stay cleared.
            If Not xxxConsulta_Parametros(glfParametrosBanco) Then
                Exit Sub
            End If

            If Not glfParametrosBanco.EOF Then
                mskNrSerie.Text = glfParametrosBanco.Fields("nrSerie").AsString
                mskNmPrefeitura.Text = glfParametrosBanco.Fields("nmPrefeitura").AsString
                ' Three digits with leading zeros, e.g. 5 becomes 005.
                mskNrUsuarios.Text = VB6Methods.Format6(glfParametrosBanco.Fields("nrUsuarios").AsInteger, "000", 0, 0)
                mskDtExpiracao.Text = VB6Methods.Format6(glfParametrosBanco.Fields("dtExpiracao").AsDate, "DD/MM/YYYY", 0, 0)

                If supAmbienteDesktop() = True Then
                    If glfParametrosBanco.Fields("nrSerie").TrimString = "" Then
                        mskArquivoLicenca.Text = ""
                    Else
                        If glfParametrosBanco.Fields("dsCaminhoLIC").TrimString = "" Then
                            'Essa rotina é executada somente para os casos em que não há o campo dsCaminhoLIC
                            mskArquivoLicenca.Text = supPathCombine(supAppPath(), String.Format("{0}.lic", glfParametrosBanco.Fields("nrSerie").AsString))

                        Else
                            mskArquivoLicenca.Text = glfParametrosBanco.Fields("dsCaminhoLIC").AsString
                        End If
                    End If
                End If
            End If

        Catch e As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub
    ''' <summary>
    ''' Returns False and leaves the fields untouched when zzzValida fails; Grava relies on this
    ''' False to stop before saving.
    ''' </summary>
    Private Function zzzCarregaCamposTelaArquivoLic() As Boolean
        If zzzValida() = False Then
            Return False
        Else
            mskNrSerie.Text = CStr(glfParametrosArquivoLic.Item("Serie"))
            mskNmPrefeitura.Text = glfParametrosArquivoLic.Item("Cliente")
            mskNrUsuarios.Text = glfParametrosArquivoLic.Item("Usuarios")
            mskDtExpiracao.Text = glfParametrosArquivoLic.Item("Expiracao")
            Return True
        End If
    End Function

    ''' <summary>
    ''' Checks that the field is filled and that the file exists and is not empty, then reads the
    ''' whole file as one string and has glfSeguranca verify it, then rejects an expired licence;
    ''' each failure shows a message, returns focus to the path field and returns False.
    ''' </summary>
    Private Function zzzValida() As Boolean
        Dim wpfFile As Integer
        Dim wpfChavePublicaArquivoLic As String = ""

        Try
            If Not supCampoPreenchido(mskArquivoLicenca) Then
                Call supSMsgBox("O campo arquivo de licença está vazio.", MsgBoxStyle.Exclamation)
                Call supVoltaCampo(mskArquivoLicenca)
                Return False
            ElseIf Not supArquivoExiste(mskArquivoLicenca.Text) Then
                Call supSMsgBox("O arquivo de licença não foi encontrado.", MsgBoxStyle.Exclamation)
                Call supVoltaCampo(mskArquivoLicenca)
                Return False
            ElseIf FileLen(mskArquivoLicenca.Text) <= 0 Then
                Call supSMsgBox("O arquivo de licença está vazio.", MsgBoxStyle.Exclamation)
                Call supVoltaCampo(mskArquivoLicenca)
                Return False
            ElseIf Not supArquivoExiste(mskArquivoLicenca.Text) Then
                Call supSMsgBox("O arquivo de licença não foi encontrado.", MsgBoxStyle.Exclamation)
                Call supVoltaCampo(mskArquivoLicenca)
                Return False
            Else
                wpfFile = VB6FileMethods.FreeFile6(0)
                VB6FileMethods.FileOpen6(wpfFile, mskArquivoLicenca.Text, OpenMode.Binary, OpenAccess.Default, OpenShare.Default, -1)
                ' The buffer is sized to the file length, so FileGet reads the whole file.
                wpfChavePublicaArquivoLic = Space(VB6FileMethods.LOF6(wpfFile))
                VB6FileMethods.FileGet6(wpfFile, wpfChavePublicaArquivoLic, -1, Nothing)
                VB6FileMethods.FileClose6(wpfFile)
                ' Line breaks are removed, so the key is verified as one unbroken string.
                wpfChavePublicaArquivoLic = Replace(wpfChavePublicaArquivoLic, vbCr, "")
                wpfChavePublicaArquivoLic = Replace(wpfChavePublicaArquivoLic, vbLf, "")

                If glfSeguranca.VerificaChavePublicaValida(wpfChavePublicaArquivoLic, glfParametrosArquivoLic) = False Then
                    Call supSMsgBox("O arquivo de licença é inválido.", MsgBoxStyle.Exclamation)
                    Call supVoltaCampo(mskArquivoLicenca)
                    Return False
                End If

                ' Days from expiry to today; a positive value means expiry is before today, e.g.
                ' expiry yesterday gives 1 and fails, while expiry today gives 0 and passes.
                If VB6VariantMethods.DateDiff6("d", glfParametrosArquivoLic.Item("Expiracao"), Today, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 Then
                    Call supSMsgBox("A data de expiração do arquivo de licença selecionado está vencida.", MsgBoxStyle.Exclamation)
                    Call supVoltaCampo(mskArquivoLicenca)
                    Return False
                End If

                Return True
            End If

        Catch e As Exception
            If supTrataErro(Err, "") Then Stop
            ' Any error makes validation fail, so callers stop.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills parRetorno with the Parametros columns shown on screen and returns LoadFromSQL's
    ''' result, which callers use as a success flag.
    ''' </summary>
    Friend Function xxxConsulta_Parametros(ByVal parRetorno As clsContainer)
        Dim wpfSQL As String = "SELECT nrSerie, nmPrefeitura, nrUsuarios, dtExpiracao, dsCaminhoLIC FROM Parametros"
        Return parRetorno.LoadFromSQL(wpfSQL, Nothing, 512, False)
    End Function

    ''' <summary>
    ''' Refreshes glbGenericas (client name, licensed users, owning company) and glbNumeroSerieCopia
    ''' from the Parametros row.
    ''' </summary>
    Private Sub zzzAtribuiValores()
        Dim wp_EmpresaProprietaria As Short
        Dim wp_ParametroInicializacao As Boolean

        Dim wpfRs As DAORecordset

        Try
            ' /EMPRESA: on the command line overrides the stored company: /EMPRESA:0 gives 0 and
            ' any other value after the colon gives 1, e.g. /empresa:2 gives 1; without it,
            ' idEmpresaProprietaria from the table is used.
            If InStr(UCase(glbVbCommand), "/EMPRESA:") > 0 Then
                wp_ParametroInicializacao = True
                wp_EmpresaProprietaria = CShort(If(InStr(UCase(glbVbCommand), "/EMPRESA:0") > 0, 0, 1))
            End If

            If supConsultaSQL("SELECT nmPrefeitura, nrSerie, nrUsuarios, idEmpresaProprietaria FROM Parametros", 512, Nothing, wpfRs) Then
                If wpfRs.EOF = False Then
                    glbGenericas.NomeCliente = wpfRs("nmPrefeitura").Value & ""
                    glbGenericas.NumeroUsuariosLicenciados = wpfRs("NrUsuarios").Value
                    glbGenericas.EmpresaProprietaria = If(wp_ParametroInicializacao, wp_EmpresaProprietaria, wpfRs("idEmpresaProprietaria").Value)
                    glbNumeroSerieCopia = wpfRs("nrSerie").Value & ""
                End If
                wpfRs.Close()
            End If
        Catch
            ' Errors here only show a message; the save itself has already completed.
            glbInstanciaTratamentoErros.EmiteMensagemErro(Err.Number)
        End Try
    End Sub

    Public Sub New(ByVal parForm As PrilaLio.ISUForm)
        MyBase.New(parForm)
    End Sub

    Public Property sbbButtonBar() As PrilaLio.ISUButtonBar
    Public Property mskNmPrefeitura() As PrilaLio.ISUMask
    Public Property mskNrSerie() As PrilaLio.ISUMask
    Public Property mskNrUsuarios() As PrilaLio.ISUMask
    Public Property mskDtExpiracao() As PrilaLio.ISUMask
    Public Property mskArquivoLicenca() As PrilaLio.ISUMask
    Public Property dlgNomeArquivo() As PrilaLio.SUCommonDialog
End Class
