' Stores per-document query results in ConsultaProcessoTJDocumento, keyed by the pair of process
' number and document number. Saving looks the pair up through the single-document read, then
' either inserts a new row or updates the date and XML text in place, so repeated saves of one
' pair overwrite it. Reads can return every document of a process as a list, or one document by
' its pair. Reads use glbDataBaseODBC and writes use glbDatabase, and every failure surfaces as an
' exception with a Portuguese message.
Imports TORRAVO.Utils
Imports IXRORA.Dominio
Imports LannoLia.modSUSQL
Imports LannoLia.modTALMERIA
Imports VBLibrary
Namespace IXRORA.Negocio
Public Class ConsultaProcessoTJDocumentoServico
    Implements IConsultaProcessoTJDocumentoServico

#Region "Metodos Públicos"
    Public Function Adicionar(pProcessoTJ As ConsultaProcessoTJDocumento, pOpcao As ConsultarProcessoOpcao) As Boolean Implements IConsultaProcessoTJDocumentoServico.Adicionar
        Return Incluir(pProcessoTJ, pOpcao)
    End Function

    ''' <summary>
    ''' Called with a number alone, Obter returns a possibly empty list; called with a document
    ''' number as well, it returns one record or Nothing.
    ''' </summary>
    Public Function Obter(pNumero As String) As List(Of ConsultaProcessoTJDocumento) Implements IConsultaProcessoTJDocumentoServico.Obter
        Return Carregar(pNumero)
    End Function

    Public Function Obter(pNumero As String, pDocumento As Long) As ConsultaProcessoTJDocumento Implements IConsultaProcessoTJDocumentoServico.Obter
        Return Carregar(pNumero, pDocumento)
    End Function
#End Region

#Region "Metodos privados"
    ''' <summary>
    ''' Returns True or throws. The existence check uses both Numero and Documento, so the same
    ''' document number under two process numbers is kept in two separate rows.
    ''' </summary>
    Private Function Incluir(pProcessoTJ As ConsultaProcessoTJDocumento, pOpcao As ConsultarProcessoOpcao) As Boolean
        Dim blnSegue As Boolean
        Dim strExecutar As String = String.Empty

        ' When IsNothing6 reports TextoXML as nothing, an empty quoted string is written rather
        ' than NULL; otherwise the text goes through supDuplicaApostrofo. Documento is numeric and
        ' is embedded without quotes.
        If VB6Methods.IsNothing6(Obter(pProcessoTJ.Numero, pProcessoTJ.Documento)) Then
            strExecutar =
                String.Format("INSERT INTO ConsultaProcessoTJDocumento ( 
                    Numero, 
                    Documento, 
                    DataUltimaConsulta, 
                    TextoXML
                )
                VALUES (
                    '{0}',
                    {1},
                    {2},
                    '{3}'
                )", Replace(pProcessoTJ.Numero, "'", "''"), pProcessoTJ.Documento, pProcessoTJ.DataUltimaConsulta.ConvertDateTimeToDatabaseFormat, If(VB6Methods.IsNothing6(pProcessoTJ.TextoXML), "", supDuplicaApostrofo(pProcessoTJ.TextoXML)))
        Else
            ' The UPDATE rewrites only DataUltimaConsulta and TextoXML; the key columns named in
            ' the WHERE clause stay as they are.
            strExecutar =
                String.Format("UPDATE ConsultaProcessoTJDocumento
                SET
                    DataUltimaConsulta = {0}
                    , TextoXML = '{1}'
                WHERE
                    Numero = '{2}'
                    And Documento = {3}",
                    pProcessoTJ.DataUltimaConsulta.ConvertDateTimeToDatabaseFormat, If(VB6Methods.IsNothing6(pProcessoTJ.TextoXML), "", supDuplicaApostrofo(pProcessoTJ.TextoXML)), Replace(pProcessoTJ.Numero, "'", "''"), pProcessoTJ.Documento)
        End If


        ' A False return from supExecutaSQL is turned into an exception.
        If Not supExecutaSQL(strExecutar, 512, glbDatabase) Then
            Throw New System.Exception("Ocorreu um problema ao gravar consulta")
        Else
            blnSegue = True
        End If

        Return blnSegue
    End Function

    ''' <summary>
    ''' Walks the recordset until EOF, adding one object per row. A process with no stored documents
    ''' yields an empty list, not Nothing.
    ''' </summary>
    Private Function Carregar(pNumero As String) As List(Of ConsultaProcessoTJDocumento)
        Dim recBusca As DAORecordset = Nothing
        Dim lstConsultaProcessoTJDocumento As List(Of ConsultaProcessoTJDocumento) = New List(Of ConsultaProcessoTJDocumento)

        Try
            If Not supConsultaSQL(
                String.Format("SELECT 
	                Numero,
	                Documento,
	                DataUltimaConsulta,
	                CAST( CAST( TextoXML as NVARCHAR( MAX ) ) AS TEXT ) AS TextoXML,
	                CAST( CAST( ConteudoXML as NVARCHAR( MAX ) ) AS TEXT ) AS ConteudoXML
                FROM 
                    ConsultaProcessoTJDocumento 
                WHERE 
                    Numero = '{0}'", Replace(pNumero, "'", "''")),
                 512, glbDataBaseODBC, recBusca) Then
                ' Raised inside the Try, so the Catch rewraps it and adds a second prefix.
                Throw New System.Exception(String.Format("Erro ao buscar lista de documentos da última consulta. {0}", Err.Description))
            End If

            With recBusca
                Do Until .EOF

                    lstConsultaProcessoTJDocumento.Add(
                        New ConsultaProcessoTJDocumento() With {
                            .Numero = recBusca.Fields("Numero").Value,
                            .Documento = recBusca.Fields("Documento").Value,
                            .DataUltimaConsulta = recBusca.Fields("DataUltimaConsulta").Value,
                            .TextoXML = recBusca.Fields("TextoXML").Value
                            }
                    )

                    .MoveNext()
                Loop
            End With

            ' Returning from inside the Try still runs the Finally, so the recordset is closed
            ' before the list reaches the caller.
            Return lstConsultaProcessoTJDocumento

        Catch ex As Exception
            Throw New System.Exception(String.Format("Ocorreu um problema ao carregar dados da última consulta: {0}", ex.Message))
        Finally
            If recBusca IsNot Nothing Then Call recBusca.Close()
        End Try

    End Function

    ''' <summary>
    ''' Unlike the list overload, this requires RecordCount to equal 1. Zero or several matching
    ''' rows both yield Nothing, which Incluir takes as absence and answers with an INSERT.
    ''' </summary>
    Private Function Carregar(pNumero As String, pDocumento As Long) As ConsultaProcessoTJDocumento
        Dim recBusca As DAORecordset = Nothing
        Dim objConsultaProcessoTJDocumento As ConsultaProcessoTJDocumento = Nothing

        Try
            If Not supConsultaSQL(
                String.Format("SELECT 
	                Numero,
	                Documento,
	                DataUltimaConsulta,
	                CAST( CAST( TextoXML as NVARCHAR( MAX ) ) AS TEXT ) AS TextoXML,
	                CAST( CAST( ConteudoXML as NVARCHAR( MAX ) ) AS TEXT ) AS ConteudoXML
                FROM 
                    ConsultaProcessoTJDocumento 
                WHERE 
                    Numero = '{0}' 
                    and Documento = {1}", Replace(pNumero, "'", "''"), pDocumento),
                 512, glbDataBaseODBC, recBusca) Then
                Throw New System.Exception(String.Format("Erro ao buscar dados da última consulta. {0}", Err.Description))
            End If

            If recBusca.RecordCount = 1 Then

                objConsultaProcessoTJDocumento =
                    New ConsultaProcessoTJDocumento() With {
                        .Numero = recBusca.Fields("Numero").Value,
                        .Documento = recBusca.Fields("Documento").Value,
                        .DataUltimaConsulta = recBusca.Fields("DataUltimaConsulta").Value,
                        .TextoXML = recBusca.Fields("TextoXML").Value
                    }

            End If
        Catch ex As Exception
            Throw New System.Exception(String.Format("Ocorreu um problema ao carregar dados da última consulta: {0}", ex.Message))
        Finally
            ' Closes the recordset whether the read succeeded or failed.
            If recBusca IsNot Nothing Then Call recBusca.Close()
        End Try

        Return objConsultaProcessoTJDocumento
    End Function
#End Region
End Class
End Namespace
