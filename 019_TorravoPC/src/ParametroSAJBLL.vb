''' <summary>
''' Settings for electronic filing with the state court through SAJ. It holds the integration
''' switches and URL, and the document type, number and sequence for initial petitions and
''' active-debt certificates. It also holds procedural phase codes, three certificates
''' (authentication, petition, CDA) and the attachment size limit.
''' </summary>
Class ParametroSAJBLL : Implements IDisposable
    ''' <summary>
    ''' The Boolean flags start as False and the Short fields start as 0 until subCarregaParametro
    ''' or a setter assigns them. Of the flags, funPossuiIntegracaoTJE reads only inIntegracaoSAJ.
    ''' </summary>
    Private glfinIntegracaoSAJ As Boolean
    Private glfinHomologacaoTJE As Boolean
    ''' <summary>
    ''' String fields start as "" rather than Nothing, so a getter called before loading returns an
    ''' empty string. A setter given Nothing still stores Nothing, and that value then comes back
    ''' from the getter.
    ''' </summary>
    Private glfdsUrlSAJ As String = ""
    Private glfinIntegracaoAutomatica As Boolean
    Private glfcdTipoDocPeticaoInicial As Short
    Private glfnrDocumentoPeticaoInicial As Short
    Private glfnrSequenciaPeticaoInicial As Short
    Private glfcdTipoDocDividaAtiva As Short
    Private glfnrDocumentoDividaAtiva As Short
    Private glfnrSequenciaDividaAtiva As Short
    ''' <summary>
    ''' idMotivoGRERJAusente is kept as a plain Short code. No logic in this class interprets it.
    ''' </summary>
    Private glfidMotivoGRERJAusente As Short
    ''' <summary>
    ''' The three phase codes are plain Shorts with no range or uniqueness check, so two phases may
    ''' hold the same code.
    ''' </summary>
    Private glfcdFasePeticionamentoInicial As Short
    Private glfcdFasePeticionamentoIntermediario As Short
    Private glfcdFaseIntimacao As Short
    'Certificado Digital
    Private glfdsLocalArmazenamentoCertAutenticacao As String = ""
    Private glfdsNomeArmazenamentoCertAutenticacao As String = ""
    Private glfdsNomeAmigavelCertAutenticacao As String = ""
    Private glfdsLocalArmazenamentoCertPeticao As String = ""
    Private glfdsNomeArmazenamentoCertPeticao As String = ""
    Private glfdsNomeAmigavelCertPeticao As String = ""
    ''' <summary>
    ''' This flag is stored and returned unchanged. Nothing in this class branches on it.
    ''' </summary>
    Private glfinSelecionarCertificadoPeticao As Boolean
    'Certificado CDA
    Private glfdsLocalArmazenamentoCertCDA As String = ""
    Private glfdsNomeArmazenamentoCertCDA As String = ""
    Private glfdsNomeAmigavelCertCDA As String = ""
    Private glfinSelecionarCertificadoCDA As Boolean
    ''' <summary>
    ''' Attachment limit in megabytes, because funAnexoDeTamanhoPermitido multiplies it by 1024^2
    ''' before comparing it with a byte count. As a Short it cannot exceed 32767.
    ''' </summary>
    Private glfTamanhoAnexo As Short

    ''' <summary>
    ''' The DAL object is created with every instance, before New calls Class_Initialize_VB6.
    ''' funExisteParametro and funAtualiza hand it this whole object (Me), so it works with the
    ''' values currently held in the properties.
    ''' </summary>
    Private glfobjParametroSAJDAL As New ParametroSAJDAL

    ''' <summary>
    ''' New calls this once, after the field initializers have run. Its body is empty, so
    ''' construction leaves every setting at its default.
    ''' </summary>
    Private Sub Class_Initialize_VB6()

    End Sub

    ''' <summary>
    ''' Dispose(Boolean) reaches this, and it drops the DAL reference. After that,
    ''' funExisteParametro and funAtualiza throw NullReferenceException, and so does
    ''' funPossuiIntegracaoTJE whenever the UF check passes.
    ''' </summary>
    Private Sub Class_Terminate_VB6()

        ' Assigning Nothing a second time is harmless, so a repeated Dispose does not throw.
        glfobjParametroSAJDAL = Nothing

    End Sub

    ''' <summary>
    ''' Every property follows this pattern: the getter assigns the backing field to the property
    ''' name, and the setter stores Value with no validation or conversion.
    ''' </summary>
    Public Property inIntegracaoSAJ() As Boolean
        Get
            inIntegracaoSAJ = glfinIntegracaoSAJ
        End Get
        Set(ByVal Value As Boolean)
            glfinIntegracaoSAJ = Value
        End Set
    End Property

    Public Property inHomologacaoTJE() As Boolean
        Get
            inHomologacaoTJE = glfinHomologacaoTJE
        End Get
        Set(ByVal Value As Boolean)
            glfinHomologacaoTJE = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing checks the URL's format or emptiness here, and any string, including "", is
    ''' accepted.
    ''' </summary>
    Public Property dsUrlSAJ() As String
        Get
            dsUrlSAJ = glfdsUrlSAJ
        End Get
        Set(ByVal Value As String)
            glfdsUrlSAJ = Value
        End Set
    End Property

    Public Property inIntegracaoAutomatica() As Boolean
        Get
            inIntegracaoAutomatica = glfinIntegracaoAutomatica
        End Get
        Set(ByVal Value As Boolean)
            glfinIntegracaoAutomatica = Value
        End Set
    End Property

    ''' <summary>
    ''' cdTipoDocPeticaoInicial, nrDocumentoPeticaoInicial and nrSequenciaPeticaoInicial are set
    ''' together by subCarregaParametro. Changing only one through its setter leaves the other two
    ''' as they were.
    ''' </summary>
    Public Property cdTipoDocPeticaoInicial() As Short
        Get
            cdTipoDocPeticaoInicial = glfcdTipoDocPeticaoInicial
        End Get
        Set(ByVal Value As Short)
            glfcdTipoDocPeticaoInicial = Value
        End Set
    End Property

    Public Property nrDocumentoPeticaoInicial() As Short
        Get
            nrDocumentoPeticaoInicial = glfnrDocumentoPeticaoInicial
        End Get
        Set(ByVal Value As Short)
            glfnrDocumentoPeticaoInicial = Value
        End Set
    End Property

    Public Property nrSequenciaPeticaoInicial() As Short
        Get
            nrSequenciaPeticaoInicial = glfnrSequenciaPeticaoInicial
        End Get
        Set(ByVal Value As Short)
            glfnrSequenciaPeticaoInicial = Value
        End Set
    End Property

    ''' <summary>
    ''' These mirror the initial petition triple for the active-debt documents and follow the same
    ''' pass-through rule.
    ''' </summary>
    Public Property cdTipoDocDividaAtiva() As Short
        Get
            cdTipoDocDividaAtiva = glfcdTipoDocDividaAtiva
        End Get
        Set(ByVal Value As Short)
            glfcdTipoDocDividaAtiva = Value
        End Set
    End Property

    Public Property nrDocumentoDividaAtiva() As Short
        Get
            nrDocumentoDividaAtiva = glfnrDocumentoDividaAtiva
        End Get
        Set(ByVal Value As Short)
            glfnrDocumentoDividaAtiva = Value
        End Set
    End Property

    Public Property nrSequenciaDividaAtiva() As Short
        Get
            nrSequenciaDividaAtiva = glfnrSequenciaDividaAtiva
        End Get
        Set(ByVal Value As Short)
            glfnrSequenciaDividaAtiva = Value
        End Set
    End Property

    Public Property idMotivoGRERJAusente() As Short
        Get
            idMotivoGRERJAusente = glfidMotivoGRERJAusente
        End Get
        Set(ByVal value As Short)
            glfidMotivoGRERJAusente = value
        End Set
    End Property

    ''' <summary>
    ''' The three phase properties expose the Short codes unchanged, so any lookup against real
    ''' phases happens outside this class.
    ''' </summary>
    Public Property cdFasePeticionamentoInicial() As Short
        Get
            cdFasePeticionamentoInicial = glfcdFasePeticionamentoInicial
        End Get
        Set(ByVal Value As Short)
            glfcdFasePeticionamentoInicial = Value
        End Set
    End Property

    Public Property cdFasePeticionamentoIntermediario() As Short
        Get
            cdFasePeticionamentoIntermediario = glfcdFasePeticionamentoIntermediario
        End Get
        Set(ByVal Value As Short)
            glfcdFasePeticionamentoIntermediario = Value
        End Set
    End Property

    Public Property cdFaseIntimacao() As Short
        Get
            cdFaseIntimacao = glfcdFaseIntimacao
        End Get
        Set(ByVal Value As Short)
            glfcdFaseIntimacao = Value
        End Set
    End Property

    ''' <summary>
    ''' The authentication certificate properties hold location, store name and friendly name only.
    ''' Unlike the petition and CDA groups, there is no inSelecionarCertificado flag for this one.
    ''' </summary>
    Public Property dsLocalArmazenamentoCertAutenticacao() As String
        Get
            dsLocalArmazenamentoCertAutenticacao = glfdsLocalArmazenamentoCertAutenticacao
        End Get
        Set(ByVal Value As String)
            glfdsLocalArmazenamentoCertAutenticacao = Value
        End Set
    End Property
    Public Property dsNomeArmazenamentoCertAutenticacao() As String
        Get
            dsNomeArmazenamentoCertAutenticacao = glfdsNomeArmazenamentoCertAutenticacao
        End Get
        Set(ByVal Value As String)
            glfdsNomeArmazenamentoCertAutenticacao = Value
        End Set
    End Property
    Public Property dsNomeAmigavelCertAutenticacao() As String
        Get
            dsNomeAmigavelCertAutenticacao = glfdsNomeAmigavelCertAutenticacao
        End Get
        Set(ByVal Value As String)
            glfdsNomeAmigavelCertAutenticacao = Value
        End Set
    End Property

    Public Property dsLocalArmazenamentoCertPeticao() As String
        Get
            dsLocalArmazenamentoCertPeticao = glfdsLocalArmazenamentoCertPeticao
        End Get
        Set(ByVal Value As String)
            glfdsLocalArmazenamentoCertPeticao = Value
        End Set
    End Property
    Public Property dsNomeArmazenamentoCertPeticao() As String
        Get
            dsNomeArmazenamentoCertPeticao = glfdsNomeArmazenamentoCertPeticao
        End Get
        Set(ByVal Value As String)
            glfdsNomeArmazenamentoCertPeticao = Value
        End Set
    End Property
    Public Property dsNomeAmigavelCertPeticao() As String
        Get
            dsNomeAmigavelCertPeticao = glfdsNomeAmigavelCertPeticao
        End Get
        Set(ByVal Value As String)
            glfdsNomeAmigavelCertPeticao = Value
        End Set
    End Property
    Public Property inSelecionarCertificadoPeticao() As Boolean
        Get
            inSelecionarCertificadoPeticao = glfinSelecionarCertificadoPeticao
        End Get
        Set(ByVal Value As Boolean)
            glfinSelecionarCertificadoPeticao = Value
        End Set
    End Property
    ''' <summary>
    ''' The CDA certificate repeats the petition certificate's four settings, with the same types
    ''' and order in subCarregaParametro.
    ''' </summary>
    Public Property dsLocalArmazenamentoCertCDA() As String
        Get
            dsLocalArmazenamentoCertCDA = glfdsLocalArmazenamentoCertCDA
        End Get
        Set(ByVal Value As String)
            glfdsLocalArmazenamentoCertCDA = Value
        End Set
    End Property
    Public Property dsNomeArmazenamentoCertCDA() As String
        Get
            dsNomeArmazenamentoCertCDA = glfdsNomeArmazenamentoCertCDA
        End Get
        Set(ByVal Value As String)
            glfdsNomeArmazenamentoCertCDA = Value
        End Set
    End Property
    Public Property dsNomeAmigavelCertCDA() As String
        Get
            dsNomeAmigavelCertCDA = glfdsNomeAmigavelCertCDA
        End Get
        Set(ByVal Value As String)
            glfdsNomeAmigavelCertCDA = Value
        End Set
    End Property

    Public Property inSelecionarCertificadoCDA() As Boolean
        Get
            inSelecionarCertificadoCDA = glfinSelecionarCertificadoCDA
        End Get
        Set(ByVal Value As Boolean)
            glfinSelecionarCertificadoCDA = Value
        End Set
    End Property

    ''' <summary>
    ''' Although named with the "in" prefix used by the Boolean flags, this is a number in
    ''' megabytes.
    ''' </summary>
    Public Property inTamanhoAnexo() As Short
        Get
            inTamanhoAnexo = glfTamanhoAnexo
        End Get
        Set(ByVal Value As Short)
            glfTamanhoAnexo = Value
        End Set
    End Property

    ''' <summary>
    ''' Every argument is positional, and many neighbouring ones share a type (Short or Boolean). A
    ''' swapped pair still compiles and silently lands in the wrong setting. The last argument,
    ''' parinTamanhoAnexoTJE, fills inTamanhoAnexo.
    ''' </summary>
    Public Sub subCarregaParametro(ByVal parinIntegracaoSAJ As Boolean, _
                                   ByVal parinHomologacaoTJE As Boolean, _
                                   ByVal pardsUrlSAJ As String, _
                                   ByVal parinIntegracaoAutomatica As Boolean, _
                                   ByVal parcdTipoDocPeticaoInicial As Short, _
                                   ByVal parnrDocumentoPeticaoInicial As Short, _
                                   ByVal parnrSequenciaPeticaoInicial As Short, _
                                   ByVal parcdTipoDocDividaAtiva As Short, _
                                   ByVal parnrDocumentoDividaAtiva As Short, _
                                   ByVal parnrSequenciaDividaAtiva As Short, _
                                   ByVal paridMotivoGRERJAusente As Short, _
                                   ByVal parCdFasePeticionamentoInicial As Short, _
                                   ByVal parCdFasePeticionamentoIntermediario As Short, _
                                   ByVal parCdFaseIntimacao As Short, _
                                   ByVal pardsLocalArmazenamentoCertAutenticacao As String, _
                                   ByVal pardsNomeArmazenamentoCertAutenticacao As String, _
                                   ByVal pardsNomeAmigavelCertAutenticacao As String, _
                                   ByVal pardsLocalArmazenamentoCertPeticao As String, _
                                   ByVal pardsNomeArmazenamentoCertPeticao As String, _
                                   ByVal pardsNomeAmigavelCertPeticao As String, _
                                   ByVal parinSelecionarCertificadoPeticao As Boolean, _
                                   ByVal pardsLocalArmazenamentoCertCDA As String, _
                                   ByVal pardsNomeArmazenamentoCertCDA As String, _
                                   ByVal pardsNomeAmigavelCertCDA As String, _
                                   ByVal parinSelecionarCertificadoCDA As Boolean, _
                                   ByVal parinTamanhoAnexoTJE As Short)
        ' The values are assigned through the properties rather than the fields, so the setters
        ' run for each value. With the current pass-through setters the effect is the same as
        ' assigning the fields, and every value is stored exactly as passed.
        inIntegracaoSAJ = parinIntegracaoSAJ
        inHomologacaoTJE = parinHomologacaoTJE
        dsUrlSAJ = pardsUrlSAJ
        inIntegracaoAutomatica = parinIntegracaoAutomatica
        cdTipoDocPeticaoInicial = parcdTipoDocPeticaoInicial
        nrDocumentoPeticaoInicial = parnrDocumentoPeticaoInicial
        nrSequenciaPeticaoInicial = parnrSequenciaPeticaoInicial
        cdTipoDocDividaAtiva = parcdTipoDocDividaAtiva
        nrDocumentoDividaAtiva = parnrDocumentoDividaAtiva
        nrSequenciaDividaAtiva = parnrSequenciaDividaAtiva
        idMotivoGRERJAusente = paridMotivoGRERJAusente
        cdFasePeticionamentoInicial = parCdFasePeticionamentoInicial
        cdFasePeticionamentoIntermediario = parCdFasePeticionamentoIntermediario
        cdFaseIntimacao = parCdFaseIntimacao
        ' The certificate strings are copied as given. An empty or Nothing argument overwrites any
        ' earlier value.
        dsLocalArmazenamentoCertAutenticacao = pardsLocalArmazenamentoCertAutenticacao
        dsNomeArmazenamentoCertAutenticacao = pardsNomeArmazenamentoCertAutenticacao
        dsNomeAmigavelCertAutenticacao = pardsNomeAmigavelCertAutenticacao
        dsLocalArmazenamentoCertPeticao = pardsLocalArmazenamentoCertPeticao
        dsNomeArmazenamentoCertPeticao = pardsNomeArmazenamentoCertPeticao
        dsNomeAmigavelCertPeticao = pardsNomeAmigavelCertPeticao
        inSelecionarCertificadoPeticao = parinSelecionarCertificadoPeticao
        dsLocalArmazenamentoCertCDA = pardsLocalArmazenamentoCertCDA
        dsNomeArmazenamentoCertCDA = pardsNomeArmazenamentoCertCDA
        dsNomeAmigavelCertCDA = pardsNomeAmigavelCertCDA
        inSelecionarCertificadoCDA = parinSelecionarCertificadoCDA
        ' The Short argument is stored as the megabyte limit used by funAnexoDeTamanhoPermitido,
        ' so passing 0 here rejects every attachment larger than 0 bytes.
        inTamanhoAnexo = parinTamanhoAnexoTJE
    End Sub

    ''' <summary>
    ''' The existence check is done by the DAL; parOutErro is passed through by reference.
    ''' </summary>
    Public Function funExisteParametro(ByRef parOutErro As Boolean) As Boolean
        ' The DAL receives Me, so what it checks can depend on values already set on this object.
        ' Its result and the ByRef error flag are returned without change.
        funExisteParametro = glfobjParametroSAJDAL.funExisteParametro(Me, parOutErro)
    End Function

    Public Function funAtualiza() As Boolean
        ' Unlike funExisteParametro, this call has no error out-parameter, so the caller learns
        ' the outcome only from the Boolean the DAL returns for this object's current values.
        funAtualiza = glfobjParametroSAJDAL.funAtualiza(Me)
    End Function

    ''' <summary>
    ''' True only when the default municipality is in RJ, the parameter record exists, and
    ''' inIntegracaoSAJ is set on this object.
    ''' </summary>
    Public Function funPossuiIntegracaoTJE(ByRef parOutErro As Boolean) As Boolean

        ' AndAlso stops at the UF check, so outside RJ no existence check runs and parOutErro
        ' keeps whatever value the caller passed in.
        If ProcuraUFMunicipioPadrao() = "RJ" AndAlso funExisteParametro(parOutErro) Then
            ' The value returned is this object's inIntegracaoSAJ as it stands after
            ' funExisteParametro returns. The object must already be loaded, or be filled by the
            ' DAL through Me, for the result to reflect the stored setting.
            funPossuiIntegracaoTJE = inIntegracaoSAJ
        Else
            ' If either test fails, the result is False whatever inIntegracaoSAJ holds. For
            ' example, outside RJ with inIntegracaoSAJ = True, the result is still False.
            funPossuiIntegracaoTJE = False
        End If
    End Function

    ''' <summary>
    ''' The limit is inclusive: a size equal to the limit is accepted.
    ''' </summary>
    Public Function funAnexoDeTamanhoPermitido(ByVal parinTamanho As Long) As Boolean
        ' The ^ operator yields a Double, so the product is a Double converted to Long. Example:
        ' inTamanhoAnexo = 5 gives 5 * 1048576 = 5242880 bytes, and a file of exactly 5242880
        ' bytes passes. With a limit of 0, nothing larger than 0 bytes passes.
        Dim inTamanhoPermitidoAnexo As Long = inTamanhoAnexo * (1024 ^ 2)
        ' With a limit of 5, a file of 5242881 bytes fails by one byte. At the Short maximum,
        ' 32767 * 1048576 = 34359689216 bytes, which still fits in a Long. A negative limit such
        ' as -1 gives -1048576, so only sizes at or below that pass. Any negative parinTamanho
        ' passes whenever the limit is 0 or more.
        funAnexoDeTamanhoPermitido = (parinTamanho <= inTamanhoPermitidoAnexo)
    End Function


    ''' <summary>
    ''' MyBase.New runs first, then the field initializers (including the new DAL), then
    ''' Class_Initialize_VB6. This order is why the DAL is ready before any method can be called.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Class_Initialize_VB6()
    End Sub

    ''' <summary>
    ''' Dispose(True) releases the DAL, then finalization is suppressed. Since the release only sets
    ''' a field to Nothing, calling Dispose more than once has the same effect as calling it once.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' The disposing flag is not consulted; the same release runs either way.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The only work done here is dropping the DAL reference, so callers that still need the
        ' parameter checks must not dispose this object first.
        Class_Terminate_VB6()
    End Sub
End Class
