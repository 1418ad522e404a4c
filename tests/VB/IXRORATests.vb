Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports IXRORA.Dominio
Imports IXRORA.Negocio
Imports Xunit

''' <summary>
''' The Visual Basic halves of 016 and 018 as far as they are built: the CDA document (CDAe) that the AR sends and the
''' services store and query, and the system parameters that ParametroSistemaControlador reads by group.
''' </summary>
Public Class IXRORATests

    Private Const CDAe As String =
        "<CDAe Id=""7""><DataGeracao>2024-03-01T00:00:00</DataGeracao><Ano>2024</Ano><Numero>15</Numero><Situacao>0</Situacao>" &
        "<Dados><Versao Numero=""1""><DataAtualizacao>2024-03-01T00:00:00</DataAtualizacao><AnoProcesso>0</AnoProcesso><NumeroProcesso>0</NumeroProcesso>" &
        "<PartePassiva><Pessoa><Tipo>F</Tipo><CpfCnpj><Cpf>11122233344</Cpf></CpfCnpj><NomeRazaoSocial>Ana Souza</NomeRazaoSocial></Pessoa></PartePassiva></Versao>" &
        "<Versao Numero=""2""><DataAtualizacao>2024-04-01T00:00:00</DataAtualizacao><AnoProcesso>0</AnoProcesso><NumeroProcesso>0</NumeroProcesso>" &
        "<EnderecoCadastro><Logradouro>Rua A</Logradouro><Numero>10</Numero><Cep>20000000</Cep><Municipio>Velvaren</Municipio><Uf>RJ</Uf></EnderecoCadastro>" &
        "<PartePassiva><Pessoa><Tipo>J</Tipo><CpfCnpj><Cnpj>12345678000199</Cnpj></CpfCnpj><NomeRazaoSocial>Souza Ltda</NomeRazaoSocial>" &
        "<Endereco><Logradouro>Rua B</Logradouro><Numero>20</Numero><Bairro>Centro</Bairro><Cep>20000001</Cep><Municipio>Velvaren</Municipio><Uf>RJ</Uf></Endereco></Pessoa></PartePassiva>" &
        "<Lancamentos><Lancamento><CodigoTributo>1</CodigoTributo><Ano>2023</Ano><DataLancamento>2023-01-01T00:00:00</DataLancamento><DataVencimento>2023-02-01T00:00:00</DataVencimento>" &
        "<Valores><Principal><Valor>100.50</Valor><FundamentoLegal>Lei 1</FundamentoLegal></Principal></Valores></Lancamento></Lancamentos></Versao></Dados></CDAe>"

    <Fact>
    Public Sub CertidaoXmlLeEEscreveOsDevedoresComCpfOuCnpj()
        Dim serializador As New XmlSerializer(GetType(CertidaoDividaAtivaXML))
        Dim cda = DirectCast(serializador.Deserialize(New StringReader(CDAe)), CertidaoDividaAtivaXML)

        ' The services take the debtors of the last version; CpfCnpj.CpfCnpj is the number, whichever element held it.
        Assert.Equal("7", cda.Id)
        Assert.Equal(2, cda.Dados.Count)
        Dim devedor = cda.Dados.Last().PartePassiva.First()
        Assert.Equal("12345678000199", devedor.CpfCnpj.CpfCnpj)
        Assert.Equal(TipoDocumentoCpfCnpj.Cnpj, devedor.CpfCnpj.TipoDocumento)
        Assert.Equal("Rua B", devedor.Endereco.Logradouro)
        Assert.Equal("20000001", devedor.Endereco.Cep)
        Assert.Equal("RJ", cda.Dados.Last().EnderecoCadastro.Uf)
        Assert.Equal("11122233344", cda.Dados.First().PartePassiva.First().CpfCnpj.CpfCnpj)
        Assert.Equal(TipoDocumentoCpfCnpj.Cpf, cda.Dados.First().PartePassiva.First().CpfCnpj.TipoDocumento)
        Assert.Equal("100.50", cda.Dados.Last().Lancamentos.First().Valores.Principal.Valor)

        ' Written back, the numbers sit where the queries of CertidaoDividaAtivaServico look for them.
        Dim texto As New StringWriter()
        serializador.Serialize(texto, cda)
        Dim documento As New XmlDocument()
        documento.LoadXml(texto.ToString())
        Assert.Equal("12345678000199", documento.SelectSingleNode("/CDAe/Dados/Versao[2]/PartePassiva/Pessoa/CpfCnpj/Cnpj").InnerText)
        Assert.Equal("11122233344", documento.SelectSingleNode("/CDAe/Dados/Versao[1]/PartePassiva/Pessoa/CpfCnpj/Cpf").InnerText)
        Assert.Equal("Souza Ltda", documento.SelectSingleNode("/CDAe/Dados/Versao/PartePassiva/Pessoa[CpfCnpj/Cnpj]/NomeRazaoSocial").InnerText)
    End Sub

    <Fact>
    Public Sub ParametrosDoSistemaSaoLidosEListadosPeloGrupo()
        ' The groups named by the screens and services fall on the two groups of PARAMETRO_SISTEMA (0 and 1).
        Dim processo As IParametroSistema = ParametroSistemaBase.GetInstancia(ParametroSistemaGrupo.TarefaAgendada)
        Assert.IsType(Of ParametrosSistemaProcesso)(processo)
        Assert.IsType(Of ParametrosSistemaProcesso)(ParametroSistemaBase.GetInstancia(ParametroSistemaGrupo.Geral))
        processo.Carregar({New ParametroSistema() With {.Chave = "DataConversao", .Valor = "2024-01-01 00:00:00"}})
        Assert.Equal(New Date(2024, 1, 1), processo.GetValorParametro("DataConversao"))

        Dim integracao As IParametroSistema = ParametroSistemaBase.GetInstancia(ParametroSistemaGrupo.Integracao)
        Assert.IsType(Of ParametroSistemaIntegracaoAR)(integracao)
        integracao.Carregar({New ParametroSistema() With {.Chave = "EnderecoServidor", .Valor = "http://127.0.0.1:8731"},
                             New ParametroSistema() With {.Chave = "VerificaVersaoCDAInicializacao", .Valor = "N"}})

        ' Listed back for the UPDATE, every parameter but the group itself, in the group IntegracaoAR.
        Dim lista = integracao.ListarParametros().OrderBy(Function(x) x.Chave).ToList()
        Assert.Equal({"EnderecoServidor", "VerificaVersaoCDAInicializacao"}, lista.Select(Function(x) x.Chave))
        Assert.Equal({"http://127.0.0.1:8731", "N"}, lista.Select(Function(x) x.Valor))
        Assert.All(lista, Sub(x) Assert.Equal(ParametroSistemaGrupo.IntegracaoAR, x.Grupo))

        Assert.Null(ParametroSistemaBase.GetInstancia(CType(9, ParametroSistemaGrupo)))
    End Sub

End Class
