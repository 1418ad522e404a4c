' Looks up single values in database tables by key, each function returning one column of the
' first matching row or a default. Most functions build a query in the shared glbSQL and open a
' snapshot through supCreateRecordset. Functions that pass a local recordset read it; the rest
' read the shared glbSnapShot that the call fills. Each one reads the value and closes the
' recordset before returning. Errors jump to TrataErro, which restores the mouse pointer and lets
' supVerificaErro choose between retrying with Resume and giving up. ProcuraNivelSigiloTJE instead
' asks a NivelSigiloBLL object for its result.
Imports LannoLia
Imports VBLibrary
Imports VBLibrary.VBRUN
Imports VisualBasic6_Support

Partial Module modPCPROJET
    ''' <summary>
    ''' The three codes are appended as numeric literals. No default is assigned, so when no row
    ''' matches, or the recordset cannot be opened, the function returns Nothing rather than an
    ''' empty string.
    ''' </summary>
    Public Function ProcuraDocumento(ByVal parcdTipoDocumento As Short, ByVal parnrDocumento As Short, ByVal parnrSequencia As Short) As String
        On Error GoTo TrataErro

        Dim rsDocumento As DAORecordset

        glbSQL = "SELECT dsDocumento FROM FD_FormataDocumento"
        glbSQL = glbSQL & " WHERE cdTipoDocumento = " & parcdTipoDocumento
        glbSQL = glbSQL & " AND nrDocumento = " & parnrDocumento
        glbSQL = glbSQL & " AND nrSequencia = " & parnrSequencia

        ' Passing rsDocumento makes supCreateRecordset return the rows in this local recordset
        ' instead of glbSnapShot, so the result does not depend on the shared snapshot.
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rsDocumento) Then
            If Not rsDocumento.EOF Then
                ProcuraDocumento = rsDocumento("dsDocumento").Value
            End If
            rsDocumento.Close()
        End If

        Exit Function

TrataErro:
    ' The pointer is reset before the error is reported, so a busy cursor set by the caller does
    ' not stay on screen.
    Screen6.MousePointer = MousePointerConstants.vbDefault
    ' A result of 1 makes Resume run the failing statement again, which lets the query be retried.
    ' Any other result falls out of the handler and ends the function with whatever value it held
    ' at that moment.
    If supVerificaErro(Err) = 1 Then
        Resume
    End If

End Function

    Public Function ProcuraArea(ByVal PAREA As String) As String
        On Error GoTo TrataErro

        ProcuraArea = ""

        ' Val turns the text into a number before it goes into the query. For example, "12abc"
        ' becomes 12 and "abc" becomes 0, so a non-numeric key searches for code 0 instead of
        ' breaking the SQL.
        glbSQL = "SELECT DSAREA FROM AREA WHERE CDAREA = " & Val(PAREA)

        ' Without a recordset argument, supCreateRecordset leaves its rows in glbSnapShot, which
        ' is read and closed here.
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
            If Not glbSnapShot.EOF Then
                ProcuraArea = glbSnapShot("dsArea").Value
            End If
            glbSnapShot.Close()
        End If

        Exit Function

TrataErro:
    Screen6.MousePointer = MousePointerConstants.vbDefault
    If supVerificaErro(Err) = 1 Then
        Resume
    End If

    End Function

    Public Function ProcuraEmailPessoa(ByVal PPESSOA As Integer) As String
        On Error GoTo TrataErro

        ' The empty string is set first so that a missing row or a failed query still returns ""
        ' to the caller.
        ProcuraEmailPessoa = ""

        glbSQL = "SELECT dsEmail FROM Endereco "
        glbSQL = glbSQL & " WHERE cdPessoa = " & PPESSOA
        ' Only addresses whose inTipoEndereco equals the text "1" are considered, written with
        ' double quotes (Chr(34)) as the string delimiter.
        glbSQL = glbSQL & " AND inTipoEndereco = " & Chr(34) & "1" & Chr(34)


        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
            If Not glbSnapShot.EOF Then
                ' A null dsEmail is skipped, so a person with a matching address but no e-mail
                ' still gets "".
                If Not IsNull(glbSnapShot("dsEmail")) Then
                    ProcuraEmailPessoa = glbSnapShot("dsEmail").Value
                End If
            End If
            glbSnapShot.Close()
        End If

        Exit Function

TrataErro:
    Screen6.MousePointer = MousePointerConstants.vbDefault
    If supVerificaErro(Err) = 1 Then
        Resume
    End If

    End Function

    ''' <summary>
    ''' Works as an existence check. It returns the same code when ENVIO holds it, and 0 otherwise.
    ''' For example, "15" gives 15 if envio 15 exists and 0 if not.
    ''' </summary>
    Public Function ProcuraNrEnvio(ByVal PNRENVIO As String) As Integer
        On Error GoTo TrataErro

        ProcuraNrEnvio = 0

        glbSQL = "SELECT cdEnvio FROM ENVIO WHERE CDEnvio = " & Val(PNRENVIO)

        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
            If Not glbSnapShot.EOF Then
                ProcuraNrEnvio = glbSnapShot("cdEnvio").Value
            End If
            glbSnapShot.Close()
        End If

        Exit Function

TrataErro:
    Screen6.MousePointer = MousePointerConstants.vbDefault
    If supVerificaErro(Err) = 1 Then
        Resume
    End If

    End Function


    Public Function ProcuraTipoDocumentoSAJ(ByVal parcdTipoDocumento As Short) As String
        On Error GoTo TrataErro

        ' The empty default covers both an unknown type code and a query that could not be opened.
        ProcuraTipoDocumentoSAJ = ""

        glbSQL = "SELECT nmTipoDocumentoSAJ FROM SAJ_TipoDocumento WHERE cdTipoDocumentoSAJ = " & Val(parcdTipoDocumento)

        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
            If Not glbSnapShot.EOF Then
                ProcuraTipoDocumentoSAJ = glbSnapShot("nmTipoDocumentoSAJ").Value
            End If
            glbSnapShot.Close()
        End If

        Exit Function

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        If supVerificaErro(Err) = 1 Then
            Resume
        End If

    End Function

    ''' <summary>
    ''' Uses the business object instead of SQL. The result is dsNivelSigilo only when the loaded
    ''' record has a non-empty cdNivelSigiloTJE; in every other case the function returns Nothing.
    ''' </summary>
    Public Function ProcuraNivelSigiloTJE(ByVal paridNivelSigilo As Short) As String

        Dim objNivelSigilo As NivelSigiloBLL

        objNivelSigilo = New NivelSigiloBLL

        ' The handler is armed after the object is created, so only errors raised while loading
        ' and checking it reach TrataErro.
        On Error GoTo TrataErro

        ' The two empty strings are passed as the remaining load arguments, so the record is
        ' looked up by paridNivelSigilo alone.
        objNivelSigilo.subCarregaNivelSigilo(paridNivelSigilo, "", "")

        With objNivelSigilo
            ' The value returned here is not used; the decision below reads the cdNivelSigiloTJE
            ' property that the load filled in.
            .funExisteNivelSigilo(False)

            If .cdNivelSigiloTJE <> "" Then
                ProcuraNivelSigiloTJE = .dsNivelSigilo
                GoTo sair
            End If
        End With

        GoTo sair

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        If supVerificaErro(Err) = 1 Then
            Resume
        End If
' Reached after a successful lookup and also when the error handler does not resume, so the object
' reference is released on both paths.
sair:
        objNivelSigilo = Nothing

    End Function

    Public Function ProcuraPessoa(ByVal PPESSOA As String) As String
        On Error GoTo TrataErro

        ProcuraPessoa = ""

        glbSQL = "SELECT naPessoa FROM PESSOA WHERE CDPESSOA = " & Val(PPESSOA)

        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
            If Not glbSnapShot.EOF Then
                ProcuraPessoa = glbSnapShot("naPessoa").Value
            End If
            glbSnapShot.Close()
        End If

        Exit Function

TrataErro:
    Screen6.MousePointer = MousePointerConstants.vbDefault
    If supVerificaErro(Err) = 1 Then
        Resume
    End If

    End Function

    Public Function ProcuraLogradouro(ByVal PMUNICIPIO As String, ByVal PLogradouro As String) As String
        On Error GoTo TrataErro

        ProcuraLogradouro = ""

        glbSQL = "SELECT naLogradouro FROM Logradouro "
        glbSQL = glbSQL & " WHERE cdMunicipio = " & Val(PMUNICIPIO)
        glbSQL = glbSQL & " AND cdLogradouro = " & Val(PLogradouro)

        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
            If Not glbSnapShot.EOF Then
                ProcuraLogradouro = glbSnapShot("naLogradouro").Value
            End If
            glbSnapShot.Close()
        End If

        Exit Function

TrataErro:
    Screen6.MousePointer = MousePointerConstants.vbDefault
    If supVerificaErro(Err) = 1 Then
        Resume
    End If

    End Function

    ''' <summary>
    ''' Returns "" when no process matches or its nrDistribuicao is null. When the recordset cannot
    ''' be opened, it returns Nothing, because no default is set in that case.
    ''' </summary>
    Public Function funProcuraNrDistribuicao(ByVal parProcesso As String) As String
        On Error GoTo TrataErro

        Dim rsProcesso As DAORecordset

        glbSQL = "Select nrDistribuicao" & _
                 " from Processo" & _
                 " where cdProcesso =" & Val(parProcesso)

        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rsProcesso) Then
            If rsProcesso.EOF Then
                funProcuraNrDistribuicao = ""
            Else
                funProcuraNrDistribuicao = IIf(IsNull(rsProcesso("nrDistribuicao")), "", rsProcesso("nrDistribuicao").Value)
            End If
            rsProcesso.Close()
        End If

        Exit Function

TrataErro:
    Screen6.MousePointer = MousePointerConstants.vbDefault
    ' Unlike the plain handlers, a result of 2 also calls supLimpaForm with Nothing before the
    ' function ends. Results other than 1 and 2 simply end it.
    Select Case supVerificaErro(Err)
        Case 1
            Resume
        Case 2
            supLimpaForm(Nothing)
    End Select

    End Function

    Public Function FunRetornaSituacaoProcesso(ByVal parcdProcesso As String) As String
        Dim rsProcesso As DAORecordset

        On Error GoTo TrataErro

        ' The empty default is what a caller receives when the query fails, the process is missing
        ' or its situation is null.
        FunRetornaSituacaoProcesso = ""

        glbSQL = "SELECT InSituacaoProcesso FROM Processo WHERE cdProcesso = " & Val(parcdProcesso)

        ' If the recordset cannot be created, the function exits at once with the empty default
        ' and never touches rsProcesso.
        If Not supCreateRecordset(glbSQL, _
                        0, _
                        glbDatabase, _
                        glbDataBaseODBC, _
                        TipoRecordset.RECORDSET_SNAPSHOT, _
                        glbPlataforma, _
                        rsProcesso) Then Exit Function

        If Not rsProcesso.EOF Then
            ' The null check keeps "" for a process that has no situation recorded.
            If Not IsNull(rsProcesso("inSituacaoProcesso")) Then FunRetornaSituacaoProcesso = rsProcesso("inSituacaoProcesso").Value
        End If
        rsProcesso.Close()

        Exit Function

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Nothing)
        End Select
    End Function

    Public Function FunRetornaFaseProcesso(ByVal parcdProcesso As String) As Integer

        Dim rsProcesso As DAORecordset

        On Error GoTo TrataErro

        ' Zero is the value returned for a missing process, a null phase or a query that could not
        ' be opened.
        FunRetornaFaseProcesso = 0

        glbSQL = "SELECT CdFase FROM Processo WHERE cdProcesso = " & Val(parcdProcesso)

        If Not supCreateRecordset(glbSQL, _
                                  0, _
                                  glbDatabase, _
                                  glbDataBaseODBC, _
                                  TipoRecordset.RECORDSET_SNAPSHOT, _
                                  glbPlataforma, _
                                  rsProcesso) Then
            Exit Function
        End If

        If Not rsProcesso.EOF Then
            ' The field is read as "cdfase" while the SELECT names CdFase; the lookup relies on
            ' the recordset matching field names without regard to case.
            If Not IsNull(rsProcesso("cdfase")) Then
                FunRetornaFaseProcesso = rsProcesso("cdfase").Value
            End If
        End If

        rsProcesso.Close()

        Exit Function

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Nothing)
        End Select

    End Function

    Public Function funProcuraDTDistribuicao(ByVal parProcesso As String) As String
        On Error GoTo TrataErro

        Dim rsProcesso As DAORecordset

        glbSQL = "Select dtDistribuicao" & _
                 " from Processo" & _
                 " where cdProcesso =" & Val(parProcesso)

        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rsProcesso) Then
            If rsProcesso.EOF Then
                funProcuraDTDistribuicao = ""
            Else
                ' The date reaches the String result through implicit conversion, so its text
                ' format follows that conversion rather than a fixed pattern. A null date gives
                ' "".
                funProcuraDTDistribuicao = IIf(IsNull(rsProcesso("dtDistribuicao")), "", rsProcesso("dtDistribuicao").Value)
            End If
            rsProcesso.Close()
        End If

        Exit Function

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Nothing)
        End Select

    End Function

    Public Function ProcuraNmTipoPessoa(ByVal PPESSOA As Short) As String
        On Error GoTo TrataErro

        ProcuraNmTipoPessoa = ""

        ' The Short code is appended directly to the query. Unlike the String-keyed lookups, it
        ' does not go through Val.
        glbSQL = "SELECT dsTipoPessoa FROM TipoPessoa WHERE inTipoPessoa = " & PPESSOA

        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
            If Not glbSnapShot.EOF Then
                ProcuraNmTipoPessoa = glbSnapShot("dsTipoPessoa").Value
            End If
            glbSnapShot.Close()
        End If

        Exit Function

TrataErro:
    Screen6.MousePointer = MousePointerConstants.vbDefault
    If supVerificaErro(Err) = 1 Then
        Resume
    End If

    End Function

    Public Function ProcuraContribuinteGlobal(ByVal PCONTRIBUINTE As String) As String
        On Error GoTo TrataErro

        ProcuraContribuinteGlobal = ""

        ' The value is compared as text: it passes through supDuplicaAspas and is then wrapped in
        ' double quotes before being placed in the query.
        glbSQL = "SELECT nmPessoa FROM PESSOA WHERE nrContribuinteGlobal = " & Chr(34) & supDuplicaAspas(PCONTRIBUINTE) & Chr(34)

        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
            If Not glbSnapShot.EOF Then
                ProcuraContribuinteGlobal = glbSnapShot("nmPessoa").Value
            End If
            glbSnapShot.Close()
        End If

        Exit Function

TrataErro:
    Screen6.MousePointer = MousePointerConstants.vbDefault
    If supVerificaErro(Err) = 1 Then
        Resume
    End If

    End Function


    Public Function ProcuraUsuario(ByVal PUSUARIO As String) As String
        On Error GoTo TrataErro

        ProcuraUsuario = ""

        glbSQL = "SELECT nmUsuario FROM USUARIO WHERE CDUSUARIO = " & Val(PUSUARIO)

        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
            If Not glbSnapShot.EOF Then
                ProcuraUsuario = glbSnapShot("nmUsuario").Value
            End If
            glbSnapShot.Close()
        End If

        Exit Function

TrataErro:
    Screen6.MousePointer = MousePointerConstants.vbDefault
    If supVerificaErro(Err) = 1 Then
        Resume
    End If

    End Function

    ''' <summary>
    ''' The key is the pair of registration number and type code.
    ''' </summary>
    Public Function ProcuraCadastro(ByVal PTPCADASTRO As Short, ByVal PCADASTRO As Double) As String
        On Error GoTo TrataErro

        ' Because the return type is String, this zero becomes the text "0", which is what callers
        ' receive when nothing matches.
        ProcuraCadastro = 0

        glbSQL = "SELECT nrCadastro, nrDigitoCadastro FROM CADASTRO WHERE nrCadastro = " & Val(PCADASTRO)

        glbSQL = glbSQL & " AND CdTipoCadastro = " & Val(PTPCADASTRO)

        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
            If Not glbSnapShot.EOF Then
                ' The number and its check digit are joined with "@". For example, nrCadastro 1234
                ' with digit 5 returns "1234@5", which a caller has to split on "@".
                ProcuraCadastro = glbSnapShot("nrCadastro").Value & "@" & glbSnapShot("nrDigitoCadastro").Value
            End If
            glbSnapShot.Close()
        End If

        Exit Function

TrataErro:
    Screen6.MousePointer = MousePointerConstants.vbDefault
    If supVerificaErro(Err) = 1 Then
        Resume
    End If

    End Function

    Public Function ProcuraMunicipio(ByVal PMUNICIPIO As String) As String
        On Error GoTo TrataErro

        ProcuraMunicipio = ""

        glbSQL = "SELECT nmMunicipio FROM MUNICIPIO WHERE CDMUNICIPIO = " & Val(PMUNICIPIO)

        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
            If Not glbSnapShot.EOF Then
                ProcuraMunicipio = glbSnapShot("nmMunicipio").Value
            End If
            glbSnapShot.Close()
        End If

        Exit Function

TrataErro:
    Screen6.MousePointer = MousePointerConstants.vbDefault
    If supVerificaErro(Err) = 1 Then
        Resume
    End If

    End Function

    ''' <summary>
    ''' Reads the description column of TipoArquivo; ProcuraArquivoExtensao queries the same row by
    ''' the same key for the extension.
    ''' </summary>
    Public Function ProcuraArquivo(ByVal PARQUIVO As String) As String
        On Error GoTo TrataErro

        ProcuraArquivo = ""

        glbSQL = "SELECT dsArquivo FROM TipoArquivo WHERE cdArquivo = " & Val(PARQUIVO)

        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
            If Not glbSnapShot.EOF Then
                ProcuraArquivo = glbSnapShot("dsArquivo").Value
            End If
            glbSnapShot.Close()
        End If

        Exit Function

TrataErro:
    Screen6.MousePointer = MousePointerConstants.vbDefault
    If supVerificaErro(Err) = 1 Then
        Resume
    End If

    End Function

    Public Function ProcuraArquivoExtensao(ByVal PARQUIVO As String) As String
        On Error GoTo TrataErro

        ProcuraArquivoExtensao = ""

        ' Same key and table as ProcuraArquivo, differing only in the column returned.
        glbSQL = "SELECT dsExtensao FROM TipoArquivo WHERE cdArquivo = " & Val(PARQUIVO)
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
            If Not glbSnapShot.EOF Then
                ProcuraArquivoExtensao = glbSnapShot("dsExtensao").Value
            End If
            glbSnapShot.Close()
        End If


        Exit Function

TrataErro:
    Screen6.MousePointer = MousePointerConstants.vbDefault
    If supVerificaErro(Err) = 1 Then
        Resume
    End If

    End Function

    Public Function ProcuraSgUF(ByVal PSGUF As String) As String
        On Error GoTo TrataErro

        ProcuraSgUF = ""

        ' The state abbreviation is a text key, so it is passed through supDuplicaAspas and
        ' wrapped in double quotes instead of going through Val.
        glbSQL = "SELECT nmUF FROM UnidadeFederacao WHERE SgUF = " & Chr(34) & supDuplicaAspas(PSGUF) & Chr(34)

        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
            If Not glbSnapShot.EOF Then
                ProcuraSgUF = glbSnapShot("nmUF").Value
            End If
            glbSnapShot.Close()
        End If

        Exit Function

TrataErro:
    Screen6.MousePointer = MousePointerConstants.vbDefault
    If supVerificaErro(Err) = 1 Then
        Resume
    End If

    End Function


End Module
