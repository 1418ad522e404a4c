' Gives outside callers, including COM clients through the ProgID dorsaBex.clsSQL, a class-shaped
' entry point onto the SQL routines and global DAO objects kept in modSUSQL. The outer Friend
' class only wraps the public clsSQL. Its properties read and write the module's databases,
' workspaces, recordsets, connection string, error fields and flags. Its methods hand their
' arguments on in the same order and return the module's result untouched. Anything one caller
' sets through a property, such as the connection string or the transaction database, is therefore
' visible to every module routine called afterwards, whichever instance it goes through.
Imports VBLibrary
''' <summary>
''' Exposes the legacy SQL routines under the ProgID dorsaBex.clsSQL. Every member forwards to
''' modSUSQL, so there is no per-instance state: a value set through one instance is seen by every
''' caller of the module.
''' </summary>
Friend Class Mirror_clsSQL
  ''' <summary>Classe responsável pelas operações nas tabelas do SQLServer</summary>
  ''' <remarks></remarks>
  <Microsoft.VisualBasic.CompilerServices.StandardModule> _
  <System.Runtime.InteropServices.ProgId("dorsaBex.clsSQL")> _
  <VBLibrary.VB6Annotation(GlobalClass:=True)> _
  <VBLibrary.VB6Object("dorsaBex.clsSQL")> _
  Public Class clsSQL

    ''' <summary>
    ''' Assigning here replaces the shared modSUSQL.glbDataBaseODBC for all callers, not just for
    ''' this instance.
    ''' </summary>
    Public Property glbDataBaseODBC As VBLibrary.DAODatabase
      Get
        Return modSUSQL.glbDataBaseODBC
      End Get
      Set(value As VBLibrary.DAODatabase)
        modSUSQL.glbDataBaseODBC = value
      End Set
    End Property

    ''' <summary>
    ''' This is the default property, so callers can write obj(i) instead of
    ''' obj.glbDatabasesTransacao(i).
    ''' </summary>
    Default Public ReadOnly Property glbDatabasesTransacao(ByVal parIndice As Integer) As typDatabaseTransacao
      Get
        ' parIndice is not checked here, so an index outside the module array fails inside
        ' modSUSQL rather than in this wrapper; read UBoundGlbDatabasesTransacao first to know how
        ' far the index may go.
        Return modSUSQL.glbDatabasesTransacao(parIndice)
      End Get
    End Property

    ''' <summary>
    ''' Read-only, so callers can learn the array's upper bound but cannot resize the array through
    ''' this class.
    ''' </summary>
    Public ReadOnly Property UBoundGlbDatabasesTransacao() As Integer
      Get
        Return modSUSQL.UBoundGlbDatabasesTransacao
      End Get
    End Property

    ''' <summary>
    ''' Singular counterpart of the indexed glbDatabasesTransacao: this is one shared DAO database
    ''' field in the module, not an element of that array.
    ''' </summary>
    Public Property glbDatabaseTransacao() As VBLibrary.DAODatabase
      Get
        Return modSUSQL.glbDatabaseTransacao
      End Get
      Set(value As VBLibrary.DAODatabase)
        modSUSQL.glbDatabaseTransacao = value
      End Set
    End Property

    ''' <summary>
    ''' Like glbSnapShot and glbTable, this exposes a module-level recordset, so a recordset stored
    ''' here by one caller replaces the one any other caller stored.
    ''' </summary>
    Public Property glbDynaSet() As VBLibrary.DAORecordset
      Get
        Return modSUSQL.glbDynaSet
      End Get
      Set(value As VBLibrary.DAORecordset)
        modSUSQL.glbDynaSet = value
      End Set
    End Property

    ''' <summary>
    ''' Because supBeginTrans, supRollback and supCommitTrans pass no arguments to the module,
    ''' shared fields like this flag are the only other input this class offers those routines.
    ''' </summary>
    Public Property glbIgnoraMensagemTransacoesAninhadas As Boolean
      Get
        Return modSUSQL.glbIgnoraMensagemTransacoesAninhadas
      End Get
      Set(value As Boolean)
        modSUSQL.glbIgnoraMensagemTransacoesAninhadas = value
      End Set
    End Property

  ''' <summary>
  ''' Writable here, so a caller can change the module's in-transaction flag without going through
  ''' supBeginTrans, supCommitTrans or supRollback.
  ''' </summary>
  Public Property glbInTransacao As Boolean
    Get
      Return modSUSQL.glbInTransacao
    End Get
    Set(value As Boolean)
      modSUSQL.glbInTransacao = value
    End Set
  End Property

  Public Property glbSnapShot() As VBLibrary.DAORecordset
      Get
        Return modSUSQL.glbSnapShot
      End Get
      Set(value As VBLibrary.DAORecordset)
        modSUSQL.glbSnapShot = value
      End Set
    End Property

    Public Property glbTable() As VBLibrary.DAORecordset
      Get
        Return modSUSQL.glbTable
      End Get
      Set(value As VBLibrary.DAORecordset)
        modSUSQL.glbTable = value
      End Set
    End Property

    ''' <summary>
    ''' The two workspace properties are separate module fields; setting glbWorkSpace leaves
    ''' glbWorkSpaceTransacao unchanged, and the reverse holds too.
    ''' </summary>
    Public Property glbWorkSpace() As VBLibrary.DAOWorkspace
      Get
        Return modSUSQL.glbWorkSpace
      End Get
      Set(value As VBLibrary.DAOWorkspace)
        modSUSQL.glbWorkSpace = value
      End Set
    End Property

    Public Property glbWorkSpaceTransacao() As VBLibrary.DAOWorkspace
      Get
        Return modSUSQL.glbWorkSpaceTransacao
      End Get
      Set(value As VBLibrary.DAOWorkspace)
        modSUSQL.glbWorkSpaceTransacao = value
      End Set
    End Property

    ''' <summary>
    ''' Plain string pass-through with no validation or trimming; an empty or malformed value is
    ''' stored exactly as given.
    ''' </summary>
    Public Property glbConnect As String
      Get
        Return modSUSQL.glbConnect
      End Get
      Set(value As String)
        modSUSQL.glbConnect = value
      End Set
    End Property

    ''' <summary>
    ''' Both ODBC error fields are module-level, so a message or number left by one call stays
    ''' readable until modSUSQL or some caller overwrites it.
    ''' </summary>
    Public Property glbMensagemErroODBC As String
      Get
        Return modSUSQL.glbMensagemErroODBC
      End Get
      Set(value As String)
        modSUSQL.glbMensagemErroODBC = value
      End Set
    End Property

    Public Property glbNmBancoDadosTransacao As String
      Get
        Return modSUSQL.glbNmBancoDadosTransacao
      End Get
      Set(value As String)
        modSUSQL.glbNmBancoDadosTransacao = value
      End Set
    End Property

    Public Property glbNrErroODBC As Integer
      Get
        Return modSUSQL.glbNrErroODBC
      End Get
      Set(value As Integer)
        modSUSQL.glbNrErroODBC = value
      End Set
    End Property

    ''' <summary>
    ''' Separate from the parPlataforma arguments that several methods take explicitly; those values
    ''' are forwarded as given and do not change this field here.
    ''' </summary>
    Public Property glbPlataforma As Integer
      Get
        Return modSUSQL.glbPlataforma
      End Get
      Set(value As Integer)
        modSUSQL.glbPlataforma = value
      End Set
    End Property

    ''' <summary>
    ''' Reading this only returns whatever modSUSQL last stored; this class never updates it on its
    ''' own.
    ''' </summary>
    Public Property glbRegistrosExecuteSQL As Integer
      Get
        Return modSUSQL.glbRegistrosExecuteSQL
      End Get
      Set(value As Integer)
        modSUSQL.glbRegistrosExecuteSQL = value
      End Set
    End Property

    ''' <summary>
    ''' The service name is forwarded unchanged and the Boolean comes straight from modSUSQL.
    ''' </summary>
    Public Function supConsultaServico(ByVal parNomeServico As String) As Boolean
      supConsultaServico = modSUSQL.supConsultaServico(parNomeServico)
    End Function

    ''' <summary>
    ''' parRecordset is taken ByRef and passed on as is. The caller's variable receives a recordset
    ''' only if modSUSQL also takes it ByRef and assigns it.
    ''' </summary>
    Public Function supConsultaSQL(ByVal parSQL As String, _
                                 ByVal parParametros As Integer, _
                                 ByVal parDatabase As VBLibrary.DAODatabase, _
                                 ByRef parRecordset As VBLibrary.DAORecordset) As Boolean

      supConsultaSQL = modSUSQL.supConsultaSQL(parSQL, _
                               parParametros, _
                               parDatabase, _
                               parRecordset)

    End Function

    ''' <summary>
    ''' The module routine is always called with no arguments, whatever the caller passes. The same
    ''' holds for supRollback and supCommitTrans below.
    ''' </summary>
    Public Sub supBeginTrans(Optional ByVal parPlataforma As Integer = 0, Optional ByVal parMensagemErro As Boolean = True)
      Call modSUSQL.supBeginTrans()
    End Sub

    Public Sub supRollback(Optional ByVal parPlataforma As Integer = 0, Optional ByVal parMensagemErro As Boolean = True)
      Call modSUSQL.supRollback()
    End Sub

    Public Sub supCommitTrans(Optional ByVal parPlataforma As Integer = 0, Optional ByVal parMensagemErro As Boolean = True)
      Call modSUSQL.supCommitTrans()
    End Sub

    ''' <summary>
    ''' Whether a Nothing parDatabase counts as missing is decided by VB6VariantMethods.IsMissing6,
    ''' not by this class.
    ''' </summary>
    Public Function supAbreBancoDadosODBC(ByVal parINI As String, _
                                             Optional ByVal parSecaoODBC As String = "ODBC", _
                                             Optional ByRef parDatabase As VBLibrary.DAODatabase = Nothing) As Boolean
      ' When parDatabase counts as missing, the shared modSUSQL.glbDataBaseODBC is passed in its
      ' place. Later routines reading that field then see the result.
      If Not VBLibrary.VB6VariantMethods.IsMissing6(parDatabase) Then
        ' On this branch the caller's own variable is forwarded ByRef, so the shared
        ' glbDataBaseODBC is not handed to the module by this wrapper.
        supAbreBancoDadosODBC = modSUSQL.supAbreBancoDadosODBC(parINI, parSecaoODBC, parDatabase)
      Else
        supAbreBancoDadosODBC = modSUSQL.supAbreBancoDadosODBC(parINI, parSecaoODBC, modSUSQL.glbDataBaseODBC)
      End If
    End Function

    ''' <summary>
    ''' Obsolete without a message or error flag: callers still compile, with only a warning, and
    ''' the call still forwards to modSUSQL. The same applies to the other members marked this way.
    ''' </summary>
    <Obsolete()> _
    Public Function supAbreBancoDadosAccess(ByVal parCaminhoBancoDados As String, _
                                           ByVal parNomeBancoDados As String, _
                                           Optional ByVal parUsuario As String = "", _
                                           Optional ByVal parSenha As String = "") As Boolean
      ' The empty-string defaults for user and password are forwarded as they are, so modSUSQL
      ' sees "" and not a missing argument.
      supAbreBancoDadosAccess = modSUSQL.supAbreBancoDadosAccess(parCaminhoBancoDados, _
                                             parNomeBancoDados, _
                                             parUsuario, _
                                             parSenha)
    End Function

    <Obsolete()> _
    Public Function supAnexaTabelaODBC(ByVal parDatabase As VBLibrary.DAODatabase, _
                                       ByVal parDatabaseODBC As VBLibrary.DAODatabase, _
                                          ByVal parNomeTabela As String, _
                                          ByVal parSobregrava As Boolean, _
                                          ByVal parExibeErro As Boolean) As Boolean
      supAnexaTabelaODBC = modSUSQL.supAnexaTabelaODBC(parDatabase, _
                                                parDatabaseODBC, _
                                                parNomeTabela, _
                                                parSobregrava, _
                                                parExibeErro)

    End Function

    ''' <summary>
    ''' The platform comes from the caller here; glbPlataforma is not consulted by this wrapper.
    ''' </summary>
    Public Function supBloqueiaTabela(ByVal parDatabaseODBC As VBLibrary.DAODatabase, _
                                          ByVal parTabela As String, _
                                          ByVal parPlataforma As Integer) As Boolean
      supBloqueiaTabela = modSUSQL.supBloqueiaTabela(parDatabaseODBC, _
                                                  parTabela, _
                                                  parPlataforma)
    End Function

    ''' <summary>
    ''' No formatting is done in this class; the conversion and its result come from modSUSQL.
    ''' </summary>
    Public Function supConverteNumeroFormatoAmericano(ByVal parValor As String) As String
      supConverteNumeroFormatoAmericano = modSUSQL.supConverteNumeroFormatoAmericano(parValor)
    End Function

    ''' <summary>
    ''' parRecordset is a plain Integer here, whereas supCreateRecordset types the same kind of
    ''' argument as TipoRecordset.
    ''' </summary>
    Public Function supConverteSQL(ByVal parSQL As String, ByVal parRecordset As Integer, ByVal parPlataforma As Integer) As String
      supConverteSQL = modSUSQL.supConverteSQL(parSQL, parRecordset, parPlataforma)
    End Function

    ''' <summary>
    ''' parVariavelRecordSet is ByVal here, unlike supCreateSnapshot, so if the module assigns a new
    ''' recordset to it, the caller's variable keeps its old reference.
    ''' </summary>
    <Obsolete()> _
    Public Sub supCreateDynaset(ByVal parDatabase As VBLibrary.DAODatabase, _
                             ByVal parSQL As String, _
                             ByVal parParametros As Integer, _
                             ByVal parVariavelRecordSet As VBLibrary.DAORecordset)

      Call modSUSQL.supCreateDynaset(parDatabase, _
                             parSQL, _
                             parParametros, _
                             parVariavelRecordSet)
    End Sub

    <Obsolete()> _
    Public Sub supCreateSnapshot(ByVal parDatabase As VBLibrary.DAODatabase, _
                             ByVal parSQL As String, _
                             ByVal parParametros As Integer, _
                             ByRef parVariavelRecordSet As VBLibrary.DAORecordset)

      ' parVariavelRecordSet is ByRef in both signatures here, so a recordset assigned by the
      ' module routine reaches the caller's variable through this call.
      Call modSUSQL.supCreateSnapshot(parDatabase, _
                             parSQL, _
                             parParametros, _
                             parVariavelRecordSet)

    End Sub

    ''' <summary>
    ''' The optional ByRef parVariavelRecordSet defaults to Nothing and is forwarded unchanged,
    ''' together with all other arguments in order.
    ''' </summary>
    Public Function supCreateRecordset(ByVal parSQL As String, _
                             ByVal parParametros As Integer, _
                             ByVal parDatabase As VBLibrary.DAODatabase, _
                             ByVal parDatabaseODBC As VBLibrary.DAODatabase, _
                             ByVal parRecordset As TipoRecordset, _
                             ByVal parPlataforma As Integer, _
                             Optional ByRef parVariavelRecordSet As VBLibrary.DAORecordset = Nothing) As Boolean

      supCreateRecordset = modSUSQL.supCreateRecordset(parSQL, _
                             parParametros, _
                             parDatabase, _
                             parDatabaseODBC, _
                             parRecordset, _
                             parPlataforma, _
                             parVariavelRecordSet)

    End Function

    ''' <summary>
    ''' Unlike supCreateRecordset it takes no recordset variable from the caller, so the only thing
    ''' handed back directly is the Integer result from modSUSQL.
    ''' </summary>
    Public Function supCreateRecordsetMatrizSnapshot(ByVal parSQL As String, _
                             ByVal parParametros As Integer, _
                             ByVal parDatabase As VBLibrary.DAODatabase, _
                             ByVal parDatabaseODBC As VBLibrary.DAODatabase, _
                             ByVal parRecordset As TipoRecordset, _
                             ByVal parPlataforma As Integer, _
                             ByVal parIndice As Integer) As Integer
      supCreateRecordsetMatrizSnapshot = modSUSQL.supCreateRecordsetMatrizSnapshot(parSQL, _
                             parParametros, _
                             parDatabase, _
                             parDatabaseODBC, _
                             parRecordset, _
                             parPlataforma, _
                             parIndice)

    End Function

    ''' <summary>
    ''' A Nothing parDatabase is forwarded as is. Which database is used then is decided inside
    ''' modSUSQL.
    ''' </summary>
    Public Function supExecutaSQL(ByVal parSQL As String, _
                             Optional ByVal parParametros As Integer = 0, _
                             Optional ByVal parDatabase As VBLibrary.DAODatabase = Nothing) As Boolean
      supExecutaSQL = modSUSQL.supExecutaSQL(parSQL, parParametros, parDatabase)

    End Function

    ''' <summary>
    ''' Same optional defaults as supExecutaSQL: zero parameters and a Nothing database are
    ''' forwarded to the module unchanged.
    ''' </summary>
    Public Function supExisteSQL(ByVal parSQL As String, _
                             Optional ByVal parParametros As Integer = 0, _
                             Optional ByVal parDatabase As VBLibrary.DAODatabase = Nothing) As Boolean
      supExisteSQL = modSUSQL.supExisteSQL(parSQL, parParametros, parDatabase)

    End Function

    <Obsolete()> _
    Public Function supIDUsuario() As Integer
      ' Return and assigning to the function name give the same result here; the value is whatever
      ' modSUSQL.supIDUsuario yields.
      Return modSUSQL.supIDUsuario()
    End Function

    ''' <summary>
    ''' The date arrives and leaves as a String, so no Date parsing or locale conversion happens in
    ''' this wrapper.
    ''' </summary>
    Public Function supRetornaDataSQL(ByVal pardtOrigem As String) As String
      supRetornaDataSQL = modSUSQL.supRetornaDataSQL(pardtOrigem)
    End Function

    Public Function supValorSQL(ByVal parSQL As String, _
                                        ByVal parParametros As Integer, _
                                        ByVal parDatabase As VBLibrary.DAODatabase, _
                                        ByVal parCampo As String, _
                                        ByVal parRetornoPadrao As Object) As Object


      ' parRetornoPadrao and the result are typed Object, so any type passes through and callers
      ' must convert the returned value themselves.
      supValorSQL = modSUSQL.supValorSQL(parSQL, _
                               parParametros, _
                               parDatabase, _
                               parCampo, _
                               parRetornoPadrao)

    End Function
    ''' <summary>
    ''' Only a table name is taken and no database argument is passed, so which connection is
    ''' checked is settled inside modSUSQL.
    ''' </summary>
    Public Function supVerificaBloqueioTabela(ByVal parNomeTabela As String) As Boolean
      supVerificaBloqueioTabela = modSUSQL.supVerificaBloqueioTabela(parNomeTabela)
    End Function

    Public Function supVerificaPrivilegioUsuarioSQLServer(ByVal parUsuario As String) As Boolean
      ' The module routine always gets Nothing as its second argument here, so callers of this
      ' class cannot supply it.
      supVerificaPrivilegioUsuarioSQLServer = modSUSQL.supVerificaPrivilegioUsuarioSQLServer(parUsuario, Nothing)
    End Function

    ''' <summary>
    ''' The optional database name and message flag default to "" and True and are always forwarded,
    ''' so the module receives all five arguments.
    ''' </summary>
    Public Function supVerificaUltimoBackup(ByVal parDatabaseODBC As VBLibrary.DAODatabase, ByVal parPlataforma As Integer, ByVal parMinimoHoras As Integer, Optional ByVal parnmBancoDados As String = "", Optional ByVal parinMensagem As Boolean = True) As Boolean
      supVerificaUltimoBackup = modSUSQL.supVerificaUltimoBackup(parDatabaseODBC, parPlataforma, parMinimoHoras, parnmBancoDados, parinMensagem)
    End Function

    ''' <summary>
    ''' parItem is Object, so value types are boxed on the way in and the null test itself is done
    ''' by modSUSQL.supIsNull.
    ''' </summary>
    Public Function supIsNull(ByVal parItem As Object) As Boolean

      supIsNull = modSUSQL.supIsNull(parItem)

    End Function

    <Obsolete()> _
    Public Function supCompartilhaLDB(ByVal parNomeLDB As String) As Boolean
      supCompartilhaLDB = modSUSQL.supCompartilhaLDB(parNomeLDB)
    End Function

    <Obsolete()> _
    Public Function supVerificaServicePackAtualizado() As Boolean
      Return modSUSQL.supVerificaServicePackAtualizado()
    End Function

    ''' <summary>
    ''' All six arguments, including both databases and the service type, are forwarded in their
    ''' declared order with no checks.
    ''' </summary>
    Public Function supTrataDependenciaTabela(ByVal parDatabase As VBLibrary.DAODatabase, ByVal parDatabaseODBC As VBLibrary.DAODatabase, ByVal parPlataforma As Integer, ByVal parnmTabela As String, ByVal parnmCampo As String, ByVal partpServico As Integer) As Boolean
      supTrataDependenciaTabela = modSUSQL.supTrataDependenciaTabela(parDatabase, parDatabaseODBC, parPlataforma, parnmTabela, parnmCampo, partpServico)
    End Function

    <Obsolete()> _
    Public Function supTrataStringConexao(ByVal parConnect As String) As String
      ' The connection string is handed to modSUSQL unchanged, and its result is returned as is.
      supTrataStringConexao = modSUSQL.supTrataStringConexao(parConnect)
    End Function

  End Class
  End Class
