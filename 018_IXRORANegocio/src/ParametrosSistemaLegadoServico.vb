' Reads and advances values of the legacy ParametroSistema table: the process and send counters,
' the default municipality and its state, execution-fiscal settings and the default author. The
' counter methods read the current value, write the next one in a separate statement, and return
' the value they read. ObterAutorPadrao passes the stored person code to an IPessoaServico, which
' is created lazily when none was injected.
Imports Torravo.Utils
Imports IXRORA.Dominio
Imports LannoLia
Imports VBLibrary

Namespace IXRORA.Negocio
Public Class ParametrosSistemaLegadoServico
    Implements IParametrosSistemaLegadoServico

    Private _pessoaServico As IPessoaServico
    ''' <summary>
    ''' The service is created on first use when the parameterless constructor was used, so callers
    ''' can supply their own implementation through the other constructor.
    ''' </summary>
    Private Property PessoaServico() As IPessoaServico
        Get
            If _pessoaServico Is Nothing Then _pessoaServico = New PessoaServico()
            Return _pessoaServico
        End Get
        Set(ByVal value As IPessoaServico)
            _pessoaServico = value
        End Set
    End Property

    Public Sub New()

    End Sub

    Public Sub New(
                  ByVal pPessoaServico As IPessoaServico)
        Me.PessoaServico = pPessoaServico
    End Sub

    Function ObterProximoNumeroSequencia() As Integer Implements IParametrosSistemaLegadoServico.ObterProximoNumeroSequencia
        Dim rParametro As DAORecordset = Nothing

        If Not supConsultaSQL("SELECT cdProximoProcesso FROM ParametroSistema", 512, glbDataBaseODBC, rParametro) Then
            Throw New Exception($"Erro ao consultar os Parâmetros do Sistema. {Err.Description}.")
        End If

        ' When there is no row yet, the table is seeded with cdProximoProcesso = 2 and 1 is
        ' returned, the same result a NULL counter gives below.
        If rParametro.EOF Then
            rParametro.Close()
            InserirParametros()
            Return 1
        Else
            ' Example: a stored 57 is returned and 58 is written back. A NULL counter behaves like
            ' a fresh table, returning 1 and storing 2.
            If Not supIsNull(rParametro("cdProximoProcesso")) Then
                Dim proximoProcesso = rParametro("cdProximoProcesso").Value
                rParametro.Close()
                AtualizaNumeroProcesso(proximoProcesso + 1)
                Return proximoProcesso
            Else
                rParametro.Close()
                AtualizaNumeroProcesso(2)
                Return 1
            End If
        End If
    End Function

    Sub AtualizaNumeroProcesso(ByVal pCodigoProcesso As Integer) Implements IParametrosSistemaLegadoServico.AtualizaNumeroProcesso
        ' The UPDATE has no WHERE clause, so it sets every row and relies on the table holding a
        ' single row.
        If Not supExecutaSQL($"UPDATE ParametroSistema SET cdProximoProcesso = {pCodigoProcesso}", 512, glbDataBaseODBC) Then
            Throw New Exception($"Erro ao atualizar os Parâmetros do Sistema. {Err.Description}.")
        End If
    End Sub

    Function ObterProximoNumeroSequenciaSP(ByVal pAnoExercicio As Short) As Integer Implements IParametrosSistemaLegadoServico.ObterProximoNumeroSequenciaSP
        ' Computes one more than the highest cdProcessoSP for the given year. The last argument,
        ' 500001, is the same value InserirParametros seeds into cdProcessoSP.
        Return Convert.ToInt32(supValorSQL($"SELECT MAX(cdProcessoSP) + 1 AS 'CODIGO_PROCESSO_SP' FROM PROCESSO WHERE DTANOEXERCICIO = {pAnoExercicio}", 512, glbDataBaseODBC, "CODIGO_PROCESSO_SP", 500001))
    End Function

    Shared Function ObterMunicipioPadrao() As Municipio
        Dim rsQuery As DAORecordset = Nothing
        If Not supConsultaSQL("SELECT TOP 1 M.*, UF.nmUf FROM Municipio M
                    INNER JOIN ParametroSistema PS ON PS.cdMunicipioPadrao = M.cdMunicipio
                    LEFT JOIN UnidadeFederacao UF ON UF.sgUf = M.sgUf", 512, glbDataBaseODBC, rsQuery) Then
            Throw New Exception("Não foi possível obter o município padrão dos parâmetros do sistema.")
        End If

        ' When no default municipality is configured, or it matches no Municipio row, a Municipio
        ' with Codigo 0 and an empty Nome is returned instead of Nothing.
        Dim municipio As New Municipio With {.Codigo = 0, .Nome = String.Empty}
        If rsQuery.RecordCount > 0 Then
            municipio.Codigo = CInt(rsQuery("cdMunicipio").Value)
            municipio.Nome = CStr(rsQuery("nmMunicipio").Value)
            With municipio
                ' nmUf comes from a LEFT JOIN and cdMunicipioTJ may be NULL, so both are checked
                ' with supIsNull. A NULL cdMunicipioTJ becomes Nothing, which CInt turns into 0.
                .UF = New UnidadeFederacao() With {.Sigla = CStr(rsQuery("sgUf").Value), .Nome = CStr(If(supIsNull(rsQuery("nmUf")), Nothing, rsQuery("nmUf").Value))}
                .CodigoMunicipioTJ = CInt(If(supIsNull(rsQuery("cdMunicipioTJ")), Nothing, rsQuery("cdMunicipioTJ").Value))
            End With
        End If
        rsQuery.Close()

        Return municipio
    End Function

    Function ObterUFMunicipioPadrao() As String Implements IParametrosSistemaLegadoServico.ObterUFMunicipioPadrao
        Return supValorSQL("SELECT M.sgUF AS 'UF' FROM Municipio M INNER JOIN ParametroSistema P ON M.cdMunicipio = P.cdMunicipioPadrao", 512, glbDataBaseODBC, "UF", String.Empty)
    End Function

    Function ObterParametrosExecucaoFiscal() As ParametrosExecucaoFiscal Implements IParametrosSistemaLegadoServico.ObterParametrosExecucaoFiscal

        Dim sql As String = "SELECT cdTipoAcaoExecucaoFiscal, cdAssuntoExecucaoFiscal, cdAreaExecucaoFiscal FROM PARAMETROSISTEMA"

        Dim rs As DAORecordset = Nothing
        If Not supConsultaSQL(sql, 512, glbDatabase, rs) Then
            Throw New Exception("Erro ao consultar parâmetros do sistema.")
        End If

        ' A missing parameter row is an error here, unlike in ObterProximoNumeroSequencia, which
        ' creates the row.
        If rs.EOF Then
            rs.Close()
            Throw New Exception("Os parametros de customização da Execução Fiscal Judicial não foram encontrados")
        End If

        Dim parametrosExecucaoFiscal = New ParametrosExecucaoFiscal()
        parametrosExecucaoFiscal.Area = rs("cdAreaExecucaoFiscal").Value
        parametrosExecucaoFiscal.Assunto = rs("cdAssuntoExecucaoFiscal").Value
        parametrosExecucaoFiscal.TipoAcao = rs("cdTipoAcaoExecucaoFiscal").Value
        rs.Close()

        Return parametrosExecucaoFiscal

    End Function

    Public Function ObterAutorPadrao() As Pessoa Implements IParametrosSistemaLegadoServico.ObterAutorPadrao
        Dim cdAutorPadrao = supValorSQL("SELECT cdPessoaAutorPadrao FROM ParametroSistema", 512, glbDataBaseODBC, "cdPessoaAutorPadrao", 0)

        ' A code of zero or below means no default author is configured, and the check happens
        ' before any person lookup.
        If cdAutorPadrao <= 0 Then
            Throw New Exception("Não foi possível carregar o autor padrão para os processos. Verifique os parâmetros de Execução Fiscal do GARMETIX PC.")
        End If

        Return PessoaServico.ObterPeloCodigo(cdAutorPadrao)
    End Function

    Public Shared Function ObterProximoCodigoEnvio() As Integer

        ' The stored value is returned and that value plus one is written back, so a stored 7
        ' yields 7 and stores 8. The last argument passed to supValorSQL is 1.
        Dim proximoCodigo As Integer = supValorSQL("SELECT cdProximoEnvio FROM ParametroSistema", 512, glbDataBaseODBC, "cdProximoEnvio", 1)

        If Not supExecutaSQL($"UPDATE ParametroSistema SET cdProximoEnvio = {proximoCodigo + 1}", 512, glbDataBaseODBC) Then
            Throw New Exception("Não foi possível atualizar o código de envio nos Parâmetros do Sistema.")
        End If

        Return proximoCodigo

    End Function

    Private Sub InserirParametros()
        ' Seeds the single row with only cdProximoProcesso = 2 and cdProcessoSP = 500001 set;
        ' every other column is NULL.
        If Not supExecutaSQL("INSERT INTO ParametroSistema (cdAreaExecucaoFiscal, cdProximoProcesso, cdTipoAcaoExecucaoFiscal, cdAssuntoExecucaoFiscal, cdPessoaAutorPadrao, 
                                                     cdProximoEnvio,inGuardaDocumentos, cdOrgaoExecucaoFiscal, inRetornoAR, inDigitoCadastro,cdMunicipioPadrao, 
                                                     inAnexaDocAutomaticamente, cdAtosOficiaisJustica,cdAtosEscDividaAtiva, cdAtosDistribuidores1, CdCAARJ, 
                                                     cdAtosDistribuidores2, nrContaCorrente, cdTaxaJudiciaria, cdProcessoSP) 
                       VALUES ( Null, 2, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, Null, 500001)", 512, glbDataBaseODBC) Then

            Throw New Exception($"Erro ao cadastrar os Parâmetros do Sistema. {Err.Description}.")
        End If
    End Sub

End Class
End Namespace
