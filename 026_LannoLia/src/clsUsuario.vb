Imports VBLibrary

''' <summary>
''' The user's own registration (Usuario): whether it must be brought up to date, the checks of the tax ID and e-mail
''' that the user screens make, and the acceptance of the terms of use. Rows are read whole and compared here, and
''' changed through the recordset, so no typed value goes into the SQL.
''' </summary>
Public Class clsUsuario

    ''' <summary>With the INI's [OPCOES] AtualizacaoCadastral on, a user who never brought the registration up to date
    ''' (Usuario.dtAtualizacao empty) must do it.</summary>
    Public Function AtualizacaoNecessaria(parCdUsuario As Integer) As Boolean
        If Not CBool(supRetornaPropriedade("AtualizacaoCadastral", False)) Then Return False
        Dim locUsuario = zzzUsuario(parCdUsuario, "dtAtualizacao")
        Return locUsuario IsNot Nothing AndAlso supIsNull(locUsuario("dtAtualizacao"))
    End Function

    ''' <summary>
    ''' The tax ID (CPF or CNPJ) must be valid and belong to no other user, unless the user being kept is an existing
    ''' one (parExistente), who may share it.
    ''' </summary>
    Public Function ValidaCPF(parCampo As PrilaLio.ISUMask, parCdUsuario As Object, parExistente As Boolean) As Boolean
        Dim locOutro As String

        If Not supValidaCGCCPF(parCampo, True, True) Then Return False
        If parExistente Then Return True

        locOutro = zzzOutroUsuario("nrCPFCGC", Val(New String(CStr(parCampo.Text).Where(AddressOf Char.IsDigit).ToArray())), parCdUsuario)
        If locOutro <> "" Then
            supSMsgBox("O CPF/CNPJ informado já está cadastrado para o usuário " & locOutro & ".", MsgBoxStyle.Exclamation)
            supVoltaCampo(parCampo)
            Return False
        End If
        Return True
    End Function

    ''' <summary>The e-mail, when given, must be well formed and belong to no user but parCdUsuario (by default the user
    ''' logged in), unless parExistente.</summary>
    Public Function ValidaEmail(parCampo As PrilaLio.ISUMask, parExistente As Boolean, Optional parCdUsuario As Object = Nothing) As Boolean
        Dim locEmail As String = Trim(parCampo.Text)
        Dim locOutro As String

        If locEmail = "" Then Return True
        If Not supValidaEmail(locEmail) Then
            supSMsgBox("O e-mail informado é inválido.", MsgBoxStyle.Exclamation)
            supVoltaCampo(parCampo)
            Return False
        End If
        If parExistente Then Return True

        locOutro = zzzOutroUsuario("dsEmail", LCase(locEmail), If(parCdUsuario, glbCdUsuario))
        If locOutro <> "" Then
            supSMsgBox("O e-mail informado já está cadastrado para o usuário " & locOutro & ".", MsgBoxStyle.Exclamation)
            supVoltaCampo(parCampo)
            Return False
        End If
        Return True
    End Function

    ''' <summary>Records that the user accepted the terms of use now.</summary>
    Public Sub AceitaTermosUso(parCdUsuario As Integer)
        Dim locRecordset As DAORecordset = Nothing

        If supCreateRecordset("SELECT cdUsuario, dtAceiteTermosUso FROM Usuario", 512, Nothing, glbDataBaseODBC,
                              TipoRecordset.RECORDSET_DYNASET, glbPlataforma, locRecordset) <> -1 Then Exit Sub
        Do Until locRecordset.EOF
            If locRecordset("cdUsuario").Value = parCdUsuario Then
                locRecordset.Edit()
                locRecordset("dtAceiteTermosUso").Value = Now
                locRecordset.Update()
                Exit Do
            End If
            locRecordset.MoveNext()
        Loop
        locRecordset.Close()
    End Sub

    ''' <summary>True when the user accepted the terms of use published on parDataTermos or later.</summary>
    Public Function AceitouTermosUso(parCdUsuario As Integer, parDataTermos As Date) As Boolean
        Dim locUsuario = zzzUsuario(parCdUsuario, "dtAceiteTermosUso")
        Return locUsuario IsNot Nothing AndAlso Not supIsNull(locUsuario("dtAceiteTermosUso")) AndAlso
               CDate(locUsuario("dtAceiteTermosUso")) >= parDataTermos
    End Function

    ''' <summary>The columns parColunas of user parCdUsuario, or Nothing when there is no such user.</summary>
    Private Function zzzUsuario(parCdUsuario As Integer, parColunas As String) As Dictionary(Of String, Object)
        Dim locRecordset As DAORecordset = Nothing
        Dim locResultado As Dictionary(Of String, Object) = Nothing

        If Not supConsultaSQL("SELECT cdUsuario, " & parColunas & " FROM Usuario", 512, Nothing, locRecordset) Then Return Nothing
        Do Until locRecordset.EOF
            If locRecordset("cdUsuario").Value = parCdUsuario Then
                locResultado = New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                For Each locColuna In Split(parColunas, ",")
                    locResultado(Trim(locColuna)) = locRecordset(Trim(locColuna)).Value
                Next
                Exit Do
            End If
            locRecordset.MoveNext()
        Loop
        locRecordset.Close()
        Return locResultado
    End Function

    ''' <summary>The login of another user (not parCdUsuario) whose parColuna holds parValor; "" when there is none.</summary>
    Private Function zzzOutroUsuario(parColuna As String, parValor As Object, parCdUsuario As Object) As String
        Dim locRecordset As DAORecordset = Nothing
        Dim locOutro As String = ""

        If Not supConsultaSQL("SELECT cdUsuario, nmUsuario, " & parColuna & " FROM Usuario", 512, Nothing, locRecordset) Then Return ""
        Do Until locRecordset.EOF
            If Not supIsNull(locRecordset(parColuna)) AndAlso CStr(locRecordset("cdUsuario").Value) <> CStr(Val(parCdUsuario)) AndAlso
               If(TypeOf parValor Is String, LCase(Trim(CStr(locRecordset(parColuna).Value))) = CStr(parValor), Val(locRecordset(parColuna).Value) = parValor) Then
                locOutro = CStr(locRecordset("nmUsuario").Value)
                Exit Do
            End If
            locRecordset.MoveNext()
        Loop
        locRecordset.Close()
        Return locOutro
    End Function

End Class
