' Supports the forms and menus of an MDI application, handles switching and counting logged-in
' users, and validates CNPJ and CPF numbers typed into controls or passed as text. Shared state
' lives in globals such as glbMDI, glbInformouSenha, glbCdUsuario and glbProtecaoTela. Every Try
' block reports errors through supTrataErro and breaks into the debugger when it returns True. The
' control validators (supValidaCGC, supValidaCPF, supValidaCGCCPF) pass the text to the string
' validators for the check-digit arithmetic. When the number is valid, they write it back to the
' control with a display mask.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports VBLibrary

Partial Public Module modTALMERIA


    ''' <summary>
    ''' Changes only VB6Label controls on the form to a transparent background. The form is
    ''' late-bound, so Controls6 is resolved at run time.
    ''' </summary>
    Public Sub supTornaLabelTransparente(parForm As Object)

        Dim I As Integer

        Try

            'Se o parâmetro passado não for um form, encerra.
            If Not supTypeOfForm(parForm) Then Exit Sub

            For I = 0 To parForm.Controls6.Count - 1

                If TypeOf parForm.Controls6(I) Is VB6Label Then
                    CType(parForm.Controls6(I), VB6Label).BackStyle = VB6BackStyleConstants.VB6Transparent
                End If

            Next I

        Catch ex As System.Exception

            If supTrataErro(Err) Then
                System.Diagnostics.Debugger.Break()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Works in two calls that share the same array. The call with True shows every hidden
    ''' non-separator menu of the MDI and records its Controls6 index. The later call with False
    ''' hides exactly those menus again.
    ''' </summary>
    Public Sub supTornaMenuVisivel(ByRef parMenuInvisivel() As Short, parVisivel As Boolean)

        Dim I As Integer

        Try

            'Se não tem MDI, encerra.
            If Not supTemMDI() Then Exit Sub

            If parVisivel Then

                ' Slot 0 is a placeholder, so recorded indexes start at 1. An empty result has an
                ' upper bound of 0, and the hiding loop then does nothing.
                ReDim parMenuInvisivel(0)

                For I = 0 To modGenericas.glbMDI.Controls6.Count - 1
                    If supTypeOfMenu(modGenericas.glbMDI.Controls6.Item(I)) Then
                        ' Menus whose caption is "-" are separator lines and are skipped. Menus
                        ' that are already visible are not recorded, so the hiding pass leaves
                        ' them visible.
                        If modGenericas.glbMDI.Controls6.Item(I).Caption <> "-" And Not modGenericas.glbMDI.Controls6.Item(I).Visible Then
                            modGenericas.glbMDI.Controls6.Item(I).Visible = True
                            'Guarda os menus tornados visíveis para destorná-los invisíveis.
                            ReDim Preserve parMenuInvisivel(0 To UBound6(parMenuInvisivel, 1) + 1)
                            parMenuInvisivel(UBound6(parMenuInvisivel, 1)) = I
                        End If
                    End If
                Next I

            Else

                ' Starts at 1 to skip the placeholder slot. The array must come from a call with
                ' True, because it holds indexes into the same Controls6 collection.
                For I = 1 To UBound6(parMenuInvisivel, 1)
                    modGenericas.glbMDI.Controls6.Item(parMenuInvisivel(I)).Visible = False
                Next I

            End If

        Catch ex As System.Exception

            If supTrataErro(Err) Then
                System.Diagnostics.Debugger.Break()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Every error handler in this module calls this and breaks into the debugger when it returns
    ''' True. It only passes the ErrObject on to TALMERIA.supTrataErro.
    ''' </summary>
    Public Function supTrataErro(parErr As ErrObject, Optional parRotina As String = "") As Boolean

        'Exibe uma mensagem de erro padrão descrevendo, se possível, as
        'causas do erro.
        '(Esta rotina deve ser chamada no controle de erro de cada procedure.)

        Return TALMERIA.supTrataErro(parErr)

    End Function


    ''' <summary>
    ''' Returns False without showing the login when any form refuses to close. An exception also
    ''' gives False. It returns True both after a successful login and after a cancelled one.
    ''' </summary>
    Public Function supTrocaUsuario(Optional parAbortaSistema As Boolean = True) As Boolean

        Try

            'Tenta fechar todos os forms.
            'Qualquer form que retornar uma mensagem de erro retorna False.
            'Impede a troca de usuário.
            If Not supFechaTodosForms("") Then Exit Function

            ' Clearing the flag lets the check after the login dialog tell whether a new login
            ' actually set it to a nonzero value.
            If parAbortaSistema Then glbInformouSenha = 0

            frmSenha.TrocaUsuario(parAbortaSistema)

            'Se o usuário passou no login...
            If glbInformouSenha <> 0 Then

                ' Permissions are recalculated for the user who just logged in before the screen
                ' protector starts again.
                glbHierarquiaMenus.AtualizaPermissoes()

                'Reinicia o protetor de tela.
                glbProtecaoTela.Habilitada = False
                ' Disabling and then enabling the screen protector restarts it for the new
                ' session.
                glbProtecaoTela.Habilitada = True

            Else

                'Se o usuário não passou no login, mas clicou em Cancelar,
                'informa que já tentou o login para forçar a rotina chamadora
                'a fase de .Visible = True
                If Not parAbortaSistema Then glbInformouSenha = 1

            End If

            supTrocaUsuario = True

        Catch ex As System.Exception

            If supTrataErro(Err) Then
                System.Diagnostics.Debugger.Break()
            End If
            supTrocaUsuario = False

        End Try

    End Function

    Public Function supUnicoUsuario(Optional parMensagem As String = "", Optional parExibeMensagem As Boolean = True) As Boolean

        Dim intUsuarios As Integer

        'Verifica se existe apenas um usuário com o sistema aberto.
        intUsuarios = xxxConta_Conexoes_Banco()
        ' Any count of 1 or less, including zero or a negative result, counts as exclusive access.
        If intUsuarios > 1 Then

            If parExibeMensagem Then

                'Exibe uma mensagem de operação cancelada.
                If parMensagem = "" Then
                    ' The default text includes the live count. For example, with 3 connections it
                    ' reads "Há 3 usuários acessando".
                    parMensagem = "Os procedimentos de salvamento, verificação ou restauração da cópia de segurança " & _
                                  "exigem a exclusividade de acesso ao sistema. Há " & intUsuarios & " usuários acessando " & _
                                  "o sistema neste momento. " & _
                                  "Operação cancelada."
                End If
                supSMsgBox(parMensagem, vbExclamation)

            End If

            supUnicoUsuario = False

        Else

            supUnicoUsuario = True

        End If

    End Function

    Public Function supUsuarioAdministrador(Optional parUsuario As Short = 0) As Boolean

        'Verifica se um usuário tem direitos de Administrador.
        '   parUsuario - Se vazio, dá por default o usuário logado.

        If parUsuario = 0 Then parUsuario = glbCdUsuario

        supUsuarioAdministrador = xxxExiste_GrupoUsuarios_Usuario_inAdministrador(parUsuario)

    End Function

    Public Function supUsuarioDisponivel() As Boolean

        'Confirma se o usuário ainda está conectado ao SQL Server
        'e se o número de conexões ainda não passou do limite
        'de usuários permitidos.

        Dim intNrUsuarios As Integer
        Dim intQtConexoes As Integer

        intNrUsuarios = xxxRetorna_Parametros_nrUsuarios()

        ' A limit of zero or less falls through to the "exceeded" message and returns False.
        If intNrUsuarios > 0 Then

            'Verifica quantos usuários estão conectados ao SQL Server.
            intQtConexoes = xxxConta_Conexoes_Banco_program_name(glbObjetoApp.Title)

            ' A count of -1 means the count failed and is rejected. Otherwise the count may equal
            ' the limit: with a limit of 5, 5 connections pass and 6 fail.
            If (intQtConexoes <> -1) And (intQtConexoes <= intNrUsuarios) Then

                supUsuarioDisponivel = True
                Exit Function

            End If

        End If

        supSMsgBox("O número de usuários com acesso ao Sistema foi excedido.", vbExclamation)
        supUsuarioDisponivel = False

    End Function

    ''' <summary>
    ''' Only delegates to TALMERIA.supValidaCampo.
    ''' </summary>
    Public Function supValidaCampo(parCampo As Object) As Boolean

        'Habilita as validações, dependendo do tipo de controle passado
        'por parâmetro.

        Return TALMERIA.supValidaCampo(parCampo)

    End Function

    Public Function supValidacao(parCampo As Object) As Boolean

        Return TALMERIA.supValidacao(parCampo)

    End Function


    ''' <summary>
    ''' Validates a CNPJ in a control. On success it rewrites the control's text with the display
    ''' mask that fits the control type. On failure the control is left unchanged and False is
    ''' returned.
    ''' </summary>
    Public Function supValidaCGC(parCampo As Object) As Boolean

        Dim strCgc As String

        strCgc = ""

        Try

            'Ajusta o tamanho do texto para padrão.
            strCgc = Format6(parCampo.Text, "00000000000000", 0, 0)

            ' The check-digit test runs on the text zero-filled to 14 characters.
            If Not supValidaCGCString(strCgc) Then
                supValidaCGC = False
                Exit Function
            End If

            'Retorna o formato de exibição (texto).
            If supTypeOfBravoVex(parCampo) Then
                parCampo.Mask = "00000000/0000-00"
                parCampo.ThousandDelimiter = True
                parCampo.Text = strCgc
            ElseIf supTypeOfMaskEdBox(parCampo) Then
                ' Prepends zeros until the text has exactly 14 characters.
                While Len6(strCgc) <> 14
                    strCgc = "0" & strCgc
                End While
                ' The dotted Format is set only when the control's own Mask has no dot, so an
                ' existing dotted mask is kept.
                If InStr(parCampo.Mask, ".") = 0 Then
                    parCampo.Format = "00\.000\.000/0000-00"
                End If
                parCampo.Text = strCgc
            End If

            supValidaCGC = True

        Catch ex As System.Exception

            If supTrataErro(Err) Then
                System.Diagnostics.Debugger.Break()
            End If
            supValidaCGC = False

        End Try

    End Function

    ''' <summary>
    ''' An empty value or a value of zero is valid only when the field is optional. Text that CDec
    ''' cannot convert throws, and the handler returns False.
    ''' </summary>
    Public Function supValidaCGCCPF(parCampo As Object, parObrigatorio As Boolean, parMostraErro As Boolean) As Boolean

        'Retorno: True, se o valor for válido. False, se o valor for inválido.

        Dim I As Integer
        Dim vntCGCCPF As String

        vntCGCCPF = ""

        Try

            vntCGCCPF = parCampo.Text

            If Trim(vntCGCCPF) = "" Then
                supValidaCGCCPF = Not parObrigatorio
            ElseIf CDec(vntCGCCPF) = 0 Then
                supValidaCGCCPF = Not parObrigatorio
            Else

                ' For a masked edit box, only the digits of FormattedText are kept, so literal
                ' mask characters do not count toward the length. For other controls, the length
                ' counts every character of Text.
                If supTypeOfMaskEdBox(parCampo) Then

                    vntCGCCPF = ""
                    For I = 1 To Len6(parCampo.FormattedText)
                        If IsNumeric6(Mid(parCampo.FormattedText, I, 1)) Then
                            vntCGCCPF = vntCGCCPF & Mid(parCampo.FormattedText, I, 1)
                        End If
                    Next I

                End If

                'Chama a rotina de validação de acordo com o tamanho do número.
                If Len6(vntCGCCPF) > 11 Then
                    supValidaCGCCPF = supValidaCGC(parCampo)
                Else
                    supValidaCGCCPF = supValidaCPF(parCampo, False)
                End If

            End If

            ' The message uses the same length rule as the dispatch above, so it names the type
            ' that was actually checked.
            If Not supValidaCGCCPF And parMostraErro Then
                If Len6(vntCGCCPF) > 11 Then
                    supSMsgBox("O número do CNPJ é inválido.", 48)
                Else
                    supSMsgBox("O número do CPF é inválido.", 48)
                End If
                supVoltaCampo(parCampo)
            End If

        Catch ex As System.Exception

            If supTrataErro(Err) Then
                System.Diagnostics.Debugger.Break()
            End If
            supValidaCGCCPF = False

        End Try

    End Function

    Public Function supValidaCGCCPFString(parCGCCPF As String) As Boolean

        Dim I As Integer
        Dim strAux As String

        strAux = ""

        Try

            ' Unlike supValidaCGCCPF, blank input is always invalid here, because this function
            ' has no flag for optional fields.
            If Trim(parCGCCPF) = "" Then
                supValidaCGCCPFString = False
                Exit Function
            End If

            'Guarda somente os caracteres numéricos do string.
            For I = 1 To Len6(parCGCCPF)
                If IsNumeric6(Mid(parCGCCPF, I, 1)) Then
                    strAux = strAux & Mid(parCGCCPF, I, 1)
                End If
            Next

            ' The length rule and the validation both use the digits only.
            If Len6(strAux) > 11 Then
                supValidaCGCCPFString = supValidaCGCString(strAux)
            Else
                supValidaCGCCPFString = supValidaCPFString(strAux, False)
            End If

        Catch ex As System.Exception

            If supTrataErro(Err) Then
                System.Diagnostics.Debugger.Break()
            End If
            supValidaCGCCPFString = False

        End Try

    End Function

    ''' <summary>
    ''' Computes the two CNPJ check digits with mod-11 weighted sums and compares them with
    ''' positions 13 and 14.
    ''' </summary>
    Public Function supValidaCGCString(parCGC As String) As Boolean

        Dim I As Integer
        Dim strCGC As String
        Dim DWSomaPonderada As Decimal
        Dim PSA As Decimal
        Dim PSB As Decimal
        Dim intNr As Integer

        strCGC = ""

        Try

            'Ajusta o tamanho do texto para padrão.
            strCGC = Format6(parCGC, "00000000000000", 0, 0)

            'Calcula o primeiro Digito Verificador
            I = 1
            DWSomaPonderada = 0

            ' Uses weight characters 2 to 13, which are "543298765432", multiplied by digits 1 to
            ' 12.
            For intNr = 2 To 13
                DWSomaPonderada = DWSomaPonderada + (CDec(Mid("6543298765432", intNr, 1)) * CDec(Mid(strCGC, I, 1)))
                I = I + 1
            Next intNr

            ' PSB is the sum mod 11. For a sum of 105, PSA is 9 and PSB is 105 - 99 = 6, so the
            ' expected digit is 11 - 6 = 5.
            PSA = Fix(DWSomaPonderada / 11)
            PSB = DWSomaPonderada - (PSA * 11)

            ' A remainder of 0 or 1 gives a check digit of 0, so the result always stays in the
            ' range 0 to 9.
            If PSB = 0 Or PSB = 1 Then
                intNr = 0
            Else
                intNr = 11 - PSB
            End If

            If intNr <> CShort(Mid(strCGC, 13, 1)) Then
                supValidaCGCString = False
                Exit Function
            End If

            'Calcula o segundo Digito Verificador
            I = 1
            DWSomaPonderada = 0

            ' The second digit uses all 13 weights over digits 1 to 13, so it includes the first
            ' check digit just verified.
            For intNr = 1 To 13
                DWSomaPonderada = DWSomaPonderada + (CDec(Mid("6543298765432", intNr, 1)) * CDec(Mid(strCGC, I, 1)))
                I = I + 1
            Next intNr

            PSA = Fix(DWSomaPonderada / 11)
            PSB = DWSomaPonderada - (PSA * 11)

            If PSB = 0 Or PSB = 1 Then
                intNr = 0
            Else
                intNr = 11 - PSB
            End If

            ' A non-digit in position 14 makes CShort throw, and the handler returns False.
            supValidaCGCString = intNr = CShort(Mid(strCGC, 14, 1))

        Catch ex As System.Exception

            If supTrataErro(Err) Then
                System.Diagnostics.Debugger.Break()
            End If
            supValidaCGCString = False

        End Try

    End Function

    ''' <summary>
    ''' Equivalent to the two-argument overload with parInvalidaEspeciais set to False, so
    ''' repeated-digit CPFs are not rejected.
    ''' </summary>
    Public Function supValidaCPF(parCampo As Object) As Boolean

        supValidaCPF = supValidaCPF(parCampo, False)

    End Function

    ''' <summary>
    ''' Works the same way as supValidaCGC but for an 11-digit CPF, trimming the text before
    ''' zero-filling it.
    ''' </summary>
    Public Function supValidaCPF(parCampo As Object, parInvalidaEspeciais As Boolean) As Boolean

        Dim strCpf As String

        strCpf = ""

        Try

            'Transforma o texto e formato padrão.
            strCpf = Format6(Trim(parCampo.Text), "00000000000", 0, 0)

            If Not supValidaCPFString(strCpf, parInvalidaEspeciais) Then
                supValidaCPF = False
                Exit Function
            End If


            If supTypeOfBravoVex(parCampo) Then
                parCampo.Mask = "000000000-00"
                parCampo.ThousandDelimiter = True
                parCampo.Text = strCpf
            ElseIf supTypeOfMaskEdBox(parCampo) Then
                ' For a masked edit box, prepends zeros until the text length equals the control's
                ' MaxLength, not a fixed 11.
                While parCampo.MaxLength <> Len6(strCpf)
                    strCpf = "0" & strCpf
                End While
                If InStr(parCampo.Mask, ".") = 0 Then
                    parCampo.Format = "000\.000\.000\-00"
                End If
                parCampo.Text = strCpf
            End If

            supValidaCPF = True

        Catch ex As System.Exception

            If supTrataErro(Err) Then
                System.Diagnostics.Debugger.Break()
            End If
            supValidaCPF = False

        End Try

    End Function

    Public Function supValidaCPFString(parCPF As String) As Boolean

        supValidaCPFString = supValidaCPFString(parCPF, False)

    End Function

    ''' <summary>
    ''' Checks the two CPF check digits with the same mod-11 rule used for the CNPJ. It can
    ''' optionally reject numbers made of a single repeated digit.
    ''' </summary>
    Public Function supValidaCPFString(parCPF As String, parInvalidaEspeciais As Boolean) As Boolean

        Dim I As Integer
        Dim intResult As Integer
        Dim dblSoma As Decimal
        Dim PSA As Decimal
        Dim PSB As Decimal
        Dim strCPF As String

        strCPF = ""

        Try

            'Transforma o texto e formato padrão.
            strCPF = Format6(Trim(parCPF), "00000000000", 0, 0)

            If parInvalidaEspeciais Then
                ' Both the list and the probe are wrapped in semicolons, so only an exact
                ' 11-character entry matches and never a substring that spans two entries.
                If InStr(";00000000000;" _
                            & "11111111111;" _
                            & "22222222222;" _
                            & "33333333333;" _
                            & "44444444444;" _
                            & "55555555555;" _
                            & "66666666666;" _
                            & "77777777777;" _
                            & "88888888888;" _
                            & "99999999999;", _
                            ";" & strCPF & ";") > 0 Then

                    'Sequência de um único número de 0 a 9 repetido onze vezes.
                    supValidaCPFString = False
                    Exit Function
                End If
            End If

            I = 1
            dblSoma = 0

            'Calcula o primeiro digito verificador
            For intResult = 2 To 10
                ' Each weight is two characters from the table. When intResult is 2, the position
                ' is 3 and the weight is "10". When intResult is 10, the position is 19 and the
                ' weight is "02". This gives weights 10 down to 2 over digits 1 to 9.
                dblSoma = dblSoma + (CDec(Mid("11100908070605040302", (((intResult - 1) * 2) + 1), 2)) * CDec(Mid(strCPF, I, 1)))
                I = I + 1
            Next intResult

            PSA = Fix(dblSoma / 11)
            PSB = dblSoma - (PSA * 11)

            ' The same rule as for the CNPJ: remainders 0 and 1 give a check digit of 0, and any
            ' other remainder r gives 11 - r.
            If PSB = 0 Or PSB = 1 Then
                intResult = 0
            Else
                intResult = 11 - PSB
            End If

            If intResult <> CShort(Mid(strCPF, 10, 1)) Then
                supValidaCPFString = False
                Exit Function
            End If


            I = 1
            dblSoma = 0

            'Calcula o segundo digito verificador
            For intResult = 1 To 10
                ' Starting at intResult 1 brings in weight "11" for digit 1, so weights 11 down to
                ' 2 cover digits 1 to 10, including the first check digit.
                dblSoma = dblSoma + (CDec(Mid("11100908070605040302", (((intResult - 1) * 2) + 1), 2)) * CDec(Mid(strCPF, I, 1)))
                I = I + 1
            Next intResult

            PSA = Fix(dblSoma / 11)
            PSB = dblSoma - (PSA * 11)

            If PSB = 0 Or PSB = 1 Then
                intResult = 0
            Else
                intResult = 11 - PSB
            End If

            supValidaCPFString = intResult = CShort(Mid(strCPF, 11, 1))

        Catch ex As System.Exception

            If supTrataErro(Err) Then
                System.Diagnostics.Debugger.Break()
            End If
            supValidaCPFString = False

        End Try

    End Function

    Public Function supValidaData(parCampo As Object, ByRef parDataRetorno As Object) As Boolean

        ' Delegates to supValidaDataEx and always passes the literal "1753" as the third argument.
        Return supValidaDataEx(parCampo, parDataRetorno, "1753")

    End Function

End Module
