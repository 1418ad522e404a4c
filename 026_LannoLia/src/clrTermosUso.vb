' Shows the terms-of-use window and records the current user's acceptance. Shared state holds the
' reference date and a text supplier; ConfiguraTermosUso can replace both before the window opens.
' MostraJanelaSeNecessario asks clsUsuario whether the user accepted the terms for that date and
' opens the modal window only if not. Form_Load fills the window and sets TelaAberta.
' sbbButtonBar_Grava saves the acceptance and closes the window.
Option Explicit On

Imports PrilaLio

Public Class clrTermosUso
    Inherits SUControlador


    ''' <summary>
    ''' Reference date passed to clsUsuario.AceitouTermosUso, so acceptance is judged against this
    ''' date rather than against any earlier acceptance.
    ''' </summary>
    Private Shared Property DataTermosUso As Date = #10/28/2021#
    ''' <summary>
    ''' Set by Form_Load and never cleared here, so after the first load non-forced calls outside
    ''' the desktop environment stop reopening the window.
    ''' </summary>
    Private Shared Property TelaAberta As Boolean = False
    ''' <summary>
    ''' Supplier, not a string, so the text is read only when the form loads and can be swapped by
    ''' ConfiguraTermosUso.
    ''' </summary>
    Private Shared Property TextoTermosUso As Func(Of String) = Function() My.Resources.Resources.TermosUso


    Friend Shared Sub ConfiguraTermosUso(parData As Date, parTexto As Func(Of String))

        DataTermosUso = parData
        TextoTermosUso = parTexto

    End Sub


    Public Shared Sub MostraJanela(parForcarCarregamento As Boolean)

        ' Opens when forced, always on desktop, and elsewhere only if the window has not yet
        ' loaded in this process.
        If parForcarCarregamento OrElse supAmbienteDesktop() OrElse Not TelaAberta Then

            Call supAbreFormModal(supInicializaFormModal(Of frmTermosUso, clrTermosUso)(), "", True)

        End If

    End Sub


    Friend Shared Sub MostraJanelaSeNecessario()

        If Not zzzAceitouTermosUso() Then MostraJanela(False)

    End Sub


    Public Sub MostraJanelaWeb()

        MostraJanela(True)

    End Sub


    Public Sub Form_Load()

        Try

            supAtribuiIcone(Form)
            supCentralizaForm(Form)

            ' A user who already accepted sees the box ticked and locked and Grava disabled, so
            ' acceptance cannot be saved twice.
            chkAceita.Checked = zzzAceitouTermosUso()
            chkAceita.Enabled = Not chkAceita.Checked

            sbbButtonBar.Buttons("Grava").Enabled = chkAceita.Enabled

            ' If the supplier was configured as Nothing, the text box receives Nothing instead of
            ' raising an error.
            txtTermosUso.Text = TextoTermosUso?.Invoke()

            TelaAberta = True

        Catch e As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub


    Public Sub sbbButtonBar_Grava()

        Dim oUsu As clsUsuario

        Try

            ' Saving requires the box to be ticked; focus returns to it and nothing is recorded.
            If Not chkAceita.Checked Then

                supSMsgBox("Para gravar, você precisa aceitar os Termos de Uso.", vbExclamation)
                supVoltaCampo(chkAceita)

                Exit Sub

            End If

            oUsu = New clsUsuario
            oUsu.AceitaTermosUso(glbCdUsuario)

            supSMsgBox("A gravação da aceitação dos Termos de Uso foi efetuada com sucesso.", vbInformation)

            ' Disabled before closing so a second click during closing cannot record again.
            sbbButtonBar.Buttons("Grava").Enabled = False

            supFechaForm(Form)

        Catch e As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub


    ''' <summary>
    ''' Shared because MostraJanelaSeNecessario calls it before any window instance exists.
    ''' </summary>
    Private Shared Function zzzAceitouTermosUso() As Boolean

        Dim oUsu As New clsUsuario

        Return oUsu.AceitouTermosUso(glbCdUsuario, DataTermosUso)

    End Function


    Public Sub New(parForm As ISUForm)
        MyBase.New(parForm)
    End Sub


#Region "Controles LannoLia"

    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents chkAceita As ISUCheckBox
    Public WithEvents txtTermosUso As ISUTextBox

#End Region


End Class
