' Saves and reads a person's addresses in the Endereco table. Adicionar goes through a list of
' addresses and makes sure each one's UF and municipality exist, creating them through
' UnidadeFederacaoServico and MunicipioServico when they are missing. It then replaces the row for
' that person and address type with a delete followed by an insert. ObterPeloCodigo maps raw
' Endereco rows through PreencheCamposEndereco, while the shared CarregarEnderecos joins the
' municipality, UF, street, segment and neighbourhood tables and maps each row with
' PreencheEndereco. SQL text is built in the shared glbSQL field and run through
' supCreateRecordset or supConsultaSQL.
Imports IXRORA.Dominio
Imports TORRAVO.Utils
Imports LannoLia

Namespace IXRORA.Negocio
Public Class EnderecoServico
    Implements IEnderecoServico

#Region "Propriedades"
    ''' <summary>
    ''' Backing field for the municipality service; it stays Nothing until the property is first
    ''' read or set.
    ''' </summary>
    Private _municipioServico As IMunicipioServico
    Private Property MunicipioServico As IMunicipioServico
        Get
            ' The first read creates a MunicipioServico, and later calls reuse that instance; an
            ' instance assigned through the setter beforehand is kept instead.
            If Me._municipioServico Is Nothing Then
                Me._municipioServico = New MunicipioServico
            End If
            Return Me._municipioServico
        End Get
        Set(value As IMunicipioServico)
            Me._municipioServico = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Returns True once every address in the list is written, or False when
    ''' MunicipioServico.Adicionar gives a code of 0 or less. Rows already written for earlier
    ''' addresses are not undone by this method. Every other failure ends in an exception.
    ''' </summary>
    Public Function Adicionar(listaEndereco As List(Of Endereco)) As Boolean Implements IEnderecoServico.Adicionar
        ' The Catch wraps any exception, including the ones thrown inside the loop, in a new
        ' exception whose message is the generic text plus the inner message.
        Try
            Dim municipio As Municipio = Nothing
            For Each endereco In listaEndereco
                ' A missing UF object goes to the Else branch below and gets the same message as
                ' an empty Sigla.
                If endereco.Municipio.UF IsNot Nothing Then
                    If String.IsNullOrEmpty(endereco.Municipio.UF.Sigla) Then
                        Throw New Exception("Endereço da pessoa com a Unidade da Federação inválida.")
                    ElseIf UnidadeFederacaoServico.ObterPelaSigla(endereco.Municipio.UF.Sigla) Is Nothing Then
                        UnidadeFederacaoServico.Adicionar(New UnidadeFederacao With {.Sigla = endereco.Municipio.UF.Sigla})
                    End If

                    ' A Codigo of 0 means the municipality still has to be resolved by name within
                    ' its UF. A nonzero Codigo is used as given, with no lookup.
                    If endereco.Municipio IsNot Nothing AndAlso endereco.Municipio.Codigo = 0 Then
                        municipio = Me.MunicipioServico.ObterPeloNome(endereco.Municipio.Nome, endereco.Municipio.UF.Sigla)
                        If municipio Is Nothing Then
                            municipio = New Municipio With {.Nome = endereco.Municipio.Nome, .UF = New UnidadeFederacao With {.Sigla = endereco.Municipio.UF.Sigla}}
                            ' The result is stored as the municipality code: a return of 57 sets
                            ' endereco.Municipio.Codigo to 57, while 0 makes the method return
                            ' False.
                            Dim Resultado As Integer = Me.MunicipioServico.Adicionar(municipio)
                            If Resultado > 0 Then
                                endereco.Municipio.Codigo = Resultado
                            Else
                                Return False
                            End If
                        Else
                            ' The municipality already exists, so its code is copied onto the
                            ' address.
                            endereco.Municipio.Codigo = municipio.Codigo
                        End If
                    End If
                Else
                    Throw New Exception("Endereço da pessoa com a Unidade da Federação inválida.")
                End If

                ' Deleting by person and address type before inserting turns the insert into a
                ' replace. If the list holds two addresses of the same type for one person, only
                ' the last one is left.
                glbSQL = $" DELETE 
                            FROM    Endereco 
                            WHERE   cdPessoa = {endereco.Pessoa.Codigo} 
                                    AND intipoendereco = {endereco.TipoEndereco.GetValue()}"
                ' A False result becomes an exception, which the outer Catch wraps again.
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                    Throw New Exception("Ocorreu um problema ao Adicionar/Atualizar o endereço da pessoa!")
                End If

                ' Text fields are quoted and passed through supDuplicaApostrofo. The person code,
                ' type, municipality code and CEP go in unquoted, so CEP must format as a numeric
                ' literal. inLocalExtra is always written as 'S', whatever endereco.LocalExtra
                ' holds.
                glbSQL = $" INSERT INTO Endereco (
                                cdPessoa, 
                                inTipoEndereco, 
                                cdMunicipio, 
                                dsComplemento, 
                                nrImovel, 
                                nrTelefoneResidencial, 
                                nrTelefoneCelular,
                                nrTelefoneComercial, 
                                nrFax, 
                                dsEmail, 
                                dsBairro,
                                dsLogradouro,
                                cdCep,
                                inLocalExtra
                            ) VALUES (
                                {endereco.Pessoa.Codigo},
                                {endereco.TipoEndereco.GetValue()},
                                {endereco.Municipio.Codigo},
                                '{supDuplicaApostrofo(endereco.Complemento)}',
                                '{supDuplicaApostrofo(endereco.NumeroImovel)}',
                                '{supDuplicaApostrofo(endereco.TelefoneResidencial)}',
                                '{supDuplicaApostrofo(endereco.TelefoneCelular)}',
                                '{supDuplicaApostrofo(endereco.TelefoneComercial)}',
                                '{supDuplicaApostrofo(endereco.Fax)}',
                                '{supDuplicaApostrofo(endereco.Email)}',
                                '{supDuplicaApostrofo(endereco.Bairro)}',
                                '{supDuplicaApostrofo(endereco.Logradouro)}',
                                {endereco.CEP},
                                'S'
                            )"

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                    Throw New Exception("Ocorreu um problema ao Adicionar/Atualizar o endereço da pessoa!")
                End If
            Next
            ' An empty list reaches this line without running any SQL and still returns True.
            Return True
        Catch ex As Exception
            Throw New Exception($"Ocorreu um problema ao Adicionar/Atualizar o endereço da pessoa! {Environment.NewLine}Detalhes: {ex.Message}")
        End Try
    End Function

    ''' <summary>
    ''' Returns every Endereco row of the person, or an empty list when there is none. The
    ''' municipality carries only its code, with no name or UF.
    ''' </summary>
    Public Function ObterPeloCodigo(pCodigoPessoa As Integer) As List(Of Endereco) Implements IEnderecoServico.ObterPeloCodigo
        Dim rsTelefone As VBLibrary.DAORecordset = Nothing
        glbSQL = $"SELECT * FROM Endereco WHERE Endereco.cdPessoa = {pCodigoPessoa}"
        ' When the query fails, the message comes from the VB Err object if it has a description;
        ' otherwise a fixed message is used.
        If Not supConsultaSQL(glbSQL, 512, glbDatabase, rsTelefone) Then
            If String.IsNullOrWhiteSpace(Err.Description) Then
                Throw New Exception("Ocorreu um problema desconhecido ao carregar os dados da tabela Endereco.")
            Else
                Throw New Exception(Err.Description)
            End If
        End If
        ' Finally closes the recordset even when the mapping throws.
        Try
            Return PreencheCamposEndereco(rsTelefone)
        Finally
            rsTelefone.Close()
        End Try
    End Function

    ''' <summary>
    ''' Reads from the current position to EOF. Each column for which supIsNull holds becomes
    ''' Nothing, except cdPessoa, inTipoEndereco, cdMunicipio and cdCep, which are assigned
    ''' directly.
    ''' </summary>
    Private Function PreencheCamposEndereco(locDAORecordSet As VBLibrary.DAORecordset) As List(Of Endereco)
        Dim locListaEndereco As New List(Of Endereco)
        While Not locDAORecordSet.EOF
            Dim locEndereco As New Endereco With {
                .Pessoa = New Pessoa With {.Codigo = locDAORecordSet("cdPessoa").Value},
                .TipoEndereco = EnumHelper.GetByValue(Of TipoEndereco)(locDAORecordSet("inTipoEndereco").Value),
                .Logradouro = If(supIsNull(locDAORecordSet("dsLogradouro")), Nothing, locDAORecordSet("dsLogradouro").Value),
                .Complemento = If(supIsNull(locDAORecordSet("dsComplemento")), Nothing, locDAORecordSet("dsComplemento").Value),
                .Bairro = If(supIsNull(locDAORecordSet("dsBairro")), Nothing, locDAORecordSet("dsBairro").Value),
                .Municipio = New Municipio With {.Codigo = locDAORecordSet("cdMunicipio").Value},
                .NumeroImovel = If(supIsNull(locDAORecordSet("nrImovel")), Nothing, locDAORecordSet("nrImovel").Value),
                .TelefoneCelular = If(supIsNull(locDAORecordSet("nrTelefoneCelular")), Nothing, locDAORecordSet("nrTelefoneCelular").Value),
                .TelefoneComercial = If(supIsNull(locDAORecordSet("nrTelefoneComercial")), Nothing, locDAORecordSet("nrTelefoneComercial").Value),
                .TelefoneResidencial = If(supIsNull(locDAORecordSet("nrTelefoneResidencial")), Nothing, locDAORecordSet("nrTelefoneResidencial").Value),
                .Fax = If(supIsNull(locDAORecordSet("nrFax")), Nothing, locDAORecordSet("nrFax").Value),
                .Email = If(supIsNull(locDAORecordSet("dsEmail")), Nothing, locDAORecordSet("dsEmail").Value),
                .CEP = locDAORecordSet("cdCep").Value
            }
            locListaEndereco.Add(locEndereco)
            locDAORecordSet.MoveNext()
        End While
        Return locListaEndereco
    End Function

    ''' <summary>
    ''' Shared, so it needs no instance, and it queries through glbDataBaseODBC. Each COALESCE
    ''' prefers the linked street name, linked neighbourhood name and segment CEP over the address's
    ''' own text: an address whose cdLogradouro matches a Logradouro row shows nmLogradouro instead
    ''' of dsLogradouro. The INNER JOINs leave out addresses without a matching Municipio or
    ''' UnidadeFederacao. The neighbourhood is reached only through PosicaoLogradouro, so it needs
    ''' the segment to match.
    ''' </summary>
    Public Shared Function CarregarEnderecos(codigoPessoa As Integer) As List(Of Endereco)
        Dim endereco As New List(Of Endereco)
        Dim sqlEnderecos As String = $"SELECT  E.cdPessoa, 
                            E.inTipoEndereco, 
                            E.cdMunicipio, 
                            E.inLocalExtra, 
                            E.dsComplemento, 
                            E.nrImovel,
                            E.nrTelefoneResidencial, 
                            E.nrTelefoneCelular, 
                            E.nrTelefoneComercial, 
                            E.nrFax, 
                            E.dsEmail,
                            COALESCE(B.nmBairro, E.dsBairro) dsBairro,
                            COALESCE(L.nmLogradouro, E.dsLogradouro) dsLogradouro,
                            COALESCE(PL.cdCep, E.cdCep) cdCep,
                            M.nmMunicipio, 
                            M.sgUf, 
                            UF.nmUf
                    FROM    Endereco E
                            INNER JOIN Municipio M
                                ON  M.cdMunicipio = E.cdMunicipio
                            INNER JOIN UnidadeFederacao UF
                                ON  UF.sgUf = M.sgUf
                            LEFT JOIN Logradouro L
                                ON  L.cdLogradouro = E.cdLogradouro
                                    AND L.cdMunicipio = E.cdMunicipio
                            LEFT JOIN PosicaoLogradouro PL
                                ON  PL.cdMunicipio = E.cdMunicipio
                                    AND PL.cdLogradouro = E.cdLogradouro
                                    AND PL.nrSegmento = E.nrSegmento
                            LEFT JOIN Bairro B
                                ON  B.cdMunicipio = PL.cdMunicipio
                                    AND B.cdBairro = PL.cdBairro
                    WHERE   E.cdPessoa = {codigoPessoa}
                    ORDER BY E.inTipoEndereco"

        Dim rsEnderecos As VBLibrary.DAORecordset = Nothing
        ' The failure message is fixed here and carries no Err detail.
        If Not supConsultaSQL(sqlEnderecos, 512, glbDataBaseODBC, rsEnderecos) Then
            Throw New Exception("Não foi possível carregar os endereços da pessoa.")
        End If

        ' Rows come ordered by inTipoEndereco, and the list keeps that order.
        While Not rsEnderecos.EOF
            endereco.Add(PreencheEndereco(rsEnderecos))
            rsEnderecos.MoveNext()
        End While
        rsEnderecos.Close()
        Return endereco
    End Function

    ''' <summary>
    ''' Maps the current row only. Unlike PreencheCamposEndereco, it fills the municipality name,
    ''' the UF sigla and name, and LocalExtra, and it treats a null cdCep as Nothing.
    ''' </summary>
    Private Shared Function PreencheEndereco(rsEnderecos As VBLibrary.DAORecordset) As Endereco
        Return New Endereco With {
            .Pessoa = New Pessoa With {
                .Codigo = rsEnderecos("cdPessoa").Value
            },
            .TipoEndereco = EnumHelper.GetByValue(Of TipoEndereco)(rsEnderecos("inTipoEndereco").Value),
            .Municipio = New Municipio With {
                .Codigo = rsEnderecos("cdMunicipio").Value,
                .Nome = rsEnderecos("nmMunicipio").Value,
                .UF = New UnidadeFederacao With {
                    .Sigla = rsEnderecos("sgUf").Value,
                    .Nome = rsEnderecos("nmUf").Value
                }
            },
            .LocalExtra = rsEnderecos("inLocalExtra").Value,
            .Complemento = If(supIsNull(rsEnderecos("dsComplemento")), Nothing, rsEnderecos("dsComplemento").Value),
            .NumeroImovel = If(supIsNull(rsEnderecos("nrImovel")), Nothing, rsEnderecos("nrImovel").Value),
            .TelefoneResidencial = If(supIsNull(rsEnderecos("nrTelefoneResidencial")), Nothing, rsEnderecos("nrTelefoneResidencial").Value),
            .TelefoneCelular = If(supIsNull(rsEnderecos("nrTelefoneCelular")), Nothing, rsEnderecos("nrTelefoneCelular").Value),
            .TelefoneComercial = If(supIsNull(rsEnderecos("nrTelefoneComercial")), Nothing, rsEnderecos("nrTelefoneComercial").Value),
            .Fax = If(supIsNull(rsEnderecos("nrFax")), Nothing, rsEnderecos("nrFax").Value),
            .Email = If(supIsNull(rsEnderecos("dsEmail")), Nothing, rsEnderecos("dsEmail").Value),
            .Bairro = If(supIsNull(rsEnderecos("dsBairro")), Nothing, rsEnderecos("dsBairro").Value),
            .Logradouro = If(supIsNull(rsEnderecos("dsLogradouro")), Nothing, rsEnderecos("dsLogradouro").Value),
            .CEP = If(supIsNull(rsEnderecos("cdCep")), Nothing, rsEnderecos("cdCep").Value)
        }
    End Function

End Class
End Namespace
