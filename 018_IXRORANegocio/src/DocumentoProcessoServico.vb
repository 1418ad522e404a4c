' Reads and writes rows of DocumentoProcesso through the LannoLia recordset helpers. Each public
' read builds a WHERE fragment and hands it to Carregar. Carregar joins the SAJ document type for
' its CNJ code and the nível de sigilo for its TJE code, and returns rows in nrSequencia order.
' Adicionar inserts a new row, and AtualizarDocumentos rewrites only the content of rows found by
' process and sequence. ObterProximaSequencia gives one past the highest sequence of a process, a
' value suited to the Sequencia of a new document.
Imports IXRORA.Dominio
Imports LannoLia
Imports VBLibrary

Namespace IXRORA.Negocio
    ''' <summary>
    ''' The documents of a process (table DocumentoProcesso) for the court integrations and the screens. The
    ''' documents come with their court type (SAJ_TipoDocumento) and nível de sigilo (NivelSigilo).
    ''' </summary>
    Public Class DocumentoProcessoServico

        ''' <summary>
        ''' The documents of the process of the given types, in sequence order.
        ''' </summary>
        Public Shared Function CarregarDocumentosProcesso(codigoProcesso As Integer, tiposDocumento As List(Of TipoDocumento)) As List(Of DocumentoProcesso)
            ' tiposDocumento must hold at least one type: an empty list makes the condition end in
            ' IN (), and a Nothing list throws inside ListarTipos.
            Return Carregar($"D.cdProcesso = {codigoProcesso} AND D.cdTipoDocumento IN ({ListarTipos(tiposDocumento)})")
        End Function

        ''' <summary>
        ''' The document of the process at that sequence when it is of one of the types; otherwise Nothing.
        ''' </summary>
        Public Shared Function CarregarDocumentosProcesso(codigoProcesso As Integer, tiposDocumento As List(Of TipoDocumento), sequencia As Integer) As DocumentoProcesso
            ' FirstOrDefault gives Nothing both when the sequence does not exist and when the
            ' document there is of a type not in the list.
            Return Carregar($"D.cdProcesso = {codigoProcesso} AND D.nrSequencia = {sequencia} AND D.cdTipoDocumento IN ({ListarTipos(tiposDocumento)})").FirstOrDefault()
        End Function

        ''' <summary>
        ''' The documents of a petição intermediária of the process, of the given types: its own document (at
        ''' sequencia) and those attached to it.
        ''' </summary>
        Public Shared Function CarregarDocumentosProcessoPelaPeticao(codigoProcesso As Integer, codigoPeticao As Long, tiposDocumento As List(Of TipoDocumento), sequencia As Integer) As List(Of DocumentoProcesso)
            ' The parentheses keep the OR inside the process and type filters. Without them AND
            ' would bind first, leaving the sequence branch without the type filter and the
            ' petition branch without the process filter.
            Return Carregar($"D.cdProcesso = {codigoProcesso} AND (D.nrSequencia = {sequencia} OR D.cdPetIntermediariaSAJ = {codigoPeticao}) AND D.cdTipoDocumento IN ({ListarTipos(tiposDocumento)})")
        End Function

        ''' <summary>
        ''' The documents attached to a petição intermediária, of the given types.
        ''' </summary>
        Public Shared Function CarregarDocumentosProcessoPelaPeticao(codigoPeticao As Long, tiposDocumento As List(Of TipoDocumento)) As List(Of DocumentoProcesso)
            ' Unlike the overload above, no process code limits the search; the petition code
            ' alone picks the rows.
            Return Carregar($"D.cdPetIntermediariaSAJ = {codigoPeticao} AND D.cdTipoDocumento IN ({ListarTipos(tiposDocumento)})")
        End Function

        Public Shared Function ObterProximaSequencia(codigoProcesso As Integer) As Integer
            ' COALESCE turns the MAX of a process with no documents into 0, so its first document
            ' gets 1; sequences 1, 2 and 5 give 6, and gaps are not reused.
            Return CInt(supValorSQL($"SELECT COALESCE(MAX(nrSequencia), 0) + 1 AS ProximaSequencia FROM DocumentoProcesso WHERE cdProcesso = {codigoProcesso}", 512, glbDataBaseODBC, "ProximaSequencia", 1))
        End Function

        ''' <summary>
        ''' Inserts the document with its content.
        ''' </summary>
        Public Shared Sub Adicionar(documento As DocumentoProcesso)
            If documento Is Nothing Then Throw New Exception("Não foi possível adicionar o documento do processo pois os dados estão vazios.")

            Dim rs As DAORecordset = Nothing
            If Not supCreateRecordset("SELECT * FROM DocumentoProcesso WHERE 1 = 0", 512, Nothing, glbDataBaseODBC, TipoRecordset.RECORDSET_DYNASET, glbPlataforma, rs) Then
                Throw New Exception("Não foi possível adicionar o documento do processo.")
            End If

            rs.AddNew()
            ' documento.Processo must be set; cdProcesso and nrSequencia are the pair
            ' AtualizarDocumentos later uses to find this row.
            rs("cdProcesso").Value = documento.Processo.Codigo
            rs("nrSequencia").Value = documento.Sequencia
            rs("dsDocumento").Value = documento.Descricao
            rs("dtGravaDoc").Value = documento.Data
            ' The content is written with AppendChunk into the binary column rather than assigned
            ' through Value.
            rs("sbDocumento").AppendChunk(documento.Documento)
            ' The optional columns are assigned only when the document carries them, so otherwise
            ' they stay unset on the new row.
            If documento.TipoDocumento.HasValue Then rs("cdTipoDocumento").Value = CInt(documento.TipoDocumento.Value)
            If documento.TipoDocumentoSAJ IsNot Nothing Then rs("cdTipoDocumentoSAJ").Value = documento.TipoDocumentoSAJ.Codigo
            If documento.NivelSigilo IsNot Nothing Then rs("idNivelSigilo").Value = documento.NivelSigilo.Identificador
            If documento.CodigoPeticaoIntermediaria.HasValue Then rs("cdPetIntermediariaSAJ").Value = documento.CodigoPeticaoIntermediaria.Value
            rs.Update(1, False)
            rs.Close()
        End Sub

        ''' <summary>
        ''' Writes back the content of each document (the signed PDFs of a petition).
        ''' </summary>
        Public Shared Sub AtualizarDocumentos(documentos As IEnumerable(Of DocumentoProcesso))
            For Each documento In documentos
                Dim rs As DAORecordset = Nothing
                ' Each document opens and closes its own recordset; an exception on one leaves the
                ' documents before it already updated.
                If Not supCreateRecordset($"SELECT cdProcesso, nrSequencia, sbDocumento FROM DocumentoProcesso WHERE cdProcesso = {documento.Processo.Codigo} AND nrSequencia = {documento.Sequencia}",
                                          512, Nothing, glbDataBaseODBC, TipoRecordset.RECORDSET_DYNASET, glbPlataforma, rs) Then
                    Throw New Exception("Não foi possível atualizar os documentos do processo.")
                End If

                ' A document with no matching row is skipped without error.
                If Not rs.EOF Then
                    rs.Edit()
                    ' Only sbDocumento is selected above among the data columns, so this edit
                    ' changes the content and nothing else of the row.
                    rs("sbDocumento").AppendChunk(documento.Documento)
                    rs.Update(1, False)
                End If
                rs.Close()
            Next
        End Sub

        Private Shared Function ListarTipos(tiposDocumento As List(Of TipoDocumento)) As String
            ' Example: PeticaoIntermediaria and Anexo give "3, 4"; aliases share a number, so CDA
            ' and DocumentoAnexo give "2, 2".
            Return String.Join(", ", tiposDocumento.Select(Function(x) CInt(x)))
        End Function

        Private Shared Function Carregar(condicao As String) As List(Of DocumentoProcesso)
            Dim rs As DAORecordset = Nothing
            ' condicao is pasted into the WHERE clause as it comes; the public overloads build it
            ' only from numbers. The LEFT JOINs keep documents that have no SAJ type or no sigilo.
            If Not supConsultaSQL($"SELECT D.cdProcesso, D.nrSequencia, D.dsDocumento, D.sbDocumento, D.dtGravaDoc,
                                           D.cdTipoDocumento, D.cdTipoDocumentoSAJ, T.cdTipoDocumentoCNJ,
                                           D.idNivelSigilo, N.cdNivelSigiloTJE, D.cdPetIntermediariaSAJ
                                    FROM   DocumentoProcesso D
                                           LEFT JOIN SAJ_TipoDocumento T ON T.cdTipoDocumentoSAJ = D.cdTipoDocumentoSAJ
                                           LEFT JOIN NivelSigilo N ON N.idNivelSigilo = D.idNivelSigilo
                                    WHERE  {condicao}
                                    ORDER BY D.nrSequencia", 512, glbDataBaseODBC, rs) Then
                Throw New Exception("Não foi possível carregar os documentos do processo.")
            End If

            Dim documentos As New List(Of DocumentoProcesso)
            While Not rs.EOF
                ' Null columns become Nothing on the document, except that a sigilo whose TJE code
                ' is null still gets a TJENivelSigilo with code 0. cdTipoDocumento is cast to the
                ' enum without checking that it names a member.
                documentos.Add(New DocumentoProcesso() With {
                    .Processo = New Processo() With {.Codigo = rs("cdProcesso").Value},
                    .Sequencia = rs("nrSequencia").Value,
                    .Descricao = rs("dsDocumento").Value,
                    .Documento = rs("sbDocumento").Value,
                    .Data = rs("dtGravaDoc").Value,
                    .TipoDocumento = If(supIsNull(rs("cdTipoDocumento")), CType(Nothing, TipoDocumento?), CType(CInt(rs("cdTipoDocumento").Value), TipoDocumento)),
                    .TipoDocumentoSAJ = If(supIsNull(rs("cdTipoDocumentoSAJ")), Nothing, New TipoDocumentoSAJ() With {
                        .Codigo = rs("cdTipoDocumentoSAJ").Value,
                        .CodigoCNJ = If(supIsNull(rs("cdTipoDocumentoCNJ")), CType(Nothing, Short?), CShort(rs("cdTipoDocumentoCNJ").Value))}),
                    .NivelSigilo = If(supIsNull(rs("idNivelSigilo")), Nothing, New NivelSigilo() With {
                        .Identificador = rs("idNivelSigilo").Value,
                        .NivelSigiloTJE = New TJENivelSigilo() With {.Codigo = If(supIsNull(rs("cdNivelSigiloTJE")), 0S, CShort(rs("cdNivelSigiloTJE").Value))}}),
                    .CodigoPeticaoIntermediaria = If(supIsNull(rs("cdPetIntermediariaSAJ")), CType(Nothing, Long?), CLng(rs("cdPetIntermediariaSAJ").Value))
                })
                rs.MoveNext()
            End While
            rs.Close()

            Return documentos
        End Function

    End Class
End Namespace
