' Validates user input and gates access to functions. supValidaDataEx reads a date from one of
' several control kinds, checks its year against a lower bound and the current year plus 500, and
' returns the parsed date through a ByRef argument; on failure it shows a message and hands the
' control to supVoltaCampo. supValidaEmail applies character rules to an address, and supValidaXML
' hands a file to suInterop.Rotinas. supVerificaAutorizacao runs the double-custody flow: it
' checks expiry, system lock and stored access credentials, chooses permission column names by
' action, queries the permission, and may show frmAutorizacao modally, reading the outcome from
' its active control. supVerificaAutorizacaoToken passes its arguments on to clrToken.
Option Strict Off
Option Explicit On

Imports System.Data.Sql
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports LannoLia.infNetAPI.xsd

Imports System.Net.Mail
Imports VBLibrary

Partial Public Module modTALMERIA

#Region "Shared Global Variables"
#End Region

#Region "Public Shared Function supValidaDataEx(parCampo, Optional parDataRetorno, Optional parAnoInicial) As Boolean"
    ''' <summary>
    ''' Returns True when parCampo holds an acceptable date, and writes that date into
    ''' parDataRetorno for every kind except the grid. Which text is read and which mask applies
    ''' depend on the control kind. The year must be at least parAnoInicial and at most Year(Today)
    ''' + 500. On failure parDataRetorno gets 1/1/1900, a message is shown and False is returned.
    ''' </summary>
    Public Function supValidaDataEx(parCampo As Object, Optional ByRef parDataRetorno As Object = "(Missing Value)" & vbVerticalTab & vbFormFeed, Optional parAnoInicial As String = "") As Boolean

        ' Stays 0 on any path that jumps away before a year is read, so the failure message then
        ' uses the lower bound.
        Dim lngAno As Short
        Dim strTituloMensagem As String
        Dim strMascara As String
        Dim strData As String

        VB6VariantMethods.FixOptionalParameter6(parDataRetorno)

        strTituloMensagem = vbNullString
        strMascara = vbNullString
        strData = vbNullString

        'importantissimo nao tirar esta linha, pois se o campo for um mask edit box
        'com o formato de data, vai dar erro se o formato não estiver correto.
        On Error Resume Next

        'se não passar o ano, assume 1900 como ano mínimo.
        If Not VB6Methods.IsNumeric6(parAnoInicial) Then
            ' Makes the later comparisons with lngAno numeric; for example, an empty argument
            ' becomes a minimum of 1900.
            parAnoInicial = "1900"
        End If

        If supTypeOfBravoVex(parCampo) OrElse TypeOf parCampo Is PrilaLio.ISUMask Then
            strTituloMensagem = parCampo.Caption
            strData = parCampo.FormattedText
            ' Four-digit-year masks take the year from the last four characters: "15/03/2024"
            ' gives 2024, and DateValue later parses the text unchanged.
            If parCampo.Mask = "MM/YYYY" Or parCampo.Mask = "DD/MM/YYYY" Then
                lngAno = Right(strData, 4)
                strMascara = vbNullString
            Else
                If parCampo.Mask = "MM/YY" Or parCampo.Mask = "DD/MM/YY" Then
                    ' Two-digit-year masks skip the range check. "MM/YY" gets a day prefix, so
                    ' "03/24" is parsed as "01/03/24".
                    strMascara = If(parCampo.Mask = "MM/YY", "01/", "")
                    GoTo Validado
                ElseIf parCampo.Mask = "YYYY" Or parCampo.Mask = "YY" Then
                    lngAno = strData
                    ' A year on its own is parsed as the first of January; "2024" becomes
                    ' "01/01/2024". Only "YYYY" goes on to the range check.
                    strMascara = "01/01/"
                    If parCampo.Mask = "YY" Then GoTo Validado
                Else
                    GoTo Invalid
                End If
            End If
        ElseIf supTypeOfTextBox(parCampo) Then
            strTituloMensagem = vbNullString
            strData = parCampo.Text
            ' A plain text box must hold exactly 10 characters and pass supIsDate before its last
            ' four are taken as the year.
            If VB6Methods.Len6(strData) = 10 Then
                If supIsDate(strData) = False Then
                    GoTo Invalid
                End If
                lngAno = Right(strData, 4)
                strMascara = vbNullString
            Else
                GoTo Invalid
            End If
        ElseIf supTypeOfMaskEdBox(parCampo) Then
            strTituloMensagem = vbNullString
            strData = parCampo.Text

            ' A masked edit box is only accepted with the "##/##/####" mask; any other mask fails.
            If parCampo.Mask = "##/##/####" Then
                If supIsDate(strData) = False Then
                    GoTo Invalid
                End If
                lngAno = Right(strData, 4)
                strMascara = vbNullString
            Else
                GoTo Invalid
            End If
        ElseIf supTypeOfSUGrid(parCampo) Then
            ' For the grid, the column name is the message title, and the mask comes from the
            ' current column's EditMask.
            strTituloMensagem = parCampo.ColumnName(parCampo.ColumnIndex)
            strData = parCampo.Text
            If parCampo.EditMask(parCampo.ColumnIndex) = "MM/YYYY" Or parCampo.EditMask(parCampo.ColumnIndex) = "DD/MM/YYYY" Then
                lngAno = Right(strData, 4)
                strMascara = vbNullString
            Else
                If parCampo.EditMask(parCampo.ColumnIndex) = "MM/YY" Or parCampo.EditMask(parCampo.ColumnIndex) = "DD/MM/YY" Then
                    strMascara = If(parCampo.EditMask(parCampo.ColumnIndex) = "MM/YY", "01/", "")
                    GoTo Validado
                ElseIf parCampo.EditMask(parCampo.ColumnIndex) = "YYYY" Or parCampo.EditMask(parCampo.ColumnIndex) = "YY" Then
                    lngAno = strData
                    strMascara = "01/01/"
                    If parCampo.EditMask(parCampo.ColumnIndex) = "YY" Then GoTo Validado
                Else
                    GoTo Invalid
                End If
            End If
        Else
            strTituloMensagem = ""
            ' Any other object fails at once, and its value is shown in the message.
            strData = parCampo
            GoTo Invalid
        End If

        ' Under On Error Resume Next, a year that failed to convert leaves lngAno at 0, which
        ' fails this check for any positive minimum.
        If lngAno < parAnoInicial Then GoTo Invalid
        If lngAno > Year(Today) + 500 Then GoTo Invalid

Validado:
        ' Clears earlier errors so that the Err.Number test below reflects only the DateValue
        ' conversion.
        Err.Clear()
        If supTypeOfTextBox(parCampo) Then
            ' The text box is parsed from its Text. The other kinds use FormattedText with the
            ' mask prefix. Nothing is assigned for the grid, so parDataRetorno keeps its incoming
            ' value.
            zzzAtribuiByRef(parDataRetorno, DateValue(parCampo.Text))
        Else
            If Not supTypeOfSUGrid(parCampo) Then
                zzzAtribuiByRef(parDataRetorno, DateValue(strMascara & parCampo.FormattedText))
            End If
        End If

        If Err.Number <> 0 Then GoTo Invalid

        supValidaDataEx = True

        Exit Function

Invalid:

        zzzAtribuiByRef(parDataRetorno, VB6Methods.CDate6(#1/1/1900#))

        If strTituloMensagem = "" Then strTituloMensagem = "A data"
        ' Drops a trailing colon from a caption; "Data:" becomes "Data" before the sentence is
        ' built.
        If Right(strTituloMensagem, 1) = ":" Then
            strTituloMensagem = Left(strTituloMensagem, VB6Methods.Len6(strTituloMensagem) - 1)
        End If

        If strData <> "" Then strData = " (" & strData & ")"

        ' The lower-bound message is chosen whenever lngAno is under the minimum, including the 0
        ' case. Every other failure, such as a bad format, gets the upper-bound wording.
        If lngAno < parAnoInicial Then
            supMsgBox(strTituloMensagem & " não pode ser menor que 01/01/" & parAnoInicial & strData & ".", vbExclamation, "")
        Else
            supMsgBox(strTituloMensagem & " não pode ser maior que 31/12/" & (Year(Today) + 500) & strData & ".", vbExclamation, "")
        End If
        Call supVoltaCampo(parCampo)

        supValidaDataEx = False

    End Function
#End Region

#Region "Public Shared Function supValidaEmail(strCampo As String) As Boolean "
    Public Function supValidaEmail(parEmail As String) As Boolean

        Dim wEmails As Object
        Dim wEmail As Object
        Dim i As Integer
        Dim wCaracter As String

        Try

            wEmails = VB6Methods.Split6(parEmail, "@", -1, CompareMethod.Binary)

            ' UBound of 1 means exactly one "@"; "a@b@c" gives 2 and fails.
            If VB6ArrayMethods.UBound6(wEmails, 1) <> 1 Then
                supValidaEmail = False
                Exit Function
            End If

            For Each wEmail In wEmails

                If VB6Methods.Len6(wEmail) <= 0 Then
                    supValidaEmail = False
                    Exit Function
                End If

                For i = 1 To VB6Methods.Len6(wEmail)
                    ' Characters are lowercased first, so upper-case letters pass the alphabet
                    ' test.
                    wCaracter = LCase(Mid(wEmail, i, 1))
                    If InStr("abcdefghijklmnopqrstuvwxyz_-.", wCaracter) <= 0 And Not VB6Methods.IsNumeric6(wCaracter) Then
                        supValidaEmail = False
                        Exit Function
                    End If
                Next

                If Left(wEmail, 1) = "." Or Right(wEmail, 1) = "." Then
                    supValidaEmail = False
                    Exit Function
                End If

            Next

            ' Index 1 is the part after "@".
            If InStr(wEmails(1), ".") <= 0 Then
                supValidaEmail = False
                Exit Function
            End If

            supValidaEmail = (InStr(parEmail, "..") = 0)

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
            supValidaEmail = False
        End Try
    End Function
#End Region

#Region "Public Shared Function supValidaXml"
    ''' <summary>
    ''' Creates a new Rotinas instance on each call and returns whatever its ValidaXml reports for
    ''' the file.
    ''' </summary>
    Public Function supValidaXML(parArquivo As String) As Boolean
        Dim objRotina As New suInterop.Rotinas
        supValidaXML = objRotina.ValidaXml(parArquivo)
    End Function
#End Region

#Region "Public Shared Function supVerificaAutorizacao(parMenu As Form, Optional parBotao As String = "") As Boolean"
    Public Function supVerificaAutorizacao(parMenu As Object, Optional parBotao As String = "") As Boolean

        ' PROPÓSITO: Esta função valida as possíveis utilizações das funções de Dupla Custódia.

        ' PARÂMETROS: 1) Evento do Menu:
        '                   -Toda dupla custódia é relacionada a um menu do sistema.
        '               2) Botão:
        '                   - A dupla custódia pode ser executadas por Gravação ou Exclusão.
        '                   - Caso seja gravação, utilizar a constante DCUST_ACAO_GRAVAR,
        '                     caso seja exclusão, utilizar a constante DCUST_ACAO_EXCLUIR.

        Dim strCodigoMenu As String = vbNullString
        Dim strSenha As String = vbNullString
        Dim strCaption As String = vbNullString
        Dim strInfoUsuarioLogado As String = vbNullString
        Dim blnTesteDuplaCustodia As Boolean
        Dim strMensagemErro As String = vbNullString
        Dim strOrigemAcesso As String = vbNullString
        Dim rstPermissao As clsContainer

        ' Any runtime error from here on shows the failure message and returns False.
        On Error GoTo Nao_Autorizado
        ' These two exits return the default False without the failure message below.
        If supDataAtualExpirada() Then Exit Function

        If Not zzzVerificaBloqueioSistema() Then Exit Function

        ' A non-empty parBotao selects action double custody; an empty one means access to the
        ' function itself.
        blnTesteDuplaCustodia = (parBotao <> vbNullString)

        'recupera a propriedade "AcessoEstendido" se ela existir (se nao, assume False)
        If CBool(supRetornaPropriedade("AcessoEstendido", False)) Then
            'Busca as informações do usuário logado atualmente.
            strInfoUsuarioLogado = xxxRetorna_Usuario_dsDadosAcesso(glbCdUsuario)
            'Verifica se já não estão presentes no computador as credenciais do usuario logado.
            If CStr(supRetornaPropriedade("DadosAcesso", "")) <> strInfoUsuarioLogado Then
                ' The stored access info is read as ";"-separated fields. When there are five of
                ' them, fields 0, 2 and 4 are shown as time, computer and user.
                Dim ibuStringDados() As String = VB6Methods.Split6(strInfoUsuarioLogado, ";", -1, CompareMethod.Binary)
                strMensagemErro = "Foram detectadas inconsistências durante a verificação de suas " & vbNewLine
                strMensagemErro &= "credenciais de acesso ao sistema. Possivelmente, outro usuário " & vbNewLine
                strMensagemErro &= "acessou o sistema com suas credenciais a partir de outro computador." & vbNewLine & vbNewLine
                strMensagemErro &= "As informações do último acesso ao sistema por essas credenciais foram:" & vbNewLine & vbNewLine

                If VB6ArrayMethods.UBound6(ibuStringDados, 1) = 4 Then
                    strMensagemErro &= "Hora: " & ibuStringDados(0) & vbNewLine
                    strMensagemErro &= "Computador: " & ibuStringDados(2) & vbNewLine
                    strMensagemErro &= "Usuário: " & ibuStringDados(4)
                Else
                    strMensagemErro &= "Não foi possível determinar as informações do último acesso ao sistema."
                End If
                supSMsgBox(strMensagemErro, 48)
                ' After the credential warning, the user also sees the generic failure message.
                GoTo Nao_Autorizado
            End If
        End If

        If blnTesteDuplaCustodia Then
            'Se não há a necessidade de realizar dupla custódia na propriedade do formulário, autoriza.
            If Not CBool(supRetornaPropriedade("DuplaCustodiaAcao", False)) Then
                ' Action checks apply only when the form property DuplaCustodiaAcao is set, and an
                ' unknown action name is authorized.
                Return True
            End If

            'Monta as strings auxiliares caso seja dupla custódia de exclusão ou gravação
            Select Case parBotao
                Case "Grava"
                    ' These three strings name the columns read from the permission query: the
                    ' authorizer type flag, the authorizer code and the authorization flag.
                    strCaption = "tpAutorizadorGravacao"
                    strCodigoMenu = "cdAutorizadorGravacao"
                    strSenha = "inAutorizacaoGravacao"
                Case "Exclui"
                    strCaption = "tpAutorizadorExclusao"
                    strCodigoMenu = "cdAutorizadorExclusao"
                    strSenha = "inAutorizacaoExclusao"
                Case Else
                    Return True
            End Select
        Else
            'Dupla custódia de função
            strCaption = "tpAutorizador"
            strCodigoMenu = "cdUsuarioAutorizador"
            strSenha = "inAutorizacao"
        End If

        ' parMenu may be a form-like object, whose Tag identifies the access origin, or the
        ' identifier itself.
        If VB6VariantMethods.IsObject6(parMenu) Then
            strOrigemAcesso = parMenu.Tag
        Else
            strOrigemAcesso = parMenu
        End If
        rstPermissao = New clsContainer
        'Tenta buscar no banco de dados por uma permissão de autorização.
        If xxxConsulta_PermissaoGravacaoExclusao_Extra(glbCdUsuario, strOrigemAcesso, strCaption, strCodigoMenu, strSenha, blnTesteDuplaCustodia, rstPermissao) Then
            If Not rstPermissao.EOF Then
                'Busca o nome do usuário caso ele esteja cadastrado, se ele não estiver, permite que o usuário se cadastre.
                If rstPermissao.Fields(strCaption).AsInteger = 1 Then
                    If rstPermissao.Fields(strCodigoMenu).AsString <> vbNullString Then
                        frmAutorizacao.mskNmUsuario.Text = xxxRetorna_Usuario_nmUsuario(rstPermissao.Fields(strCodigoMenu).AsString)
                        frmAutorizacao.mskNmUsuario.Enabled = False
                    End If
                End If

                'Verifica e monta a área de senha temporária caso seja necessário (Desbloqueio).
                If xxxExiste_AutorizacaoTemporaria_Menu(glbCdUsuario, strOrigemAcesso) Then
                    ' Showing the temporary-password field pushes the lines and buttons down by
                    ' its height plus 150. The form grows by the same amount, so the layout keeps
                    ' its spacing.
                    frmAutorizacao.mskSenhaTemporaria.Visible = True
                    frmAutorizacao.mskSenhaTemporaria.Top = frmAutorizacao.mskDsSenha.Top + frmAutorizacao.mskDsSenha.Height + 120
                    frmAutorizacao.mskSenhaTemporaria.Left = 430

                    frmAutorizacao.Height = frmAutorizacao.mskSenhaTemporaria.Height + 150 + frmAutorizacao.Height
                    frmAutorizacao.Line1.Y1 = frmAutorizacao.mskSenhaTemporaria.Height + 150 + frmAutorizacao.Line1.Y1
                    frmAutorizacao.Line1.Y2 = frmAutorizacao.mskSenhaTemporaria.Height + 150 + frmAutorizacao.Line1.Y2

                    frmAutorizacao.Line2.Y1 = frmAutorizacao.mskSenhaTemporaria.Height + 150 + frmAutorizacao.Line2.Y1
                    frmAutorizacao.Line2.Y2 = frmAutorizacao.mskSenhaTemporaria.Height + 150 + frmAutorizacao.Line2.Y2

                    frmAutorizacao.cmdOK.Top = frmAutorizacao.mskSenhaTemporaria.Height + 150 + frmAutorizacao.cmdOK.Top
                    frmAutorizacao.cmdCancela.Top = frmAutorizacao.mskSenhaTemporaria.Height + 150 + frmAutorizacao.cmdCancela.Top
                End If
                ' The dialog receives the mode, action and origin before it is shown modally.
                frmAutorizacao.DuplaCustodiaAcao = blnTesteDuplaCustodia
                frmAutorizacao.AcaoDuplaCustodiaAcao = parBotao
                frmAutorizacao.Tag = strOrigemAcesso
                frmAutorizacao.Show(1, Nothing)
                ' Cancellation is detected by cmdCancela being the active control after the dialog
                ' closes. Any other outcome counts as authorized, and the form is unloaded on both
                ' paths.
                If supActiveControlReal(frmAutorizacao) Is frmAutorizacao.cmdCancela Then
                    VB6Methods.Unload6(frmAutorizacao)
                    Return False
                Else
                    VB6Methods.Unload6(frmAutorizacao)
                End If
            End If
            Return True
        End If
Nao_Autorizado:
        supSMsgBox("A autorização para " & If(blnTesteDuplaCustodia, "a execução da ação", "o acesso à função") & " não foi bem sucedida.", 48)
        Return False
    End Function
#End Region

#Region "Public Shared Function supVerificaAutorizacaoToken(parMenu As Form, Optional parBotao As String = "") As Boolean"
    Public Function supVerificaAutorizacaoToken(parMenu As Object, Optional parBotao As String = "", Optional parNumeroSerie As String = "", Optional parModoSenha As Boolean = False) As Boolean
        ' Only a False from the caller is replaced by supDominioJalbeniaOuDesenvolvimento(); a
        ' True is kept.
        If parModoSenha = False Then
            parModoSenha = supDominioJalbeniaOuDesenvolvimento()
        End If
        ' The result depends entirely on clrToken.VerificaAutorizacao, which gets the caller's
        ' menu, action and serial number unchanged.
        Return clrToken.VerificaAutorizacao(parMenu, parBotao, parNumeroSerie, parModoSenha)
    End Function
#End Region

End Module
