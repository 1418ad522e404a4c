' Exposes the shared globals and helper procedures of modTALMERIA as properties and methods of an
' object, so code that reaches the library through an object reads and changes the same state that
' module code uses. Control passes straight through: each getter or setter touches one module
' field, and each method makes one call into modTALMERIA and hands back its result. Where the two
' sides use different types, the member converts at the boundary. Examples are a flag held as
' Boolean in the module but exposed as Short, or an Integer narrowed to Short before the call.
' Some methods also fill in arguments the caller cannot choose, or turn a ParamArray into the
' array the module expects. No member here enforces an order of calls.
Imports VBLibrary

''' <summary>
''' Mirror_clsLIB is Friend, so the nested clsLIB is effectively Friend too, even though it is
''' declared Public; code outside this assembly cannot name the type through Mirror_clsLIB.clsLIB.
''' </summary>
Friend Class Mirror_clsLIB
    ''' <summary>
    ''' Every property reads and writes a field of modTALMERIA, and every method forwards to a member
    ''' of modTALMERIA, so this class keeps no state of its own. All instances and all module code
    ''' share the same values, and a value set through one instance shows at once through every
    ''' other. Callers bind to it by the name dorsaBex.clsLIB given in ProgId and VB6Object, so
    ''' renaming that string breaks lookup by name.
    ''' </summary>
    <Microsoft.VisualBasic.CompilerServices.StandardModule>
    <System.Runtime.InteropServices.ProgId("dorsaBex.clsLIB")>
    <VB6Annotation(GlobalClass:=True)>
    <VB6Object("dorsaBex.clsLIB")>
    Public Class clsLIB


        Public Property glbCampo As String
            Get
                Return modTALMERIA.glbCampo
            End Get
            Set(value As String)
                modTALMERIA.glbCampo = value
            End Set
        End Property

        Public Property glbcdHelpForm As Integer
            Get
                Return modTALMERIA.glbcdHelpForm
            End Get
            Set(value As Integer)
                modTALMERIA.glbcdHelpForm = value
            End Set
        End Property

        Public Property glbcdHelpObjeto As Integer
            Get
                Return modTALMERIA.glbcdHelpObjeto
            End Get
            Set(value As Integer)
                modTALMERIA.glbcdHelpObjeto = value
            End Set
        End Property

        Public Property glbCdUsuarioAutorizador As Short
            Get
                Return modTALMERIA.glbCdUsuarioAutorizador
            End Get
            Set(value As Short)
                modTALMERIA.glbCdUsuarioAutorizador = value
            End Set
        End Property

        Public Property glbChOpcao As String
            Get
                Return modTALMERIA.glbChOpcao
            End Get
            Set(value As String)
                modTALMERIA.glbChOpcao = value
            End Set
        End Property

        Public Property glbCodigoConsulta As Integer
            Get
                Return modTALMERIA.glbCodigoConsulta
            End Get
            Set(value As Integer)
                modTALMERIA.glbCodigoConsulta = value
            End Set
        End Property

        Public Property glbDatabase As DAODatabase
            Get
                Return modTALMERIA.glbDatabase
            End Get
            Set(value As DAODatabase)
                modTALMERIA.glbDatabase = value
            End Set
        End Property

        Public Property glbDataBaseHelp As DAODatabase
            Get
                Return modTALMERIA.glbDataBaseHelp
            End Get
            Set(value As DAODatabase)
                modTALMERIA.glbDataBaseHelp = value
            End Set
        End Property

        Public Property glbDiasPreservaLogSeguranca As Short
            Get
                Return modTALMERIA.glbDiasPreservaLogSeguranca
            End Get
            Set(value As Short)
                modTALMERIA.glbDiasPreservaLogSeguranca = value
            End Set
        End Property

        Public Property glbCdUsuario As Short
            Get
                Return modTALMERIA.glbCdUsuario
            End Get
            Set(value As Short)
                modTALMERIA.glbCdUsuario = value
            End Set
        End Property

        Public Property glbDtExpiracao As String
            Get
                Return modTALMERIA.glbDtExpiracao
            End Get
            Set(value As String)
                modTALMERIA.glbDtExpiracao = value
            End Set
        End Property

        Public Property glbEmValidacao As Boolean
            Get
                Return modTALMERIA.glbEmValidacao
            End Get
            Set(value As Boolean)
                modTALMERIA.glbEmValidacao = value
            End Set
        End Property

        Public Property glbGenericas As Object
            Get
                Return modTALMERIA.glbGenericas
            End Get
            Set(value As Object)
                ' The getter hands the value out typed as Object, and the setter casts it back
                ' with CType. Assigning an object that is not a clsGenericas throws
                ' InvalidCastException before the module field is touched, so the old value stays;
                ' Nothing is accepted.
                modTALMERIA.glbGenericas = CType(value, clsGenericas)
            End Set
        End Property

        Public Property glbHierarquiaMenus As Object
            Get
                Return modTALMERIA.glbHierarquiaMenus
            End Get
            Set(value As Object)
                ' Same cast rule as glbGenericas, with clsHierarquiaMenus as the target type: a
                ' wrong type throws and leaves the module field unchanged.
                modTALMERIA.glbHierarquiaMenus = CType(value, clsHierarquiaMenus)
            End Set
        End Property

        Public Property glbInformouSenha As Short
            Get
                Return modTALMERIA.glbInformouSenha
            End Get
            Set(value As Short)
                modTALMERIA.glbInformouSenha = value
            End Set
        End Property

        Public Property glbInibeDataAtualExpirada As Short
            Get
                ' Reads go through CShort and writes through CBool, so this flag does not
                ' round-trip numerically. Setting 1, -1 or 5 all store True, and reading True back
                ' gives -1. Only 0 survives unchanged, so callers should test for nonzero rather
                ' than compare with 1.
                Return CShort(modTALMERIA.glbInibeDataAtualExpirada)
            End Get
            Set(value As Short)
                modTALMERIA.glbInibeDataAtualExpirada = CBool(value)
            End Set
        End Property

        Public Property glbInUtilizacaoLog As Boolean
            Get
                Return modTALMERIA.glbInUtilizacaoLog
            End Get
            Set(value As Boolean)
                modTALMERIA.glbInUtilizacaoLog = value
            End Set
        End Property

        Public Property glbItemSelect As Object
            Get
                ' The getter unwraps the module value through its Value member, while the setter
                ' builds that value with VB6VariantMethods.CVar6. The two sides depend on the same
                ' field type and must change together.
                Return modTALMERIA.glbItemSelect.Value
            End Get
            Set(value As Object)
                modTALMERIA.glbItemSelect = VB6VariantMethods.CVar6(value)
            End Set
        End Property

        Public Property glbMensagemConsulta As String
            Get
                Return modTALMERIA.glbMensagemConsulta
            End Get
            Set(value As String)
                modTALMERIA.glbMensagemConsulta = value
            End Set
        End Property

        Public Property glbMsgBoxAtivo As Boolean
            Get
                Return modTALMERIA.glbMsgBoxAtivo
            End Get
            Set(value As Boolean)
                modTALMERIA.glbMsgBoxAtivo = value
            End Set
        End Property

        Public Property glbnmCompletoUsuario As String
            Get
                Return modTALMERIA.glbnmCompletoUsuario
            End Get
            Set(value As String)
                modTALMERIA.glbnmCompletoUsuario = value
            End Set
        End Property

        Public Property glbnmSistema As String
            Get
                Return modTALMERIA.glbnmSistema
            End Get
            Set(value As String)
                modTALMERIA.glbnmSistema = value
            End Set
        End Property

        Public Property glbnmUsuario As String
            Get
                Return modTALMERIA.glbnmUsuario
            End Get
            Set(value As String)
                modTALMERIA.glbnmUsuario = value
            End Set
        End Property

        Public Property glbNomeColunas As String
            Get
                Return modTALMERIA.glbNomeColunas
            End Get
            Set(value As String)
                modTALMERIA.glbNomeColunas = value
            End Set
        End Property

        Public Property glbNomeDatabase As String
            Get
                Return modTALMERIA.glbNomeDatabase
            End Get
            Set(value As String)
                modTALMERIA.glbNomeDatabase = value
            End Set
        End Property

        Public Property glbNomeTabela As String
            Get
                Return modTALMERIA.glbNomeTabela
            End Get
            Set(value As String)
                modTALMERIA.glbNomeTabela = value
            End Set
        End Property

        Public Property glbPathDatabase As String
            Get
                Return modTALMERIA.glbPathDatabase
            End Get
            Set(value As String)
                modTALMERIA.glbPathDatabase = value
            End Set
        End Property

        Public Property glbPermissaoExclusao As String
            Get
                Return modTALMERIA.glbPermissaoExclusao
            End Get
            Set(value As String)
                modTALMERIA.glbPermissaoExclusao = value
            End Set
        End Property

        Public Property glbPermissaoGravacao As String
            Get
                Return modTALMERIA.glbPermissaoGravacao
            End Get
            Set(value As String)
                modTALMERIA.glbPermissaoGravacao = value
            End Set
        End Property

        Public Property glbProtecaoTela As Object
            Get
                Return modTALMERIA.glbProtecaoTela
            End Get
            Set(value As Object)
                ' Same cast rule as glbGenericas, here with clsProtecaoTela: a mismatched object
                ' throws InvalidCastException and the module field is left as it was.
                modTALMERIA.glbProtecaoTela = CType(value, clsProtecaoTela)
            End Set
        End Property

        Public Property glbRetorno As String
            Get
                Return modTALMERIA.glbRetorno
            End Get
            Set(value As String)
                modTALMERIA.glbRetorno = value
            End Set
        End Property

        Public Property glbTamanhoColunas As String
            Get
                Return modTALMERIA.glbTamanhoColunas
            End Get
            Set(value As String)
                modTALMERIA.glbTamanhoColunas = value
            End Set
        End Property

        Public Property glbTituloConsulta As String
            Get
                Return modTALMERIA.glbTituloConsulta
            End Get
            Set(value As String)
                modTALMERIA.glbTituloConsulta = value
            End Set
        End Property

        Public Property glbUsuarioXXX As DAORecordset
            Get
                Return modTALMERIA.glbUsuarioXXX
            End Get
            Set(value As DAORecordset)
                modTALMERIA.glbUsuarioXXX = value
            End Set
        End Property

        Public Property glbVersaoRelease As Double
            Get
                Return modTALMERIA.glbVersaoRelease
            End Get
            Set(value As Double)
                modTALMERIA.glbVersaoRelease = value
            End Set
        End Property

        Public Function supAdicionaMenuExtensao(ByVal parNomeMenuBase As String, ByVal parDescricao As String, ByVal parTag As String) As Integer
            Return modTALMERIA.supAdicionaMenuExtensao(parNomeMenuBase, parDescricao, parTag)
        End Function

        Public Function supAplicacaoAtiva(ByVal parCaption As String, ByVal parModulo As Short) As Boolean
            ' CBool turns the Short argument into a Boolean before the module sees it: 0 becomes
            ' False, and any other value, such as 1 or -1, becomes True.
            Return modTALMERIA.supAplicacaoAtiva(parCaption, CBool(parModulo))
        End Function

        Public Function supAtribuiDataExpiracao() As Short
            ' CShort narrows the module's result to Short. A Boolean True arrives as -1 and False
            ' as 0, and a numeric result outside -32768 to 32767 throws OverflowException here.
            ' The other wrappers that apply CShort to a result follow this same rule.
            Return CShort(modTALMERIA.supAtribuiDataExpiracao())
        End Function

        ''' <summary>
        ''' parAlteracao is Optional and ByRef. A caller that passes a variable sees any value the
        ''' module writes into it. A caller that omits it gets a hidden False whose changes are
        ''' discarded.
        ''' </summary>
        Public Function supAtualizacaoTabelasSuporte(Optional ByRef parAlteracao As Boolean = False) As Short
            Return CShort(modTALMERIA.supAtualizacaoTabelasSuporte(parAlteracao))
        End Function

        ''' <summary>
        ''' parVariavelVersao is ByRef, so an assignment the module makes to it replaces the
        ''' caller's variable; parVersao is passed by value and cannot be changed that way.
        ''' </summary>
        Public Function supAtualizaVersao(ByVal parVersao As Integer, ByRef parVariavelVersao As Object) As Boolean
            Return modTALMERIA.supAtualizaVersao(parVersao, parVariavelVersao)
        End Function

        Public Sub supAtribuiIcone(ByVal parForm As Object)
            modTALMERIA.supAtribuiIcone(parForm)
        End Sub

        Public Sub supAtribuiPermissaoBotoes(ByVal parForm As VB6Form)
            modTALMERIA.supAtribuiPermissaoBotoes(parForm)
        End Sub

        Public Function supAutenticacao() As Boolean
            Return modTALMERIA.supAutenticacao()
        End Function

        Public Sub supBackColorSSPanel(ByVal parForm As VB6Form)
            modTALMERIA.supBackColorSSPanel(parForm)
        End Sub

        Public Function supCalculaDigitoModulo11(ByVal parNumero As String, ByVal parTestar As Boolean) As Short
            ' The module's result is narrowed with CShort under the same rule as
            ' supAtribuiDataExpiracao; both arguments are forwarded unchanged.
            Return CShort(modTALMERIA.supCalculaDigitoModulo11(parNumero, parTestar))
        End Function

        Public Function supCalculaSenhaExpiracao(ByVal parString As String) As String
            Return modTALMERIA.supCalculaSenhaExpiracao(parString)
        End Function

        Public Function supCampoPreenchido(ByVal parCampo As Control) As Boolean
            Return modTALMERIA.supCampoPreenchido(parCampo)
        End Function

        Public Function supCampoPreenchidoTab(ByVal parCampo As Control, ByVal parObjetoTab As VB6SSTab, ByVal parIndiceTab As Short) As Boolean
            Return modTALMERIA.supCampoPreenchidoTab(parCampo, parObjetoTab, parIndiceTab)
        End Function

        Public Sub supCentralizaForm(ByVal parForm As VB6Form)
            modTALMERIA.supCentralizaForm(parForm)
        End Sub

        Public Sub supChamaModulo(ByVal parCaminho As String, ByVal parCaption As String, ByVal parParametros As String)
            modTALMERIA.supChamaModulo(parCaminho, parCaption, parParametros)
        End Sub

        ''' <summary>
        ''' parModulos is ByRef Double, so the module can hand a value back to the caller through
        ''' it, separate from the Boolean result.
        ''' </summary>
        Public Function supChecaLicencaModulos(ByVal parNrSerie As String, ByVal parSenhaAtivacaoModulos As String, ByRef parModulos As Double) As Boolean
            Return modTALMERIA.supChecaLicencaModulos(parNrSerie, parSenhaAtivacaoModulos, parModulos)
        End Function

        ''' <summary>
        ''' The "0" default lives in this signature, so a caller that leaves out
        ''' parValorSubstituicao sends "0" explicitly and any default the module itself declares is
        ''' not used.
        ''' </summary>
        Public Function supCompletaMascara(ByVal parCampo As String, ByVal parMascara As String, Optional parValorSubstituicao As String = "0") As String
            Return modTALMERIA.supCompletaMascara(parCampo, parMascara, parValorSubstituicao)
        End Function

        Public Function supConfirmaExclusao() As Boolean
            Return modTALMERIA.supConfirmaExclusao()
        End Function

        Public Function supConsultaSiteReceita(parDocumento As String) As Boolean
            Return modTALMERIA.supConsultaSiteReceita(parDocumento)
        End Function

        Public Sub supConsultaTabela(Optional ByVal parTipoConsulta As String = "")
            ' The module procedure receives a second argument that this wrapper fixes to Nothing,
            ' so callers of the object cannot supply it; omitting parTipoConsulta sends an empty
            ' string.
            modTALMERIA.supConsultaTabela(parTipoConsulta, Nothing)
        End Sub

        Public Sub supConsultaTabela2(Optional ByVal parTipoConsulta As String = "", Optional ByVal parSQL As String = "", Optional parLarguraJanela As Single = 0)
            ' As with supConsultaTabela, the trailing module argument is fixed to Nothing. parSQL
            ' defaults to an empty string and parLarguraJanela to 0, and both are forwarded as
            ' given.
            modTALMERIA.supConsultaTabela2(parTipoConsulta, parSQL, parLarguraJanela, Nothing)
        End Sub

        Public Sub supConsultaTabelaContainer(parContainer As clsContainer, Optional parLarguraJanela As Single = 0)
            modTALMERIA.supConsultaTabelaContainer(parContainer, parLarguraJanela)
        End Sub

        Public Sub supConsultaTabelaDesconectada(ByVal parRecordsetXml As Object, Optional ByVal parTipoConsulta As String = "")
            modTALMERIA.supConsultaTabelaDesconectada(parRecordsetXml, parTipoConsulta)
        End Sub

        Public Function supCriaObjetoExtensao(ByVal parNomeClasse As String) As Object
            Return modTALMERIA.supCriaObjetoExtensao(parNomeClasse)
        End Function

        Public Function supDataAtualExpirada() As Short
            Return CShort(modTALMERIA.supDataAtualExpirada())
        End Function

        ''' <summary>
        ''' Obsolete with no message gives callers that build against this member a warning, but the
        ''' call still forwards normally; the other members marked this way behave the same.
        ''' </summary>
        <Obsolete>
        Public Function supDataExpirada(ByVal parCampo As Object) As Boolean
            Return modTALMERIA.supDataExpirada(parCampo)
        End Function

        Public Sub supDelay(ByVal parMilisegundos As Integer)
            modTALMERIA.supDelay(parMilisegundos)
        End Sub

        Public Function supDesceNivelMascara(ByVal parString As String, ByVal parMascara As String) As String
            Return modTALMERIA.supDesceNivelMascara(parString, parMascara)
        End Function

        Public Function supDesembaralhaString(ByVal parString As String, ByRef parRetorno As String) As Short
            ' The Short status comes back as the return value, narrowed with CShort. Anything the
            ' module assigns to the ByRef parRetorno replaces the caller's variable, so callers
            ' must pass a variable, not an expression, to receive it.
            Return CShort(modTALMERIA.supDesembaralhaString(parString, parRetorno))
        End Function

        Public Function supPathCombine(ParamArray parPaths() As String) As String
            ' ParamArray gathers the arguments into one array for supPathCombineArray. For
            ' example, supPathCombine("a", "b") forwards a two-element array. A call with no
            ' arguments forwards an empty array, not Nothing.
            Return modTALMERIA.supPathCombineArray(parPaths)
        End Function

        Public Function supPermiteExclusao(parForm As VB6Form, ByVal parDesabilitaBotão As Boolean, ByVal parEmiteMensagem As Boolean) As Object
            ' The result is passed on as Object with no conversion, unlike the wrappers that
            ' narrow their result to Short; the two Boolean options are forwarded unchanged.
            Return modTALMERIA.supPermiteExclusao(parForm, parDesabilitaBotão, parEmiteMensagem)
        End Function

        Public Function supPermiteGravacao(parForm As VB6Form, ByVal parDesabilitaBotão As Boolean, ByVal parEmiteMensagem As Boolean) As Object
            Return modTALMERIA.supPermiteGravacao(parForm, parDesabilitaBotão, parEmiteMensagem)
        End Function

        Public Function supPresumeVersaoWindows() As String
            Return modTALMERIA.supPresumeVersaoWindows()
        End Function

        Public Function supProcuraArquivo(ByVal parINI As String, ByVal parSection As String, ByVal parEntry As String, ByVal parArquivo As String, ByVal parPattern As String, ByVal parMensagem As String) As String
            Return modTALMERIA.supProcuraArquivo(parINI, parSection, parEntry, parArquivo, parPattern, parMensagem)
        End Function

        <Obsolete>
        Public Function supRemontaTabela(ByVal parTabela As String) As Boolean
            Return modTALMERIA.supRemontaTabela(parTabela)
        End Function

        Public Sub supRetiraEventosMouse()
            modTALMERIA.supRetiraEventosMouse()
        End Sub

        Public Function supRetiraParametro(ByVal parNumero As Short) As String
            Return modTALMERIA.supRetiraParametro(parNumero)
        End Function

        Public Function supRetiraRetorno() As String
            Return modTALMERIA.supRetiraRetorno()
        End Function

        <Obsolete>
        Public Function supRetornaCamposLogAtualizacao(ByVal parchOpcao As String, ByVal parinAlteracao As Short, ByVal parnmDataBase As DAODatabase, ByVal parnmDynaSet As DAORecordset, ByVal parnmTabela As String) As Boolean
            Return modTALMERIA.supRetornaCamposLogAtualizacao(parchOpcao, parinAlteracao, parnmDataBase, parnmDynaSet, parnmTabela)
        End Function

        Public Function supRetornaErroTraduzido(ByVal parErro As Object, ByVal parEmbuteCodigo As Boolean) As String
            Return modTALMERIA.supRetornaErroTraduzido(parErro, parEmbuteCodigo)
        End Function

        Public Function supRetornaNNiveisMascara(ByVal parString As String, ByVal parNiveis As Short) As String
            Return modTALMERIA.supRetornaNNiveisMascara(parString, parNiveis)
        End Function

        Public Function supRetornaParametro(ByVal parParametros As String, ByVal parPropriedade As String, Optional ByVal parRetornoPadrao As String = "") As String
            Return modTALMERIA.supRetornaParametro(parParametros, parPropriedade, parRetornoPadrao)
        End Function

        Public Function supRetornaValorEntradaINI(ByVal parArquivoINI As String, ByVal parSecao As String, ByVal parEntrada As String, Optional ByVal parValorDefault As String = "") As String
            Return modTALMERIA.supRetornaValorEntradaINI(parArquivoINI, parSecao, parEntrada, parValorDefault)
        End Function

        Public Function supRetornaGUID(Optional parRemoveCaracteresEspeciais As Boolean = False) As String
            Return modTALMERIA.supRetornaGUID(parRemoveCaracteresEspeciais)
        End Function

        Public Function supValidacao(ByVal parCampo As Object) As Boolean
            Return modTALMERIA.supValidacao(parCampo)
        End Function

        Public Function supValidaCGC(ByVal parCGC As Object) As Boolean
            Return modTALMERIA.supValidaCGC(parCGC)
        End Function

        Public Function supValidaCGCString(parCGC As String) As Boolean
            Return modTALMERIA.supValidaCGCString(parCGC)
        End Function

        Public Sub supDigitaMascara(ByVal parCampo As Object, ByRef KeyAscii As Short, ByVal parMascara As String)
            ' KeyAscii is ByRef, so any change the module makes replaces the value in the caller's
            ' variable. The caller should pass its own key-event parameter so that the change
            ' reaches the event.
            modTALMERIA.supDigitaMascara(parCampo, KeyAscii, parMascara)
        End Sub

        Public Function supDuplicaAspas(ByVal parString As String) As String
            Return modTALMERIA.supDuplicaAspas(parString)
        End Function

        Public Sub supEditaLabel(ByVal parForm As VB6Form, ByVal parLabel As VB6Label, ByVal parTexto As String)
            modTALMERIA.supEditaLabel(parForm, parLabel, parTexto)
        End Sub

        Public Function supEditaMascara(ByVal parString As String, ByVal parMascara As String) As String
            Return modTALMERIA.supEditaMascara(parString, parMascara)
        End Function

        Public Function supEmbaralhaString(ByVal parString As String, ByRef parRetorno As String) As Short
            ' Same split as supDesembaralhaString: the status comes back through the CShort
            ' return, and any value the module assigns comes back through the ByRef parRetorno.
            Return CShort(modTALMERIA.supEmbaralhaString(parString, parRetorno))
        End Function

        Public Function supExecutaShell(ByVal parComandoShell As String, Optional ByVal parEstiloJanela As Integer = 0) As Integer
            ' parEstiloJanela is accepted as Integer but narrowed with CShort before the call. A
            ' value such as 70000 therefore throws OverflowException here, and the command never
            ' reaches the module. The Integer result returns unconverted.
            Return modTALMERIA.supExecutaShell(parComandoShell, CShort(parEstiloJanela))
        End Function

        Public Sub supFechaForm()
            modTALMERIA.supFechaForm()
        End Sub

        Public Function supFechaTodosForms(Optional ByVal parMensagem As String = "") As Boolean
            Return modTALMERIA.supFechaTodosForms(parMensagem)
        End Function

        Public Function supFMsgBox(ByVal parMsg As String, ByVal parOpcoes As Integer, Optional ByVal parOpcaoPadrao As Integer = 0) As Short
            ' Both option arguments go in as Integer unchanged; only the result is narrowed to
            ' Short, with the CShort rule described for supAtribuiDataExpiracao.
            Return CShort(modTALMERIA.supFMsgBox(parMsg, parOpcoes, parOpcaoPadrao))
        End Function

        <Obsolete>
        Public Function supFMsgBoxEx(ByVal parMsg As String, ByVal parOpcoes As Integer, Optional ByVal parOpcaoPadrao As Integer = 0, Optional ByVal parParametros As String = "") As Short
            ' Same forwarding as supFMsgBox plus parParametros, which defaults to an empty string;
            ' the result is narrowed with CShort in the same way.
            Return CShort(modTALMERIA.supFMsgBoxEx(parMsg, parOpcoes, parOpcaoPadrao, parParametros))
        End Function

        Public Sub supForm_KeyDown(ByRef parKeyCode As Short, ByRef parShift As Short, ByVal parForm As VB6Form)
            ' Both key arguments are ByRef, so changes the module makes to parKeyCode or parShift
            ' are what the caller holds after the call returns.
            modTALMERIA.supForm_KeyDown(parKeyCode, parShift, parForm)
        End Sub

        Public Sub supFormataConteudo(ByVal parCampo As Object)
            modTALMERIA.supFormataConteudo(parCampo)
        End Sub

        Public Function supFormataString(ByVal parString As String, ParamArray parParametros() As String) As String
            ' Same ParamArray handling as supPathCombine, forwarding to supFormataStringArray: a
            ' call with only parString sends an empty array as the second argument.
            Return modTALMERIA.supFormataStringArray(parString, parParametros)
        End Function

        Public Sub supFormHeight(ByVal parForm As VB6Form, ByVal parTamanhoDesejado As Integer)
            modTALMERIA.supFormHeight(parForm, parTamanhoDesejado)
        End Sub

        Public Function supGravaArquivoBanco(ByVal parCaminho As String, ByVal parCampoBinario As DAOField) As Boolean
            Return modTALMERIA.supGravaArquivoBanco(parCaminho, parCampoBinario)
        End Function

        Public Function supGravaLicencaModulos(ByVal parModulos As String) As Boolean
            Return modTALMERIA.supGravaLicencaModulos(parModulos)
        End Function

        Public Function supGravaParametro(ByVal parParametros As String, ByVal parPropriedade As String, ByVal parValor As String) As String
            Return modTALMERIA.supGravaParametro(parParametros, parPropriedade, parValor)
        End Function

        Public Sub supInputNumerico(ByVal parCampo As Object, ByRef KeyAscii As Short)
            modTALMERIA.supInputNumerico(parCampo, KeyAscii)
        End Sub

        Public Function supIsDate(ByVal parData As String) As Boolean
            Return modTALMERIA.supIsDate(parData)
        End Function

        Public Function supLeArquivoBanco(ByVal parCaminho As String, ByVal parCampoBinario As DAOField) As Boolean
            Return modTALMERIA.supLeArquivoBanco(parCaminho, parCampoBinario)
        End Function

        Public Function supLeLicencaModulos(ByVal parModulo As Short, ByVal parImprimeMensagem As Boolean) As Boolean
            ' Unlike supAplicacaoAtiva, this method forwards its Short parModulo to the module
            ' unchanged, with no conversion to Boolean.
            Return modTALMERIA.supLeLicencaModulos(parModulo, parImprimeMensagem)
        End Function

        Public Function supLePathSistema(ByVal parMDB As String, ByVal parINI As String, Optional ByVal parPossuiBancoAnexado As Boolean = True) As Boolean
            Return modTALMERIA.supLePathSistema(parMDB, parINI, parPossuiBancoAnexado)
        End Function

        Public Sub supLePermissoesFuncao(ByVal parMenu As Object)
            modTALMERIA.supLePermissoesFuncao(parMenu)
        End Sub

        Public Sub supLimpaForm(Optional parForm As VB6Form = Nothing)
            ' Omitting parForm forwards Nothing explicitly; the module receives Nothing rather
            ' than a form.
            modTALMERIA.supLimpaForm(parForm)
        End Sub

        Public Sub supLimpaObjetosForm(ByVal parForm As VB6Form)
            modTALMERIA.supLimpaObjetosForm(parForm)
        End Sub

        Public Sub supLog(ByVal parOpcao As Object)
            ' The module's second argument is fixed to an empty string, so this entry point cannot
            ' pass any other value for it.
            modTALMERIA.supLog(parOpcao, "")
        End Sub

        Public Function supModoEspecial(ByVal parModo As String, ByVal parValor As String) As Boolean
            ' CBool converts the module's result. Any nonzero number or True gives True, and 0 or
            ' False gives False. A string that is neither numeric nor a Boolean word throws
            ' InvalidCastException.
            Return CBool(modTALMERIA.supModoEspecial(parModo, parValor))
        End Function

        Public Function supMostraJanelaAbertura() As Boolean
            Return modTALMERIA.supMostraJanelaAbertura()
        End Function

        Public Function supMDIFormQueryUnload() As Boolean
            Return modTALMERIA.supMDIFormQueryUnload()
        End Function

        Public Sub supMouseDownBotao(ByVal parControl As Object, ByVal parButton As Short)
            modTALMERIA.supMouseDownBotao(parControl, parButton)
        End Sub

        Public Function supNumericoPreenchido(ByVal parCampo As Object, ByVal parZeroOK As Boolean) As Boolean
            Return modTALMERIA.supNumericoPreenchido(parCampo, parZeroOK)
        End Function

        Public Sub supOKSenha()
            modTALMERIA.supOKSenha()
        End Sub

        Public Function supParametrosValidos() As Boolean
            Return modTALMERIA.supParametrosValidos()
        End Function

        Public Function supLogAtualizacao(ByVal parOpcao As Object, ByVal pardsAtualizacao As String) As Boolean
            Return modTALMERIA.supLogAtualizacao(parOpcao, pardsAtualizacao)
        End Function

        Public Function supLogRemoto(ByVal parOpcao As Object, parDados As clsContainer) As Boolean
            Return modTALMERIA.supLogRemoto(parOpcao, parDados)
        End Function

        Public Function supRetornaVersao() As Integer
            Return modTALMERIA.supRetornaVersao()
        End Function

        Public Sub supSelecionaCampo(ByVal parCampo As Object)
            modTALMERIA.supSelecionaCampo(parCampo)
        End Sub

        Public Sub supSMsgBox(ByVal parMsg As String, ByVal parOpcoes As Integer)
            modTALMERIA.supSMsgBox(parMsg, parOpcoes)
        End Sub

        <Obsolete>
        Public Sub supSMsgBoxEx(ByVal parMsg As String, ByVal parOpcoes As Integer, Optional ByVal parParametros As String = "")
            modTALMERIA.supSMsgBoxEx(parMsg, parOpcoes, parParametros)
        End Sub

        <Obsolete>
        Public Sub supTabDialog(ByVal parControl As Object, ByVal parItens() As String, ByRef parActiveTab As Short, ByVal parX As Integer, ByVal parY As Integer)
            modTALMERIA.supTabDialog(parControl, parItens, parActiveTab, parX, parY)
        End Sub

        Public Sub supTiraEventos(ByVal parCampo As Object)
            modTALMERIA.supTiraEventos(parCampo)
        End Sub

        Public Sub supTiraFormatoNumerico(ByVal parCampo As Object)
            modTALMERIA.supTiraFormatoNumerico(parCampo)
        End Sub

        Public Function supTiraMascara(ByVal parString As String, ByRef parNivelRetorno As Object) As String
            ' parNivelRetorno is ByRef Object, so the module can replace the caller's variable
            ' with a value of any type; the returned string is a separate result.
            Return modTALMERIA.supTiraMascara(parString, parNivelRetorno)
        End Function

        Public Sub supTornaAcessoCompartilhado(ByVal parTabelaDynaSet() As DAORecordset)
            ' Arrays are reference types, so even when passed ByVal the module can change elements
            ' of parTabelaDynaSet and the caller sees those changes; only a reassignment of the
            ' whole array stays local.
            modTALMERIA.supTornaAcessoCompartilhado(parTabelaDynaSet)
        End Sub

        Public Function supTornaAcessoExclusivo(ByVal parTabelaDynaSet() As DAORecordset, Optional ByVal parMensagem As String = "") As Boolean
            ' Same array rule as supTornaAcessoCompartilhado; parMensagem defaults to an empty
            ' string when omitted.
            Return modTALMERIA.supTornaAcessoExclusivo(parTabelaDynaSet, parMensagem)
        End Function

        Public Sub supTornaLabelTransparente(ByVal parTela As VB6Form)
            modTALMERIA.supTornaLabelTransparente(parTela)
        End Sub

        Public Sub supTornaMenuVisivel(ByRef parMenuInvisivel() As Short, ByVal parVisivel As Boolean)
            ' Here the array is ByRef, so the module may replace the caller's parMenuInvisivel
            ' array itself, not only change its elements.
            modTALMERIA.supTornaMenuVisivel(parMenuInvisivel, parVisivel)
        End Sub

        Public Function supTrocaUsuario(Optional ByVal parAbortaSistema As Boolean = True) As Boolean
            Return modTALMERIA.supTrocaUsuario(parAbortaSistema)
        End Function

        Public Function supUnicoUsuario(Optional ByVal parMensagem As String = "", Optional ByVal parExibeMensagem As Boolean = True) As Boolean
            Return modTALMERIA.supUnicoUsuario(parMensagem, parExibeMensagem)
        End Function

        Public Function supUsuarioAdministrador(Optional ByVal parUsuario As Short = 0) As Boolean
            ' parUsuario defaults to 0 in this signature, so a caller that omits it sends 0
            ' explicitly to the module.
            Return modTALMERIA.supUsuarioAdministrador(parUsuario)
        End Function

        Public Function supUsuarioDisponivel() As Boolean
            Return modTALMERIA.supUsuarioDisponivel()
        End Function

        Public Function supValidaCampo(parCampo As Control) As Boolean
            Return modTALMERIA.supValidaCampo(parCampo)
        End Function

        Public Function supValidaCGCCPF(ByVal parCampo As Object, ByVal parObrigatorio As Boolean, ByVal parMostraErro As Boolean) As Boolean
            Return modTALMERIA.supValidaCGCCPF(parCampo, parObrigatorio, parMostraErro)
        End Function

        Public Function supValidaCGCCPFString(parCGCCPF As String) As Boolean
            Return modTALMERIA.supValidaCGCCPFString(parCGCCPF)
        End Function

        Public Function supValidaCPF(ByVal parCampo As Object) As Boolean
            ' The module's second argument is fixed to False, so this object offers no way to pass
            ' True; supValidaCPFString below does the same.
            Return modTALMERIA.supValidaCPF(parCampo, False)
        End Function

        Public Function supValidaCPFString(ByVal parCPF As String) As Boolean
            Return modTALMERIA.supValidaCPFString(parCPF, False)
        End Function

        Public Function supValidaData(ByVal parCampo As Object, ByRef parDataRetorno As Object) As Boolean
            Return modTALMERIA.supValidaData(parCampo, parDataRetorno)
        End Function

        Public Function supValidaDataEx(ByVal parCampo As Object, Optional ByRef parDataRetorno As Object = "(Missing Value)" & vbVerticalTab & vbFormFeed, Optional ByVal parAnoInicial As String = "1900") As Boolean
            ' parDataRetorno defaults to a marker string built with two control characters rather
            ' than Nothing. FixOptionalParameter6 receives it ByRef before the module call. The
            ' default and that call belong together, so neither should change without the other.
            ' parAnoInicial defaults to "1900".
            VB6VariantMethods.FixOptionalParameter6(parDataRetorno)
            Return modTALMERIA.supValidaDataEx(parCampo, parDataRetorno, parAnoInicial)
        End Function

        Public Function supValidaEmail(parEmail As String) As Boolean
            Return modTALMERIA.supValidaEmail(parEmail)
        End Function

        Public Function supValidaXML(ByVal parArquivo As String) As Boolean
            Return modTALMERIA.supValidaXML(parArquivo)
        End Function

        Public Function supVerificaAutorizacao(ByVal parMenu As Object, Optional ByVal parBotao As String = "") As Boolean
            Return modTALMERIA.supVerificaAutorizacao(parMenu, parBotao)
        End Function

        Public Function supVerificaAutorizacaoToken(parMenu As Object, Optional parBotao As String = "") As Boolean
            ' Two trailing module arguments, an empty string and False, are fixed here, so the
            ' caller controls only parMenu and parBotao.
            Return modTALMERIA.supVerificaAutorizacaoToken(parMenu, parBotao, "", False)
        End Function

        Public Function supVerificaErro(ByVal parErro As Object) As Short
            Return modTALMERIA.supVerificaErro(parErro)
        End Function

        Public Function supVerificaInstalacaoComponentes() As Boolean
            Return modTALMERIA.supVerificaInstalacaoComponentes()
        End Function

        Public Function supVerificaLicencaUso(Optional ByVal parRequerLicencaModulos As Boolean = True) As Boolean
            ' The second argument is fixed to True, so supVerificaLicencaUso(x) makes the same
            ' module call as supVerificaLicencaUso2(x, True). Both reach the same
            ' modTALMERIA.supVerificaLicencaUso.
            Return modTALMERIA.supVerificaLicencaUso(parRequerLicencaModulos, True)
        End Function

        Public Function supVerificaLicencaUso2(Optional ByVal parRequerLicencaModulos As Boolean = True, Optional ByVal parExibeMensagem As Boolean = True) As Boolean
            ' Unlike supVerificaLicencaUso, this lets the caller choose the second argument; with
            ' both defaults it matches a call to supVerificaLicencaUso() with no arguments.
            Return modTALMERIA.supVerificaLicencaUso(parRequerLicencaModulos, parExibeMensagem)
        End Function

        Public Sub supVerificaTeclasEspeciais(ByVal parCampo As Object, ByRef KeyCode As Short)
            ' KeyCode is ByRef, so any change the module makes to it is what the caller's key
            ' handler holds after the call.
            modTALMERIA.supVerificaTeclasEspeciais(parCampo, KeyCode)
        End Sub

        Public Sub supVoltaCampo(ByVal parCampo As Control)
            modTALMERIA.supVoltaCampo(parCampo)
        End Sub

        Public Sub supVoltaCampoComSSTab(ByVal parObjetoTab As VB6SSTab, ByVal parCampo As Control, ByVal parIndiceTab As Short)
            ' The argument order here is tab, field, index, while supCampoPreenchidoTab takes
            ' field, tab, index. Each forwards in its own order, so copying a call from one to the
            ' other without reordering passes the wrong objects.
            modTALMERIA.supVoltaCampoComSSTab(parObjetoTab, parCampo, parIndiceTab)
        End Sub

    End Class
End Class
