' Persists TJ process documents in table ProcessoTJDocumento, keyed by Numero plus Documento, and
' reads them back per process and reference date. Adicionar inserts a row with empty binary
' content, or hands an existing key to Atualizar. Atualizar splits the work: when Conteudo is
' present it writes only the binary content through an editable recordset, in 32768-byte chunks;
' otherwise it rewrites every non-key column with one UPDATE. The Obter and ObterVinculados
' overloads all reload the full list through Carregar and then filter it in memory.
Imports LannoLia
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL
Imports IXRORA.Dominio
Imports VBLibrary
Imports TORRAVO.Utils.DateTimeExtensions


Namespace IXRORA.Negocio

    Public Class ProcessoTJDocumentoServico
        Implements IProcessoTJDocumentoServico

        Public Function Adicionar(pProcessoTJ As ProcessoTJDocumento) As Boolean Implements IProcessoTJDocumentoServico.Adicionar
            Return Incluir(pProcessoTJ)
        End Function

        ''' <summary>
        ''' The two update paths are exclusive: with content present only the blob is stored and the
        ''' metadata fields are ignored, and without content only the metadata is rewritten.
        ''' </summary>
        Public Function Atualizar(pProcessoTJ As ProcessoTJDocumento) As Boolean Implements IProcessoTJDocumentoServico.Atualizar
            If VB6Methods.IsNothing6(pProcessoTJ.Conteudo) Then
                Return AtualizarOutros(pProcessoTJ)
            Else
                Return AtualizarConteudo(pProcessoTJ)
            End If
        End Function

        ''' <summary>
        ''' Filters in memory after a full load. Because Carregar sorts by Pagina descending within
        ''' a Documento, a repeated Documento yields its highest page, and a missing one yields
        ''' Nothing.
        ''' </summary>
        Public Function Obter(pNumero As String, pDtReferencia As DateTime, pDocumento As Long) As ProcessoTJDocumento Implements IProcessoTJDocumentoServico.Obter
            Return (From p In Carregar(pNumero, pDtReferencia)
                   Where p.Documento = pDocumento).FirstOrDefault
        End Function

        Public Function Obter(pNumero As String, pDtReferencia As DateTime) As List(Of ProcessoTJDocumento) Implements IProcessoTJDocumentoServico.Obter
            Return Carregar(pNumero, pDtReferencia)
        End Function

        ''' <summary>
        ''' Collects the documents whose DocumentoPai equals pDocumento, within the same date window
        ''' as Carregar. The result is an empty list when none match.
        ''' </summary>
        Public Function ObterVinculados(pNumero As String, pDtReferencia As DateTime, pDocumento As Long) As List(Of ProcessoTJDocumento) Implements IProcessoTJDocumentoServico.ObterVinculados
            Dim listaProcessoTJ = Carregar(pNumero, pDtReferencia), listaVinculados As New List(Of ProcessoTJDocumento)

            For Each processoTJ In (From p In listaProcessoTJ Where p.DocumentoPai = pDocumento)
                listaVinculados.Add(processoTJ)
            Next

            Return listaVinculados
        End Function

        ''' <summary>
        ''' Existence is checked by Numero and Documento only, whatever the DataHora of the stored
        ''' row.
        ''' </summary>
        Private Function Incluir(pProcessoTJ As ProcessoTJDocumento) As Boolean
            ' Both branches return True, and failures are raised as exceptions.
            If Not Existe(pProcessoTJ.Numero, pProcessoTJ.Documento) Then
                ' The new row gets an empty binary (0x) in Conteudo. CONVERT cuts Numero to 25 and
                ' Descricao to 100 characters instead of failing. A Pagina or DocumentoPai that
                ' IsNothing6 reports as missing is written as the SQL literal Null.
                If Not supExecutaSQL(String.Format("INSERT INTO ProcessoTJDocumento ( 
                    Numero, 
                    Documento, 
                    NivelSigilo, 
                    TipoDocumentoLocal,
                    Descricao,
                    TipoDocumento,
                    DataHora, 
                    Conteudo,
                    Pagina,
                    DocumentoPai
                )
                VALUES (
                    CONVERT( VARCHAR(25), '{0}' ),
                    {1},
                    {2},
                    {3},
                    CONVERT( VARCHAR(100), '{4}' ),
                    {5},
                    {6},
                    0x,
                    {7},
                    {8}
                )",
                     supDuplicaApostrofo(pProcessoTJ.Numero),
                     pProcessoTJ.Documento,
                     pProcessoTJ.NivelSigilo,
                     pProcessoTJ.TipoDocumentoLocal,
                     supDuplicaApostrofo(pProcessoTJ.Descricao),
                     pProcessoTJ.TipoDocumento,
                     pProcessoTJ.DataHora.ConvertDateTimeToDatabaseFormat(),
                     VB6Methods.IIf6(VB6Methods.IsNothing6(pProcessoTJ.Pagina), "Null", pProcessoTJ.Pagina),
                     VB6Methods.IIf6(VB6Methods.IsNothing6(pProcessoTJ.DocumentoPai), "Null", pProcessoTJ.DocumentoPai)
                    ), 512, glbDatabase) Then
                    Throw New System.Exception("Ocorreu um problema ao gravar dados do documento.")
                End If
                Return True
            Else
                ' An existing key is passed to Atualizar. If Conteudo is filled in, only the
                ' content is replaced and the other fields of the stored row stay as they were.
                Return Atualizar(pProcessoTJ)
            End If
        End Function

        ''' <summary>
        ''' Existence test used by Incluir; it reads only the Documento column for the
        ''' Numero/Documento pair.
        ''' </summary>
        Private Function Existe(pNumero As String, pDocumento As Long) As Boolean
            Dim raProcessoTJDocumento As DAORecordset = Nothing
            Try
                If Not supConsultaSQL(String.Format("SELECT Documento FROM ProcessoTJDocumento WHERE Numero = '{0}' AND Documento = {1}", supDuplicaApostrofo(pNumero), pDocumento), 512, glbDataBaseODBC, raProcessoTJDocumento) Then
                    Throw New System.Exception(String.Format("Erro ao buscar documento do processo. {0}", Err.Description))
                End If
                ' Any returned row means the key exists; an empty recordset means it does not.
                Return Not raProcessoTJDocumento.EOF
            Finally
                If raProcessoTJDocumento IsNot Nothing Then raProcessoTJDocumento.Close()
            End Try
        End Function

        ''' <summary>
        ''' Loads every document of process pNumero dated on or after the reference day.
        ''' </summary>
        Private Function Carregar(pNumero As String, pDtReferencia As DateTime) As List(Of ProcessoTJDocumento)

            Dim raProcessoTJDocumento As DAORecordset = Nothing
            Dim listaProcessoTJDocumento As New List(Of ProcessoTJDocumento)()

            Try

                ' Convert(Date, ...) drops the time of day, so a reference of 14:30 still includes
                ' rows from 00:00 that day. Rows are sorted by Documento descending, and then by
                ' Pagina descending, with a null Pagina sorted as 0.
                If Not supConsultaSQL(String.Format("SELECT 
	                *
                FROM
	                ProcessoTJDocumento
                WHERE
	                Numero = '{0}'
                    AND DataHora >= Convert( Date, {1} )
                ORDER BY
	                Documento DESC, CONVERT( Int, IsNull( Pagina, 0 ) ) DESC", supDuplicaApostrofo(pNumero), pDtReferencia.ConvertDateTimeToDatabaseFormat), 512, glbDataBaseODBC, raProcessoTJDocumento) Then
                    Throw New System.Exception(String.Format("Erro ao buscar lista de documentos da última consulta. {0}", Err.Description))
                End If

                With raProcessoTJDocumento
                    Do While Not .EOF

                        Dim processoTJ As New ProcessoTJDocumento
                        processoTJ.Numero = CStr(raProcessoTJDocumento.Fields("Numero").Value)
                        processoTJ.Documento = raProcessoTJDocumento.Fields("Documento").Value
                        processoTJ.NivelSigilo = raProcessoTJDocumento.Fields("NivelSigilo").Value
                        processoTJ.TipoDocumentoLocal = raProcessoTJDocumento.Fields("TipoDocumentoLocal").Value
                        processoTJ.Descricao = raProcessoTJDocumento.Fields("Descricao").Value
                        processoTJ.TipoDocumento = raProcessoTJDocumento.Fields("TipoDocumento").Value
                        processoTJ.DataHora = raProcessoTJDocumento.Fields("DataHora").Value
                        processoTJ.Conteudo = raProcessoTJDocumento.Fields("Conteudo").Value
                        ' A blank Pagina or DocumentoPai becomes Nothing, which the write paths
                        ' turn back into SQL Null.
                        processoTJ.Pagina = If(String.IsNullOrWhiteSpace(raProcessoTJDocumento.Fields("Pagina").Value), Nothing, raProcessoTJDocumento.Fields("Pagina").Value)
                        processoTJ.DocumentoPai = If(String.IsNullOrWhiteSpace(raProcessoTJDocumento.Fields("DocumentoPai").Value), Nothing, raProcessoTJDocumento.Fields("DocumentoPai").Value)
                        listaProcessoTJDocumento.Add(processoTJ)

                        .MoveNext()
                    Loop
                End With

                Return listaProcessoTJDocumento

            Catch ex As Exception
                ' All errors, including a failed query, are rewrapped with a prefix, and the
                ' Finally block still closes the recordset.
                Throw New System.Exception(String.Concat("Ocorreu um problema ao carregar dados da última consulta: ", ex.Message))
            Finally
                If raProcessoTJDocumento IsNot Nothing Then raProcessoTJDocumento.Close()
            End Try

        End Function

        ''' <summary>
        ''' Writes only the Conteudo blob of an existing row. It never inserts, so the row must
        ''' already exist, as Incluir ensures.
        ''' </summary>
        Private Function AtualizarConteudo(pProcessoTJ As ProcessoTJDocumento) As Boolean
            Try


                ' Guard for direct calls; when called through Atualizar, content is always present
                ' here.
                If VB6Methods.IsNothing6(pProcessoTJ.Conteudo) Then
                    Return False
                End If

                Dim raProcessoTJ As DAORecordset = Nothing
                ' A dynaset recordset is opened so that the row can be edited in place and the
                ' blob appended in chunks.
                If Not supCreateRecordset(String.Format("SELECT * FROM ProcessoTJDocumento WHERE Numero = '{0}' AND Documento = {1}", supDuplicaApostrofo(pProcessoTJ.Numero), pProcessoTJ.Documento), _
                           512, _
                           glbDatabase, _
                           glbDataBaseODBC, _
                           TipoRecordset.RECORDSET_DYNASET, _
                           glbPlataforma, _
                           raProcessoTJ) Then
                    Throw New System.Exception("Não foi possível carregar documento de processo consultado diretamente no TJ.")
                End If

                ' An unknown Numero/Documento pair is an error here rather than a silent no-op;
                ' the recordset is closed before the throw.
                If raProcessoTJ.RecordCount = 0 Then
                    raProcessoTJ.Close()
                    Throw New System.Exception(String.Format("Não existe registro do documento {0} do processo {1}, consultado diretamente no TJ.", pProcessoTJ.Documento, pProcessoTJ.Numero))
                End If

                Try
                    ' Edit must come before AppendChunk and Update is needed to commit; without
                    ' Update the appended bytes would not be saved.
                    raProcessoTJ.Edit()

                    If pProcessoTJ.Conteudo IsNot Nothing Then
                        If Not GravaBytesBanco(pProcessoTJ.Conteudo, raProcessoTJ.Fields("Conteudo")) Then
                            Throw New System.Exception(String.Format("Não foi possível atualizar registro do documento {0} do processo {1}, consultado diretamente no TJ.", pProcessoTJ.Documento, pProcessoTJ.Numero))
                        End If
                    End If

                    raProcessoTJ.Update(DAOUpdate.dbUpdateRegular, False)
                Finally
                    ' The inner Finally closes the recordset whether or not the write succeeded.
                    raProcessoTJ.Close()
                End Try

            Catch ex As Exception
                ' Errors from either level are rethrown with one common prefix.
                Throw New Exception(String.Format("Ocorreu um problema ao atualizar documentos do processo: {0} ", ex.Message))
            End Try

            Return True

        End Function

        ''' <summary>
        ''' Rewrites every non-key column from pProcessoTJ and leaves Conteudo untouched, so a
        ''' stored blob survives metadata updates.
        ''' </summary>
        Private Function AtualizarOutros(pProcessoTJ As ProcessoTJDocumento) As Boolean

            If Not supExecutaSQL(String.Format("UPDATE ProcessoTJDocumento
            SET
                NivelSigilo = {0},
                TipoDocumentoLocal = {1},
                Descricao = CONVERT( VARCHAR(100), '{2}' ),
                TipoDocumento = {3},
                DataHora = {4},
                Pagina = {5},
                DocumentoPai = {6}
            WHERE
                Numero = '{7}'
                And Documento = {8}",
               pProcessoTJ.NivelSigilo,
               pProcessoTJ.TipoDocumentoLocal,
               supDuplicaApostrofo(pProcessoTJ.Descricao),
               pProcessoTJ.TipoDocumento,
               pProcessoTJ.DataHora.ConvertDateTimeToDatabaseFormat(),
               VB6Methods.IIf6(VB6Methods.IsNothing6(pProcessoTJ.Pagina), "Null", pProcessoTJ.Pagina),
               VB6Methods.IIf6(VB6Methods.IsNothing6(pProcessoTJ.DocumentoPai), "Null", pProcessoTJ.DocumentoPai),
               supDuplicaApostrofo(pProcessoTJ.Numero),
               pProcessoTJ.Documento
                ), 512, glbDatabase) Then
                Throw New System.Exception("Ocorreu um problema ao gravar dados do documento.")
            End If
            Return True

        End Function

        ''' <summary>
        ''' Appends the array to the binary field in slices of 32768 bytes. For example, 70000 bytes
        ''' are appended as 32768, 32768 and then 4464 bytes. An empty array appends nothing, and
        ''' the method always returns True.
        ''' </summary>
        Private Function GravaBytesBanco(pBytes As Byte(), pCampoBinario As DAOField) As Boolean

            ' i steps through 0, 32768, 65536 and so on; Take returns fewer bytes on the last
            ' slice, so no slice goes past the end.
            For i = 0 To pBytes.Length - 1 Step 32768
                pCampoBinario.AppendChunk(pBytes.Skip(i).Take(32768).ToArray())
            Next

            Return True

        End Function

    End Class

End Namespace
