' Controller for a read-only dialog showing the details of one logged event. The caller sets
' NomeOpcao and NrEvento before the form loads. Form_Load centres the window on desktop and calls
' zzzCarregaEvento, which loads the Log row joined to Usuario through xxxConsulta_Log_LJ_Usuario
' and fills each label, substituting fallback text where a field is blank. Escape or the cancel
' button closes the form.
Option Strict Off
Option Explicit On

Imports VBLibrary
Imports PrilaLio
Imports VisualBasic6_Support

Public Class clrDetalhesEvento
    Inherits SUControlador

    ''' <summary>
    ''' Shown unchanged as the event name, since the query itself does not use dsOpcao.
    ''' </summary>
    Private glfNomeOpcao As String = ""
    ''' <summary>
    ''' Kept as text and converted to Integer only when the event is loaded, so it must be set
    ''' before Form_Load runs.
    ''' </summary>
    Private glfNrEvento As String = ""

    Public WithEvents cmdCancela As ISUCommandButton
    Public WithEvents imgEvento As SUImage
    Public WithEvents imltpEvento As SUImageList
    Public WithEvents lbldsEvento As ISULabel
    Public WithEvents lblDescricaoTipoEvento As ISULabel
    Public WithEvents lbldtEvento As ISULabel
    Public WithEvents lblnmUsuario As ISULabel
    Public WithEvents lblSituacaoUsuario As ISULabel
    Public WithEvents lblnmGrupoUsuario As ISULabel
    Public WithEvents lblSituacaoGrupoUsuario As ISULabel
    Public WithEvents mskDetalhesEvento As ISUMask
    Public WithEvents lblUsuarioAutorizador As ISULabel
    Public WithEvents lblAutorizacao As ISULabel
    Public WithEvents lblDescricaoUsuarioAutorizador As ISULabel
    Public WithEvents lblDescricaoGrupoUsuarioAutorizador As ISULabel
    Public WithEvents lblGrupoUsuarioAutorizador As ISULabel
    Public WithEvents lblNmComputador As ISULabel
    Public WithEvents lblEnderecoIP As ISULabel
    Public WithEvents lblWTpEvento As ISULabel

    Public WriteOnly Property NomeOpcao() As String
        Set(ByVal pNomeOpcao As String)
            glfNomeOpcao = pNomeOpcao
        End Set
    End Property

    Public WriteOnly Property NrEvento() As String
        Set(ByVal pNrEvento As String)
            glfNrEvento = pNrEvento
        End Set
    End Property

    Sub cmdCancela_Click()
        ' Shared close path, also reached from Escape in Form_KeyPress.
        Call supFechaForm(Me.Form)
    End Sub

    Sub Form_KeyPress(ByRef KeyAscii As Short)
        If KeyAscii = vbEscape Then Call cmdCancela_Click()
    End Sub

    Sub Form_Load()
        Try

            If (supAmbienteDesktop()) Then
                With Me.Form
                    ' Integer division centres the form, e.g. a screen height of 9000 and a form
                    ' height of 3000 give a Top of 3000.
                    .Top = (Screen6.Height - .Height) \ 2
                    .Left = (Screen6.Width - .Width) \ 2
                End With
            End If

            Call zzzCarregaEvento()

        Catch excecao As Exception
            ' Any exception during load goes to supTrataErro with Err, and Stop runs only when
            ' that call returns True.
            If (supTrataErro(Err, "")) Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Returns LoadFromSQL's result, and the caller treats False the same as an empty result.
    ''' </summary>
    Friend Function xxxConsulta_Log_LJ_Usuario(ByVal parnrEvento As Integer, ByVal parRetorno As clsContainer) As Boolean

        Dim sSql As String

        sSql = "SELECT " &
               "Log.tpEvento, Log.dsOpcao, Log.dtLog, Log.dsAtualizacao, Log.nmCompletoUsuario," &
               " Log.nmUsuarioAutorizador, Log.nmComputador, Log.dsEnderecoIP, Log.cdUsuario," &
               " Usuario.cdUsuario AS cdUsuario2, Usuario.nmCompletoUsuario AS nmCompletoUsuario2"

        sSql = sSql + " FROM Log LEFT JOIN Usuario ON Log.cdUsuario = Usuario.cdUsuario"
        ' The event number is an Integer parameter, so it is appended directly as a numeric
        ' literal.
        sSql = sSql + " WHERE nrEvento = " & parnrEvento

        Return parRetorno.LoadFromSQL(sSql, Nothing, 512, False)

    End Function

    ''' <summary>
    ''' Maps type codes 1 to 8 to fixed Portuguese text, and any other code yields an empty
    ''' description.
    ''' </summary>
    Function zzzDescricaoEvento(ByVal partpEvento As Short) As String
        Select Case partpEvento
            Case 1
                zzzDescricaoEvento = "Entrada na função"
            Case 2
                zzzDescricaoEvento = "Saída da função"
            Case 3
                zzzDescricaoEvento = "Entrada no sistema"
            Case 4
                zzzDescricaoEvento = "Saída do sistema"
            Case 5
                zzzDescricaoEvento = "Operação interna a função"
            Case 6
                zzzDescricaoEvento = "Operação de sistema"
            Case 7
                zzzDescricaoEvento = "Operação interna a função não removível"
            Case 8
                zzzDescricaoEvento = "Entrada no sistema mal sucedida"
            Case Else
                zzzDescricaoEvento = ""
        End Select
    End Function

    Private Sub zzzCarregaEvento()
        Dim rsEvento As New clsContainer

        ' If the query fails or finds no row, the method returns early and every label keeps its
        ' design-time content.
        If (Not xxxConsulta_Log_LJ_Usuario(CType(glfNrEvento, Integer), rsEvento) OrElse
            rsEvento.EOF) Then Return

        With rsEvento
            If (supAmbienteDesktop()) Then
                ' On desktop the event type value picks the icon from the image list, while other
                ' environments show the raw number in lblWTpEvento.
                Me.imgEvento.Picture = Me.imltpEvento.ListImages(rsEvento.FieldByName("tpEvento").AsInteger).ExtractIcon()
            Else
                Me.lblWTpEvento.Caption = rsEvento.FieldByName("tpEvento").AsInteger
            End If

            ' Nome do evento
            Me.lbldsEvento.Caption = Me.glfNomeOpcao

            ' Descrição do Tipo do Evento
            Me.lblDescricaoTipoEvento.Caption = _
                Me.zzzDescricaoEvento(rsEvento.FieldByName("tpEvento").AsInteger)

            ' The backslash makes the s literal, so the time follows the word "às" rather than a
            ' seconds token.
            Me.lbldtEvento.Caption = VB6Methods.Format6(rsEvento.FieldByName("dtLog").AsString, _
                                             "DD/MM/YYYY à\s hh:nn:ss", 0, 0)
            ' Usuário que deu entrada no sistema
            Me.lblnmUsuario.Caption = rsEvento.FieldByName("nmCompletoUsuario").AsString

            ' Situação Usuário
            ' - Ativo     = Ainda exite e nome inalterado
            ' - Removido  = Sistema registrado como nulo
            ' - Renomeado = Ainda exite mas com outro nome
            If rsEvento.FieldByName("cdUsuario").AsInteger = 0 Then
                ' Overrides the name just assigned, because a zero user code means the log did not
                ' record who acted.
                Me.lblnmUsuario.Caption = "Desconhecido"
                Me.lblSituacaoUsuario.Caption = "Desconhecido"
            ElseIf rsEvento.FieldByName("cdUsuario2").AsInteger = 0 Then
                ' The LEFT JOIN keeps Log rows whose user is gone from Usuario, and such rows are
                ' reported as removed when cdUsuario2 reads as 0.
                Me.lblSituacaoUsuario.Caption = "Removido"
            ElseIf rsEvento.FieldByName("nmCompletoUsuario").AsString <> rsEvento.FieldByName("nmCompletoUsuario2").AsString Then
                ' Compares the name stored at logging time with the current one, e.g. "A" logged
                ' and "B" now gives "Renomeado para B".
                Me.lblSituacaoUsuario.Caption = ("Renomeado para " & rsEvento.FieldByName("nmCompletoUsuario2").AsString)
            Else
                Me.lblSituacaoUsuario.Caption = "Ativo"
            End If

            ' Sistema em que deu entrada
            Me.lblnmGrupoUsuario.Caption = glbGenericas.NomeSistema
            ' The group status is fixed text, and its name comes from glbGenericas.NomeSistema
            ' rather than from the query.
            Me.lblSituacaoGrupoUsuario.Caption = "Ativo"
            Me.mskDetalhesEvento.Text = rsEvento.FieldByName("dsAtualizacao").TrimString

            ' TrimString runs first, so a whitespace-only description also gets the placeholder.
            If Me.mskDetalhesEvento.Text = "" Then
                Me.mskDetalhesEvento.Text = "(O evento não fornece nenhuma descrição detalhada.)"
            End If

            Me.lblUsuarioAutorizador.Caption = rsEvento.FieldByName("nmUsuarioAutorizador").TrimString

            ' The authorizer labels are enabled only in the Else branch, when the log names an
            ' authorizer.
            If Me.lblUsuarioAutorizador.Caption = "" Then
                Me.lblUsuarioAutorizador.Caption = "Não foi preciso um usuário autorizador."
            Else
                Me.lblAutorizacao.Enabled = True
                Me.lblDescricaoUsuarioAutorizador.Enabled = True
                Me.lblDescricaoGrupoUsuarioAutorizador.Enabled = True
                Me.lblUsuarioAutorizador.Enabled = True
                Me.lblGrupoUsuarioAutorizador.Enabled = True
            End If

            Me.lblNmComputador.Caption = rsEvento.FieldByName("nmComputador").TrimString

            ' Blank computer names and blank IP addresses both fall back to "Desconhecido".
            If lblNmComputador.Caption = "" Then
                Me.lblNmComputador.Caption = "Desconhecido"
            End If

            Me.lblEnderecoIP.Caption = rsEvento.FieldByName("dsEnderecoIP").TrimString

            If lblEnderecoIP.Caption = "" Then
                Me.lblEnderecoIP.Caption = "Desconhecido"
            End If
        End With
    End Sub

    ''' <summary>
    ''' Hands the form to SUControlador, which exposes it as Me.Form.
    ''' </summary>
    Public Sub New(parForm As PrilaLio.ISUForm)
        MyBase.New(parForm)
    End Sub

End Class
