' Wraps one DAO database connection behind IBancoDados. Conecta opens it from either an INI file
' path or an ODBC connection string, Consulta and Executa run SQL on it through the shared sup
' routines, and Desconecta closes it. Failures are raised with the global ODBC error number and
' message that those routines leave behind. GravaLog and ObjetoNativo also work through the global
' database and transaction state.
Imports VBLibrary

Namespace JalbeniaInfra
<VB6Object("JalbeniaInfra.BancoDadosDao")>
Public Class BancoDadosDao
    Implements IBancoDados

    ''' <summary>
    ''' Conecta's opening routine receives this field, the ObjetoNativo setter can replace it, and
    ''' Desconecta closes and clears it; Consulta, Executa and GravaLog all run against it.
    ''' </summary>
    Private glfBancodados As DAODatabase
    ''' <summary>
    ''' ANSI kernel32 call that fills the buffer with the INI file's section names, each ended by a
    ''' NUL, and returns how many characters it copied.
    ''' </summary>
    Private Declare Ansi Function GetPrivateProfileSectionNames Lib "kernel32" Alias "GetPrivateProfileSectionNamesA" (ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    Public Sub Conecta(parConexao As String) Implements IBancoDados.Conecta
        Dim glvSecoes As String = ""
        Dim glvRetornoINI As Integer
        Dim glvoper As String = ""
        ' A value without '=' is treated as an INI file path, which must exist; a value containing
        ' '=' is treated as an ODBC connection string and uses the ODBC mode.
        If InStr(parConexao, "=") = 0 Then
            If Dir6(parConexao) = "" Then
                Err.Raise(vbObjectError, "BancoDadosDao.Conecta", "Não foi possível localizar o arquivo """ & parConexao & """.")
            End If
            glvSecoes = Space(255)
            glvRetornoINI = GetPrivateProfileSectionNames(glvSecoes, 255, parConexao)
            ' When no section names are read, glvoper stays empty and the file is still passed on
            ' to be opened.
            If glvRetornoINI > 0 Then
                ' Prefixing ';' and turning each NUL into ';' delimits every name, so sections
                ' Geral and Odbc become ';GERAL;ODBC;' and the search for ';ODBC;' cannot match a
                ' longer name that merely contains ODBC; ODBC32 is checked first and wins when
                ' both exist.
                glvSecoes = UCase(";" & Replace(Left(glvSecoes, glvRetornoINI), Chr(0), ";"))
                If InStr(glvSecoes, ";ODBC32;") > 0 Then
                    glvoper = "ODBC32"
                ElseIf InStr(glvSecoes, ";ODBC;") > 0 Then
                    glvoper = "ODBC"
                Else
                    Err.Raise(vbObjectError, "BancoDadosDao.Conecta", "Não foi possível localizar a seção ODBC no arquivo INI.")
                End If
            End If
        Else
            glvoper = "ODBC"
        End If
        If supAbreBancoDadosODBC(parConexao, glvoper, glfBancodados) = False Then
            Err.Raise(vbObjectError, "BancoDadosDao.Conecta", "Não foi possível abrir o banco de dados.")
        End If
    End Sub
    Public Function Consulta(parSQL As String) As Object Implements IBancoDados.Consulta
        Dim glvErrorExecucao As Boolean
        Dim glvRecordSet As DAORecordset
        ' supConsultaSQL returns True on success, despite the variable's name; False raises with
        ' the global ODBC error.
        glvErrorExecucao = supConsultaSQL(parSQL, 128, Me.glfBancodados, glvRecordSet)
        If glvErrorExecucao = False Then
            Err.Raise(glbNrErroODBC, "BancoDadosDao.Consulta", glbMensagemErroODBC)
        End If
        Return glvRecordSet
    End Function
    Public Sub Desconecta() Implements IBancoDados.Desconecta
        If Me.glfBancodados Is Nothing = False Then
            Me.glfBancodados.Close()
            Me.glfBancodados = Nothing
        End If
    End Sub
    Public Function Executa(parSQL As String) As Integer Implements IBancoDados.Executa
        Dim glvErrorExecucao As Boolean
        glvErrorExecucao = supExecutaSQL(parSQL, 128, Me.glfBancodados)
        If glvErrorExecucao = False Then
            Err.Raise(glbNrErroODBC, "BancoDadosDao.Executa", glbMensagemErroODBC)
        End If
        ' The count is read from the database object after the statement has run.
        Return Me.glfBancodados.RecordsAffected
    End Function
    Public Sub GravaLog(parOpcao As String, parDescricao As String) Implements IBancoDados.GravaLog
        Dim glvDataBaseAux As DAODatabase
        Dim glvErro As Boolean
        ' The log routine reads the global database, so this connection is swapped into
        ' glbDatabase on platform 1 or glbDataBaseODBC otherwise, and the previous value is put
        ' back before any error is raised.
        If glbPlataforma = 1 Then
            glvDataBaseAux = glbDatabase
            glbDatabase = glfBancodados
        Else
            glvDataBaseAux = glbDataBaseODBC
            glbDataBaseODBC = glfBancodados
        End If
        If supLogAtualizacao(parOpcao, parDescricao) = False Then
            glvErro = True
        End If
        If glbPlataforma = 1 Then
            glbDatabase = glvDataBaseAux
            glvDataBaseAux = Nothing
        Else
            glbDataBaseODBC = glvDataBaseAux
            glvDataBaseAux = Nothing
        End If
        If glvErro Then
            Err.Raise(vbObjectError, "BancoDadosDao.GravaLog", "Não foi efetuar a gravação do Log de Atualização")
        End If
    End Sub
    Public Property ObjetoNativo As Object Implements IBancoDados.ObjetoNativo
        Get
            Dim glvRecordSet As DAORecordset
            Dim glvIndice As Integer
            ' Only on platform 2 inside a transaction: if this connection is not the transaction's
            ' own, a registered transaction database with the same Connect string is returned;
            ' otherwise SELECT @@version runs on this connection and glbDatabaseTransacao is
            ' returned. In every other case the own database is returned.
            If glbInTransacao = True And glbPlataforma = 2 Then
                'Testa se o objeto ativo é igual o da transação
                If glbDatabaseTransacao.Connect <> glfBancodados.Connect Then
                    'Localiza DataBase x Nome de Servidores dentro das transacoes
                    For glvIndice = 1 To UBoundGlbDatabasesTransacao
                        'Localizou servidor encontrado
                        If glbDatabasesTransacao(glvIndice).Database.Connect = glfBancodados.Connect Then
                            Return glbDatabasesTransacao(glvIndice).Database
                        End If
                    Next
                    'Conexao nova ainda não efetuou Begin Tran. Torna a transação ativa de acordo
                    'com o SGBD e executa um select com o Database da conexao 
                    If supConsultaSQL("SELECT @@version", 640, Me.glfBancodados, glvRecordSet) Then
                        'Fecha o select que foi executado sem tratamento 
                        glvRecordSet.Close()
                    End If
                End If
                'Retorna a instancia de transação 
                Return glbDatabaseTransacao
            End If
            Return glfBancodados
        End Get
        Set(value As Object)
            glfBancodados = value
        End Set
    End Property
End Class
End Namespace
