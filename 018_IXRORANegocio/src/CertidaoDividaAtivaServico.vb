' Manages debt certificates stored in CERTIDAO_DIVIDA_ATIVA with their XML, PDF, person links and
' process links, and keeps them in step with a remote integration service reached through
' CertidaoDividaAtivaProxy. Queries are built as SQL text and run through the sup* helpers against
' glbDataBaseODBC. Result rows are mapped by PopularValoresDoBanco or by similar row builders.
' Import, update, conversion and deletion open a transaction with supBeginTrans, write the local
' rows, and then call the remote service before supCommitTrans, so a remote failure rolls the
' local work back. The proxy and the person, address and process services are held per instance
' and created on first use.
Imports System.Collections.Generic
Imports System.Text
Imports TORRAVO.Utils
Imports LannoLia

Namespace IXRORA.Negocio
''' <summary>
''' Every public method implements a member of ICertidaoDividaAtivaServico, and three private
''' methods do so under prefixed names. The only instance state is the four collaborators below.
''' Separate instances therefore share nothing except the database and global values such as
''' glbDataBaseODBC.
''' </summary>
Public Class CertidaoDividaAtivaServico : Implements ICertidaoDividaAtivaServico

#Region "Membros"

    ''' <summary>
    ''' Backing fields for the properties below. Nothing means the getter will create the default
    ''' implementation. The rest of the class reaches these fields only through the properties, so
    ''' an assigned value is never bypassed.
    ''' </summary>
    Private _certidaoDividaAtivaProxy As DRAVIREL.Integracao.Contracts.ICertidaoDividaAtivaService
    Private _pessoaServico As IPessoaServico
    Private _enderecoServico As IEnderecoServico
    Private _processoServico As IProcessoServico
#End Region

#Region "Propriedades"

    ''' <summary>
    ''' Each service below is created on first use unless one was assigned before. The constructor
    ''' with parameters assigns only the proxy and the person service.
    ''' </summary>
    Private Property ProcessoServico() As IProcessoServico
        Get
            If Me._processoServico Is Nothing Then
                Me._processoServico = New ProcessoServico
            End If
            Return Me._processoServico
        End Get
        Set(ByVal value As IProcessoServico)
            Me._processoServico = value
        End Set
    End Property

    ''' <summary>
    ''' Every remote operation in the class goes through this property: settings validation,
    ''' certificate and XML lookups, PDF retrieval, petition data and the integrated marks.
    ''' Assigning another implementation redirects all of that traffic.
    ''' </summary>
    Private Property CertidaoDividaAtivaProxy() As DRAVIREL.Integracao.Contracts.ICertidaoDividaAtivaService
        Get
            If Me._certidaoDividaAtivaProxy Is Nothing Then
                Me._certidaoDividaAtivaProxy = New DRAVIREL.Integracao.Proxies.CertidaoDividaAtivaProxy()
            End If
            Return Me._certidaoDividaAtivaProxy
        End Get
        Set(ByVal value As DRAVIREL.Integracao.Contracts.ICertidaoDividaAtivaService)
            Me._certidaoDividaAtivaProxy = value
        End Set
    End Property

    Private Property PessoaServico() As IPessoaServico
        Get
            If Me._pessoaServico Is Nothing Then
                Me._pessoaServico = New PessoaServico()
            End If
            Return Me._pessoaServico
        End Get

        Set(ByVal value As IPessoaServico)
            Me._pessoaServico = value
        End Set
    End Property

    Private Property EnderecoServico() As IEnderecoServico
        Get
            If Me._enderecoServico Is Nothing Then
                Me._enderecoServico = New EnderecoServico()
            End If
            Return Me._enderecoServico
        End Get
        Set(ByVal value As IEnderecoServico)
            Me._enderecoServico = value
        End Set
    End Property

#End Region

#Region "Construtores"

    ''' <summary>
    ''' With this constructor all four collaborators start as Nothing, and each getter creates its
    ''' default on first access.
    ''' </summary>
    Public Sub New()


    End Sub

    ''' <summary>
    ''' The setters only store the values. Passing Nothing for either argument therefore falls back
    ''' to the default that the getter creates. The address and process services are never set here
    ''' and always come from their getters.
    ''' </summary>
    Public Sub New(ByVal pCertidaoDividaAtivaService As DRAVIREL.Integracao.Contracts.ICertidaoDividaAtivaService, ByVal pPessoaServico As IPessoaServico)
        Me.CertidaoDividaAtivaProxy = pCertidaoDividaAtivaService
        Me.PessoaServico = pPessoaServico
    End Sub

#End Region

#Region "Métodos Públicos"

    ''' <summary>
    ''' Items are inserted one by one through AdicionarCDA, and this method opens no transaction of
    ''' its own. The first item that throws stops the loop. Items inserted before it stay unless a
    ''' transaction held by the caller rolls them back. The new IDs are discarded.
    ''' </summary>
    Public Sub AdicionarListaCDA(ByVal listaCertidaoDividaAtiva As IEnumerable(Of Dominio.CertidaoDividaAtiva)) Implements ICertidaoDividaAtivaServico.AdicionarListaCDA
        For Each cda As Dominio.CertidaoDividaAtiva In listaCertidaoDividaAtiva
            AdicionarCDA(cda)
        Next
    End Sub

    ''' <summary>
    ''' Returns the ID produced by AdicionarDadosCDA. That method checks that the year and number
    ''' are unique, inserts the row and stores the PDF when one is present.
    ''' </summary>
    Public Function AdicionarCDA(pCDA As Dominio.CertidaoDividaAtiva) As Integer Implements ICertidaoDividaAtivaServico.AdicionarCDA
        Return AdicionarDadosCDA(pCDA)
    End Function

    ''' <summary>
    ''' MontarQueryConsulta turns the filter into SQL, and each row becomes a certificate through
    ''' PopularValoresDoBanco with its XML deserialized. A failed query throws, adding
    ''' Err.Description when Err is set. When no row matches, the result is an empty list, and
    ''' ObterPeloAnoENumero relies on that.
    ''' </summary>
    Public Function ConsultarCDA(filtros As DTOConsultaCDA) As IEnumerable(Of Dominio.CertidaoDividaAtiva) Implements ICertidaoDividaAtivaServico.ConsultarCDA
        Dim daoRecordset As VBLibrary.DAORecordset = Nothing
        If Not supConsultaSQL(MontarQueryConsulta(filtros), 512, glbDataBaseODBC, daoRecordset) Then
            If Err IsNot Nothing Then
                Throw New Exception(String.Format("Ocorreu um problema ao consultar as Certidões de Dívida Ativa.{0}Exceção: {1}", Environment.NewLine, Err.Description))
            Else
                Throw New Exception("Não foi possível consultar as Certidões de Dívida Ativa.")
            End If
        End If

        Dim listaCertidoes As New List(Of Dominio.CertidaoDividaAtiva)

        ' The recordset is read forward once, up to EOF. It is closed only after every row has
        ' been mapped.
        While Not daoRecordset.EOF
            listaCertidoes.Add(PopularValoresDoBanco(daoRecordset))
            daoRecordset.MoveNext()
        End While

        daoRecordset.Close()

        Return listaCertidoes
    End Function

    ''' <summary>
    ''' Returns a map from each certificate ID to the path of its own PDF file written by GerarPDF.
    ''' A row with no stored PDF gets one from the integration service, which is saved to the row
    ''' before the file is written. Every error raised inside the Try, the empty-list check
    ''' included, passes through the Catch below.
    ''' </summary>
    Public Function Imprimir(listaCDAIDs As IEnumerable(Of Integer)) As IDictionary(Of Integer, String) Implements ICertidaoDividaAtivaServico.Imprimir
        Dim caminhosDosArquivos As New Dictionary(Of Integer, String)

        Try
            If listaCDAIDs.Count = 0 Then
                Throw New Exception("Não foi possível imprimir. Selecione pelo menos uma Certidão de Dívida Ativa no Grid.")
            End If

            ' The IDs are joined as plain integers. For example, IDs 5 and 9 give "WHERE ID IN
            ' (5,9)". An ID with no row gets no entry in the result, with no error.
            Dim sql As String = "SELECT ID, ANO, NUMERO, ARQUIVO_PDF FROM CERTIDAO_DIVIDA_ATIVA WHERE ID IN (" & String.Join(",", listaCDAIDs) & ")"
            Dim daoRecordset As VBLibrary.DAORecordset = Nothing

            ' A dynaset recordset is opened here instead of using supConsultaSQL, because the loop
            ' below may edit rows to store a fetched PDF.
            If Not supCreateRecordset(sql, 512, Nothing, glbDataBaseODBC, TipoRecordset.RECORDSET_DYNASET, glbPlataforma, daoRecordset) Then
                If Err IsNot Nothing Then
                    Throw New Exception(String.Format("Ocorreu um problema ao consultar os arquivos das Certidões de Dívida Ativa.{0}Exceção: {1}", Environment.NewLine, Err.Description))
                Else
                    Throw New Exception("Não foi possível consultar os arquivos das Certidões de Dívida Ativa.")
                End If
            End If

            While Not daoRecordset.EOF
                ' A row without a stored PDF gets one from the integration service. The PDF is
                ' rendered from the stored XML when that XML serializes to a non-empty string,
                ' otherwise the service is asked by year and number. The result is written back so
                ' later prints reuse it.
                If supIsNull(daoRecordset("ARQUIVO_PDF")) Then
                    ' ObterPeloAnoENumero reloads the certificate from the table to get its XML
                    ' object, and SerializeToXML turns it back into text for the PDF request.
                    Dim xmlCda As String = ObterPeloAnoENumero(daoRecordset("ANO").Value, daoRecordset("NUMERO").Value).XML.SerializeToXML()
                    Dim pdf As Byte() = Nothing

                    If Not String.IsNullOrEmpty(xmlCda) Then
                        pdf = CertidaoDividaAtivaProxy.ObterPDFPeloXML(xmlCda, daoRecordset("ANO").Value, daoRecordset("NUMERO").Value)
                    Else
                        pdf = CertidaoDividaAtivaProxy.ObterPDFPorAnoENumero(daoRecordset("ANO").Value, daoRecordset("NUMERO").Value)
                    End If

                    ' Edit, AppendChunk and Update write the fetched bytes into ARQUIVO_PDF of the
                    ' current row. The Update arguments are the same as in the other PDF writes of
                    ' this class.
                    daoRecordset.Edit()
                    daoRecordset("ARQUIVO_PDF").AppendChunk(pdf)
                    daoRecordset.Update(1, False)
                End If

                ' The PDF is read again after the possible write-back. A row that still has no
                ' bytes stops the whole print with an error naming the certificate.
                Dim arquivoPDF As Byte() = daoRecordset("ARQUIVO_PDF").Value
                ' The values are read into typed locals: ANO as Short, NUMERO and ID as Integer.
                ' These types match GerarPDF's parameters and the dictionary key.
                Dim ano As Short = daoRecordset("ANO").Value
                Dim numero As Integer = daoRecordset("NUMERO").Value
                Dim idCDA As Integer = daoRecordset("ID").Value

                If arquivoPDF Is Nothing OrElse arquivoPDF.Length <= 0 Then
                    Throw New Exception(String.Format("A Certidão de Dívida Ativa {0}/{1} não possui arquivo disponível para impressão.", ano, numero))
                End If

                ' GerarPDF writes the bytes to disk and returns the full path, which is stored
                ' under the row's ID.
                caminhosDosArquivos.Add(idCDA, GerarPDF(ano, numero, arquivoPDF))

                daoRecordset.MoveNext()
            End While

            daoRecordset.Close()
        Catch ex As Exception
            ' An inner exception whose message contains "404" is reported as the integration
            ' service not being started. Every other error is rethrown unchanged.
            If ex.InnerException IsNot Nothing AndAlso ex.InnerException.Message.Contains("404") Then
                Throw New Exception("Para iniciar a Conversão das Certidões de Dívida Ativa o serviço GARMETIX AR - Integração deve ser inicializado.", ex)
            End If
            Throw ex
        End Try

        Return caminhosDosArquivos
    End Function

    ''' <summary>
    ''' Merges every per-certificate file from the other overload into the single file targetFile.
    ''' The per-certificate files stay in the Impressoes folder after the merge.
    ''' </summary>
    Public Sub Imprimir(listaCDAIDs As IEnumerable(Of Integer), targetFile As String) Implements ICertidaoDividaAtivaServico.Imprimir
        Try

            Dim caminhosDosArquivos As IDictionary(Of Integer, String) = Imprimir(listaCDAIDs)

            GerarUnicoPDF(caminhosDosArquivos.Values, targetFile)

        Catch ex As Exception
            If ex.InnerException IsNot Nothing AndAlso ex.InnerException.Message.Contains("404") Then
                Throw New Exception("Para iniciar a Conversão das Certidões de Dívida Ativa o serviço GARMETIX AR - Integração deve ser inicializado.", ex)
            Else
                ' Unlike the overload above, this one shows ordinary errors in a message box
                ' instead of throwing. Only the "404" case reaches the caller.
                supSMsgBox(ex.Message, vbCritical)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' The footer is written only when ConverteCDAs returns normally. When ConverteCDAs rethrows an
    ''' EndpointNotFoundException, the footer is skipped, and that run leaves a header without a
    ''' footer in the log.
    ''' </summary>
    Public Sub ConverteCertidaoDividaAtiva(controleProgresso As TORRAVO.Utils.ControleProgresso) Implements ICertidaoDividaAtivaServico.ConverteCertidaoDividaAtiva

        ' BaseDirectory is joined by plain concatenation, which relies on it ending with a
        ' directory separator. GerarPDF and the petition log build their paths the same way.
        Dim arquivoLog As String = String.Format("{0}converteCDA.log", AppDomain.CurrentDomain.BaseDirectory)

        ' Each run appends a header and a footer with timestamps to converteCDA.log in the
        ' application folder.
        LogHelper.Add(arquivoLog, New String() {String.Empty, "**************************************************", DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss"), "Início da Conversão de CDAs.", String.Empty})

        ConverteCDAs(controleProgresso, arquivoLog)

        LogHelper.Add(arquivoLog, New String() {String.Empty, "Fim da Conversão de CDAs.", DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss"), "**************************************************", String.Empty})

    End Sub

    ''' <summary>
    ''' codigoProcesso is converted with CLng before the query. A value that cannot become a Long
    ''' therefore throws before any SQL runs. The result holds only certificates that have a row in
    ''' CERTIDAO_DIVIDA_ATIVA_PROCESSO for that process, keyed by certificate ID.
    ''' </summary>
    Public Function ConsultarCDAsVinculadasAoProcesso(codigoProcesso As Object) As IDictionary(Of Integer, String) Implements ICertidaoDividaAtivaServico.ConsultarCDAsVinculadasAoProcesso
        Dim listaCDAs As New Dictionary(Of Integer, String)
        Dim daoRecordSet As VBLibrary.DAORecordset = Nothing

        ' A failed query always throws the same fixed message. Unlike ConsultarCDA, this method
        ' does not add Err.Description.
        If Not supConsultaSQL(String.Format("SELECT  ID_CERTIDAO_DIVIDA_ATIVA, ANO, NUMERO 
                    FROM    CERTIDAO_DIVIDA_ATIVA_PROCESSO 
                            INNER JOIN CERTIDAO_DIVIDA_ATIVA
                                ON CERTIDAO_DIVIDA_ATIVA.ID = CERTIDAO_DIVIDA_ATIVA_PROCESSO.ID_CERTIDAO_DIVIDA_ATIVA
                    WHERE   ID_PROCESSO_CDPROCESSO = {0}", CLng(codigoProcesso)), 512, glbDataBaseODBC, daoRecordSet) Then

            Throw New Exception("Não foi possível consultar as Certidões de Dívida Ativa vinculadas ao Processo.")
        End If

        While Not daoRecordSet.EOF
            ' Values are "ANO_NUMERO", for example "2021_57". Dictionary.Add throws if the same
            ' certificate ID appears in two rows.
            listaCDAs.Add(CInt(daoRecordSet("ID_CERTIDAO_DIVIDA_ATIVA").Value), String.Format("{0}_{1}", daoRecordSet("ANO").Value, daoRecordSet("NUMERO").Value))
            daoRecordSet.MoveNext()
        End While

        daoRecordSet.Close()

        Return listaCDAs
    End Function

    ''' <summary>
    ''' Uses the same join as ConsultarCDAsVinculadasAoProcesso but returns VALOR_TOTAL for each
    ''' certificate ID. Every failure is rethrown as a new Exception whose text carries the process
    ''' code and the original message. This includes a failed CLng and a duplicate ID in
    ''' Dictionary.Add.
    ''' </summary>
    Public Function ConsultarValorCDAsVinculadasAoProcesso(codigoProcesso As Object) As IDictionary(Of Integer, Decimal) Implements ICertidaoDividaAtivaServico.ConsultarValorCDAsVinculadasAoProcesso

        Try
            Dim listaCDAs As New Dictionary(Of Integer, Decimal)
            Dim daoRecordSet As VBLibrary.DAORecordset = Nothing

            If Not supConsultaSQL(String.Format("SELECT  ID_CERTIDAO_DIVIDA_ATIVA, VALOR_TOTAL 
                    FROM    CERTIDAO_DIVIDA_ATIVA_PROCESSO 
                            INNER JOIN CERTIDAO_DIVIDA_ATIVA
                                ON CERTIDAO_DIVIDA_ATIVA.ID = CERTIDAO_DIVIDA_ATIVA_PROCESSO.ID_CERTIDAO_DIVIDA_ATIVA
                    WHERE   ID_PROCESSO_CDPROCESSO = {0}", CLng(codigoProcesso)), 512, glbDataBaseODBC, daoRecordSet) Then

                Throw New Exception("Não foi possível consultar as Certidões de Dívida Ativa vinculadas ao Processo.")
            End If

            While Not daoRecordSet.EOF
                ' The value is formatted as text and parsed back as Decimal.
                listaCDAs.Add(CInt(daoRecordSet("ID_CERTIDAO_DIVIDA_ATIVA").Value), CDec(String.Format("{0}", daoRecordSet("VALOR_TOTAL").Value)))
                daoRecordSet.MoveNext()
            End While

            daoRecordSet.Close()

            Return listaCDAs

        Catch ex As Exception
            Throw New Exception(String.Format("Ocorreu um problema ao Consultar Valor das CDA's Vinculadas ao processo: {0} - {1}", codigoProcesso, ex.Message))
        End Try
    End Function

    Public Sub EnviaDadosPeticionamento(pListaIdsCDA As IEnumerable(Of Integer)) Implements ICertidaoDividaAtivaServico.EnviaDadosPeticionamento
        ' Filing data is sent only when the integration settings validate. Otherwise the call
        ' returns without doing anything.
        If CertidaoDividaAtivaProxy.ValidarConfiguracoesDeIntegracao() Then
            EnviaDadosPeticionamentoInterno(pListaIdsCDA)
        End If
    End Sub

    ''' <summary>
    ''' The query rows are first turned into petition contracts. The recordset is then closed, and
    ''' only after that is the whole list sent in one call to AtualizarDadosPeticionamento. A failed
    ''' query stops the method before any remote call.
    ''' </summary>
    Private Sub EnviaDadosPeticionamentoInterno(ByVal listaIDs As IEnumerable(Of Integer))
        Dim daoRecordSet As VBLibrary.DAORecordset = Nothing

        If Not supConsultaSQL(MontaQueryPeticionamento(listaIDs), 512, glbDataBaseODBC, daoRecordSet) Then
            If Err IsNot Nothing Then
                Throw New Exception(String.Format("Erro ao buscar dados do peticionamento.{0}Exceção: {1}", Environment.NewLine, Err.Description))
            Else
                Throw New Exception("Erro ao buscar dados do peticionamento.")
            End If
        End If

        Dim listaPeticao As IEnumerable(Of DRAVIREL.Integracao.Contracts.PeticaoContract) = PreencheValoresPeticionamento(daoRecordSet)

        ' Closing must come after PreencheValoresPeticionamento, because that method reads the
        ' recordset up to EOF.
        daoRecordSet.Close()

        CertidaoDividaAtivaProxy.AtualizarDadosPeticionamento(listaPeticao)
    End Sub

    ''' <summary>
    ''' Builds a range filter for a single certificate and reuses ConsultarCDA. In Visual Basic,
    ''' indexing the IEnumerable result binds to ElementAtOrDefault, so when no row matches, the
    ''' method returns Nothing instead of throwing. AdicionarDadosCDA depends on that Nothing to
    ''' accept a new year and number.
    ''' </summary>
    Public Function ObterPeloAnoENumero(pAno As Short, pNumero As Integer) As Dominio.CertidaoDividaAtiva Implements ICertidaoDividaAtivaServico.ObterPeloAnoENumero
        Dim dtoConsultaCDA As New DTOConsultaCDA() With {.AnoInicial = pAno, .AnoFinal = pAno, .NumeroFinal = pNumero, .NumeroInicial = pNumero}

        ' Both range bounds are set to the same year and number, so the range filter matches
        ' exactly one certificate. Index 0 assumes that certificate exists.
        Return ConsultarCDA(dtoConsultaCDA)(0)
    End Function

    ''' <summary>
    ''' Wraps the ID in a one-element list. The query indexer returns Nothing when that ID has no
    ''' row, so callers such as ExcluirCDA and AtualizarCDA receive Nothing for an unknown ID.
    ''' </summary>
    Public Function ObterPeloId(pId As Integer) As Dominio.CertidaoDividaAtiva Implements ICertidaoDividaAtivaServico.ObterPeloId
        Return ObterPeloId(New List(Of Integer) From {pId})(0)
    End Function

    Public Function ObterPeloId(pListaIds As IEnumerable(Of Integer)) As IEnumerable(Of Dominio.CertidaoDividaAtiva) Implements ICertidaoDividaAtivaServico.ObterPeloId
        ' An empty ID list is rejected here, before any IN clause is built.
        If pListaIds.Count <= 0 Then
            Throw New ValidationException("É necessário informar pelo menos um identificador para a consulta de Certidões de Dívida Ativa.")
        End If

        Dim listaCertidoes As New List(Of Dominio.CertidaoDividaAtiva)
        Dim sqlSelect As String =
                    "SELECT  ID,
                                ANO,
                                NUMERO,
                                cast(cast(XML_CDA as nvarchar(max)) as text) XML_CDA,
                                VALOR_TOTAL,
                                DATA_GERACAO,
                                DATA_ATUALIZACAO,
                                SITUACAO,
                                NR_VERSAO,
                                ARQUIVO_PDF,
                                INTEGRADO,
                                TIPO_CADASTRO,
                                NUMERO_CADASTRO,
                                VALOR_UFIR
                        FROM    CERTIDAO_DIVIDA_ATIVA"
        ' Each query is ordered by year and number, but the list is filled one block at a time.
        ' With more than 4000 IDs, the result is therefore ordered only within each block, and the
        ' blocks follow the positions of the IDs in the input.
        Dim sqlOrderBy As String = " ORDER BY  ANO, NUMERO"

        Dim sqlWhere As String = String.Empty
        Dim daoRecordset As VBLibrary.DAORecordset = Nothing
        ' IDs are queried in blocks of 4000 per IN list. The counter starts one block ahead and
        ' each pass reads the block just below it. The statement after the loop reads whatever is
        ' left. For 9500 IDs, the loop reads 0–3999 and 4000–7999, then stops at i = 12000, and
        ' the last query reads the remaining 1500. For exactly 4000 IDs the loop never runs and
        ' the last query reads all of them.
        Dim i As Integer = 4000

        While i < pListaIds.Count

            ' For the block that starts at position i - 4000, Skip and Take select at most 4000
            ' IDs, kept in input order.
            sqlWhere = String.Format(" WHERE   ID IN ({0})", String.Join(", ", pListaIds.Skip(i - 4000).Take(4000).ToArray()))

            If Not supConsultaSQL(String.Format("{0} {1} {2}", sqlSelect, sqlWhere, sqlOrderBy), 512, glbDataBaseODBC, daoRecordset) Then
                Throw New Exception()
            End If

            While Not daoRecordset.EOF
                listaCertidoes.Add(PopularValoresDoBanco(daoRecordset))
                daoRecordset.MoveNext()
            End While

            daoRecordset.Close()

            i += 4000
        End While

        ' An ID repeated within one block matches its row only once, and an ID with no row is left
        ' out. The result can therefore be shorter than the input list.
        sqlWhere = String.Format(" WHERE   ID IN ({0})", String.Join(", ", pListaIds.Skip(i - 4000).ToArray()))

        If Not supConsultaSQL(String.Format("{0} {1} {2}", sqlSelect, sqlWhere, sqlOrderBy), 512, glbDataBaseODBC, daoRecordset) Then
            Throw New Exception()
        End If

        While Not daoRecordset.EOF
            listaCertidoes.Add(PopularValoresDoBanco(daoRecordset))
            daoRecordset.MoveNext()
        End While

        daoRecordset.Close()

        Return listaCertidoes
    End Function

    ''' <summary>
    ''' Returns the definition of a lookup grid rather than data: the SQL text, the title, the table
    ''' name and the column layout. The debtor name is read from the first NomeRazaoSocial node of
    ''' the stored XML with the SQL Server xml value method.
    ''' </summary>
    Public Function ConsultaTabela(pAno As Short, pCPFCNPJ As String) As DTOConsulta Implements ICertidaoDividaAtivaServico.ConsultaTabela
        Dim sql As New StringBuilder("SELECT   ANO, 
                                                        NUMERO,
                                                        XML_CDA.value('(/CDAe/Dados/Versao/PartePassiva/Pessoa/NomeRazaoSocial)[1]', 'varchar(150)') AS 'NOME',
                                                        VALOR_TOTAL 
                                                FROM    CERTIDAO_DIVIDA_ATIVA")

        Dim sqlWhere As New StringBuilder

        ' A year of 0 or less means no year filter.
        If pAno > 0 Then
            ' With year 2021 and document "123", the final clause reads: ANO = 2021 AND (…Cpf… =
            ' '123' OR …Cnpj… = '123'). With year 0, the same document filter stands alone,
            ' without the leading AND.
            sqlWhere.Append(String.Format("ANO = {0}", pAno))
        End If
        If Not String.IsNullOrEmpty(pCPFCNPJ) Then

            ' The document filter is wrapped in parentheses so that its OR between the CPF and
            ' CNPJ paths stays grouped with the year condition.
            AdicionarANDouOR(sqlWhere, " AND ")
            ' supDuplicaApostrofo doubles any apostrophe in the document, so the value stays
            ' inside its SQL string literal.
            sqlWhere.Append(String.Format("(XML_CDA.value('(/CDAe/Dados/Versao/PartePassiva/Pessoa/CpfCnpj/Cpf)[1]', 'varchar(11)') = '{0}'", supDuplicaApostrofo(pCPFCNPJ)))

            ' The OR is always added here. The CPF condition was just appended, so the builder is
            ' never empty at this point.
            AdicionarANDouOR(sqlWhere, " OR ")
            sqlWhere.Append(String.Format("XML_CDA.value('(/CDAe/Dados/Versao/PartePassiva/Pessoa/CpfCnpj/Cnpj)[1]', 'varchar(14)') = '{0}')", supDuplicaApostrofo(pCPFCNPJ)))
        End If

        If sqlWhere.Length > 0 Then
            sql.Append(" WHERE " + sqlWhere.ToString())
        End If

        ' Campo, Retorno and the column lists are space-separated entries in the same order as the
        ' SELECT. Column widths line up one to one with the column names.
        Return New DTOConsulta() With {.Titulo = "Consulta de Certidões de Dívida Ativa",
                                       .NomeTabela = "CERTIDAO_DIVIDA_ATIVA",
                                       .Campo = "ANO NUMERO @NOME VALOR_TOTAL",
                                       .Retorno = "Ano Numero",
                                       .SQL = sql.ToString(),
                                       .NomeColunas = "[Ano] [Número] [Nome] [Valor Total]",
                                       .TamanhoColunas = "[5] [12] [43] [15]"
                                       }
    End Function

    ''' <summary>
    ''' Looks up the registered person for the certificate's main debtor by passing the document and
    ''' the name to PessoaServico.ObterPeloCPFCNPJ. What happens when no such person exists is
    ''' decided in that service, not here.
    ''' </summary>
    Public Function ObterPessoaPrincipal(pCertidaoDividaAtiva As Dominio.CertidaoDividaAtiva) As Dominio.Pessoa Implements ICertidaoDividaAtivaServico.ObterPessoaPrincipal
        ' The document is taken from the last Dados entry and its first passive party. The same
        ' entry supplies the name passed to the person lookup.
        Dim cpfCnpj As String = pCertidaoDividaAtiva.XML.Dados.LastOrDefault()?.PartePassiva.FirstOrDefault()?.CpfCnpj.CpfCnpj

        ' The ?. operators make the whole chain Nothing when there is no Dados entry or no passive
        ' party. That case reaches this check and throws with the certificate's year and number.
        If String.IsNullOrWhiteSpace(cpfCnpj) Then
            Throw New Exception(String.Format("O CPF/CNPJ na Certidão de Dívida Ativa {0}/{1} é inválido.", pCertidaoDividaAtiva.Ano, pCertidaoDividaAtiva.Numero))
        End If

        Return PessoaServico.ObterPeloCPFCNPJ(cpfCnpj, pCertidaoDividaAtiva.XML.Dados.LastOrDefault()?.PartePassiva.FirstOrDefault()?.NomeRazaoSocial)
    End Function

    ''' <summary>
    ''' Each remote ID is resolved in two calls: first by ID to learn the year and number, then by
    ''' year and number to get the full contract. The fourth argument, which AtualizarCDA takes from
    ''' pCarregaPDF, is False here. The result holds one contract per processed ID, whether it was
    ''' imported or failed, in input order.
    ''' </summary>
    Public Function ImportarCertidoesDoAR(pListaIdsCertidoesAR As IList(Of Integer), pControleProgresso As TORRAVO.Utils.ControleProgresso) As IEnumerable(Of DRAVIREL.Integracao.Contracts.CertidaoDividaAtivaContract) Implements ICertidaoDividaAtivaServico.ImportarCertidoesDoAR

        pControleProgresso.TipoControle = TORRAVO.Utils.TipoControleProgresso.BARRA_PROGRESSO
        pControleProgresso.Informacao = "Importando Certidões de Dívida Ativa"
        pControleProgresso.ValorMaximo = pListaIdsCertidoesAR.Count
        pControleProgresso.ValorIncremento = 1
        pControleProgresso.Show()

        ' The progress bar is shown before the settings check, so a failed check leaves it visible
        ' to the caller.
        If Not CertidaoDividaAtivaProxy.ValidarConfiguracoesDeIntegracao Then
            Throw New Exception("As configurações do Serviço de Integração do GARMETIX AR não são válidas.")
        End If

        Dim listaCertidoes As New List(Of DRAVIREL.Integracao.Contracts.CertidaoDividaAtivaContract)
        ' The contract variable is declared outside the loop, but every pass assigns it in either
        ' the Try or the Catch. A value left from an earlier ID therefore never carries over.
        Dim certidaoDividaAtivaContract As DRAVIREL.Integracao.Contracts.CertidaoDividaAtivaContract = Nothing

        For Each idCertidaoAR As Integer In pListaIdsCertidoesAR
            Dim cda As Dominio.CertidaoDividaAtiva

            Try
                Dim cdaContract As DRAVIREL.Integracao.Contracts.CertidaoDividaAtivaContract = CertidaoDividaAtivaProxy.ObterCertidaoDividaAtivaPorId(idCertidaoAR)
                certidaoDividaAtivaContract = CertidaoDividaAtivaProxy.ObterCertidaoDividaAtivaPorAnoENumero(cdaContract.Ano, cdaContract.Numero, True, False)
            Catch ex As Exception
                cda = New Dominio.CertidaoDividaAtiva
                ' A failure in either lookup becomes a placeholder contract with the remote ID and
                ' the error text. The failed ID still appears in the returned list.
                certidaoDividaAtivaContract = New DRAVIREL.Integracao.Contracts.CertidaoDividaAtivaContract() With {.ID = idCertidaoAR, .Excecao = ex.Message}

            End Try


            ' When the lookup by year and number returns Nothing without throwing, nothing is
            ' added for that ID, and the list ends up shorter than the input.
            If certidaoDividaAtivaContract IsNot Nothing Then

                ' A contract that already reports an exception is not saved, but it is still added
                ' to the returned list so the caller can show the reason.
                If String.IsNullOrWhiteSpace(certidaoDividaAtivaContract.Excecao) Then

                    Try
                        cda = PreencheValoresCDA(certidaoDividaAtivaContract)

                        ' The insert, the removal of old person links, the new links and the
                        ' remote "integrated" mark share one transaction. A failure in any of them
                        ' rolls back the local rows, and the message is appended to the contract's
                        ' Excecao.
                        supBeginTrans()

                        ' The new local ID is stored on cda before the person links are written,
                        ' because ExcluirPessoasCDA and AdicionarPessoaCDA both use it.
                        cda.ID = AdicionarCDA(cda)

                        ' Person links are cleared before relinking, so importing the same
                        ' certificate again replaces its debtors rather than adding to them.
                        ExcluirPessoasCDA(cda)

                        ' ObterOuImportarPessoasCDA takes the people from the last Dados entry of
                        ' the contract XML and finds, creates or refreshes each one. It can also
                        ' add person and address records along the way.
                        For Each pessoa As Dominio.Pessoa In ObterOuImportarPessoasCDA(certidaoDividaAtivaContract)
                            AdicionarPessoaCDA(cda.ID, pessoa.Codigo)
                        Next

                        ' The remote integrated mark uses the remote ID that the contract still
                        ' holds. The ID is replaced only after this call.
                        CertidaoDividaAtivaProxy.AtualizarCDAIntegrada(certidaoDividaAtivaContract.ID)
                        ' After a successful import, the contract carries the local ID instead of
                        ' the remote one. Callers receive local IDs for saved certificates.
                        certidaoDividaAtivaContract.ID = cda.ID

                        supCommitTrans()
                    Catch ex As Exception
                        supRollback()
                        certidaoDividaAtivaContract.Excecao += String.Format("{0}{1}", Environment.NewLine, ex.Message)
                    End Try
                End If

                listaCertidoes.Add(certidaoDividaAtivaContract)
            End If

            ' The bar advances once per input ID, failed and skipped IDs included, so it reaches
            ' ValorMaximo at the end of the loop.
            pControleProgresso.Incrementar()
        Next

        Return listaCertidoes
    End Function

    ''' <summary>
    ''' Removes every person link of pCDA.ID in a single statement. Import and update call this
    ''' method before relinking. A failure is reported as a ValidationException that includes
    ''' Err.Description when one is available.
    ''' </summary>
    Public Sub ExcluirPessoasCDA(pCDA As Dominio.CertidaoDividaAtiva) Implements ICertidaoDividaAtivaServico.ExcluirPessoasCDA
        If Not supExecutaSQL($"DELETE FROM CERTIDAO_DIVIDA_ATIVA_PESSOA WHERE ID_CERTIDAO_DIVIDA_ATIVA = {pCDA.ID}", 512, glbDataBaseODBC) Then
            If Err IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(Err.Description) Then
                Throw New ValidationException($"Ocorreu um problema ao excluir as pessoas vinculadas à Certidão de Dívida Ativa {pCDA.Ano} / {pCDA.Numero}.{Environment.NewLine}Detalhes: {Err.Description}.")
            Else
                Throw New ValidationException($"Ocorreu um problema desconhecido ao excluir as pessoas vinculadas à Certidão de Dívida Ativa {pCDA.Ano} / {pCDA.Numero}.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' The filter goes to the remote service unchanged, and the contracts come back as the service
    ''' returns them. Nothing is stored locally.
    ''' </summary>
    Public Function SolicitaCertidoesDoAR(pFiltroCDAContract As DRAVIREL.Integracao.Contracts.FiltrosCertidaoDividaAtivaContract) As IEnumerable(Of DRAVIREL.Integracao.Contracts.CertidaoDividaAtivaContract) Implements ICertidaoDividaAtivaServico.SolicitaCertidoesDoAR

        If Not CertidaoDividaAtivaProxy.ValidarConfiguracoesDeIntegracao() Then
            Throw New Exception("As configurações do servico de integração do GARMETIX AR são inválidas ou o serviço não está disponível.")
        End If

        Return CertidaoDividaAtivaProxy.ObterCertidaoDividaAtiva(pFiltroCDAContract)
    End Function

    ''' <summary>
    ''' Brings each certidão up to the last version the AR holds, its PDF included. One contract comes back per
    ''' certidão, with Excecao telling why it was not updated.
    ''' </summary>
    Public Function AtualizarCDA(pListaIdsCDA As IEnumerable(Of Integer), pControleProgresso As TORRAVO.Utils.ControleProgresso) As IEnumerable(Of DRAVIREL.Integracao.Contracts.CertidaoDividaAtivaContract) Implements ICertidaoDividaAtivaServico.AtualizarCDA
        ' pControleProgresso may be Nothing here, and only its text is set. Each ID is updated
        ' with its PDF loaded. An exception from loading the local certificate or from the remote
        ' lookup stops the loop, and the contracts gathered so far are not returned.
        Dim listaCertidoes As New List(Of DRAVIREL.Integracao.Contracts.CertidaoDividaAtivaContract)

        For Each idCDA As Integer In pListaIdsCDA
            If pControleProgresso IsNot Nothing Then
                pControleProgresso.Informacao = "Atualizando Certidões de Dívida Ativa..."
            End If
            listaCertidoes.AddRange(AtualizarCDA(idCDA, True))
        Next

        Return listaCertidoes
    End Function

    ''' <summary>
    ''' Replaces the data of the certidão (XML, values, version, cadastro, situation, and the PDF when pCarregaPDF) and
    ''' its persons by those of its last version in the AR, in one transaction. Returns the AR's contract, with Excecao
    ''' set when the update failed.
    ''' </summary>
    Public Function AtualizarCDA(pIdsCDA As Integer, pCarregaPDF As Boolean) As IEnumerable(Of DRAVIREL.Integracao.Contracts.CertidaoDividaAtivaContract) Implements ICertidaoDividaAtivaServico.AtualizarCDA
        ' The local certificate supplies the year and number for the remote lookup. These two
        ' calls sit outside the Try below, so their errors propagate instead of being stored in
        ' Excecao.
        Dim cda As Dominio.CertidaoDividaAtiva = ObterPeloId(pIdsCDA)
        Dim certidaoDividaAtivaContract As DRAVIREL.Integracao.Contracts.CertidaoDividaAtivaContract =
            CertidaoDividaAtivaProxy.ObterCertidaoDividaAtivaPorAnoENumero(cda.Ano, cda.Numero, True, pCarregaPDF)

        If certidaoDividaAtivaContract Is Nothing Then
            certidaoDividaAtivaContract = New DRAVIREL.Integracao.Contracts.CertidaoDividaAtivaContract() With {
                .Ano = cda.Ano, .Numero = cda.Numero, .Valor = cda.ValorTotal, .Situacao = cda.Situacao,
                .Excecao = $"A Certidão de Dívida Ativa {cda.Ano}/{cda.Numero} não foi encontrada no GARMETIX AR."}
        ElseIf String.IsNullOrWhiteSpace(certidaoDividaAtivaContract.Excecao) Then
            Try
                ' The deserialized object and TextXML both come from the same contract text.
                ' AtualizaDadosCDA writes TextXML when it is present.
                cda.XML = certidaoDividaAtivaContract.XML.DeserializeXml(Of Dominio.CertidaoDividaAtivaXML)()
                cda.TextXML = certidaoDividaAtivaContract.XML
                cda.ValorTotal = certidaoDividaAtivaContract.Valor
                cda.ValorUfir = certidaoDividaAtivaContract.ValorUfir
                cda.DataAtualizacao = certidaoDividaAtivaContract.DataAtualizacao
                cda.NumeroVersao = certidaoDividaAtivaContract.NumeroVersao
                cda.TipoCadastro = certidaoDividaAtivaContract.TipoCadastro
                cda.NumeroCadastro = certidaoDividaAtivaContract.NumeroCadastro
                cda.Situacao = MapearSituacaoDoAR(certidaoDividaAtivaContract.Situacao, certidaoDividaAtivaContract.FaseCobranca)
                ' The PDF is copied onto cda even when pCarregaPDF is False. AtualizaDadosCDA
                ' writes it to the table only when that flag is set.
                cda.ArquivoPDF = certidaoDividaAtivaContract.PDF

                supBeginTrans()

                AtualizaDadosCDA(cda, pCarregaPDF)

                ' The links are removed and rebuilt from the contract, so after a successful
                ' update the stored debtors match the latest remote XML.
                ExcluirPessoasCDA(cda)

                For Each pessoa As Dominio.Pessoa In ObterOuImportarPessoasCDA(certidaoDividaAtivaContract)
                    AdicionarPessoaCDA(cda.ID, pessoa.Codigo)
                Next

                supCommitTrans()
            Catch ex As Exception
                supRollback()
                certidaoDividaAtivaContract.Excecao += String.Format("{0}{1}", Environment.NewLine, ex.Message)
            End Try
        End If

        ' The local ID is written into the contract on every path, including the not-found and
        ' failed cases. Callers can therefore match each result to the certificate they selected.
        certidaoDividaAtivaContract.ID = cda.ID

        Return New List(Of DRAVIREL.Integracao.Contracts.CertidaoDividaAtivaContract) From {certidaoDividaAtivaContract}
    End Function

    Private Function MapearSituacaoDoAR(pSituacao As Short, pFase As Short) As Dominio.CertidaoDividaAtivaSituacao
        Dim pSituacaoCDA As Dominio.CertidaoDividaAtivaSituacao

        ' Ativa becomes Ajuizada only in phase 1, and any other phase becomes SemInformacao.
        ' Values outside the four known situations also become SemInformacao.
        Select Case EnumHelper.GetByValue(Of Dominio.SituacaoCDAAR)(pSituacao)
            Case Dominio.SituacaoCDAAR.Ativa
                If pFase = 1 Then
                    pSituacaoCDA = Dominio.CertidaoDividaAtivaSituacao.Ajuizada
                Else
                    pSituacaoCDA = Dominio.CertidaoDividaAtivaSituacao.SemInformacao
                End If
            Case Dominio.SituacaoCDAAR.Cancelada
                pSituacaoCDA = Dominio.CertidaoDividaAtivaSituacao.Cancelada
            Case Dominio.SituacaoCDAAR.Quitada
                pSituacaoCDA = Dominio.CertidaoDividaAtivaSituacao.Quitada
            Case Dominio.SituacaoCDAAR.Suspensa
                pSituacaoCDA = Dominio.CertidaoDividaAtivaSituacao.Suspenso
            Case Else
                pSituacaoCDA = Dominio.CertidaoDividaAtivaSituacao.SemInformacao
        End Select

        Return pSituacaoCDA
    End Function

    ''' <summary>
    ''' Loads the certificate and hands it to ExcluirDadosCDA, whose refusals and errors reach the
    ''' caller directly. The list overload instead records them per certificate.
    ''' </summary>
    Public Sub ExcluirCDA(pIDCDA As Integer) Implements ICertidaoDividaAtivaServico.ExcluirCDA
        ExcluirDadosCDA(ObterPeloId(pIDCDA))
    End Sub

    ''' <summary>
    ''' All certificates are loaded in one ObterPeloId call while the bar is indeterminate. The bar
    ''' then counts only the certificates that were found, and the result holds one row for each of
    ''' them.
    ''' </summary>
    Public Function ExcluirCDA(pListaIdsSelecionados As IEnumerable(Of Integer), pControleProgresso As TORRAVO.Utils.ControleProgresso) As IEnumerable(Of DTOResultadoProcessamentoCDA) Implements ICertidaoDividaAtivaServico.ExcluirCDA

        pControleProgresso.TipoControle = TORRAVO.Utils.TipoControleProgresso.INDETERMINADO
        pControleProgresso.Informacao = "Buscando dados das certidões selecionadas..."
        pControleProgresso.Show()

        Dim cdas As IEnumerable(Of Dominio.CertidaoDividaAtiva) = ObterPeloId(pListaIdsSelecionados)

        pControleProgresso.TipoControle = TORRAVO.Utils.TipoControleProgresso.BARRA_PROGRESSO
        pControleProgresso.Informacao = "Excluindo dados das certidões..."
        pControleProgresso.ValorMaximo = cdas.Count
        pControleProgresso.ValorIncremento = 1

        Dim listaResultado As New List(Of DTOResultadoProcessamentoCDA)
        Dim resultado As DTOResultadoProcessamentoCDA = Nothing

        For Each cda As Dominio.CertidaoDividaAtiva In cdas
            ' The result row is created before the deletion is attempted, so a failure is
            ' recorded against that certificate. The other certificates are still processed.
            resultado = New DTOResultadoProcessamentoCDA() With {.ID = cda.ID, .Ano = cda.Ano, .Numero = cda.Numero, .Valor = cda.ValorTotal}
            Try
                pControleProgresso.Informacao = $"Excluindo dados da Certidão de Dívida Ativa {cda.Ano}/{cda.Numero}..."

                ' The displayed name comes from the last passive party of the last Dados entry,
                ' whereas ObterPessoaPrincipal takes the first party. An error here, such as a
                ' certificate without XML, is recorded in Excecao the same way as a failed
                ' deletion.
                resultado.Nome = cda.XML.Dados.LastOrDefault()?.PartePassiva.LastOrDefault()?.NomeRazaoSocial
                ExcluirDadosCDA(cda)
            Catch ex As Exception
                resultado.Excecao = ex.Message
            Finally
                listaResultado.Add(resultado)
                pControleProgresso.Incrementar()
            End Try
        Next

        Return listaResultado
    End Function

    ''' <summary>
    ''' Returns the persons linked to the certificate with the given year and number, each built by
    ''' PreenchePessoasCDA. The WHERE on the certificate columns drops link rows without a matching
    ''' certificate, so the first LEFT JOIN behaves like an inner join. A person with several
    ''' ENDERECO rows appears once per address row, each time with that row's e-mail.
    ''' </summary>
    Public Function ObterPessoas(pAnoCDA As Short, pNumeroCDA As Integer) As IEnumerable(Of Dominio.Pessoa) Implements ICertidaoDividaAtivaServico.ObterPessoas
        Dim daoRecordSet As VBLibrary.DAORecordset = Nothing, listaPessoas As New List(Of Dominio.Pessoa)

        If Not supConsultaSQL($" SELECT  PESSOA.CDPESSOA, 
                                PESSOA.NMPESSOA,
                                PESSOA.NAPESSOA,
                                PESSOA.NRCNPJCPF,
                                PESSOA.DTNASCIMENTO,
                                PESSOA.INNATUREZAJURIDICA,
                                ENDERECO.DSEMAIL 
                        FROM    CERTIDAO_DIVIDA_ATIVA_PESSOA 
                                LEFT JOIN CERTIDAO_DIVIDA_ATIVA 
                                    ON  CERTIDAO_DIVIDA_ATIVA.ID = CERTIDAO_DIVIDA_ATIVA_PESSOA.ID_CERTIDAO_DIVIDA_ATIVA 
                                LEFT JOIN PESSOA 
                                    ON  PESSOA.CDPESSOA = CERTIDAO_DIVIDA_ATIVA_PESSOA.ID_PESSOA_CDPESSOA 
                                LEFT JOIN ENDERECO
                                    ON  ENDERECO.CDPESSOA = CERTIDAO_DIVIDA_ATIVA_PESSOA.ID_PESSOA_CDPESSOA
                        WHERE   CERTIDAO_DIVIDA_ATIVA.ANO = {pAnoCDA} 
                                AND CERTIDAO_DIVIDA_ATIVA.NUMERO = {pNumeroCDA} ", 512, glbDataBaseODBC, daoRecordSet) Then

            If Err IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(Err.Description) Then
                Throw New ValidationException($"Ocorreu um problema ao carregar as pessoas vinculadas à Certidão de Dívida Ativa {pAnoCDA}/{pNumeroCDA}.{Environment.NewLine}Detalhes: {Err.Description}")
            Else
                Throw New ValidationException($"Ocorreu um problema desconhecido ao carregar as pessoas vinculadas à Certidão de Dívida Ativa {pAnoCDA}/{pNumeroCDA}.")
            End If
        End If

        While Not daoRecordSet.EOF
            listaPessoas.Add(PreenchePessoasCDA(daoRecordSet))
            daoRecordSet.MoveNext()
        End While

        daoRecordSet.Close()

        Return listaPessoas
    End Function

    ''' <summary>
    ''' Returns details of the first process linked to the certificate. The procurator is taken from
    ''' PESSOAPROCESSO rows whose INTIPOPESSOA is 3. A process is left out only when its situation
    ''' is 'B' and its CDJULGAMENTO is 4 or 5. For example, 'B' with 3, 'B' with NULL, and 'A' with
    ''' 4 are all kept.
    ''' </summary>
    Public Function ObterDadosProcesso(pAnoCDA As Short, pNumeroCDA As Integer) As DTODetalhesProcesso Implements ICertidaoDividaAtivaServico.ObterDadosProcesso
        Dim dtoProcesso = CType(Nothing, DTODetalhesProcesso), daoRecordSet As VBLibrary.DAORecordset = Nothing

        If Not supConsultaSQL($" SELECT	PROCESSO.CDPROCESSO,
                        		PROCESSO.DTDISTRIBUICAO,
                        		PROCESSO.NRDISTRIBUICAO,
                        		ADVOGADO.NROAB,
                        		PESSOA.NMPESSOA
                        FROM	CERTIDAO_DIVIDA_ATIVA_PROCESSO
                        		LEFT JOIN CERTIDAO_DIVIDA_ATIVA
                        			ON  CERTIDAO_DIVIDA_ATIVA.ID = CERTIDAO_DIVIDA_ATIVA_PROCESSO.ID_CERTIDAO_DIVIDA_ATIVA
                        		LEFT JOIN PROCESSO
                        			ON	PROCESSO.CDPROCESSO = CERTIDAO_DIVIDA_ATIVA_PROCESSO.ID_PROCESSO_CDPROCESSO
                        		LEFT JOIN PESSOAPROCESSO
                        			ON	PESSOAPROCESSO.CDPROCESSO = CERTIDAO_DIVIDA_ATIVA_PROCESSO.ID_PROCESSO_CDPROCESSO
                        				AND PESSOAPROCESSO.INTIPOPESSOA = 3
                        		LEFT JOIN PESSOA
                        			ON	PESSOA.CDPESSOA = PESSOAPROCESSO.CDPESSOA				
                        		LEFT JOIN ADVOGADO
                        			ON	ADVOGADO.CDPESSOA = PESSOAPROCESSO.CDPESSOA				
                        WHERE	CERTIDAO_DIVIDA_ATIVA.ANO = {pAnoCDA}
                        		AND CERTIDAO_DIVIDA_ATIVA.NUMERO = {pNumeroCDA}
                                AND (PROCESSO.INSITUACAOPROCESSO <> 'B'
                                OR (PROCESSO.CDJULGAMENTO NOT IN (4,5) OR PROCESSO.CDJULGAMENTO IS NULL))", 512, glbDataBaseODBC, daoRecordSet) Then

            If Err IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(Err.Description) Then
                Throw New ValidationException($"Ocorreu um problema ao consultar os dados do processo vinculados à certidão {pAnoCDA} / {pNumeroCDA}.{Environment.NewLine}Detalhes: {Err.Description}.")
            Else
                Throw New ValidationException($"Ocorreu um problema desconhecido ao consultar os dados do processo vinculados à certidão {pAnoCDA} / {pNumeroCDA}.")
            End If
        End If

        ' Only the first matching row is used. When no process matches, Nothing is returned.
        If Not daoRecordSet.EOF Then
            ' NULL columns become 0, Nothing or empty strings, so the returned object never holds
            ' DBNull.
            dtoProcesso = New DTODetalhesProcesso() With {.Codigo = If(supIsNull(daoRecordSet("CDPROCESSO")), 0, daoRecordSet("CDPROCESSO").Value),
                                       .DataDistribuicao = If(supIsNull(daoRecordSet("DTDISTRIBUICAO")), CType(Nothing, DateTime?), daoRecordSet("DTDISTRIBUICAO").Value),
                                       .NumeroDistribuicao = If(supIsNull(daoRecordSet("NRDISTRIBUICAO")), "", daoRecordSet("NRDISTRIBUICAO").Value),
                                       .NumeroOABProcurador = If(supIsNull(daoRecordSet("NROAB")), "", daoRecordSet("NROAB").Value),
                                       .NomeProcurador = If(supIsNull(daoRecordSet("NMPESSOA")), "", daoRecordSet("NMPESSOA").Value)}
        End If

        daoRecordSet.Close()

        Return dtoProcesso
    End Function

    ''' <summary>
    ''' Reads only the code, distribution date and distribution number from PROCESSO.*, with no
    ''' procurator fields. The Catch turns every error into a plain Exception whose text wraps the
    ''' original message, including the ValidationException thrown above.
    ''' </summary>
    Public Function ObterDadosProcesso(pidCDA As Integer) As DTODetalhesProcesso Implements ICertidaoDividaAtivaServico.ObterDadosProcesso
        Try
            Dim dtoProcesso = CType(Nothing, DTODetalhesProcesso), daoRecordSet As VBLibrary.DAORecordset = Nothing

            If Not supConsultaSQL($" SELECT	PROCESSO.*                        		
                            FROM	CERTIDAO_DIVIDA_ATIVA_PROCESSO
                        	    	LEFT JOIN CERTIDAO_DIVIDA_ATIVA
                        		    	ON  CERTIDAO_DIVIDA_ATIVA.ID = CERTIDAO_DIVIDA_ATIVA_PROCESSO.ID_CERTIDAO_DIVIDA_ATIVA
                        		    LEFT JOIN PROCESSO
                            			ON	PROCESSO.CDPROCESSO = CERTIDAO_DIVIDA_ATIVA_PROCESSO.ID_PROCESSO_CDPROCESSO                        		
                            WHERE	CERTIDAO_DIVIDA_ATIVA.ID = {pidCDA}", 512, glbDataBaseODBC, daoRecordSet) Then

                Throw New ValidationException($"Ocorreu um problema ao consultar os dados do processo.{Environment.NewLine}Detalhes: {Err.Description}.")
            End If

            ' Only the first linked process is read, and Nothing is returned when the certificate
            ' has no link.
            If Not daoRecordSet.EOF Then
                dtoProcesso = New DTODetalhesProcesso() With {.Codigo = If(supIsNull(daoRecordSet("CDPROCESSO")), 0, daoRecordSet("CDPROCESSO").Value),
                                       .DataDistribuicao = If(supIsNull(daoRecordSet("DTDISTRIBUICAO")), CType(Nothing, DateTime?), daoRecordSet("DTDISTRIBUICAO").Value),
                                       .NumeroDistribuicao = If(supIsNull(daoRecordSet("NRDISTRIBUICAO")), "", daoRecordSet("NRDISTRIBUICAO").Value)}
            End If

            daoRecordSet.Close()

            Return dtoProcesso
        Catch ex As Exception
            Throw New Exception($"Ocorreu um problema ao consultar os dados do processo.{Environment.NewLine}Detalhes: {ex.Message}.")
        End Try
    End Function

    ''' <summary>
    ''' Returns one line per selected certificate that is Ajuizada, Cancelada, Quitada or Suspenso,
    ''' in the order ObterPeloId returns them. For example, "A Certidão de Dívida Ativa 2021/57 se
    ''' encontra quitada." is followed by a line break.
    ''' </summary>
    Public Function BuscaSituacaoCDA(pListaIdsCDA As IEnumerable(Of Integer), pControleProgresso As TORRAVO.Utils.ControleProgresso) As String Implements ICertidaoDividaAtivaServico.BuscaSituacaoCDA

        pControleProgresso.TipoControle = TORRAVO.Utils.TipoControleProgresso.SEM_BARRA
        pControleProgresso.Informacao = "Buscando a situação das Certidões de Dívida Ativa..."
        pControleProgresso.Show()

        ' Certificates in SemInformacao never produce a message. The result is an empty string
        ' when all selected certificates are in that situation.
        Dim listaCDAs = ObterPeloId(pListaIdsCDA).Where(Function(x) x.Situacao <> Dominio.CertidaoDividaAtivaSituacao.SemInformacao)
        Dim sbMensagens As New StringBuilder

        If listaCDAs.Count > 0 Then

            pControleProgresso.TipoControle = TORRAVO.Utils.TipoControleProgresso.BARRA_PROGRESSO
            pControleProgresso.Informacao = "Verificando a situação das Certidões de Dívida Ativa..."
            pControleProgresso.ValorMaximo = listaCDAs.Count
            pControleProgresso.ValorIncremento = 1

            For Each cda In listaCDAs
                Try
                    ' A situation other than these four produces no line, and SemInformacao has
                    ' already been filtered out.
                    Select Case cda.Situacao
                        Case Dominio.CertidaoDividaAtivaSituacao.Ajuizada
                            sbMensagens.AppendLine(String.Format("A Certidão de Dívida Ativa {0}/{1} se encontra ajuizada.", cda.Ano, cda.Numero))

                        Case Dominio.CertidaoDividaAtivaSituacao.Cancelada
                            sbMensagens.AppendLine(String.Format("A Certidão de Dívida Ativa {0}/{1} se encontra cancelada.", cda.Ano, cda.Numero))

                        Case Dominio.CertidaoDividaAtivaSituacao.Quitada
                            sbMensagens.AppendLine(String.Format("A Certidão de Dívida Ativa {0}/{1} se encontra quitada.", cda.Ano, cda.Numero))

                        Case Dominio.CertidaoDividaAtivaSituacao.Suspenso
                            sbMensagens.AppendLine(String.Format("A Certidão de Dívida Ativa {0}/{1} se encontra suspensa.", cda.Ano, cda.Numero))

                    End Select
                Catch ex As Exception
                    Throw ex
                Finally
                    pControleProgresso.Incrementar()
                End Try
            Next
        End If

        Return sbMensagens.ToString()
    End Function


    ''' <summary>
    ''' This query runs against glbDatabase, whereas the other queries in this class use
    ''' glbDataBaseODBC.
    ''' </summary>
    Public Function ObterSituacao(pAnoCertidao As Short, pNumeroCertidao As Integer) As Dominio.CertidaoDividaAtivaSituacao Implements ICertidaoDividaAtivaServico.ObterSituacao
        ' A certificate that is not found yields the value 0 before being turned into the enum.
        Return EnumHelper.GetByValue(Of Dominio.CertidaoDividaAtivaSituacao)(CInt(supValorSQL($"SELECT SITUACAO FROM CERTIDAO_DIVIDA_ATIVA WHERE ANO = {pAnoCertidao} And NUMERO = {pNumeroCertidao}", 512, glbDatabase, "SITUACAO", 0)))
    End Function

    ''' <summary>
    ''' For each passive party, finds the registered person by document or by name, then creates or
    ''' refreshes it, adds the party's address, and collects the person when the name is new.
    ''' pDataAtualizacao decides whether the name of an existing person is overwritten.
    ''' </summary>
    Public Function ObterOuImportarPessoasCDA(pPartePassiva As IEnumerable(Of Dominio.PessoaCDAe), pDataAtualizacao As DateTime) As IEnumerable(Of Dominio.Pessoa) Implements ICertidaoDividaAtivaServico.ObterOuImportarPessoasCDA
        Dim listaPessoas As New List(Of Dominio.Pessoa)

        For Each pessoa As Dominio.PessoaCDAe In pPartePassiva
            Dim pessoaSAJ As Dominio.Pessoa
            ' A document that converts to 0 is looked up by name. Any other document is looked up
            ' by number.
            Dim cpfCnpj As Decimal = If(String.IsNullOrWhiteSpace(pessoa.CpfCnpj.CpfCnpj), 0D, Convert.ToDecimal(pessoa.CpfCnpj.CpfCnpj))

            If String.IsNullOrWhiteSpace(cpfCnpj) OrElse cpfCnpj = 0 Then
                Dim name As String = pessoa.NomeRazaoSocial

                pessoaSAJ = PessoaServico.ObterPeloNome(name)
            Else
                pessoaSAJ = PessoaServico.ObterPeloCPFCNPJ(cpfCnpj, "")
            End If

            If pessoaSAJ Is Nothing Then

                ' A missing person is created with NaturezaJuridica "J" for a CNPJ and "F"
                ' otherwise.
                pessoaSAJ = New Dominio.Pessoa() With {
                    .NomeCompleto = pessoa.NomeRazaoSocial,
                    .NomeAbreviado = pessoa.NomeRazaoSocial,
                    .CPFCNPJ = cpfCnpj,
                    .NaturezaJuridica = CChar(If(pessoa.CpfCnpj.TipoDocumento = Dominio.TipoDocumentoCpfCnpj.Cnpj, "J", "F")),
                    .DataUltimaAtualizacao = pDataAtualizacao
                }

                ' The code returned by Adicionar is stored on the new person. The address step and
                ' the name check below rely on it.
                pessoaSAJ.Codigo = PessoaServico.Adicionar(pessoaSAJ)

            ElseIf pessoaSAJ.DataUltimaAtualizacao < pDataAtualizacao Then

                pessoaSAJ.DataUltimaAtualizacao = pDataAtualizacao
                pessoaSAJ.NomeCompleto = pessoa.NomeRazaoSocial
                pessoaSAJ.NomeAbreviado = pessoa.NomeRazaoSocial
                PessoaServico.Atualizar(pessoaSAJ)
            End If

            ' An address from the certificate is added for every person with a positive code,
            ' whether the person was created, updated or found unchanged.
            If pessoaSAJ.Codigo > 0 Then
                Dim enderecos As New List(Of Dominio.Endereco)

                Dim pEnderecoPessoa As New Dominio.Endereco() With {
                    .TipoEndereco = Dominio.TipoEndereco.PessoaFisicaJuridica,
                    .Pessoa = New Dominio.Pessoa() With {.Codigo = pessoaSAJ.Codigo},
                    .Logradouro = pessoa.Endereco.Logradouro,
                    .Complemento = pessoa.Endereco.Complemento,
                    .Bairro = pessoa.Endereco.Bairro,
                    .CEP = CInt(pessoa.Endereco.Cep),
                    .NumeroImovel = pessoa.Endereco.Numero,
                    .Municipio = New Dominio.Municipio() With {.Nome = pessoa.Endereco.Municipio, .UF = New Dominio.UnidadeFederacao() With {.Sigla = pessoa.Endereco.Uf}}
                }

                enderecos.Add(pEnderecoPessoa)
                ' The address service receives a one-element list for each person, every time this
                ' method runs.
                EnderecoServico.Adicionar(enderecos)
            End If

            ' People are deduplicated by full name, so two debtors with the same name and
            ' different documents end up as one entry.
            If Not listaPessoas.Exists(Function(p) p.NomeCompleto.Equals(pessoaSAJ.NomeCompleto)) Then
                listaPessoas.Add(pessoaSAJ)
            End If
        Next

        Return listaPessoas
    End Function

    Public Function ObterOuImportarPessoasCDA(pCDAContract As DRAVIREL.Integracao.Contracts.CertidaoDividaAtivaContract) As IEnumerable(Of Dominio.Pessoa) Implements ICertidaoDividaAtivaServico.ObterOuImportarPessoasCDA
        ' Only the passive parties of the last Dados entry are imported, together with the
        ' contract's update date.
        Return ObterOuImportarPessoasCDA(pCDAContract.XML.DeserializeXml(Of Dominio.CertidaoDividaAtivaXML)().Dados.LastOrDefault()?.PartePassiva, pCDAContract.DataAtualizacao)
    End Function

    ''' <summary>
    ''' Inserts one link row without checking for an existing one. Import and update clear the links
    ''' with ExcluirPessoasCDA first, and conversion links one person to a newly inserted
    ''' certificate.
    ''' </summary>
    Public Sub AdicionarPessoaCDA(pIdCDA As Integer, pCodigoPessoa As Integer) Implements ICertidaoDividaAtivaServico.AdicionarPessoaCDA
        If Not supExecutaSQL($" INSERT INTO CERTIDAO_DIVIDA_ATIVA_PESSOA (
                            ID_CERTIDAO_DIVIDA_ATIVA, 
                            ID_PESSOA_CDPESSOA
                        ) VALUES (
                            {pIdCDA}, 
                            {pCodigoPessoa}
                        )", 512, glbDataBaseODBC) Then

            Throw New ValidationException("Erro ao vincular uma Pessoa à Certidão de Dívida Ativa.")
        End If
    End Sub

    ''' <summary>
    ''' Only processes in situation 'A' are included. A certificate linked to two such processes
    ''' appears twice, each time with a single process, ordered by process code.
    ''' </summary>
    Public Function ObterListaCDAProcessos() As IEnumerable(Of Dominio.CertidaoDividaAtiva) Implements ICertidaoDividaAtivaServico.ObterListaCDAProcessos

        Dim listaCDAProcessos As IEnumerable(Of Dominio.CertidaoDividaAtiva)

        Try
            Dim sql As String =
                        "SELECT  PR.cdProcesso, 
                                CDA.ANO, 
                                CDA.NUMERO, 
                                CDA.NR_VERSAO, 
                                CDA.ID, 
                                CDA.VALOR_TOTAL
                        FROM    Processo PR                        
                                INNER JOIN CERTIDAO_DIVIDA_ATIVA_PROCESSO CDAPR 
                                    ON  CDAPR.ID_PROCESSO_CDPROCESSO = PR.cdProcesso 
                                INNER JOIN CERTIDAO_DIVIDA_ATIVA CDA 
                                    ON  CDA.ID = CDAPR.ID_CERTIDAO_DIVIDA_ATIVA
                        WHERE   PR.inSituacaoProcesso = 'A'
                        ORDER BY    PR.cdProcesso"

            Dim daoRecordSet As VBLibrary.DAORecordset = Nothing

            If Not supConsultaSQL(sql, 512, glbDataBaseODBC, daoRecordSet) Then
                Throw New Exception("Ocorreu um erro ao acessar o banco de dados no momento de buscar os processos.")
            End If

            Dim listaCDA_Processos As New List(Of Dominio.CertidaoDividaAtiva)

            While Not daoRecordSet.EOF

                ' Each object carries only the ID, year, number, version, total and a single
                ' process. The XML, the PDF and the dates are not loaded for these objects.
                listaCDA_Processos.Add(New Dominio.CertidaoDividaAtiva() With {
                    .ID = daoRecordSet("ID").Value,
                    .Ano = daoRecordSet("ANO").Value,
                    .Numero = daoRecordSet("NUMERO").Value,
                    .NumeroVersao = daoRecordSet("NR_VERSAO").Value,
                    .ValorTotal = daoRecordSet("VALOR_TOTAL").Value,
                    .Processos = New List(Of Dominio.Processo) From {
                        New Dominio.Processo() With {
                            .Codigo = daoRecordSet("cdProcesso").Value
                        }
                    }
                })

                daoRecordSet.MoveNext()
            End While

            daoRecordSet.Close()

            listaCDAProcessos = listaCDA_Processos

        Catch ex As Exception
            Throw ex
        End Try


        Return listaCDAProcessos

    End Function

#End Region

#Region "Métodos Privados"

    ''' <summary>
    ''' Expects the columns of the SELECTs in this class. ARQUIVO_PDF and NR_VERSAO are not read, so
    ''' the returned object has no PDF or version number.
    ''' </summary>
    Private Function PopularValoresDoBanco(daoRecordset As VBLibrary.DAORecordset) As Dominio.CertidaoDividaAtiva
        Dim certidaoDAO As New Dominio.CertidaoDividaAtiva
        certidaoDAO.ID = daoRecordset("ID").Value
        certidaoDAO.Ano = daoRecordset("ANO").Value
        certidaoDAO.Numero = daoRecordset("NUMERO").Value
        ' The XML column arrives as text because of the casts in the SELECTs, and it is
        ' deserialized here into the domain XML object.
        certidaoDAO.XML = daoRecordset("XML_CDA").Value.ToString().DeserializeXml(Of Dominio.CertidaoDividaAtivaXML)()
        certidaoDAO.ValorTotal = daoRecordset("VALOR_TOTAL").Value
        certidaoDAO.ValorUfir = daoRecordset("VALOR_UFIR").Value
        certidaoDAO.DataGeracao = daoRecordset("DATA_GERACAO").Value
        certidaoDAO.DataAtualizacao = daoRecordset("DATA_ATUALIZACAO").Value
        certidaoDAO.Integrado = daoRecordset("INTEGRADO").Value
        ' SITUACAO holds the enum's numeric value, written with GetValue elsewhere in this class,
        ' and EnumHelper.GetByValue turns it back into the enum.
        certidaoDAO.Situacao = EnumHelper.GetByValue(Of Dominio.CertidaoDividaAtivaSituacao)(daoRecordset("SITUACAO").Value)
        certidaoDAO.TipoCadastro = daoRecordset("TIPO_CADASTRO").Value
        certidaoDAO.NumeroCadastro = daoRecordset("NUMERO_CADASTRO").Value
        Return certidaoDAO
    End Function

    ''' <summary>
    ''' Each filter is added only when its value is set, and the conditions are joined with AND
    ''' through AdicionarANDouOR. A filter with nothing set produces a bare SELECT over the whole
    ''' table.
    ''' </summary>
    Private Function MontarQueryConsulta(filtros As DTOConsultaCDA) As String
        ' The xml column is cast to nvarchar(max) and then to text so the recordset returns it as
        ' a plain string for DeserializeXml.
        Dim sqlSelect As StringBuilder = New StringBuilder("  SELECT  ID, 
                                                    ANO, 
                                                    NUMERO, 
                                                    cast(cast(XML_CDA as nvarchar(max)) as text) XML_CDA, 
                                                    VALOR_TOTAL,
                                                    VALOR_UFIR, 
                                                    DATA_GERACAO, 
                                                    DATA_ATUALIZACAO, 
                                                    SITUACAO, 
                                                    NR_VERSAO, 
                                                    INTEGRADO, 
                                                    TIPO_CADASTRO, 
                                                    NUMERO_CADASTRO 
                                            FROM    CERTIDAO_DIVIDA_ATIVA ")


        Dim where As StringBuilder = New StringBuilder()

        ' The document in the XML is cast to FLOAT before comparing, so leading zeros do not
        ' matter. For example, '01234567890' matches 1234567890.
        If Not String.IsNullOrEmpty(filtros.CpfCnpj) AndAlso filtros.CpfCnpj > 0 Then
            AdicionarANDouOR(where, " AND ")
            where.Append(String.Format("CAST( XML_CDA.value('(/CDAe/Dados/Versao/PartePassiva/Pessoa/CpfCnpj)[1]', 'varchar(150)') AS FLOAT ) = '{0}'", filtros.CpfCnpj))
        End If

        If filtros.AnoInicial > 0 AndAlso filtros.NumeroInicial <> 0 Then
            AdicionarANDouOR(where, " AND ")
            ' Year and number are combined into one comparable value: the 4-digit year followed by
            ' the number padded to 10 digits. For example, 2020/123 becomes 20200000000123. A
            ' range from 2019/500 to 2020/10 therefore covers every certificate between those two
            ' positions, not just numbers 10–500 in each year.
            where.Append(String.Format("CAST(ANO AS VARCHAR(4)) + RIGHT('0000000000' + CAST(NUMERO AS VARCHAR(10)),10) >= {0}{1}", filtros.AnoInicial, filtros.NumeroInicial.ToString.PadLeft(10, "0")))
        End If

        ' The end bound needs only AnoFinal and NumeroFinal to be positive. Either bound can be
        ' used alone, which gives a range open at the other end.
        If filtros.AnoFinal > 0 AndAlso filtros.NumeroFinal > 0 Then
            AdicionarANDouOR(where, " AND ")
            where.Append(String.Format("CAST(ANO AS VARCHAR(4)) + RIGHT('0000000000' + CAST(NUMERO AS VARCHAR(10)),10) <= {0}{1}", filtros.AnoFinal, filtros.NumeroFinal.ToString.PadLeft(10, "0")))
        End If

        ' Zero on either side means no limit. For example, a minimum of 100 with a maximum of 0
        ' returns every certificate whose total is 100 or more.
        If filtros.ValorMinimo > 0 Then
            AdicionarANDouOR(where, " AND ")
            where.Append(String.Format("VALOR_TOTAL >= {0}", supConverteNumeroFormatoAmericano(filtros.ValorMinimo)))
        End If
        If filtros.ValorMaximo > 0 Then
            AdicionarANDouOR(where, " AND ")
            where.Append(String.Format("VALOR_TOTAL <= {0}", supConverteNumeroFormatoAmericano(filtros.ValorMaximo)))
        End If

        If filtros.Situacao IsNot Nothing Then
            AdicionarANDouOR(where, " AND ")
            ' GetValue writes the enum's stored number, the same value PopularValoresDoBanco reads
            ' back.
            where.Append(String.Format("SITUACAO = {0}", filtros.Situacao.GetValueOrDefault().GetValue()))

            ' For SemInformacao, certificates linked to any process are also excluded, even if
            ' their stored situation is SemInformacao.
            If filtros.Situacao = Dominio.CertidaoDividaAtivaSituacao.SemInformacao Then
                AdicionarANDouOR(where, " AND ")
                where.AppendLine("ID NOT IN (SELECT ID_CERTIDAO_DIVIDA_ATIVA FROM CERTIDAO_DIVIDA_ATIVA_PROCESSO)")
            End If
        End If

        ' When Integrada is set, only rows with INTEGRADO = 0 are returned.
        If filtros.Integrada Then
            AdicionarANDouOR(where, " AND ")
            where.Append("INTEGRADO = 0")
        End If

        ' The registration type and the registration number range follow the same rule: 0 or less
        ' turns the condition off.
        If filtros.TipoCadastro > 0 Then
            AdicionarANDouOR(where, " AND ")
            where.AppendLine(String.Format(" TIPO_CADASTRO = {0}", filtros.TipoCadastro))
        End If

        If filtros.NumeroCadastroInicial > 0 Then
            AdicionarANDouOR(where, " AND ")
            where.AppendLine(String.Format(" NUMERO_CADASTRO >= {0}", filtros.NumeroCadastroInicial))
        End If

        If filtros.NumeroCadastroFinal > 0 Then
            AdicionarANDouOR(where, " AND ")
            where.AppendLine(String.Format(" NUMERO_CADASTRO <= {0}", filtros.NumeroCadastroFinal))
        End If

        ' ORDER BY is only added together with WHERE. Without any filter the rows come back in the
        ' order the database returns them.
        If where.Length > 0 Then
            sqlSelect.Append(String.Format(" WHERE {0} ORDER BY ANO, NUMERO ", where.ToString()))
        End If

        Return sqlSelect.ToString()
    End Function

    Private Sub AdicionarANDouOR(ByVal where As StringBuilder, clausula As String)
        ' The length is converted to Boolean, so the separator is added only after the first
        ' condition. With no earlier condition nothing is added.
        If where.Length Then
            where.Append(clausula)
        End If
    End Sub

    ''' <summary>
    ''' Writes data to one file per certificate and returns its full path, which Imprimir collects
    ''' for GerarUnicoPDF.
    ''' </summary>
    Private Function GerarPDF(ano As Short, numero As Integer, data As Byte()) As String

        ' The Impressoes folder is created on demand under the application folder before any file
        ' is written.
        Dim caminho As String = String.Format("{0}Impressoes", AppDomain.CurrentDomain.BaseDirectory)

        If Not IO.Directory.Exists(caminho) Then
            IO.Directory.CreateDirectory(caminho)
        End If

        ' One file per certificate is written under "Impressoes" in the application folder, named
        ' cda_{ano}_{numero}.pdf. For example, 2021/57 becomes cda_2021_57.pdf. Printing the same
        ' certificate again overwrites that file.
        Dim pathArquivoCDA As String = String.Format("{0}Impressoes\cda_{1}_{2}.pdf", AppDomain.CurrentDomain.BaseDirectory, ano, numero)
        Dim ms As New IO.MemoryStream(data)
        Dim fs As IO.FileStream = IO.File.Create(pathArquivoCDA)

        ms.Seek(0, IO.SeekOrigin.Begin)
        ms.CopyTo(fs)

        fs.Close()

        Return pathArquivoCDA
    End Function

    Private Sub ConverteCDAs(pControleProgresso As TORRAVO.Utils.ControleProgresso, pArquivoLog As String)
        ' The query returns only legacy certificates whose year and number are not yet in
        ' CERTIDAO_DIVIDA_ATIVA. A later run therefore picks up where a failed or interrupted run
        ' stopped.
        Dim sqlSelect As Object = MontaQueryConversao()
        Dim daoRecordset As VBLibrary.DAORecordset = Nothing
        Dim quantidadeSucesso As Integer = 0
        Dim quantidadeErro As Integer = 0
        Dim listaCertidoesAR As New List(Of DRAVIREL.Integracao.Contracts.CertidaoDividaAtivaContract)
        Dim cda As Dominio.CertidaoDividaAtiva

        Try
            pControleProgresso.TipoControle = TORRAVO.Utils.TipoControleProgresso.INDETERMINADO
            pControleProgresso.Informacao = "Buscando Certidões de Dívida Ativa..."

            If Not supConsultaSQL(sqlSelect, 512, glbDataBaseODBC, daoRecordset) Then
                Throw New Exception(String.Format("Erro ao consultar dados das Certidões de Dívida Ativa. {0}", Err.Description))
            End If

            pControleProgresso.Informacao = "Convertendo Certidão(ões) de Dívida Ativa..."
            pControleProgresso.TipoControle = CType(1, TORRAVO.Utils.TipoControleProgresso)
            ' RecordCount sets the bar's maximum. The Finally below advances the bar once per
            ' record.
            pControleProgresso.ValorMaximo = daoRecordset.RecordCount
            pControleProgresso.ValorIncremento = 1

            ' Each legacy certificate is converted in its own transaction. An ordinary error rolls
            ' back only that certificate, is counted and logged, and the loop moves on. An
            ' EndpointNotFoundException aborts the whole run, because every later record would
            ' also fail to reach the service.
            While Not daoRecordset.EOF
                Try

                    supBeginTrans()

                    ' The XML text is fetched from the remote service for each row, inside the
                    ' open transaction. AdicionarCDAConversao refuses the row when that text is
                    ' empty.
                    cda = PreencheValoresCDA(daoRecordset)
                    ' The insert returns the new ID, which the person and process links below
                    ' need.
                    cda.ID = AdicionarCDAConversao(cda)

                    ' Exactly one person, the legacy CODIGO_PESSOA, is linked to each converted
                    ' certificate.
                    AdicionarPessoaCDA(cda.ID, daoRecordset("CODIGO_PESSOA").Value)

                    If cda.Processos IsNot Nothing Then
                        ' Processos holds at most one entry here, built by PreencheValoresCDA from
                        ' CD_PROCESSO.
                        AdicionarProcessosCDAConversao(cda)
                    End If

                    ' The remote mark runs before the commit. If the service call fails, the local
                    ' insert and links are rolled back with it.
                    CertidaoDividaAtivaProxy.AtualizarCDAIntegradaPorAnoNumero(cda.Ano, cda.Numero)

                    quantidadeSucesso += 1

                    supCommitTrans()

                Catch ex As ServiceModel.EndpointNotFoundException
                    supRollback()
                    Throw New ServiceModel.EndpointNotFoundException("O serviço GARMETIX AR - Integração não foi inicializado ou o endereço de acesso não está configurado corretamente.", ex)
                Catch ex As Exception
                    supRollback()
                    quantidadeErro += 1
                    LogHelper.Add(pArquivoLog, ex.Message)
                Finally
                    pControleProgresso.Incrementar()
                    ' MoveNext is in Finally so that a failing record is still skipped and the
                    ' loop cannot repeat it.
                    daoRecordset.MoveNext()
                End Try

            End While

            ' The summary counts are written once, after the loop. A run stopped by the endpoint
            ' failure writes no summary.
            LogHelper.Add(pArquivoLog, String.Format("Certidões convertidas com sucesso: {0}{1}Certidões com falha: {2}", quantidadeSucesso, Environment.NewLine, quantidadeErro))

        Catch ex As ServiceModel.EndpointNotFoundException
            ' The endpoint failure is rethrown to the caller after the recordset is closed. Any
            ' other error is only written to the log, and the log is shown anyway.
            pControleProgresso.Ocultar()

            Throw ex
        Catch ex As Exception
            LogHelper.Add(pArquivoLog, ex.Message)
        Finally
            pControleProgresso.Ocultar()
            If daoRecordset IsNot Nothing Then daoRecordset.Close()
        End Try

        ' After a normal end or a logged failure, the log opens for the user. The rethrown
        ' endpoint failure leaves the method before this line.
        FileHelper.Show(pArquivoLog)
    End Sub

    Private Function AdicionarXMLPDFConversao(pAno As Short, pNumero As Integer) As Dominio.CertidaoDividaAtiva
        Dim certidaoDividaAtivaContract As DRAVIREL.Integracao.Contracts.CertidaoDividaAtivaContract = CertidaoDividaAtivaProxy.ObterCertidaoDividaAtivaPorAnoENumero(pAno, pNumero, True, True)

        If certidaoDividaAtivaContract Is Nothing Then
            Throw New Exception(String.Format("Erro ao carregar arquivos da Certidão de Dívida Ativa {0} / {1}", pAno, pNumero))
        End If

        Return New Dominio.CertidaoDividaAtiva With {.TextXML = certidaoDividaAtivaContract.XML,
                                                     .ArquivoPDF = certidaoDividaAtivaContract.PDF
                                                     }
    End Function

    ''' <summary>
    ''' Links only the first process of pCDA. Any failure, including an exception raised by
    ''' supExecutaSQL, is wrapped in a fixed message with the original as the inner exception.
    ''' </summary>
    Private Sub AdicionarProcessosCDAConversao(pCDA As Dominio.CertidaoDividaAtiva)
        Try
            If Not supExecutaSQL($"INSERT INTO CERTIDAO_DIVIDA_ATIVA_PROCESSO (ID_CERTIDAO_DIVIDA_ATIVA, ID_PROCESSO_CDPROCESSO) VALUES ({pCDA.ID},{pCDA.Processos(0).Codigo})", 512, glbDataBaseODBC) Then
                Throw New Exception(Err.Description)
            End If

        Catch ex As Exception
            Throw New Exception("Erro ao tentar adicionar o processo relacionado à Certidão de Dívida Ativa.", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Converted certificates are inserted with INTEGRADO = 1. A certificate whose XML the service
    ''' did not return is rejected before anything is inserted.
    ''' </summary>
    Private Function AdicionarCDAConversao(pCDA As Dominio.CertidaoDividaAtiva) As Integer
        Try
            If String.IsNullOrWhiteSpace(pCDA.TextXML) Then
                Throw New Exception("A certidão não está disponível no GARMETIX AR.")
            End If

            ' Decimals go through ToUSCulture and dates through ConvertDateToDatabaseFormat, and
            ' apostrophes in the XML are doubled. This lets every value sit directly inside the
            ' SQL text.
            Dim idCertidao As Object = supValorSQL(String.Format("INSERT INTO CERTIDAO_DIVIDA_ATIVA (ANO, NUMERO, VALOR_TOTAL,VALOR_UFIR, DATA_GERACAO, DATA_ATUALIZACAO, SITUACAO, XML_CDA, NR_VERSAO, INTEGRADO, TIPO_CADASTRO, NUMERO_CADASTRO) 
                                 OUTPUT INSERTED.ID 
                                 VALUES ({0},{1}, {2}, {3}, {4}, {5}, {6}, '{7}', {8}, 1, {9}, {10})",
                                 pCDA.Ano,
                                 pCDA.Numero,
                                 pCDA.ValorTotal.ToUSCulture(),
                                 pCDA.ValorUfir.ToUSCulture(),
                                 pCDA.DataGeracao.ConvertDateToDatabaseFormat(),
                                 pCDA.DataAtualizacao.ConvertDateToDatabaseFormat(),
                                 pCDA.Situacao.GetValue(),
                                 supDuplicaApostrofo(pCDA.TextXML),
                                 pCDA.NumeroVersao,
                                 pCDA.TipoCadastro,
                                 pCDA.NumeroCadastro), 512, glbDataBaseODBC, "ID", 0)

            ' supValorSQL returns the default 0 when no ID comes back, which counts as a failed
            ' insert.
            If idCertidao <= 0 Then
                Throw New Exception(Err.Description)
            End If

            Dim daoRecordset As VBLibrary.DAORecordset = Nothing

            ' The new row is reopened by its ID as a dynaset, so that the PDF column can be
            ' written through AppendChunk.
            If Not supCreateRecordset($"SELECT ARQUIVO_PDF FROM CERTIDAO_DIVIDA_ATIVA WHERE ID = {idCertidao}", 512, Nothing, glbDataBaseODBC, TipoRecordset.RECORDSET_DYNASET, glbPlataforma, daoRecordset) Then
                Throw New Exception("Não foi possível adicionar o arquivo PDF da Certidão de Dívida Ativa.")
            End If

            If daoRecordset.EOF Then
                daoRecordset.AddNew()
            Else
                daoRecordset.Edit()
            End If

            daoRecordset("ARQUIVO_PDF").AppendChunk(pCDA.ArquivoPDF)
            daoRecordset.Update(1, False)
            daoRecordset.Close()

            Return idCertidao
        Catch ex As Exception
            ' Every failure, the empty-XML check included, is rethrown with the certificate's year
            ' and number in front and the original as the inner exception.
            Throw New Exception($"Erro ao tentar adicionar a Certidão de Dívida Ativa {pCDA.Ano} / {pCDA.Numero}: {ex.Message}", ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds a certificate from one legacy row. NumeroVersao is always 1, the XML text is fetched
    ''' from the integration service for each row, and no PDF is set.
    ''' </summary>
    Private Function PreencheValoresCDA(daoRecordset As VBLibrary.DAORecordset) As Dominio.CertidaoDividaAtiva
        Dim certidao As Dominio.CertidaoDividaAtiva

        certidao = New Dominio.CertidaoDividaAtiva() With {
                .Ano = daoRecordset("ANO").Value,
                .Numero = daoRecordset("NUMERO").Value,
                .DataGeracao = daoRecordset("DATA_GERACAO").Value,
                .DataAtualizacao = daoRecordset("DATA_ATUALIZACAO").Value,
                .ValorTotal = daoRecordset("VALOR_TOTAL").Value,
                .ValorUfir = daoRecordset("VALOR_UFIR").Value,
                .TipoCadastro = daoRecordset("TIPO_CADASTRO").Value,
                .NumeroCadastro = daoRecordset("NUMERO_CADASTRO").Value,
                .NumeroVersao = 1,
                .TextXML = CertidaoDividaAtivaProxy.ObterXMLPorAnoENumero(Convert.ToInt16(daoRecordset("ANO").Value), Convert.ToInt32(daoRecordset("NUMERO").Value)),
                .ArquivoPDF = Nothing
            }

        'Caso não tenha processo relacionado, seta situação SemInformacao
        If (daoRecordset("CD_PROCESSO").Value Is Nothing OrElse String.IsNullOrWhiteSpace(daoRecordset("CD_PROCESSO").Value.ToString())) Then
            certidao.Situacao = Dominio.CertidaoDividaAtivaSituacao.SemInformacao
            certidao.Processos = Nothing
        Else
            ' A legacy row with a process becomes Ajuizada and keeps that single process code,
            ' which ConverteCDAs then links.
            certidao.Situacao = Dominio.CertidaoDividaAtivaSituacao.Ajuizada
            certidao.Processos = New List(Of Dominio.Processo) From {
                                    New Dominio.Processo() With {
                                            .Codigo = daoRecordset("CD_PROCESSO").Value
                                    }
                                }
        End If

        Return certidao
    End Function

    ''' <summary>
    ''' Imported certificates always start as SemInformacao, whatever their state in the revenue
    ''' system. The XML is kept both as text and deserialized.
    ''' </summary>
    Private Function PreencheValoresCDA(pCDAContract As DRAVIREL.Integracao.Contracts.CertidaoDividaAtivaContract) As Dominio.CertidaoDividaAtiva
        Return New Dominio.CertidaoDividaAtiva() With {
                .Ano = pCDAContract.Ano,
                .Numero = pCDAContract.Numero,
                .ValorTotal = pCDAContract.Valor,
                .ValorUfir = pCDAContract.ValorUfir,
                .DataGeracao = pCDAContract.DataGeracao,
                .DataAtualizacao = pCDAContract.DataAtualizacao,
                .NumeroVersao = pCDAContract.NumeroVersao,
                .TipoCadastro = pCDAContract.TipoCadastro,
                .NumeroCadastro = pCDAContract.NumeroCadastro,
                .TextXML = pCDAContract.XML,
                .Situacao = Dominio.CertidaoDividaAtivaSituacao.SemInformacao,
                .ArquivoPDF = pCDAContract.PDF,
                .XML = pCDAContract.XML.DeserializeXml(Of Dominio.CertidaoDividaAtivaXML)()
                }
    End Function

    ''' <summary>
    ''' Groups the legacy CERTIDAO, DEBITOCERTIDAO and TRIBUTODEBITO tables into one row per
    ''' certificate, registration, process and person. Both dates are set to the latest emission
    ''' date, and the sums are 0 when no tribute row matches. A certificate whose debts span two
    ''' registrations produces two rows with the same year and number.
    ''' </summary>
    Private Function MontaQueryConversao()
        ' The NOT IN compares the year followed by the number padded to nine digits on both sides.
        ' For example, 2020/57 becomes 2020000000057.
        Dim sqlSelect As String = "SELECT	    CERTIDAO.dtAnoCertidao						AS ANO, 
                            CERTIDAO.nrCertidao							AS NUMERO, 
                            DEBITOCERTIDAO.cdTipoCadastro               AS TIPO_CADASTRO, 
                            DEBITOCERTIDAO.nrCadastro                   AS NUMERO_CADASTRO, 
                            MAX(CERTIDAO.dtEmissao)						AS DATA_GERACAO, 
                            MAX(CERTIDAO.dtEmissao)						AS DATA_ATUALIZACAO, 
                            COALESCE(SUM(TRIBUTODEBITO.vlTributo),0)	AS VALOR_TOTAL, 
                            COALESCE(SUM(TRIBUTODEBITO.vlUFIR),0)	    AS VALOR_UFIR,
                            CERTIDAO.cdProcesso							AS CD_PROCESSO,                            
                            CERTIDAO.cdPessoa                           AS CODIGO_PESSOA
                 FROM		CERTIDAO 
                            LEFT JOIN	DEBITOCERTIDAO		ON	DEBITOCERTIDAO.dtAnoCertidao = CERTIDAO.dtAnoCertidao AND 
                                                                DEBITOCERTIDAO.nrCertidao    = CERTIDAO.nrCertidao 
                            LEFT JOIN	TRIBUTODEBITO		ON	TRIBUTODEBITO.dtAnoCertidao  = DEBITOCERTIDAO.dtAnoCertidao AND 
                                                                TRIBUTODEBITO.nrCertidao     = DEBITOCERTIDAO.nrCertidao and
                                                                TRIBUTODEBITO.cdTipoCadastro = DEBITOCERTIDAO.cdTipoCadastro and
                                                                TRIBUTODEBITO.nrCadastro     = DEBITOCERTIDAO.nrCadastro and
                                                                TRIBUTODEBITO.dtAnoDebito    = DEBITOCERTIDAO.dtAnoDebito and
                                                                TRIBUTODEBITO.cdDivida       = DEBITOCERTIDAO.cdDivida and
                                                                TRIBUTODEBITO.cdSubDivida    = DEBITOCERTIDAO.cdSubDivida and
                                                                TRIBUTODEBITO.nrParcela      = DEBITOCERTIDAO.nrParcela 
                 WHERE		CONCAT(CERTIDAO.dtAnoCertidao, FORMAT(CERTIDAO.nrCertidao,'000000000')) NOT IN (SELECT CONCAT(ANO, FORMAT(NUMERO, '000000000')) FROM CERTIDAO_DIVIDA_ATIVA) 
                 GROUP BY	CERTIDAO.dtAnoCertidao, 
                            CERTIDAO.nrCertidao, 
                            CERTIDAO.cdProcesso, 
                            DEBITOCERTIDAO.cdTipoCadastro, 
                            DEBITOCERTIDAO.nrCadastro,
                            CERTIDAO.cdPessoa"

        Return sqlSelect
    End Function

    ''' <summary>
    ''' Concatenates the given files page by page into targetFile with iTextSharp, in the order the
    ''' paths are enumerated.
    ''' </summary>
    Private Sub GerarUnicoPDF(listaPDF As IEnumerable(Of String), targetFile As String)

        Dim doc As New iTextSharp.text.Document
        Dim pdfWrt As iTextSharp.text.pdf.PdfWriter
        Dim cb As iTextSharp.text.pdf.PdfContentByte
        Dim imp As iTextSharp.text.pdf.PdfImportedPage
        Dim pdfRead As iTextSharp.text.pdf.PdfReader
        Dim pageCount As Integer = 0, rotation As Integer = 0

        Try
            ' FileMode.Create replaces any existing file at targetFile, and the output is finished
            ' by doc.Close in the Finally.
            pdfWrt = iTextSharp.text.pdf.PdfWriter.GetInstance(doc, New IO.FileStream(targetFile, IO.FileMode.Create))
            doc.Open()

            cb = pdfWrt.DirectContent
            pageCount = 0
            rotation = 0

            For Each pdfCaminho As String In listaPDF

                ' Each source file gets its own reader, which is released with FreeReader and
                ' closed once its pages are imported. Only one source is open at a time.
                pdfRead = New iTextSharp.text.pdf.PdfReader(pdfCaminho)
                pageCount = pdfRead.NumberOfPages

                Dim pgCount As Integer = 0

                While (pgCount < pageCount)

                    pgCount = pgCount + 1
                    ' The page size of every output page is taken from page 1 of its source file,
                    ' so all pages of one certificate share that size.
                    doc.SetPageSize(pdfRead.GetPageSizeWithRotation(1))
                    doc.NewPage()

                    If pgCount = 1 Then
                        Dim anchor As iTextSharp.text.Chunk = New iTextSharp.text.Chunk
                        ' The first page of each source file gets a named destination equal to its
                        ' file path. This lets the merged document link to each certificate.
                        anchor.SetLocalDestination(pdfCaminho)
                        doc.Add(anchor)
                    End If

                    ' GetImportedPage turns page pgCount into a template, and AddTemplate draws it
                    ' onto the current output page. The identity matrix in the Else branch places
                    ' the page unchanged.
                    imp = pdfWrt.GetImportedPage(pdfRead, pgCount)
                    rotation = pdfRead.GetPageRotation(pgCount)

                    ' Pages rotated by 90 or 270 degrees are drawn with a rotating matrix shifted
                    ' by the page height, so they keep their orientation inside the unrotated
                    ' output page.
                    If ((rotation = 90) OrElse (rotation = 270)) Then
                        cb.AddTemplate(imp, 0, -1.0F, 1.0F, 0, 0, pdfRead.GetPageSizeWithRotation(pgCount).Height)
                    Else
                        cb.AddTemplate(imp, 1.0F, 0, 0, 1.0F, 0, 0)
                    End If

                End While

                pdfWrt.FreeReader(pdfRead)
                pdfRead.Close()
            Next

        Catch ex As Exception
            Throw ex
        Finally
            ' The document is closed in Finally, so the target file is finished even when reading
            ' a source PDF fails.
            doc.Close()

        End Try

    End Sub

    ''' <summary>
    ''' Selects one row per process link of the given certificates. Cancelled certificates are left
    ''' out, and so are processes with situation 'B' and CDJULGAMENTO 4 or 5, as in
    ''' ObterDadosProcesso. The OAB number and procurator name come from subqueries over
    ''' PESSOAPROCESSO type 3 with inProcurador 'S'. SQL Server accepts these subqueries only if
    ''' each yields at most one row per process.
    ''' </summary>
    Private Function MontaQueryPeticionamento(ByVal pListaIdsCDA As IEnumerable(Of Integer)) As String
        Dim sqlSelect As String

        sqlSelect = String.Format("SELECT   YEAR(P.DTINCLUSAO)  AS 'ANO_PETICAO',
                                P.CDPROCESSO        AS 'NR_PETICAO',
                                P.NRDISTRIBUICAO    AS 'NR_DISTRIBUICAO',
                                P.DTDISTRIBUICAO    AS 'DATA_DISTRIBUICAO',
                                (
                                    SELECT  ADVOGADO.NROAB 
                                    FROM    PESSOAPROCESSO PE 
                                            JOIN ADVOGADO
                                                ON  ADVOGADO.CDPESSOA = PE.CDPESSOA
                                    WHERE   PE.cdProcesso = P.cdProcesso	
                                            AND PE.inTipoPessoa = 3
                                            AND Advogado.inProcurador = 'S'
                                )                   AS 'NR_INSCRICAO_OAB',
                                (
                                    SELECT  PESSOA.NMPESSOA 
                                    FROM    PESSOAPROCESSO PE 
                                            JOIN PESSOA
                                                ON  PESSOA.CDPESSOA = PE.CDPESSOA
                                            JOIN ADVOGADO
                                                ON  ADVOGADO.CDPESSOA = PE.CDPESSOA
                                    WHERE   PE.CDPROCESSO = P.CDPROCESSO
                                            AND PE.inTipoPessoa = 3	 	 	 	 	     
                                            AND Advogado.inProcurador = 'S'
                                )					AS 'NOME_PROCURADOR',
                                C.ANO				AS 'ANO_CDA',
                                C.NUMERO			AS 'NR_CDA'		
                        FROM    CERTIDAO_DIVIDA_ATIVA_PROCESSO CP 
                                LEFT JOIN CERTIDAO_DIVIDA_ATIVA C 
                                    ON  C.ID = CP.ID_CERTIDAO_DIVIDA_ATIVA 
                                LEFT JOIN PROCESSO P 
                                    ON  P.CDPROCESSO = CP.ID_PROCESSO_CDPROCESSO
                        WHERE	C. ID IN ({0}) 
                                AND C.SITUACAO <> {1}
                                AND (P.INSITUACAOPROCESSO <> 'B'
                                OR (P.CDJULGAMENTO NOT IN (4,5) OR P.CDJULGAMENTO IS NULL))", String.Join(",", pListaIdsCDA.ToArray()), Dominio.CertidaoDividaAtivaSituacao.Cancelada.GetValue())

        Return sqlSelect
    End Function

    ''' <summary>
    ''' Returns one petition contract per distinct NR_PETICAO, reading the recordset up to EOF. The
    ''' caller closes the recordset afterwards.
    ''' </summary>
    Private Function PreencheValoresPeticionamento(pRecordSet As VBLibrary.DAORecordset) As IEnumerable(Of DRAVIREL.Integracao.Contracts.PeticaoContract)
        Dim listaPeticionamentoContract As New Dictionary(Of Integer, DRAVIREL.Integracao.Contracts.PeticaoContract)
        ' Progress of this step is appended to a log file in the application folder.
        Dim pathLog As String = String.Format("{0}LogPC375406.log", AppDomain.CurrentDomain.BaseDirectory)

        LogHelper.Add(pathLog, New String() {String.Empty, "Entrou PreencheValoresPeticionamento " & DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")})

        While Not pRecordSet.EOF
            Dim peticao As DRAVIREL.Integracao.Contracts.PeticaoContract

            ' Rows are grouped by process code (NR_PETICAO). The first row of a process builds the
            ' petition with every certificate the process service links to it. Later rows of the
            ' same process append that row's certificate only when it is not already in the list.
            If listaPeticionamentoContract.ContainsKey(pRecordSet("NR_PETICAO").Value) Then
                Dim certidoes = CType(listaPeticionamentoContract(pRecordSet("NR_PETICAO").Value).CertidoesDividaAtiva, List(Of DRAVIREL.Integracao.Contracts.CertidaoDividaAtivaContract))
                If Not certidoes.Exists(Function(c) c.Ano = pRecordSet("ANO_CDA").Value AndAlso c.Numero = pRecordSet("NR_CDA").Value) Then
                certidoes.Add(New DRAVIREL.Integracao.Contracts.CertidaoDividaAtivaContract() With {
                                                                                                    .Ano = pRecordSet("ANO_CDA").Value,
                                                                                                    .Numero = pRecordSet("NR_CDA").Value
                                                                                                    })
                End If
                ' Every repeated process code is logged, even when its certificate was already in
                ' the list.
                TORRAVO.Utils.LogHelper.Add(pathLog, New String() {"Já existe chave - PreencheValoresPeticionamento, NR_PETICAO: " & pRecordSet("NR_PETICAO").Value})
            Else
                peticao = New DRAVIREL.Integracao.Contracts.PeticaoContract() With {
                    .Ano = pRecordSet("ANO_PETICAO").Value,
                    .Numero = pRecordSet("NR_PETICAO").Value,
                    .NumeroProcessoDistribuicao = pRecordSet("NR_DISTRIBUICAO").Value,
                    .DataAjuizamento = If(String.IsNullOrWhiteSpace(pRecordSet("DATA_DISTRIBUICAO").Value), CType(Nothing, DateTime?), pRecordSet("DATA_DISTRIBUICAO").Value),
                    .IncricaoOAB = pRecordSet("NR_INSCRICAO_OAB").Value,
                    .NomeProcurador = pRecordSet("NOME_PROCURADOR").Value,
                    .CertidoesDividaAtiva = New List(Of DRAVIREL.Integracao.Contracts.CertidaoDividaAtivaContract)
                }

                TORRAVO.Utils.LogHelper.Add(pathLog, New String() {
                                           "NR_PETICAO: " & pRecordSet("NR_PETICAO").Value & " DATA_DISTRIBUICAO: " & pRecordSet("DATA_DISTRIBUICAO").Value & " NUM_DISTRIBUICAO: " & pRecordSet("NR_DISTRIBUICAO").Value
                    })

                ' On this path the current row's own certificate is not added directly. It appears
                ' only if ObterCertidoesVinculadasAoProcesso returns it. The process service is
                ' created here on first use.
                For Each cda As Dominio.CertidaoDividaAtiva In ProcessoServico.ObterCertidoesVinculadasAoProcesso(peticao.Numero)
                    CType(peticao.CertidoesDividaAtiva, List(Of DRAVIREL.Integracao.Contracts.CertidaoDividaAtivaContract)).Add(New DRAVIREL.Integracao.Contracts.CertidaoDividaAtivaContract() With {
                                                      .Ano = cda.Ano,
                                                      .Numero = cda.Numero
                                                      })
                Next

                listaPeticionamentoContract.Add(pRecordSet("NR_PETICAO").Value, peticao)
            End If

            pRecordSet.MoveNext()
        End While

        LogHelper.Add(pathLog, New String() {"Fim PreencheValoresPeticionamento " & DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")})

        ' The dictionary's values are returned directly, each carrying the certificate list built
        ' above.
        Return listaPeticionamentoContract.Values
    End Function

    Private Function AdicionarDadosCDA(pCDA As Dominio.CertidaoDividaAtiva) As Integer
        ' Year and number must be unique. An existing certificate with the same pair stops the
        ' insert before anything is written.
        If ObterPeloAnoENumero(pCDA.Ano, pCDA.Numero) IsNot Nothing Then
            Throw New Exception(String.Format("Não foi possível importar a Certidão de Dívida Ativa {0}/{1}. Já existe uma certidão cadastrada com o mesmo ano e número.", pCDA.Ano, pCDA.Numero))
        End If

        ' Here the XML object is serialized, not TextXML. AtualizaDadosCDA, in contrast, prefers
        ' the stored text.
        Dim xmlCertidao As String = pCDA.XML.SerializeToXML()
        ' OUTPUT INSERTED.ID returns the new key in the same statement. The default of -1 is
        ' returned when no row comes back, and the check below treats that as a failure.
        Dim idCertidao As Object = supValorSQL(String.Format("INSERT INTO CERTIDAO_DIVIDA_ATIVA
                    (ANO, NUMERO, XML_CDA, VALOR_TOTAL,VALOR_UFIR, DATA_GERACAO, DATA_ATUALIZACAO, SITUACAO, TIPO_CADASTRO, NUMERO_CADASTRO, NR_VERSAO)
                    OUTPUT INSERTED.ID 
                    VALUES ({0},{1},'{2}',{3},{4},{5}
                    ,{6},{7},{8},{9},{10})",
                           pCDA.Ano,
                           pCDA.Numero,
                           supDuplicaApostrofo(xmlCertidao),
                           pCDA.ValorTotal.ToUSCulture(),
                           pCDA.ValorUfir.ToUSCulture(),
                           pCDA.DataGeracao.ConvertDateTimeToDatabaseFormat(),
                           pCDA.DataAtualizacao.ConvertDateTimeToDatabaseFormat(),
                           pCDA.Situacao.GetValue(),
                           pCDA.TipoCadastro,
                           pCDA.NumeroCadastro,
                           pCDA.NumeroVersao), 512, glbDataBaseODBC, "ID", -1)


        If idCertidao <= 0 Then
            If Err IsNot Nothing Then
                Throw New Exception(String.Format("Ocorreu um problema ao adicionar a Certidão de Dívida Ativa.{0}Exceção: {1}", Environment.NewLine, Err.Description))
            Else
                Throw New Exception("Não foi possível adicionar a Certidão de Dívida Ativa.")
            End If
        End If

        ' The PDF is stored in a second step through the recordset's AppendChunk, since the INSERT
        ' text carries only the scalar columns. Without a PDF the column is left untouched.
        If Not IsNothing(pCDA.ArquivoPDF) Then
            Dim daoRecordset As VBLibrary.DAORecordset = Nothing

            ' The PDF row is found by year and number rather than by the new ID. This relies on
            ' the uniqueness check at the start of this method.
            If Not supCreateRecordset($"SELECT ARQUIVO_PDF FROM CERTIDAO_DIVIDA_ATIVA 
                    WHERE ANO = {pCDA.Ano}
                    AND NUMERO = {pCDA.Numero}", 512, Nothing, glbDataBaseODBC, TipoRecordset.RECORDSET_DYNASET, glbPlataforma, daoRecordset) Then

                Throw New Exception("Não foi possível adicionar o arquivo PDF da Certidão de Dívida Ativa.")
            End If

            If daoRecordset.EOF Then
                daoRecordset.AddNew()
            Else
                daoRecordset.Edit()
            End If

            daoRecordset("ARQUIVO_PDF").AppendChunk(pCDA.ArquivoPDF)
            daoRecordset.Update(1, False)
            daoRecordset.Close()
        End If

        Return idCertidao
    End Function

    Private Function ICertidaoDividaAtivaServico_AtualizaCDAIntegrada(pListaIdsCDA As IEnumerable(Of Integer), pStatus As Boolean) As Boolean Implements ICertidaoDividaAtivaServico.AtualizaCDAIntegrada
        Try
            ' This uses the same 4000-per-statement blocking as ObterPeloId. For 4500 IDs, the
            ' loop updates the first 4000 and the final statement updates the last 500. Every
            ' block gets the same INTEGRADO value.
            Dim idxInicialLista As Integer = 4000

            While idxInicialLista < pListaIdsCDA.Count
                If Not supExecutaSQL($"UPDATE CERTIDAO_DIVIDA_ATIVA  SET INTEGRADO = {If(pStatus, "1", "0")} WHERE ID IN ({String.Join(",", pListaIdsCDA.Skip(idxInicialLista - 4000).Take(4000).ToArray())})", 512, glbDataBaseODBC) Then
                    Throw New Exception(Err.Description)
                End If
                idxInicialLista += 4000
            End While

            If Not supExecutaSQL($"UPDATE CERTIDAO_DIVIDA_ATIVA  SET INTEGRADO = {If(pStatus, "1", "0")} WHERE ID IN ({String.Join(",", pListaIdsCDA.Skip(idxInicialLista - 4000).ToArray())})", 512, glbDataBaseODBC) Then
                Throw New Exception(Err.Description)
            End If

            ' Success always returns True. Every failure throws, so callers never receive False.
            Return True
        Catch ex As Exception
            Throw New Exception(String.Format("Ocorreu um problema ao atualizar o status da CDA. {0}", ex.ToString()))
        End Try
    End Function

    Private Function ICertidaoDividaAtivaServico_AtualizaCDANumeroVersaoSAJ(pListaIdsCDA As IEnumerable(Of Integer)) As Boolean Implements ICertidaoDividaAtivaServico.AtualizaCDANumeroVersaoSAJ
        Try
            ' Copies NR_VERSAO into NR_VERSAO_SAJ for each listed certificate.
            If Not supExecutaSQL($"UPDATE CERTIDAO_DIVIDA_ATIVA  SET NR_VERSAO_SAJ = NR_VERSAO WHERE ID IN ({String.Join(",", pListaIdsCDA.ToArray())})", 512, glbDataBaseODBC) Then
                Throw New Exception(Err.Description)
            End If

            Return True
        Catch ex As Exception
            Throw New Exception(String.Format("Ocorreu um problema ao atualizar a versão SAJ da CDA. {0}", ex.ToString()))
        End Try
    End Function

    Private Function ICertidaoDividaAtivaServico_AtualizaSituacaoCDA(pProcesso As Integer, pSituacao As Short) As Boolean Implements ICertidaoDividaAtivaServico.AtualizaSituacaoCDA
        Try
            ' Every certificate linked to the process receives the same situation.
            If Not supExecutaSQL($"UPDATE CDA SET SITUACAO = {pSituacao}
                                        FROM CERTIDAO_DIVIDA_ATIVA CDA INNER JOIN CERTIDAO_DIVIDA_ATIVA_PROCESSO CDAP
                                        ON CDA.ID = CDAP.ID_CERTIDAO_DIVIDA_ATIVA
                                        WHERE CDAP.ID_PROCESSO_CDPROCESSO = {pProcesso}", 512, glbDataBaseODBC) Then
                Throw New Exception(Err.Description)
            End If

            Return True
        Catch ex As Exception
            Throw New Exception(String.Format("Ocorreu um problema ao atualizar a versão SAJ da CDA. {0}", ex.ToString()))
        End Try
    End Function

    Private Sub AtualizaDadosCDA(pCDA As Dominio.CertidaoDividaAtiva, pCarregaPDF As Boolean)
        ' The stored XML text is preferred. The XML object is serialized only when no text is
        ' present. ANO, NUMERO and DATA_GERACAO are not changed.
        If Not supExecutaSQL($"UPDATE CERTIDAO_DIVIDA_ATIVA 
                                 SET    XML_CDA = '{supDuplicaApostrofo(If(String.IsNullOrWhiteSpace(pCDA.TextXML), pCDA.XML.SerializeToXML(), pCDA.TextXML))}', 
                                        VALOR_TOTAL = {pCDA.ValorTotal.ToUSCulture() }, 
                                        VALOR_UFIR = {pCDA.ValorUfir.ToUSCulture() }, 
                                        DATA_ATUALIZACAO = {pCDA.DataAtualizacao.ConvertDateToDatabaseFormat()},
                                        NR_VERSAO = {pCDA.NumeroVersao}, 
                                        TIPO_CADASTRO = {pCDA.TipoCadastro}, 
                                        NUMERO_CADASTRO = {pCDA.NumeroCadastro},
                                        SITUACAO = {pCDA.Situacao.GetValue()}
                                 WHERE  ID = {pCDA.ID}
                                ", 512, glbDataBaseODBC) Then

            Throw New Exception(String.Format("Ocorreu um problema ao atualizar os dados da Certidão de Dívida Ativa {0}/{1}.", pCDA.Ano, pCDA.Numero))
        End If

        ' Without pCarregaPDF, the stored PDF stays as it was, even when pCDA.ArquivoPDF holds new
        ' bytes.
        If pCarregaPDF Then

            ' When pCarregaPDF is set, a missing PDF is an error, not a skip.
            If IsNothing(pCDA.ArquivoPDF) Then
                Throw New Exception("Não foi possível adicionar o arquivo PDF da Certidão de Dívida Ativa.")
            Else

                Dim daoRecordset As VBLibrary.DAORecordset = Nothing

                ' The PDF row is located by year and number, whereas the UPDATE above used the ID.
                If Not supCreateRecordset($"SELECT ARQUIVO_PDF FROM CERTIDAO_DIVIDA_ATIVA WHERE ANO = {pCDA.Ano} AND NUMERO = {pCDA.Numero}", 512, Nothing, glbDataBaseODBC, TipoRecordset.RECORDSET_DYNASET, glbPlataforma, daoRecordset) Then
                    Throw New Exception("Não foi possível adicionar o arquivo PDF da Certidão de Dívida Ativa.")
                End If

                If daoRecordset.EOF Then
                    daoRecordset.AddNew()
                Else
                    daoRecordset.Edit()
                End If

                daoRecordset("ARQUIVO_PDF").AppendChunk(pCDA.ArquivoPDF)
                daoRecordset.Update(1, False)
                daoRecordset.Close()
            End If
        End If
    End Sub

    Private Sub ExcluirDadosCDA(pCDA As Dominio.CertidaoDividaAtiva)

        ' Deletion is refused for certificates in the Ajuizada situation. It is also refused for
        ' certificates with any row in CERTIDAO_DIVIDA_ATIVA_PROCESSO, whatever their situation.
        If pCDA.Situacao = Dominio.CertidaoDividaAtivaSituacao.Ajuizada Then
            Throw New Exception($"Não foi possível excluir a Certidão de Dívida Ativa {pCDA.Ano}/{pCDA.Numero}. A certidão se encontra ajuizada.")
        End If

        ' When no process row exists, the lookup returns its default of 0, which lets the deletion
        ' go ahead.
        Dim processo As Object = supValorSQL($"SELECT TOP 1 ID_PROCESSO_CDPROCESSO FROM CERTIDAO_DIVIDA_ATIVA_PROCESSO WHERE ID_CERTIDAO_DIVIDA_ATIVA = {pCDA.ID}", 512, glbDataBaseODBC, "ID_PROCESSO_CDPROCESSO", 0)

        If processo > 0 Then
            Throw New Exception($"Não foi possível excluir a Certidão de Dívida Ativa {pCDA.Ano}/{pCDA.Numero} pois a mesma está vinculada ao Processo {processo}.")
        End If

        Try
            ' The refusal checks run before the transaction starts, so a refused deletion leaves
            ' nothing to roll back.
            supBeginTrans()

            ' Person links are deleted before the certificate row because they reference its ID.
            ' The DELETE of the certificate only runs when the first DELETE succeeded.
            If Not supExecutaSQL($"DELETE FROM CERTIDAO_DIVIDA_ATIVA_PESSOA WHERE ID_CERTIDAO_DIVIDA_ATIVA = {pCDA.ID}", 512, glbDataBaseODBC) Then

                If Err IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(Err.Description) Then
                    Throw New Exception($"Ocorreu um problema ao tentar excluir as pessoas vinculadas à Certidões de Dívida Ativa.{Environment.NewLine}Detalhes:{Err.Description}")
                Else
                    Throw New Exception("Ocorreu um problema ao tentar excluir as pessoas vinculadas à Certidões de Dívida Ativa.")
                End If

            ElseIf Not supExecutaSQL($"DELETE FROM CERTIDAO_DIVIDA_ATIVA WHERE ID = {pCDA.ID}", 512, glbDataBaseODBC) Then

                If Err IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(Err.Description) Then
                    Throw New Exception($"Ocorreu um problema ao tentar excluir as Certidões de Dívida Ativa.{Environment.NewLine}Detalhes:{Err.Description}")
                Else
                    Throw New Exception("Ocorreu um problema ao tentar excluir as Certidões de Dívida Ativa.")
                End If

            End If

            ' The remote record is marked as not integrated inside the local transaction. If that
            ' call fails, the local deletions are rolled back.
            CertidaoDividaAtivaProxy.MarcaCDAComoNaoIntegradaPoAnoNumero(pCDA.Ano, pCDA.Numero)

            supCommitTrans()

        Catch ex As Exception
            supRollback()
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Maps one row of ObterPessoas' query. A NULL birth date becomes Nothing and a NULL e-mail
    ''' becomes an empty string. The other columns are assigned as read.
    ''' </summary>
    Private Function PreenchePessoasCDA(pDAORecordSet As VBLibrary.DAORecordset) As Dominio.Pessoa
        Return New Dominio.Pessoa() With {
                .Codigo = pDAORecordSet("cdPessoa").Value,
                .NomeCompleto = pDAORecordSet("nmPessoa").Value,
                .NomeAbreviado = pDAORecordSet("naPessoa").Value,
                .CPFCNPJ = pDAORecordSet("nrCnpjCpf").Value,
                .DataNascimento = If(supIsNull(pDAORecordSet("dtNascimento")), CType(Nothing, DateTime?), pDAORecordSet("dtNascimento").Value),
                .Email = If(supIsNull(pDAORecordSet("dsEmail")), String.Empty, pDAORecordSet("dsEmail").Value),
                .NaturezaJuridica = pDAORecordSet("inNaturezaJuridica").Value
                }
    End Function

#End Region

End Class
End Namespace
