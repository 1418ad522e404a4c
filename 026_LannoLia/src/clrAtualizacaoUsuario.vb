' Loads the signed-in user's row from the Usuario table into masked fields, validates CPF, full
' name and e-mail, and writes the edited values back with an UPDATE. Form_Load marks the form, and
' the first Form_Paint then runs sbbButtonBar_Limpa, which fills the fields and enables Grava.
' sbbButtonBar_Grava checks the three fields again, saves, sets glbInformouSenha, disables Grava
' and closes the form. Form_QueryUnload reads Grava's enabled state, so a successful save is what
' allows the form to close.
Imports PrilaLio

Imports VBLibrary.VB6Methods

''' <summary>
''' Controller for the screen that makes the signed-in user complete their registration. The form
''' cannot be closed while the Grava button is enabled, unless supDominioJalbeniaOuDesenvolvimento
''' returns True.
''' </summary>
Public Class clrAtualizacaoUsuario
    Inherits SUControlador
    Public Sub Form_Load()
        Try
            supCentralizaForm(Me.Form)
            supAtribuiIcone(Me.Form)
            ' The "#LIMPA#" marker defers loading the data until the first paint, so the fields
            ' are filled once the form is being shown.
            Me.Form.Tag = "#LIMPA#"
        Catch Exception As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub
    Public Sub Form_Paint()
        Try
            ' The marker is cleared before calling Limpa so that later repaints do not reload the
            ' row and overwrite what the user has typed.
            If Me.Form.Tag = "#LIMPA#" Then
                Me.Form.Tag = ""
                Me.sbbButtonBar_Limpa()
            End If
        Catch Exception As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub
    Public Sub Form_QueryUnload(ByRef cancel As Short, ByRef unloadMode As Short)
        Try
            'Se estiver no Dominio ou Desenvolvimento nao validar a informacao de senha
            If supDominioJalbeniaOuDesenvolvimento() Then
                Exit Sub
            End If

            ' Grava is only turned off after a successful save in sbbButtonBar_Grava, so this
            ' blocks closing until the data has been written.
            If Me.sbbButtonBar.Buttons("Grava").Enabled Then
                supSMsgBox("O preenchimento das informações é obrigatório.", MB_ALERTA)
                ' cancel is a Short, so True is stored as -1, and any nonzero value cancels the
                ' unload.
                cancel = True
            End If
        Catch Exception As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub
    Public Sub mskDsEmail_Leave()
        Try
            ' The result of zzzValidaEmail is ignored here; sbbButtonBar_Grava runs the same check
            ' again and stops there if it fails.
            If Not supValidaCampo(Me.mskDsEmail) Then Exit Sub
            zzzValidaEmail(Me.mskDsEmail)
        Catch Exception As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub
    Public Sub mskNmCompletoUsuario_Leave()
        Try
            If Not supValidaCampo(Me.mskNmCompletoUsuario) Then Exit Sub
            zzzValidaNome(Me.mskNmCompletoUsuario)
        Catch Exception As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub
    Public Sub mskNrCelular_Enter()
        Try
            ' While the field has focus, the mask takes an area code plus up to nine digits with
            ' no hyphen, so either an eight- or a nine-digit number can be typed.
            Me.mskNrCelular.Mask = "(00) 000000000"
        Catch Exception As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub
    Public Sub mskNrCelular_Leave()
        Try
            ' On leaving, the display mask follows the length of the text: if Len6 returns 11 or
            ' more, it becomes "(00) 00000-0000"; below 11, it becomes "(00) 0000-0000".
            Me.mskNrCelular.Mask = "(00) " & If(Len6(Me.mskNrCelular.Text) < 11, "", "0") & "0000-0000"
        Catch Exception As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub
    Public Sub mskNrCNPJCPF_Leave()
        Try
            If Not supValidaCampo(Me.mskNrCNPJCPF) Then Exit Sub
            zzzValidaCPF(Me.mskNrCNPJCPF)
        Catch Exception As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub
    Public Sub sbbButtonBar_Grava()
        Try
            ' The checks run in the order CPF, name, e-mail, and the first failure stops the save,
            ' so only one problem is reported at a time.
            If Not zzzValidaCPF(Me.mskNrCNPJCPF) Then Exit Sub
            If Not zzzValidaNome(Me.mskNmCompletoUsuario) Then Exit Sub
            If Not zzzValidaEmail(Me.mskDsEmail) Then Exit Sub

            ' These field keys must match the names that xxxAltera_Usuario reads when it builds
            ' the UPDATE.
            Dim parDados As New clsContainer
            parDados.Fields("cdUsuario").AsShort = glbCdUsuario
            parDados.Fields("nmCompletoUsuario").AsString = Me.mskNmCompletoUsuario.Text
            parDados.Fields("nrCPFCGC").AsString = Me.mskNrCNPJCPF.Text
            parDados.Fields("dsEmail").AsString = Me.mskDsEmail.Text
            parDados.Fields("nrCelular").AsString = Me.mskNrCelular.Text

            ' If the update fails, Grava stays enabled, so Form_QueryUnload still refuses to close
            ' the form.
            If Not xxxAltera_Usuario(parDados) Then Exit Sub

            glbInformouSenha = 2

            ' Grava has to be disabled before supFechaForm, otherwise Form_QueryUnload would
            ' cancel this close.
            Me.sbbButtonBar.Buttons("Grava").Enabled = False

            supFechaForm(Me.Form)

        Catch Exception As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub
    Public Sub sbbButtonBar_Limpa()
        Dim parRetorno As New clsContainer
        Try
            ' If the query fails, the fields are left as they were and Grava is not enabled by
            ' this method.
            If Not xxxConsulta_Usuario(glbCdUsuario, parRetorno) Then Exit Sub
            'MONTA TELA
            Me.mskLoginAnterior.Text = parRetorno.Fields("nmUsuario").AsString
            Me.mskNmCompletoUsuario.Text = parRetorno.Fields("nmCompletoUsuario").AsString
            Me.mskNrCNPJCPF.Text = parRetorno.Fields("nrCPFCGC").AsString
            Me.mskDsEmail.Text = parRetorno.Fields("dsEmail").AsString
            Me.mskNrCelular.Text = parRetorno.Fields("nrCelular").AsString

            Me.sbbButtonBar.Buttons("Grava").Enabled = True

            supVoltaCampo(Me.mskNrCNPJCPF)
        Catch Exception As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub
    '==============================================================================================================================================================
    Private Shared Function xxxAltera_Usuario(parDados As clsContainer) As Boolean
        ' Text values are inserted through SQLString2, and cdUsuario is appended as plain text;
        ' dtAtualizacao takes the database server's time from GETDATE().
        Return supExecutaSQL("UPDATE Usuario " _
                           & "SET" _
                           & "  dtAtualizacao = GETDATE()" _
                           & ", nmCompletoUsuario = " & parDados.Fields("nmCompletoUsuario").SQLString2 _
                           & ", nrCPFCGC = " & parDados.Fields("nrCPFCGC").SQLString2 _
                           & ", dsEmail = " & parDados.Fields("dsEmail").SQLString2 _
                           & ", nrCelular = " & parDados.Fields("nrCelular").SQLString2 _
                           & " WHERE cdUsuario = " & parDados.Fields("cdUsuario").AsString, 512, Nothing)
    End Function
    '==============================================================================================================================================================
    Private Shared Function xxxConsulta_Usuario(ByVal parcdUsuario As Short, ByVal parRetorno As clsContainer) As Boolean
        Dim parSQL As String

        parSQL = "SELECT nmUsuario, nmCompletoUsuario, nrCPFCGC, dsEmail, nrCelular"
        ' The Short code is concatenated directly, so for code 7 the filter reads "WHERE cdUsuario
        ' = 7".
        parSQL = parSQL & " FROM Usuario WHERE cdUsuario = " & parcdUsuario
        Return parRetorno.LoadFromSQL(parSQL, Nothing, 512, False)
    End Function
    '==============================================================================================================================================================
    Private Shared Function zzzValidaCPF(parCampo As ISUMask) As Boolean
        Dim parUsuario As clsUsuario
        ' The CPF must be filled in before clsUsuario.ValidaCPF runs, and it receives glbCdUsuario
        ' along with the field.
        If Not supCampoPreenchido(parCampo) Then Return False
        parUsuario = New clsUsuario
        Return parUsuario.ValidaCPF(parCampo, glbCdUsuario, False)
    End Function
    '==============================================================================================================================================================
    Private Shared Function zzzValidaEmail(ByVal parCampo As ISUMask) As Boolean
        Dim parUsuario As clsUsuario
        parUsuario = New clsUsuario
        ' No fill check is made here, so whether an empty e-mail is accepted depends only on
        ' clsUsuario.ValidaEmail.
        Return parUsuario.ValidaEmail(parCampo, False)
    End Function
    '==============================================================================================================================================================
    Private Shared Function zzzValidaNome(ByVal parCampo As ISUMask) As Boolean
        ' The name is only required to be filled in; its content is not checked further.
        If Not supCampoPreenchido(parCampo) Then Return False
        Return True
    End Function
    '==============================================================================================================================================================
#Region "Construtor"
    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub
#End Region
    '==============================================================================================================================================================
#Region "Campos"
    Public Property mskDsEmail As ISUMask
    Public Property mskLoginAnterior As ISUMask
    Public Property mskNmCompletoUsuario As ISUMask
    Public Property mskNrCelular As ISUMask
    Public Property mskNrCNPJCPF As ISUMask
    Public Property sbbButtonBar As ISUButtonBar
#End Region
    '==============================================================================================================================================================
End Class
