' Drives one modal form used in two modes: an about window and a what's-new window. The about mode
' lists company details, support component versions, the database server version and earlier
' system versions. The what's-new mode imports release notes from an XML file into SU_Novidade,
' shows the current user's notes, and records them as seen once the user confirms. Both shared
' entry points get a controller from supInicializaFormModal, fill rtbVersoes through zzzImprime
' and then open the form modally. The glfFrmSobre flag set before opening tells Form_Load which
' layout to use, and cmdEntendi's Tag decides what that button does.
Option Strict Off
Option Explicit On

Imports PrilaLio
Imports VBLibrary
Imports VBLibrary.VB6Methods

Public Class clrSobre
	Inherits SUControlador

    ''' <summary>
    ''' Marker that MostraJanelaSobre stores in cmdEntendi.Tag; cmdEntendi_Click compares against it
    ''' to choose between opening the terms of use and acknowledging the notes.
    ''' </summary>
    Private Const TERMOS_USO As String = "TERMOS_USO"

    Public WithEvents cmdTeste As ISUCommandButton
	Public WithEvents lblNovidades As ISULabel
	Public WithEvents cmdEntendi As ISUCommandButton
	Public WithEvents lblLegal As ISULabel
	Public WithEvents rtbVersoes As ISURichTextBox
	Public WithEvents lblNomeSistema As ISULabel
	Public WithEvents lblVersaoSistema As ISULabel
	Public WithEvents lblNomeCliente As ISULabel
	Public WithEvents lblNumeroUsuarios As ISULabel
	Public WithEvents lblRegistroINPI As ISULabel
	
	''' <summary>
	''' Set to True only by cmdEntendi_Click outside about mode, and read after the modal call
	''' returns to decide whether the shown notes are recorded as seen.
	''' </summary>
	Private glfEntendeu As Boolean
	Private _glfFrmSobre As Boolean

	''' <summary>
	''' True for the about layout, False for the what's-new layout; Form_Load reads it, and both
	''' entry points set it just before supAbreFormModal.
	''' </summary>
	Public Property glfFrmSobre As Boolean
		Get
			glfFrmSobre = _glfFrmSobre
		End Get

		Set(ByVal Value As Boolean)
			_glfFrmSobre = Value
		End Set
	End Property
	
	''' <summary>
	''' HTML buffer used only outside the desktop environment: zzzImprime appends to it, and the
	''' entry points copy it into rtbVersoes.Html once all lines are written.
	''' </summary>
	Private htmlText As New System.Text.StringBuilder

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub
	
    ''' <summary>
    ''' Steps run in order: import the XML notes, query them, lay out and fill the box, show the
    ''' form, then record what was seen. A failed import, a failed query or an empty result closes
    ''' the form without showing it. With parExibirTodas True, notes the user has already seen are
    ''' listed too.
    ''' </summary>
    Public Shared Sub MostraJanelaNovidades(ByVal parArquivo As String, ByVal parContextID As Integer, ByVal parExercicio As Short, ByVal parUF As String, ByVal parExibirTodas As Boolean)
        Dim xFrs As New clsContainer
        Dim wrelease As String
        Dim wSiglaProduto As String
        Dim vSobre As clrSobre
        Dim wDeslocamento As Short

        wrelease = ""
        wSiglaProduto = ""
        ' The form is created before the Try so every early exit below can close it with
        ' supFechaForm.
        vSobre = supInicializaFormModal(Of frmSobre, clrSobre)()

        Try
            wSiglaProduto = vSobre.zzzSiglaProduto

            If Not vSobre.zzzAtualizaNovidades(wSiglaProduto, parArquivo, parExibirTodas) Then
                supFechaForm(vSobre.Form)
                Exit Sub
            End If

            If Not vSobre.zzzCarregaNovidades(wSiglaProduto, glbcdUsuario, parContextID, parExercicio, parUF, parExibirTodas, xFrs) Then
                supFechaForm(vSobre.Form)
                Exit Sub
            End If

            ' Nothing to show, so the form is closed silently instead of opening empty.
            If xFrs.EOF Then
                supFechaForm(vSobre.Form)
                Exit Sub
            End If

            If supAmbienteDesktop() Then
                ' Places the box below the label with a gap of a quarter of the label height and
                ' stretches it to the button's top; e.g. label Top 100 and Height 40 gives a gap
                ' of 10, box Top 150, and with the button at Top 600 a box Height of 450.
                wDeslocamento = vSobre.lblNovidades.Height * 0.25
                vSobre.rtbVersoes.Top = vSobre.lblNovidades.Top + vSobre.lblNovidades.Height + wDeslocamento
                vSobre.rtbVersoes.Height = vSobre.cmdEntendi.Top - vSobre.rtbVersoes.Top
                VB6Support.FontChangeName6(vSobre.rtbVersoes.Font, "Arial")
                VB6Support.FontChangeSize6(vSobre.rtbVersoes.Font, 10)
                vSobre.rtbVersoes.BorderStyle = RichTextLib.BorderStyleConstants.rtfNoBorder
            End If

            vSobre.rtbVersoes.Text = ""
            xFrs.MoveFirst()
            Do While Not xFrs.EOF
                ' A release header is printed each time nrRelease differs from the previous row,
                ' so notes group under one header only while rows of that release are adjacent.
                If wrelease <> xFrs.Fields("nrRelease").AsString Then
                    wrelease = xFrs.Fields("nrRelease").AsString
                    vSobre.zzzImprime(Format6(wrelease, "000\.00\.00-000"), True, True)
                    vSobre.zzzImprime("", False, False)
                End If
                vSobre.zzzImprime(xFrs.Fields("dsTitulo").AsString, True, False)
                vSobre.zzzImprime("", False, False)
                vSobre.zzzImprime(xFrs.Fields("dsDescricao").AsString, False, False)
                vSobre.zzzImprime("", False, False)
                xFrs.MoveNext()
            Loop

            If supAmbienteDesktop() Then
                ' On desktop the caret goes back to the start so the text shows from the top;
                ' elsewhere the buffered HTML is handed to the control in one assignment.
                vSobre.rtbVersoes.SelStart = 0
            Else
                vSobre.rtbVersoes.Html = vSobre.htmlText.ToString()
            End If

            vSobre.glfFrmSobre = False
            vSobre.glfEntendeu = False

            supAbreFormModal(vSobre, "", True)

            ' Only an explicit click on cmdEntendi records the notes; closing by Esc or by
            ' clicking a label or the form leaves them unseen, so they appear again next time.
            If vSobre.glfEntendeu Then vSobre.zzzGravaNovidadeUsuario(wSiglaProduto, glbcdUsuario, parContextID, parExercicio, parUF)

        Catch ex As Exception
            ' Stop is reached only when supTrataErro returns True.
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub
	
    ''' <summary>
    ''' Calls the shared method, which builds its own controller through supInicializaFormModal
    ''' rather than using this instance.
    ''' </summary>
    Public Sub MostraJanelaSobreWeb()
        MostraJanelaSobre()
    End Sub

    ''' <summary>
    ''' Turns cmdEntendi into a terms-of-use button, then writes four sections: company details only
    ''' when glbEmpresaProprietaria is 1, support component versions, the database server, and
    ''' earlier system versions.
    ''' </summary>
    Public Shared Sub MostraJanelaSobre()

        Dim vConsulta As DAORecordset
        Dim wSobre As clrSobre

        wSobre = supInicializaFormModal(Of frmSobre, clrSobre)()

        Try
            wSobre.cmdEntendi.Text = "&Termos de uso"
            wSobre.cmdEntendi.Tag = TERMOS_USO

            wSobre.rtbVersoes.Text = ""
            If glbEmpresaProprietaria = 1 Then
                wSobre.zzzImprime("Informações da Empresa", True, False)
                wSobre.zzzImprime("", False, False)
                wSobre.zzzImprime("Razão Social : QUADETIA S/A", False, False)
                wSobre.zzzImprime("CNPJ         : 00.000.000/0001-00", False, False)
                ' The rich text box on desktop gets plain text, while the HTML output gets anchor
                ' tags so the contact entries render as clickable links.
                If supAmbienteDesktop() Then
                    wSobre.zzzImprime("Contato      : http://www.empresa.example/atendimento", False, False)
                    wSobre.zzzImprime("Telefone     : 0800 000 0000", False, False)
                    wSobre.zzzImprime("E-mail       : comercial@empresa.example", False, False)
                Else
                    wSobre.zzzImprime("Contato      : <a href='http://www.empresa.example/atendimento'>http://www.empresa.example/atendimento </a>", False, False)
                    wSobre.zzzImprime("Telefone     : 0800 000 0000", False, False)
                    wSobre.zzzImprime("E-mail       : <a href='mailto:comercial@empresa.example'>comercial@empresa.example</a>", False, False)
                End If
                wSobre.zzzImprime("", False, False)
            End If
            wSobre.zzzImprime("Versões dos componentes de suporte", True, False)
            wSobre.zzzImprime("", False, False)
            wSobre.zzzImprime(wSobre.zzzVersaoComNomeArquivo("Jalbenia.Infra-1.0.dll"), False, False)
            wSobre.zzzImprime(wSobre.zzzVersaoComNomeArquivo("suAnaExp.dll"), False, False)
            wSobre.zzzImprime(wSobre.zzzVersaoComNomeArquivo("suBBar.ocx"), False, False)
            wSobre.zzzImprime(wSobre.zzzVersaoComNomeArquivo("suComCtl.ocx"), False, False)
            wSobre.zzzImprime(wSobre.zzzVersaoComNomeArquivo("suContai.ocx"), False, False)
            wSobre.zzzImprime(wSobre.zzzVersaoComNomeArquivo("suFlBut.ocx"), False, False)
            wSobre.zzzImprime(wSobre.zzzVersaoComNomeArquivo("suImagens-1.0.dll"), False, False)
            wSobre.zzzImprime(wSobre.zzzVersaoComNomeArquivo("bravoVex.ocx"), False, False)
            wSobre.zzzImprime(wSobre.zzzVersaoComNomeArquivo("dorsaBex-1.6.dll"), False, False)
            wSobre.zzzImprime(wSobre.zzzVersaoComNomeArquivo("suSinThr.dll"), False, False)
            wSobre.zzzImprime(wSobre.zzzVersaoComNomeArquivo("suStatBa.ocx"), False, False)
            wSobre.zzzImprime(wSobre.zzzVersaoComNomeArquivo("Truegrid.ocx"), False, False)

            ' vConsulta is reused for both queries and closed after each one. The database section
            ' appears only when the query succeeds and returns a row.
            If wSobre.xxxConsulta_Versao(vConsulta) Then
                If Not vConsulta.EOF Then
                    wSobre.zzzImprime("", False, False)
                    wSobre.zzzImprime("Banco de Dados", True, False)
                    wSobre.zzzImprime("", False, False)
                    wSobre.zzzImprime(vConsulta("Versao").Value, False, False)
                    wSobre.zzzImprime("Data/Hora: " & Format6(vConsulta("dtServidor").Value, "DD/MM/YYYY HH:NN"), False, False)
                End If
                vConsulta.Close()
            End If

            ' The header is written whenever the query succeeds, even if it returns no rows. Trim
            ' strips the padding that the @ placeholders leave when the number has fewer
            ' characters than the mask.
            If wSobre.xxxConsulta_VersoesSistema(vConsulta) Then
                wSobre.zzzImprime("", False, False)
                wSobre.zzzImprime("Versões anteriores do Sistema", True, False)
                wSobre.zzzImprime("", False, False)
                Do While Not vConsulta.EOF
                    wSobre.zzzImprime("Versão " & Trim(Format6(CStr(vConsulta("nrVersao").Value), "@@@.@@.@@")) & " de " & Format6(vConsulta("dtVersao").Value, "DD/MM/YYYY"), False, False)
                    vConsulta.MoveNext()
                Loop
                vConsulta.Close()
            End If

            If supAmbienteDesktop() Then
                wSobre.rtbVersoes.SelStart = 0
            Else
                wSobre.rtbVersoes.Html = wSobre.htmlText.ToString()
            End If

            ' Marks the about layout for Form_Load; glfEntendeu is not reset here because
            ' cmdEntendi opens the terms window instead of setting it.
            wSobre.glfFrmSobre = True

            supAbreFormModal(wSobre, "", True)

        Catch ex As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try

    End Sub
	
	''' <summary>
	''' In about mode the Tag is TERMOS_USO, so the click opens the terms window and this form stays
	''' open. Otherwise the click sets the acknowledgment flag that MostraJanelaNovidades checks,
	''' then closes the form.
	''' </summary>
	Public Sub cmdEntendi_Click()
		If cmdEntendi.Tag = TERMOS_USO Then
			clrTermosUso.MostraJanela(True)
		Else
			glfEntendeu = True
			supFechaForm(Form)
		End If
	End Sub

    ''' <summary>
    ''' Acts only when running in the IDE on desktop: appends a timestamped line and moves the caret
    ''' to the end with no selection.
    ''' </summary>
    Public Sub cmdTeste_Click()
        If supModoIDE() Then
            If supAmbienteDesktop() Then
                Me.rtbVersoes.AppendText(vbNewLine & Now & " - Pronto.")
                Me.rtbVersoes.SelStart = Len6(Me.rtbVersoes.Text)
                Me.rtbVersoes.SelLength = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clicking the form background closes it without acknowledging the notes.
    ''' </summary>
    Public Sub Form_Click()
		supFechaForm(Form)
	End Sub

	Public Sub Form_KeyPress(ByRef KeyAscii As Short)
		' 27 is the ASCII code of the Esc key.
		If KeyAscii = 27 Then
			supFechaForm(Form)
		End If
	End Sub
	
	Public Sub Form_Load()
		
		Try
			' The about layout hides the what's-new label, and shows the test button only in the
			' IDE. The what's-new layout hides the registration and legal labels and always shows
			' cmdEntendi.
			If glfFrmSobre Then
				Me.cmdTeste.Visible = supModoIDE()
				Me.lblNovidades.Visible = False

                ' Outside the desktop environment the terms-of-use button is hidden in about mode.
                If supAmbienteDesktop Then
                    Me.cmdEntendi.Visible = True
                Else
                    Me.cmdEntendi.Visible = False
                End If
            Else
				Me.lblNovidades.Visible = True
				Me.lblRegistroINPI.Visible = False
				Me.lblLegal.Visible = False
				Me.cmdTeste.Visible = False
                If Not supAmbienteDesktop() Then
                    Me.Form.Text = "Novidades"
                End If
				Me.cmdEntendi.Visible = True
			End If

            If supAmbienteDesktop() Then
                Dim wForm As Windows.Forms.Form

                wForm = Me.Form
                ' The form takes the exact size of its background image.
                wForm.BackgroundImage = My.Resources.sobre

                wForm.Width = wForm.BackgroundImage.Width
                wForm.Height = wForm.BackgroundImage.Height
            Else
                ' Outside the desktop environment the box is disabled, so it works only as a
                ' display.
                Me.rtbVersoes.Enabled = False
            End If

			' The design-time captions below contain an "@" placeholder that Replace fills with
			' the live value. The version mask splits the last four digits into dot-separated
			' pairs; e.g. a numeric 1020304 reads 102.03.04.
			Me.lblNomeSistema.Caption = glbGenericas.NomeSistema
			Me.lblVersaoSistema.Caption = Replace(Me.lblVersaoSistema.Caption, "@", Format6(glbGenericas.VersaoSistema, "####\.##\.##"))
			Me.lblNomeCliente.Caption = glbGenericas.NomeCliente
			Me.lblNumeroUsuarios.Caption = Replace(Me.lblNumeroUsuarios.Caption, "@", Trim(CStr(glbGenericas.NumeroUsuariosLicenciados)))
            Me.lblRegistroINPI.Caption = Replace(Me.lblRegistroINPI.Caption, "@", glbGenericas.RegistroINPI)
            Me.lblLegal.Caption = Replace(Me.lblLegal.Caption, "@", zzzNomeCompletoEmpresa())

        Catch ex As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub
	
	''' <summary>
	''' Every label click closes the form the same way Form_Click does, without acknowledging the
	''' notes.
	''' </summary>
	Public Sub lblLegal_Click()
		supFechaForm(Form)
	End Sub
	
	Public Sub lblNomeCliente_Click()
		supFechaForm(Form)
	End Sub
	
	Public Sub lblNomeSistema_Click()
		supFechaForm(Form)
	End Sub
	
	Public Sub lblNovidades_Click()
		supFechaForm(Form)
	End Sub
	
	Public Sub lblNumeroUsuarios_Click()
		supFechaForm(Form)
	End Sub
	
	Public Sub lblRegistroINPI_Click()
		supFechaForm(Form)
	End Sub
	
	Public Sub lblVersaoSistema_Click()
		supFechaForm(Form)
	End Sub

    ''' <summary>
    ''' A link clicked in the rich text box is passed as text to supAbreArquivo for opening.
    ''' </summary>
    Public Sub rtbVersoes_LinkClicked(sender As Object, e As System.Windows.Forms.LinkClickedEventArgs)
        supAbreArquivo(Form, e.LinkText)
    End Sub
	
    ''' <summary>
    ''' Selects notes for the system and context whose exercise matches or is 0, and whose UF
    ''' matches or is empty or a single space. Unless parExibirTodas is set, it drops notes that
    ''' already have a SU_NovidadeUsuario row for the user. Quotes in strings are doubled, and
    ''' newest codes come first.
    ''' </summary>
    Friend Function xxxConsulta_SU_Novidade(ByVal parsgSistema As String, ByVal parcdUsuario As Integer, ByVal parnrContextID As Integer, ByVal parnrExercicio As Short, ByVal parsgUF As String, ByVal parExibirTodas As Boolean, ByRef parRetorno As DAORecordset) As Boolean
        Dim wAux As String

        wAux = "SELECT * FROM SU_Novidade N"
        wAux = wAux & " WHERE sgSistema = " & "'" & Replace(parsgSistema, "'", "''") & "'"
        wAux = wAux & " AND nrContextID = " & parnrContextID
        wAux = wAux & " AND (nrExercicio = " & parnrExercicio & " OR nrExercicio = 0)"
        wAux = wAux & " AND (sgUF = '" & Replace(parsgUF, "'", "''") & "' OR sgUF = '' OR sgUF = ' ')"
        If Not parExibirTodas Then
            wAux = wAux & " AND NOT EXISTS ("
            wAux = wAux & "   SELECT 1 FROM SU_NovidadeUsuario NU"
            wAux = wAux & "   WHERE NU.sgSistema = N.sgSistema"
            wAux = wAux & "   AND NU.cdNovidade = N.cdNovidade"
            wAux = wAux & "   AND NU.cdUsuario = " & parcdUsuario
            wAux = wAux & " )"
        End If
        wAux = wAux & " ORDER BY cdNovidade DESC"

        xxxConsulta_SU_Novidade = supConsultaSQL(wAux, 512, Nothing, parRetorno)

    End Function

    ''' <summary>
    ''' Returns a single row with the SQL Server version text and the server's current date and
    ''' time.
    ''' </summary>
    Friend Function xxxConsulta_Versao(ByRef parRetorno As DAORecordset) As Boolean
        Dim wAux As String

        wAux = "SELECT @@VERSION AS Versao, GETDATE() AS dtServidor"

        xxxConsulta_Versao = supConsultaSQL(wAux, 640, Nothing, parRetorno)

    End Function

    ''' <summary>
    ''' Newest versions first, so the about window lists them in descending order.
    ''' </summary>
    Friend Function xxxConsulta_VersoesSistema(ByRef parRetorno As DAORecordset) As Boolean
        Dim wAux As String

        wAux = "SELECT nrVersao, dtVersao FROM VersoesSistema ORDER BY nrVersao DESC"

        xxxConsulta_VersoesSistema = supConsultaSQL(wAux, 640, Nothing, parRetorno)

    End Function

    ''' <summary>
    ''' Inserts only when no row exists for the same sgSistema and cdNovidade (the XML Id).
    ''' Re-importing the same file adds nothing and leaves existing texts unchanged.
    ''' </summary>
    Friend Function xxxInsere_SU_Novidade_INE(parsgSistema As String, parDados As clsContainer) As Boolean
        Dim wAux As String

        wAux = "IF NOT EXISTS (SELECT 1 FROM SU_Novidade" & _
               " WHERE sgSistema = '" & Replace(parsgSistema, "'", "''") & "'" & _
               " AND cdNovidade = " & parDados.Fields("Id").AsInteger & " )" & _
               " INSERT INTO SU_Novidade (sgSistema, cdNovidade, dsTitulo, dsDescricao, nrExercicio, sgUF, nrContextID, nrRelease)" & _
               " VALUES (" & _
               "  " & supSQLString(parsgSistema) & _
               ", " & parDados.Fields("Id").AsInteger & _
               ", " & parDados.Fields("Titulo").SQLString2 & _
               ", " & parDados.Fields("Descricao").SQLString2 & _
               ", " & parDados.Fields("Exercicio").AsInteger & _
               ", " & parDados.Fields("UF").SQLString2 & _
               ", " & parDados.Fields("ContextID").AsInteger & _
               ", " & parDados.Fields("Release").AsDouble & _
               ")"

        xxxInsere_SU_Novidade_INE = supExecutaSQL(wAux, 512, Nothing)

    End Function

    ''' <summary>
    ''' There is no existence check; zzzGravaNovidadeUsuario avoids duplicates by passing only notes
    ''' the user has not yet seen.
    ''' </summary>
    Friend Function xxxInsere_SU_NovidadeUsuario(ByVal parsgSistema As String, ByVal parcdNovidade As Integer, ByVal parcdUsuario As Integer) As Boolean
        Dim wAux As String

        wAux = "INSERT INTO SU_NovidadeUsuario (sgSistema, cdNovidade, cdUsuario, dtVisao)" & _
               " VALUES (" & _
               "  " & supSQLString(parsgSistema) & _
               ", " & parcdNovidade & _
               ", " & parcdUsuario & _
               ", GETDATE()" & _
               ")"

        xxxInsere_SU_NovidadeUsuario = supExecutaSQL(wAux, 512, Nothing)

    End Function

    ''' <summary>
    ''' A path without ":" is taken as relative to the application path, under a "Novidades/" folder
    ''' outside the desktop environment. A missing file shows a message only when parExibirTodas is
    ''' set; otherwise it fails silently. All inserts share one transaction, so one failure rolls
    ''' back the whole import.
    ''' </summary>
    Private Function zzzAtualizaNovidades(parSiglaProduto As String, parArquivo As String, ByVal parExibirTodas As Boolean) As Boolean
        Dim wNovidades As New clsContainer
        Dim wEmTransacao As Boolean = False

        Try
            If (InStr(parArquivo, ":") = 0) Then
                If supAmbienteDesktop() Then
                    parArquivo = supPathCombine(supCaminhoAplicacao(), parArquivo)
                Else
                    parArquivo = supPathCombine(supCaminhoAplicacao(), "Novidades/" & parArquivo)
                End If
            End If

            If Not supArquivoExiste(parArquivo) Then
                If parExibirTodas Then supSMsgBox("Não foi possível encontrar o arquivo de novidades.", vbExclamation + vbOKOnly)
                zzzAtualizaNovidades = False
                GoTo SAIDA
            End If

            If Not wNovidades.LoadXML(parArquivo, False) Then
                zzzAtualizaNovidades = False
                GoTo SAIDA
            End If

            supBeginTrans()
            wEmTransacao = True
            wNovidades.MoveFirst()
            Do While Not wNovidades.EOF
                ' Each imported note is stamped with the running release, overwriting any Release
                ' value in the XML.
                wNovidades.Fields("Release").AsString = glbGenericas.VersaoRelease
                If Not xxxInsere_SU_Novidade_INE(parSiglaProduto, wNovidades) Then
                    ' The flag is cleared before the rollback so the Catch block cannot roll back
                    ' a second time.
                    wEmTransacao = False
                    supRollback()
                    zzzAtualizaNovidades = False
                    GoTo SAIDA
                End If
                wNovidades.MoveNext()
            Loop

            supCommitTrans()
            wEmTransacao = False

            zzzAtualizaNovidades = True

        Catch ex As Exception
            If wEmTransacao Then
                wEmTransacao = False
                supRollback()
            End If
            If supTrataErro(Err, "") Then
                Stop
            End If
            zzzAtualizaNovidades = False
        End Try

' Exit point for the GoTo jumps; the return value has already been set on every path that reaches
' it.
SAIDA:
        Exit Function

    End Function

    ''' <summary>
    ''' parNovidades is a class instance, so rows loaded here reach the caller. Field definitions
    ''' are loaded before any row so Insert has the column layout. With parExibirTodas set, a
    ''' placeholder note for the running release is added when the newest row belongs to another
    ''' release. Example: running release 3 and newest row release 2 adds the placeholder. With no
    ''' rows, wVersao stays 0 and the placeholder is added unless the release is 0.
    ''' </summary>
    Private Function zzzCarregaNovidades(ByVal parSiglaProduto As String, ByVal parUsuario As Integer, ByVal parContextID As Integer, ByVal parExercicio As Short, ByVal parUF As String, ByVal parExibirTodas As Boolean, ByVal parNovidades As clsContainer) As Boolean
        Dim wVersao As Double
        Dim vFRS As DAORecordset

        If Not xxxConsulta_SU_Novidade(parSiglaProduto, parUsuario, parContextID, parExercicio, parUF, parExibirTodas, vFRS) Then
            zzzCarregaNovidades = False
            GoTo SAIDA
        End If
        Call parNovidades.LoadFieldsFromRecordset(vFRS)

        If parExibirTodas Then
            If Not vFRS.EOF Then
                wVersao = vFRS("nrRelease").Value
            End If
            If wVersao <> glbGenericas.VersaoRelease Then
                Call parNovidades.Insert()
                parNovidades.Fields("nrRelease").AsDouble = glbGenericas.VersaoRelease
                parNovidades.Fields("dsTitulo").AsString = "Novidades"
                parNovidades.Fields("dsDescricao").AsString = "Ajustes gerais no Sistema."
            End If
        End If
        Call parNovidades.LoadFromRecordset(vFRS, True)
        Call vFRS.Close()

        zzzCarregaNovidades = True

SAIDA:
        Exit Function

    End Function

    ''' <summary>
    ''' Reloads with parExibirTodas False so only unseen notes get a SU_NovidadeUsuario row, which
    ''' keeps the plain INSERT from duplicating rows. All rows are written in one transaction, and a
    ''' failed insert rolls back every row.
    ''' </summary>
    Private Sub zzzGravaNovidadeUsuario(ByVal parSiglaProduto As String, ByVal parUsuario As Integer, ByVal parContextID As Integer, ByVal parExercicio As Short, ByVal parUF As String)
        Dim wNovidades As New clsContainer

        Try
            If Not zzzCarregaNovidades(parSiglaProduto, parUsuario, parContextID, parExercicio, parUF, False, wNovidades) Then GoTo SAIDA

            supBeginTrans()
            wNovidades.MoveFirst()
            Do While Not wNovidades.EOF
                If Not xxxInsere_SU_NovidadeUsuario(parSiglaProduto, wNovidades.Fields("cdNovidade").AsInteger, parUsuario) Then
                    supRollback()
                    GoTo SAIDA
                End If
                wNovidades.MoveNext()
            Loop

            supCommitTrans()

        Catch ex As Exception
            If glbInTransacao Then Call supRollback()
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try

SAIDA:
        Exit Sub

    End Sub
	
	''' <summary>
	''' On desktop the caret moves to the end and the bold and underline flags apply only to the
	''' inserted line and its newline. In HTML, an empty text becomes a line break and any other
	''' text a paragraph. The text goes in without escaping, so the anchor tags written by
	''' MostraJanelaSobre render as links.
	''' </summary>
	Private Sub zzzImprime(parTexto As String, Optional parNegrito As Boolean = False, Optional parSublinhado As Boolean = False)

        If supAmbienteDesktop() Then
            Me.rtbVersoes.SelStart = Len6(Me.rtbVersoes.Text)
            Me.rtbVersoes.SelBold = parNegrito
            Me.rtbVersoes.SelUnderline = parSublinhado
            Me.rtbVersoes.SelText = parTexto & vbNewLine
        Else
            If parTexto = "" Then
                htmlText.AppendLine("</br>")
            Else
                If parNegrito AndAlso parSublinhado Then
                    htmlText.AppendFormat("<p><b><u>{0}</u></b></p>", parTexto)
                ElseIf parNegrito Then
                    htmlText.AppendFormat("<p><b>{0}</b></p>", parTexto)
                ElseIf parSublinhado Then
                    htmlText.AppendFormat("<p><u>{0}</u></p>", parTexto)
                Else
                    htmlText.AppendFormat("<p>{0}</p>", parTexto)
                End If
            End If
        End If

    End Sub
	
	''' <summary>
	''' Supplies the company name placed into lblLegal; values outside 0 to 2 give the same name as
	''' case 1.
	''' </summary>
	Private Function zzzNomeCompletoEmpresa() As String
		Select Case glbGenericas.EmpresaProprietaria
			Case 0
				zzzNomeCompletoEmpresa = "Jalbenia Sistemas de Informática S.A."
			Case 1
				zzzNomeCompletoEmpresa = "QUADETIA"
			Case 2
				zzzNomeCompletoEmpresa = "ALFA"
            Case Else
                zzzNomeCompletoEmpresa = "QUADETIA"

        End Select
	End Function

    Private Function zzzSiglaProduto() As String

        zzzSiglaProduto = glbGenericas.SiglaProduto

    End Function

	''' <summary>
	''' Pads or cuts the file name to 20 characters so the versions line up; e.g. a 10-character
	''' name gets 10 trailing spaces, and a 22-character name loses its last 2 characters.
	''' </summary>
	Private Function zzzVersaoComNomeArquivo(parArquivo As String) As String

        zzzVersaoComNomeArquivo = Left(parArquivo & Space(20), 20) & " - " & supObtemVersao(parArquivo)

    End Function

End Class
