' Lets the user choose the folder holding the fixed-name file TabAcess.txt, checks the typed path
' when the field loses focus, and runs the import through funImportaTabelasAcessoriasAR with
' glbDataBaseODBC. Form_Load applies permissions, centers the form, fills the default path and
' then closes the form again if glbRetornoAR is false. Both the custom "Importa" button and the
' standard Grava event end in sbbButtonBar_Grava, so every import passes the same permission and
' authorization checks.
Imports VB = Microsoft.VisualBasic
Imports PrilaLio
Imports LannoLia.modSUFORMS
Imports System.Data.SqlClient
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUOBJETO
Imports LannoLia.modSUSQL
Imports LannoLia.modSUMSGS
Imports LannoLia.modSUMENU
Imports LannoLia.modSUDDE
Imports System.Data.Odbc
Friend Class frmImportaTabelasAcessorias

    '----------------------------------------------------------------------------------------------------------

    Private Sub subLimpaForm()
        '-----------------------------------------------------------------------------------
        '   Grava propriedades default no form
        '-----------------------------------------------------------------------------------

        ' Limpa o control SUObjTela obedecendo as propriedades default do cadastro
        txtCaminhoArqImportacao.Text = VisualBasic6_Support.App6.Path & If(VB.Right(VisualBasic6_Support.App6.Path, 1) = "\", "", "\") & "TabAcess.txt"

        ' The button's enabled state comes from supPermiteGravacao with its last argument False.
        ' sbbButtonBar_Grava repeats the call with True before importing.
        sbbButtonBar.ButtonEnabled("Importa") = supPermiteGravacao(Me, False, False)

    End Sub

    '----------------------------------------------------------------------------------------------------------

    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        '-----------------------------------------------------------------------------------
        '   Verifica se foi selecionado um dos botões da ButtonBar que não os 
        '   padrões do OBJTela.
        '-----------------------------------------------------------------------------------

        Try

            ' Only "Importa" is handled here. Any other custom event name falls through and does
            ' nothing.
            Select Case parEvento

                Case "Importa"
                    ' Routing to the Grava handler means the import uses the same checks and error
                    ' handling as the standard save button.
                    sbbButtonBar_Grava()

            End Select

        Catch e As Exception
            ' sbbButtonBar_Grava has its own On Error handler, so this Catch sees only exceptions
            ' that escape it.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    '----------------------------------------------------------------------------------------------------------

    Private Sub txtCaminhoArqImportacao_ClickButton() Handles txtCaminhoArqImportacao.ButtonClick
        '-----------------------------------------------------------------------------------
        '   Procura o Nome do Arquivo
        '-----------------------------------------------------------------------------------

        ' Apresenta form para escolha do Nome do Arquivo
        VBLibrary.VB6Methods.Load6(frmCaminhoArquivo)
        frmCaminhoArquivo.filArquivo.Pattern = "TabAcess.txt"
        frmCaminhoArquivo.Caption = "Localização do arquivo de tabelas acessórias"
        frmCaminhoArquivo.lblArquivo.Enabled = False
        frmCaminhoArquivo.filArquivo.Enabled = False
        frmCaminhoArquivo.lblNmArquivo.Caption = "TabAcess.txt"
        ' Shown modally, so the lines below run only after the dialog closes.
        frmCaminhoArquivo.Show(vbModal, Nothing)

        ' OK is recognized by the dialog's active control at close. Any other way of closing
        ' leaves the current path untouched.
        If frmCaminhoArquivo.ActiveControl Is frmCaminhoArquivo.cmdOK Then
            ' The chosen directory is joined to a backslash and the fixed file name. The name
            ' check in the Leave handler still runs when focus is returned to the field.
            txtCaminhoArqImportacao.Text = Trim(frmCaminhoArquivo.dirDiretorio.Path) & "\TabAcess.txt"
            supVoltaCampo(txtCaminhoArqImportacao)
        End If

        ' The dialog is unloaded whether or not OK was chosen.
        VBLibrary.VB6Methods.Unload6(frmCaminhoArquivo)

    End Sub

    '----------------------------------------------------------------------------------------------------------

    Public Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        '-----------------------------------------------------------------------------------
        '   Processa o Grava
        '-----------------------------------------------------------------------------------

        ' Trata Err
        On Error GoTo trataerro

        ' The third argument is True here, unlike the False used when enabling the button in
        ' subLimpaForm.
        If Not supPermiteGravacao(Me, False, True) Then Exit Sub

        ' Verifica se o Usuário logado possui permissão para executar esta opção
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then Exit Sub

        MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        ' The confirmation appears only when the import returns True. A False result shows nothing
        ' from this form.
        If funImportaTabelasAcessoriasAR(Me, glbDataBaseODBC, txtCaminhoArqImportacao.Text) Then
            supSMsgBox("Importação de Tabelas Acessórias finalizada!", 48)
        End If

        MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Exit Sub

        ' Trata Err
trataerro:
        ' Outcome 1 retries the failing statement with Resume. Outcome 2 calls supLimpaForm and
        ' resets the screen cursor. Any other value falls through to the cursor reset.
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me) : VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        End Select
        MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

    End Sub

    '----------------------------------------------------------------------------------------------------------

    Public Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        '-----------------------------------------------------------------------------------
        '   Processa o botão Limpa
        '-----------------------------------------------------------------------------------

        subLimpaForm()

    End Sub

    '----------------------------------------------------------------------------------------------------------

    Public Sub Form_Load()
        '-----------------------------------------------------------------------------------
        '   Inicação do Form
        '-----------------------------------------------------------------------------------

        ' Trata Err
        On Error GoTo trataerro

        ' The screen-wide cursor is used here, while the import uses the form's own MousePointer.
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        ' Coloca o HelpContextID do objeto em todos os objetos
        subPoeHelpContexIdObjetos(Me)

        ' Exibe os botões de acordo com a permissão concedida ao usuário
        supAtribuiPermissaoBotoes(Me)

        ' Trona todos os label transparente para visualizar o Image do form
        supTornaLabelTransparente(Me)

        ' The form is centered in the MDI parent's client area. For example, ScaleHeight 6000 and
        ' Height 3000 give Top = 3000 - 1500 = 1500.
        Me.Top = (mdiPrincipal.ScaleHeight / 2 - Me.Height / 2)
        Me.Left = (mdiPrincipal.ScaleWidth / 2 - Me.Width / 2)

        'Inicialização de Form
        subLimpaForm()

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        ' DoEvents lets pending UI work run before the return check below may show a message and
        ' unload the form.
        VBLibrary.VB6Methods.DoEvents6()

        ' When glbRetornoAR is false, the form is unloaded right after initialization, so no
        ' import can be started from it.
        If Not glbRetornoAR Then
            subExibeMensagemSemRetornoAR()
            VBLibrary.VB6Methods.Unload6(Me)
        End If

        Exit Sub

        ' Trata Err
trataerro:

        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me) : VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        End Select

    End Sub

    '----------------------------------------------------------------------------------------------------------

    Private Sub Form_Unload(ByRef Cancel As Short)

    End Sub

    '----------------------------------------------------------------------------------------------------------

    Private Sub txtCaminhoArqImportacao_Enter() Handles txtCaminhoArqImportacao.Enter

        ' The default is filled only when the field is blank, so a path the user already entered
        ' is kept.
        If Trim(txtCaminhoArqImportacao.Text) = "" Then
            txtCaminhoArqImportacao.Text = VisualBasic6_Support.App6.Path & If(VB.Right(VisualBasic6_Support.App6.Path, 1) = "\", "", "\") & "TabAcess.txt"
        End If

    End Sub

    '----------------------------------------------------------------------------------------------------------

    Private Sub txtCaminhoArqImportacao_Leave() Handles txtCaminhoArqImportacao.Leave
        ' Trata Err
        On Error GoTo trataerro

        Dim sNome As String = ""

        ' Leaves quietly when the generic validation fails or the field is empty, skipping the
        ' file-name checks.
        If Not supValidaCampo(txtCaminhoArqImportacao) Then Exit Sub
        If Not supCampoPreenchido(txtCaminhoArqImportacao) Then Exit Sub

        txtCaminhoArqImportacao.Text = Trim(txtCaminhoArqImportacao.Text)

        ' "TabAcess.txt" is exactly 12 characters, so only the tail of the path is compared. A
        ' text shorter than that, such as "a.txt" with 5 characters, fails the length test.
        sNome = VB.Right(txtCaminhoArqImportacao.Text, 12)

        If VBLibrary.VB6Methods.Len6(sNome) <> 12 Then
            supSMsgBox("O Nome do Arquivo deve conter 12 caracteres. Tente Novamente!", 48)
            supVoltaCampo(txtCaminhoArqImportacao)
            Exit Sub
        End If

        ' The comparison is done in upper case, so "tabacess.TXT" is accepted.
        If UCase(sNome) <> "TABACESS.TXT" Then
            supSMsgBox("O Nome do Arquivo é Inválido. Tente Novamente!", 48)
            supVoltaCampo(txtCaminhoArqImportacao)
            Exit Sub
        End If

        ' Trata Err
        On Error Resume Next
        ' Under Resume Next, a Dir failure leaves the result empty with Err set. An empty result
        ' with no error means the file was not found.
        If VBLibrary.VB6Methods.Dir6(txtCaminhoArqImportacao.Text, FileAttribute.Normal) = "" Then
            ' Runtime errors 68 (device unavailable) and 76 (path not found) get their own
            ' message. Everything else, including a plain missing file, gets the generic one.
            If Err.Number = 68 Or Err.Number = 76 Then
                supSMsgBox("O caminho não está disponível!", 48)
            Else
                supSMsgBox("A Localização indicada é inválida. Tente Novamente!", 48)
            End If
            ' Every rejected path sends focus back to the field so the user can correct it.
            supVoltaCampo(txtCaminhoArqImportacao)
            Exit Sub
        End If

        ' Trata Err
        On Error GoTo trataerro

        Exit Sub

        ' Trata Err
trataerro:
        ' This uses the same outcome handling as the other handlers, but the form cursor is not
        ' reset afterwards.
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me) : VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        End Select

    End Sub

End Class
