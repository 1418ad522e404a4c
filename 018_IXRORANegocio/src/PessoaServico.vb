' Reads and writes person records in the PESSOA table by composing SQL text and handing it to the
' supValorSQL, supExecutaSQL and supConsultaSQL helpers, then maps result rows back into Pessoa
' objects. Adicionar and Atualizar share the same validation rules and the same field-to-column
' mapping, while the Obter lookups all funnel their recordset through PreencheCamposPessoa.
' SubstituirPessoa merges one person into another: it runs the private checks first, outside any
' transaction, then opens a transaction, moves or deletes every row that refers to the leaving
' person, and deletes the person last. Helper failures are turned into exceptions using the VB Err
' object's Description when it has text.
Imports IXRORA.Dominio
Imports LannoLia
Imports TORRAVO.Utils
Imports VBLibrary
Imports System.Windows.Forms

Namespace IXRORA.Negocio

    ''' <summary>
    ''' Service object with no shared state apart from two lazily created collaborator services, so
    ''' an instance can be reused across calls without any reset.
    ''' </summary>
    Public Class PessoaServico
        Implements IXRORA.Negocio.IPessoaServico

        ''' <summary>
        ''' Backing field for TipoPessoaServico; it stays Nothing until the property getter builds a
        ''' default instance or the second constructor supplies one.
        ''' </summary>
        Private _tipoPessoaServico As ITipoPessoaServico

        ''' <summary>
        ''' Backing field for ParametroSistemaServico; in the shown code it is filled only by the
        ''' lazy getter, because no constructor or other member assigns the property.
        ''' </summary>
        Private _parametroSistemaServico As IParametroSistemaServico

        ''' <summary>
        ''' Lazy accessor: an instance injected through the constructor is kept as is, otherwise a
        ''' new TipoPessoaServico is built on first read; only the réu lookup used during
        ''' substitution reads it.
        ''' </summary>
        Private Property TipoPessoaServico As ITipoPessoaServico
            Get
                ' Testing for Nothing on every read means that setting the property to Nothing
                ' does not leave it empty: the next read builds a fresh default instance.
                If _tipoPessoaServico Is Nothing Then
                    _tipoPessoaServico = New TipoPessoaServico
                End If
                Return _tipoPessoaServico
            End Get
            Set(value As ITipoPessoaServico)
                _tipoPessoaServico = value
            End Set
        End Property

        ''' <summary>
        ''' Same lazy pattern as TipoPessoaServico; it supplies the system parameter group from
        ''' which the conversion date is read during substitution.
        ''' </summary>
        Private Property ParametroSistemaServico As IParametroSistemaServico
            Get
                If _parametroSistemaServico Is Nothing Then
                    _parametroSistemaServico = New ParametroSistemaServico
                End If
                Return _parametroSistemaServico
            End Get
            Set(value As IParametroSistemaServico)
                _parametroSistemaServico = value
            End Set
        End Property

        ''' <summary>
        ''' Leaves both collaborator fields empty, so each one is created only when a method first
        ''' needs it.
        ''' </summary>
        Sub New()
        End Sub

        ''' <summary>
        ''' Lets the caller choose the ITipoPessoaServico used to resolve the "Réu" person type;
        ''' passing Nothing behaves like the default constructor because the getter falls back to a
        ''' new instance.
        ''' </summary>
        Sub New(pTipoPessoaServico As ITipoPessoaServico)
            Me.TipoPessoaServico = pTipoPessoaServico
        End Sub

        ''' <summary>
        ''' Inserts a person and returns the new CDPESSOA taken from the OUTPUT INSERTED clause. The
        ''' key is computed inside the same statement as MAX(CDPESSOA)+1 under UPDLOCK and HOLDLOCK,
        ''' so the read and the insert happen in one step: with a highest code of 41 the new row
        ''' gets 42, and on an empty table COALESCE turns NULL into 0 and the first row gets 1.
        ''' Blank optional text, zero or negative codes and a missing UF or Sexo are written as the
        ''' literal NULL.
        ''' </summary>
        Public Function Adicionar(pPessoa As Pessoa) As Integer Implements IPessoaServico.Adicionar

            '-----------------------------------------------------------------------------------
            ' Valida parâmetros.
            '-----------------------------------------------------------------------------------
            If pPessoa Is Nothing Then
                ' The null check has to come first because every check and format argument below
                ' dereferences pPessoa.
                Throw New Exception("Erro ao adicionar a pessoa (objeto é nulo).")
            End If

            ' Whitespace-only names are rejected as well; a non-blank NomeCompleto is also
            ' required because it is the fallback source for the abbreviated name, cut with
            ' FirstCharacters(30) when NomeAbreviado is blank.
            If String.IsNullOrWhiteSpace(pPessoa.NomeCompleto) Then
                Throw New Exception("O nome da pessoa é inválido.")
            End If

            ' Only blankness is checked here; the value is later passed to Convert.ToDecimal, so
            ' text that does not parse as a number gets past this check but throws a
            ' FormatException while the INSERT is being built.
            If String.IsNullOrWhiteSpace(pPessoa.CPFCNPJ) Then
                Throw New Exception("O CPJ ou CNPJ da pessoa é inválido.")
            End If

            ' VB's Trim returns an empty string for Nothing, so a missing value fails this test
            ' with the message below instead of a null reference error; the comparison is
            ' case-sensitive, so "f" is rejected while " F " passes.
            If New String() {"J", "F"}.Contains(Trim(pPessoa.NaturezaJuridica)) = False Then
                Throw New Exception("A natureza jurídica da pessoa é inválida.")
            End If

            '------------------------------------------------------------------------------------
            ' Executa instrução SQL.
            '-----------------------------------------------------------------------------------
            Dim locValorSQL As Object = supValorSQL( _
                String.Format( _
                                 " INSERT INTO PESSOA (cdPessoa,
                                            nmPessoa,
                                            naPessoa,
                                            inNaturezaJuridica,
                                            nrCnpjCpf,
                                            nrIdentidade,
                                            nmOrgaoIdentidade,
                                            sgEstadoIdentidade,
                                            nrCarteiraProf,
                                            nrSerieCarteiraProf,
                                            dtExpedicaoCarteiraProf,
                                            nrPis,
                                            dtCadastroPisPasep,
                                            nrTituloEleitoral,
                                            nrZonaEleitoral,
                                            nrSecaoEleitoral,
                                            cdEstadoCivil,
                                            cdNacionalidade,
                                            sgEstadoNaturalidade,
                                            inSexo,
                                            dtNascimento,
                                            nmMae,
                                            nmPai,
                                            dtUltimaAtualizacao,
                                            nrInscricaoEstadual,
                                            inJuiz,
                                            nrContribuinteGlobal)
                        OUTPUT INSERTED.CDPESSOA 
                        VALUES ((SELECT COALESCE(MAX(CDPESSOA), 0) + 1 FROM PESSOA WITH (UPDLOCK, HOLDLOCK)),
                                '{0}',
                                '{1}',
                                '{2}',
                                {3},
                                {4},
                                {5},
                                {6},
                                {7},
                                {8},
                                {9},
                                {10},
                                {11},
                                {12},
                                {13},
                                {14},
                                {15},
                                {16},
                                {17},
                                {18},
                                {19},
                                {20},
                                {21},
                                {22},
                                {23},
                                {24},
                                {25})",
                                 supDuplicaApostrofo(pPessoa.NomeCompleto),
                                 If(String.IsNullOrWhiteSpace(pPessoa.NomeAbreviado), supDuplicaApostrofo(pPessoa.NomeCompleto.FirstCharacters(30)), supDuplicaApostrofo(pPessoa.NomeAbreviado.FirstCharacters(30))),
                                 pPessoa.NaturezaJuridica,
                                 Convert.ToDecimal(pPessoa.CPFCNPJ),
                                 If(String.IsNullOrWhiteSpace(pPessoa.NumeroIdentidade), "NULL", String.Format("'{0}'", supDuplicaApostrofo(pPessoa.NumeroIdentidade))),
                                 If(String.IsNullOrWhiteSpace(pPessoa.OrgaoIdentidade), "NULL", String.Format("'{0}'", supDuplicaApostrofo(pPessoa.OrgaoIdentidade))),
                                 If(pPessoa.UFIdentidade Is Nothing OrElse String.IsNullOrWhiteSpace(pPessoa.UFIdentidade.Sigla), "NULL", String.Format("'{0}'", supDuplicaApostrofo(pPessoa.UFIdentidade.Sigla))),
                                 If(String.IsNullOrWhiteSpace(pPessoa.NumeroCarteiraProfissional), "NULL", String.Format("'{0}'", supDuplicaApostrofo(pPessoa.NumeroCarteiraProfissional))),
                                 If(String.IsNullOrWhiteSpace(pPessoa.SerieCarteiraProfissional), "NULL", String.Format("'{0}'", supDuplicaApostrofo(pPessoa.SerieCarteiraProfissional))),
                                 pPessoa.DataExpedicaoCarteiraProfissional.ConvertDateTimeToDatabaseFormat,
                                 Convert.ToInt64(pPessoa.Pis),
                                 pPessoa.DataCadastroPis.ConvertDateTimeToDatabaseFormat,
                                 If(String.IsNullOrWhiteSpace(pPessoa.TituloEleitoral), "NULL", Convert.ToInt64(pPessoa.TituloEleitoral)),
                                 If(pPessoa.ZonaEleitoral <= 0, "NULL", pPessoa.ZonaEleitoral),
                                 If(pPessoa.SecaoEleitoral <= 0, "NULL", pPessoa.SecaoEleitoral),
                                 If(pPessoa.EstadoCivil <= 0, "NULL", pPessoa.EstadoCivil),
                                 If(pPessoa.CodigoNacionalidade <= 0, "NULL", pPessoa.CodigoNacionalidade),
                                 If(pPessoa.UFNaturalidade Is Nothing OrElse String.IsNullOrWhiteSpace(pPessoa.UFNaturalidade.Sigla), "NULL", String.Format("'{0}'", supDuplicaApostrofo(pPessoa.UFNaturalidade.Sigla))),
                                 If(pPessoa.Sexo Is Nothing, "NULL", String.Format("'{0}'", supDuplicaApostrofo(pPessoa.Sexo))),
                                 pPessoa.DataNascimento.ConvertDateTimeToDatabaseFormat,
                                 If(String.IsNullOrWhiteSpace(pPessoa.NomeMae), "NULL", String.Format("'{0}'", supDuplicaApostrofo(pPessoa.NomeMae))),
                                 If(String.IsNullOrWhiteSpace(pPessoa.NomePai), "NULL", String.Format("'{0}'", supDuplicaApostrofo(pPessoa.NomePai))),
                                 pPessoa.DataUltimaAtualizacao.ConvertDateTimeToDatabaseFormat,
                                 If(String.IsNullOrWhiteSpace(pPessoa.InscricaoEstadual), "NULL", String.Format("'{0}'", supDuplicaApostrofo(pPessoa.InscricaoEstadual))),
                                 If(pPessoa.Juiz = Nothing, "NULL", String.Format("'{0}'", supDuplicaApostrofo(pPessoa.Juiz))),
                                 If(String.IsNullOrWhiteSpace(pPessoa.NumeroContribuinteGlobal), "NULL", String.Format("'{0}'", supDuplicaApostrofo(pPessoa.NumeroContribuinteGlobal)))
                ),
                 512,
                 glbDataBaseODBC,
                 "CDPESSOA",
                 -1)

            '-----------------------------------------------------------------------------------
            ' Verifica erros de exeução e retorna o código da pessoa adicionada.
            '-----------------------------------------------------------------------------------

            If locValorSQL < 0 Then
                ' A negative result means supValorSQL handed back the -1 given as its last
                ' argument instead of a CDPESSOA value; the Err object is checked so that any
                ' helper error text ends up in the exception.
                If Not Err() Is Nothing AndAlso Not String.IsNullOrWhiteSpace(Err.Description) Then
                    ' Environment.NewLine places the helper's error text on its own line after the
                    ' general message.
                    Throw New Exception(String.Format("Ocorreu um problema ao tentar adicionar uma pessoa à base de dados.{0}Detalhes: {1}", Environment.NewLine, Err.Description))
                Else
                    ' Reached when the insert yielded no code and no error text was recorded.
                    Throw New Exception("Ocorreu um problema desconhecido ao tentar adicionar uma pessoa à base de dados.")
                End If
            Else
                ' locValorSQL is declared As Object, so this return converts it to Integer at run
                ' time; the value is the CDPESSOA produced by the OUTPUT clause.
                Return locValorSQL
            End If

        End Function

        ''' <summary>
        ''' Overwrites all 26 data columns of the row selected by CDPESSOA with the object's current
        ''' values, so any optional field left blank, zero or Nothing on the object clears the
        ''' stored value to NULL; callers that change one field should load the full record first,
        ''' for example through ObterPeloCodigo. In this statement the CPF/CNPJ decimal is passed
        ''' through ToUSCulture before it is embedded.
        ''' </summary>
        Public Sub Atualizar(pPessoa As Pessoa) Implements IPessoaServico.Atualizar

            '-----------------------------------------------------------------------------------
            ' Valida parâmetros.
            '-----------------------------------------------------------------------------------
            If pPessoa Is Nothing Then
                ' Same guard order as Adicionar: null object, then name, CPF/CNPJ and legal
                ' nature, with the code checked last.
                Throw New Exception("Erro ao atualizar a pessoa (objeto é nulo).")
            End If

            If String.IsNullOrWhiteSpace(pPessoa.NomeCompleto) Then
                ' Blank names are rejected because NomeCompleto is written directly and also
                ' serves as the fallback for naPessoa.
                Throw New Exception("O nome da pessoa é inválido.")
            End If

            If String.IsNullOrWhiteSpace(pPessoa.CPFCNPJ) Then
                ' A non-blank value that is not numeric still fails later in Convert.ToDecimal
                ' with a FormatException.
                Throw New Exception("O CPJ ou CNPJ da pessoa é inválido.")
            End If

            If New String() {"J", "F"}.Contains(Trim(pPessoa.NaturezaJuridica)) = False Then
                ' Trim makes a Nothing value compare as an empty string, so it is rejected here;
                ' only an exact upper-case "J" or "F" after trimming is accepted.
                Throw New Exception("A natureza jurídica da pessoa é inválida.")
            End If

            ' Because the code is checked after the field checks, an object with both a blank name
            ' and code 0 is reported as having an invalid name.
            If pPessoa.Codigo <= 0 Then
                Throw New Exception("Erro ao atualizar pessoa (código de pessoa inválido).")
            End If

            '------------------------------------------------------------------------------------
            ' Executa instrução SQL.
            '-----------------------------------------------------------------------------------
            If Not supExecutaSQL( _
                String.Format( _
                                 " UPDATE  PESSOA
                        SET     nmPessoa = '{0}',
                                naPessoa = '{1}',
                                inNaturezaJuridica = '{2}',
                                nrCnpjCpf = {3},
                                nrIdentidade = {4},
                                nmOrgaoIdentidade = {5},
                                sgEstadoIdentidade = {6},
                                nrCarteiraProf = {7},
                                nrSerieCarteiraProf = {8},
                                dtExpedicaoCarteiraProf = {9},
                                nrPis = {10},
                                dtCadastroPisPasep = {11},
                                nrTituloEleitoral = {12},
                                nrZonaEleitoral = {13},
                                nrSecaoEleitoral = {14},
                                cdEstadoCivil = {15},
                                cdNacionalidade = {16},
                                sgEstadoNaturalidade = {17},
                                inSexo = {18},
                                dtNascimento = {19},
                                nmMae = {20},
                                nmPai = {21},
                                dtUltimaAtualizacao = {22},
                                nrInscricaoEstadual = {23},
                                inJuiz = {24},
                                nrContribuinteGlobal = {25}
                        WHERE   CDPESSOA = {26}",
                                 supDuplicaApostrofo(pPessoa.NomeCompleto),
                                 If(String.IsNullOrWhiteSpace(pPessoa.NomeAbreviado), supDuplicaApostrofo(pPessoa.NomeCompleto.FirstCharacters(30)), supDuplicaApostrofo(pPessoa.NomeAbreviado.FirstCharacters(30))),
                                 pPessoa.NaturezaJuridica,
                                 Convert.ToDecimal(pPessoa.CPFCNPJ).ToUSCulture,
                                 If(String.IsNullOrWhiteSpace(pPessoa.NumeroIdentidade), "NULL", String.Format("'{0}'", supDuplicaApostrofo(pPessoa.NumeroIdentidade))),
                                 If(String.IsNullOrWhiteSpace(pPessoa.OrgaoIdentidade), "NULL", String.Format("'{0}'", supDuplicaApostrofo(pPessoa.OrgaoIdentidade))),
                                 If(pPessoa.UFIdentidade Is Nothing OrElse String.IsNullOrWhiteSpace(pPessoa.UFIdentidade.Sigla), "NULL", String.Format("'{0}'", supDuplicaApostrofo(pPessoa.UFIdentidade.Sigla))),
                                 If(String.IsNullOrWhiteSpace(pPessoa.NumeroCarteiraProfissional), "NULL", String.Format("'{0}'", supDuplicaApostrofo(pPessoa.NumeroCarteiraProfissional))),
                                 If(String.IsNullOrWhiteSpace(pPessoa.SerieCarteiraProfissional), "NULL", String.Format("'{0}'", supDuplicaApostrofo(pPessoa.SerieCarteiraProfissional))),
                                 pPessoa.DataExpedicaoCarteiraProfissional.ConvertDateTimeToDatabaseFormat,
                                 Convert.ToInt64(pPessoa.Pis),
                                 pPessoa.DataCadastroPis.ConvertDateTimeToDatabaseFormat,
                                 If(String.IsNullOrWhiteSpace(pPessoa.TituloEleitoral), "NULL", Convert.ToInt64(pPessoa.TituloEleitoral)),
                                 If(pPessoa.ZonaEleitoral <= 0, "NULL", pPessoa.ZonaEleitoral),
                                 If(pPessoa.SecaoEleitoral <= 0, "NULL", pPessoa.SecaoEleitoral),
                                 If(pPessoa.EstadoCivil <= 0, "NULL", pPessoa.EstadoCivil),
                                 If(pPessoa.CodigoNacionalidade <= 0, "NULL", pPessoa.CodigoNacionalidade),
                                 If(pPessoa.UFNaturalidade Is Nothing OrElse String.IsNullOrWhiteSpace(pPessoa.UFNaturalidade.Sigla), "NULL", String.Format("'{0}'", supDuplicaApostrofo(pPessoa.UFNaturalidade.Sigla))),
                                 If(pPessoa.Sexo Is Nothing, "NULL", String.Format("'{0}'", supDuplicaApostrofo(pPessoa.Sexo))),
                                 pPessoa.DataNascimento.ConvertDateTimeToDatabaseFormat,
                                 If(String.IsNullOrWhiteSpace(pPessoa.NomeMae), "NULL", String.Format("'{0}'", supDuplicaApostrofo(pPessoa.NomeMae))),
                                 If(String.IsNullOrWhiteSpace(pPessoa.NomePai), "NULL", String.Format("'{0}'", supDuplicaApostrofo(pPessoa.NomePai))),
                                 pPessoa.DataUltimaAtualizacao.ConvertDateTimeToDatabaseFormat,
                                 If(String.IsNullOrWhiteSpace(pPessoa.InscricaoEstadual), "NULL", String.Format("'{0}'", supDuplicaApostrofo(pPessoa.InscricaoEstadual))),
                                 If(pPessoa.Juiz = Nothing, "NULL", String.Format("'{0}'", supDuplicaApostrofo(pPessoa.Juiz))),
                                 If(String.IsNullOrWhiteSpace(pPessoa.NumeroContribuinteGlobal), "NULL", String.Format("'{0}'", supDuplicaApostrofo(pPessoa.NumeroContribuinteGlobal))),
                                 pPessoa.Codigo
                                 ), 512, glbDatabase) Then
                ' Any failure from supExecutaSQL becomes an exception; the Err description is
                ' appended only when it has text.
                If Not Err() Is Nothing AndAlso Not String.IsNullOrWhiteSpace(Err.Description) Then
                    Throw New Exception(String.Format("Ocorreu um problema ao atualizar dados da pessoa. {0}{1}.", Environment.NewLine, Err.Description))
                Else
                    Throw New Exception("Ocorreu um problema desconhecido ao atualizar os dados da pessoa.")
                End If
            End If

        End Sub

        ''' <summary>
        ''' Returns the matching Pessoa, or Nothing when no row has this code, because
        ''' PreencheCamposPessoa returns Nothing on an empty recordset.
        ''' </summary>
        Public Function ObterPeloCodigo(ByVal pCodigoPessoa As Integer) As Pessoa Implements IPessoaServico.ObterPeloCodigo

            '---------------------------------------------------------------------------
            ' Forma instrução SQL.
            '---------------------------------------------------------------------------
            Dim locSQL As String

            ' The integer is formatted straight into the statement, so a code of 0 or a negative
            ' code simply matches no row instead of raising an error.
            locSQL = String.Format("SELECT * FROM Pessoa WHERE Pessoa.cdPessoa = {0}", pCodigoPessoa)

            '--------------------------------------------------------------------------
            ' Executa instrução SQL e retorna objeto Pessoa.
            '--------------------------------------------------------------------------
            Dim locDAORecordSet As DAORecordset = Nothing

            ' supConsultaSQL reports success through its return value and fills locDAORecordSet by
            ' reference; a False result leaves the recordset unusable.
            If Not supConsultaSQL(locSQL, 512, glbDatabase, locDAORecordSet) Then
                ' When Err has text it is rethrown as the whole message with no prefix; otherwise
                ' a fixed generic message is used.
                If String.IsNullOrWhiteSpace(Err.Description) Then
                    Throw New Exception("Ocorreu um problema desconhecido ao carregar os dados da tabela Pessoa.")
                Else
                    Throw New Exception(Err.Description)
                End If
            Else
                ' Only the current row is mapped; a row with a matching cdPessoa yields a filled
                ' object, and an empty result yields Nothing.
                Return PreencheCamposPessoa(locDAORecordSet)
            End If

        End Function

        ''' <summary>
        ''' Matches the CPF/CNPJ as quoted text together with a substring match on the name. With
        ''' the default empty nome the pattern becomes '%%', so only the CPF/CNPJ filters; with nome
        ''' "Silva", a person named "Maria Silva Costa" matches. When several rows match, the first
        ''' row of the recordset is mapped, and there is no ORDER BY to fix which one that is.
        ''' </summary>
        Public Function ObterPeloCPFCNPJ(ByVal pCPFCNPJ As String, Optional nome As String = "") As Pessoa Implements IPessoaServico.ObterPeloCPFCNPJ

            '---------------------------------------------------------------------------
            ' Forma instrução SQL.
            '---------------------------------------------------------------------------
            Dim locSQL As String

            ' Only apostrophes are handled by supDuplicaApostrofo, so % and _ typed in nome still
            ' act as LIKE wildcards inside the pattern.
            locSQL = String.Format("SELECT * FROM Pessoa WHERE nrCnpjCpf = '{0}' AND nmPessoa like '%{1}%'", supDuplicaApostrofo(pCPFCNPJ), supDuplicaApostrofo(nome))

            '--------------------------------------------------------------------------
            ' Executa instrução SQL e retorna objeto Pessoa.
            '--------------------------------------------------------------------------
            Dim locDAORecordSet As DAORecordset = Nothing

            If Not supConsultaSQL(locSQL, 512, glbDatabase, locDAORecordSet) Then
                If String.IsNullOrWhiteSpace(Err.Description) Then
                    Throw New Exception("Ocorreu um problema desconhecido ao carregar os dados da tabela Pessoa.")
                Else
                    Throw New Exception(Err.Description)
                End If
            Else
                Return PreencheCamposPessoa(locDAORecordSet)
            End If

        End Function

        Public Function ObterPeloNome(ByVal pNomePessoa As String) As Pessoa Implements IPessoaServico.ObterPeloNome

            '---------------------------------------------------------------------------
            ' Forma instrução SQL.  Adiciona cláusula COLLATE para ignorar acentos.
            '---------------------------------------------------------------------------
            Dim locSQL As String

            ' The Latin1_general_CI_AI collation makes the equality ignore case and accents, so
            ' "jose" matches a stored "JOSÉ"; TOP 1 without ORDER BY returns just one of several
            ' people with the same normalised name.
            locSQL = String.Format("SELECT TOP 1 * FROM Pessoa WHERE nmPessoa = '{0}' COLLATE Latin1_general_CI_AI", supDuplicaApostrofo(pNomePessoa))

            '--------------------------------------------------------------------------
            ' Executa instrução SQL e retorna objeto Pessoa.
            '--------------------------------------------------------------------------
            Dim locDAORecordSet As DAORecordset = Nothing

            If Not supConsultaSQL(locSQL, 512, glbDatabase, locDAORecordSet) Then
                If String.IsNullOrWhiteSpace(Err.Description) Then
                    Throw New Exception("Ocorreu um problema desconhecido ao carregar os dados da tabela Pessoa.")
                Else
                    Throw New Exception(Err.Description)
                End If
            Else
                Return PreencheCamposPessoa(locDAORecordSet)
            End If

        End Function

        ''' <summary>
        ''' Returns True when at least one Advogado row points to the person and False otherwise,
        ''' using False as the fallback value handed to supValorSQL.
        ''' </summary>
        Public Function VerificaSePessoaEAdvogado(ByVal pCodigoPessoa As Integer) As Boolean Implements IPessoaServico.VerificaSePessoaEAdvogado

            ' Forma instrução SQL.
            Dim locSQL As String
            ' SELECT TOP 1 1 returns the constant 1 for an existing link, which is converted to
            ' True on return; no row means the fallback False is returned.
            locSQL = String.Format("SELECT TOP 1 1 AS EAdvogado FROM Advogado WHERE cdPessoa = {0}", pCodigoPessoa)

            ' Executa instrução SQL e reorna resultado.
            Return supValorSQL(locSQL, 512, glbDatabase, "EAdvogado", False)

        End Function

        ''' <summary>
        ''' Returns the cdPessoa linked to the user in PessoaUsuario, or 0 when there is no link; if
        ''' several rows exist, supValorSQL decides which value is returned.
        ''' </summary>
        Public Function RetornaPessoaUsuario(ByVal pCodigoUsuario As Integer) As Integer Implements IPessoaServico.RetornaPessoaUsuario
            ' The fallback 0 can never be a real code, because Adicionar assigns codes starting at
            ' 1.
            Return supValorSQL(String.Format("SELECT cdPessoa FROM PessoaUsuario WHERE cdUsuario = {0}", pCodigoUsuario), 512, glbDatabase, "cdPessoa", 0)
        End Function

        ''' <summary>
        ''' Pure delegation to AdvogadoServico.RetornaSePessoaEhProcurador, called through the type
        ''' name rather than through an instance field.
        ''' </summary>
        Public Function RetornaPessoaProcurador(pCodigoPessoa As Integer) As Boolean Implements IPessoaServico.RetornaPessoaProcurador
            Return AdvogadoServico.RetornaSePessoaEhProcurador(pCodigoPessoa)
        End Function

        ''';<summary>
        ''';Verifica se pessoa esta amarrada ao processo
        ''';</summary>
        Public Function VerificaSePessoaEstaVinculadaAoProcesso(codigoPessoa As Integer, codigoProcesso As Integer) As Boolean Implements IPessoaServico.VerificaSePessoaEstaVinculadaAoProcesso

            ' Existence test against PessoaProcesso; the person type of the link is not
            ' considered, so any role counts as a link.
            Dim locSql As String
            ' Argument order is swapped relative to the parameters: {0} receives the process code
            ' and {1} the person code.
            locSql = String.Format("SELECT TOP 1 1 FROM PessoaProcesso WHERE cdProcesso = {0} AND cdPessoa = {1}", codigoProcesso, codigoPessoa)

            ' Unlike the Obter methods, this one ignores Err and always throws the same fixed
            ' message when the query fails.
            Dim locDaoRecordset As DAORecordset = Nothing
            ' Uses glbDataBaseODBC like the substitution helpers, while the Obter lookups use
            ' glbDatabase.
            If Not supConsultaSQL(locSql, 512, glbDataBaseODBC, locDaoRecordset) Then
                Throw New Exception("Não foi possível identificar o vínculo entre pessoa e processo.")
            Else
                ' TOP 1 limits the result to zero or one row, so RecordCount is either 0 or 1
                ' here.
                Return (locDaoRecordset.RecordCount > 0)
            End If

        End Function

        ''' <summary>
        ''' Convenience overload for callers that only have codes; it wraps each code in a bare
        ''' Pessoa object and delegates to the object-based overload.
        ''' </summary>
        Public Sub SubstituirPessoa(pCodigoPessoaQueSai As Integer, pCodigoPessoaQueFica As Integer,
                                    pControleProgresso As TORRAVO.Utils.ControleProgresso) Implements IPessoaServico.SubstituirPessoa

            '-------------------------------------------------------------------------------------------------------
            ' Encapsula códigos em objetos Pessoa
            ' e executa outra sobrecarga do método.
            '-------------------------------------------------------------------------------------------------------
            Dim locPessoaQueSai As New Pessoa
            ' Only Codigo is set, which is enough because the object overload reads nothing but
            ' Codigo from either Pessoa.
            locPessoaQueSai.Codigo = pCodigoPessoaQueSai
            Dim locPessoaQueFica As New Pessoa
            locPessoaQueFica.Codigo = pCodigoPessoaQueFica
            ' Validation, the transaction and the progress display are all handled by the object
            ' overload.
            Me.SubstituirPessoa(locPessoaQueSai, locPessoaQueFica, pControleProgresso)

        End Sub

        ''' <summary>
        ''' Merges the leaving person into the staying one. The five checks run before
        ''' supBeginTrans, so a rejected request never reaches the writes. Inside the transaction
        ''' the order matters: PESSOAPROCESSO, CERTIDAO and CERTIDAO_DIVIDA_ATIVA_PESSOA are
        ''' re-pointed, the agenda authorisations, user links and addresses of the leaving person
        ''' are deleted, and the PESSOA row is removed only at the end, once the rows in those
        ''' tables no longer point to it. Any exception rolls back and is rethrown, and the progress
        ''' control is closed in every case.
        ''' </summary>
        Public Sub SubstituirPessoa(pPessoaQueSai As Pessoa, pPessoaQueFica As Pessoa,
                                    pControleProgresso As TORRAVO.Utils.ControleProgresso) Implements IPessoaServico.SubstituirPessoa

            ' Valida dados, verificando se a pessoa que sai tem vínculos com outros processos.
            Try

                ' Exibe controle de progresso.
                pControleProgresso.TipoControle = TipoControleProgresso.Normal
                ' The progress text is changed before each stage so that, if a stage fails, the
                ' control still shows which stage was running.
                pControleProgresso.Informacao = "Validando dados sobre as pessoas e os processos..."
                ' Shown before the validation queries start, since these also go to the database
                ' and can take time.
                pControleProgresso.Show()

                ' - pessoa que sai não pode ser igual à pessoa que fica
                '   (na tela isso já é evitado, mas isso é para validar mesmo).
                If pPessoaQueSai.Codigo = pPessoaQueFica.Codigo Then
                    ' Comparing codes alone makes the two overloads behave the same; without this
                    ' check, the process update below would reassign the person to itself and the
                    ' final delete would then remove the staying person.
                    Throw New TORRAVO.Utils.ValidationException("A pessoa que sai não pode ser igual à pessoa que fica.")
                End If

                ' - se pessoa é advogado: não;
                If Me.VerificaSePessoaEAdvogado(pPessoaQueSai.Codigo) Then
                    ' Persons registered in Advogado cannot be merged away; the check uses the
                    ' same query that VerificaSePessoaEAdvogado exposes to callers.
                    Throw New TORRAVO.Utils.ValidationException("Substituição não permitida. A pessoa que sai está definida como Advogado.")
                End If

                ' - se pessoa é juiz: não;
                If Me.VerificaSePessoaEJuiz(pPessoaQueSai.Codigo) Then
                    ' A JUIZVARA row for the leaving person blocks the merge; the inJuiz column of
                    ' the PESSOA row itself is not consulted.
                    Throw New TORRAVO.Utils.ValidationException("Substituição não permitida. A pessoa que sai está definida como um Juiz.")
                End If

                ' - se pessoa tem agenda parametrizada: não;
                If Me.VerificaSePessoaPossuiAgendaParametrizada(pPessoaQueSai.Codigo) Then
                    ' Any AGENDACUSTOMIZACAO row for the leaving person blocks the merge; only
                    ' authorisations in AGENDAAUTORIZACAO are removed later.
                    Throw New TORRAVO.Utils.ValidationException("Substituição não permitida. A pessoa que sai possui agenda de compromissos parametrizada.")
                End If

                ' - se existir ao menos um processo em que pessoa que fica e pessoa saem coexistam: não;
                Dim locProcessosOndePessoasCoexistem As IEnumerable(Of Integer) = Me.ObterProcessosOndePessoasCoexistem( _
                    pPessoaQueSai.Codigo, pPessoaQueFica.Codigo)
                ' Without this check, the PESSOAPROCESSO update would leave the staying person
                ' linked twice to any shared process. Example: the leaving person is in processes
                ' 10 and 11 and the staying one in 11 and 12, so process 11 blocks the merge.
                If locProcessosOndePessoasCoexistem.Count > 0 Then
                    ' String.Join lists every blocking process, for example "11, 27", so the user
                    ' can resolve them all at once.
                    Throw New TORRAVO.Utils.ValidationException(String.Format( _
                        "Substituição não permitida. As pessoas informadas para substituição existem simultâneamente " _
                        & "no(s) Processo(s) {0}.", String.Join(", ", locProcessosOndePessoasCoexistem)))
                End If

                ' - se pessoa que sai é réu em algum processo de execução fiscal: não.
                Dim locProcessosExecucaoFiscalOndePessoaEReu As IEnumerable(Of Integer) = Me.ObterCodigoProcessosExecucaoFiscalOndePessoaEReu( _
                    pPessoaQueSai.Codigo)
                ' Only execution processes included on or after the system conversion date, in
                ' which the person is linked as réu, are returned, so older processes do not block
                ' the merge.
                If locProcessosExecucaoFiscalOndePessoaEReu.Count > 0 Then
                    ' The message lists the process codes as they came from the query; one code
                    ' can appear more than once if the person holds several réu links in the same
                    ' process.
                    Throw New TORRAVO.Utils.ValidationException(String.Format( _
                            "Substituição não permitida. A pessoa que sai está vinculada como réu no(s) processo(s) " _
                             & "de Execução Fiscal {0}.", String.Join(", ", locProcessosExecucaoFiscalOndePessoaEReu)))
                End If

                ' Inicia transação com o Banco de Dados.
                supBeginTrans()

                ' Troca pessoa que sai pela pessoa que fica nos processos.
                pControleProgresso.Informacao = "Substituindo dados da pessoa nos processos..."
                ' Moves every PessoaProcesso link of the leaving person; the coexistence check
                ' above ensures that no process ends up with two links to the staying person.
                Me.SubstituiPessoaNosProcessos(pPessoaQueSai.Codigo, pPessoaQueFica.Codigo)

                ' Troca pessoa que sai pela pessoa que fica nas tabelas legadas.
                pControleProgresso.Informacao = "Substituindo dados da pessoa nas tabelas legadas..."
                ' Re-points rows in the CERTIDAO table, in the same transaction as the process
                ' links.
                Me.SubstituiPessoaNaTabelaLegada(pPessoaQueSai.Codigo, pPessoaQueFica.Codigo)

                ' Troca pessoa que sai pela pessoa que fica nas certidões de dívida ativa.
                pControleProgresso.Informacao = "Substituindo vínculo entre as pessoas e as certidões de dívida ativa..."
                ' Re-points rows in CERTIDAO_DIVIDA_ATIVA_PESSOA through its ID_PESSOA_CDPESSOA
                ' column.
                Me.SubstituiPessoaNaCDA(pPessoaQueSai.Codigo, pPessoaQueFica.Codigo)

                ' Revoga autorização de acesso à agenda de terceiros.
                pControleProgresso.Informacao = "Revogando autorização para acesso as agendas..."
                ' Deletes only the authorisations in which the leaving person is the authorised
                ' party; they are not transferred to the staying person.
                Me.RevogaAutorizacaoDeAcessoAAgendaDeTerceiros(pPessoaQueSai.Codigo)

                ' Exclui o vínculo com usuários.
                pControleProgresso.Informacao = "Excluindo vínculo da pessoa com outros usuários..."
                ' User links are deleted rather than moved, so a user tied to the leaving person
                ' ends up with no person; RetornaPessoaUsuario then returns 0 for that user.
                Me.ExcluiVinculoComUsuario(pPessoaQueSai.Codigo)

                ' Exclui endereço da pessoa.
                pControleProgresso.Informacao = "Excluindo endereço da pessoa..."
                ' Addresses of the leaving person are discarded instead of being copied to the
                ' staying person.
                Me.ExcluiEnderecoDaPessoa(pPessoaQueSai.Codigo)

                ' Exclui dados da pessoa.
                pControleProgresso.Informacao = "Excluindo dados da pessoa..."
                ' Runs last so that the PESSOA row goes only after every row in the tables touched
                ' above has been moved or removed.
                Me.ExcluirPeloCodigo(pPessoaQueSai.Codigo)

                ' Encerra transação com o Banco de Dados.
                supCommitTrans()

                ' Oculta controle de progresso.
                pControleProgresso.Ocultar()

            Catch ex As Exception

                ' Rolls back every write made in this call; the catch also runs for validation
                ' failures, which happen before supBeginTrans.
                supRollback()
                ' Rethrows the caught exception object, so callers still see a ValidationException
                ' for rule failures and a plain Exception for database failures.
                Throw ex

            Finally

                ' Runs on success and on failure, so the progress control never stays open; on
                ' success Ocultar has already been called before this.
                pControleProgresso.Fechar()

            End Try

        End Sub

#Region "Métodos privados"

        ' Preenche um objeto Pessoa com base no objeto recordset do banco de dados.
        Private Function PreencheCamposPessoa(ByVal locDAORecordSet As DAORecordset) As Pessoa

            ' Stays Nothing unless the recordset is positioned on a row, which gives the Obter
            ' methods their "not found" result.
            Dim locPessoa As Pessoa = Nothing

            ' Verifica se retornou dados.
            If Not locDAORecordSet.EOF Then

                ' Atribui valores ao objeto Pessoa.
                locPessoa = New Pessoa
                ' Each column is read from the current row only; the recordset is never advanced
                ' here, so only the first row of a multi-row result is mapped.
                locPessoa.NomeCompleto = CType(locDAORecordSet("nmPessoa").Value, String)
                locPessoa.Codigo = CType(locDAORecordSet("cdPessoa").Value, Integer)
                locPessoa.NomeAbreviado = CType(locDAORecordSet("naPessoa").Value, String)
                ' CType from the column value to Char keeps the single legal-nature letter,
                ' matching the "J" or "F" that Adicionar and Atualizar accept.
                locPessoa.NaturezaJuridica = CType(locDAORecordSet("inNaturezaJuridica").Value, Char)
                ' nrCnpjCpf is written as a number, so leading zeros typed in the original
                ' document are not restored by this read; for example, a stored 123 reads back as
                ' "123".
                locPessoa.CPFCNPJ = CType(locDAORecordSet("nrCnpjCpf").Value, String)
                locPessoa.NumeroIdentidade = CType(locDAORecordSet("nrIdentidade").Value, String)
                locPessoa.OrgaoIdentidade = CType(locDAORecordSet("nmOrgaoIdentidade").Value, String)
                ' A UnidadeFederacao object is always created, even when the column holds no
                ' state; the write methods look at Sigla, not at whether the object exists, so an
                ' empty sigla is written back as NULL.
                locPessoa.UFIdentidade = New UnidadeFederacao _
                    With {.Sigla = CType(locDAORecordSet("sgEstadoIdentidade").Value, String)}
                locPessoa.NumeroCarteiraProfissional = CType(locDAORecordSet("nrCarteiraProf").Value, String)
                locPessoa.SerieCarteiraProfissional = CType(locDAORecordSet("nrSerieCarteiraProf").Value, String)
                ' A blank date text maps to DateTime.MinValue; any other value goes through
                ' Convert.ToDateTime, so the field never holds Nothing.
                locPessoa.DataExpedicaoCarteiraProfissional = If(String.IsNullOrWhiteSpace(CType(locDAORecordSet("dtExpedicaoCarteiraProf").Value, String)), _
                                                      DateTime.MinValue, _
                                                      Convert.ToDateTime(locDAORecordSet("dtExpedicaoCarteiraProf").Value))
                ' Pis is kept as text here and converted with Convert.ToInt64 when written, so a
                ' stored value must stay numeric to survive a later Atualizar.
                locPessoa.Pis = CType(locDAORecordSet("nrPis").Value, String)
                locPessoa.DataCadastroPis = If(String.IsNullOrWhiteSpace(CType(locDAORecordSet("dtCadastroPisPasep").Value, String)), _
                                               DateTime.MinValue, _
                                               Convert.ToDateTime(locDAORecordSet("dtCadastroPisPasep").Value))
                locPessoa.TituloEleitoral = CType(locDAORecordSet("nrTituloEleitoral").Value, String)
                ' The electoral and civil codes are read as Short; the write methods treat values
                ' of 0 or below as NULL.
                locPessoa.ZonaEleitoral = CType(locDAORecordSet("nrZonaEleitoral").Value, Short)
                locPessoa.SecaoEleitoral = CType(locDAORecordSet("nrSecaoEleitoral").Value, Short)
                locPessoa.EstadoCivil = CType(locDAORecordSet("cdEstadoCivil").Value, Short)
                locPessoa.CodigoNacionalidade = CType(locDAORecordSet("cdNacionalidade").Value, Short)
                ' Same always-create rule as UFIdentidade, so callers can read
                ' UFNaturalidade.Sigla without checking for a missing object first.
                locPessoa.UFNaturalidade = New UnidadeFederacao With _
                    {.Sigla = CType(locDAORecordSet("sgEstadoNaturalidade").Value, String)}
                ' Only inSexo is tested with supIsNull before its value is read; a null column
                ' becomes Nothing, which the write methods turn back into NULL through their Sexo
                ' Is Nothing test.
                locPessoa.Sexo = CStr(If(supIsNull(locDAORecordSet("inSexo")), Nothing, locDAORecordSet("inSexo").Value))
                ' Blank birth dates use the same DateTime.MinValue convention as the other date
                ' columns.
                locPessoa.DataNascimento = If(String.IsNullOrWhiteSpace(CType(locDAORecordSet("dtNascimento").Value, String)), _
                                              DateTime.MinValue, _
                                              Convert.ToDateTime(locDAORecordSet("dtNascimento").Value))
                locPessoa.NomeMae = CType(locDAORecordSet("nmMae").Value, String)
                locPessoa.NomePai = CType(locDAORecordSet("nmPai").Value, String)
                ' dtUltimaAtualizacao is simply loaded; nothing in this class sets it, so callers
                ' must set it themselves before calling Atualizar.
                locPessoa.DataUltimaAtualizacao = If(String.IsNullOrWhiteSpace(CType(locDAORecordSet("dtUltimaAtualizacao").Value, String)), _
                                                     DateTime.MinValue, _
                                                     Convert.ToDateTime(locDAORecordSet("dtUltimaAtualizacao").Value))
                locPessoa.InscricaoEstadual = CType(locDAORecordSet("nrInscricaoEstadual").Value, String)
                ' inJuiz is read as a single Char; the write methods store NULL when the value
                ' equals Nothing, which for Char is the null character.
                locPessoa.Juiz = CType(locDAORecordSet("inJuiz").Value, Char)
                ' Val reads the leading numeric part of the text and returns a Double that
                ' Convert.ToInt64 rounds: "00123" becomes 123, "45AB" becomes 45 and an empty
                ' string becomes 0.
                locPessoa.NumeroContribuinteGlobal = Convert.ToInt64(Val(locDAORecordSet("nrContribuinteGlobal").Value))

            End If

            ' Nothing is returned when the recordset was at EOF, so callers must test the result
            ' before using it.
            Return locPessoa

        End Function

        '' Exclui pessoa pelo código.
        Private Sub ExcluirPeloCodigo(ByVal pCodigoPessoa As Integer)

            '------------------------------------------------------------------------------------
            ' Executa instrução SQL.
            '-----------------------------------------------------------------------------------
            If Not supExecutaSQL( _
                String.Format("DELETE FROM PESSOA WHERE CDPESSOA = {0}", pCodigoPessoa), 512, glbDataBaseODBC) Then
                ' The error message includes the person code, which identifies the failing step
                ' during a merge.
                If Not Err() Is Nothing AndAlso Not String.IsNullOrWhiteSpace(Err.Description) Then
                    Throw New Exception(String.Format("Ocorreu um problema ao excluir os dados da pessoa {0}.{1}Detalhes: {2}", pCodigoPessoa, Environment.NewLine, Err.Description))
                Else
                    ' Used when no Err text exists; within SubstituirPessoa the transaction is
                    ' still rolled back by the caller's catch block.
                    Throw New Exception(String.Format("Ocorreu um problema desconhecido ao excluir os dados da pessoa {0}.", pCodigoPessoa))
                End If
            End If

        End Sub

        ''' <summary>
        ''' Verifica se pessoa tem agenda de compromissos parametrizada.
        ''' </summary>
        ''' <param name="pCodigoPessoa">Código da pessoa.</param>
        Private Function VerificaSePessoaPossuiAgendaParametrizada(ByVal pCodigoPessoa As Integer) As Boolean

            ' TOP 1 1 returns 1 when any AGENDACUSTOMIZACAO row exists; otherwise supValorSQL
            ' returns the fallback 0, and the comparison with zero turns the result into a
            ' Boolean.
            Return supValorSQL(String.Format("SELECT TOP 1 1 AS 'EXISTE' FROM AGENDACUSTOMIZACAO WHERE CDPESSOA = {0}",
                                           pCodigoPessoa),
                               512, glbDataBaseODBC,
                               "EXISTE",
                               0) > 0

        End Function

        ''' <summary>
        ''' Obtém o(s) código(s) do(s) processo(s) de Execução Fiscal onde uma determinada pessoa é réu.
        ''' </summary>
        ''' <param name="pCodigoPessoa">Código da pessoa.</param>
        ''' <returns>Lista com os códigos dos processos de Execução Fiscal.</returns>
        Private Function ObterCodigoProcessosExecucaoFiscalOndePessoaEReu(ByVal pCodigoPessoa As Integer) As IEnumerable(Of Integer)

            ' Instancia lista de retorno do método.
            Dim locProcessosExecucaoFiscalOndePessoaEReu As New List(Of Integer)

            ' Obtém o objeto TipoPessoa correspondente a réu e a data da conversão do sistema.
            Dim locTipoPessoaReu As TipoPessoa = Me.TipoPessoaServico.ObterPelaDescricao("Réu")
            ' Two lookups precede the query: the person type whose description is "Réu" and the
            ' DataConversao parameter of the Geral group; if the type lookup returns Nothing,
            ' reading its Codigo below throws before any SQL is run.
            Dim locDataConversao As Date = Me.ParametroSistemaServico.Carregar(ParametroSistemaGrupo.Geral).GetValorParametro("DataConversao")

            ' Obtém os códigos dos processos de Execuçãoo Fiscal onde a pessoa foi informada como réu (fichas cadastradas).
            Dim locSQLProcessosEmQueFoiReu As String = String.Format(" SELECT  PROCESSO.CDPROCESSO 
                        FROM    PESSOAPROCESSO 
                                LEFT JOIN PROCESSO 
                                    ON  PROCESSO.CDPROCESSO = PESSOAPROCESSO.CDPROCESSO 
                        WHERE   PESSOAPROCESSO.INTIPOPESSOA = {0}
                                AND PESSOAPROCESSO.CDPESSOA = {1}
                                AND PROCESSO.DTINCLUSAO >= {2}",
                                                       locTipoPessoaReu.Codigo,
                                                       pCodigoPessoa,
                                                       locDataConversao.ConvertDateTimeToDatabaseFormat)
            ' The LEFT JOIN behaves like an inner join here, because the WHERE condition on
            ' PROCESSO.DTINCLUSAO drops link rows that have no matching process.
            Dim locDaoRecordsetProcessosEmQueFoiReu As DAORecordset = Nothing
            ' Query failures raise an exception instead of returning an empty list, so the merge
            ' cannot go ahead on the basis of a failed check.
            If Not supConsultaSQL(locSQLProcessosEmQueFoiReu, 512, glbDataBaseODBC, locDaoRecordsetProcessosEmQueFoiReu) Then
                If Not Err() Is Nothing AndAlso Not String.IsNullOrWhiteSpace(Err.Description) Then
                    Throw New Exception(String.Format("Ocorreu um problema ao consultar os processos onde a pessoa {0} é réu.{1}Detalhes: {2}", pCodigoPessoa, Environment.NewLine, Err.Description))
                Else
                    Throw New Exception(String.Format("Ocorreu um problema desconhecido ao consultar os processos onde a pessoa {0} é réu.", pCodigoPessoa))
                End If
            Else
                ' Every returned row is collected without DISTINCT, so a process appears once per
                ' réu link that the person has in it.
                While Not locDaoRecordsetProcessosEmQueFoiReu.EOF
                    ' The process code column is read by name and converted to Integer.
                    locProcessosExecucaoFiscalOndePessoaEReu.Add(CType(locDaoRecordsetProcessosEmQueFoiReu("CDPROCESSO").Value, Integer))
                    locDaoRecordsetProcessosEmQueFoiReu.MoveNext()
                End While
            End If

            ' An empty list means no blocking process; SubstituirPessoa checks only whether the
            ' count is greater than zero.
            Return locProcessosExecucaoFiscalOndePessoaEReu

        End Function

        ''' <summary>
        ''' Verifica se pessoa é juíz.
        ''' </summary>
        ''' <param name="pCodigoPessoa">Código da pessoa a ser testada.</param>
        Private Function VerificaSePessoaEJuiz(ByVal pCodigoPessoa As Integer) As Boolean

            ' Any JUIZVARA row for the person counts as being a judge; no row gives the fallback
            ' 0, which compares as False.
            Return supValorSQL(String.Format("SELECT TOP 1 1 AS 'EXISTE' FROM JUIZVARA WHERE CDPESSOA = {0}", pCodigoPessoa),
                               512, glbDataBaseODBC,
                               "EXISTE",
                               0) > 0

        End Function

        ''' <summary>
        ''' Obtém os códigos dos processos onde simultaneamente as pessoas que sai e a pessoa que fica estão vinculadas.
        ''' </summary>
        ''' <param name="pCodigosPessoaQueSai">Código da pessoa que sai.</param>
        ''' <param name="pCodigosPessoaQueFica">Código da pessoa que fica.</param>
        ''' <returns>Lista com os códigos dos processos.</returns>
        Private Function ObterProcessosOndePessoasCoexistem(ByVal pCodigosPessoaQueSai As Integer, ByVal pCodigosPessoaQueFica As Integer) As IEnumerable(Of Integer)

            ' Instancia lista de retorno do método.
            Dim locProcessosOndePessoasCoexistem As New List(Of Integer)

            ' Self-join of PESSOAPROCESSO on CDPROCESSO; the WHERE filter on the staying person's
            ' CDPESSOA turns the LEFT JOIN into a plain match, and DISTINCT collapses repeats when
            ' either person has several roles in the same process.
            Dim locDAORecordSet As DAORecordset = Nothing
            ' Success adds each process code to the list; with the leaving person in processes 10
            ' and 11 and the staying person in 11 and 12, the result is [11].
            If supConsultaSQL(String.Format(" SELECT	DISTINCT PROCESSOS_PESSOA_QUE_SAI.CDPROCESSO AS 'CDPROCESSO'
                        FROM	PESSOAPROCESSO PROCESSOS_PESSOA_QUE_SAI 
                        		LEFT JOIN PESSOAPROCESSO PROCESSOS_PESSOA_QUE_FICA 
                        			ON	PROCESSOS_PESSOA_QUE_FICA.CDPROCESSO = PROCESSOS_PESSOA_QUE_SAI.CDPROCESSO
                        WHERE	PROCESSOS_PESSOA_QUE_SAI.CDPESSOA = {0}
                        	    AND PROCESSOS_PESSOA_QUE_FICA.CDPESSOA = {1}", pCodigosPessoaQueSai, pCodigosPessoaQueFica),
                                            512,
                                            glbDataBaseODBC,
                                            locDAORecordSet) Then

                ' Reads rows until EOF, advancing with MoveNext each time; an empty result gives
                ' an empty list.
                While Not locDAORecordSet.EOF
                    locProcessosOndePessoasCoexistem.Add(CInt(locDAORecordSet("CDPROCESSO").Value))
                    locDAORecordSet.MoveNext()
                End While

            Else

                ' A failed query raises an exception instead of returning an empty list, since an
                ' empty list would let the merge go ahead.
                If Not Err() Is Nothing AndAlso Not String.IsNullOrWhiteSpace(Err.Description) Then
                    Throw New Exception(String.Format("Ocorreu um problema ao consultar os processos onde as pessoas" _
                                                      & " coexistem.{0}Detalhes: {1}", _
                                                      Environment.NewLine, Err.Description))
                Else
                    Throw New Exception("Ocorreu um problema desconhecido ao consultar os processos onde as pessoas" _
                                        & " coexistem.")
                End If

            End If

            ' Retorna coleção de vínculos.
            Return locProcessosOndePessoasCoexistem

        End Function

        ''' <summary>
        ''' Exclui o endereço de uma pessoa.
        ''' </summary>
        ''' <param name="pCodigoPessoa">Código da pessoa.</param>
        Private Sub ExcluiEnderecoDaPessoa(ByVal pCodigoPessoa As Integer)

            ' Deletes every ENDERECO row of the person in one statement, whether there are none,
            ' one or several.
            If Not supExecutaSQL(String.Format("DELETE FROM ENDERECO WHERE CDPESSOA = {0}", pCodigoPessoa), 512, glbDataBaseODBC) Then
                If Not Err() Is Nothing AndAlso Not String.IsNullOrWhiteSpace(Err.Description) Then
                    Throw New Exception(String.Format("Ocorreu um problema ao excluir o endereço da pessoa {0}.{1}Detalhes: {2}", pCodigoPessoa, Environment.NewLine, Err.Description))
                Else
                    Throw New Exception(String.Format("Ocorreu um problema ao excluir o endereço da pessoa {0}.", pCodigoPessoa))
                End If
            End If

        End Sub

        ''' <summary>
        ''' Exclui o vínculo de uma pessoa com usuários.
        ''' </summary>
        ''' <param name="pCodigoPessoa">Código da pessoa.</param>
        Private Sub ExcluiVinculoComUsuario(ByVal pCodigoPessoa As Integer)

            ' Removes every PESSOAUSUARIO link of the person; rows keyed only by other persons are
            ' not touched.
            If Not supExecutaSQL(String.Format("DELETE FROM PESSOAUSUARIO WHERE CDPESSOA = {0}", pCodigoPessoa), 512, glbDataBaseODBC) Then
                If Not Err() Is Nothing AndAlso Not String.IsNullOrWhiteSpace(Err.Description) Then
                    Throw New Exception(String.Format("Ocorreu um problema ao excluir o vínculo da pessoa {0} com usuários.{1}" _
                                                      & "Detalhes: {2}", pCodigoPessoa, Environment.NewLine, Err.Description))
                Else
                    Throw New Exception(String.Format("Ocorreu um problema desconhecido ao excluir o vínculo da pessoa {0} com usuários.", pCodigoPessoa))
                End If
            End If

        End Sub

        ''' <summary>
        ''' Revoga a autorização de uma pessoa para acesso a agenda de compromissos de outra pessoa.
        ''' </summary>
        ''' <param name="pCodigoPessoa">Código da pessoa que perde a autorização.</param>
        Private Sub RevogaAutorizacaoDeAcessoAAgendaDeTerceiros(ByVal pCodigoPessoa As Integer)

            ' Only rows in which the person is CDPESSOAAUTORIZADA are deleted, so the other rows
            ' of AGENDAAUTORIZACAO stay in place.
            If Not supExecutaSQL(String.Format("DELETE FROM AGENDAAUTORIZACAO WHERE CDPESSOAAUTORIZADA = {0}", pCodigoPessoa), 512, glbDataBaseODBC) Then
                If Not Err() Is Nothing AndAlso Not String.IsNullOrWhiteSpace(Err.Description) Then
                    Throw New Exception(String.Format("Ocorreu um problema ao revogar o acesso da pessoa {0} às agendas de" _
                                                      & " outras pessoas.{1}Detalhes: {2}", pCodigoPessoa, Environment.NewLine, Err.Description))
                Else
                    Throw New Exception(String.Format("Ocorreu um problema desconhecido ao revogar o acesso da" _
                                                      & " pessoa {0} às agendas de outras pessoas.", pCodigoPessoa))
                End If
            End If

        End Sub

        ''' <summary>
        ''' Troca a pessoa que sai pela pessoa que fica nos processos.
        ''' </summary>
        ''' <param name="pCodigoPessoaQueSai">Código da pessoa que sai.</param>
        ''' <param name="pCodigoPessoaQueFica">Código da pessoa que fica.</param>
        Private Sub SubstituiPessoaNosProcessos(ByVal pCodigoPessoaQueSai As Integer, ByVal pCodigoPessoaQueFica As Integer)

            ' The first argument fills SET and the second fills WHERE: the staying code is written
            ' into every row that held the leaving code.
            If Not supExecutaSQL(String.Format("UPDATE PESSOAPROCESSO SET CDPESSOA = {0} WHERE CDPESSOA = {1}",
                                               pCodigoPessoaQueFica,
                                               pCodigoPessoaQueSai),
                                 512, glbDataBaseODBC) Then
                If Not Err() Is Nothing AndAlso Not String.IsNullOrWhiteSpace(Err.Description) Then
                    Throw New Exception(String.Format("Ocorreu um problema ao atualizar as pessoas nos processos.{0}Detalhes: {1}",
                                                      Environment.NewLine, Err.Description))
                Else
                    Throw New Exception(String.Format("Ocorreu um problema ao atualizar as pessoas nos processos."))
                End If
            End If

        End Sub

        ''' <summary>
        ''' Troca a pessoa que sai pela pessoa que fica nas tabelas legadas.
        ''' </summary>
        ''' <param name="pCodigoPessoaQueSai">Código da pessoa que sai.</param>
        ''' <param name="pCodigoPessoaQueFica">Código da pessoa que fica.</param>
        Private Sub SubstituiPessoaNaTabelaLegada(ByVal pCodigoPessoaQueSai As Integer, ByVal pCodigoPessoaQueFica As Integer)

            ' Same SET/WHERE argument order as the process update, applied to the CERTIDAO table.
            If Not supExecutaSQL(String.Format("UPDATE CERTIDAO SET CDPESSOA = {0} WHERE CDPESSOA = {1}", pCodigoPessoaQueFica, pCodigoPessoaQueSai), 512, glbDataBaseODBC) Then
                If Not Err() Is Nothing AndAlso Not String.IsNullOrWhiteSpace(Err.Description) Then
                    Throw New Exception(String.Format("Ocorreu um problema ao atualizar os dados das pessoas na estrutura legada.{0}Detalhes: {1}", Environment.NewLine, Err.Description))
                Else
                    Throw New Exception(String.Format("Ocorreu um problema ao atualizar os dados das pessoas na estrutura legada."))
                End If
            End If

        End Sub

        ''' <summary>
        ''' Troca a pessoa que sai pela pessoa que fica nas CDAs.
        ''' </summary>
        ''' <param name="pCodigoPessoaQueSai">Código da pessoa que sai.</param>
        ''' <param name="pCodigoPessoaQueFica">Código da pessoa que fica.</param>
        Private Sub SubstituiPessoaNaCDA(ByVal pCodigoPessoaQueSai As Integer, ByVal pCodigoPessoaQueFica As Integer)

            ' Same SET/WHERE argument order, applied to the ID_PESSOA_CDPESSOA column of
            ' CERTIDAO_DIVIDA_ATIVA_PESSOA.
            If Not supExecutaSQL(String.Format("UPDATE CERTIDAO_DIVIDA_ATIVA_PESSOA SET ID_PESSOA_CDPESSOA = {0} WHERE ID_PESSOA_CDPESSOA = {1}", pCodigoPessoaQueFica, pCodigoPessoaQueSai), 512, glbDataBaseODBC) Then
                If Not Err() Is Nothing AndAlso Not String.IsNullOrWhiteSpace(Err.Description) Then
                    Throw New Exception(String.Format("Ocorreu um problema ao atualizar o vínculo entre as pessoas e as certidões de dívida ativa.{0}Detalhes: {1}", Environment.NewLine, Err.Description))
                Else
                    Throw New Exception(String.Format("Ocorreu um problema ao atualizar o vínculo entre as pessoas e as certidões de dívida ativa."))
                End If
            End If

        End Sub

#End Region

    End Class

End Namespace
