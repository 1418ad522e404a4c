' Asks for a user code typed by hand and accepts it only if it fits the ranges allowed for the
' current system and is not already used in the Usuario table. Grava runs both checks and closes
' the form when the code is free, and Gravou tells the caller. Any edit enables Grava; Limpa
' clears the field and disables it.
Imports VBLibrary

Public Class clrNovoUsuarioSemNumeracaoAutomatica
    Inherits SUControlador

    ''' <summary>
    ''' True only when the last Grava found the code unused, in which case the form is closed.
    ''' </summary>
    Dim glfGravou As Boolean
    Public ReadOnly Property Gravou()
        Get
            Return glfGravou
        End Get
    End Property

    Public Sub Form_Load()
        Call supAtribuiIcone(Form)
        Call supCentralizaForm(Form)
        glfGravou = False
    End Sub

    Public Sub mskNovoCodigo_Change()
        sbbButtonBar.Buttons.Item("Grava").Enabled = True
    End Sub

    Public Sub mskNovoCodigo_Leave()
        Try
            If Not supValidaCampo(mskNovoCodigo) Then Exit Sub
            If Not supCampoPreenchido(mskNovoCodigo) Then Exit Sub
            ' Outside desktop, leaving a valid, filled field also enables Grava.
            If Not supAmbienteDesktop() Then
                sbbButtonBar.Buttons.Item("Grava").Enabled = True
            End If

        Catch e As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Public Sub sbbButtonBar_Grava()
        Dim wpfRs As DAORecordset

        Try
            ' 900–949 is only for SiglaSistema CIcetil and 950–999 only for IGcetil, codes above
            ' 9999 are refused, and those two systems may use nothing outside their own range;
            ' e.g. 920 under IGcetil is refused, and so is 1000 under CIcetil.
            If Val(mskNovoCodigo.Text) >= 900 And Val(mskNovoCodigo.Text) <= 949 Then
                If glbGenericas.SiglaSistema <> "CIcetil" Then
                    glbGenericas.EmiteMensagem("Os códigos entre 900 e 949 são reservados ao sistema CI.", vbExclamation)
                    Call supVoltaCampo(mskNovoCodigo)
                    Exit Sub
                End If
            ElseIf Val(mskNovoCodigo.Text) >= 950 And Val(mskNovoCodigo.Text) <= 999 Then
                If glbGenericas.SiglaSistema <> "IGcetil" Then
                    glbGenericas.EmiteMensagem("Os códigos entre 950 e 999 são reservados ao sistema IG.", vbExclamation)
                    Call supVoltaCampo(mskNovoCodigo)
                    Exit Sub
                End If
            Else
                If Val(mskNovoCodigo.Text) > 9999 Then
                    glbGenericas.EmiteMensagem("O código informado é maior do que o permitido.", vbExclamation)
                    Call supVoltaCampo(mskNovoCodigo)
                    Exit Sub

                ElseIf glbGenericas.SiglaSistema = "CIcetil" Or glbGenericas.SiglaSistema = "IGcetil" Then
                    glbGenericas.EmiteMensagem("O código informado é inválido para esse sistema.", vbExclamation)
                    Call supVoltaCampo(mskNovoCodigo)
                    Exit Sub
                End If
            End If

            ' Val reads non-numeric text as its leading digits or 0, so such text passes the range
            ' checks and is stopped only here.
            If Not IsNumeric(mskNovoCodigo.Text) Then
                Call supVoltaCampo(mskNovoCodigo)
                Exit Sub
            End If

            If supConsultaSQL("SELECT cdUsuario FROM Usuario WHERE cdUsuario = " & CLng(mskNovoCodigo.Text), 512, Nothing, wpfRs) = False Then Exit Sub
            ' No row means the code is free.
            If wpfRs.EOF Then
                glfGravou = True
            Else
                glbGenericas.EmiteMensagem("O código informado já está sendo utilizado por outro usuário.", vbExclamation)
                Call supVoltaCampo(mskNovoCodigo)
            End If
            wpfRs.Close()

            If glfGravou Then
                Call supFechaForm(Form)
            End If
        Catch e As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Public Sub sbbButtonBar_Limpa()
        mskNovoCodigo.Clear()
        sbbButtonBar.Buttons.Item("Grava").Enabled = False
    End Sub

    Sub New(ByVal parForm As PrilaLio.ISUForm)
        MyBase.New(parForm)
    End Sub

    Public WithEvents mskNovoCodigo As PrilaLio.ISUMask
    Public WithEvents sbbButtonBar As PrilaLio.ISUButtonBar
End Class
