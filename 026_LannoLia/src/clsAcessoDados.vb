' Data-access façade, marked obsolete and registered for COM, that forwards transactions, SQL
' execution and helpers to shared globals. Its only own state is an optional database. When that
' database is unset, both BancoDados and SubmeteInstrucaoSQL fall back to the global ODBC
' database, so setting it redirects every later query from this instance.
Imports System.Runtime.InteropServices
Imports System.Xml.Serialization
Imports VBLibrary

<Global.System.Runtime.InteropServices.ProgId("dorsaBex.clsAcessoDados")> _
<VB6Object("dorsaBex.clsAcessoDados")> _
Public Class clsAcessoDados

   ''' <summary>
   ''' Stays Nothing until BancoDados is assigned; the setter stores the value as DAODatabase, so it
   ''' must be one or Nothing.
   ''' </summary>
   Private glfBancoDados As DAODatabase

   <Obsolete>
   Public Property BancoDados As Object
      Get
         If IsNothing(glfBancoDados) Then
            Return glbDataBaseODBC
         Else
            Return glfBancoDados
         End If
      End Get
      Set(value As Object)
         glfBancoDados = value
      End Set
   End Property

   ''' <summary>
   ''' Reads the global flag, so it reflects transactions begun through those shared globals, not
   ''' just through this instance.
   ''' </summary>
   <Obsolete>
   Public ReadOnly Property EmTransacao As Boolean
      Get
         Return glbInTransacao
      End Get
   End Property

   <Obsolete>
    Public Property Plataforma As suPlataforma
        Get
            Return glbPlataforma
        End Get
        Private Set
         glbPlataforma = Value
      End Set
    End Property

   <Obsolete>
   Public Sub AbortaTransacao()
      supRollback()
   End Sub

   <Obsolete>
   Public Function DuplicaAspas(parString As String) As String
      Return supDuplicaAspas(parString)
   End Function

   <Obsolete>
   Public Sub ExibeMensagemErro(parErro As Integer, parMensagem As String)
      glbInstanciaTratamentoErros.EmiteErroAcessoDados(parErro, parMensagem)
   End Sub

   <Obsolete>
   Public Sub FinalizaTransacao()
      supCommitTrans()
   End Sub

   <Obsolete>
   Public Sub FormataDataNumero()
      glbGenericas.FormataDataNumero()
   End Sub

   <Obsolete>
   Public Sub IniciaTransacao()
      supBeginTrans()
   End Sub

   ''' <summary>
   ''' Returns supCreateRecordset's Short result. parRecordset is ByRef, so the created recordset
   ''' flows back to the caller, and parPlataforma defaults to Nothing, the enum's zero value.
   ''' </summary>
   <Obsolete>
   Public Function SubmeteInstrucaoSQL(parSQL As String, Optional ByVal parTipoRecordset As suTipoRecordset = suTipoRecordset.suRecordsetSnapShot, _
                                       Optional ByRef parRecordset As Object = Nothing, _
                                       Optional ByVal parParametrosExecucao As suParametrosExecucao = suParametrosExecucao.suExecucaoDefault, _
                                       Optional ByVal parPlataforma As suPlataforma = Nothing) As Short
      If Not glfBancoDados Is Nothing Then
         SubmeteInstrucaoSQL = supCreateRecordset(parSQL, parParametrosExecucao, Nothing, glfBancoDados, parTipoRecordset, parPlataforma, parRecordset)
      Else
         SubmeteInstrucaoSQL = supCreateRecordset(parSQL, parParametrosExecucao, Nothing, glbDataBaseODBC, parTipoRecordset, parPlataforma, parRecordset)
      End If
   End Function

End Class
