' Stores, signs, imports, exports and runs business rules kept in the Regra table. Each rule keeps
' its conditions and assignments as compressed XML in dsXml and as generated VBScript in dsVbs.
' Running a call (zzzExecuta) flattens the input container into a dictionary and feeds it to each
' rule's script through a ScriptControl. Every rule whose script assigns fields is then handed to
' an integration command through the COM integrator created in Conecta. The Grava, Atualiza, Muda
' and Importa methods recompute an MD5 signature for each row they write, and rule changes also
' refresh a general signature in RegraIntegridade; execution checks these signatures, optionally
' using a cache. A database (BancoRegras or BancoDados) must be set and Conecta called before
' rules run, and Desconecta releases the COM objects.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports LannoLia.JalbeniaInfra
Imports VBLibrary

''' <summary>
''' COM clients create the engine by this ProgId, so renaming it breaks late-bound callers that
''' still create it by the old name.
''' </summary>
<ProgId("dorsaBex.clsMotorRegras")>
<VB6ObjectAttribute("dorsaBex.clsMotorRegras")>
Public Class clsMotorRegras
    Implements IDisposable

    ''' <summary>
    ''' Name of the field that carries the per-run GUID. zzzExecuta adds it to the data container
    ''' sent to integration, and zzzExecutaIntegracaoContainer adds it to the return container when
    ''' the integration did not create it.
    ''' </summary>
    Private Const CAMPO_PROTOCOLO As String = "Protocolo"

    ' --- ATRIBUTOS
    Private glfBancoDados As DAODatabase = glbDataBaseODBC
    Private glfBancoRegras As String = ""
    ''' <summary>
    ''' Lazily created by zzzObtemDataCriacaoTabela; maps a table name to its formatted creation
    ''' date. Nothing in the class clears it, so a date is read from the database at most once per
    ''' instance and table.
    ''' </summary>
    Private glfCacheDataTabela As VB6Dictionary
    ''' <summary>
    ''' Maps "Geral" or a rule code to the result of the last signature check. Conecta creates it,
    ''' LimpaCacheIntegridade recreates it and Desconecta drops it, so rules can only be validated
    ''' between Conecta and Desconecta or after LimpaCacheIntegridade.
    ''' </summary>
    Private glfCacheIntegridade As VB6Dictionary
    Private glfCacheIntegridadeHabilitado As Boolean
    ''' <summary>
    ''' Name of the last call that zzzExecuta finished successfully. Running the same call again
    ''' skips the general and per-rule signature checks; a failed run leaves it unchanged, so the
    ''' next run checks again.
    ''' </summary>
    Private glfChamadaAnterior As String = ""
    Private glfDescricaoErro As String = ""
    Private glfExportacao As Boolean
    Private glfGruposInativos As Collection
    ''' <summary>
    ''' Integration object produced by the COM server in Conecta; ExecutaDireto sends commands
    ''' through it, and Desconecta tells it to disconnect before disposing it.
    ''' </summary>
    Private glfIntegrador As clsObjetoCOM
    Private glfMemoriaCompartilhada As Boolean
    Private glfMensagem As String = ""
    Private glfModoAdministrador As Boolean
    Private glfNumeroErro As Integer
    ''' <summary>
    ''' Wraps a ScriptControl set to VBScript. zzzExecuta resets it for every rule, so it holds only
    ''' one rule's code at a time.
    ''' </summary>
    Private glfScript As clsObjetoCOM
    Private glfServidor As clsServidorCOM
    Private glfTituloEditor As String = ""


    ''' <summary>
    ''' These events use ByRef parameters so a handler can cancel an action or supply a value back
    ''' to the engine. They are raised only through the Friend On* methods further down.
    ''' </summary>
    Public Event AlteraRegra(Regra As String, ByRef Cancela As Boolean)
    Public Event ConectarServico(Servico As String, ByRef Caminho As String)
    Public Event ConsultaTabela(Consulta As String, ByRef Retorno As String)
    Public Event DescricaoCampo(Campo As String, Valor As String, ByRef Descricao As String)
    Public Event EditorLoad(Editor As Object)
    Public Event ExcluiRegra(Regra As String, ByRef Cancela As Boolean)
    Public Event IncluiRegra(Regra As String, ByRef Cancela As Boolean)
    Public Event ValidaCampo(Campo As String, Valor As String, ByRef Cancela As Boolean)
    Public Event ValorCampo(Campo As String, ByRef Valor As String)

    ''' <summary>
    ''' Holds the rule editor form while it is open. Edita opens a form only when this is Nothing,
    ''' and the Unload handler clears it so the editor can be opened again.
    ''' </summary>
    Private WithEvents glfFormEditor As VB6Form

    ''' <summary>
    ''' Called by Dispose. It closes the database only if this instance opened it through
    ''' BancoRegras, then drops the reference in every case.
    ''' </summary>
    Private Sub Class_Terminate_VB6()
        If VB6Methods.Len6(glfBancoRegras) <> 0 Then
            glfBancoDados.Close()
        End If

        glfBancoDados = Nothing
    End Sub

    '***********************************************************************************************************
    '* RETORNA A MENSAGEM RETORNADA PELO MOTOR DE REGRAS.
    '***********************************************************************************************************
    Friend ReadOnly Property Mensagem() As String
        Get
            Return glfMensagem
        End Get
    End Property

    ''' <summary>
    ''' The setter casts with CType, so passing anything other than a DAODatabase raises a cast
    ''' error. Unlike BancoRegras, it does not mark the database as owned, so Dispose will not close
    ''' it.
    ''' </summary>
    Public Property BancoDados() As Object
        Get
            Return glfBancoDados
        End Get
        Set(ByVal parBanco As Object)
            glfBancoDados = CType(parBanco, DAODatabase)
        End Set
    End Property

    Public Property BancoRegras() As String
        Get
            Return glfBancoRegras
        End Get
        Set(ByVal parBanco As String)
            ' The connection string is stored before the open is attempted. supAbreBancoDadosODBC
            ' receives glfBancoDados so the opened database replaces the current one; on failure a
            ' fixed error number is raised with a message.
            glfBancoRegras = parBanco
            If Not supAbreBancoDadosODBC(glfBancoRegras, "ODBC", glfBancoDados) Then
                Err.Raise(-2147221504, , "Não foi possível abrir o banco de dados.")
            End If
        End Set
    End Property

    '***********************************************************************************************************
    '* RETORNA OU DEFINE SE DEVE OU NAO VERIFICAR A INTEGRIDADE DE UMA REGRA ANTES DE EXECUTAR
    '* UMA CHAMADA.
    '***********************************************************************************************************
    Public Property CacheIntegridade() As Boolean
        Get
            ' When False, zzzValidaIntegridadeGeral and zzzValidaIntegridadeRegra recompute the
            ' signature on every check and ignore earlier results.
            Return glfCacheIntegridadeHabilitado
        End Get
        Set(parHabilita As Boolean)
            glfCacheIntegridadeHabilitado = parHabilita
        End Set
    End Property

    '***********************************************************************************************************
    '* RETORNA OU DEFINE A DESCRICAO DO ERRO RETORNADA PELO MOTOR DE REGRAS.
    '***********************************************************************************************************
    Public Property DescricaoErro() As String
        Get
            Return glfDescricaoErro
        End Get
        Set(ByVal parDescricao As String)
            glfDescricaoErro = parDescricao
        End Set
    End Property

    Public Property Exportacao() As Boolean
        Get
            Return glfExportacao
        End Get
        Set(Value As Boolean)
            glfExportacao = Value
        End Set
    End Property

    ''' <summary>
    ''' The collection is created the first time it is read, so callers always get a usable
    ''' Collection.
    ''' </summary>
    Public ReadOnly Property GruposInativos() As Collection
        Get
            If glfGruposInativos Is Nothing Then
                glfGruposInativos = New Collection
            End If
            Return glfGruposInativos
        End Get
    End Property

    ''' <summary>
    ''' Read by Conecta when it creates the COM server, so it must be set before Conecta to have any
    ''' effect.
    ''' </summary>
    Public Property MemoriaCompartilhada() As Boolean
        Get
            Return glfMemoriaCompartilhada
        End Get
        Set(parCompartilha As Boolean)
            glfMemoriaCompartilhada = parCompartilha
        End Set
    End Property

    Public Property ModoAdministrador() As Boolean
        Get
            Return glfModoAdministrador
        End Get
        Set(parAdministrador As Boolean)
            glfModoAdministrador = parAdministrador
        End Set
    End Property

    Public Property NumeroErro() As Integer
        Get
            Return glfNumeroErro
        End Get
        Set(ByVal parNumero As Integer)
            glfNumeroErro = parNumero
        End Set
    End Property

    '***********************************************************************************************************
    '* RETORNA OU DEFINE O TITULO DO EDITOR DO MOTOR DE REGRAS.
    '***********************************************************************************************************
    Public Property TituloEditor() As String
        Get
            Return glfTituloEditor
        End Get
        Set(ByVal parTitulo As String)
            glfTituloEditor = parTitulo
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds the stored rules of a call so that their assignments match the argument list of the
    ''' call's command, as reported by the integration service's ObtemComandos XML. For each rule
    ''' (or only parRegra), the conditions are copied unchanged. Each current argument gets one
    ''' assignment, keeping the rule's old value when the argument was already assigned and using
    ''' the argument's Padrao otherwise. The VBScript is regenerated, the row is updated and
    ''' re-signed, and finally the general signature is rewritten. Database failures return False;
    ''' exceptions are recorded and rethrown.
    ''' </summary>
    Public Function AtualizaRegra(parChamada As String, Optional parRegra As String = "") As Boolean
        Dim regra, regras As DAORecordset
        Dim rootMg, rootXml As System.Xml.XmlNode
        Dim nmArgumento As String = ""
        Dim clXmlNovo As clsXML
        Dim chave As String = ""
        Dim aNodeXml As String = ""
        Dim condicao, elemento As System.Xml.XmlNode
        Dim aClassAssembly As IIntegracao
        Dim aServico As String = ""
        Dim sql As String = ""
        Dim dsXmlAntigo As String = ""
        Dim aDocXml As String = ""
        Dim dsVbsNovo As String = ""
        Try
            Call zzzLimpaErro()

            ' The call row supplies the service that owns the command and the command name, which
            ' is later matched against the Nome of a Comando in the service's XML.
            sql = "SELECT nmComando, nmServico FROM Chamada WHERE nmChamada = '" & supDuplicaApostrofo(parChamada) & "'"
            If Not supConsultaSQL(sql, 512, glfBancoDados, regra) Then
                Return False
            End If

            aServico = regra("nmServico").Value
            aNodeXml = regra("nmComando").Value
            regra.Close()

            ' zzzCriaObjeto builds a ProgID from the service name plus "Integracao" and creates
            ' the COM object. The object is released right after its command list is read.
            aClassAssembly = zzzCriaObjeto(aServico, "Integracao")

            Dim Doc_Xml As New System.Xml.XmlDocument
            Doc_Xml.TryLoadXml(aClassAssembly.ObtemComandos())
            aClassAssembly = Nothing
            ' Selects the argument list of the command whose Nome child equals the call's command.
            ' For a command named Faturar the path is Comandos/Comando[Nome="Faturar"]/Argumentos.
            ' Each child later provides Nome, Tipo and Padrao.
            rootMg = Doc_Xml.SelectSingleNode("Comandos/Comando[Nome=""" & aNodeXml & """]/Argumentos")
            Doc_Xml = Nothing

            ' -- SELECIONA OS CAMPOS
            sql = "SELECT cdRegra, dsXml, dsVbs"
            sql = sql & " FROM Regra"
            sql = sql & " WHERE nmChamada = '" & supDuplicaApostrofo(parChamada) & "'"
            ' Without parRegra, every rule of the call is rebuilt; with it, only that rule is
            ' rebuilt, provided it belongs to the call.
            If parRegra <> "" Then
                sql = sql & " AND cdRegra = '" & supDuplicaApostrofo(parRegra) & "'"
            End If

            ' -- CONSULTA AS REGRAS
            If Not supConsultaSQL(sql, 512, glfBancoDados, regras) Then
                Return False
            End If

            ' -- PERCORRE O RECORDSET
            While Not regras.EOF
                chave = regras("cdRegra").Value
                dsXmlAntigo = regras("dsXml").Value
                dsVbsNovo = regras("dsVbs").Value
                dsVbsNovo = supDescompactaString64(dsVbsNovo)
                ' Keeps the stored script only up to and including the first "Then", so the
                ' condition part survives and the assignment lines are regenerated below. InStr
                ' gives the 1-based position of the "T", and +3 reaches the final "n". If "Then"
                ' starts at position 25, Left keeps characters 1 to 28.
                dsVbsNovo = Left(dsVbsNovo, InStr(dsVbsNovo, "Then") + 3) & vbCrLf
                Doc_Xml = New System.Xml.XmlDocument()
                Doc_Xml.TryLoadXml(supDescompactaString64(dsXmlAntigo))
                ' A fresh document is built instead of editing the old one. Only conditions and
                ' the current arguments reach the new XML, so assignments to fields that the
                ' command no longer lists are dropped.
                clXmlNovo = New clsXML
                clXmlNovo.CriaDocumento()
                elemento = clXmlNovo.CriaElemento("Regra", Nothing, Nothing)
                clXmlNovo.CriaElemento("Condicoes", Nothing, clXmlNovo.DocumentoXml.SelectSingleNode("Regra"))
                clXmlNovo.CriaElemento("Atribuicoes", Nothing, clXmlNovo.DocumentoXml.SelectSingleNode("Regra"))

                ' --- CONSTROI O XML DAS CONDICOES
                For Each condicao In Doc_Xml.SelectSingleNode("Regra/Condicoes").ChildNodes
                    ' -- ADICIONA UMA NOVA CONDICAO
                    elemento = clXmlNovo.CriaElemento("Condicao", Nothing, clXmlNovo.DocumentoXml.SelectSingleNode("Regra/Condicoes"))
                    ' Each of the six condition children is copied as it stands. A stored
                    ' condition lacking any of them makes SelectSingleNode return Nothing, and
                    ' reading InnerText then throws, which ends the whole update through the
                    ' Catch.
                    clXmlNovo.CriaElemento("Inicio", condicao.SelectSingleNode("Inicio").InnerText, elemento)
                    clXmlNovo.CriaElemento("Abre", condicao.SelectSingleNode("Abre").InnerText, elemento)
                    clXmlNovo.CriaElemento("Campo", condicao.SelectSingleNode("Campo").InnerText, elemento)
                    clXmlNovo.CriaElemento("Operador", condicao.SelectSingleNode("Operador").InnerText, elemento)
                    clXmlNovo.CriaElemento("Valor", condicao.SelectSingleNode("Valor").InnerText, elemento)
                    clXmlNovo.CriaElemento("Fecha", condicao.SelectSingleNode("Fecha").InnerText, elemento)
                Next

                ' --- CONSTROI O VBS DAS ATRIBUICOES
                For Each rootXml In rootMg.ChildNodes
                    ' -- ADICIONA UMA NOVA ATRIBUICAO
                    elemento = clXmlNovo.CriaElemento("Atribuicao", Nothing, clXmlNovo.DocumentoXml.SelectSingleNode("Regra/Atribuicoes"))
                    ' The XPath lookup below matches the old assignment by exact Campo text. When
                    ' no assignment exists, the argument's Padrao value from the service XML is
                    ' used, so newly added arguments start at their default.
                    nmArgumento = rootXml.SelectSingleNode("Nome").InnerText
                    If Doc_Xml.SelectSingleNode("Regra/Atribuicoes/Atribuicao[Campo=""" & nmArgumento & """]") Is Nothing Then
                        aDocXml = rootXml.SelectSingleNode("Padrao").InnerText
                    Else
                        aDocXml = Doc_Xml.SelectSingleNode("Regra/Atribuicoes/Atribuicao[Campo=""" & nmArgumento & """]/Valor").InnerText
                    End If
                    clXmlNovo.CriaElemento("Campo", nmArgumento, elemento)
                    clXmlNovo.CriaElemento("Valor", aDocXml, elemento)
                    ' The Tipo name from the service XML (for example "Long") is turned into a
                    ' VariantType by zzzRetornaTipoNome, and funColocaCast formats the value for
                    ' that type in the script line Destino("Name") = value.
                    dsVbsNovo = dsVbsNovo & "   Destino(""" & nmArgumento & """) = " & funColocaCast(zzzRetornaTipoNome(rootXml.SelectSingleNode("Tipo").InnerText), aDocXml) & vbCrLf
                Next
                dsVbsNovo = dsVbsNovo & "End If"

                ' -- MONTA A INSTRUCAO SQL
                sql = "UPDATE Regra"
                ' Both columns are written in the compressed Base64 form that every reader here
                ' decompresses. The row is re-signed right after the UPDATE because the rule
                ' signature covers dsXml and dsVbs; without it zzzValidaIntegridadeRegra would
                ' reject the rule and zzzExecuta would refuse the call.
                sql = sql & " SET dsXml = '" & supCompactaString64(clXmlNovo.XML) & "'"
                sql = sql & " , dsVbs = '" & supCompactaString64(dsVbsNovo) & "'"
                sql = sql & " WHERE cdRegra = '" & supDuplicaApostrofo(chave) & "'"

                ' -- LIBERA MEMORIA
                Doc_Xml = Nothing
                clXmlNovo = Nothing

                ' -- GRAVA A REGRA
                If Not supExecutaSQL(sql, 512, glfBancoDados) Then
                    regras.Close()
                    Return False
                End If

                ' -- GRAVA A INTEGRIDADE DA REGRA
                If Not GravaIntegridadeRegra(chave) Then
                    regras.Close()
                    Return False
                End If

                ' -- PROXIMO REGISTRO
                regras.MoveNext()
            End While

            ' -- FECHA O RECORDSET
            regras.Close()

            ' -- GRAVA A INTEGRIDADE GERAL
            Return GravaIntegridadeGeral()

        Catch ex As Exception
            ' The error is copied into NumeroErro and DescricaoErro and then rethrown, so callers
            ' can read either the exception or the properties.
            Call zzzAtribuiErro(Err)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Loads every column of every rule of the call into the caller's container. Errors are
    ''' recorded and turned into False instead of being rethrown.
    ''' </summary>
    Public Function CarregaRegrasPorChamada(parChamada As String, parContainer As clsContainer) As Boolean

        ' --- CARREGA
        Try
            Call zzzLimpaErro()
            ' -- CARREGA O CONTAINER
            Return parContainer.LoadFromSQL("SELECT * FROM Regra WHERE nmChamada='" & supDuplicaApostrofo(parChamada) & "'", glfBancoDados, 512, False)
        Catch ex As Exception
            zzzAtribuiErro(Err)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Builds the runtime objects in a fixed order: COM server (using MemoriaCompartilhada),
    ''' integrator, its connection, the VBScript control, and a fresh signature cache. The new cache
    ''' discards any earlier validation results, so a reconnect revalidates. Executa, Testa and
    ''' ExecutaDireto depend on these objects.
    ''' </summary>
    Public Sub Conecta(parProvedor As String, parCaminho As String, Optional parTransacao As Object = Nothing)
        Try
            Call zzzLimpaErro()

            glfServidor = supCriaServidorCOM(parProvedor, MemoriaCompartilhada)

            ' --- CRIA O INTEGRADOR
            glfIntegrador = glfServidor.CriaIntegrador()

            ' --- CONECTA O INTEGRADOR
            supIntegradorConecta(glfServidor.Tipo, glfIntegrador, parProvedor, parCaminho, parTransacao)

            ' --- CRIA O CONTROLE DE SCRIPT
            glfScript = New clsObjetoCOM
            ' The ScriptControl runs the dsVbs text of each rule, which is VBScript; zzzExecuta
            ' reuses this single instance for every rule.
            glfScript.Inicializa(VB6Methods.CreateObject6("ScriptControl", ""))
            glfScript.Objeto.Language = "VBScript"

            ' --- CRIA O CACHE DE VALIDACAO DA INTEGRIDADE GERAL E DAS REGRAS
            glfCacheIntegridade = New VB6Dictionary

        Catch ex As Exception
            ' On failure the server and integrator created so far are disposed and cleared before
            ' the error is rethrown, so a later Conecta starts from Nothing.
            Call zzzAtribuiErro(Err)
            ' -- VERIFICA SE CRIOU O SERVIDOR
            If glfServidor IsNot Nothing Then
                glfServidor.Dispose()
                glfServidor = Nothing
            End If
            ' -- VERIFICA SE CRIOU O INTEGRADOR
            If glfIntegrador IsNot Nothing Then
                glfIntegrador.Dispose()
                glfIntegrador = Nothing
            End If
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Turns a rule's XML into the VBScript stored in dsVbs. Each condition contributes its Inicio
    ''' text, Abre, a comparison built from the field, operator and typed value, and Fecha. "Then"
    ''' follows the last condition, then one Destino line per assignment, then "End If". Argument
    ''' types come from the call's arguments in the Argumento table. When that query fails, the
    ''' function exits and returns Nothing.
    ''' </summary>
    Friend Function ConverteRegrasParaScript(parXML As System.Xml.XmlDocument, parChamada As String) As String
        Dim campo As String = ""
        Dim chamada As DAORecordset
        Dim operador As String = ""
        Dim sql_xml As String
        Dim montaScript As clsMontaString
        Dim objXml As System.Xml.XmlNode
        Dim tipos As VB6Dictionary
        Dim renascido_xml As String = ""
        Dim renascido_vbs As String = ""

        Try

            ' clsMontaString collects the script pieces; the second argument of Adiciona is the
            ' separator written after each piece, so "" keeps a condition on one line and vbCrLf
            ' breaks lines.
            montaScript = New clsMontaString

            sql_xml = "SELECT A.nmArgumento AS nmArgumento, A.tpArgumento AS tpArgumento FROM Argumento A" &
                    " INNER JOIN ChamadaArgumento CA ON CA.cdArgumento = A.cdArgumento" &
                    " INNER JOIN Chamada C ON C.cdChamada = CA.cdChamada" &
                    " WHERE C.nmChamada = '" & supDuplicaApostrofo(parChamada) & "'"
            If Not supConsultaSQL(sql_xml, 512, glfBancoDados, chamada) Then
                Exit Function
            End If

            ' Text comparison lets a field written as "uf" in the rule XML find the type of an
            ' argument stored as "UF".
            tipos = New VB6Dictionary
            tipos.CompareMode = vbTextCompare
            While Not chamada.EOF
                ' A repeated argument name simply overwrites the earlier type, so the last row
                ' read wins.
                tipos(CStr(chamada("nmArgumento").Value)) = chamada("tpArgumento").Value
                chamada.MoveNext()
            End While

            chamada.Close()

            For Each objXml In parXML.DocumentElement.SelectSingleNode("Condicoes").ChildNodes
                campo = objXml.SelectSingleNode("Campo").InnerText
                operador = objXml.SelectSingleNode("Operador").InnerText
                ' Every condition reads its input as Origem("Field") inside the script; the
                ' assignments write to Destino.
                renascido_xml = "Origem(""" & campo & """)"

                ' The literal is formatted for the argument's type before any operator is chosen,
                ' so the same typed value is used in every comparison form below.
                renascido_vbs = funColocaCast(tipos(campo), objXml.SelectSingleNode("Valor").InnerText)

                montaScript.Adiciona(objXml.SelectSingleNode("Inicio").InnerText & " ", "")
                montaScript.Adiciona(objXml.SelectSingleNode("Abre").InnerText, "")
                ' -- VERIFICA SE EXISTE O ASTERISCO
                If InStr(operador, "*") > 0 Then
                    '-- VERIFICA SE INICIA E FINALIZA COM ASTERISCO
                    If Left(operador, 1) = "*" And Right(operador, 1) = "*" Then
                        ' An asterisk in the operator selects a helper call instead of an infix
                        ' comparison. Asterisks at both ends give Tem, only at the start give
                        ' RTem, and any other position gives LTem. For operator "*=*" on field
                        ' Nome, the output is Tem(Origem("Nome"), value).
                        montaScript.Adiciona("Tem(", "")
                        ' -- VERIFICA SE INICIA COM ASTERISCO
                    ElseIf Left(operador, 1) = "*" Then
                        montaScript.Adiciona("RTem(", "")
                        ' -- VERIFICA SE FINALIZA COM ASTERISCO
                    Else
                        montaScript.Adiciona("LTem(", "")
                    End If
                    montaScript.Adiciona(renascido_xml & ", ", "")

                    montaScript.Adiciona(renascido_vbs & ")", "")
                ElseIf tipos(campo) = vbArray Then
                    ' Array-typed fields are compared with Contem(field, value). Only the operator
                    ' "<>" adds Not in front; any other operator yields a plain Contem.
                    If operador = "<>" Then
                        montaScript.Adiciona("Not ", "")
                    End If
                    montaScript.Adiciona("Contem(", "")
                    montaScript.Adiciona(renascido_xml & ", ", "")
                    montaScript.Adiciona(renascido_vbs & ")", "")
                Else
                    ' Every other case is written as an infix comparison, Origem("Field") operator
                    ' value, with the operator copied verbatim from the XML.
                    montaScript.Adiciona(renascido_xml & " ", "")
                    montaScript.Adiciona(operador & " ", "")
                    montaScript.Adiciona(renascido_vbs, "")
                End If
                montaScript.Adiciona(objXml.SelectSingleNode("Fecha").InnerText & " ", "")
            Next

            ' With no conditions at all, the script starts directly with "Then".
            montaScript.Adiciona("Then", vbCrLf)
            For Each objXml In parXML.DocumentElement.SelectSingleNode("Atribuicoes").ChildNodes
                campo = objXml.SelectSingleNode("Campo").InnerText
                ' -- VERIFICA SE O TIPO DE DADO DO ARGUMENTO E NUMERICO OU NAO, PARA
                ' -- NAO COLOCAR ASPAS ("")
                montaScript.Adiciona("  Destino(""" & campo & """) = " & funColocaCast(tipos(campo), objXml.SelectSingleNode("Valor").InnerText), vbCrLf)
            Next
            montaScript.Adiciona("End If", vbCrLf)

            tipos = Nothing

            Return montaScript.Texto

        Catch ex As Exception
            Call zzzAtribuiErro(Err)
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Fills the condition and assignment containers from a rule's XML, first decompressing it when
    ''' parCriptografado is True. It returns True only when the text is non-empty and parses. An
    ''' empty string or unparsable XML returns False and leaves both containers untouched. Child
    ''' nodes missing from a condition or assignment become "" through zzzTextoNode instead of
    ''' failing.
    ''' </summary>
    Public Function ConverteXmlRegraParaContainer(parXML As String, parCriptografado As Boolean, parCondicoes As clsContainer, parAtribuicoes As clsContainer) As Boolean
        Dim clXmlCarrega As System.Xml.XmlDocument
        Dim item As System.Xml.XmlNode

        ' --- CONVERTE
        Try
            Call zzzLimpaErro()

            If parXML <> "" Then
                ' -- CARREGA O DOCUMENTO XML
                clXmlCarrega = New System.Xml.XmlDocument()
                If parCriptografado Then
                    parXML = supDescompactaString64(parXML)
                End If
                If clXmlCarrega.TryLoadXml(parXML) Then

                    ' -- CARREGA AS CONDICOES
                    parCondicoes.DeleteAll()
                    ' Each container is emptied just before it is refilled, so earlier rows never
                    ' mix with the new rule.
                    For Each item In clXmlCarrega.SelectSingleNode("/Regra/Condicoes").ChildNodes
                        parCondicoes.Insert()
                        parCondicoes.Fields("Inicio").Value = zzzTextoNode(item, "Inicio")
                        parCondicoes.Fields("Abre").Value = zzzTextoNode(item, "Abre")
                        parCondicoes.Fields("Campo").Value = zzzTextoNode(item, "Campo")
                        parCondicoes.Fields("Operador").Value = zzzTextoNode(item, "Operador")
                        parCondicoes.Fields("Valor").Value = zzzTextoNode(item, "Valor")
                        parCondicoes.Fields("Fecha").Value = zzzTextoNode(item, "Fecha")

                    Next

                    ' -- CARREGA AS ATRIBUICOES
                    parAtribuicoes.DeleteAll()
                    For Each item In clXmlCarrega.SelectSingleNode("/Regra/Atribuicoes").ChildNodes
                        parAtribuicoes.Insert()
                        parAtribuicoes.Fields("Campo").Value = zzzTextoNode(item, "Campo")
                        parAtribuicoes.Fields("Valor").Value = zzzTextoNode(item, "Valor")
                    Next

                    ' Assigning to the function name sets the value returned below; it is False on
                    ' every path that does not reach this line.
                    ConverteXmlRegraParaContainer = True

                End If

                clXmlCarrega = Nothing
            End If
            Return ConverteXmlRegraParaContainer

        Catch ex As Exception
            Call zzzAtribuiErro(Err)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Disconnects and disposes the integrator, then disposes the server and the script control,
    ''' and drops the signature cache. After this, Conecta must run again before rules can be
    ''' executed or validated. Errors are recorded and rethrown.
    ''' </summary>
    Public Sub Desconecta()
        Try
            Call zzzLimpaErro()

            If glfIntegrador IsNot Nothing Then
                glfIntegrador.Objeto.Desconecta()
                glfIntegrador.Dispose()    'MATA O OBJETO.
                glfIntegrador = Nothing    'LIBERA A MEMORIA
            End If
            If glfServidor IsNot Nothing Then
                glfServidor.Dispose()   'MATA O OBJETO.
                glfServidor = Nothing   'LIBERA A MEMORIA
            End If
            If glfScript IsNot Nothing Then
                glfScript.Dispose()
                glfScript = Nothing
            End If

            ' --- LIMPA O CACHE DE VALIDACAO DA INTEGRIDADE GERAL E DAS REGRAS
            glfCacheIntegridade = Nothing

            ' The forced collection and the wait for finalizers release the COM objects left by
            ' the scripts now, instead of at some later collection.
            supForcaUsarBancoTransacao()

            ' --- FORCA A LIBERACAO DA MEMORIA UTILIZADA PELO MOTOR DE REGRAS, INCLUINDO OS OBJETOS DO SCRIPT
            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        Catch ex As Exception
            Call zzzAtribuiErro(Err)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Opens the rule editor for the given calls and arguments only when no editor is open. A
    ''' second call while the form is open does nothing. An empty or blank TituloEditor falls back
    ''' to "Editor de Regras".
    ''' </summary>
    Public Sub Edita(parChamadas As String, parArgumentos As String)
        Call zzzLimpaErro()

        ' --- VERIFICA A EXISTENCIA DO FORMULARIO CRIADO
        If glfFormEditor Is Nothing Then

            ' --- CRIA O FORMULARIO DE EDICAO
            Dim editor As New frmEditorRegras
            ' Assigning through the WithEvents field hooks the form's Load and Unload events to
            ' the handlers at the end of the class.
            glfFormEditor = editor

            ' --- DEFINE O SEU TITULO
            CType(editor, VB6Form).Caption = If(Trim(glfTituloEditor) = "", "Editor de Regras", glfTituloEditor)

            ' --- EXIBE O FORMULARIO DE EDICAO
            editor.MostraJanela(Me, parChamadas, parArgumentos)

        End If
    End Sub

    ''' <summary>
    ''' Deletes the argument by name, but only when zzzExcluiRegistro finds no row in
    ''' ChamadaArgumento that links it to a call.
    ''' </summary>
    Public Function ExcluiArgumento(parNome As String) As Boolean
        Return zzzExcluiRegistro("Argumento", parNome)
    End Function

    ''' <summary>
    ''' Deletes the call by name, but only when no ChamadaArgumento row links it to an argument.
    ''' </summary>
    Public Function ExcluiChamada(parNome As String) As Boolean
        Return zzzExcluiRegistro("Chamada", parNome)
    End Function

    ''' <summary>
    ''' Removes the link between a call and an argument. It refuses when any rule of the call uses
    ''' the argument in a condition, and when either name cannot be resolved to a code. The refusals
    ''' use the error properties; exceptions are recorded and rethrown.
    ''' </summary>
    Public Function ExcluiChamadaArgumento(parChamada As String, parArgumento As String) As Boolean
        Dim comando, argumento As Integer

        ' --- EXCLUI
        Try
            Call zzzLimpaErro()

            ' zzzPermiteExclusaoArgumento also returns False when the rule query itself fails, so
            ' that failure is reported with the same "linked" message.
            If Not zzzPermiteExclusaoArgumento(parChamada, parArgumento) Then
                Call zzzMontaErro("O campo não pode ser excluído. Ele está vinculado a um argumento ou chamada.")
                Return False
            End If

            comando = zzzRetornaCodigoChamada(parChamada)
            argumento = zzzRetornaCodigoArgumento(parArgumento)

            ' zzzRetornaCodigoTabela returns 0 for a missing name or a failed query, so a zero
            ' code means there is nothing to delete.
            If comando = 0 Or argumento = 0 Then
                NumeroErro = -2147221504
                DescricaoErro = "Não há registros a serem excluídos."
                Return False
            End If

            Return supExecutaSQL("DELETE FROM ChamadaArgumento" &
                               " WHERE cdChamada = " & comando &
                               " AND cdArgumento = '" & argumento & "'", 512, glfBancoDados)

        Catch ex As Exception
            Call zzzAtribuiErro(Err)
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Deletes the command from MR_Comando by name, but only when no MR_ComandoArgumento row refers
    ''' to it.
    ''' </summary>
    Public Function ExcluiComando(parNome As String) As Boolean
        Return zzzExcluiRegistro("Comando", parNome)
    End Function

    ''' <summary>
    ''' Deletes one argument of a command. The command is not checked for existence: an unknown name
    ''' resolves to code 0, so the DELETE targets cdComando = 0.
    ''' </summary>
    Public Function ExcluiComandoArgumento(parArgumento As String, parComando As String) As Boolean
        Dim comando As Short

        ' --- EXCLUI
        Try
            Call zzzLimpaErro()

            comando = CType(zzzRetornaCodigoComando(parComando), Short)

            ' -- EXCLUI O REGISTRO DA TABELA
            Return supExecutaSQL("DELETE FROM MR_ComandoArgumento" &
                               " WHERE nmArgumento = '" & supDuplicaApostrofo(parArgumento) & "'" &
                               " AND cdComando = " & comando, 512, glfBancoDados)

        Catch ex As Exception
            Call zzzAtribuiErro(Err)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Kept for callers that pass plain Objects. The objects are cast to clsContainer, and
    ''' parComando is not used because each rule supplies its own command.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Function Executa(parChamada As String, parComando As String, parVersao As Short, parDados As Object, parRetorno As Object) As Boolean
        Return zzzExecuta(parChamada, parVersao, CType(parDados, clsContainer), CType(parRetorno, clsContainer), 0, False)
    End Function

    ''' <summary>
    ''' Runs every rule of the call with type 0 and sends each rule whose script assigns fields to
    ''' its integration command.
    ''' </summary>
    Public Function Executa2(parChamada As String, parVersao As Short, parDados As clsContainer, parRetorno As clsContainer) As Boolean
        Return zzzExecuta(parChamada, parVersao, parDados, parRetorno, 0, False)
    End Function

    ''' <summary>
    ''' Sends one command straight to the integrator without evaluating any rule. It needs Conecta
    ''' first. Errors are recorded and returned as False.
    ''' </summary>
    Public Function ExecutaDireto(parComando As String, parDados As Object, parRetorno As Object) As Boolean

        ' --- EXECUTA
        Try
            Call zzzLimpaErro()
            Return supIntegradorExecuta2(glfServidor, glfIntegrador, parComando, parDados, parRetorno)
        Catch ex As Exception
            Call zzzAtribuiErro(Err)
            Return False
        End Try

    End Function

    Public Function ExportaChamada(parDestino As String, Optional parChamadas As Object = "(Missing Value)" & vbVerticalTab & vbFormFeed) As Boolean
        ' After this call, IsMissing6 tells whether the caller left out the list of calls, which
        ' selects between exporting all calls and exporting the listed ones.
        VB6VariantMethods.FixOptionalParameter6(parChamadas)
        Dim xmlDocumento As clsXML

        ' --- EXPORTA
        Try
            ' zzzValidaCaminho takes the path ByRef and may append ".regx", so the file is saved
            ' under the adjusted name. For example, C:\dados\saida becomes C:\dados\saida.regx.
            Call zzzLimpaErro()

            ' --- VERIFICA O TIPO DE DADO PASSADO COMO PARAMETRO
            If Not zzzValidaTipoDadoExportacao(parChamadas) Then
                Return False
            End If

            ' -- VERIFICA CAMINHO DESTINO
            If Not zzzValidaCaminho(parDestino) Then
                Return False
            End If

            ' -- CRIA O CLASSE XML
            xmlDocumento = New clsXML
            xmlDocumento.CriaDocumento()

            ' -- VERIFICA SE FOI PASSADO ALGUM ARGUMENTO OU NAO
            If VB6VariantMethods.IsMissing6(parChamadas) Then
                ' --- EXPORTA TODAS AS CHAMADAS
                If Not zzzExportaTodasChamadas(xmlDocumento) Then
                    Return False
                End If
            Else
                ' --- EXPORTA AS CHAMADAS DO ARRAY
                If Not zzzExportaChamadasEspecificas(xmlDocumento, parChamadas) Then
                    Return False
                End If
            End If

            ' -- SALVA O DOCUMENTO XML
            xmlDocumento.SalvaDocumento(parDestino)

            Return True

        Catch ex As Exception
            Call zzzAtribuiErro(Err)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Exports all rules, or only the codes in a String() array, to a .regx XML file. Each rule's
    ''' dsXml and dsVbs are written in their stored compressed form, which ImportaRegra stores back
    ''' unchanged.
    ''' </summary>
    Public Function ExportaRegra(parDestino As String, Optional parRegras As Object = "(Missing Value)" & vbVerticalTab & vbFormFeed) As Boolean
        VB6VariantMethods.FixOptionalParameter6(parRegras)
        Dim xmlDocumento As clsXML

        ' --- EXPORTA
        Try
            Call zzzLimpaErro()

            ' --- VERIFICA O TIPO DE DADO PASSADO COMO PARAMETRO
            If Not zzzValidaTipoDadoExportacao(parRegras) Then
                Return False
            End If

            ' -- VERIFICA CAMINHO DESTINO
            If Not zzzValidaCaminho(parDestino) Then
                Return False
            End If

            ' -- CRIA O CLASSE XML
            xmlDocumento = New clsXML
            xmlDocumento.CriaDocumento()

            ' -- VERIFICA SE FOI PASSADO ALGUM ARGUMENTO OU NAO
            If VB6VariantMethods.IsMissing6(parRegras) Then
                ' --- EXPORTA TODAS AS REGRAS
                If Not zzzExportaTodasRegras(xmlDocumento) Then
                    Return False
                End If
            Else
                ' --- EXPORTA AS REGRAS DO ARRAY
                If Not zzzExportaRegrasEspecificas(xmlDocumento, parRegras) Then
                    Return False
                End If
            End If

            ' -- SALVA O DOCUMENTO XML
            xmlDocumento.SalvaDocumento(parDestino)
            xmlDocumento = Nothing

            Return True

        Catch ex As Exception
            Call zzzAtribuiErro(Err)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Inserts or updates an argument by name. A new argument gets the next code from
    ''' MAX(cdArgumento)+1, which gives 1 on an empty table. Booleans are stored as -1 or 0, and a
    ''' blank group is stored as a single space. The row is then re-signed.
    ''' </summary>
    Public Function GravaArgumento(parNome As String, parDescricao As String, parTipo As VariantType, Optional parNomeGrupo As String = "", Optional parConsulta As Boolean = False) As Boolean
        Dim sql As String
        Dim argumentos As DAORecordset
        Dim argumento As Short

        ' --- GRAVA UM ARGUMENTO
        sql = ""
        Try
            Call zzzLimpaErro()

            ' The lookup is by name, so the name acts as the key; an existing argument keeps its
            ' code and only its other columns change.
            sql = "SELECT cdArgumento FROM Argumento WHERE nmArgumento = '" & supDuplicaApostrofo(parNome) & "'"

            If Not supConsultaSQL(sql, 512, glfBancoDados, argumentos) Then
                Return False
            End If

            If argumentos.EOF Then
                argumentos.Close()

                argumento = CType(zzzRetornaProximoCodigoArgumento(), Short)

                sql = "INSERT INTO Argumento(cdArgumento, nmArgumento, tpArgumento, dsArgumento, inConsulta, nmGrupo) VALUES("
                sql = sql & argumento
                sql = sql & ", '" & supDuplicaApostrofo(parNome) & "'"
                sql = sql & ", " & parTipo
                sql = sql & ", '" & supDuplicaApostrofo(parDescricao) & "'"
                sql = sql & ", " & If(parConsulta, -1, 0)
                ' Trim treats a group made only of spaces as empty, so it is also stored as a
                ' single space.
                sql = sql & ", '" & supDuplicaApostrofo(If(Trim(parNomeGrupo) = "", " ", parNomeGrupo)) & "'"
                sql = sql & ")"

            Else
                argumentos.Close()

                ' --- MONTA A INSTRUCAO SQL
                sql = "UPDATE Argumento SET"
                sql = sql & " tpArgumento = " & parTipo
                sql = sql & " , dsArgumento = '" & supDuplicaApostrofo(parDescricao) & "'"
                sql = sql & " , inConsulta = " & If(parConsulta, -1, 0)
                sql = sql & " , nmGrupo = '" & supDuplicaApostrofo(If(Trim(parNomeGrupo) = "", " ", parNomeGrupo)) & "'"
                sql = sql & " WHERE nmArgumento = '" & supDuplicaApostrofo(parNome) & "'"

            End If

            ' -- GRAVA O REGISTRO
            If Not supExecutaSQL(sql, 512, glfBancoDados) Then
                Return False
            End If

            ' -- GRAVA A INTEGRIDADE
            Return zzzGravaIntegridadeArgumento(parNome)

        Catch ex As Exception
            Call zzzAtribuiErro(Err)
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Inserts or updates a call by name, then re-signs it. A new call gets code MAX+1 and version
    ''' 1, while an update keeps the stored version. The default maximum of -1 is normalised by
    ''' ValidaValorMaximo to 999999999, so zzzExecuta puts no practical cap on rules for that call.
    ''' </summary>
    Public Function GravaChamada(parNome As String, parGrupo As String, parServico As String, parComando As String, Optional parMinimo As Integer = 0, Optional parMaximo As Integer = -1, Optional parPrioridade As Short = 0) As Boolean
        Dim sql As String
        Dim chamadas As DAORecordset
        Dim chamada As Short

        sql = ""
        ' --- GRAVA UMA CHAMADA

        Try
            Call zzzLimpaErro()

            ' -- MONTA A INSTRUCAO SQL DE CONSULTA DA EXISTENCIA DA CHAMADA
            sql = "SELECT cdChamada FROM Chamada WHERE nmChamada = '" & supDuplicaApostrofo(parNome) & "'"

            ' -- EXECUTA O SQL
            If Not supConsultaSQL(sql, 512, glfBancoDados, chamadas) Then
                Return False
            End If

            ' -- CHAMADA EXISTE?
            If chamadas.EOF Then
                chamadas.Close()

                ' zzzMontaInsertChamada reads its arguments by position: code, name, group,
                ' service, command, minimum, maximum, priority. Changing this order shifts the
                ' columns.
                chamada = CType(zzzRetornaProximoCodigoChamada(), Short)

                ' --- MONTA A INSTRUCAO SQL
                sql = zzzMontaInsertChamada(chamada, parNome, parGrupo, parServico, parComando, parMinimo, ValidaValorMaximo(parMaximo), parPrioridade)
            Else
                ' zzzMontaUpdateChamada has no code argument, so the name is index 0 and every
                ' later value sits one position lower than in the insert.
                chamadas.Close()

                ' --- MONTA A INSTRUCAO SQL
                sql = zzzMontaUpdateChamada(parNome, parGrupo, parServico, parComando, parMinimo, ValidaValorMaximo(parMaximo), parPrioridade)
            End If

            ' -- GRAVA A CHAMADA
            If Not supExecutaSQL(sql, 512, glfBancoDados) Then
                Return False
            End If

            ' -- GRAVA A INTEGRIDADE
            Return GravaIntegridadeChamada(parNome)

        Catch ex As Exception
            Call zzzAtribuiErro(Err)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Links an argument to a call by their codes and signs the link. When the link already exists,
    ''' it returns False with the error properties still cleared, so a caller cannot tell a
    ''' duplicate from success by NumeroErro alone.
    ''' </summary>
    Public Function GravaChamadaArgumento(parChamada As String, parArgumento As String) As Boolean
        Dim consulta As DAORecordset
        Dim argumento As Integer
        Dim chamada As Integer

        ' --- GRAVA UMA CHAMADA
        Try
            Call zzzLimpaErro()

            ' Both codes come from zzzRetornaCodigoTabela, which gives 0 for a name it cannot
            ' find.
            argumento = zzzRetornaCodigoArgumento(parArgumento)
            chamada = zzzRetornaCodigoChamada(parChamada)

            ' -- VERIFICA A EXISTENCIA DO ARGUMENTO NA TABELA
            If Not supConsultaSQL("SELECT cdChamada FROM ChamadaArgumento " &
                                    "WHERE cdArgumento = " & argumento &
                                         " AND cdChamada = " & chamada, 512, glfBancoDados, consulta) Then
                Return False
            End If

            ' -- O REGISTRO EXISTE?
            If Not consulta.EOF Then
                ' The duplicate check comes before the INSERT, so an existing link is never
                ' inserted a second time by this method.
                consulta.Close()
                Return False
            End If

            consulta.Close()

            ' -- CHAMADA NAO EXISTE, ENTAO CRIA
            If Not supExecutaSQL("INSERT INTO ChamadaArgumento( cdChamada, cdArgumento)" &
                               " VALUES( " & chamada & " , " & argumento & " )", 512, glfBancoDados) Then
                Return False
            End If

            ' -- GRAVA A INTEGRIDADE
            Return zzzGravaIntegridadeChamadaArgumento(chamada, argumento)

        Catch ex As Exception
            Call zzzAtribuiErro(Err)
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Inserts a command into MR_Comando when the name is new, with code MAX+1, and then signs it.
    ''' </summary>
    Public Function GravaComando(parNome As String) As Boolean
        Dim sql As String
        Dim comandos As DAORecordset
        Dim comando As Short


        ' --- GRAVA O NOME DO COMANDO
        sql = ""
        Try
            Call zzzLimpaErro()

            ' -- MONTA A CONSULTA SQL
            sql = "SELECT cdComando FROM MR_Comando WHERE nmComando = '" & supDuplicaApostrofo(parNome) & "'"

            ' -- ATIVA A CONSULTA
            If Not supConsultaSQL(sql, 512, glfBancoDados, comandos) Then
                Return False
            End If

            ' -- FIM DE ARQUIVO?
            If comandos.EOF Then
                comandos.Close()

                ' -- O COMANDO NAO EXISTE, ENTAO CRIA UM NOVO
                comando = CType(zzzRetornaProximoCodigoComando(), Short)

                sql = "INSERT INTO MR_Comando (cdComando, nmComando) VALUES (" & comando & ", '" & supDuplicaApostrofo(parNome) & "')"
            Else
                ' For an existing command, the UPDATE writes the same name back, so its net effect
                ' is that the signature below is recomputed.
                comandos.Close()

                ' --- COMANDO EXISTE, ENTAO ATUALIZA
                sql = "UPDATE MR_Comando SET nmComando = '" & supDuplicaApostrofo(parNome) & "' WHERE nmComando = '" & supDuplicaApostrofo(parNome) & "'"
            End If

            ' -- GRAVA O REGISTRO
            If Not supExecutaSQL(sql, 512, glfBancoDados) Then
                Return False
            End If

            ' -- GRAVA A INTEGRIDADE
            Return zzzGravaIntegridadeComando(parNome)

        Catch ex As Exception
            Call zzzAtribuiErro(Err)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Inserts or updates one argument of a command, keyed by argument name and command code, then
    ''' signs it. An unknown command returns False before any query. Unlike most write methods,
    ''' errors here are recorded and returned as False instead of being rethrown.
    ''' </summary>
    Public Function GravaComandoArgumento(parNome As String, parComando As String, parDescricao As String, parTipo As VariantType, Optional parEditavel As Boolean = True, Optional parConsulta As Boolean = False, Optional parValorPadrao As String = "") As Boolean
        Dim consulta As DAORecordset
        Dim sql As String
        Dim argumento, comando As Short

        ' --- GRAVA UM ARGUMENTO DE UM COMANDO
        sql = ""
        Try
            Call zzzLimpaErro()

            ' -- DETERMINA O CODIGO DO COMANDO
            comando = CType(zzzRetornaCodigoComando(parComando), Short)

            ' A zero code means zzzRetornaCodigoComando did not find the command, and its message
            ' is already in DescricaoErro.
            If comando = 0 Then
                Return False
            End If

            ' -- MONTA A INSTRUCAO SQL, VERIFICANDO A EXISTENCIA DO ITEM
            sql = "SELECT cdComando, cdArgumento FROM MR_ComandoArgumento WHERE nmArgumento = '" & supDuplicaApostrofo(parNome) & "' AND cdComando = " & comando

            ' -- CONSULTA O OBJETO
            If Not supConsultaSQL(sql, 512, glfBancoDados, consulta) Then
                Return False
            End If

            ' -- FIM? ENTAO INSERE
            If consulta.EOF Then
                ' The new code is MAX(cdArgumento)+1 over the whole MR_ComandoArgumento table, not
                ' per command. With existing codes 1 to 7 under any commands, the next is 8.
                argumento = CType(zzzRetornaProximoCodigoComandoArgumento(), Short)

                sql = "INSERT INTO MR_ComandoArgumento (cdComando, cdArgumento, nmArgumento, dsArgumento, tpArgumento, vlPadrao, inEditavel, inConsulta)"
                sql = sql & " VALUES (" & comando
                sql = sql & ", " & argumento
                sql = sql & ", '" & supDuplicaApostrofo(parNome) & "'"
                sql = sql & ", '" & supDuplicaApostrofo(parDescricao) & "'"
                sql = sql & ", " & parTipo
                sql = sql & ", '" & supDuplicaApostrofo(parValorPadrao) & "'"
                sql = sql & ", " & If(parEditavel, -1, 0)
                sql = sql & ", " & If(parConsulta, -1, 0)
                sql = sql & ")"
            Else
                ' -- SENAO ATUALIZA
                sql = "UPDATE MR_ComandoArgumento SET"
                ' Booleans are written as -1 or 0, the same convention used by the INSERT branch
                ' and by GravaArgumento.
                sql = sql & " dsArgumento = '" & supDuplicaApostrofo(parDescricao) & "'"
                sql = sql & ", tpArgumento = " & parTipo
                sql = sql & ", vlPadrao = '" & supDuplicaApostrofo(parValorPadrao) & "'"
                sql = sql & ", inEditavel = " & If(parEditavel, -1, 0)
                sql = sql & ", inConsulta = " & If(parConsulta, -1, 0)
                sql = sql & "  WHERE nmArgumento = '" & supDuplicaApostrofo(parNome) & "' AND cdComando = " & comando
            End If

            ' -- FECHA O RECORDSET
            consulta.Close()

            ' -- ATIVA A EXECUCAO DO SQL
            If Not supExecutaSQL(sql, 512, glfBancoDados) Then
                Return False
            End If

            ' -- GRAVA A INTEGRIDADE
            Return zzzGravaIntegridadeComandoArgumento(parNome, parComando)

        Catch ex As Exception
            Call zzzAtribuiErro(Err)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies the current Regra row into RegraHistorico, stamped with the server time from
    ''' GETDATE() and glbCdUsuario. Callers run it after writing and signing the row, so the history
    ''' holds the version just stored.
    ''' </summary>
    Friend Function GravaHistorico(parRegra As String) As Boolean
        Return supExecutaSQL("INSERT INTO RegraHistorico (cdRegra, nrVersao, nmChamada," &
                           " nmGrupo, nmRegra, nmServico, nmComando, tpRegra, inAtiva," &
                           " inFixa, dsXml, dsVbs, dtGravacao, cdUsuario)" &
                           " SELECT cdRegra, nrVersao, nmChamada, nmGrupo, nmRegra," &
                           " nmServico, nmComando, tpRegra, inAtiva, inFixa, dsXml," &
                           " dsVbs, GETDATE(), " & glbCdUsuario &
                           " FROM Regra WHERE cdRegra = '" & supDuplicaApostrofo(parRegra) & "'", 512, glfBancoDados)

    End Function

    ''' <summary>
    ''' Computes the call's signature from its current row and writes it into Chamada.dsIntegridade.
    ''' An unknown call yields Nothing as the signature.
    ''' </summary>
    Friend Function GravaIntegridadeChamada(parChamada As String) As Boolean
        Dim integridade As String

        integridade = zzzRetornaIntegridadeChamada(parChamada)
        Return zzzGravaIntegridade("Chamada", parChamada, integridade)
    End Function

    ''' <summary>
    ''' Rewrites the general signature in RegraIntegridade. Every method that changes rules calls
    ''' this last, because zzzExecuta validates the general signature before running a new call.
    ''' </summary>
    Friend Function GravaIntegridadeGeral() As Boolean
        Return zzzIntegridadeGeral(False)
    End Function

    ''' <summary>
    ''' Recomputes and stores one rule's signature. It must follow any change to the columns that
    ''' the signature covers.
    ''' </summary>
    Friend Function GravaIntegridadeRegra(parRegra As String) As Boolean
        Return zzzIntegridadeRegra(parRegra, False)
    End Function

    ''' <summary>
    ''' Reads a .regx file produced by ExportaChamada and saves each child of the root through
    ''' GravaChamada. It stops at the first call that fails, leaving earlier ones saved. Minimo,
    ''' Maximo and Prioridade arrive as text and are converted to numbers on the call, so
    ''' non-numeric text raises an error that is recorded and rethrown.
    ''' </summary>
    Public Function ImportaChamada(parCaminho As String) As Boolean
        Dim xmlDocument As System.Xml.XmlDocument

        ' --- IMPORTA UMA CHAMADA
        Try
            Call zzzLimpaErro()

            ' -- VERIFICA A EXISTENCIA DO ARQUIVO
            If Not zzzValidaCaminho(parCaminho) Then
                ' The path check only confirms the folder and may add ".regx"; a missing file is
                ' caught by zzzCarregaXml instead.
                Return False
            End If

            ' --- CARREGA O ARQUIVO XML
            If Not zzzCarregaXml(xmlDocument, parCaminho) Then
                Return False
            End If

            ' -- PERCORRE CADA ITEM DO XML
            For Each chamada As System.Xml.XmlNode In xmlDocument.DocumentElement.ChildNodes
                ' Each child must contain all seven elements. A missing one makes SelectSingleNode
                ' return Nothing, and reading InnerText then throws.
                If Not GravaChamada(chamada.SelectSingleNode("Nome").InnerText,
                                    chamada.SelectSingleNode("Grupo").InnerText,
                                    chamada.SelectSingleNode("Servico").InnerText,
                                    chamada.SelectSingleNode("Comando").InnerText,
                                    chamada.SelectSingleNode("Minimo").InnerText,
                                    chamada.SelectSingleNode("Maximo").InnerText,
                                    chamada.SelectSingleNode("Prioridade").InnerText) Then

                    Return False
                End If
                chamada = Nothing
            Next

            Return True

        Catch ex As Exception
            Call zzzAtribuiErro(Err)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Replaces each rule found in a .regx file produced by ExportaRegra. Each rule is deleted,
    ''' then re-inserted with the next version number, signed and copied to history. A rule marked
    ''' active is imported inactive when another active rule of the same call and type already has
    ''' the same conditions; a warning is then left in Mensagem. The general signature is rewritten
    ''' at the end.
    ''' </summary>
    Public Function ImportaRegra(parCaminho As String) As Boolean
        Dim chamada As String = ""
        Dim id As String = ""
        Dim condicoes() As clsCondicao
        Dim xmlTemp, tag As System.Xml.XmlDocument
        Dim flgExiste As Boolean
        Dim flgAtiva As Boolean
        Dim flgDesativada As Short
        Dim versao As Short
        Dim item As System.Xml.XmlNode
        Dim itens As System.Xml.XmlNodeList
        Dim xml As String = ""
        Dim tipo As String = ""
        Dim fixa As Integer


        ' --- IMPORTA
        Try
            Call zzzLimpaErro()
            ' Mensagem is cleared here so that a warning can only come from this import.
            glfMensagem = ""

            ' -- VERIFICA O CAMINHO DO ARQUIVO
            If Not zzzValidaCaminho(parCaminho) Then
                Return False
            End If

            ' --- CARREGA O ARQUIVO XML
            If Not zzzCarregaXml(tag, parCaminho) Then
                Return False
            End If

            ' Each child of the root element is one exported rule, with the elements that
            ' zzzCriaCamposXml writes for the Regra table.
            itens = tag.DocumentElement.ChildNodes

            ' The same XmlDocument is passed to both zzzCriaArrayCondicoes and
            ' VerificaCondicoesIguais, and each reloads it, so it carries no state between rules.
            xmlTemp = New System.Xml.XmlDocument

            ' --- INICIALIZA O CONTADOR DE REGRAS DESATIVADAS
            flgDesativada = 0
            ' -- PERCORRE CADA ITEM DO XML
            For Each item In itens

                chamada = zzzTextoNode(item, "Chamada")
                id = zzzTextoNode(item, "Codigo")
                xml = zzzTextoNode(item, "XML")
                ' CBool accepts the exported -1/0 as well as True/False text. A missing Ativa
                ' element gives "", which CBool cannot convert, so the import stops in the Catch.
                flgAtiva = CBool(zzzTextoNode(item, "Ativa"))
                ' Val, CInt and CStr normalise the type to an integer string: "2.0" becomes "2",
                ' and missing or non-numeric text becomes "0". This string is inserted directly
                ' into the SQL and passed to VerificaCondicoesIguais.
                tipo = CStr(CInt(Val(zzzTextoNode(item, "Tipo", "0"))))
                fixa = CInt(Val(zzzTextoNode(item, "Fixa", "0")))

                ' flgExiste is the value written to inAtiva below. It starts False, so a rule
                ' imported as inactive stays inactive.
                flgExiste = False

                ' -- VERIFICA AS CONDICOES E ATUALIZA A FLAG
                If flgAtiva Then
                    ' Builds a 1-based array of the imported conditions from the still-compressed
                    ' exported XML.
                    Call zzzCriaArrayCondicoes(xmlTemp, xml, condicoes)
                    ' VerificaCondicoesIguais returns True when a different active rule has the
                    ' same conditions. The negation leaves flgExiste True, meaning "import as
                    ' active", only when no such duplicate exists.
                    flgExiste = Not VerificaCondicoesIguais(xmlTemp, chamada, id, tipo, condicoes)
                    If Not flgExiste Then
                        flgDesativada = flgDesativada + 1
                    End If
                    ' Only type 0 rules also keep the state of the row being replaced. A stored
                    ' inAtiva of 0 forces the import to inactive, while a missing row reads as the
                    ' default 1 and changes nothing.
                    If Val(tipo) = 0 Then
                        If CType(supValorSQL("SELECT inAtiva FROM Regra WHERE cdRegra = '" & supDuplicaApostrofo(id) & "'", 512, glfBancoDados, "inAtiva", 1), Short) = 0 Then
                            flgExiste = False
                        End If
                    End If
                End If

                ' --- REMOVE A REGRA
                If Not supExecutaSQL("DELETE FROM Regra WHERE cdRegra = '" & supDuplicaApostrofo(id) & "'", 512, glfBancoDados) Then
                    ' Nothing has changed for this rule yet when the DELETE fails. Past this
                    ' point, the old row is gone before the version is read from RegraHistorico
                    ' and the row is re-inserted. The version is one more than the highest one in
                    ' history, so versions 1 to 3 lead to 4, and no history leads to 1.
                    Return False
                End If

                ' --- DETERMINA A PROXIMA VERSAO PELO HISTORICO
                versao = CShort(supValorSQL("SELECT MAX(nrVersao) AS nrVersao" &
                                        " FROM RegraHistorico" &
                                        " WHERE cdRegra = '" & supDuplicaApostrofo(id) & "'",
                                        512, glfBancoDados, "nrVersao", 0)) + 1

                ' --- INSERE UMA NOVA REGRA
                If Not supExecutaSQL("INSERT INTO Regra (cdRegra, nmChamada, nmGrupo, nmRegra, tpRegra, inAtiva, inFixa, nrVersao, dsXml, dsVbs, dtGravacao, nmServico, nmComando)" &
                                   " VALUES('" & supDuplicaApostrofo(id) & "'" &
                                   ", '" & supDuplicaApostrofo(chamada) & "'" &
                                   ", '" & supDuplicaApostrofo(zzzTextoNode(item, "Grupo")) & "'" &
                                   ", '" & supDuplicaApostrofo(zzzTextoNode(item, "Nome")) & "'" &
                                   ", " & tipo &
                                   ", " & If(flgExiste, -1, 0) &
                                   ", " & fixa &
                                   ", " & versao &
                                   ", '" & supDuplicaApostrofo(xml) & "'" &
                                   ", '" & supDuplicaApostrofo(zzzTextoNode(item, "VBS")) & "'" &
                                   ", '" & VB6Methods.Format6(Now, "mm/dd/yyyy hh:nn:ss", 0, 0) & "'" &
                                   ", '" & supDuplicaApostrofo(zzzTextoNode(item, "Servico")) & "'" &
                                   ", '" & supDuplicaApostrofo(zzzTextoNode(item, "Comando")) & "'" &
                                   ")", 512, glfBancoDados) Then

                    ' The old row was already deleted above, so a failing INSERT leaves the rule
                    ' absent. dtGravacao is the client time in month-first form, while the history
                    ' copy made later is stamped with the server time.
                    Return False
                End If

                ' -- GRAVA A INTEGRIDADE DA REGRA
                If Not GravaIntegridadeRegra(id) Then
                    ' The new row must be signed before the history copy, so history captures the
                    ' row in the state that validation accepts.
                    Return False
                End If

                If Not GravaHistorico(id) Then
                    Return False
                End If
            Next

            ' --- AVISA QUE ALGUMA REGRA FOI DESATIVADA
            If flgDesativada > 0 Then
                ' Only one message is set, however many rules were imported inactive; the count is
                ' used only to decide whether to warn.
                glfMensagem = "Uma ou mais regras foram desativadas. Não é possível ter mais de uma regra com condições iguais."
            End If

            ' --- GRAVA A INTEGRIDADE GERAL
            Return GravaIntegridadeGeral()

        Catch ex As Exception
            Call zzzAtribuiErro(Err)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Forces every later signature check to hit the database again. It also creates the cache when
    ''' Conecta has not run yet.
    ''' </summary>
    Public Sub LimpaCacheIntegridade()
        glfCacheIntegridade = Nothing
        glfCacheIntegridade = New VB6Dictionary
    End Sub

    ''' <summary>
    ''' Sets parValor on every assignment whose Campo matches parCampo, then regenerates the script,
    ''' raises the version by one, re-signs and writes history for each rule it changed. A rule code
    ''' narrows the search to one rule; otherwise a call name narrows it to that call, and with
    ''' neither all rules are scanned. Rules whose XML does not parse are skipped. The general
    ''' signature is rewritten at the end, and errors are returned as False.
    ''' </summary>
    Public Function MudaValorCampo(parCampo As String, parValor As String, Optional parChamada As String = "", Optional parRegra As String = "") As Boolean
        Dim regras As DAORecordset
        Dim regra As System.Xml.XmlNode
        Dim clXml As System.Xml.XmlDocument
        Dim sql As String = ""
        Dim atualizado As Boolean
        Dim cdRegra As String = ""
        Dim motor_vbs As String = ""

        ' --- MUDA
        Try
            Call zzzLimpaErro()

            ' The field name is uppercased once so that every assignment is compared against the
            ' same text through supTextoIguais.
            parCampo = UCase(parCampo)

            ' --- MONTA A CONSULTA, DEPENDENDO DOS PARAMETROS PASSADOS
            sql = "SELECT cdRegra, nmGrupo, nmChamada, nrVersao, dsXml, dsVbs"
            sql = sql & " FROM Regra"
            ' parRegra takes precedence, so when a rule code is given, parChamada is ignored.
            If parRegra = "" Then
                If parChamada <> "" Then
                    sql = sql & " WHERE nmChamada = '" & supDuplicaApostrofo(parChamada) & "'"
                End If
            Else
                sql = sql & " WHERE cdRegra = '" & supDuplicaApostrofo(parRegra) & "'"
            End If

            ' --- CONSULTA AS REGRAS
            If Not supConsultaSQL(sql, 512, glfBancoDados, regras) Then
                Return False
            End If

            clXml = New System.Xml.XmlDocument
            ' --- PERCORRE TODAS AS REGRAS
            While Not regras.EOF
                atualizado = False
                ' Only the Atribuicoes of each rule are searched; a field used only in conditions
                ' is never changed by this method.
                If clXml.TryLoadXml(supDescompactaString64(regras("dsXml").Value)) Then
                    ' --- PERCORRE TODAS AS ATRIBUICOES DA REGRA
                    For Each regra In clXml.DocumentElement.SelectSingleNode("Atribuicoes").ChildNodes

                        ' --- VERIFICA SE O CAMPO REQUISITADO POSSUI ALTERACAO. CASO TENHA, ALTERA SEU VALOR
                        If supTextoIguais(regra.SelectSingleNode("Campo").InnerText, parCampo) Then
                            ' All matching assignments in the rule receive the value, not just the
                            ' first one.
                            regra.SelectSingleNode("Valor").InnerText = parValor
                            atualizado = True
                        End If

                    Next

                    ' --- SE ALGUM DADO FOI MODIFICADO, ATUALIZA O XML DA REGRA
                    If atualizado Then

                        cdRegra = regras("cdRegra").Value
                        ' The script is rebuilt from the modified XML so that dsVbs keeps matching
                        ' dsXml; the rule's call supplies the argument types.
                        motor_vbs = ConverteRegrasParaScript(clXml, regras("nmChamada").Value)

                        sql = "UPDATE Regra SET dsXml = '" & supCompactaString64(clXml.OuterXml) & "'"
                        sql = sql & ", dsVbs = '" & supCompactaString64(motor_vbs) & "'"
                        ' A row at version 3 is written as 4, and the GravaHistorico copy below
                        ' then records version 4.
                        sql &= ", nrVersao = " & regras("nrVersao").Value + 1
                        sql = sql & " WHERE cdRegra = '" & supDuplicaApostrofo(cdRegra) & "'"
                        If Not supExecutaSQL(sql, 512, glfBancoDados) Then
                            Return False
                        End If

                        ' --- ATUALIZA A INTEGRIDADE DA REGRA
                        If Not GravaIntegridadeRegra(cdRegra) Then
                            Return False
                        End If

                        ' -- GRAVA O HISTORICO DE ALTERACAO
                        If Not GravaHistorico(cdRegra) Then
                            Return False
                        End If

                    End If
                End If

                regras.MoveNext()
            End While

            regras.Close()
            clXml = Nothing

            ' --- ATUALIZA A INTEGRIDADE GERAL DAS REGRAS
            Return GravaIntegridadeGeral()

        Catch ex As Exception
            Call zzzAtribuiErro(Err)
            Return False
        Finally
            ' Every exit closes the rules, also when building a rule's script throws.
            If regras IsNot Nothing Then regras.Close()
        End Try
    End Function

    '***********************************************************************************************************
    '* RETORNA UM DICIONARIO COM OS DADOS DE UMA REGRA ESPECIFICA
    '***********************************************************************************************************
    Public Function ObtemDadosRegra(parRegra As String) As Object
        ' Returns a dictionary with the keys Nome, Chamada and Grupo for the given rule code, with
        ' null columns turned into "". When the rule is missing or the query fails, the function
        ' returns Nothing. Errors are not caught here.
        Dim resultado As VB6Dictionary
        Dim sql As String

        ' --- RETORNA UM DICIONARIO COM OS VALORES DA REGRA
        resultado = New VB6Dictionary

        sql = "SELECT nmRegra, nmChamada, nmGrupo"

        ' --- CARREGA AS INFORMACOES
        Call zzzLimpaErro()
        ' Text compare mode lets callers read the keys in any letter case, such as "nome".
        resultado.CompareMode = vbTextCompare

        ' --- MONTA A CONSULTA
        Dim dados As DAORecordset
        If supConsultaSQL(sql & " FROM Regra" &
                        " WHERE cdRegra = '" & supDuplicaApostrofo(parRegra) & "'", 512, glfBancoDados, dados) Then
            ' --- VERIFICA SE O REGISTRO FOI ENCONTRADO
            If Not dados.EOF Then
                resultado("Nome") = dados("nmRegra").Value & ""
                resultado("Chamada") = dados("nmChamada").Value & ""
                resultado("Grupo") = dados("nmGrupo").Value & ""
                ObtemDadosRegra = resultado
            End If
            dados.Close()
        End If

    End Function

    ''' <summary>
    ''' Passes the name to supObtemVersaoDLLIntegracao and returns its result unchanged.
    ''' </summary>
    Public Function ObtemVersaoDLL(parNome As String) As String
        Return supObtemVersaoDLLIntegracao(parNome)
    End Function


    ''' <summary>
    ''' The On* methods are Friend so that only code in this assembly can raise the engine's events.
    ''' The ByRef arguments carry each handler's answer back to the caller.
    ''' </summary>
    Friend Sub OnAlteraRegra(Regra As String, ByRef Cancela As Boolean)
        RaiseEvent AlteraRegra(Regra, Cancela)
    End Sub

    Friend Sub OnConectarServico(Servico As String, ByRef Caminho As String)
        RaiseEvent ConectarServico(Servico, Caminho)
    End Sub

    Friend Sub OnConsultaTabela(Consulta As String, ByRef Retorno As String)
        RaiseEvent ConsultaTabela(Consulta, Retorno)
    End Sub

    Friend Sub OnDescricaoCampo(Campo As String, Valor As String, ByRef Descricao As String)
        RaiseEvent DescricaoCampo(Campo, Valor, Descricao)
    End Sub

    Friend Sub OnEditorLoad(Editor As Object)
        RaiseEvent EditorLoad(Editor)
    End Sub

    Friend Sub OnExcluiRegra(Regra As String, ByRef Cancela As Boolean)
        RaiseEvent ExcluiRegra(Regra, Cancela)
    End Sub

    Friend Sub OnIncluiRegra(Regra As String, ByRef Cancela As Boolean)
        RaiseEvent IncluiRegra(Regra, Cancela)
    End Sub

    Friend Sub OnValidaCampo(Campo As String, Valor As String, ByRef Cancela As Boolean)
        RaiseEvent ValidaCampo(Campo, Valor, Cancela)
    End Sub

    Friend Sub OnValorCampo(Campo As String, ByRef Valor As String)
        RaiseEvent ValorCampo(Campo, Valor)
    End Sub

    Public Function OtemValorCampo(Campo As String) As String
        ' The function's own return variable is passed ByRef to the ValorCampo event, so whatever
        ' a handler assigns becomes the result. With no handler, the result stays Nothing.
        OnValorCampo(Campo, OtemValorCampo)
    End Function

    ''' <summary>
    ''' Passes the assembly that defines T to supProcessaAssembly; T only selects the assembly.
    ''' </summary>
    Public Sub Registra(Of T As IServico)()
        supProcessaAssembly(GetType(T).Assembly)
    End Sub

    ''' <summary>
    ''' Builds the Comandos XML from MR_Comando and MR_ComandoArgumento. Each Comando has a Nome and
    ''' Argumentos, and each Argumento has Nome, Tipo, Descricao, Padrao, Editavel and Consulta;
    ''' this is the layout that AtualizaRegra reads. A failed query or an exception makes it return
    ''' Nothing; exceptions are recorded but not rethrown.
    ''' </summary>
    Public Function RetornaComandosXml() As String
        Dim comandos, argumentos As DAORecordset
        Dim xmlDocumento As clsXML
        Dim comando, argumento, cmds, args As System.Xml.XmlNode

        ' --- MONTA CONSULTA DE COMANDOS
        Try

            If Not supConsultaSQL("SELECT cdComando, nmComando" &
                                " FROM MR_Comando", 512, glfBancoDados, comandos) Then

                Exit Function

            End If

            ' --- CRIA O XML
            xmlDocumento = New clsXML
            xmlDocumento.CriaDocumento()

            cmds = xmlDocumento.CriaElemento("Comandos", Nothing, Nothing)

            ' --- PERCORRE TODOS OS COMANDOS
            While Not comandos.EOF

                ' --- INICIALIZACAO
                comando = xmlDocumento.CriaElemento("Comando", Nothing, cmds)

                ' --- MONTA CONSULTA DOS ARGUMENTOS DO COMANDO
                If Not supConsultaSQL("SELECT nmArgumento, tpArgumento, dsArgumento, vlPadrao, inEditavel, inConsulta" &
                                    " FROM MR_ComandoArgumento" &
                                    " WHERE cdComando = " & comandos("cdComando").Value, 512, glfBancoDados, argumentos) Then

                    ' When the argument query for one command fails, the command recordset is
                    ' closed and Nothing is returned, discarding the commands already built.
                    comandos.Close()
                    Exit Function

                End If


                ' --- PREENCHE OS DETALHES DOS COMANDOS
                xmlDocumento.CriaElemento("Nome", comandos("nmComando").Value, comando)

                ' --- DETERMINA OS ARGUMENTOS
                args = xmlDocumento.CriaElemento("Argumentos", Nothing, comando)

                While Not argumentos.EOF

                    argumento = xmlDocumento.CriaElemento("Argumento", Nothing, args)
                    xmlDocumento.CriaElemento("Nome", argumentos("nmArgumento").Value, argumento)
                    ' zzzRetornaNomeTipo turns the stored VariantType code into the type name that
                    ' zzzRetornaTipoNome reads back. An unknown code becomes "".
                    xmlDocumento.CriaElemento("Tipo", zzzRetornaNomeTipo(argumentos("tpArgumento").Value), argumento)
                    xmlDocumento.CriaElemento("Descricao", argumentos("dsArgumento").Value, argumento)
                    xmlDocumento.CriaElemento("Padrao", argumentos("vlPadrao").Value, argumento)
                    xmlDocumento.CriaElemento("Editavel", argumentos("inEditavel").Value, argumento)
                    xmlDocumento.CriaElemento("Consulta", argumentos("inConsulta").Value, argumento)
                    argumentos.MoveNext()

                End While

                argumentos.Close()
                comandos.MoveNext()

            End While

            comandos.Close()

            RetornaComandosXml = xmlDocumento.XML

            xmlDocumento = Nothing

        Catch ex As Exception
            Call zzzAtribuiErro(Err)
        End Try

    End Function

    ''' <summary>
    ''' Returns a dictionary from rule code to rule name, listing the rules of the service and
    ''' command that assign parValor to parCampo. parOpcoesAtiva 1 keeps only active rules, 2 keeps
    ''' only inactive ones, and any other value keeps all. Rules with empty or unparsable XML are
    ''' skipped. A failed query returns Nothing, and exceptions are recorded and rethrown.
    ''' </summary>
    Public Function RetornaRegrasPorCampo(parServico As String, parComando As String, parCampo As String, parValor As String, Optional parOpcoesAtiva As Short = 0) As Object
        Dim sql As String
        Dim recset As DAORecordset
        Dim clXml As System.Xml.XmlDocument
        Dim xmlRegra As String
        Dim regra As System.Xml.XmlNode
        Dim regras As VB6Dictionary

        sql = ""
        xmlRegra = ""
        Try
            Call zzzLimpaErro()

            regras = New VB6Dictionary

            ' Field and value are both uppercased before the comparisons below.
            parCampo = UCase(parCampo)
            parValor = UCase(parValor)

            sql = "SELECT cdRegra, nmRegra, dsXml"
            sql = sql & " FROM Regra"
            sql = sql & " WHERE nmServico = '" & supDuplicaApostrofo(parServico) & "'"
            sql = sql & " AND nmComando = '" & supDuplicaApostrofo(parComando) & "'"
            If parOpcoesAtiva = 1 Then
                sql = sql & " AND inAtiva = -1"
            ElseIf parOpcoesAtiva = 2 Then
                sql = sql & " AND inAtiva = 0"
            End If

            If Not supConsultaSQL(sql, 512, glfBancoDados, recset) Then
                Exit Function
            End If

            clXml = New System.Xml.XmlDocument

            While Not recset.EOF
                xmlRegra = recset("dsXml").Value & ""
                If xmlRegra <> "" Then
                    xmlRegra = supDescompactaString64(xmlRegra)
                    If clXml.TryLoadXml(xmlRegra) Then
                        For Each regra In clXml.SelectSingleNode("/Regra/Atribuicoes").ChildNodes
                            If supTextoIguais(regra.SelectSingleNode("Campo").InnerText, parCampo) Then
                                If supTextoIguais(regra.SelectSingleNode("Valor").InnerText, parValor) Then
                                    ' Exit For stops after the first matching assignment, so a
                                    ' rule is added once even when it assigns the same field
                                    ' twice.
                                    regras.Add(CStr(recset("cdRegra").Value), CStr(recset("nmRegra").Value))
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                End If
                recset.MoveNext()
            End While

            recset.Close()
            clXml = Nothing

            RetornaRegrasPorCampo = regras

        Catch ex As Exception
            Call zzzAtribuiErro(Err)
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Test mode: the rules run and their limits are enforced, but no integration is called, and
    ''' the resulting fields are copied into parRetorno.
    ''' </summary>
    Public Function Testa2(parChamada As String, parVersao As Short, parDados As clsContainer, parRetorno As clsContainer) As Boolean
        Return zzzExecuta(parChamada, parVersao, parDados, parRetorno, 0, True)
    End Function

    ''' <summary>
    ''' Same as Testa2, but only rules of parTipo are selected instead of type 0.
    ''' </summary>
    Public Function TestaComTipo(parChamada As String, parVersao As Short, parTipo As Short, parDados As clsContainer, parRetorno As clsContainer) As Boolean
        Return zzzExecuta(parChamada, parVersao, parDados, parRetorno, parTipo, True)
    End Function

    ''' <summary>
    ''' Normalises the maximum number of rules that may apply. Negative values and values above
    ''' 999999999 become 999999999, so -1 means practically unlimited, while 0 stays 0 and makes
    ''' zzzExecuta fail as soon as one rule applies.
    ''' </summary>
    Friend Function ValidaValorMaximo(parValor As Integer) As Integer
        If parValor < 0 Or parValor > 999999999 Then
            Return 999999999
        End If
        Return parValor
    End Function

    ''' <summary>
    ''' Looks for another active rule of the same call and type (excluding parRegra) with the same
    ''' conditions as parCondicoes. A stored rule counts as identical when it has the same number of
    ''' conditions and each array entry matches one of its conditions on Abre, Fecha, Campo,
    ''' Operador and Valor; Inicio is not compared, and order does not matter. On a match, the name
    ''' of that rule is put in DescricaoErro and True is returned. parXML is reloaded with each
    ''' stored rule.
    ''' </summary>
    Friend Function VerificaCondicoesIguais(parXML As System.Xml.XmlDocument, parChamada As String, parRegra As String, parTipo As String, parCondicoes() As clsCondicao) As Boolean
        Dim regras As DAORecordset
        Dim condicoes As System.Xml.XmlNodeList

        Dim regraIdentica As Boolean
        Dim regraOriginal As String = ""
        Dim condicaoAtual As System.Xml.XmlNode
        Dim contador As Short
        Dim xmlOriginal As String = ""

        ' --- FAZ UMA BUSCA NO BANCO PARA SABER SE DUAS REGRAS TEM CONDICOES IGUAIS
        Try
            ' -- CONSULTA TODAS AS REGRAS ATIVAS DA CHAMADA
            If Not supConsultaSQL("SELECT nmRegra, dsXML FROM Regra" &
                            " WHERE nmChamada = '" & supDuplicaApostrofo(parChamada) & "'" &
                            " AND inAtiva = -1" &
                            " AND tpRegra = " & CInt(Val(parTipo)) &
                            " AND cdRegra <> '" & supDuplicaApostrofo(parRegra) & "'", 512, glfBancoDados, regras) Then
                ' A failed query returns False, which callers read as "no duplicate".
                Return False
            End If

            While Not regras.EOF

                regraOriginal = regras("nmRegra").Value & ""
                ' Null columns become "" through & "", so a rule without XML fails to load below
                ' and ends the search with False.
                xmlOriginal = supDescompactaString64(regras("dsXml").Value & "")

                ' --- CARREGA O XML DA REGRA
                If Not parXML.TryLoadXml(xmlOriginal) Then
                    regras.Close()
                    Return False
                End If
                condicoes = parXML.SelectSingleNode("Regra/Condicoes").ChildNodes

                ' --- PERCORRE CADA CONDICAO
                If VB6ArrayMethods.UBound6(parCondicoes, 1) = condicoes.Count Then
                    ' The array is 1-based with an unused slot 0, so its UBound equals the number
                    ' of conditions; with three conditions both sides are 3. With no conditions,
                    ' both are 0, the loop below does not run, and the rules are not reported as
                    ' identical.
                    contador = 0

                    ' -- PERCORRE CADA ITEM DO ARRAY
                    For linha As Short = 1 To VB6ArrayMethods.UBound6(parCondicoes, 1)

                        ' --- PROCURA A CONDICAO NA REGRA GRAVADA
                        For Each condicaoAtual In condicoes
                            ' Abre and Fecha from the array are trimmed before comparing, while
                            ' Campo and Operador must match exactly. Only Valor goes through
                            ' supTextoIguais.
                            If condicaoAtual.SelectSingleNode("Abre").InnerText = Trim(parCondicoes(linha).Abre) AndAlso condicaoAtual.SelectSingleNode("Fecha").InnerText = Trim(parCondicoes(linha).Fecha) AndAlso condicaoAtual.SelectSingleNode("Campo").InnerText = parCondicoes(linha).Campo AndAlso condicaoAtual.SelectSingleNode("Operador").InnerText = parCondicoes(linha).Operador AndAlso supTextoIguais(condicaoAtual.SelectSingleNode("Valor").InnerText, parCondicoes(linha).Valor) Then

                                contador = contador + 1
                                Exit For
                            End If
                        Next

                        ' -- SAI SE A CONDICAO ATUAL NAO FOI ENCONTRADA
                        If contador < linha Then
                            ' contador equals linha when every row so far found a match. If row 2
                            ' finds no match, contador is still 1, and the rule is abandoned.
                            Exit For
                        End If

                        ' --- ACHOU TODOS OS REGISTROS?
                        If contador = VB6ArrayMethods.UBound6(parCondicoes, 1) Then
                            ' This can only become true on the last row, since contador cannot
                            ' exceed linha. Exit While stops at the first identical rule found.
                            regraIdentica = True
                            Exit While
                        End If

                    Next linha
                End If
                ' ---PROXIMO REGISTRO
                regras.MoveNext()
            End While

            regras.Close()

            If regraIdentica Then
                ' zzzMontaErro also sets the fixed error number, so a detected duplicate looks
                ' like an error in the error properties.
                zzzMontaErro(regraOriginal)
            End If

            Return regraIdentica

        Catch ex As Exception
            Call zzzAtribuiErro(Err)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Raises EditorLoad with the form so that the host can adjust the editor as it loads.
    ''' </summary>
    Private Sub glfFormEditor_Load() Handles glfFormEditor.Load
        OnEditorLoad(glfFormEditor)
    End Sub

    ''' <summary>
    ''' Clearing the field unhooks the form and lets the next Edita call create a new editor.
    ''' </summary>
    Private Sub glfFormEditor_Unload(ByRef Cancel As Short) Handles glfFormEditor.Unload
        glfFormEditor = Nothing
    End Sub

    ''' <summary>
    ''' In a Catch block, VB fills Err from the caught exception, so this copies the number and
    ''' description of the failure into the public error properties.
    ''' </summary>
    Private Sub zzzAtribuiErro(parErro As ErrObject)
        NumeroErro = parErro.Number
        DescricaoErro = parErro.Description
    End Sub

    ''' <summary>
    ''' Always replaces the caller's document with a new one loaded from the file path. When the
    ''' file cannot be loaded, it sets a message and returns False.
    ''' </summary>
    Private Function zzzCarregaXml(ByRef parXML As System.Xml.XmlDocument, parCaminho As String) As Boolean
        parXML = New System.Xml.XmlDocument()

        If Not parXML.TryLoad(parCaminho) Then
            zzzMontaErro("Não foi possível carregar o arquivo Xml.")
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Builds a 1-based array of conditions from a compressed rule XML, leaving slot 0 unused, as
    ''' VerificaCondicoesIguais expects. When the XML does not parse, the array is left exactly as
    ''' it was passed in.
    ''' </summary>
    Private Sub zzzCriaArrayCondicoes(parXML As System.Xml.XmlDocument, parStringXml As String, ByRef parCondicoes() As clsCondicao)
        Dim condicao As System.Xml.XmlNode
        Dim condicoes As System.Xml.XmlNodeList
        Dim temp As String = supDescompactaString64(parStringXml)

        If parXML.TryLoadXml(temp) Then
            condicoes = parXML.SelectSingleNode("Regra/Condicoes").ChildNodes
            ' ReDim(0) drops the previous content, and each condition then grows the array by one
            ' slot: 0 conditions give UBound 0, and 3 give UBound 3.
            ReDim parCondicoes(0)
            For Each condicao In condicoes
                ReDim Preserve parCondicoes(VB6ArrayMethods.UBound6(parCondicoes, 1) + 1)
                parCondicoes(VB6ArrayMethods.UBound6(parCondicoes, 1)) = New clsCondicao
                ' The Inicio text is stored in the Condicao property; VerificaCondicoesIguais does
                ' not compare it.
                parCondicoes(VB6ArrayMethods.UBound6(parCondicoes, 1)).Condicao = condicao.SelectSingleNode("Inicio").InnerText
                parCondicoes(VB6ArrayMethods.UBound6(parCondicoes, 1)).Abre = condicao.SelectSingleNode("Abre").InnerText
                parCondicoes(VB6ArrayMethods.UBound6(parCondicoes, 1)).Campo = condicao.SelectSingleNode("Campo").InnerText
                parCondicoes(VB6ArrayMethods.UBound6(parCondicoes, 1)).Operador = condicao.SelectSingleNode("Operador").InnerText
                parCondicoes(VB6ArrayMethods.UBound6(parCondicoes, 1)).Valor = condicao.SelectSingleNode("Valor").InnerText
                parCondicoes(VB6ArrayMethods.UBound6(parCondicoes, 1)).Fecha = condicao.SelectSingleNode("Fecha").InnerText
            Next
        End If
    End Sub

    ''' <summary>
    ''' Writes one record as child elements, choosing the columns by the parent element's name:
    ''' "Regra" or "Chamada". Any other name returns False. The element names must stay in step with
    ''' what ImportaRegra and ImportaChamada read back, and the columns with
    ''' zzzRetornaInstrucaoSQLItem.
    ''' </summary>
    Private Function zzzCriaCamposXml(parXML As clsXML, parElementoPai As System.Xml.XmlNode, parRecordset As DAORecordset) As Boolean
        Dim tabela As String

        ' --- CRIA OS CAMPOS DO XML
        tabela = parElementoPai.Name

        Select Case tabela
            Case "Regra"
                parXML.CriaElemento("Codigo", parRecordset("cdRegra").Value, parElementoPai)
                parXML.CriaElemento("Chamada", parRecordset("nmChamada").Value, parElementoPai)
                parXML.CriaElemento("Grupo", parRecordset("nmGrupo").Value, parElementoPai)
                parXML.CriaElemento("Nome", parRecordset("nmRegra").Value, parElementoPai)
                parXML.CriaElemento("Tipo", parRecordset("tpRegra").Value, parElementoPai)
                parXML.CriaElemento("Ativa", parRecordset("inAtiva").Value, parElementoPai)
                parXML.CriaElemento("Fixa", parRecordset("inFixa").Value, parElementoPai)
                parXML.CriaElemento("Servico", parRecordset("nmServico").Value, parElementoPai)
                parXML.CriaElemento("Comando", parRecordset("nmComando").Value, parElementoPai)
                ' dsXml and dsVbs go out still compressed, as stored.
                parXML.CriaElemento("XML", parRecordset("dsXml").Value, parElementoPai)
                parXML.CriaElemento("VBS", parRecordset("dsVbs").Value, parElementoPai)

            Case "Chamada"
                parXML.CriaElemento("Nome", parRecordset("nmChamada").Value, parElementoPai)
                parXML.CriaElemento("Grupo", parRecordset("nmGrupo").Value, parElementoPai)
                parXML.CriaElemento("Servico", parRecordset("nmServico").Value, parElementoPai)
                parXML.CriaElemento("Comando", parRecordset("nmComando").Value, parElementoPai)
                parXML.CriaElemento("Versao", parRecordset("nrVersao").Value, parElementoPai)
                parXML.CriaElemento("Minimo", parRecordset("vlMinimo").Value, parElementoPai)
                parXML.CriaElemento("Maximo", parRecordset("vlMaximo").Value, parElementoPai)
                ' Versao is exported, but ImportaChamada does not read it, because GravaChamada
                ' sets the version itself.
                parXML.CriaElemento("Prioridade", parRecordset("nrPrioridade").Value, parElementoPai)

            Case Else
                Return False
        End Select
        Return True

    End Function

    ''' <summary>
    ''' Creates a COM object from a ProgID of the form prefix + name + "." + name + type. The first
    ''' prefix is tried with errors suppressed, so a failure just leaves the object as Nothing. Only
    ''' then is the second prefix tried with error handling restored, so a failure there raises. For
    ''' service Fiscal and type Integracao, the class part is Fiscal.FiscalIntegracao.
    ''' </summary>
    Private Function zzzCriaObjeto(parNome As String, parTipo As String) As Object
        Dim progID As String = ""
        Dim objeto As Object = Nothing

        ' -- TENTA CARREGAR O OBJETO EXECUTOR
        On Error Resume Next
        progID = "Torravo" & parNome & "." & parNome & parTipo
        objeto = VB6Methods.CreateObject6(progID, "")

        ' -- ENCONTROU?
        If objeto Is Nothing Then
            On Error GoTo 0
            progID = "Jalbenia" & parNome & "." & parNome & parTipo
            objeto = VB6Methods.CreateObject6(progID, "")
        End If

        Return objeto

    End Function

    Private Function zzzExcluiRegistro(parTabela As String, parNome As String) As Boolean
        Dim sql As String

        sql = ""

        ' -- VERIFICA SE O REGISTRO NAO POSSUI VINCULOS ANTES DA EXCLUSAO
        If StrComp(parTabela, "COMANDO", vbTextCompare) = 0 Then
            ' Commands live in MR_Comando and are linked through MR_ComandoArgumento, so both
            ' names are passed explicitly. Other tables use the default link table
            ' ChamadaArgumento with cd/nm columns named after the table.
            If Not zzzVerificaIntegridadeRelacional("MR_" & parTabela, parNome, parTabela, "MR_ComandoArgumento") Then
                Return False
            End If
        Else
            If Not zzzVerificaIntegridadeRelacional(parTabela, parNome) Then
                Return False
            End If
        End If

        ' --- MONTA A INSTRUCAO SQL
        sql = "DELETE FROM " & zzzRetornaNomeTabela(parTabela)
        ' The key column is "nm" plus the logical name, so ExcluiChamada("X") deletes from Chamada
        ' where nmChamada = 'X'.
        sql = sql & " WHERE nm" & parTabela & "= '" & supDuplicaApostrofo(parNome) & "'"

        ' --- DELETA OS REGISTROS
        Return supExecutaSQL(sql, 512, glfBancoDados)

    End Function

    ''' <summary>
    ''' Runs every rule of a call against the input data. The flow is: check signatures when the
    ''' call changed, load the minimum and maximum counts, select the rules, flatten parDados into a
    ''' dictionary, and run each rule's script. Each rule whose script returns assignments has its
    ''' results merged into one container, which is sent to the rule's integration command, unless
    ''' in test mode. It fails when more than the maximum or fewer than the minimum rules apply.
    ''' Errors are returned as False.
    ''' </summary>
    Private Function zzzExecuta(parChamada As String, parVersao As Short, parDados As clsContainer, parRetorno As clsContainer, parTipo As Short, parTeste As Boolean) As Boolean
        Dim regras As clsContainer
        Dim regra As Object = Nothing
        Dim dicionario As Object = Nothing
        Dim chaves As Object = Nothing
        Dim nmRegra As String = ""
        Dim regraId As String = ""
        Dim minimo, maximo As Integer
        Dim contaMotor As Integer     'ARMAZENA A QUANTIDADE DE REGRAS EXECUTADAS.
        Dim motor_vbs As String = ""
        Dim campos As clsContainer
        Dim protocolo As String = ""
        Dim linha As Short

        Try
            Call zzzLimpaErro()

            ' -- VALIDA A INTEGRIDADE GERAL QUANDO A CHAMADA MUDA
            If glfChamadaAnterior <> parChamada Then

                ' --- EXECUTA A VALIDACAO DA INTEGRIDADE GERAL
                If Not zzzValidaIntegridadeGeral() Then
                    ' The general check runs on the first execution (the previous call starts as
                    ' "") and whenever the call name changes.
                    zzzMontaErro("A integridade geral da chamada é inválida.")
                    Return False
                End If
            End If

            ' --- OBTEM OS NUMEROS DE MINIMO E MAXIMO DA CHAMADA
            If Not zzzObtemNumeroExecucoes(parChamada, minimo, maximo) Then
                ' A call missing from the Chamada table still runs, with minimum 0 and maximum
                ' 999999999.
                Return False
            End If

            ' --- OBTEM AS REGRAS DO BANCO
            regras = funSelecionaRegras(glfBancoDados, parChamada, parTipo)
            ' funSelecionaRegras returns Nothing when the rules cannot be selected, which stops
            ' the run without a result.
            If regras Is Nothing Then
                Return False
            End If

            ' Each field of parDados is stored in the dictionary under its name. With several
            ' records, later records overwrite earlier values of the same field, so the last
            ' record's values are the ones the scripts see.
            dicionario = funCriaDictionary()

            ' --- MONTA O DICIONARIO COM OS CAMPOS DE ORIGEM
            campos = New clsContainer

            parDados.MoveFirst()
            While Not parDados.EOF
                For linha = 1 To parDados.FieldCount
                    If parDados(linha).DataType = enuContainerDataType.enuObject Then
                        dicionario(parDados(linha).Name) = parDados(linha).Value
                    Else
                        dicionario(parDados(linha).Name) = parDados(linha).Value
                    End If

                Next
                parDados.MoveNext()
            End While

            ' --- VOLTA AO PRIMEIRO REGISTRO
            parDados.MoveFirst()


            ' One GUID per run; every integration in this run receives the same protocol value.
            protocolo = supGeraGUID()

            ' --- PERCORRE TODAS AS REGRAS
            While Not regras.EOF

                regraId = regras.FieldByName("cdRegra").AsString

                ' Each rule's signature is checked under the same condition as the general one, so
                ' repeated runs of one call skip these checks; the cache can also skip them.
                If glfChamadaAnterior <> parChamada Then
                    If Not zzzValidaIntegridadeRegra(regraId) Then
                        zzzMontaErro("A integridade da regra é inválida.")
                        Return False
                    End If
                End If

                ' --- MONTA O SCRIPT DA REGRA
                motor_vbs = funMontaScript(regras.FieldByName("dsVbs").AsString)

                ' --- CONFIGURA O SCRIPT
                With glfScript.Objeto
                    ' --- LIMPA O CONTROLE DE SCRIPT
                    .Reset()

                    ' --- INFORMA QUAL E O OBJETO RESPONSAVEL
                    .AddObject("MotorRegras", Me)

                    ' --- ADICIONA O CODIGO
                    .AddCode(motor_vbs)


                    ' --- EXECUTA A FUNCAO
                    regra = .CodeObject.Executa(dicionario)

                End With


                ' The result comes from the script's Executa function, called on the code loaded
                ' just before into the ScriptControl. Reset clears the previous rule's code, so
                ' the engine object is added again for every rule under the name MotorRegras. A
                ' result with Count 0 means the rule assigned nothing and is treated as not
                ' applied.
                If regra.Count <> 0 Then    ' -- VERIFICA SE A REGRA FOI APLICADA

                    ' contaMotor counts only applied rules. nmRegra keeps their names for the
                    ' error message below.
                    contaMotor = contaMotor + 1
                    nmRegra = nmRegra & regras.FieldByName("nmRegra").AsString & vbCrLf  ' -- GUARDA O NOME DA REGRA APLICADA.

                    ' -- CONTROLE DE MAXIMO DE REGRAS EXECUTADAS
                    If contaMotor > maximo Then
                        ' The limit is checked after counting, so with a maximum of 2 the third
                        ' applied rule fails the run. In non-test mode, the first two rules'
                        ' integrations have already been executed.
                        zzzMontaErro("Número máximo de regras a ser executadas (" & maximo & ") excedido." &
                                   vbCrLf & "Regra(s) executadas(s):" & vbCrLf & nmRegra)
                        Return False
                    End If

                    '--- IMPLEMENTA OS NOVOS CAMPOS
                    If Not campos.FieldExists("Comando") Then

                        ' -- ADICIONA OS NOVOS CAMPOS
                        campos.AddField("Comando", enuContainerDataType.enuString)
                        ' The container's layout is built once, from the first applied rule. It
                        ' has the fixed fields Comando, Versao, Regra and Protocolo, then the
                        ' input fields, then the keys that rule returned. Later rules write into
                        ' this same layout.
                        campos.AddField("Versao", enuContainerDataType.enuLong)
                        campos.AddField("Regra", enuContainerDataType.enuString)
                        ' --- ADICIONA O CAMPO DE PROTOCOLO
                        campos.AddField(CAMPO_PROTOCOLO, enuContainerDataType.enuString)

                        ' -- CARREGA OS CAMPOS DO CONTAINER DE DADOS
                        campos.LoadFieldsFromContainer(parDados)

                        ' -- CARREGA AS CHAVES RETORNADAS PELA REGRA
                        chaves = regra.Keys

                        ' -- ADICIONA OS CAMPOS DA REGRA
                        For linha = VB6ArrayMethods.LBound6(chaves, 1) To VB6ArrayMethods.UBound6(chaves, 1)
                            ' Result keys are added as string fields, matching
                            ' zzzInsereParametros, which writes every value through AsString.
                            campos.AddField(chaves(linha), enuContainerDataType.enuString)
                        Next
                        ' The single record is inserted once. Comando, Versao and Protocolo are
                        ' written only here, so Comando keeps the first applied rule's command,
                        ' while each integration call below is given the current rule's own
                        ' command.
                        campos.Insert()
                        campos.FieldByName("Comando").AsString = regras.FieldByName("nmComando").AsString
                        campos.FieldByName("Versao").AsInteger = parVersao
                        campos.FieldByName(CAMPO_PROTOCOLO).AsString = protocolo
                    End If

                    ' --- SALVA A REGRA APLICADA
                    campos.FieldByName("Regra").AsString = regraId

                    ' --- CARREGA OS CAMPOS PARA FAZER A INTEGRACAO
                    campos.LoadRecordFromContainer(parDados)

                    ' --- ATUALIZA OS DADOS COM OS PARAMETROS DA REGRA
                    If Not zzzInsereParametros(regra, campos) Then
                        zzzMontaErro("Erro ao inserir os parâmetros.")
                        Return False
                    End If

                    ' --- GARANTE UM REGISTRO NO RETORNO
                    If parRetorno.Count = 0 Then    ' -- SE NAO EXISTE REGISTROS
                        ' The integration gets an existing record in the return container to write
                        ' into.
                        parRetorno.Insert()            '-- INSERE
                    End If

                    ' --- EXECUTA A INTEGRACAO
                    If Not parTeste Then
                        ' Outside test mode, each applied rule is integrated at once, before the
                        ' next rule runs.
                        If Not zzzExecutaIntegracaoContainer(regras.FieldByName("nmComando").AsString, protocolo, campos, parRetorno) Then
                            Return False
                        End If
                    End If

                End If

                ' Releases the script's result before the next rule resets the control.
                regra = Nothing

                ' --- PROXIMO REGISTRO
                regras.MoveNext()
            End While

            ' --- RETORNA OS DADOS MODIFICADOS
            If parTeste And Not campos Is Nothing Then
                ' campos is always created before the loop, so in test mode the container is
                ' copied even when no rule applied, giving an empty result.
                parRetorno.LoadFromContainer(campos, "", False)
            End If

            ' The minimum is checked only after all rules ran. With a minimum of 1 and no rule
            ' applied, the run fails, and glfChamadaAnterior keeps its old value.
            If contaMotor < minimo Then    ' -- CONTROLE DE NUMERO MINIMO DE REGRAS EXECUTADAS.
                zzzMontaErro("Número de regras executadas menor do que o limite mínimo (" & minimo & ").")
                Return False
            End If

            ' Only a fully successful run records the call, so later runs of the same call skip
            ' the signature checks.
            glfChamadaAnterior = parChamada
            zzzExecuta = True

        Catch ex As Exception
            Call zzzAtribuiErro(Err)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Sends one rule's data through ExecutaDireto. A failure is reported with a generic message
    ''' replacing whatever ExecutaDireto recorded. The protocol field is added to the return
    ''' container only if the integration did not create it (FieldIndex 0 means absent), so an
    ''' existing value is never overwritten.
    ''' </summary>
    Private Function zzzExecutaIntegracaoContainer(parComando As String, parProtocolo As String, parContainerDados As clsContainer, parContainerRetorno As clsContainer) As Boolean
        ' --- EXECUTA A FUNCAO DE INTEGRACAO
        Try
            If Not ExecutaDireto(parComando, parContainerDados, parContainerRetorno) Then
                zzzMontaErro("Não foi possível executar a integração.")
                Return False
            End If
            ' -- TEM O CAMPO PROTOCOLO?
            If parContainerRetorno.FieldIndex(CAMPO_PROTOCOLO) = 0 Then
                ' -- CRIA E PREENCHE O CAMPO
                parContainerRetorno.AddField(CAMPO_PROTOCOLO, enuContainerDataType.enuString)
                parContainerRetorno.FieldByName(CAMPO_PROTOCOLO).AsString = parProtocolo
            End If
            Return True
        Catch ex As Exception
            Call zzzAtribuiErro(Err)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Looks up each listed call by name and exports it under a Chamadas element.
    ''' </summary>
    Private Function zzzExportaChamadasEspecificas(parXML As clsXML, parChamadas As Object) As Boolean
        Return zzzExportaItensEspecificos(parXML, parChamadas, "Chamada")
    End Function

    ''' <summary>
    ''' Exports the listed items under one parent element named after the table plus "s", for
    ''' example Regras. Each array element, from index 0 to UBound, is looked up with its own WHERE
    ''' clause, and names that are not found are skipped silently. When none of them is found, it
    ''' reports an empty array and returns False.
    ''' </summary>
    Private Function zzzExportaItensEspecificos(parXML As clsXML, parItens As Object, parTabela As String) As Boolean
        Dim conteudo As DAORecordset
        Dim where As String = ""
        Dim linha As Short
        Dim TemItem As Boolean
        Dim item, tabela As System.Xml.XmlElement
        Dim instrucaoSQL As String

        ' --- MONTA A STRING DA INSTRUCAO SQL
        instrucaoSQL = zzzRetornaInstrucaoSQLItem(parTabela)

        ' --- CRIA O ELEMENTO PAI DO DOCUMENTO XML
        tabela = parXML.CriaElemento(parTabela & "s", Nothing, Nothing)

        ' --- PERCORRE CADA ITEM DO ARRAY
        For linha = 0 To VB6ArrayMethods.UBound6(parItens, 1)

            ' --- RETORNA O WHERE DA INSTRUCAO SQL
            where = zzzRetornaClausulaWhere(parTabela, CStr(parItens(linha)))

            ' --- CONSULTA O ITEM NO BANCO
            If Not supConsultaSQL(instrucaoSQL & where, 512, glfBancoDados, conteudo) Then
                Return False
            End If

            ' --- ENCONTROU O ITEM?
            If Not conteudo.EOF Then
                TemItem = True
                ' Only the first matching record of each lookup is written.
                item = parXML.CriaElemento(parTabela, Nothing, tabela)

                ' -- PREENCHE OS DADOS DO ITEM
                If Not zzzCriaCamposXml(parXML, item, conteudo) Then
                    conteudo.Close()
                    Return False
                End If
            End If
            conteudo.Close()

        Next linha

        ' --- SE NAO TIVER ITENS, RETORNA UM ERRO
        If Not TemItem Then
            zzzMontaErro("O array está vazio.")
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Looks up each listed rule by code and exports it under a Regras element.
    ''' </summary>
    Private Function zzzExportaRegrasEspecificas(parXML As clsXML, parRegras As Object) As Boolean
        Return zzzExportaItensEspecificos(parXML, parRegras, "Regra")
    End Function

    Private Function zzzExportaTodasChamadas(parXML As clsXML) As Boolean
        Return zzzExportaTodosItens(parXML, "Chamada")
    End Function

    Private Function zzzExportaTodasRegras(parXML As clsXML) As Boolean
        Return zzzExportaTodosItens(parXML, "Regra")
    End Function

    ''' <summary>
    ''' Exports every row of the table under a single parent element. It returns False when the
    ''' table is empty, without setting an error message, so ExportaChamada and ExportaRegra then
    ''' fail with cleared error properties.
    ''' </summary>
    Private Function zzzExportaTodosItens(parXML As clsXML, parNomeTabela As String) As Boolean
        Dim conteudo As DAORecordset
        Dim TemItem As Boolean
        Dim item, regras As System.Xml.XmlElement
        Dim instrucaoSQL As String

        ' --- MONTA A STRING DA INSTRUCAO SQL
        instrucaoSQL = zzzRetornaInstrucaoSQLItem(parNomeTabela)

        ' --- CRIA O ELEMENTO PAI
        regras = parXML.CriaElemento(parNomeTabela & "s", Nothing, Nothing)


        ' --- CONSULTA OS ITENS NO BANCO
        If Not supConsultaSQL(instrucaoSQL, 512, glfBancoDados, conteudo) Then
            Return False
        End If

        '--- PERCORRE TODOS OS REGISTROS
        While Not conteudo.EOF
            ' --- ACHOU O ITEM
            TemItem = True
            item = parXML.CriaElemento(parNomeTabela, Nothing, regras)

            ' -- PREENCHE OS DADOS DO ITEM
            If Not zzzCriaCamposXml(parXML, item, conteudo) Then
                Return False
            End If

            conteudo.MoveNext()

        End While

        conteudo.Close()

        ' --- LIBERA MEMORIA
        regras = Nothing
        item = Nothing

        Return TemItem
    End Function

    ''' <summary>
    ''' Every date used in a signature goes through this one format, so stored and recomputed
    ''' signatures only agree if this pattern stays the same. In a .NET custom format, "/" is
    ''' replaced by the current culture's date separator.
    ''' </summary>
    Private Function zzzFormataData(parData As Date) As String
        Return parData.ToString("MM/dd/yyyy HH:mm:ss")
    End Function

    ''' <summary>
    ''' Writes a signature into dsIntegridade of the row whose nm column matches. The logical name
    ''' "Comando" is mapped to the MR_Comando table, while the column name is still built from the
    ''' logical name.
    ''' </summary>
    Private Function zzzGravaIntegridade(parTabela As String, parValorCampo As String, parIntegridade As String) As Boolean
        Dim sql As String

        ' --- MONTA A INSTRUCAO SQL
        sql = "UPDATE " & zzzRetornaNomeTabela(parTabela)
        sql = sql & " SET dsIntegridade = '" & parIntegridade & "'"
        sql = sql & " WHERE nm" & parTabela & " = '" & supDuplicaApostrofo(parValorCampo) & "'"

        ' --- GRAVA A INTEGRIDADE
        Return supExecutaSQL(sql, 512, glfBancoDados)
    End Function

    Private Function zzzGravaIntegridadeArgumento(parArgumento As String) As Boolean
        Dim integridade As String

        ' -- GRAVA A INTEGRIDADE
        integridade = zzzRetornaIntegridadeArgumento(parArgumento)
        Return zzzGravaIntegridade("Argumento", parArgumento, integridade)
    End Function

    ''' <summary>
    ''' ChamadaArgumento has no name column, so its signature is written here by the pair of codes
    ''' instead of through zzzGravaIntegridade.
    ''' </summary>
    Private Function zzzGravaIntegridadeChamadaArgumento(parChamada As Integer, parArgumento As Integer) As Boolean
        Dim sql As String
        Dim integridade As String

        ' --- GRAVA A INTEGRIDADE
        sql = "UPDATE ChamadaArgumento"

        integridade = zzzRetornaIntegridadeChamadaArgumento(parChamada, parArgumento)
        Return supExecutaSQL(sql & " SET dsIntegridade = '" & integridade & "'" &
                           " WHERE cdChamada = " & parChamada &
                           " AND cdArgumento = " & parArgumento, 512, glfBancoDados)

    End Function

    ''' <summary>
    ''' The command's signature covers only its code, its name and the table's creation date.
    ''' </summary>
    Private Function zzzGravaIntegridadeComando(parComando As String) As Boolean
        Dim integridade As String


        integridade = zzzRetornaIntegridadeComando(parComando)
        Return zzzGravaIntegridade("Comando", parComando, integridade)

    End Function

    ''' <summary>
    ''' Recomputes and stores the signature of one command argument. The signature is computed
    ''' before the command code is checked; an unknown command (code 0) stops before any update.
    ''' </summary>
    Private Function zzzGravaIntegridadeComandoArgumento(parArgumento As String, parComando As String) As Boolean
        Dim comando As Short
        Dim integridade As String

        ' --- ATUALIZA A INTEGRIDADE
        integridade = zzzRetornaIntegridadeComandoArgumento(parArgumento, parComando)

        ' -- DETERMINA O CODIGO DO COMANDO
        comando = CType(zzzRetornaCodigoComando(parComando), Short)

        If comando <= 0 Then
            Return False
        End If

        Return supExecutaSQL("UPDATE MR_ComandoArgumento" &
                           " SET dsIntegridade = '" & integridade & "'" &
                           " WHERE nmArgumento = '" & supDuplicaApostrofo(parArgumento) & "'" &
                           " AND cdComando = " & comando, 512, glfBancoDados)

    End Function

    ''' <summary>
    ''' Copies every key of the rule's result dictionary into the data. A ContratoXml receives them
    ''' through Adiciona, and any other object is treated as a container whose matching field
    ''' receives the value as text. All access is late bound, so the target must have a field for
    ''' each key.
    ''' </summary>
    Private Function zzzInsereParametros(parDicionario As Object, parDados As Object) As Boolean
        Dim campos As Object
        Dim linha As Short
        Dim nome As String = ""

        ' --- OBTEM TODOS OS CAMPOS DO DICIONARIO
        campos = parDicionario.Keys

        ' --- LOOP NO DICIONARIO
        For linha = VB6ArrayMethods.LBound6(campos, 1) To VB6ArrayMethods.UBound6(campos, 1)
            ' The Keys array is read with its own bounds, so it works whatever lower bound the
            ' dictionary returns.
            nome = campos(linha)

            ' VERIFICA SE OS DADOS SAO UM CONTRATO XML
            If TypeOf parDados Is ContratoXml Then
                parDados.Adiciona(nome, parDicionario.Item(nome))
            Else
                ' TRATA COMO UM CONTAINER
                parDados.FieldByName(nome).AsString = parDicionario.Item(nome)
            End If
        Next

        Return True
    End Function

    '***********************************************************************************************************
    '* FUNCAO ZZZINTEGRIDADEGERAL
    '* GRAVA OU VALIDA A INTEGRIDADE GERAL DE TODAS AS REGRAS, TRATANDO ASSIM QUALQUER ALTERACAO NAS
    '* REGRAS.
    '* RETORNO:
    '*        TIPO: BOOLEAN
    '*     FORMATO: TRUE OU FALSE
    '***********************************************************************************************************
    Private Function zzzIntegridadeGeral(parApenasValida As Boolean) As Boolean
        ' The signature is MD5 over the text of the rule count, the write time and the Regra
        ' table's creation date. When writing, the live count and the current time are used and
        ' stored beside the signature. When validating, the text is rebuilt from the stored
        ' qtRegras and dtGravacao plus the creation date, and compared with the stored signature.
        Dim rsBD As DAORecordset
        Dim sql As String
        Dim integridade As String = ""
        Dim registros As String = ""
        Dim dataCriacao As String = ""
        Dim auxQuantidadeRegra As Integer
        Dim seguranca As clsSeguranca

        ' clsSeguranca produces the MD5 text that is stored in and compared with dsIntegridade.
        seguranca = New clsSeguranca

        ' --- CONSULTA A QUANTIDADE DE REGRAS
        sql = "SELECT COUNT(1) AS qtRegras FROM Regra"
        If Not supConsultaSQL(sql, 512, glfBancoDados, rsBD) Then
            Return False
        End If

        ' COUNT returns one row, even on an empty table; the EOF guard only covers an unexpected
        ' empty result.
        If rsBD.EOF Then
            rsBD.Close()
            Return False
        End If

        auxQuantidadeRegra = rsBD("qtRegras").Value
        rsBD.Close()

        ' --- DATA DA GRAVACAO
        registros = zzzFormataData(Now())

        ' --- OBTEM A DATA DE CRIACAO DA TABELA Regra
        dataCriacao = zzzObtemDataCriacaoTabela("Regra")

        sql = "SELECT *"
        sql = sql & " FROM RegraIntegridade"

        If Not supConsultaSQL(sql, 512, glfBancoDados, rsBD) Then
            Return False
        End If

        ' --- CASO NAO EXISTA, CRIA A INTEGRIDADE. CASO JA EXISTA, VALIDA OU ATUALIZA
        If rsBD.EOF Then
            ' With no signature row, validation fails, so zzzExecuta refuses every call until a
            ' write such as GravaIntegridadeGeral creates the row.
            rsBD.Close()
            If parApenasValida Then
                Return False
            End If

            ' -- COMO NAO EXISTE DADOS DE INTEGRIDADE, ENTAO CRIA UMA ASSINATURA NOVA
            integridade = seguranca.AssinaturaMD5EmString(CStr(auxQuantidadeRegra) & registros & dataCriacao)

            ' The first write inserts the row that later writes update.
            sql = "INSERT INTO RegraIntegridade (qtRegras, dtGravacao, dsIntegridade) VALUES ("
            sql = sql & auxQuantidadeRegra
            sql = sql & ", '" & registros & "'"
            sql = sql & ", '" & integridade & "'"
            sql = sql & ")"
        Else
            ' SELECT * reads the first row of RegraIntegridade, so the check relies on that table
            ' holding a single signature row.
            If parApenasValida Then
                ' --- MONTA A ASSINATURA PARA FAZER A VERIFICACAO
                integridade = rsBD("qtRegras").Value & zzzFormataData(rsBD("dtGravacao").Value) & zzzObtemDataCriacaoTabela("Regra")
                ' The stored dtGravacao is read back as a date and reformatted. This matches only
                ' if the database returns the same moment that was written as month-first text, to
                ' the second.
                integridade = seguranca.AssinaturaMD5EmString(integridade)

                ' -- COMPARA COM A ASSINATURA GRAVADA
                Dim retorno As Boolean = rsBD("dsIntegridade").Value = integridade
                rsBD.Close()
                Return retorno

            Else
                rsBD.Close()
                ' -- COMO EXISTE DADOS DE INTEGRIDADE ENTAO ATUALIZA A ASSINATURA
                integridade = seguranca.AssinaturaMD5EmString(CStr(auxQuantidadeRegra) & registros & dataCriacao)

                ' The UPDATE has no WHERE clause, so every row of RegraIntegridade receives the
                ' new signature.
                sql = "UPDATE RegraIntegridade SET"
                sql = sql & " qtRegras = " & auxQuantidadeRegra
                sql = sql & ", dtGravacao = '" & registros & "'"
                sql = sql & ", dsIntegridade = '" & integridade & "'"
            End If
        End If

        ' -- RETORNA ESTADO DA GRAVACAO
        Return supExecutaSQL(sql, 512, glfBancoDados)

    End Function

    '***********************************************************************************************************
    '* FUNCAO ZZZINTEGRIDADEREGRA
    '* GRAVA OU VALIDA A INTEGRIDADE E A ASSINATURA DE UMA REGRA.
    '* PARAMETROS
    '*         ENTRADA:
    '*           PARREGRA: STRING ** CODIGO DA REGRA **
    '* RETORNO:
    '*        TIPO: BOOLEAN
    '*     FORMATO: TRUE OU FALSE
    '***********************************************************************************************************
    Private Function zzzIntegridadeRegra(parRegra As String, parApenasValida As Boolean) As Boolean
        ' The signature is MD5 over the rule code, call, group, name, type, active and fixed
        ' flags, version, both compressed bodies, the formatted write time, and the Regra table's
        ' creation date. Changing any of these, even just toggling inAtiva, without calling
        ' GravaIntegridadeRegra makes validation fail. A missing rule returns False in both modes.
        Dim Sql As String
        Dim integridade As String = ""
        Dim integridadeAtual As String = ""
        Dim consulta As DAORecordset
        Dim montaString As clsMontaString
        Dim seguranca As clsSeguranca

        seguranca = New clsSeguranca
        Sql = ""

        ' --- OBTEM A REGRA
        Sql = "SELECT * FROM Regra WHERE cdRegra = '" & supDuplicaApostrofo(parRegra) & "'"
        If Not supConsultaSQL(Sql, 512, glfBancoDados, consulta) Then
            Return False
        End If

        If consulta.EOF Then
            consulta.Close()
            Return False
        End If

        ' The stored signature is read before the new one is computed, so validation compares the
        ' old value with a fresh computation over the same row.
        If parApenasValida Then
            integridadeAtual = consulta("dsIntegridade").Value & ""
        End If

        ' -- MONTA A STRING DE ASSINATURA
        montaString = New clsMontaString

        ' Values are joined with an empty separator, so the order of these additions is part of
        ' the signature; reordering them invalidates every stored signature.
        montaString.Adiciona(parRegra, "")
        montaString.Adiciona(consulta("nmChamada").Value, "")
        montaString.Adiciona(consulta("nmGrupo").Value, "")
        montaString.Adiciona(consulta("nmRegra").Value, "")
        montaString.Adiciona(consulta("tpRegra").Value, "")
        montaString.Adiciona(consulta("inAtiva").Value, "")
        montaString.Adiciona(consulta("inFixa").Value, "")
        montaString.Adiciona(consulta("nrVersao").Value, "")
        montaString.Adiciona(consulta("dsXml").Value, "")
        montaString.Adiciona(consulta("dsVbs").Value, "")
        montaString.Adiciona(zzzFormataData(consulta("dtGravacao").Value), "")
        montaString.Adiciona(zzzObtemDataCriacaoTabela("Regra"), "")

        integridade = seguranca.AssinaturaMD5EmString(montaString.Texto)
        montaString = Nothing

        consulta.Close()

        ' -- VERIFICA SE A REGRA FOI ALTERADA
        If parApenasValida Then
            ' In validation mode nothing is written; the result is just the comparison.
            Return integridade = integridadeAtual
        End If

        ' -- ATUALIZA A ASSINATURA
        Sql = "UPDATE Regra SET dsIntegridade = '" & integridade & "'" &
            " WHERE cdRegra = '" & supDuplicaApostrofo(parRegra) & "'"

        Return supExecutaSQL(Sql, 512, glfBancoDados)
    End Function

    ''' <summary>
    ''' Most public methods call this first, so NumeroErro and DescricaoErro describe only the
    ''' latest call.
    ''' </summary>
    Private Sub zzzLimpaErro()
        NumeroErro = 0
        DescricaoErro = ""

    End Sub

    ''' <summary>
    ''' Every error raised by the class itself uses the same fixed number; only DescricaoErro tells
    ''' these errors apart.
    ''' </summary>
    Private Sub zzzMontaErro(parDescricao As String)
        NumeroErro = -2147221504
        DescricaoErro = parDescricao
    End Sub

    Private Function zzzMontaInsertChamada(ParamArray parParametros As Object()) As String
        ' New calls always start at version 1, and the maximum is normalised again here, which is
        ' harmless because ValidaValorMaximo returns an already valid value unchanged.
        Return "INSERT INTO Chamada (cdChamada, nmChamada, nmGrupo, nmServico, nmComando, nrVersao, vlMinimo, vlMaximo, nrPrioridade) VALUES (" & parParametros(0) &
        ", '" & supDuplicaApostrofo(parParametros(1)) & "'" &
        ", '" & supDuplicaApostrofo(parParametros(2)) & "'" &
        ", '" & supDuplicaApostrofo(parParametros(3)) & "'" &
        ", '" & supDuplicaApostrofo(parParametros(4)) & "'" &
        ", 1" &
        ", " & parParametros(5) &
        ", " & ValidaValorMaximo(CType(parParametros(6), Integer)) &
        ", " & parParametros(7) & ")"
    End Function


    ''' <summary>
    ''' Index 0 is the call name, used only in the WHERE clause; the call's code and version are
    ''' left unchanged by this UPDATE.
    ''' </summary>
    Private Function zzzMontaUpdateChamada(ParamArray parParametros As Object()) As String
        Return "UPDATE Chamada SET" &
        " nmGrupo = '" & supDuplicaApostrofo(parParametros(1)) & "'" &
        ", nmServico = '" & supDuplicaApostrofo(parParametros(2)) & "'" &
        ", nmComando = '" & supDuplicaApostrofo(parParametros(3)) & "'" &
        ", vlMinimo = " & parParametros(4) &
        ", vlMaximo = " & ValidaValorMaximo(CType(parParametros(5), Integer)) &
        ", nrPrioridade = " & parParametros(6) &
        " WHERE nmChamada = '" & supDuplicaApostrofo(parParametros(0)) & "'"

    End Function

    '***********************************************************************************************************
    '* FUNCAO ZZZOBTEMDATACRIACAOTABELA
    '* RETORNA A DATA DE CRIACAO DE UMA TABELA, USANDO UM CACHE
    '* PARAMETROS
    '*         ENTRADA:
    '*           PARTABELA: STRING ** NOME DA TABELA **
    '* RETORNO:
    '*        TIPO: STRING
    '*     FORMATO: DATA FORMATADA EM MM/DD/YYYY HH:MM:SS
    '***********************************************************************************************************
    Private Function zzzObtemDataCriacaoTabela(parTabela As String) As String
        ' Reads the table's creation date from sysobjects the first time it is needed and caches
        ' the formatted text. When the table is not found, the current time is used and cached, so
        ' signatures that include it match only within the same engine instance. An empty cached
        ' value triggers another lookup.
        Dim data As Date
        Dim resultado As String = ""

        ' --- CRIA O CACHE
        If glfCacheDataTabela Is Nothing Then
            glfCacheDataTabela = New VB6Dictionary
        End If

        ' --- OBTEM A DATA DO CACHE
        resultado = glfCacheDataTabela(parTabela) & ""

        If resultado = "" Then
            data = supValorSQL("SELECT crdate FROM sysobjects WHERE name = '" & parTabela & "'", 512, glfBancoDados, "crdate", Now())
            resultado = zzzFormataData(data)
            glfCacheDataTabela(parTabela) = resultado
        End If

        Return resultado
    End Function

    '***********************************************************************************************************
    '* ZZZOBTEMNUMEROEXECUCOES
    '* OBTEM O NUMERO MINIMO E MAXIMO DE EXECUCOES BASEADO NA CHAMADA.
    '* PARAMETROS
    '*         ENTRADA:
    '*           PARCHAMADA: STRING ** CHAMADA A SER EXECUTADA **
    '*         SAIDA:
    '*           PARMINIMO: INTEGER ** NUMERO MINIMO A SER EXECUTADO **
    '*           PARMAXIMO: INTEGER ** NUMERO MAXIMO DE EXECUCOES **
    '* RETORNO:
    '*        TIPO: BOOLEAN
    '***********************************************************************************************************
    Private Function zzzObtemNumeroExecucoes(parChamada As String, ByRef parMinimo As Integer, ByRef parMaximo As Integer) As Boolean
        ' Reads vlMinimo and vlMaximo of the call, passing the maximum through ValidaValorMaximo.
        ' An unknown call gives minimum 0 and maximum 999999999. A failed query returns False. A
        ' null minimum cannot be converted to Integer, so it ends in the Catch with a generic
        ' message.
        Dim chamada As DAORecordset

        Try
            If Not supConsultaSQL("SELECT vlMinimo, vlMaximo FROM Chamada" &
                                " WHERE nmChamada = '" & supDuplicaApostrofo(parChamada) & "'", 512, glfBancoDados, chamada) Then
                Return False

            End If

            ' -- VERIFICA SE A CHAMADA FOI ENCONTRADA
            If Not chamada.EOF Then
                parMinimo = chamada("vlMinimo").Value
                parMaximo = ValidaValorMaximo(chamada("vlMaximo").Value)
            Else
                parMinimo = 0
                parMaximo = ValidaValorMaximo(-1)
            End If

            chamada.Close()

            Return True

        Catch ex As Exception
            zzzMontaErro("Não foi possível carregar os limites de execução de regras.")

            Return False

        End Try

    End Function


    ''' <summary>
    ''' Returns False when any rule of the call uses the argument as a condition field, compared
    ''' through supTextoIguais. Assignments are not checked. A failed query also returns False.
    ''' Rules with empty or unparsable XML are skipped.
    ''' </summary>
    Private Function zzzPermiteExclusaoArgumento(parChamada As String, parArgumento As String) As Boolean
        Dim regras As DAORecordset
        Dim clXml As System.Xml.XmlDocument
        Dim xmlRegra As String
        Dim condicao As System.Xml.XmlNode
        Dim sql As String

        ' --- VERIFICA SE O ARGUMENTO E USADO NAS CONDICOES DAS REGRAS DA CHAMADA
        sql = "SELECT dsXml FROM Regra WHERE nmChamada = '" & supDuplicaApostrofo(parChamada) & "'"


        ' --- CONSULTA TODAS AS REGRAS
        If Not supConsultaSQL(sql, 512, glfBancoDados, regras) Then
            Return False
        End If


        xmlRegra = ""
        While Not regras.EOF
            xmlRegra = regras("dsXml").Value & ""

            If xmlRegra <> "" Then
                clXml = New System.Xml.XmlDocument

                ' The XML is decompressed first; the early return closes the recordset before
                ' leaving.
                If clXml.TryLoadXml(supDescompactaString64(xmlRegra)) Then
                    For Each condicao In clXml.SelectSingleNode("/Regra/Condicoes").ChildNodes
                        If supTextoIguais(condicao.SelectSingleNode("Campo").InnerText, parArgumento) Then
                            regras.Close()
                            Return False
                        End If
                    Next
                End If
                clXml = Nothing
            End If

            ' --- APONTA PARA O PROXIMO REGISTRO
            regras.MoveNext()
        End While

        regras.Close()

        Return True
    End Function

    ''' <summary>
    ''' Returns the filter for one exported item: rules by code, calls by name. Any other table gets
    ''' "", which selects every row.
    ''' </summary>
    Private Function zzzRetornaClausulaWhere(parTabela As String, parValorCondicao As String) As String
        If StrComp(parTabela, "REGRA", vbTextCompare) = 0 Then
            Return " WHERE cdRegra = '" & supDuplicaApostrofo(parValorCondicao) & "'"
        End If

        If StrComp(parTabela, "CHAMADA", vbTextCompare) = 0 Then
            Return " WHERE nmChamada = '" & supDuplicaApostrofo(parValorCondicao) & "'"
        End If

        Return ""
    End Function

    Private Function zzzRetornaCodigoArgumento(parNome As String) As Integer
        Return zzzRetornaCodigoTabela("Argumento", parNome)
    End Function

    Private Function zzzRetornaCodigoChamada(parNome As String) As Integer
        Return zzzRetornaCodigoTabela("Chamada", parNome)
    End Function

    Private Function zzzRetornaCodigoComando(parNome As String) As Integer
        Return zzzRetornaCodigoTabela("MR_Comando", parNome, "Comando")
    End Function

    ''' <summary>
    ''' Finds a code by name using columns named "cd" and "nm" plus the suffix, which defaults to
    ''' the table name. MR_Comando therefore passes "Comando" to reach cdComando and nmComando. A
    ''' failed query or an unknown name returns 0. The not-found message mentions a command
    ''' whichever table was searched.
    ''' </summary>
    Private Function zzzRetornaCodigoTabela(parTabela As String, parValor As String, Optional parSufixo As String = "") As Integer
        Dim resultado As Integer
        Dim consulta As DAORecordset

        ' --- DETERMINA QUAL O CAMPO
        If parSufixo = "" Then
            parSufixo = parTabela
        End If

        If Not supConsultaSQL("SELECT cd" & parSufixo &
                            " FROM " & parTabela &
                            " WHERE nm" & parSufixo & " = '" & supDuplicaApostrofo(parValor) & "'", 512, glfBancoDados, consulta) Then

            resultado = 0
        Else
            ' -- VERIFICA SE O NOME EXISTE
            If consulta.EOF Then
                consulta.Close()
                zzzMontaErro("Código do comando inválido.")
                resultado = 0
            Else
                resultado = consulta("cd" & parSufixo).Value
                consulta.Close()
            End If
        End If

        Return resultado
    End Function

    ''' <summary>
    ''' The column lists here must include every column that zzzCriaCamposXml reads for the same
    ''' table. Any other table gets "".
    ''' </summary>
    Private Function zzzRetornaInstrucaoSQLItem(parTabela As String) As String
        If StrComp(parTabela, "REGRA", vbTextCompare) = 0 Then
            Return "SELECT cdRegra, nmChamada, nmGrupo, nmRegra, tpRegra, inAtiva, inFixa, nmServico, nmComando, dsXml, dsVbs FROM Regra"
        End If
        If StrComp(parTabela, "CHAMADA", vbTextCompare) = 0 Then
            Return "SELECT nmChamada, nmGrupo, nmServico, nmComando, nrVersao, vlMinimo, vlMaximo, nrPrioridade FROM Chamada"
        End If
        zzzRetornaInstrucaoSQLItem = ""
    End Function

    ''' <summary>
    ''' Signs an argument over its code, name, type, description, consultation flag, group and the
    ''' table's creation date. An unknown argument, or a failed query, gives Nothing, which is then
    ''' written as the stored signature.
    ''' </summary>
    Private Function zzzRetornaIntegridadeArgumento(parArgumento As String) As String
        Dim montaString As clsMontaString
        Dim consulta As DAORecordset
        Dim seguranca As clsSeguranca

        seguranca = New clsSeguranca

        ' -- MONTA A STRING PARA A INTEGRIDADE DO ARGUMENTO
        If supConsultaSQL("SELECT * FROM Argumento WHERE nmArgumento = '" & supDuplicaApostrofo(parArgumento) & "'", 512, glfBancoDados, consulta) Then

            ' -- VERIFICA SE O REGISTRO FOI ENCONTRADO
            If consulta.EOF Then
                consulta.Close()
                Return Nothing
            End If

            ' -- GERA UMA NOVA ASSINATURA
            montaString = New clsMontaString

            ' -- ADICIONA VALOR A STRING.
            montaString.Adiciona(consulta("cdArgumento").Value, "")
            montaString.Adiciona(parArgumento, "")                            ' -- FORÇA A USAR O VALOR ORIGINAL, POIS EXISTE A POSSIBILIDADE DE UM ARGUMENTO TER SIDO ALTERADO.
            montaString.Adiciona(consulta("nmArgumento").Value, "")
            montaString.Adiciona(consulta("tpArgumento").Value, "")
            montaString.Adiciona(consulta("dsArgumento").Value, "")
            montaString.Adiciona(consulta("inConsulta").Value, "")
            montaString.Adiciona(consulta("nmGrupo").Value, "")
            montaString.Adiciona(zzzObtemDataCriacaoTabela("Argumento"), "")

            ' -- RETORNA A ASSINATURA DA STRING
            consulta.Close()
            Return seguranca.AssinaturaMD5EmString(montaString.Texto)

        End If
    End Function

    ''' <summary>
    ''' Signs a call over its code, name, group, service, command, version, limits and the table's
    ''' creation date. nrPrioridade is not part of it. An unknown call or a failed query gives
    ''' Nothing.
    ''' </summary>
    Private Function zzzRetornaIntegridadeChamada(parChamada As String) As String
        Dim montaString As clsMontaString
        Dim consulta As DAORecordset
        Dim seguranca As clsSeguranca

        seguranca = New clsSeguranca

        ' -- MONTA A STRING PARA A INTEGRIDADE DA CHAMADA
        If supConsultaSQL("SELECT * FROM Chamada WHERE nmChamada = '" & supDuplicaApostrofo(parChamada) & "'", 512, glfBancoDados, consulta) Then

            ' -- VERIFICA SE O REGISTRO FOI ENCONTRADO
            If consulta.EOF Then
                consulta.Close()
                Return Nothing
            End If

            ' -- GERA UMA NOVA ASSINATURA
            montaString = New clsMontaString

            ' -- ADICIONA VALOR A STRING.
            montaString.Adiciona(consulta("cdChamada").Value, "")
            montaString.Adiciona(parChamada, "")                             ' -- FORÇA A USAR O VALOR ORIGINAL, POIS EXISTE A POSSIBILIDADE DE UMA CHAMADA TER SIDO ALTERADA.
            montaString.Adiciona(consulta("nmGrupo").Value, "")
            montaString.Adiciona(consulta("nmServico").Value, "")
            montaString.Adiciona(consulta("nmComando").Value, "")
            montaString.Adiciona(consulta("nrVersao").Value, "")
            montaString.Adiciona(consulta("vlMinimo").Value, "")
            montaString.Adiciona(consulta("vlMaximo").Value, "")
            montaString.Adiciona(zzzObtemDataCriacaoTabela("Chamada"), "")

            ' -- RETORNA A ASSINATURA DA STRING
            consulta.Close()
            Return seguranca.AssinaturaMD5EmString(montaString.Texto)

        End If
    End Function

    ''' <summary>
    ''' The link's signature covers only the two codes and the table's creation date. The query only
    ''' confirms that the link exists, returning Nothing when it does not.
    ''' </summary>
    Private Function zzzRetornaIntegridadeChamadaArgumento(parChamada As Integer, parArgumento As Integer) As String
        Dim seguranca As clsSeguranca
        Dim montaString As clsMontaString
        Dim consulta As DAORecordset

        seguranca = New clsSeguranca

        If supConsultaSQL("SELECT cdChamada, cdArgumento FROM ChamadaArgumento" &
                        " WHERE cdChamada = " & parChamada &
                        " AND cdArgumento = " & parArgumento, 512, glfBancoDados, consulta) Then

            ' -- VERIFICA SE O REGISTRO FOI ENCONTRADO
            If consulta.EOF Then
                consulta.Close()
                Return Nothing
            End If

            ' -- GERA UMA NOVA ASSINATURA
            montaString = New clsMontaString

            ' -- ADICIONA VALOR A STRING.
            montaString.Adiciona(parChamada, "")
            montaString.Adiciona(parArgumento, "")

            montaString.Adiciona(zzzObtemDataCriacaoTabela("ChamadaArgumento"), "")

            ' -- RETORNA A ASSINATURA DA STRING
            consulta.Close()
            Return seguranca.AssinaturaMD5EmString(montaString.Texto)

        End If
    End Function

    Private Function zzzRetornaIntegridadeComando(parComando As String) As String
        Dim montaString As clsMontaString
        Dim consulta As DAORecordset
        Dim seguranca As clsSeguranca

        seguranca = New clsSeguranca

        ' -- CONSULTA O COMANDO
        If supConsultaSQL("SELECT cdComando FROM MR_Comando WHERE nmComando = '" & supDuplicaApostrofo(parComando) & "'", 512, glfBancoDados, consulta) Then

            ' -- VERIFICA SE O REGISTRO FOI ENCONTRADO
            If consulta.EOF Then
                consulta.Close()
                Return Nothing
            End If

            ' -- GERA UMA NOVA ASSINATURA
            montaString = New clsMontaString

            ' -- ADICIONA VALOR A STRING.
            montaString.Adiciona(consulta("cdComando").Value, "")
            montaString.Adiciona(parComando, "")                            ' -- FORÇA A USAR O VALOR ORIGINAL, POIS EXISTE A POSSIBILIDADE DE UM COMANDO TER SIDO ALTERADO.
            montaString.Adiciona(zzzObtemDataCriacaoTabela("MR_Comando"), "")

            ' -- RETORNA A ASSINATURA DA STRING
            consulta.Close()
            Return seguranca.AssinaturaMD5EmString(montaString.Texto)

        End If
    End Function

    ''' <summary>
    ''' Signs a command argument over its codes, name, description, type, default value and flags,
    ''' plus the table's creation date. The command code is resolved again inside the WHERE clause,
    ''' so an unknown command searches cdComando = 0 and returns Nothing.
    ''' </summary>
    Private Function zzzRetornaIntegridadeComandoArgumento(parArgumento As String, parComando As String) As String
        Dim montaString As clsMontaString
        Dim consulta As DAORecordset
        Dim seguranca As clsSeguranca

        seguranca = New clsSeguranca

        ' -- CONSULTA O ARGUMENTO DO COMANDO
        If supConsultaSQL("SELECT cdComando, cdArgumento, nmArgumento, dsArgumento, tpArgumento, vlPadrao, inEditavel, inConsulta" &
                        " FROM MR_ComandoArgumento" &
                        " WHERE nmArgumento = '" & supDuplicaApostrofo(parArgumento) & "'" &
                        " AND cdComando = " & zzzRetornaCodigoComando(parComando),
                        512, glfBancoDados, consulta) Then

            ' -- VERIFICA SE O REGISTRO FOI ENCONTRADO
            If consulta.EOF Then
                consulta.Close()
                Return Nothing
            End If

            ' -- GERA UMA NOVA ASSINATURA
            montaString = New clsMontaString

            ' -- ADICIONA VALOR A STRING.
            montaString.Adiciona(consulta("cdComando").Value, "")
            montaString.Adiciona(consulta("cdArgumento").Value, "")
            montaString.Adiciona(parArgumento, "")
            montaString.Adiciona(consulta("dsArgumento").Value, "")
            montaString.Adiciona(consulta("tpArgumento").Value, "")
            montaString.Adiciona(consulta("vlPadrao").Value, "")
            montaString.Adiciona(consulta("inEditavel").Value, "")
            montaString.Adiciona(consulta("inConsulta").Value, "")
            montaString.Adiciona(zzzObtemDataCriacaoTabela("MR_ComandoArgumento"), "")

            ' -- RETORNA A ASSINATURA DA STRING
            consulta.Close()
            Return seguranca.AssinaturaMD5EmString(montaString.Texto)

        End If
    End Function

    ''' <summary>
    ''' Only "Comando" maps to a prefixed table name; every other logical name is already the table
    ''' name.
    ''' </summary>
    Private Function zzzRetornaNomeTabela(parTabela As String) As String
        If StrComp(parTabela, "COMANDO", vbTextCompare) = 0 Then
            Return "MR_" & parTabela
        End If
        Return parTabela
    End Function

    ''' <summary>
    ''' Inverse of zzzRetornaTipoNome. The VariantType.Integer code is shown as "Long", and codes
    ''' not listed give "", which zzzRetornaTipoNome turns into VariantType.Empty.
    ''' </summary>
    Private Function zzzRetornaNomeTipo(parCodigoTipo As VariantType) As String
        Select Case parCodigoTipo
            Case VariantType.String
                Return "String"

            Case VariantType.Integer
                Return "Long"

            Case VariantType.Date
                Return "DateTime"

            Case VariantType.Array
                Return "Array"
            Case VariantType.Currency
                Return "Currency"

            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' The next code is MAX + 1, and an empty table gives 0 + 1 = 1.
    ''' </summary>
    Private Function zzzRetornaProximoCodigo(parTabela As String, parCampo As String) As Integer
        Return CInt(supValorSQL("SELECT MAX( " & parCampo & " ) AS Atual FROM " & parTabela, 512, glfBancoDados, "Atual", 0)) + 1
    End Function

    Private Function zzzRetornaProximoCodigoArgumento() As Integer
        Return zzzRetornaProximoCodigo("Argumento", "cdArgumento")
    End Function

    Private Function zzzRetornaProximoCodigoChamada() As Integer
        Return zzzRetornaProximoCodigo("Chamada", "cdChamada")
    End Function

    Private Function zzzRetornaProximoCodigoComando() As Integer
        Return zzzRetornaProximoCodigo("MR_Comando", "cdComando")
    End Function

    Private Function zzzRetornaProximoCodigoComandoArgumento() As Integer
        Return zzzRetornaProximoCodigo("MR_ComandoArgumento", "cdArgumento")
    End Function

    ''' <summary>
    ''' The comparison is case-insensitive because the name is uppercased: "long" and "Long" both
    ''' give VariantType.Integer. Any other name gives VariantType.Empty.
    ''' </summary>
    Private Function zzzRetornaTipoNome(parCodigoTipo As String) As VariantType
        Select Case UCase(parCodigoTipo)
            Case "STRING"
                Return VariantType.String
            Case "LONG"
                Return VariantType.Integer
            Case "DATETIME"
                Return VariantType.Date
            Case "ARRAY"
                Return VariantType.Array
            Case "CURRENCY"
                Return VariantType.Currency
        End Select
        Return VariantType.Empty
    End Function

    ''' <summary>
    ''' Reads the text of a child node by name or XPath relative to the parent, returning the
    ''' default instead of failing when the node is absent.
    ''' </summary>
    Private Function zzzTextoNode(parNodePai As System.Xml.XmlNode, parNome As String, Optional parRetornoPadrao As String = "") As String
        Dim objNode As System.Xml.XmlNode    ' -- Node procurado

        objNode = parNodePai.SelectSingleNode(parNome)

        If objNode IsNot Nothing Then
            Return objNode.InnerText
        Else
            Return parRetornoPadrao
        End If

    End Function

    ''' <summary>
    ''' Checks that the folder part of the path (everything up to the last backslash) exists. When
    ''' the extension is not "regx" (any case), ".regx" is appended, so C:\dados\regras.xml becomes
    ''' C:\dados\regras.xml.regx. The file itself is not checked.
    ''' </summary>
    Private Function zzzValidaCaminho(ByRef parCaminho As String) As Boolean
        Dim fso As VB6FileSystemObject

        fso = New VB6FileSystemObject

        ' --- VERIFICA A EXISTENCIA DO DIRETORIO
        If Not fso.FolderExists(Left(parCaminho, InStrRev(parCaminho, "\"))) Then
            zzzMontaErro("Diretório inexistente.")
            Return False
        End If

        ' -- VERIFICA A EXTENSAO DO ARQUIVO
        If StrComp(fso.GetExtensionName(parCaminho), "REGX", vbTextCompare) <> 0 Then
            parCaminho = parCaminho & ".regx"
        End If

        fso = Nothing

        Return True
    End Function

    '***********************************************************************************************************
    '* ZZZVALIDAINTEGRIDADEGERAL
    '* VERIFICA A INTEGRIDADE GERAL DE TODAS AS REGRAS COMPARANDO COM OS DADOS GRAVADOS
    '* RETORNO:
    '*        TIPO: BOOLEAN
    '*     FORMATO: TRUE OU FALSE
    '***********************************************************************************************************
    Private Function zzzValidaIntegridadeGeral() As Boolean
        ' A stored result is reused only while caching is enabled and the cached "Geral" value
        ' converts to a non-zero number. Otherwise the general signature is checked again and its
        ' result cached, so only a passing result can spare later checks.
        Dim valido As Boolean

        If Not glfCacheIntegridadeHabilitado Or Not Val(glfCacheIntegridade("Geral")) Then

            ' --- EXECUTA A VALIDACAO DA INTEGRIDADE GERAL DAS REGRAS
            glfCacheIntegridade("Geral") = zzzIntegridadeGeral(True)

            ' --- RETORNA O VALOR CONTIDO NO CACHE
            valido = glfCacheIntegridade("Geral")

        Else

            ' --- INFORMA QUE E VALIDA, POIS JA FOI VERIFICADA
            valido = True

        End If

        Return valido

    End Function

    '***********************************************************************************************************
    '* ZZZVALIDAINTEGRIDADEREGRA
    '* VERIFICA A INTEGRIDADE DE UMA REGRA COMPARANDO COM OS DADOS GRAVADOS
    '* PARAMETROS
    '*         ENTRADA:
    '*           PARREGRA: STRING ** CODIGO DA REGRA **
    '* RETORNO:
    '*        TIPO: BOOLEAN
    '*     FORMATO: TRUE OU FALSE
    '***********************************************************************************************************
    Private Function zzzValidaIntegridadeRegra(parRegra As String) As Boolean
        ' Same caching rule as the general check, keyed by the rule code, so each rule keeps its
        ' own result.
        Dim valido As Boolean

        If Not glfCacheIntegridadeHabilitado Or Not Val(glfCacheIntegridade(parRegra)) Then

            ' --- EXECUTA A VALIDACAO DA INTEGRIDADE DA REGRA
            glfCacheIntegridade(parRegra) = zzzIntegridadeRegra(parRegra, True)

            ' --- RETORNA O VALOR CONTIDO NO CACHE
            valido = glfCacheIntegridade(parRegra)

        Else

            ' --- INFORMA QUE E VALIDA, POIS JA FOI VERIFICADA
            valido = True

        End If

        Return valido

    End Function

    Private Function zzzValidaTipoDadoExportacao(parParametro As Object) As Boolean
        ' --- VERIFICA O TIPO DE DADO PASSADO COMO PARAMETRO
        If Not VB6VariantMethods.IsMissing6(parParametro) Then
            ' Only a String() array is accepted; an Object array, or a single string, is rejected
            ' with an error.
            If VB6Methods.TypeName6(parParametro) <> "String()" Then
                zzzMontaErro("O tipo de dado é inválido.")
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Returns True when the named item exists and no row of the link table refers to its code.
    ''' Names resolve through "cd" and "nm" columns built from the suffix, which defaults to the
    ''' table name. For a command, MR_Comando and MR_ComandoArgumento are searched through
    ''' cdComando. The code is held in a Short, so a failed conversion ends in the Catch and returns
    ''' False.
    ''' </summary>
    Private Function zzzVerificaIntegridadeRelacional(parTabela As String, parValor As String, Optional parSufixo As String = "", Optional parTabelaRelacionamento As String = "ChamadaArgumento") As Boolean
        Dim sql As String = ""
        Dim codigo As Short


        Try
            If parSufixo = "" Then
                parSufixo = parTabela
            End If

            sql = "SELECT cd" & parSufixo
            sql = sql & " FROM " & parTabela
            sql = sql & " WHERE nm" & parSufixo & "= '" & supDuplicaApostrofo(parValor) & "'"

            ' --- DETERMINA O CODIGO PELO NOME
            codigo = supValorSQL(sql, 512, glfBancoDados, "cd" & parSufixo, -1)

            ' -- O ITEM EXISTE?
            If codigo = -1 Then
                ' supValorSQL returns -1 when no row matches, which is taken to mean the item does
                ' not exist.
                zzzMontaErro("Item inexistente no banco de dados.")
                Return False
            End If

            ' -- VERIFICA SE O ITEM NAO TEM RELACIONAMENTO
            sql = "SELECT cd" & parSufixo
            sql = sql & " FROM " & parTabelaRelacionamento
            sql = sql & " WHERE cd" & parSufixo & " = " & codigo

            ' Any linking row blocks the deletion; the assignment to the function name is the
            ' value returned.
            zzzVerificaIntegridadeRelacional = Not supExisteSQL(sql, 512, glfBancoDados)

            If Not zzzVerificaIntegridadeRelacional Then
                zzzMontaErro("O campo não pode ser excluído. Ele possui um vínculo.")
            End If

        Catch ex As Exception
            Call zzzAtribuiErro(Err)
            Return False
        End Try
    End Function


#Region "IDisposable Support"
    ''' <summary>
    ''' Calls Class_Terminate_VB6 whatever the value of disposing, so the owned database is closed
    ''' on every explicit Dispose.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        Class_Terminate_VB6()
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        ' No finalizer is declared in this class, so the database is closed only when Dispose is
        ' called.
        GC.SuppressFinalize(Me)
    End Sub

#End Region


End Class
