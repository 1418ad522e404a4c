' Authenticates a user and records why a login failed. Inicializa must run first: it stores the
' database and reads the attempt limits and integration flags from Parametros. Autentica or
' Autentica2 then run zzzAutentica, which finds the user by one of three routes: an integrated
' access name, the unified login server followed by a CPF lookup, or a local name and password. It
' then applies the access-hour, password-expiry, Active Directory and GP checks, may store a new
' password, and on success fills glbCdUsuario, glbnmUsuario and glbnmCompletoUsuario. Failure
' paths set NumeroErro and DescricaoErro through zzzErro and return False.
Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json.Linq
Imports VBLibrary

''' <summary>
''' Holds one field's name, description, value text, editable flag and VariantType. The string
''' backing fields start empty, and ValorTipado returns whatever funColocaCast builds from the
''' stored type and value text.
''' </summary>
Friend Class clsAtribuicao
    Public Property Campo() As String
        Get
            Return glfCampo
        End Get
        Set(value As String)
            glfCampo = value
        End Set
    End Property

    Public Property Descricao() As String
        Get
            Return glfDescricao
        End Get
        Set(value As String)
            glfDescricao = value
        End Set
    End Property

    Public Property DescricaoValor() As String
        Get
            Return glfDescricaoValor
        End Get
        Set(value As String)
            glfDescricaoValor = value
        End Set
    End Property

    Public Property Editavel() As Boolean
        Get
            Return glfEditavel
        End Get
        Set(value As Boolean)
            glfEditavel = value
        End Set
    End Property

    Public Property Tipo() As VariantType
        Get
            Return glfTipo
        End Get
        Set(value As VariantType)
            glfTipo = value
        End Set
    End Property

    Public Property Valor() As String
        Get
            Return glfValor
        End Get
        Set(value As String)
            glfValor = value
        End Set
    End Property

    Public ReadOnly Property ValorTipado() As String
        Get
            Return funColocaCast(glfTipo, glfValor)
        End Get
    End Property

    Private glfCampo As String = ""
    Private glfDescricao As String = ""
    Private glfDescricaoValor As String = ""
    Private glfEditavel As Boolean
    Private glfTipo As VariantType
    Private glfValor As String = ""
End Class

''' <summary>
''' Error state and attempt counters live in the instance, so failed-attempt limits only add up when
''' the same initialized instance is reused across login attempts.
''' </summary>
Public Class clsAutenticacao : Implements ITestavel
    '---------------------------------------------------------------------------
    'Constantes de erro
    '---------------------------------------------------------------------------
    Const ERRO_01_USUARIO_NAO_INFORMADO As String = "Usuário não informado."
    ''' <summary>
    ''' These messages pair with the numbers given to zzzErro. Number 4 is shared by the
    ''' not-registered case and every unified-login failure, and the 98 and 99 texts end open
    ''' because details are appended to them.
    ''' </summary>
    Const ERRO_02_SENHA_NAO_INFORMADA As String = "Senha não informada."
    Const ERRO_03_TENTATIVAS_EXCEDIDAS As String = "O número de tentativas foi excedido. "
    Const ERRO_04_USUARIO_NAO_CADASTRADO As String = "Usuário não cadastrado."
    Const ERRO_04_LOGIN_UNIFICADO As String = "Não foi possível efetuar a autenticação do usuário."
    Const ERRO_05_SENHA_NAO_CONFERE As String = "Senha não confere."
    Const ERRO_06_HORARIO_INVALIDO As String = "Este usuário não tem permissão para acessar o sistema neste horário."
    Const ERRO_07_USUARIO_BLOQUEADO As String = "Este usuário se encontra com o acesso ao sistema bloqueado."
    Const ERRO_08_SENHA_EXPIROU As String = "O prazo de validade da sua senha expirou."
    Const ERRO_20_AD_USUARIO_VAZIO As String = "Falha de integridade na verificação do usuário no Active Directory."
    Const ERRO_21_AD_USUARIO_INVALIDO As String = "O usuário não foi encontrado no Active Directory."
    Const ERRO_22_AD_USUARIO_BLOQUEADO As String = "O usuário está bloqueado no Active Directory"
    Const ERRO_23_AD_ERRO_SISTEMA As String = "Não foi possível validar o usuário no Active Directory."
    Const ERRO_30_GP_FALHA_CONEXAO As String = "Não foi possível efetuar a conexão com o sistema GARMETIX GP."
    Const ERRO_31_GP_FALHA_VALIDACAO As String = "Não foi possível verificar o estado do funcionário no sistema GARMETIX GP."
    Const ERRO_98_ERRO_ACESSO_DADOS As String = "Erro de acesso a dados: "
    Const ERRO_99_ERRO_SISTEMA As String = "Erro de sistema: "

    ''' <summary>
    ''' Read after a False return. zzzLimpaErro resets the error to 0 and an empty description at
    ''' the start of Inicializa and of every authentication.
    ''' </summary>
    Public ReadOnly Property DescricaoErro() As String
        Get
            Return glfDescricaoErro
        End Get
    End Property

    Public ReadOnly Property NumeroErro() As Short
        Get
            Return glfNumeroErro
        End Get
    End Property


    Private glfNumeroErro As Short
    Private glfDescricaoErro As String = ""

    Private glfDatabase As DAODatabase
    ''' <summary>
    ''' Global switches from Parametros. The AD and GP checks also need the matching flag on the
    ''' user's own row.
    ''' </summary>
    Private glfInIntegradoAD As Boolean
    Private glfInIntegradoGP As Boolean
    ''' <summary>
    ''' Limit of failed attempts per instance, taken from Parametros. Zero disables this counter in
    ''' zzzVerificaTentativasAcesso.
    ''' </summary>
    Private glfNrTentativasAcesso As Short
    ''' <summary>
    ''' Limit of failures per user name before the account is blocked. Zero disables blocking.
    ''' </summary>
    Private glfNrTentativasBloqueio As Short
    ''' <summary>
    ''' Failures counted in this instance for any name. Only Inicializa resets it.
    ''' </summary>
    Private glfTentativasAcesso As Short
    ''' <summary>
    ''' Failure counts keyed by upper-cased user name. -1 marks a name with no Usuario row, and
    ''' Inicializa does not clear it.
    ''' </summary>
    Private glfUsuarios As New VB6Dictionary

    ''' <summary>
    ''' Plain name/password entry point, with no integrated lookup, new password or id token.
    ''' </summary>
    Public Function Autentica(ByVal parUsuario As String, ByVal parSenha As String) As Boolean
        Return zzzAutentica(parUsuario, parSenha, False, "", "")
    End Function

    ''' <summary>
    ''' Full entry point. parIntegrado selects the integrated-name route, parNovaSenha supplies a
    ''' replacement password, and a non-empty parIdToken supplies the user name.
    ''' </summary>
    Friend Function Autentica2(ByVal parUsuario As String, ByVal parSenha As String, ByVal parIntegrado As Boolean, ByVal parNovaSenha As String, ByVal parIdToken As String) As Boolean
        Return zzzAutentica(parUsuario, parSenha, parIntegrado, parNovaSenha, parIdToken)
    End Function

    ''' <summary>
    ''' Must be called before authenticating, since every query uses glfDatabase set here.
    ''' </summary>
    Public Function Inicializa(ByVal parDatabase As DAODatabase) As Boolean

        Dim tbParametros As New clsContainer

        zzzLimpaErro()
        glfDatabase = parDatabase
        glbInformouSenha = 0

        glfTentativasAcesso = 0
        ' A failed query gives error 98. An empty Parametros table is not an error, and the limits
        ' keep their values, which are zero and False on a new instance.
        If Not xxxConsulta_Parametros(tbParametros) Then Return zzzErroAcessoDados()

        If Not tbParametros.EOF Then
            glfNrTentativasAcesso = tbParametros.FieldByName("nrTentativasAcesso").AsInteger
            glfNrTentativasBloqueio = tbParametros.FieldByName("nrTentativasBloqueio").AsInteger
            glfInIntegradoAD = tbParametros.FieldByName("inIntegradoAD").AsBoolean
            glfInIntegradoGP = tbParametros.FieldByName("inIntegradoGP").AsBoolean
        End If

        Inicializa = True
    End Function

    ''' <summary>
    ''' Blocks by making nrDiasExpiracao negative (0 becomes -9999, 45 and -45 both become -45) and
    ''' moving dtExpiracaoAnterior to a fixed early date. zzzAutentica then sees a failed expiry
    ''' check with a negative count and returns error 7.
    ''' </summary>
    Private Function xxxAtualiza_Usuario_Bloqueia(ByVal parnmUsuario As String) As Boolean

        Dim stSQL As String

        stSQL = "UPDATE Usuario SET" &
                " nrDiasExpiracao = CASE WHEN nrDiasExpiracao = 0 THEN -9999 ELSE ABS(nrDiasExpiracao) * -1 END" &
                ",dtExpiracaoAnterior = '01/01/1900'" &
                " WHERE nmUsuario = " & supSQLString(parnmUsuario)

        Return supExecutaSQL(stSQL, 512, glfDatabase)
    End Function

    ''' <summary>
    ''' Stamps the server's current date as the new reference date. zzzValidaDataExpiracao counts
    ''' nrDiasExpiracao from it.
    ''' </summary>
    Private Function xxxAtualiza_Usuario_dtExpiracaoAnterior(ByVal parcdUsuario As Integer) As Boolean

        Dim stSQL As String

        stSQL = "UPDATE Usuario SET dtExpiracaoAnterior = CONVERT(DATE, GETDATE())" &
                " WHERE cdUsuario = " & parcdUsuario

        Return supExecutaSQL(stSQL, 512, glfDatabase)
    End Function

    ''' <summary>
    ''' Stores the value exactly as given, so callers pass the already-converted text.
    ''' </summary>
    Private Function xxxAtualiza_Usuario_dsSenha(ByVal parcdUsuario As Integer, ByVal pardsSenha As String) As Boolean

        Dim stSQL As String

        stSQL = "UPDATE Usuario SET dsSenha = " & supSQLString(pardsSenha) &
                " WHERE cdUsuario = " & parcdUsuario

        Return supExecutaSQL(stSQL, 512, glfDatabase)
    End Function

    Private Function xxxConsulta_Parametros(ByVal parRetorno As clsContainer) As Boolean

        Dim stComando As String

        stComando = "SELECT TOP 1 nrTentativasAcesso, nrTentativasBloqueio, inIntegradoAD, inIntegradoGP"
        stComando = stComando & " FROM Parametros"

        Return parRetorno.LoadFromSQL(stComando, glfDatabase, 512, False)
    End Function

    ''' <summary>
    ''' The three user lookups select the same columns, so zzzAutentica reads identical fields
    ''' whichever one filled tbUsuario.
    ''' </summary>
    Private Function xxxConsulta_Usuario(ByVal parnmUsuario As String, ByVal parRetorno As clsContainer) As Boolean

        Dim stComando As String

        stComando = "SELECT cdUsuario, nmUsuario, dsSenha, nrDiasExpiracao, dtExpiracaoAnterior"
        stComando = stComando & ", nmCompletoUsuario, nmUsuarioAcessoIntegrado, inIntegradoAD"
        stComando = stComando & ", inIntegradoGP, cdEmpresaGP, cdMatriculaGP, sqContratoGP"
        stComando = stComando & " FROM Usuario"
        stComando = stComando & " WHERE nmUsuario = " & supSQLString(parnmUsuario)

        Return parRetorno.LoadFromSQL(stComando, glfDatabase, 512, False)
    End Function

    Private Function xxxConsulta_Usuario_Por_CPF(ByVal parnrCPFCGC As String, ByVal parRetorno As clsContainer) As Boolean

        Dim stComando As String

        stComando = "SELECT cdUsuario, nmUsuario, dsSenha, nrDiasExpiracao, dtExpiracaoAnterior"
        stComando = stComando & ", nmCompletoUsuario, nmUsuarioAcessoIntegrado, inIntegradoAD"
        stComando = stComando & ", inIntegradoGP, cdEmpresaGP, cdMatriculaGP, sqContratoGP"
        stComando = stComando & " FROM Usuario"
        stComando = stComando & " WHERE nrCPFCGC = " & supSQLString(parnrCPFCGC)

        Return parRetorno.LoadFromSQL(stComando, glfDatabase, 512, False)
    End Function

    ''' <summary>
    ''' Returns every user with integrated access enabled and a stored integrated name. The matching
    ''' happens in memory in zzzAutentica.
    ''' </summary>
    Private Function xxxConsulta_Usuario_Integrado(ByVal parRetorno As clsContainer) As Boolean

        Dim stComando As String

        stComando = "SELECT cdUsuario, nmUsuario, dsSenha, nrDiasExpiracao, dtExpiracaoAnterior"
        stComando = stComando & ", nmCompletoUsuario, nmUsuarioAcessoIntegrado, inIntegradoAD"
        stComando = stComando & ", inIntegradoGP, cdEmpresaGP, cdMatriculaGP, sqContratoGP"
        stComando = stComando & " FROM Usuario"
        stComando = stComando & " WHERE inAcessoIntegrado <> 0"
        stComando = stComando & " AND NOT nmUsuarioAcessoIntegrado IS NULL"

        Return parRetorno.LoadFromSQL(stComando, glfDatabase, 512, False)
    End Function

    Private Function xxxExiste_Usuario(ByVal parnmUsuario As String) As Boolean

        Return supExisteSQL("SELECT cdUsuario FROM Usuario WHERE nmUsuario = " & supSQLString(parnmUsuario), 512, glfDatabase)
    End Function

    ''' <summary>
    ''' Reads the access-hour string for the given code, weekday and horario type 1.
    ''' </summary>
    Private Function xxxRetorna_HorarioAcesso_vlHorarioAcesso(ByVal parcdGrupoUsuario As Integer, ByVal paridDiaSemana As Short) As String

        Dim stComando As String

        stComando = "SELECT vlHorarioAcesso FROM HorarioAcesso"
        stComando = stComando & " WHERE tpHorarioAcesso = 1"
        stComando = stComando & " AND cdGrupoUsuario = " & parcdGrupoUsuario
        stComando = stComando & " AND idDiaSemana = " & paridDiaSemana

        Return supValorSQL(stComando, 512, glfDatabase, "vlHorarioAcesso", "")
    End Function

    ''' <summary>
    ''' Any exception falls to the Catch and becomes error 99. After the user row is found, the
    ''' order of checks decides which error is reported first.
    ''' </summary>
    Private Function zzzAutentica(ByVal parUsuario As String, ByVal parSenha As String, ByVal parIntegrado As Boolean, ByVal parNovaSenha As String, ByVal parIdToken As String) As Boolean

        Dim tbUsuario As New clsContainer

        Dim stSenhaCriptografada As String = ""

        Dim stNovaSenhaCriptografada As String = ""

        Try
            zzzLimpaErro()
            ' With a token, the caller's name is replaced by the token's preferred_username. The
            ' unified-server call is then skipped further down.
            If Not String.IsNullOrEmpty(parIdToken) Then
                parUsuario = zzzRetornaUsuarioDoIdToken(parIdToken)
            End If

            If Trim(parUsuario) = "" Then
                Return zzzErro(1, ERRO_01_USUARIO_NAO_INFORMADO)
            End If

            ' Decodes each row's nmUsuarioAcessoIntegrado with its cdUsuario and compares it to
            ' parUsuario, ignoring case. The temporary is reused here only to hold the decoded
            ' name.
            If parIntegrado Then
                If Not xxxConsulta_Usuario_Integrado(tbUsuario) Then Return zzzErroAcessoDados()

                Do While Not tbUsuario.EOF
                    stNovaSenhaCriptografada = supDescriptografaXOR(tbUsuario.Fields("nmUsuarioAcessoIntegrado").AsString, tbUsuario.Fields("cdUsuario").AsString)

                    If StrComp(stNovaSenhaCriptografada, parUsuario, CompareMethod.Text) = 0 Then
                        parUsuario = tbUsuario.Fields("nmUsuario").AsString
                        Exit Do
                    End If

                    tbUsuario.MoveNext()
                Loop

                ' Exit Do leaves the container on the matching row, which every later Fields read
                ' uses. EOF therefore means no row matched.
                If tbUsuario.EOF Then
                    Return zzzErro(4, ERRO_04_USUARIO_NAO_CADASTRADO)
                End If
            Else
                ' A password is only checked by the server, and only when no token was given. The
                ' local row is then found by CPF.
                If supLoginUnificadoAtivo() Then
                    If String.IsNullOrEmpty(parIdToken) Then
                        If Not zzzAutenticaUnificado(parUsuario, parSenha) Then
                            ' Counts the failure. If a limit is reached, the server's error is
                            ' replaced by error 3.
                            zzzVerificaTentativasAcesso(parUsuario)
                            Return False
                        End If
                    End If

                    ' In this route parUsuario is matched against nrCPFCGC, not nmUsuario.
                    If Not xxxConsulta_Usuario_Por_CPF(parUsuario, tbUsuario) Then Return zzzErroAcessoDados()

                    If tbUsuario.EOF Then
                        ' zzzVerificaTentativasAcesso returns True when no limit was hit, and only
                        ' then is the specific error written. Otherwise its error 3, 98 or 99
                        ' stays.
                        If zzzVerificaTentativasAcesso(parUsuario) Then
                            zzzErro(4, ERRO_04_USUARIO_NAO_CADASTRADO)
                        End If

                        Return False
                    End If
                Else
                    If Trim(parSenha) = "" Then
                        Return zzzErro(2, ERRO_02_SENHA_NAO_INFORMADA)
                    End If

                    If Not xxxConsulta_Usuario(parUsuario, tbUsuario) Then Return zzzErroAcessoDados()

                    If tbUsuario.EOF Then
                        If zzzVerificaTentativasAcesso(parUsuario) Then
                            zzzErro(4, ERRO_04_USUARIO_NAO_CADASTRADO)
                        End If

                        Return False
                    End If

                    ' A wrong password counts toward both attempt limits before error 5 is set.
                    If Not supValidaSenhaUsuario(tbUsuario, parSenha) Then
                        If zzzVerificaTentativasAcesso(parUsuario) Then
                            zzzErro(5, ERRO_05_SENHA_NAO_CONFERE)
                        End If

                        Return False
                    End If
                End If
            End If

            ' On the local route, a stored dsSenha that is numeric and shorter than 40 characters
            ' is rewritten with supCriptografaSenhaUsuario of the upper-cased entered password.
            ' Next time the row no longer meets this condition.
            If Not parIntegrado And Not supLoginUnificadoAtivo() And Len6(tbUsuario.Fields("dsSenha").AsString) < 40 And IsNumeric6(tbUsuario.Fields("dsSenha").AsString) Then
                stSenhaCriptografada = supCriptografaSenhaUsuario(tbUsuario.Fields("cdUsuario").AsInteger, UCase(parSenha))

                If Not xxxAtualiza_Usuario_dsSenha(tbUsuario.Fields("cdUsuario").AsInteger, stSenhaCriptografada) Then
                    Return zzzErroAcessoDados()
                End If
            End If

            ' Passes cdUsuario as the code for zzzValidaHorarioAcesso and checks the current time.
            If Not zzzValidaHorarioAcesso(tbUsuario.Fields("cdUsuario").AsInteger, Now) Then
                Return zzzErro(6, ERRO_06_HORARIO_INVALIDO)
            End If

            ' A failed expiry check with a negative day count means the user is blocked. With a
            ' non-negative count, a new password is required before the date is reset.
            If Not zzzValidaDataExpiracao(tbUsuario.Fields("nrDiasExpiracao").AsInteger, tbUsuario.Fields("dtExpiracaoAnterior").AsDate, Today) Then
                If tbUsuario.Fields("nrDiasExpiracao").AsInteger < 0 Then
                    Return zzzErro(7, ERRO_07_USUARIO_BLOQUEADO)
                Else
                    If parNovaSenha = "" Then
                        Return zzzErro(8, ERRO_08_SENHA_EXPIROU)
                    End If

                    ' The new reference date is written here, before the AD and GP checks, so it
                    ' stays even if one of them then fails.
                    If Not xxxAtualiza_Usuario_dtExpiracaoAnterior(tbUsuario.Fields("cdUsuario").AsInteger) Then Return zzzErroAcessoDados()
                End If
            End If

            ' Both the global parameter and the user's own flag must be set for the AD check to
            ' run. The GP check below follows the same rule.
            If glfInIntegradoAD Then
                If tbUsuario.Fields("inIntegradoAD").AsBoolean Then
                    If Not zzzUsuarioAtivoAD(tbUsuario.Fields("cdUsuario").AsInteger, tbUsuario.Fields("nmUsuarioAcessoIntegrado").AsString) Then
                        Return False
                    End If
                End If
            End If

            If glfInIntegradoGP Then
                If tbUsuario.Fields("inIntegradoGP").AsBoolean Then
                    If Not zzzFuncionarioAtivoGP(tbUsuario.Fields("cdEmpresaGP").AsInteger, tbUsuario.Fields("cdMatriculaGP").AsInteger, tbUsuario.Fields("sqContratoGP").AsInteger) Then
                        Return False
                    End If
                End If
            End If

            ' On desktop the new password is encrypted with cdUsuario. Otherwise it is stored
            ' exactly as received.
            If parNovaSenha <> "" Then
                If supAmbienteDesktop() Then
                    stNovaSenhaCriptografada = supCriptografaSenhaUsuarioForte(tbUsuario.Fields("cdUsuario").AsInteger, parNovaSenha)
                Else
                    stNovaSenhaCriptografada = parNovaSenha
                End If

                If Not xxxAtualiza_Usuario_dsSenha(tbUsuario.Fields("cdUsuario").AsInteger, stNovaSenhaCriptografada) Then Return zzzErroAcessoDados()
            End If

            ' These globals are only written after every check has passed.
            glbCdUsuario = tbUsuario.Fields("cdUsuario").AsInteger
            glbnmUsuario = tbUsuario.Fields("nmUsuario").AsString
            glbnmCompletoUsuario = tbUsuario.Fields("nmCompletoUsuario").AsString

            Return True
        Catch ex As Exception
            Return zzzErroSistema(Err())
        End Try
    End Function

    ''' <summary>
    ''' Sends a password-grant form to the OpenID Connect token endpoint built from the
    ''' ServidorLogin property. Any failure maps to error 4 with a message chosen from the HTTP
    ''' status or the exception type.
    ''' </summary>
    Private Function zzzAutenticaUnificado(ByVal parUsuario As String, ByVal parSenha As String) As Boolean
        Using client = supCriaWebClient()
            Dim vlParams = New System.Collections.Specialized.NameValueCollection() From
            {
                {"client_id", "login-unificado"},
                {"grant_type", "password"},
                {"username", parUsuario},
                {"password", parSenha}
            }

            client.Headers(HttpRequestHeader.ContentType) = "application/x-www-form-urlencoded"
            Dim vlServidorLogin As String = supRetornaPropriedade("ServidorLogin", "")
            Dim vlUrl = $"{vlServidorLogin}/auth/realms/GARMETIX/protocol/openid-connect/token"

            Try
                Dim vlRespostaBytes = client.UploadValues(vlUrl, "POST", vlParams)
                Dim vlResposta = client.Encoding.GetString(vlRespostaBytes)
                ' Takes the text between quotes after "access_token", allowing at most one
                ' whitespace on each side of the colon. If nothing matches, an empty string is
                ' stored and True is still returned.
                Dim vlToken = Regex.Match(vlResposta, """access_token""\s?:\s?""(.*?)""").Groups(1).Value

                supAtribuiPropriedade("TokenUsuarioLogin", vlToken)
            Catch e As WebException
                Dim vlResposta = TryCast(e.Response, HttpWebResponse)
                If vlResposta IsNot Nothing Then
                    Select Case vlResposta.StatusCode
                        Case HttpStatusCode.Unauthorized
                            Return zzzErro(4, "Não autorizado. Usuário ou senha inválido.")
                        Case HttpStatusCode.Forbidden
                            Return zzzErro(4, "Não autorizado. Sem permissão de acesso.")
                        Case Else
                            Return zzzErro(4, $"Não foi possível efetuar a autenticação do usuário. O servidor retornou o status {CInt(vlResposta.StatusCode)}.")
                    End Select
                End If
                Return zzzErro(4, ERRO_04_LOGIN_UNIFICADO)
            Catch ex As Exception
                Return zzzErro(4, $"Não foi possível efetuar a autenticação do usuário. Exceção {ex.GetType().FullName}.")
            End Try
        End Using

        Return True
    End Function

    ''' <summary>
    ''' Always returns False, so callers can write Return zzzErro(...) to record and fail in one
    ''' step.
    ''' </summary>
    Private Function zzzErro(ByVal parNumero As Short, ByVal parDescricao As String) As Boolean

        glfNumeroErro = parNumero
        glfDescricaoErro = parDescricao

        Return False
    End Function

    ''' <summary>
    ''' Appends glbMensagemErroODBC to the message.
    ''' </summary>
    Private Function zzzErroAcessoDados() As Boolean

        Return zzzErro(98, ERRO_98_ERRO_ACESSO_DADOS & glbMensagemErroODBC)
    End Function

    Private Function zzzErroSistema(ByVal parErr As ErrObject) As Boolean

        ' Appends the translated text of the VB Err object.
        Return zzzErro(99, ERRO_99_ERRO_SISTEMA & supRetornaErroTraduzido(parErr, False))
    End Function

    ''' <summary>
    ''' Connects through clsIntegrador and runs the FuncionarioAtivo operation with the three GP
    ''' identifiers. The result is whether Executa2 succeeded, and the returned container is only
    ''' read for an Erro field on failure.
    ''' </summary>
    Private Function zzzFuncionarioAtivoGP(ByVal parcdEmpresaGP As Integer, ByVal parcdMatriculaGP As Integer, ByVal parsqContratoGP As Integer) As Boolean
        Dim vlIntegrador As clsIntegrador
        Dim vlParametros As New clsContainer
        Dim vlRetornoGP As New clsContainer
        Dim vlConectou As Boolean
        Dim vlExecutou As Boolean

        vlIntegrador = New clsIntegrador
        vlConectou = vlIntegrador.Conecta("GP", "ConexaoSistema=GP", True)
        If vlConectou = False Then
            ' Returns before Desconecta, since no connection was made.
            Return zzzErro(30, ERRO_30_GP_FALHA_CONEXAO)
        End If

        vlParametros.Fields("Operacao").AsString = "FuncionarioAtivo"
        vlParametros.Fields("cdEmpresa").AsInteger = parcdEmpresaGP
        vlParametros.Fields("cdMatricula").AsInteger = parcdMatriculaGP
        vlParametros.Fields("sqContrato").AsInteger = parsqContratoGP
        vlExecutou = vlIntegrador.Executa2("GPComandos", vlParametros, vlRetornoGP)
        If vlExecutou = False Then
            If vlRetornoGP.FieldExists("Erro") = True Then
                Call zzzErro(31, vlRetornoGP.Fields("Erro").AsString)
            Else
                Call zzzErro(31, ERRO_31_GP_FALHA_VALIDACAO)
            End If
        End If

        ' Disconnects on both the success and failure paths of Executa2.
        vlIntegrador.Desconecta()
        Return vlExecutou
    End Function

    Private Sub zzzLimpaErro()

        glfNumeroErro = 0
        glfDescricaoErro = ""
    End Sub

    ''' <summary>
    ''' Reads the user name from the payload segment of a dot-separated token. A token without a dot
    ''' yields an empty name, which zzzAutentica rejects as error 1.
    ''' </summary>
    Private Function zzzRetornaUsuarioDoIdToken(ByVal parIdToken As String) As String
        Dim vlPartesDoToken As String()
        Dim vlStatePayload As String
        Dim vlModulo64 As Integer
        Dim vlValorJson As String

        If parIdToken.IndexOf("."c) < 0 Then
            Return ""
        End If

        vlPartesDoToken = parIdToken.Split(New Char() {"."c})
        vlStatePayload = vlPartesDoToken(1)
        ' Base64 needs a length that is a multiple of 4. A 50-character payload has remainder 2,
        ' so two "=" are appended, and a remainder of 0 adds nothing.
        vlModulo64 = vlStatePayload.Length Mod 4
        If vlModulo64 > 0 Then
            vlStatePayload += StrDup(4 - vlModulo64, "=")
        End If

        vlValorJson = supDecodificaBase64(vlStatePayload)

        Return JObject.Parse(vlValorJson)("preferred_username").ToString
    End Function

    ''' <summary>
    ''' Decodes the stored integrated name with cdUsuario and looks up its sAMAccountName in the
    ''' default naming context through the ADSI OLE DB provider. The result is True only for exact
    ''' UserAccountControl values 512 or 66048.
    ''' </summary>
    Private Function zzzUsuarioAtivoAD(ByVal parcdUsuario As Integer, ByVal parnmUsuarioAcessoIntegrado As String) As Boolean

        Dim objADO As Object = Nothing

        Dim objRs As Object = Nothing

        Dim stRaiz As String = ""

        Dim stInstrucao As String = ""

        Dim fgAtivo As Object = Nothing

        Dim stFiltro As String = ""

        Dim fgUsuarioDesabilitado As Boolean

        Try
            ' An empty stored name cannot be searched, so it fails with error 20 before any
            ' directory access.
            If parnmUsuarioAcessoIntegrado = "" Then
                Return zzzErro(20, ERRO_20_AD_USUARIO_VAZIO)
            End If

            stFiltro = supDescriptografaXOR(parnmUsuarioAcessoIntegrado, parcdUsuario)
            stRaiz = GetObject("LDAP://rootDSE").[get]("defaultNamingContext")

            objADO = CreateObject6("ADODB.Connection", "")
            objADO.Provider = "ADsDSOObject"
            objADO.Open("Active Directory Provider")
            objRs = CreateObject6("ADODB.Command", "")
            objRs.ActiveConnection = objADO
            objRs.Properties("Page Size") = 1000

            stInstrucao = "SELECT UserAccountControl"
            stInstrucao = stInstrucao & " FROM 'LDAP://" & stRaiz & "'"
            ' Single quotes in the name are doubled so it stays inside the quoted literal.
            stInstrucao = stInstrucao & " WHERE sAMAccountName = '" & Replace(stFiltro, "'", "''") & "'"

            objRs.CommandText = stInstrucao

            fgAtivo = objRs.Execute()

            ' No matching account gives error 21. Both objects are closed before returning.
            If fgAtivo.EOF Then
                fgAtivo.Close()
                objADO.Close()

                Return zzzErro(21, ERRO_21_AD_USUARIO_INVALIDO)
            End If

            If Not fgAtivo.EOF Then
                ' Any other value, including combined flag values, makes the result False. The
                ' next block then sets error 22.
                fgUsuarioDesabilitado = fgAtivo.Fields("UserAccountControl").Value = 512 _
                                     Or fgAtivo.Fields("UserAccountControl").Value = 66048
            End If

            ' limpar
            fgAtivo.Close()
            objADO.Close()

            If Not fgUsuarioDesabilitado Then
                zzzErro(22, ERRO_22_AD_USUARIO_BLOQUEADO)
            End If

            Return fgUsuarioDesabilitado
        Catch ex As Exception
            Try
                If fgAtivo IsNot Nothing Then fgAtivo.Close()
            Catch
            End Try
            Try
                If objADO IsNot Nothing Then objADO.Close()
            Catch
            End Try
            Return zzzErro(23, ERRO_23_AD_ERRO_SISTEMA)
        End Try
    End Function

    ''' <summary>
    ''' A zero day count never expires. Otherwise the check passes only while the reference date
    ''' plus the day count is strictly after parData. With 30 days and a reference date 29 days back
    ''' it passes, and at exactly 30 days back it fails.
    ''' </summary>
    Private Function zzzValidaDataExpiracao(ByVal parnrDiasExpiracao As Integer, ByVal pardtExpiracaoAnterior As Date, ByVal parData As Date) As Boolean

        zzzValidaDataExpiracao = Abs6(parnrDiasExpiracao) = 0 Or DateAdd6("d", Abs6(parnrDiasExpiracao), pardtExpiracaoAnterior) > parData
    End Function

    ''' <summary>
    ''' The access string holds one character per 15-minute slot, and only "N" denies access. An
    ''' empty or shorter string makes Mid return "" and so allows access.
    ''' </summary>
    Private Function zzzValidaHorarioAcesso(ByVal parcdGrupoUsuario As Integer, ByVal parData As Date) As Boolean
        Dim stTeste As String

        ' At 14:37 the minutes are 877, 877 \ 15 = 58, and +1 gives character 59.
        stTeste = Mid(xxxRetorna_HorarioAcesso_vlHorarioAcesso(parcdGrupoUsuario, Weekday6(parData, 1)), ((Hour(parData) * 60 + Minute(parData)) \ 15) + 1, 1)
        zzzValidaHorarioAcesso = stTeste <> "N"
    End Function

    ''' <summary>
    ''' Returns True when no limit was reached, leaving the caller to set its own error. Returns
    ''' False after setting error 3, or 98/99 if blocking or counting fails.
    ''' </summary>
    Private Function zzzVerificaTentativasAcesso(ByVal parUsuario As String) As Boolean
        Dim stMotivo As String = ""

        Dim stUsuario As String = ""

        Dim shTentativas As Short

        Try
            If (glfNrTentativasAcesso > 0) Then
                glfTentativasAcesso += 1
                ' With a limit of 3, the third failure in this instance sets the abort reason, and
                ' so does every later one.
                If glfTentativasAcesso >= glfNrTentativasAcesso Then
                    stMotivo = "A autenticação está sendo abortada."
                End If
            End If

            If (glfNrTentativasBloqueio > 0) Then
                stUsuario = UCase(parUsuario)
                ' A count of 0 is treated as the first failure for this name. The name's existence
                ' decides between 1 and -1, and -1 never grows, so names with no Usuario row are
                ' never blocked.
                shTentativas = Val(glfUsuarios(stUsuario))
                If shTentativas = 0 Then
                    shTentativas = If(xxxExiste_Usuario(parUsuario), 1, -1)
                ElseIf shTentativas <> -1 Then
                    shTentativas += 1
                End If
                glfUsuarios(stUsuario) = shTentativas

                ' With a limit of 3, the third failure of an existing name runs the block update,
                ' and it runs again on each later failure.
                If shTentativas >= glfNrTentativasBloqueio Then
                    stMotivo = "A autenticação está sendo abortada e o usuário está sendo bloqueado."
                    If Not xxxAtualiza_Usuario_Bloqueia(parUsuario) Then Return zzzErroAcessoDados()
                End If
            End If

            If stMotivo <> "" Then
                Return zzzErro(3, ERRO_03_TENTATIVAS_EXCEDIDAS & stMotivo)
            End If

            Return True
        Catch ex As Exception
            Return zzzErroSistema(Err())
        End Try
    End Function

    ''' <summary>
    ''' Initializes with glbDataBaseODBC and ends with both attempt limits and the session counter
    ''' at zero.
    ''' </summary>
    Private Sub ITestavel_Testa() Implements ITestavel.Testa
        Inicializa(glbDataBaseODBC)

        glfNrTentativasAcesso = 1
        glfTentativasAcesso = 0
        glfNrTentativasAcesso = 0
        glfNrTentativasBloqueio = 1
        glfNrTentativasBloqueio = 0

    End Sub

End Class
