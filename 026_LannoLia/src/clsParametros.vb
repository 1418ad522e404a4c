' Loads system-wide and per-user settings into the shared property store and shows the parameters
' window. ConfiguraAmbiente first copies every SU_Parametros key/value pair. It then reads the
' current user's row to set the keyboard hook and several properties, and uses defaults when that
' query fails or finds no row. Finally it updates the MDI status bar and re-arms the
' document-notification timer. The timer reads TokenUsuarioGD, so it has to run after that
' property is written.
Imports LannoLia.modTALMERIA
<System.Runtime.InteropServices.ProgId("dorsaBex.clsParametros")>
<VBLibrary.VB6ObjectAttribute("dorsaBex.clsParametros")>
Public Class clsParametros
    Dim glfDesabilitaOpenOfficeCalc As Boolean

    Public Property DesabilitaOpenOfficeCalc As Boolean
        Get
            Return glfDesabilitaOpenOfficeCalc
        End Get
        Set(value As Boolean)
            glfDesabilitaOpenOfficeCalc = value
        End Set
    End Property

    Public Sub MostraJanela()
        Try
            ' When OpenOffice is disabled, the spreadsheet frame is hidden, the query-type frame
            ' is widened to fill the gap, and Excel is forced as the only choice before the window
            ' opens.
            If glfDesabilitaOpenOfficeCalc Then
                frmParametros.fraTipoConsulta.Left = 120
                frmParametros.fraTipoConsulta.Width = 5060
                frmParametros.fraPlanilhaEletronica.Visible = False
                frmParametros.optOpenOffice.Enabled = False
                frmParametros.optMicrosoftExcel.Value = True
            End If
            ' Show(1) opens the form modally, so this call returns only after the window closes.
            frmParametros.Show(1)
        Catch ex As Exception
            ' Stop breaks into the debugger only when supTrataErro returns True.
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Friend Sub CarregaParametrosNovo()
        zzzCarregaParametrosNovo()
    End Sub

    Public Sub ConfiguraAmbiente()
        Dim svcContainer As New clsContainer
        On Error GoTo Trata_Erro

        ' System parameters are loaded first, so the per-user assignments below are written after
        ' any same-named keys from SU_Parametros.
        Call zzzCarregaParametrosNovo()

        ' Or does not short-circuit, so EOF is read even when loading fails. A failed query and an
        ' empty result both lead to the defaults branch.
        If Not xxxConsulta_Usuario_Parametros(glbCdUsuario, svcContainer) Or svcContainer.EOF Then
            Call glbGenericas.HabilitaHookTeclado()
            supAtribuiPropriedade("SubstituiArquivo", False)
            supAtribuiPropriedade("ConsultaBancoDados", False)
            supAtribuiPropriedade("DadosAcesso", "")
            supAtribuiPropriedade("EmailUsuario", "")
            supAtribuiPropriedade("TokenUsuarioGD", "")
            supAtribuiPropriedade("BloqueioDocumentoFD", False)
            supAtribuiPropriedade("AcessoEstendido", False)
        Else
            glbnmUsuario = svcContainer.FieldByName("nmUsuario").AsString
            glbnmCompletoUsuario = svcContainer.FieldByName("nmCompletoUsuario").AsString

            ' inEnterTabAtivo decides whether Enter acts as Tab, through the keyboard hook.
            If svcContainer.FieldByName("inEnterTabAtivo").AsBoolean Then
                Call glbGenericas.HabilitaHookTeclado()
            Else
                Call glbGenericas.DesabilitaHookTeclado()
            End If

            supAtribuiPropriedade("SubstituiArquivo", svcContainer.FieldByName("inSubstituiArquivo").AsBoolean)
            supAtribuiPropriedade("ConsultaBancoDados", svcContainer.FieldByName("inTipoConsulta").AsBoolean)
            supAtribuiPropriedade("DadosAcesso", svcContainer.FieldByName("dsDadosAcesso").TrimString)
            supAtribuiPropriedade("EmailUsuario", svcContainer.FieldByName("dsEmail").TrimString)
            supAtribuiPropriedade("TokenUsuarioGD", svcContainer.FieldByName("dsTokenGD").TrimString)
            supAtribuiPropriedade("BloqueioDocumentoFD", svcContainer.FieldByName("inBloqueioDocumentoFD").AsBoolean)
            supAtribuiPropriedade("AcessoEstendido", svcContainer.FieldByName("inAcessoEstendido").AsBoolean)

        End If
        ' If clsNotificacaoGD was never initialized, ConfiguraTimer finds no timer and does
        ' nothing.
        If supTemMDI() Then
            CObj(glbMDI).stbMDI.UserName = glbnmUsuario
            Call clsNotificacaoGD.ConfiguraTimer()
        End If

        Exit Sub
Trata_Erro:
        If supTrataErro(Err, "") Then Stop
    End Sub

    Friend Function xxxConsulta_SU_Parametros(ByVal parRetorno As clsContainer) As Boolean
        Dim strSQL As String

        strSQL = "SELECT dsChave, dsValor FROM SU_Parametros"

        Return parRetorno.LoadFromSQL(strSQL, Nothing, 640, False)
    End Function

    Friend Function xxxConsulta_Usuario_Parametros(parcdUsuario As Integer, ByVal parRetorno As clsContainer) As Boolean
        Dim strSQL As String

        strSQL = "SELECT U.nmUsuario, U.nmCompletoUsuario, U.inEnterTabAtivo"
        strSQL = strSQL & ", U.inSubstituiArquivo, U.inTipoConsulta, U.dsDadosAcesso"
        strSQL = strSQL & ", U.dsEmail, U.dsTokenGD"
        strSQL = strSQL & ", P.inBloqueioDocumentoFD, P.inAcessoEstendido"
        ' Parametros has no join condition, so each user row is paired with every Parametros row.
        ' The caller reads only the current row.
        strSQL = strSQL & " FROM Usuario U, Parametros P WHERE U.cdUsuario = " & parcdUsuario

        Return parRetorno.LoadFromSQL(strSQL, Nothing, 640, False)
    End Function

    Private Sub zzzCarregaParametrosNovo()
        Dim svcConsulta As New clsContainer

        ' On a failed query nothing is assigned, and the existing property values stay.
        If Not xxxConsulta_SU_Parametros(svcConsulta) Then Exit Sub

        ' Pairs are assigned in row order, so for a duplicate dsChave the last row's value is
        ' written last.
        Do While Not svcConsulta.EOF
            supAtribuiPropriedade(svcConsulta.Fields("dsChave").AsString, svcConsulta.Fields("dsValor").AsString)
            svcConsulta.MoveNext()
        Loop
    End Sub

    ''' <summary>
    ''' Returns the Name of the first menu among the MDI controls whose Tag equals parTag, or an
    ''' empty string when no menu matches.
    ''' </summary>
    Private Function zzzRetornaNomeMenu(ByVal parTag As String) As String
        Dim objItem As Object = Nothing

        For Each objItem In glbMDI.Controls6
            If supTypeOfMenu(objItem) Then
                If objItem.Tag = parTag Then
                    zzzRetornaNomeMenu = objItem.Name
                    Exit Function
                End If
            End If
        Next
        zzzRetornaNomeMenu = ""
    End Function

End Class
