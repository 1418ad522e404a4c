' Stores and reads named parameters of a TJ process document in table
' ProcessoTJDocumentoParametro, keyed by Documento plus Nome, with the text kept in column Valor.
' Adicionar is an upsert: it looks the key up through Obter and then issues either an INSERT or an
' UPDATE. Reads go through glbDataBaseODBC and writes through glbDatabase. Every SQL text is built
' with String.Format, and the textual values are passed through supDuplicaApostrofo so embedded
' quotes stay inside the literals.
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL
Imports IXRORA.Dominio
Imports VBLibrary

Namespace IXRORA.Negocio

    Public Class ProcessoTJDocumentoParametroServico
        Implements IProcessoTJDocumentoParametroServico

        ''' <summary>
        ''' Returns True on success; a failed write surfaces as an exception from Incluir, not as
        ''' False.
        ''' </summary>
        Public Function Adicionar(pProcessoTJ As ProcessoTJDocumentoParametro) As Boolean Implements IProcessoTJDocumentoParametroServico.Adicionar
            Return Incluir(pProcessoTJ)
        End Function

        ''' <summary>
        ''' Yields Nothing when the key is absent, and Incluir relies on that to choose INSERT.
        ''' </summary>
        Public Function Obter(pDocumento As Long, pNome As String) As ProcessoTJDocumentoParametro Implements IProcessoTJDocumentoParametroServico.Obter
            Return Carregar(pDocumento, pNome)
        End Function

        ''' <summary>
        ''' Returns every parameter of the document; if the document has none, the list is empty
        ''' rather than Nothing.
        ''' </summary>
        Public Function Obter(pDocumento As Long) As List(Of ProcessoTJDocumentoParametro) Implements IProcessoTJDocumentoParametroServico.Obter
            Return Carregar(pDocumento)
        End Function

        Private Function Incluir(pProcessoTJ As ProcessoTJDocumentoParametro) As Boolean

            Dim query As String = String.Empty

            ' Nothing from the lookup means no row with this Documento and Nome, so a new row is
            ' inserted; otherwise only Valor is rewritten for that key.
            If VB6Methods.IsNothing6(Obter(pProcessoTJ.Documento, pProcessoTJ.Nome)) Then
                ' Documento is numeric and goes unquoted, while Nome and Conteudo are quoted with
                ' their apostrophes doubled, e.g. Nome O'Brien becomes 'O''Brien'.
                query = String.Format(
                    "INSERT INTO ProcessoTJDocumentoParametro ( 
                    Documento, 
                    Nome, 
                    Valor
                )
                VALUES (
                    {0},
                    '{1}',
                    '{2}'
                )",
                    pProcessoTJ.Documento,
                    supDuplicaApostrofo(pProcessoTJ.Nome),
                    supDuplicaApostrofo(pProcessoTJ.Conteudo))
            Else
                ' The key columns are left untouched, so an existing row keeps its Nome and only
                ' its Valor changes.
                query = String.Format(
                    "UPDATE ProcessoTJDocumentoParametro
                SET
                    Valor = '{0}'
                WHERE
                    Documento = {1}
                    And Nome = '{2}'",
                    supDuplicaApostrofo(pProcessoTJ.Conteudo),
                    pProcessoTJ.Documento,
                    supDuplicaApostrofo(pProcessoTJ.Nome))
            End If

            ' Any failure of the write becomes a generic exception, so the caller never sees False
            ' from this method.
            If Not supExecutaSQL(query, 512, glbDatabase) Then
                Throw New System.Exception("Ocorreu um problema ao gravar consulta")
            End If
            Return True

        End Function

        ''' <summary>
        ''' Builds one ProcessoTJDocumentoParametro per row of the document, mapping column Valor to
        ''' Conteudo.
        ''' </summary>
        Private Function Carregar(pDocumento As String) As List(Of ProcessoTJDocumentoParametro)

            Dim raProcessoTJDocumento As DAORecordset = Nothing
            Dim listaProcessoTJDocumento As New List(Of ProcessoTJDocumentoParametro)()

            Try

                ' pDocumento is placed unquoted in the WHERE clause, so it must be numeric text.
                If Not supConsultaSQL(String.Format("SELECT * FROM ProcessoTJDocumentoParametro WHERE Documento = {0}", pDocumento), 512, glbDataBaseODBC, raProcessoTJDocumento) Then
                    Throw New System.Exception(String.Format("Erro ao buscar lista de parâmetros do documento. {0}", Err.Description))
                End If

                With raProcessoTJDocumento
                    Do While Not .EOF

                        Dim processoTJ As New ProcessoTJDocumentoParametro
                        processoTJ.Documento = raProcessoTJDocumento.Fields("Documento").Value
                        processoTJ.Nome = raProcessoTJDocumento.Fields("Nome").Value
                        processoTJ.Conteudo = raProcessoTJDocumento.Fields("Valor").Value
                        listaProcessoTJDocumento.Add(processoTJ)

                        .MoveNext()
                    Loop
                End With

                Return listaProcessoTJDocumento

            Catch ex As Exception
                ' Any error, including the query failure above, is rethrown with a prefix that
                ' keeps the inner message.
                Throw New System.Exception(String.Concat("Ocorreu um problema ao carregar lista de parâmetros do documento: ", ex.Message))
            Finally
                ' Runs on success and on error, so the recordset is closed in both cases.
                If raProcessoTJDocumento IsNot Nothing Then raProcessoTJDocumento.Close()
            End Try

        End Function

        ''' <summary>
        ''' Looks up one parameter by document and name.
        ''' </summary>
        Private Function Carregar(pDocumento As Long, pNome As String) As ProcessoTJDocumentoParametro

            Dim raProcessoTJDocumento As DAORecordset = Nothing
            Dim ProcessoTJ As ProcessoTJDocumentoParametro = Nothing

            Try
                If Not supConsultaSQL(String.Format("SELECT * FROM ProcessoTJDocumentoParametro WHERE Documento = {0} and Nome = '{1}'", pDocumento, supDuplicaApostrofo(pNome)), 512, glbDataBaseODBC, raProcessoTJDocumento) Then
                    Throw New System.Exception(String.Format("Erro ao buscar dados do parâmetro do documento: {0}", Err.Description))
                End If

                ' Exactly one matching row is required; zero rows, or more than one, leave the
                ' result as Nothing.
                If raProcessoTJDocumento.RecordCount = 1 Then
                    ProcessoTJ = New ProcessoTJDocumentoParametro()
                    ProcessoTJ.Documento = raProcessoTJDocumento.Fields("Documento").Value
                    ProcessoTJ.Nome = raProcessoTJDocumento.Fields("Nome").Value
                    ProcessoTJ.Conteudo = raProcessoTJDocumento.Fields("Valor").Value
                End If

                Return ProcessoTJ

            Catch ex As Exception
                Throw New System.Exception(String.Concat("Ocorreu um problema ao carregar dados do parâmetro do documento: ", ex.Message))
            Finally
                If raProcessoTJDocumento IsNot Nothing Then raProcessoTJDocumento.Close()
            End Try

        End Function

    End Class

End Namespace
