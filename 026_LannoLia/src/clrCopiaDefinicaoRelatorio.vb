' Asks the user for a new report code, validates it and hands it back through ObtemCodigo.
' Form_Load resets the result to 0, so a caller that reads 0 after the form closes knows no code
' was accepted. cmdOK_Click stores the code and closes the form only after the code passes field
' validation, the 1–99999 range and a check that no ParametrosRelatorio row already uses it.
Imports LannoLia.modSUSQL
Imports PrilaLio

Public Class clrCopiaDefinicaoRelatorio
    Inherits SUControlador

    Private glfRetorno As Integer

    Public WithEvents cmdCancela As ISUCommandButton
    Public WithEvents cmdOK As ISUCommandButton
    Public WithEvents mskcdRelatorio As ISUMask

    Public Sub New(parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    Public ReadOnly Property ObtemCodigo() As Integer
        Get
            Return glfRetorno
        End Get
    End Property

    Public Sub cmdCancela_Click()
        supFechaForm(Form)
    End Sub

    Public Sub cmdOK_Click()
        Try
            Dim xcdRelatorio As Integer

            If Not supValidaCampo(mskcdRelatorio) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(mskcdRelatorio) Then
                Exit Sub
            End If

            ' Val reads the leading number, so "123" gives 123, while non-numeric text gives 0,
            ' which the range check below rejects.
            xcdRelatorio = CInt(Val(mskcdRelatorio.Text))

            If xcdRelatorio < 1 Or xcdRelatorio > 99999 Then
                supSMsgBox("Você deve informar um valor numérico entre 1 e 99999", MsgBoxStyle.Exclamation)
                supVoltaCampo(mskcdRelatorio)
                Exit Sub
            End If

            If xxxExiste_ParametrosRelatorio(xcdRelatorio) Then
                supSMsgBox("Esse código já está em uso.", MsgBoxStyle.Exclamation)
                supVoltaCampo(mskcdRelatorio)
                Exit Sub
            End If

            glfRetorno = xcdRelatorio

            supFechaForm(Form)
            Exit Sub
        Catch objException As Exception
            If supTrataErro(Err, "") = True Then
                Stop
            Else
                Exit Sub
            End If
        End Try
    End Sub

    Public Sub Form_Load()
        glfRetorno = 0
        supVoltaCampo(mskcdRelatorio)
    End Sub

    Friend Function xxxExiste_ParametrosRelatorio(ByVal parcdRelatorio As Integer) As Boolean
        ' When called from cmdOK_Click, the Integer has already passed the 1–99999 range check, so
        ' the concatenated SQL holds only digits.
        Return supExisteSQL("SELECT cdRelatorio FROM ParametrosRelatorio " & _
                "WHERE cdRelatorio = " & parcdRelatorio, 512, Nothing)
    End Function
End Class
