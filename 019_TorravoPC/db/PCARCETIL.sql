-- Fresh database of GARMETIX PC - Procuradoria (019_TorravoPC) at version 5220101, support tables at 69.
-- Tables and columns as the program's SQL, its upgrade steps (019 modPCPROJET funAlteraBase*, 026 clsVersao)
-- and the NHibernate mappings (016) use them; rows the program needs to start, log in and open its screens.
-- Seed user: ADMIN, password admin (Usuario.dsSenha = SHA-1 hex of cdUsuario & "PC" & password, as
-- 026 supCriptografaSenhaUsuarioForte/supValidaSenhaUsuario compute and check it). No licence is stored.

-- ===================================================================================================
-- 026_LannoLia support tables (clsVersao steps 0..68, final form)
-- ===================================================================================================

CREATE TABLE Parametros (
    NmPrefeitura            VARCHAR(100) NULL,
    NrSerie                 VARCHAR(11)  NULL,
    DtExpiracao             DATETIME     NULL,
    NrUsuarios              SMALLINT     NULL,
    NrVersao                INT          NULL,
    nrVersaoSuporte         SMALLINT     NULL,
    InUtilizacaoLog         SMALLINT     NULL,
    InLimpezaAutomatica     SMALLINT     NULL,
    NrDias                  SMALLINT     NULL,
    inLicencaModulos        FLOAT        NULL,
    dsSenhaValidade         VARCHAR(50)  NULL,
    dsSenhaAtivacaoModulos  VARCHAR(12)  NULL,
    idEmpresaProprietaria   SMALLINT     NULL,
    nrHabilitacoes          SMALLINT     NULL,
    dsSenhaLicenca          TEXT         NULL,
    dtUltimaRemocaoLog      DATETIME     NULL,
    dsCaminhoLIC            VARCHAR(500) NULL,
    inBloqueioDocumentoFD   SMALLINT     NULL,
    inAcessoIntegrado       SMALLINT     NULL,
    nrTentativasAcesso      SMALLINT     NULL,
    nrTentativasBloqueio    SMALLINT     NULL,
    inAcessoEstendido       SMALLINT     NULL,
    inIntegradoGP           SMALLINT     NULL,
    inIntegradoAD           SMALLINT     NULL,
    dsUrlCentral            VARCHAR(60)  NULL,
    nrTamanhoSenha          SMALLINT     NULL,
    inSenhaForte            SMALLINT     NULL,
    dtAcesso                DATETIME     NULL,
    dsIntegridade           VARCHAR(40)  NULL
)
GO

CREATE TABLE VersoesSistema (
    nrVersao  INT      NULL,
    dtVersao  DATETIME NULL
)
GO

CREATE TABLE Usuario (
    CdUsuario                 SMALLINT     NOT NULL,
    NmUsuario                 VARCHAR(30)  NULL,
    DsSenha                   VARCHAR(40)  NULL,
    NrCPFCGC                  FLOAT        NULL,
    NrMatricula               VARCHAR(10)  NULL,
    NmCompletoUsuario         VARCHAR(50)  NULL,
    NrDiasExpiracao           SMALLINT     NULL,
    DtExpiracaoAnterior       DATETIME     NULL,
    inTempoProtecaoTela       SMALLINT     NULL,
    inMenuLateral             SMALLINT     NULL,
    inPlanilha                SMALLINT     NULL,
    inEnterTabAtivo           SMALLINT     NULL,
    inSubstituiArquivo        SMALLINT     NULL,
    inTipoConsulta            SMALLINT     NULL,
    nmUsuarioAcessoIntegrado  VARCHAR(150) NULL,
    dsDadosAcesso             VARCHAR(255) NULL,
    sbImagem                  IMAGE        NULL,
    inIntegradoGP             SMALLINT     NULL,
    cdEmpresaGP               INT          NULL,
    cdMatriculaGP             INT          NULL,
    sqContratoGP              SMALLINT     NULL,
    inAcessoIntegrado         SMALLINT     NULL,
    inIntegradoAD             SMALLINT     NULL,
    dsEmail                   VARCHAR(60)  NULL,
    nrCelular                 VARCHAR(30)  NULL,
    dsObservacoes             VARCHAR(500) NULL,
    dtAtualizacao             DATETIME     NULL,
    inIntegradoGD             SMALLINT     NULL,
    dsTokenGD                 VARCHAR(200) NULL,
    dtAceiteTermosUso         DATETIME     NULL,
    cdArquivoTermo            INT          NULL,
    cdAutorizador             SMALLINT     NULL,
    CONSTRAINT chUsuario PRIMARY KEY (CdUsuario)
)
GO
CREATE UNIQUE INDEX NmUsuario ON Usuario (NmUsuario)
GO
CREATE INDEX ixCPFCGC ON Usuario (NrCPFCGC)
GO

CREATE TABLE PermissaoNegada (
    CdUsuario    SMALLINT    NOT NULL,
    chOpcao      VARCHAR(60) NOT NULL,
    tpPermissao  SMALLINT    NOT NULL,
    CONSTRAINT chPermissaoNegada PRIMARY KEY (tpPermissao, CdUsuario, chOpcao)
)
GO

CREATE TABLE PermissaoGravacaoExclusao (
    CdUsuario              SMALLINT    NOT NULL,
    ChOpcao                VARCHAR(60) NOT NULL,
    InGravacaoNegada       VARCHAR(1)  NULL,
    InExclusaoNegada       VARCHAR(1)  NULL,
    InAutorizacao          SMALLINT    NULL,
    CdUsuarioAutorizador   SMALLINT    NULL,
    tpPermissao            SMALLINT    NOT NULL,
    tpAutorizador          SMALLINT    NULL,
    inAutorizacaoGravacao  SMALLINT    NULL,
    tpAutorizadorGravacao  SMALLINT    NULL,
    cdAutorizadorGravacao  SMALLINT    NULL,
    inAutorizacaoExclusao  SMALLINT    NULL,
    tpAutorizadorExclusao  SMALLINT    NULL,
    cdAutorizadorExclusao  SMALLINT    NULL,
    CONSTRAINT chPermissaoGravacaoExclusao PRIMARY KEY (tpPermissao, CdUsuario, ChOpcao)
)
GO

CREATE TABLE Log (
    CdUsuario             SMALLINT     NULL,
    DtLog                 DATETIME     NULL,
    HrLog                 SMALLINT     NULL,
    NmCompletoUsuario     VARCHAR(50)  NULL,
    NrMatricula           VARCHAR(10)  NULL,
    NrCPFCGC              FLOAT        NULL,
    NmUsuarioAutorizador  VARCHAR(50)  NULL,
    dsAtualizacao         TEXT         NULL,
    nrEvento              INT          IDENTITY(1,1) NOT NULL,
    tpEvento              SMALLINT     NULL,
    dsOpcao               VARCHAR(60)  NULL,
    chOpcao               VARCHAR(20)  NULL,
    nmComputador          VARCHAR(100) NULL,
    dsEnderecoIP          VARCHAR(15)  NULL
)
GO
CREATE INDEX chLog ON Log (chOpcao, CdUsuario, DtLog)
GO
CREATE UNIQUE INDEX chNrEvento ON Log (nrEvento)
GO

CREATE TABLE EquivalenciaFontesImpressora (
    nmImpressora               VARCHAR(80) NULL,
    nmFonteOriginal            VARCHAR(80) NULL,
    nrTamanhoFonteOriginal     SMALLINT    NULL,
    nmFonteConfigurado         VARCHAR(80) NULL,
    nrTamanhoFonteConfigurado  SMALLINT    NULL
)
GO
CREATE UNIQUE INDEX chEquivalencia ON EquivalenciaFontesImpressora (nmImpressora, nmFonteOriginal, nrTamanhoFonteOriginal)
GO

CREATE TABLE ParametrosRelatorio (
    cdRelatorio              INT          NULL,
    nmRelatorio              VARCHAR(40)  NULL,
    tmLinha                  INT          NULL,
    nrLinhasPagina           INT          NULL,
    nrColunas                INT          NULL,
    inImpressaoGrade         VARCHAR(1)   NULL,
    inUsaTrueGrid            VARCHAR(1)   NULL,
    dsTituloPrincipal        TEXT         NULL,
    nmFonteTitulo            VARCHAR(40)  NULL,
    tmFonteTitulo            REAL         NULL,
    inAlinhamentoTitulo      INT          NULL,
    nrLinhasAposTitulo       INT          NULL,
    dsCabecalho1             TEXT         NULL,
    nmFonteCabecalho1        VARCHAR(40)  NULL,
    tmFonteCabecalho1        REAL         NULL,
    inAlinhamentoCabecalho1  INT          NULL,
    nrLinhasAposCabecalho1   INT          NULL,
    dsCabecalho2             TEXT         NULL,
    nmFonteCabecalho2        VARCHAR(40)  NULL,
    tmFonteCabecalho2        REAL         NULL,
    inAlinhamentoCabecalho2  INT          NULL,
    nrLinhasAposCabecalho2   INT          NULL,
    nmFonteDados             VARCHAR(40)  NULL,
    tmFonteDados             REAL         NULL,
    inSaidaPadrao            INT          NULL,
    dsNomeArquivo            VARCHAR(100) NULL,
    inAcentuacao             INT          NULL,
    inVisualizacao           INT          NULL,
    inSaidaCriptografada     SMALLINT     NULL,
    inImprimeRodape          SMALLINT     NULL,
    dsTextoFinal             TEXT         NULL,
    dsCaminhoFigura          VARCHAR(255) NULL,
    vlComprimentoFigura      MONEY        NULL,
    vlAlturaFigura           MONEY        NULL,
    vlCoordenadaXFigura      MONEY        NULL,
    vlCoordenadaYFigura      MONEY        NULL,
    nrCopias                 SMALLINT     NULL,
    vlMargemEsquerda         SMALLINT     NULL,
    vlMargemSuperior         SMALLINT     NULL,
    inImprimePanoFundo       SMALLINT     NULL,
    inOrientacao             SMALLINT     NULL,
    inUtilizaAssinatura      SMALLINT     NULL,
    tmPapel                  SMALLINT     NULL,
    inIntegradoGD            SMALLINT     NULL,
    tpDocumentoGD            INT          NULL
)
GO
CREATE UNIQUE INDEX cdRelatorio ON ParametrosRelatorio (cdRelatorio)
GO

CREATE TABLE ColunasRelatorio (
    cdRelatorio          INT         NULL,
    nrColuna             INT         NULL,
    inColunaVisivel      VARCHAR(1)  NULL,
    dsTituloColuna       VARCHAR(30) NULL,
    inAlinhamentoTitulo  INT         NULL,
    tmColuna             INT         NULL,
    inAlinhamentoDados   INT         NULL,
    inFormato            VARCHAR(30) NULL,
    inTraduzValores      VARCHAR(1)  NULL
)
GO
CREATE UNIQUE INDEX chColuna ON ColunasRelatorio (cdRelatorio, nrColuna)
GO

CREATE TABLE ParametrosRelatorioPCL (
    cdRelatorio  INT          NOT NULL,
    nrSequencia  SMALLINT     NOT NULL,
    dsPCL        VARCHAR(200) NULL,
    dsArquivo    VARCHAR(100) NULL,
    dsPCLVerso   VARCHAR(200) NULL,
    inVersoFixo  SMALLINT     NULL,
    PRIMARY KEY (cdRelatorio, nrSequencia)
)
GO

CREATE TABLE ImpressoraPCL (
    nmImpressora  VARCHAR(80) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE CTRLMULTIUSUARIO (
    CDREGISTRO  SMALLINT NOT NULL PRIMARY KEY
)
GO

CREATE TABLE ProgramaExterno (
    cdProgramaExterno  INT          NOT NULL,
    dsProgramaExterno  VARCHAR(100) NOT NULL,
    dsLinhaComando     VARCHAR(255) NULL,
    nmExecutavel       VARCHAR(40)  NOT NULL DEFAULT '',
    PRIMARY KEY (cdProgramaExterno, nmExecutavel)
)
GO

CREATE TABLE GrupoUsuarios (
    cdGrupoUsuarios  SMALLINT     NOT NULL PRIMARY KEY,
    inAdministrador  SMALLINT     NOT NULL,
    nmGrupoUsuarios  VARCHAR(100) NOT NULL,
    dsGrupoUsuarios  VARCHAR(255) NOT NULL
)
GO

CREATE TABLE GrupoUsuarios_Usuario (
    cdGrupoUsuarios  SMALLINT NOT NULL,
    cdUsuario        SMALLINT NOT NULL,
    PRIMARY KEY (cdGrupoUsuarios, cdUsuario)
)
GO

CREATE TABLE HorarioAcesso (
    tpHorarioAcesso  SMALLINT    NOT NULL,
    cdGrupoUsuario   SMALLINT    NOT NULL,
    vlHorarioAcesso  VARCHAR(96) NOT NULL,
    idDiaSemana      SMALLINT    NOT NULL,
    PRIMARY KEY (tpHorarioAcesso, cdGrupoUsuario, idDiaSemana)
)
GO

CREATE TABLE Impressora (
    nmComputador  VARCHAR(16)  NOT NULL,
    nmImpressora  VARCHAR(255) NOT NULL,
    inPCL         SMALLINT     NOT NULL,
    PRIMARY KEY (nmComputador, nmImpressora)
)
GO

CREATE TABLE AutorizacaoTemporaria (
    cdAutorizacao      VARCHAR(10) NOT NULL PRIMARY KEY,
    nrVezesOriginal    INT         NOT NULL,
    nrVezesAtual       INT         NULL,
    cdAutorizador      SMALLINT    NOT NULL,
    NmUsuario          VARCHAR(30) NULL,
    NmCompletoUsuario  VARCHAR(50) NOT NULL,
    inEstado           SMALLINT    NOT NULL,
    dtInicial          DATETIME    NOT NULL,
    dtFinal            DATETIME    NOT NULL,
    dsIntegridade      VARCHAR(32) NOT NULL
)
GO

CREATE TABLE AutorizacaoTemporaria_Usuario (
    cdAutorizacao      VARCHAR(10) NOT NULL,
    cdUsuario          SMALLINT    NOT NULL,
    NmCompletoUsuario  VARCHAR(50) NOT NULL,
    NmUsuario          VARCHAR(30) NULL,
    PRIMARY KEY (cdAutorizacao, cdUsuario)
)
GO

CREATE TABLE AutorizacaoTemporaria_Menu (
    cdAutorizacao  VARCHAR(10) NOT NULL,
    cdUsuario      SMALLINT    NOT NULL,
    chOpcao        VARCHAR(20) NOT NULL,
    tpAutorizacao  INT         NOT NULL,
    PRIMARY KEY (cdAutorizacao, cdUsuario, chOpcao)
)
GO

CREATE TABLE PersonalizacaoBarraBotoes (
    cdUsuario        SMALLINT    NOT NULL,
    nmModulo         VARCHAR(50) NOT NULL,
    cdBotao          SMALLINT    NOT NULL,
    nmBotao          VARCHAR(50) NULL,
    nmMenu           VARCHAR(50) NULL,
    nrImagem         SMALLINT    NULL,
    inSeparadorApos  SMALLINT    NOT NULL,
    PRIMARY KEY (cdUsuario, nmModulo, cdBotao)
)
GO

CREATE TABLE FD_FormataCampoQuery (
    nrQuery         SMALLINT      NULL,
    nrCampo         SMALLINT      NULL,
    nmCampo         VARCHAR(2000) NULL,
    dsCampoUsuario  VARCHAR(50)   NULL,
    tpCampo         FLOAT         NULL
)
GO

CREATE TABLE FD_FormataDocumento (
    cdTipoDocumento            SMALLINT      NULL,
    nrDocumento                SMALLINT      NULL,
    nrSequencia                SMALLINT      NULL,
    dsDocumento                VARCHAR(50)   NULL,
    nmSubDiretorio             VARCHAR(250)  NULL,
    nmArquivoFisico            VARCHAR(8)    NULL,
    inTipoFormatacao           SMALLINT      NULL,
    nrVersaoFormatador         VARCHAR(10)   NULL,
    nrVersaoModeloPadrao       VARCHAR(50)   NULL,
    dtAtualizacaoModeloPadrao  DATETIME      NULL,
    nrVersaoDocumento          INT           NULL,
    dsQuerysUtilizadas         VARCHAR(2000) NULL,
    nrTotalCampos              SMALLINT      NULL,
    inPermiteCopia             SMALLINT      NULL
)
GO

CREATE TABLE FD_FormataDocumentoCampoQuery (
    cdTipoDocumento  SMALLINT     NULL,
    nrDocumento      SMALLINT     NULL,
    nrSequencia      SMALLINT     NULL,
    nrQuery          SMALLINT     NULL,
    nrCampo          SMALLINT     NULL,
    nmCampoWord      VARCHAR(16)  NULL,
    dsPergunta       VARCHAR(255) NULL
)
GO

CREATE TABLE FD_FormataDocumentoQuery (
    cdTipoDocumento       SMALLINT NULL,
    nrDocumento           SMALLINT NULL,
    nrQuery               SMALLINT NULL,
    inMultiplosRegistros  SMALLINT NULL
)
GO

CREATE TABLE FD_FormataQuery (
    nrQuery         SMALLINT    NULL,
    nmQuery         VARCHAR(50) NULL,
    dsQueryUsuario  VARCHAR(50) NULL
)
GO
CREATE UNIQUE INDEX nrQuery ON FD_FormataQuery (nrQuery)
GO

CREATE TABLE FD_TipoDocumento (
    cdTipoDocumento          SMALLINT    NULL,
    dsTipoDocumento          VARCHAR(50) NULL,
    inNatureza               VARCHAR(1)  NULL,
    cdTipoDocumentoReduzido  SMALLINT    NULL,
    nrNivel                  SMALLINT    NULL
)
GO

CREATE TABLE FD_FormataArquivo (
    cdTipoDocumento   SMALLINT NOT NULL,
    nrDocumento       SMALLINT NOT NULL,
    nrSequencia       SMALLINT NOT NULL,
    inTipoFormatacao  SMALLINT NOT NULL,
    sbDocumento       IMAGE    NULL,
    PRIMARY KEY (cdTipoDocumento, nrDocumento, nrSequencia, inTipoFormatacao)
)
GO

CREATE TABLE ConsultaCustomizada (
    cdUsuario                SMALLINT     NOT NULL,
    nrIdentificadorConsulta  SMALLINT     NOT NULL,
    nrConsulta               INT          NOT NULL,
    cdPropriedade            SMALLINT     NOT NULL,
    vlPropriedade            VARCHAR(100) NULL,
    nrColuna                 SMALLINT     NOT NULL,
    PRIMARY KEY (cdUsuario, nrIdentificadorConsulta, nrConsulta, cdPropriedade, nrColuna)
)
GO

CREATE TABLE ParametrosIntegracao (
    nmServico  VARCHAR(30) NOT NULL PRIMARY KEY,
    nrVersao   INT         NULL
)
GO

CREATE TABLE Regra (
    cdRegra        VARCHAR(36)   NOT NULL PRIMARY KEY,
    nmChamada      VARCHAR(100)  NULL,
    nmGrupo        VARCHAR(50)   NULL,
    nmRegra        VARCHAR(50)   NULL,
    inAtiva        SMALLINT      NULL,
    inFixa         SMALLINT      NULL,
    nrVersao       SMALLINT      NULL,
    dsXml          VARCHAR(4000) NULL,
    dsVbs          VARCHAR(4000) NULL,
    dtGravacao     DATETIME      NULL,
    dsIntegridade  VARCHAR(32)   NULL,
    nmServico      VARCHAR(20)   NULL,
    nmComando      VARCHAR(60)   NULL,
    tpRegra        SMALLINT      NULL
)
GO

CREATE TABLE RegraIntegridade (
    qtRegras       INT         NULL,
    dtGravacao     DATETIME    NULL,
    dsIntegridade  VARCHAR(32) NULL
)
GO

CREATE TABLE RegraHistorico (
    cdRegra        VARCHAR(36)   NOT NULL,
    nrVersao       SMALLINT      NOT NULL,
    nmChamada      VARCHAR(100)  NULL,
    nmGrupo        VARCHAR(50)   NULL,
    nmRegra        VARCHAR(50)   NULL,
    nmServico      VARCHAR(20)   NULL,
    nmComando      VARCHAR(60)   NULL,
    inAtiva        SMALLINT      NULL,
    inFixa         SMALLINT      NULL,
    dsXml          VARCHAR(4000) NULL,
    dsVbs          VARCHAR(4000) NULL,
    dtGravacao     DATETIME      NULL,
    dsIntegridade  VARCHAR(32)   NULL,
    cdUsuario      SMALLINT      NULL,
    tpRegra        SMALLINT      NULL,
    PRIMARY KEY (cdRegra, nrVersao)
)
GO

CREATE TABLE Chamada (
    cdChamada      INT          NOT NULL PRIMARY KEY,
    nmChamada      VARCHAR(100) NULL,
    nmGrupo        VARCHAR(50)  NULL,
    nmServico      VARCHAR(20)  NULL,
    nmComando      VARCHAR(60)  NULL,
    nrVersao       SMALLINT     NULL,
    vlMinimo       INT          NULL,
    vlMaximo       INT          NULL,
    dsIntegridade  VARCHAR(32)  NULL,
    nrPrioridade   SMALLINT     NULL
)
GO
CREATE UNIQUE INDEX nmChamada ON Chamada (nmChamada)
GO

CREATE TABLE Argumento (
    cdArgumento    INT          NOT NULL PRIMARY KEY,
    nmArgumento    VARCHAR(50)  NULL,
    tpArgumento    SMALLINT     NULL,
    dsArgumento    VARCHAR(250) NULL,
    inConsulta     SMALLINT     NULL,
    nmGrupo        VARCHAR(50)  NULL,
    dsIntegridade  VARCHAR(32)  NULL
)
GO
CREATE UNIQUE INDEX nmArgumento ON Argumento (nmArgumento)
GO

CREATE TABLE ChamadaArgumento (
    cdChamada      INT         NOT NULL,
    cdArgumento    INT         NOT NULL,
    dsIntegridade  VARCHAR(32) NULL,
    PRIMARY KEY (cdChamada, cdArgumento)
)
GO

CREATE TABLE MR_Comando (
    cdComando      SMALLINT    NOT NULL PRIMARY KEY,
    nmComando      VARCHAR(60) NULL,
    dsIntegridade  VARCHAR(32) NULL
)
GO
CREATE UNIQUE INDEX nmComando ON MR_Comando (nmComando)
GO

CREATE TABLE MR_ComandoArgumento (
    cdComando      SMALLINT     NOT NULL,
    cdArgumento    SMALLINT     NOT NULL,
    nmArgumento    VARCHAR(50)  NULL,
    dsArgumento    VARCHAR(250) NULL,
    tpArgumento    SMALLINT     NULL,
    vlPadrao       VARCHAR(250) NULL,
    inEditavel     SMALLINT     NULL,
    inConsulta     SMALLINT     NULL,
    dsIntegridade  VARCHAR(32)  NULL,
    PRIMARY KEY (cdComando, cdArgumento)
)
GO

CREATE TABLE ConexaoSistema (
    sgSistema        VARCHAR(20)  NOT NULL PRIMARY KEY,
    inDesativada     SMALLINT     NULL,
    inPersonalizada  SMALLINT     NULL,
    dsDSN            VARCHAR(50)  NULL,
    dsDriver         VARCHAR(50)  NULL,
    dsServer         VARCHAR(50)  NULL,
    dsUID            VARCHAR(50)  NULL,
    dsPWD            VARCHAR(100) NULL,
    dsDatabase       VARCHAR(50)  NULL
)
GO

CREATE TABLE SU_Macro (
    cdMacro  INT          IDENTITY(1,1) NOT NULL PRIMARY KEY,
    nmMacro  VARCHAR(100) NOT NULL,
    dsLog    VARCHAR(100) NOT NULL
)
GO

CREATE TABLE SU_MacroAcao (
    cdAcao        INT           IDENTITY(1,1) NOT NULL PRIMARY KEY,
    nrOrdem       INT           NOT NULL,
    cdMacro       INT           NOT NULL,
    tpAcao        INT           NOT NULL,
    nmFormulario  VARCHAR(100)  NOT NULL,
    nmCampo       VARCHAR(100)  NOT NULL,
    nmFonteDados  VARCHAR(50)   NOT NULL,
    dsValor       VARCHAR(1000) NOT NULL,
    tpValor       INT           NOT NULL,
    nrEspera      INT           NOT NULL,
    dsCondicoes   VARCHAR(1000) NOT NULL,
    flExcessao    BIT           NOT NULL,
    tpDado        VARCHAR(100)  NOT NULL
)
GO

CREATE TABLE SU_Novidade (
    sgSistema    VARCHAR(2)    NOT NULL,
    cdNovidade   INT           NOT NULL,
    dsTitulo     VARCHAR(150)  NOT NULL,
    dsDescricao  VARCHAR(2000) NOT NULL,
    nrExercicio  SMALLINT      NOT NULL,
    sgUF         VARCHAR(2)    NOT NULL,
    nrContextID  INT           NOT NULL,
    nrRelease    FLOAT         NOT NULL,
    PRIMARY KEY (sgSistema, cdNovidade)
)
GO

CREATE TABLE SU_NovidadeUsuario (
    sgSistema   VARCHAR(2) NOT NULL,
    cdNovidade  INT        NOT NULL,
    cdUsuario   INT        NOT NULL,
    dtVisao     DATETIME   NOT NULL,
    PRIMARY KEY (sgSistema, cdNovidade, cdUsuario)
)
GO

CREATE TABLE SU_LogRemoto (
    cdLog  INT      IDENTITY(1,1) NOT NULL PRIMARY KEY,
    dsLog  TEXT     NOT NULL,
    dtLog  DATETIME NULL
)
GO

CREATE TABLE SU_MenuFavorito (
    cdMenuFavorito  INT         IDENTITY(1,1) NOT NULL PRIMARY KEY,
    cdUsuario       SMALLINT    NOT NULL,
    chOpcao         VARCHAR(60) NOT NULL
)
GO
CREATE UNIQUE INDEX UN_SU_MenuFavorito ON SU_MenuFavorito (cdUsuario, chOpcao)
GO

CREATE TABLE SU_Assinante (
    cdRelatorio  INT      NOT NULL,
    cdUsuario    SMALLINT NOT NULL,
    PRIMARY KEY (cdRelatorio, cdUsuario)
)
GO

CREATE TABLE SU_Parametros (
    dsChave  VARCHAR(100)  NOT NULL PRIMARY KEY,
    dsValor  VARCHAR(2000) NULL
)
GO

CREATE TABLE SU_Arquivo (
    cdArquivo  INT          NOT NULL PRIMARY KEY,
    nmArquivo  VARCHAR(200) NULL,
    dsArquivo  VARCHAR(500) NULL,
    dtArquivo  DATETIME     NULL,
    tmArquivo  INT          NULL,
    sbArquivo  IMAGE        NULL
)
GO

-- ===================================================================================================
-- 021_TorravoDevReportManager (DatabaseDefinition.cs)
-- ===================================================================================================

CREATE TABLE DevReportCategorias (
    idCategoria           BIGINT       IDENTITY(1,1) NOT NULL PRIMARY KEY,
    nmCategoria           VARCHAR(100) NOT NULL,
    dtCriacaoCategoria    DATETIME     NOT NULL,
    dtAlteracaoCategoria  DATETIME     NOT NULL
)
GO

CREATE TABLE DevReportRelatorios (
    idRelatorio           VARCHAR(40)    NOT NULL PRIMARY KEY,
    nmRelatorio           VARCHAR(100)   NOT NULL,
    dsRelatorio           VARCHAR(2000)  NOT NULL,
    xmlRelatorio          VARBINARY(MAX) NOT NULL,
    dtCriacaoRelatorio    DATETIME       NOT NULL,
    dtAlteracaoRelatorio  DATETIME       NOT NULL,
    nrVersao              INT            NULL,
    nrContrato            INT            NULL,
    idCategoria           BIGINT         NOT NULL
)
GO

-- ===================================================================================================
-- 019_TorravoPC: version control and parameters
-- ===================================================================================================

CREATE TABLE ZERADA (
    nrVersao  INT NULL
)
GO

CREATE TABLE ParametroSistema (
    cdAreaExecucaoFiscal       INT          NULL,
    cdProximoProcesso          INT          NULL,
    cdTipoAcaoExecucaoFiscal   INT          NULL,
    cdAssuntoExecucaoFiscal    INT          NULL,
    cdPessoaAutorPadrao        INT          NULL,
    cdProximoEnvio             INT          NULL,
    inGuardaDocumentos         VARCHAR(1)   NULL,
    cdOrgaoExecucaoFiscal      INT          NULL,
    inRetornoAR                VARCHAR(1)   NULL,
    inDigitoCadastro           VARCHAR(1)   NULL,
    cdMunicipioPadrao          INT          NULL,
    inAnexaDocAutomaticamente  VARCHAR(1)   NULL,
    cdAtosOficiaisJustica      VARCHAR(12)  NULL,
    cdAtosEscDividaAtiva       VARCHAR(12)  NULL,
    cdAtosDistribuidores1      VARCHAR(12)  NULL,
    cdCAARJ                    VARCHAR(12)  NULL,
    cdAtosDistribuidores2      VARCHAR(12)  NULL,
    nrContaCorrente            VARCHAR(12)  NULL,
    cdTaxaJudiciaria           VARCHAR(12)  NULL,
    cdProcessoSP               INT          NULL,
    inUltimoOrder              SMALLINT     NULL,
    cdContaFundPerj            VARCHAR(17)  NULL,
    nrParcelasAcordo           SMALLINT     NULL,
    nrContaCorrenteTJERJ       VARCHAR(10)  NULL,
    nrContaCorrenteCAARJ       VARCHAR(10)  NULL,
    nrContaCorrenteFUNPERJ     VARCHAR(10)  NULL,
    nrContaCorrenteFUNDPERJ    VARCHAR(10)  NULL,
    cdContaFunPerj             VARCHAR(10)  NULL,
    inAtuRegTabAcessoria       VARCHAR(1)   NULL,
    inExeContrGlobal           VARCHAR(1)   NULL,
    inExeCPFCNPJ               VARCHAR(1)   NULL,
    inExeNome                  VARCHAR(1)   NULL,
    inMantemExecutado          VARCHAR(1)   NULL,
    inAtuRegCadastro           VARCHAR(1)   NULL,
    nrVersaoIntegracaoAR       INT          NULL,
    nmLogin                    VARCHAR(20)  NULL,
    nmSenha                    VARCHAR(20)  NULL,
    nmLink                     VARCHAR(255) NULL,
    inTpEnvioTJRJ              SMALLINT     NULL,
    idAlteraNrDistribuicao     SMALLINT     NULL,
    idAlteraCamposProcesso     SMALLINT     NULL,
    idImprimeLogo              SMALLINT     NULL
)
GO

CREATE TABLE PARAMETRO_SISTEMA (
    ID     INT           IDENTITY(1,1) NOT NULL PRIMARY KEY,
    GRUPO  SMALLINT      NOT NULL,
    CHAVE  VARCHAR(104)  NOT NULL,
    VALOR  VARCHAR(1000) NOT NULL
)
GO
CREATE UNIQUE INDEX UN_PARAMETRO_SISTEMA ON PARAMETRO_SISTEMA (GRUPO, CHAVE)
GO

CREATE TABLE ParametroSAJ (
    inIntegracaoSAJ                       VARCHAR(1)   NOT NULL,
    dsUrlSAJ                              VARCHAR(300) NULL,
    cdFasePeticaoInicial                  SMALLINT     NULL,
    dsLocalArmazenamentoCertAutenticacao  VARCHAR(50)  NULL,
    dsNomeArmazenamentoCertAutenticacao   VARCHAR(50)  NULL,
    dsNomeAmigavelCertAutenticacao        VARCHAR(100) NULL,
    dsLocalArmazenamentoCertPeticao       VARCHAR(50)  NULL,
    dsNomeArmazenamentoCertPeticao        VARCHAR(50)  NULL,
    dsNomeAmigavelCertPeticao             VARCHAR(100) NULL,
    dsLocalArmazenamentoCertCDA           VARCHAR(50)  NULL,
    dsNomeArmazenamentoCertCDA            VARCHAR(50)  NULL,
    dsNomeAmigavelCertCDA                 VARCHAR(100) NULL,
    inIntegracaoAutomatica                VARCHAR(1)   NULL,
    cdTipoDocPeticaoInicial               SMALLINT     NULL,
    nrDocumentoPeticaoInicial             SMALLINT     NULL,
    nrSequenciaPeticaoInicial             SMALLINT     NULL,
    cdTipoDocDividaAtiva                  SMALLINT     NULL,
    nrDocumentoDividaAtiva                SMALLINT     NULL,
    nrSequenciaDividaAtiva                SMALLINT     NULL,
    cdFasePeticaoIntermediaria            SMALLINT     NULL,
    cdFaseIntimacao                       SMALLINT     NULL,
    cdProcuradorPadrao                    INT          NULL,
    inSelecionarCertificadoPeticao        VARCHAR(1)   NOT NULL DEFAULT 'N',
    inSelecionarCertificadoCDA            VARCHAR(1)   NOT NULL DEFAULT 'N',
    cdCompromisso                         SMALLINT     NULL,
    AMBIENTE_HOMOLOGACAO                  BIT          NOT NULL DEFAULT 1,
    Tamanho_Anexo                         SMALLINT     NOT NULL DEFAULT 6,
    idMotivoGRERJAusente                  INT          NULL
)
GO

CREATE TABLE ParametroFormulario (
    cdTipoDocumento  SMALLINT   NOT NULL,
    nrDocumento      SMALLINT   NOT NULL,
    nrSequencia      SMALLINT   NOT NULL,
    nrVias           SMALLINT   NOT NULL,
    idOndeImprime    VARCHAR(1) NOT NULL,
    PRIMARY KEY (cdTipoDocumento, nrDocumento, nrSequencia)
)
GO

-- ===================================================================================================
-- 019_TorravoPC: lookup tables (Tabelas menu)
-- ===================================================================================================

CREATE TABLE UnidadeFederacao (
    sgUf  VARCHAR(2)  NOT NULL PRIMARY KEY,
    nmUf  VARCHAR(50) NOT NULL
)
GO

CREATE TABLE Municipio (
    cdMunicipio    INT         NOT NULL PRIMARY KEY,
    nmMunicipio    VARCHAR(60) NOT NULL,
    sgUf           VARCHAR(2)  NULL,
    cdMunicipioTJ  INT         NULL
)
GO

CREATE TABLE Bairro (
    cdMunicipio  INT         NOT NULL,
    cdBairro     INT         NOT NULL,
    nmBairro     VARCHAR(60) NOT NULL,
    PRIMARY KEY (cdMunicipio, cdBairro)
)
GO

CREATE TABLE TipoLogradouro (
    cdTpLogradouro    SMALLINT    NOT NULL PRIMARY KEY,
    nmTpLogradouro    VARCHAR(30) NOT NULL,
    naTpLogradouro    VARCHAR(10) NOT NULL,
    cdTpLogradouroTJ  SMALLINT    NULL
)
GO

CREATE TABLE Logradouro (
    cdMunicipio   INT         NOT NULL,
    cdLogradouro  INT         NOT NULL,
    nmLogradouro  VARCHAR(60) NOT NULL,
    naLogradouro  VARCHAR(30) NOT NULL,
    PRIMARY KEY (cdMunicipio, cdLogradouro)
)
GO

CREATE TABLE PosicaoLogradouro (
    cdMunicipio     INT          NOT NULL,
    cdLogradouro    INT          NOT NULL,
    nrSegmento      SMALLINT     NOT NULL,
    cdCep           INT          NULL,
    dsSegmento      VARCHAR(100) NULL,
    cdBairro        INT          NULL,
    cdTpLogradouro  SMALLINT     NULL,
    PRIMARY KEY (cdMunicipio, cdLogradouro, nrSegmento)
)
GO

CREATE TABLE SAJ_Foro (
    cdForoSAJ  SMALLINT     NOT NULL PRIMARY KEY,
    nmForoSAJ  VARCHAR(255) NOT NULL
)
GO

CREATE TABLE SAJ_Competencia (
    cdCompetenciaSAJ  INT          NOT NULL PRIMARY KEY,
    nmCompetenciaSAJ  VARCHAR(255) NOT NULL
)
GO

CREATE TABLE SAJ_Classe (
    cdClasseSAJ  INT          NOT NULL PRIMARY KEY,
    nmClasseSAJ  VARCHAR(255) NOT NULL
)
GO

CREATE TABLE SAJ_Assunto (
    cdAssuntoSAJ          INT          NOT NULL PRIMARY KEY,
    nmAssuntoSAJ          VARCHAR(255) NOT NULL,
    cdAssuntoPaiNacional  INT          NULL
)
GO

CREATE TABLE SAJ_Competencia_Classe (
    cdCompetenciaSAJ  INT NOT NULL,
    cdClasseSAJ       INT NOT NULL
)
GO

CREATE TABLE SAJ_Foro_Competencia (
    cdForoSAJ         SMALLINT NOT NULL,
    cdCompetenciaSAJ  INT      NOT NULL
)
GO

CREATE TABLE SAJ_Classe_Assunto (
    cdClasseSAJ   INT NOT NULL,
    cdAssuntoSAJ  INT NOT NULL
)
GO

CREATE TABLE SAJ_TipoDiversa (
    cdTipoDiversa  INT          NOT NULL PRIMARY KEY,
    nmTipoDiversa  VARCHAR(255) NOT NULL
)
GO

CREATE TABLE SAJ_TipoDocumento (
    cdTipoDocumentoSAJ  INT          NOT NULL PRIMARY KEY,
    nmTipoDocumentoSAJ  VARCHAR(255) NOT NULL,
    cdTipoDocumentoCNJ  SMALLINT     NULL
)
GO

CREATE TABLE SAJTipoDiversa_FDFormataDocumento (
    cdTipoDiversa    INT      NULL,
    cdTipoDocumento  SMALLINT NULL,
    nrDocumento      SMALLINT NULL,
    nrSequencia      SMALLINT NULL
)
GO

CREATE TABLE TJE_NivelSigilo (
    cdNivelSigiloTJE  SMALLINT     NOT NULL PRIMARY KEY,
    dsNivelSigiloTJE  VARCHAR(100) NOT NULL
)
GO

CREATE TABLE NivelSigilo (
    idNivelSigilo     INT          NOT NULL PRIMARY KEY,
    cdNivelSigiloTJE  SMALLINT     NULL,
    dsNivelSigilo     VARCHAR(100) NOT NULL
)
GO

CREATE TABLE TJE_Motivo_GRERJ_Ausente (
    idMotivo  INT          IDENTITY(1,1) NOT NULL PRIMARY KEY,
    cdMotivo  VARCHAR(10)  NULL,
    nmMotivo  VARCHAR(255) NULL
)
GO

CREATE TABLE TJE_Competencia (
    cdCompetenciaTJE  SMALLINT     NOT NULL PRIMARY KEY,
    nmCompetenciaTJE  VARCHAR(255) NULL
)
GO

CREATE TABLE Area (
    cdArea            INT         NOT NULL PRIMARY KEY,
    dsArea            VARCHAR(50) NULL,
    cdCompetenciaSAJ  INT         NULL
)
GO

CREATE TABLE TipoAcao (
    cdArea         INT         NOT NULL,
    cdTipoAcao     INT         NOT NULL,
    dsTipoAcao     VARCHAR(50) NULL,
    pcSucumbencia  FLOAT       NULL,
    cdClasseSAJ    INT         NULL,
    PRIMARY KEY (cdArea, cdTipoAcao)
)
GO

CREATE TABLE Assunto (
    cdArea        INT          NOT NULL,
    cdTipoAcao    INT          NOT NULL,
    cdAssunto     INT          NOT NULL,
    dsAssunto     VARCHAR(100) NULL,
    cdAssuntoSAJ  INT          NULL,
    PRIMARY KEY (cdArea, cdTipoAcao, cdAssunto)
)
GO

CREATE TABLE Orgao (
    cdOrgao      INT          NOT NULL PRIMARY KEY,
    dsOrgao      VARCHAR(60)  NULL,
    nrInstancia  SMALLINT     NULL,
    dsEmail      VARCHAR(100) NULL,
    dsHomePage   VARCHAR(255) NULL,
    cdForoSAJ    SMALLINT     NULL
)
GO

CREATE TABLE Vara (
    cdOrgao        INT         NOT NULL,
    cdVara         INT         NOT NULL,
    dsVara         VARCHAR(60) NULL,
    cdServentiaTJ  INT         NULL,
    dsEmail        VARCHAR(50) NULL,
    PRIMARY KEY (cdOrgao, cdVara)
)
GO

CREATE TABLE JuizVara (
    cdOrgao   INT NOT NULL,
    cdVara    INT NOT NULL,
    cdPessoa  INT NOT NULL,
    PRIMARY KEY (cdOrgao, cdVara, cdPessoa)
)
GO

CREATE TABLE Fase (
    cdFase  SMALLINT    NOT NULL PRIMARY KEY,
    dsFase  VARCHAR(60) NULL
)
GO

CREATE TABLE TipoCustas (
    cdTipoCustas  SMALLINT    NOT NULL PRIMARY KEY,
    dsTipoCustas  VARCHAR(60) NULL
)
GO

CREATE TABLE TipoPessoa (
    inTipoPessoa  SMALLINT    NOT NULL PRIMARY KEY,
    dsTipoPessoa  VARCHAR(20) NOT NULL
)
GO

CREATE TABLE TipoArquivo (
    cdArquivo   SMALLINT    NOT NULL PRIMARY KEY,
    dsArquivo   VARCHAR(15) NOT NULL,
    dsExtensao  VARCHAR(4)  NOT NULL
)
GO

CREATE TABLE TipoCompromisso (
    cdTipoCompromisso  SMALLINT    NOT NULL,
    cdCompromisso      SMALLINT    NOT NULL,
    dsCompromisso      VARCHAR(30) NOT NULL,
    PRIMARY KEY (cdTipoCompromisso, cdCompromisso)
)
GO

CREATE TABLE TipoPrefixoPasta (
    cdTipoPrefixoPasta  INT        NOT NULL PRIMARY KEY,
    dsTipoPrefixoPasta  VARCHAR(6) NOT NULL
)
GO

CREATE TABLE TipoCadastro (
    cdTipoCadastro  SMALLINT    NOT NULL PRIMARY KEY,
    dsTipoCadastro  VARCHAR(30) NOT NULL,
    naTipoCadastro  VARCHAR(20) NOT NULL
)
GO

CREATE TABLE TipoTributo (
    dsTipoTributo  VARCHAR(30) NOT NULL,
    naTipoTributo  VARCHAR(20) NOT NULL,
    cdTipoTributo  VARCHAR(1)  NOT NULL PRIMARY KEY
)
GO

CREATE TABLE Tributo (
    cdTipoCadastro  SMALLINT    NOT NULL,
    cdTributo       SMALLINT    NOT NULL,
    dsTributo       VARCHAR(60) NOT NULL,
    naTributo       VARCHAR(30) NOT NULL,
    sgTributo       VARCHAR(10) NOT NULL,
    cdTipoTributo   VARCHAR(1)  NOT NULL,
    PRIMARY KEY (cdTipoCadastro, cdTributo)
)
GO
CREATE INDEX I_Tributo_TipoCadastro ON Tributo (cdTipoCadastro)
GO
CREATE INDEX I_Tributo_TipoTributo ON Tributo (cdTipoTributo)
GO

CREATE TABLE Divida (
    cdTipoCadastro  SMALLINT    NOT NULL,
    cdDivida        SMALLINT    NOT NULL,
    dsDivida        VARCHAR(60) NULL,
    dsDividaReduz   VARCHAR(30) NULL,
    dsDividaAbrev   VARCHAR(10) NULL,
    cdDividaTJ      INT         NULL,
    PRIMARY KEY (cdTipoCadastro, cdDivida)
)
GO
CREATE INDEX I_Divida_TipoCadastro ON Divida (cdTipoCadastro)
GO

-- ===================================================================================================
-- 019_TorravoPC: persons, processes and their details
-- ===================================================================================================

CREATE TABLE Pessoa (
    cdPessoa                 INT          NOT NULL PRIMARY KEY,
    nmPessoa                 VARCHAR(150) NULL,
    naPessoa                 VARCHAR(40)  NULL,
    inNaturezaJuridica       VARCHAR(1)   NULL,
    nrCnpjCpf                FLOAT        NULL,
    nrIdentidade             VARCHAR(20)  NULL,
    nmOrgaoIdentidade        VARCHAR(20)  NULL,
    sgEstadoIdentidade       VARCHAR(2)   NULL,
    nrCarteiraProf           VARCHAR(20)  NULL,
    nrSerieCarteiraProf      VARCHAR(10)  NULL,
    dtExpedicaoCarteiraProf  DATETIME     NULL,
    nrPis                    FLOAT        NULL,
    dtCadastroPisPasep       DATETIME     NULL,
    nrTituloEleitoral        FLOAT        NULL,
    nrZonaEleitoral          INT          NULL,
    nrSecaoEleitoral         INT          NULL,
    cdEstadoCivil            SMALLINT     NULL,
    cdNacionalidade          SMALLINT     NULL,
    sgEstadoNaturalidade     VARCHAR(2)   NULL,
    inSexo                   VARCHAR(1)   NULL,
    dtNascimento             DATETIME     NULL,
    nmMae                    VARCHAR(100) NULL,
    nmPai                    VARCHAR(100) NULL,
    dtUltimaAtualizacao      DATETIME     NULL,
    nrInscricaoEstadual      VARCHAR(20)  NULL,
    inJuiz                   VARCHAR(1)   NULL,
    nrContribuinteGlobal     VARCHAR(15)  NULL,
    inDeficienteFisico       SMALLINT     NULL
)
GO
CREATE INDEX chContribuinteGlobal ON Pessoa (nrContribuinteGlobal)
GO

CREATE TABLE Endereco (
    cdPessoa               INT          NOT NULL,
    inTipoEndereco         SMALLINT     NOT NULL,
    cdMunicipio            INT          NOT NULL,
    inLocalExtra           VARCHAR(1)   NOT NULL,
    dsComplemento          VARCHAR(60)  NULL,
    nrImovel               VARCHAR(10)  NULL,
    nrTelefoneResidencial  VARCHAR(20)  NULL,
    nrTelefoneCelular      VARCHAR(20)  NULL,
    nrTelefoneComercial    VARCHAR(20)  NULL,
    nrFax                  VARCHAR(20)  NULL,
    dsEmail                VARCHAR(100) NULL,
    dsBairro               VARCHAR(60)  NULL,
    dsLogradouro           VARCHAR(60)  NULL,
    cdCep                  INT          NULL,
    cdLogradouro           INT          NULL,
    nrSegmento             SMALLINT     NULL,
    PRIMARY KEY (cdPessoa, inTipoEndereco)
)
GO

CREATE TABLE Advogado (
    cdPessoa      INT         NOT NULL PRIMARY KEY,
    nrOAB         VARCHAR(20) NULL,
    sgUF          VARCHAR(2)  NULL,
    inProcurador  VARCHAR(1)  NOT NULL
)
GO

CREATE TABLE PessoaUsuario (
    cdPessoa   INT NOT NULL PRIMARY KEY,
    cdUsuario  INT NOT NULL
)
GO
CREATE UNIQUE INDEX I_PessoaUsuario_cdUsuario ON PessoaUsuario (cdUsuario)
GO

CREATE TABLE TJE_Manifestante (
    idManifestante       INT          IDENTITY(1,1) NOT NULL PRIMARY KEY,
    cdPessoa             INT          NOT NULL,
    ideManifestante      VARCHAR(50)  NULL,
    dsSenhaManifestante  VARCHAR(120) NULL
)
GO

CREATE TABLE Envio (
    cdEnvio               BIGINT     NOT NULL PRIMARY KEY,
    cdInicialProcesso     INT        NOT NULL,
    cdFinalProcesso       INT        NOT NULL,
    dtEnvio               DATETIME   NOT NULL,
    qtDividaAvulsa        INT        NOT NULL,
    qtCertidoes           INT        NOT NULL,
    qtProcessos           INT        NOT NULL,
    qtExecutados          INT        NOT NULL,
    inDocumentosEmitidos  VARCHAR(1) NOT NULL
)
GO

CREATE TABLE Processo (
    cdProcesso              INT           NOT NULL PRIMARY KEY,
    cdEnvio                 BIGINT        NULL,
    cdOrgao                 INT           NULL,
    cdVara                  INT           NULL,
    nrDistribuicao          VARCHAR(25)   NULL,
    inNatureza              VARCHAR(1)    NULL,
    dtInclusao              DATETIME      NULL,
    dtDistribuicao          DATETIME      NULL,
    nrFolhas                INT           NULL,
    inSituacaoProcesso      VARCHAR(1)    NULL,
    vlSucumbenciaCalculado  MONEY         NULL,
    nrVolumes               INT           NULL,
    nrPasta                 VARCHAR(20)   NULL,
    vlSucumbenciaRecebido   MONEY         NULL,
    inTipoProcedimento      SMALLINT      NULL,
    vlCausa                 MONEY         NULL,
    cdFase                  SMALLINT      NULL,
    cdArea                  INT           NULL,
    cdTipoAcao              INT           NULL,
    cdAssunto               INT           NULL,
    inRejeitadoTJ           VARCHAR(1)    NULL,
    cdProcessoOrigem        INT           NULL,
    nrRetornoTJ             INT           NULL,
    dsObservacao            VARCHAR(4000) NULL,
    inRejeitadoGeracao      VARCHAR(1)    NULL,
    cdJulgamento            SMALLINT      NULL,
    cdProcessoSP            INT           NULL,
    dtAnoExercicio          SMALLINT      NULL,
    idNivelSigilo           INT           NULL,
    inPrioridade            SMALLINT      NULL,
    vlPedidoCausa           FLOAT         NULL,
    vlEstimado              FLOAT         NULL,
    dtAtualizacao           DATETIME      NULL,
    inProbabilidadePerda    SMALLINT      NULL,
    cdTipoPrefixoPasta      INT           NULL,
    nrSeqPasta              FLOAT         NULL
)
GO

CREATE TABLE PessoaProcesso (
    cdProcesso         INT        NOT NULL,
    cdPessoa           INT        NOT NULL,
    inPrincipalPessoa  VARCHAR(1) NOT NULL,
    inCliente          VARCHAR(1) NULL,
    inTipoPessoa       SMALLINT   NOT NULL,
    PRIMARY KEY (cdProcesso, cdPessoa)
)
GO

CREATE TABLE ParteProcesso (
    idParteProcesso  INT      IDENTITY(1,1) NOT NULL PRIMARY KEY,
    cdProcesso       INT      NOT NULL,
    cdPessoa         INT      NOT NULL,
    inAssJud         BIT      NOT NULL,
    inIntPen         BIT      NOT NULL,
    inRelPar         SMALLINT NOT NULL
)
GO

CREATE TABLE RepresentanteProcesso (
    idRepresentanteProcesso  INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    cdProcesso               INT NOT NULL,
    cdPessoa                 INT NOT NULL,
    inIntimacao              BIT NOT NULL
)
GO

CREATE TABLE RepresentanteParteProcesso (
    idRepresentanteParteProcesso  INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    cdProcesso                    INT NULL,
    cdPessoa                      INT NULL,
    idParteProcesso               INT NULL
)
GO

CREATE TABLE Andamento (
    cdProcesso          INT           NOT NULL,
    nrSequencia         INT           NOT NULL,
    cdFase              SMALLINT      NULL,
    dtTerminoFase       DATETIME      NULL,
    dtInicioFase        DATETIME      NULL,
    nmDestinoRemessa    VARCHAR(100)  NULL,
    qtPrazoFase         SMALLINT      NULL,
    dsTextoFase         VARCHAR(4000) NULL,
    nrMaco              INT           NULL,
    inTipoArquivamento  VARCHAR(1)    NULL,
    dsObservacaoFase    VARCHAR(4000) NULL,
    nmSetorServentia    VARCHAR(100)  NULL,
    dtPublicacao        DATETIME      NULL,
    nrFolhasDO          FLOAT         NULL,
    dtAtoJuiz           DATETIME      NULL,
    inTipoAto           SMALLINT      NULL,
    dtUltimoMovimento   DATETIME      NULL,
    PRIMARY KEY (cdProcesso, nrSequencia)
)
GO

CREATE TABLE Custas (
    cdProcesso    INT      NOT NULL,
    nrSequencia   INT      NOT NULL,
    vlDasCustas   MONEY    NULL,
    cdTipoCustas  SMALLINT NULL,
    dtTipoCustas  DATETIME NOT NULL,
    PRIMARY KEY (cdProcesso, nrSequencia)
)
GO

CREATE TABLE Agenda (
    cdAgenda           INT           NOT NULL PRIMARY KEY,
    dtCompromisso      DATETIME      NOT NULL,
    dsCompromisso      VARCHAR(1000) NOT NULL,
    cdPessoa           INT           NOT NULL,
    inTipoCompromisso  VARCHAR(1)    NOT NULL,
    cdProcesso         INT           NULL,
    inBaixado          VARCHAR(1)    NULL,
    cdTipoCompromisso  SMALLINT      NULL,
    cdCompromisso      SMALLINT      NULL
)
GO

CREATE TABLE AgendaCustomizacao (
    inAgendaInicio     VARCHAR(1) NOT NULL,
    cdPessoa           INT        NOT NULL PRIMARY KEY,
    qtDiasVerAgenda    SMALLINT   NOT NULL,
    inSelecionaAgenda  VARCHAR(1) NOT NULL,
    qtHorasAntecede    DATETIME   NOT NULL
)
GO

CREATE TABLE AgendaAutorizacao (
    cdPessoaAgenda      INT        NOT NULL,
    cdPessoaAutorizada  INT        NOT NULL,
    inManutencao        VARCHAR(1) NULL,
    PRIMARY KEY (cdPessoaAgenda, cdPessoaAutorizada)
)
GO

CREATE TABLE DocumentoProcesso (
    cdProcesso             INT           NOT NULL,
    nrSequencia            INT           NOT NULL,
    dsDocumento            VARCHAR(100)  NOT NULL,
    sbDocumento            IMAGE         NOT NULL,
    nrPaginaInicial        INT           NULL,
    nrPaginaFinal          INT           NULL,
    dtGravaDoc             DATETIME      NOT NULL,
    cdArquivo              SMALLINT      NULL,
    cdTipoDocumento        SMALLINT      NULL,
    cdTipoDocumentoSAJ     INT           NULL,
    cdPetIntermediariaSAJ  BIGINT        NULL,
    idNivelSigilo          INT           NULL,
    PRIMARY KEY (cdProcesso, nrSequencia)
)
GO

CREATE TABLE ProcessosJuntados (
    cdProcessoPrincipal  INT        NOT NULL,
    cdProcessoJuntado    INT        NOT NULL,
    IdTipoJuntada        VARCHAR(2) NULL,
    DtJuntada            DATETIME   NULL,
    PRIMARY KEY (cdProcessoPrincipal, cdProcessoJuntado)
)
GO

CREATE TABLE ProcessosFavoritos (
    cdUsuario   SMALLINT NOT NULL,
    cdProcesso  INT      NOT NULL,
    PRIMARY KEY (cdUsuario, cdProcesso)
)
GO

CREATE TABLE AcordoValores (
    cdProcesso              INT         NOT NULL,
    nrNossoNumero           VARCHAR(17) NOT NULL,
    dtEnvioBanco            DATETIME    NOT NULL,
    anCertidao              SMALLINT    NULL,
    nrCertidao              INT         NULL,
    vlTotalTributo          MONEY       NOT NULL,
    nrParcela               SMALLINT    NOT NULL,
    nrTotalParcelas         SMALLINT    NOT NULL,
    VlAtosOficiaisjustica   MONEY       NULL,
    vlAtosEscDividaAtiva    MONEY       NULL,
    vlAtosDistribuidores1   MONEY       NULL,
    vlCAARJ                 MONEY       NULL,
    vlAtosDistribuidores2   MONEY       NULL,
    vlAcrescimo             MONEY       NULL,
    vlTaxajudiciaria        MONEY       NULL,
    dtGeracaoTJ             DATETIME    NULL,
    dtVencimento            DATETIME    NULL,
    nrSequencialGeracao     SMALLINT    NULL,
    dtMovimentoBoleto       DATETIME    NULL,
    vlTotalBoletoBancario   MONEY       NULL,
    VlDevidoTJERJ           MONEY       NULL,
    VlDevidoCAAARJ          MONEY       NULL,
    VlDevidoFUNDPERJ        MONEY       NULL,
    VlFUNPERJ               MONEY       NULL,
    VlFUNDPERJ              MONEY       NULL,
    nrDistribuicao          VARCHAR(25) NULL,
    PRIMARY KEY (cdProcesso, nrNossoNumero, dtEnvioBanco)
)
GO

-- ===================================================================================================
-- 019_TorravoPC: certificates of debt (Certidao/CDA) and the AR cadastre
-- ===================================================================================================

CREATE TABLE Cadastro (
    cdTipoCadastro    SMALLINT     NOT NULL,
    nrCadastro        FLOAT        NOT NULL DEFAULT 0,
    nrDigitoCadastro  SMALLINT     NULL,
    cdMunicipio       INT          NULL,
    cdLogradouro      INT          NULL,
    cdBairro          INT          NULL,
    nmProprietRazao   VARCHAR(150) NULL,
    dsComplNome       VARCHAR(60)  NULL,
    nrCnpjCpf         FLOAT        NULL,
    nrImovel          VARCHAR(10)  NULL,
    inSituacao        SMALLINT     NOT NULL,
    dsComplEndereco   VARCHAR(60)  NULL,
    dtUltimaAtualiz   DATETIME     NULL,
    inOrigemDados     VARCHAR(1)   NULL,
    PRIMARY KEY (cdTipoCadastro, nrCadastro)
)
GO
CREATE INDEX I_Cadastro_TipoCadastro ON Cadastro (cdTipoCadastro)
GO

CREATE TABLE Imobiliario (
    cdTipoCadastro  SMALLINT    NOT NULL,
    nrCadastro      FLOAT       NOT NULL DEFAULT 0,
    nrZona          VARCHAR(10) NULL,
    nrQuadrante     VARCHAR(10) NULL,
    nrSetor         VARCHAR(10) NULL,
    nrUnidade       VARCHAR(10) NULL,
    nrQuadra        VARCHAR(10) NULL,
    nrLote          VARCHAR(10) NULL,
    PRIMARY KEY (cdTipoCadastro, nrCadastro)
)
GO

CREATE TABLE Estabelecimento (
    cdTipoCadastro    SMALLINT    NOT NULL,
    nrCadastro        FLOAT       NOT NULL DEFAULT 0,
    dtEncerramento    DATETIME    NULL,
    dtAbertura        DATETIME    NULL,
    nrInscricaoEstad  VARCHAR(20) NULL,
    nrCrc             VARCHAR(20) NULL,
    inMicroEmpresa    VARCHAR(1)  NULL,
    PRIMARY KEY (cdTipoCadastro, nrCadastro)
)
GO

CREATE TABLE Certidao (
    dtAnoCertidao    SMALLINT    NOT NULL,
    nrCertidao       INT         NOT NULL,
    cdPessoa         INT         NULL,
    dtEmissao        DATETIME    NULL,
    inOrigemDados    VARCHAR(1)  NULL,
    cdProcesso       INT         NULL,
    nmArqImportacao  VARCHAR(30) NULL,
    PRIMARY KEY (dtAnoCertidao, nrCertidao)
)
GO

CREATE TABLE DebitoCertidao (
    dtAnoCertidao         SMALLINT    NOT NULL,
    nrCertidao            INT         NOT NULL,
    cdTipoCadastro        SMALLINT    NOT NULL,
    nrCadastro            FLOAT       NOT NULL DEFAULT 0,
    dtAnoDebito           SMALLINT    NOT NULL,
    cdDivida              SMALLINT    NOT NULL,
    cdSubDivida           SMALLINT    NOT NULL,
    nrParcela             SMALLINT    NOT NULL,
    dtInscricao           DATETIME    NULL,
    nrLivro               SMALLINT    NULL,
    nrFolha               SMALLINT    NULL,
    nrInscricao           INT         NULL,
    dtAjuizamento         DATETIME    NULL,
    qtParcelas            SMALLINT    NULL,
    dtVencimento          DATETIME    NULL,
    dtLancamento          DATETIME    NOT NULL,
    nrProcAdministrativo  VARCHAR(12) NULL,
    inTipoCertidao        VARCHAR(1)  NULL,
    PRIMARY KEY (dtAnoCertidao, nrCertidao, cdTipoCadastro, nrCadastro, dtAnoDebito, cdDivida, cdSubDivida, nrParcela)
)
GO
CREATE INDEX I_DebitoCertidao_Cadastro ON DebitoCertidao (cdTipoCadastro, nrCadastro)
GO

CREATE TABLE TributoDebito (
    dtAnoCertidao      SMALLINT NOT NULL,
    nrCertidao         INT      NOT NULL,
    cdTipoCadastro     SMALLINT NOT NULL,
    nrCadastro         FLOAT    NOT NULL,
    dtAnoDebito        SMALLINT NOT NULL,
    cdDivida           SMALLINT NOT NULL,
    cdSubDivida        SMALLINT NOT NULL,
    nrParcela          SMALLINT NOT NULL,
    cdTributo          SMALLINT NOT NULL,
    vlTributo          MONEY    NULL,
    vlTributoOriginal  MONEY    NULL,
    vlJuro             MONEY    NULL,
    vlCorrecao         MONEY    NULL,
    vlMulta            MONEY    NULL,
    vlUFIR             MONEY    NULL,
    PRIMARY KEY (dtAnoCertidao, nrCertidao, cdTipoCadastro, nrCadastro, dtAnoDebito, cdDivida, cdSubDivida, nrParcela, cdTributo)
)
GO
CREATE INDEX I_TributoDebito_DebitoCertidao ON TributoDebito (dtAnoCertidao, nrCertidao, cdTipoCadastro, nrCadastro, dtAnoDebito, cdDivida, cdSubDivida, nrParcela)
GO
CREATE INDEX I_TributoDebito_Tributo ON TributoDebito (cdTipoCadastro, cdTributo)
GO

CREATE TABLE OcorrenciaCertidao (
    dtInclusao      DATETIME     NOT NULL,
    dtAnoCertidao   SMALLINT     NOT NULL,
    nrCertidao      INT          NOT NULL,
    anDistribuicao  SMALLINT     NULL,
    cdProcesso      INT          NULL,
    dtOcorrencia    DATETIME     NULL,
    nrDistribuicao  VARCHAR(25)  NULL,
    nrOAB           VARCHAR(20)  NULL,
    cdOcorrencia    SMALLINT     NOT NULL,
    dsOcorrencia    VARCHAR(200) NOT NULL,
    inMovimento     VARCHAR(1)   NOT NULL,
    PRIMARY KEY (dtInclusao, dtAnoCertidao, nrCertidao)
)
GO

CREATE TABLE OcorrenciaCertidaoAtualizacao (
    nrArquivo        SMALLINT NOT NULL PRIMARY KEY,
    dtGeracao        DATETIME NOT NULL,
    qtOcorrencias    INT      NOT NULL,
    dtAtualizacaoAR  DATETIME NULL
)
GO

CREATE TABLE FundamentoLegalTributo (
    idFundamentoLegalTributo  INT          IDENTITY(1,1) NOT NULL PRIMARY KEY,
    cdTipoCadastro            SMALLINT     NOT NULL,
    cdTributo                 SMALLINT     NOT NULL,
    dtLancamentoAte           DATETIME     NOT NULL,
    dsFatoGerador             VARCHAR(250) NOT NULL
)
GO
CREATE UNIQUE INDEX chUnique_01 ON FundamentoLegalTributo (cdTipoCadastro, cdTributo, dtLancamentoAte)
GO

CREATE TABLE FundamentoLegalAcrescimo (
    idFundamentoLegalAcrescimo  INT          IDENTITY(1,1) NOT NULL PRIMARY KEY,
    dtLancamentoAte             DATETIME     NOT NULL,
    dsFatoGeradorCorrecao       VARCHAR(100) NOT NULL,
    dsFatoGeradorMulta          VARCHAR(100) NOT NULL,
    dsFatoGeradorJuros          VARCHAR(100) NOT NULL
)
GO
CREATE UNIQUE INDEX chUnique_02 ON FundamentoLegalAcrescimo (dtLancamentoAte)
GO

CREATE TABLE CERTIDAO_DIVIDA_ATIVA (
    ID                INT           IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ANO               SMALLINT      NOT NULL,
    NUMERO            INT           NOT NULL,
    XML_CDA           XML           NOT NULL,
    VALOR_TOTAL       MONEY         NOT NULL,
    DATA_GERACAO      SMALLDATETIME NOT NULL,
    DATA_ATUALIZACAO  SMALLDATETIME NOT NULL,
    SITUACAO          SMALLINT      NOT NULL,
    NR_VERSAO         SMALLINT      NOT NULL DEFAULT 1,
    ARQUIVO_PDF       IMAGE         NULL,
    INTEGRADO         BIT           NOT NULL DEFAULT 1,
    TIPO_CADASTRO     SMALLINT      NOT NULL,
    NUMERO_CADASTRO   FLOAT         NOT NULL,
    VALOR_UFIR        MONEY         NOT NULL DEFAULT 0,
    NR_VERSAO_SAJ     SMALLINT      NULL
)
GO
CREATE UNIQUE INDEX UN_CERTIDAO_DIVIDA_ATIVA ON CERTIDAO_DIVIDA_ATIVA (ANO, NUMERO)
GO

CREATE TABLE CERTIDAO_DIVIDA_ATIVA_PROCESSO (
    ID                        INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ID_CERTIDAO_DIVIDA_ATIVA  INT NOT NULL,
    ID_PROCESSO_CDPROCESSO    INT NOT NULL
)
GO
CREATE UNIQUE INDEX UN_CERTIDAO_DIVIDA_ATIVA_PROCESSO ON CERTIDAO_DIVIDA_ATIVA_PROCESSO (ID_CERTIDAO_DIVIDA_ATIVA, ID_PROCESSO_CDPROCESSO)
GO

CREATE TABLE CERTIDAO_DIVIDA_ATIVA_PESSOA (
    ID                        INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ID_CERTIDAO_DIVIDA_ATIVA  INT NOT NULL,
    ID_PESSOA_CDPESSOA        INT NOT NULL
)
GO
CREATE UNIQUE INDEX UN_CERTIDAO_DIVIDA_ATIVA_PESSOA ON CERTIDAO_DIVIDA_ATIVA_PESSOA (ID_CERTIDAO_DIVIDA_ATIVA, ID_PESSOA_CDPESSOA)
GO

-- ===================================================================================================
-- 019_TorravoPC: court integration (SAJ / TJ / TJE)
-- ===================================================================================================

CREATE TABLE SAJ_Integracao (
    cdIntegracaoSAJ    BIGINT   IDENTITY(1,1) NOT NULL PRIMARY KEY,
    cdProcesso         INT      NOT NULL,
    cdStatusPetIni     SMALLINT NULL,
    cdStatusPetInt     SMALLINT NULL,
    cdStatusIntimacao  SMALLINT NULL
)
GO

CREATE TABLE SAJ_PetIntermediaria (
    cdPetIntermediariaSAJ  BIGINT      IDENTITY(1,1) NOT NULL PRIMARY KEY,
    cdProcesso             INT         NOT NULL,
    nrSequenciaDoc         INT         NOT NULL,
    cdEnvio                BIGINT      NULL,
    cdStatus               SMALLINT    NOT NULL,
    cdTipoDiversa          INT         NOT NULL,
    dsProtocolo            VARCHAR(15) NULL,
    dtHoraProtocolo        DATETIME    NULL
)
GO

CREATE TABLE InconsistenciaIntegracaoSAJ (
    cdInconsistencia              INT           IDENTITY(1,1) NOT NULL PRIMARY KEY,
    cdProcesso                    INT           NOT NULL,
    cdEnvio                       INT           NULL,
    cdErro                        SMALLINT      NULL,
    dsMensagem                    VARCHAR(4000) NOT NULL,
    dsFaseIntegracao              VARCHAR(100)  NULL,
    nrSequenciaDocumentoProcesso  INT           NULL,
    XML_DADOS_ENVIO               XML           NULL,
    XML_DADOS_RETORNO             XML           NULL
)
GO

CREATE TABLE ConsultaProcessoTJDadoBasico (
    Numero              VARCHAR(25) NOT NULL PRIMARY KEY,
    DataUltimaConsulta  DATETIME    NULL,
    TextoXML            XML         NULL
)
GO

CREATE TABLE ConsultaProcessoTJDocumento (
    Numero              VARCHAR(25) NOT NULL,
    Documento           INT         NOT NULL,
    DataUltimaConsulta  DATETIME    NULL,
    TextoXML            XML         NULL,
    ConteudoXML         XML         NULL,
    PRIMARY KEY (Numero, Documento)
)
GO

CREATE TABLE ProcessoTJDocumento (
    Numero              VARCHAR(25)    NOT NULL,
    Documento           INT            NOT NULL,
    NivelSigilo         INT            NULL,
    TipoDocumentoLocal  INT            NULL,
    Descricao           VARCHAR(100)   NULL,
    TipoDocumento       INT            NULL,
    DataHora            DATETIME       NULL,
    Conteudo            VARBINARY(MAX) NULL,
    Pagina              INT            NULL,
    DocumentoPai        INT            NULL,
    PRIMARY KEY (Numero, Documento)
)
GO

CREATE TABLE ProcessoTJDocumentoParametro (
    Documento  INT           NOT NULL,
    Nome       VARCHAR(100)  NOT NULL,
    Valor      VARCHAR(1000) NULL,
    PRIMARY KEY (Documento, Nome)
)
GO

-- ===================================================================================================
-- 019_TorravoPC: tables of the GARMETIX AR exchange that only code no menu opens reaches
-- (funRetornoJuridico, funAtualizacaoARPC, the "Documento" lookup)
-- ===================================================================================================

CREATE TABLE OcorrenciaCertidaoARPC (
    dtInclusao      DATETIME     NOT NULL,
    dtAnoCertidao   SMALLINT     NOT NULL,
    nrCertidao      INT          NOT NULL,
    anDistribuicao  SMALLINT     NULL,
    cdProcesso      INT          NULL,
    dtOcorrencia    DATETIME     NULL,
    nrDistribuicao  VARCHAR(25)  NULL,
    nrOAB           VARCHAR(20)  NULL,
    cdOcorrencia    SMALLINT     NOT NULL,
    dsOcorrencia    VARCHAR(200) NOT NULL,
    inMovimento     VARCHAR(1)   NOT NULL,
    PRIMARY KEY (dtInclusao, dtAnoCertidao, nrCertidao)
)
GO

CREATE TABLE ParametrosARcetil (
    nrVersaoIntegracaoPC  INT NULL
)
GO

CREATE TABLE CertidaoLevantamento (
    dtAnoCertidao     SMALLINT    NOT NULL,
    nrCertidao        INT         NOT NULL,
    inTipoCertidao    VARCHAR(1)  NOT NULL,
    nrOAB             VARCHAR(20) NULL,
    dtAnoPeticao      SMALLINT    NULL,
    nrPeticao         INT         NULL,
    nrProcesso        VARCHAR(25) NULL,
    inEmissaoPeticao  VARCHAR(1)  NULL,
    PRIMARY KEY (dtAnoCertidao, nrCertidao, inTipoCertidao)
)
GO

CREATE TABLE Debito (
    cdTipoCadastro  SMALLINT NOT NULL,
    nrCadastro      FLOAT    NOT NULL,
    dtAnoDebito     SMALLINT NOT NULL,
    cdDivida        SMALLINT NOT NULL,
    cdSubDivida     SMALLINT NOT NULL,
    nrParcela       SMALLINT NOT NULL,
    stParcela       SMALLINT NULL,
    PRIMARY KEY (cdTipoCadastro, nrCadastro, dtAnoDebito, cdDivida, cdSubDivida, nrParcela)
)
GO

CREATE TABLE Inscricao (
    cdTipoCadastro  SMALLINT    NOT NULL,
    nrCadastro      FLOAT       NOT NULL,
    dtAnoDebito     SMALLINT    NOT NULL,
    cdDivida        SMALLINT    NOT NULL,
    cdSubDivida     SMALLINT    NOT NULL,
    nrParcela       SMALLINT    NOT NULL,
    dtAnoDocumento  SMALLINT    NULL,
    nrCertidao      INT         NULL,
    nrProcesso      VARCHAR(25) NULL,
    dtAjuizamento   DATETIME    NULL,
    PRIMARY KEY (cdTipoCadastro, nrCadastro, dtAnoDebito, cdDivida, cdSubDivida, nrParcela)
)
GO

CREATE TABLE Documento (
    cdDocumento  SMALLINT    NOT NULL PRIMARY KEY,
    naDocumento  VARCHAR(30) NULL
)
GO

-- ===================================================================================================
-- Function created by 019 FunCriaFuncaoBancoSQL (modPCPROJET.vb) and called by frmSubstituicaoPessoas,
-- funConsultaTabela and modPCARCETIL; text as the program creates it.
-- ===================================================================================================

CREATE FUNCTION [dbo].[FUNFORMATACPFCNPJ](@DOCUMENTO NUMERIC(18,0),@TIPO_DOC INTEGER)
RETURNS VARCHAR(18)
AS
BEGIN
    DECLARE @STDOCUMENTO VARCHAR(18)
    DECLARE @RETORNO VARCHAR(18)
    IF (@TIPO_DOC = 1)
    BEGIN
        SET @STDOCUMENTO = REPLICATE('0',14 - LEN(@DOCUMENTO)) + CONVERT(VARCHAR,@DOCUMENTO)
        SET @RETORNO = SUBSTRING(@STDOCUMENTO,1,2) + '.' + SUBSTRING(@STDOCUMENTO,3,3) + '.' + SUBSTRING(@STDOCUMENTO,6,3) + '/' + SUBSTRING(@STDOCUMENTO,9,4) + '-' + SUBSTRING(@STDOCUMENTO,13,2)
    END
    ELSE IF (@TIPO_DOC = 2)
    BEGIN
        SET @STDOCUMENTO = REPLICATE('0',11-LEN(@DOCUMENTO)) + CONVERT(VARCHAR,@DOCUMENTO)
        SET @RETORNO = SUBSTRING(@STDOCUMENTO,1,3) + '.' + SUBSTRING(@STDOCUMENTO,4,3) + '.' + SUBSTRING(@STDOCUMENTO,7,3) + '-' + SUBSTRING(@STDOCUMENTO,10,2)
    END
    RETURN @RETORNO
END
GO

-- ===================================================================================================
-- Rows the program needs to start, log in and open its screens
-- ===================================================================================================

-- The one Parametros row: program version 5220101 (funControleVersao, supRetornaVersao), support tables at
-- 69 (clsVersao.AtualizaTabelasSuporte runs only step 0), flags as the upgrade steps set them, and no
-- licence (client, serial, expiry, seats and licence text stay empty, so VerificaLicencaUsoChavePublica
-- asks for a licence). dtAcesso/dsIntegridade: SHA-1 hex of "#MM/DD/YYYY HH:NN:SS#" of dtAcesso, as
-- zzzVerificaBloqueioSistema checks it.
INSERT INTO Parametros (NmPrefeitura, NrSerie, DtExpiracao, NrUsuarios, NrVersao, nrVersaoSuporte,
    InUtilizacaoLog, InLimpezaAutomatica, NrDias, inLicencaModulos, dsSenhaValidade, dsSenhaAtivacaoModulos,
    idEmpresaProprietaria, nrHabilitacoes, dsSenhaLicenca, dtUltimaRemocaoLog, dsCaminhoLIC,
    inBloqueioDocumentoFD, inAcessoIntegrado, nrTentativasAcesso, nrTentativasBloqueio, inAcessoEstendido,
    inIntegradoGP, inIntegradoAD, dsUrlCentral, nrTamanhoSenha, inSenhaForte, dtAcesso, dsIntegridade)
VALUES (NULL, NULL, NULL, NULL, 5220101, 69,
    -1, 0, 0, NULL, NULL, NULL,
    0, NULL, NULL, NULL, NULL,
    0, 0, 3, NULL, 0,
    0, 0, NULL, 0, 0, '2024-01-01 00:00:00', 'FE0AA2F8CF7A7660CA5F80EAB71CE294364EBCF2')
GO

INSERT INTO VersoesSistema (nrVersao, dtVersao) VALUES (5220101, '2024-01-01 00:00:00')
GO

INSERT INTO ZERADA (nrVersao) VALUES (5220101)
GO

-- User 1, ADMIN, password "admin": DsSenha = SHA-1 hex (upper case) of "1PCadmin".
INSERT INTO Usuario (CdUsuario, NmUsuario, DsSenha, NrCPFCGC, NrMatricula, NmCompletoUsuario,
    NrDiasExpiracao, DtExpiracaoAnterior, inTempoProtecaoTela, inMenuLateral, inPlanilha, inEnterTabAtivo,
    inSubstituiArquivo, inTipoConsulta, inIntegradoGP, cdEmpresaGP, cdMatriculaGP, sqContratoGP,
    inAcessoIntegrado, inIntegradoAD, inIntegradoGD, cdArquivoTermo, cdAutorizador)
VALUES (1, 'ADMIN', 'E70B3E142D0BD3D8A8D979D825FFDDA2D4347069', NULL, 'sem número', 'Administrador',
    0, NULL, 5, -1, 1, -1,
    0, 0, 0, 0, 0, 0,
    0, 0, 0, 0, 0)
GO

-- Groups as clsVersao step 19 creates them; the user is an administrator. Access is denied only by
-- PermissaoNegada/PermissaoGravacaoExclusao rows, so with none every menu is reachable.
INSERT INTO GrupoUsuarios (cdGrupoUsuarios, inAdministrador, nmGrupoUsuarios, dsGrupoUsuarios)
VALUES (1, -1, 'Administradores', 'Os administradores do sistema pertencem a este grupo de usuários.')
GO
INSERT INTO GrupoUsuarios (cdGrupoUsuarios, inAdministrador, nmGrupoUsuarios, dsGrupoUsuarios)
VALUES (2, 0, 'Usuários', 'Com exceção dos administradores do sistema, todos os demais usuários pertencem a este grupo.')
GO
INSERT INTO GrupoUsuarios_Usuario (cdGrupoUsuarios, cdUsuario) VALUES (1, 1)
GO

-- System parameters the upgrade steps insert: 5180102 (DataConversao), 5180106 (EnderecoServidor, copied
-- from the exe config's ServidorIntegracaoAR; empty here, so Main's AtualizaArquivoDeConfiguracao leaves
-- the config's address in force) and 5180108 (no CDA check at start).
INSERT INTO PARAMETRO_SISTEMA (GRUPO, CHAVE, VALOR) VALUES (0, 'DataConversao', '2024-01-01 00:00:00')
GO
INSERT INTO PARAMETRO_SISTEMA (GRUPO, CHAVE, VALOR) VALUES (1, 'EnderecoServidor', '')
GO
INSERT INTO PARAMETRO_SISTEMA (GRUPO, CHAVE, VALOR) VALUES (1, 'VerificaVersaoCDAInicializacao', 'N')
GO

-- The SAJ parameter row of step 5140200 (no court integration).
INSERT INTO ParametroSAJ (inIntegracaoSAJ) VALUES ('N')
GO

-- The customisation row that Customização writes on its first Grava and the screens read before it (a processo's
-- load, Impressão de Documentos Formatados): what the screen shows on a new database (codes and texts empty, its
-- boxes and the TJ sending by file as they start), and the next processo after the sample processo 1.
INSERT INTO ParametroSistema (cdProximoProcesso, inDigitoCadastro, idAlteraNrDistribuicao, idAlteraCamposProcesso,
    idImprimeLogo, inAnexaDocAutomaticamente, inRetornoAR, inAtuRegTabAcessoria, inExeContrGlobal, inExeCPFCNPJ,
    inExeNome, inMantemExecutado, inAtuRegCadastro, inTpEnvioTJRJ)
VALUES (2, 'N', 0, 0, 0, 'N', 'N', 'S', 'S', 'S', 'N', 'S', 'S', 1)
GO

-- Fixed codes the program relies on, inserted by steps 5030300 (TipoCadastro, TipoTributo),
-- 5100102 (TipoTributo) and 5040100 (TipoPessoa: 1/14 author, 2/15 defendant, 3 own lawyer ...).
INSERT INTO TipoCadastro (cdTipoCadastro, dsTipoCadastro, naTipoCadastro) VALUES (1, 'Imobiliário', 'Imobiliário')
GO
INSERT INTO TipoCadastro (cdTipoCadastro, dsTipoCadastro, naTipoCadastro) VALUES (2, 'Estabelecimento(ISS)', 'Estabelecimento(ISS)')
GO
INSERT INTO TipoCadastro (cdTipoCadastro, dsTipoCadastro, naTipoCadastro) VALUES (3, 'Taxas Diversas', 'Taxas Diversas')
GO
INSERT INTO TipoTributo (cdTipoTributo, dsTipoTributo, naTipoTributo) VALUES ('I', 'Imposto', 'Imposto')
GO
INSERT INTO TipoTributo (cdTipoTributo, dsTipoTributo, naTipoTributo) VALUES ('T', 'Taxa', 'Taxa')
GO
INSERT INTO TipoTributo (cdTipoTributo, dsTipoTributo, naTipoTributo) VALUES ('M', 'Melhoria', 'Melhoria')
GO
INSERT INTO TipoTributo (cdTipoTributo, dsTipoTributo, naTipoTributo) VALUES ('S', 'Serviço', 'Serviço')
GO
INSERT INTO TipoTributo (cdTipoTributo, dsTipoTributo, naTipoTributo) VALUES ('V', 'Verba', 'Verba')
GO
INSERT INTO TipoTributo (cdTipoTributo, dsTipoTributo, naTipoTributo) VALUES ('A', 'Acréscimo', 'Acréscimo')
GO
INSERT INTO TipoTributo (cdTipoTributo, dsTipoTributo, naTipoTributo) VALUES ('D', 'Diligência', 'Diligência')
GO
INSERT INTO TipoTributo (cdTipoTributo, dsTipoTributo, naTipoTributo) VALUES ('H', 'Honorário', 'Honorário')
GO
INSERT INTO TipoTributo (cdTipoTributo, dsTipoTributo, naTipoTributo) VALUES ('U', 'Multa', 'Multa')
GO
INSERT INTO TipoTributo (dsTipoTributo, naTipoTributo, cdTipoTributo) VALUES ('Acréscimo(s/Jur/Mul/Corr)', 'Acrésc(s/Jr/Ml/Cor)', 'C')
GO
INSERT INTO TipoTributo (dsTipoTributo, naTipoTributo, cdTipoTributo) VALUES ('Acréscimo(s/Jur/Mul)', 'Acrésc(s/Jr/Ml)', 'E')
GO
INSERT INTO TipoTributo (dsTipoTributo, naTipoTributo, cdTipoTributo) VALUES ('Acréscimo(s/Jur/Corr)', 'Acrésc(s/Jr/Cor)', 'F')
GO
INSERT INTO TipoTributo (dsTipoTributo, naTipoTributo, cdTipoTributo) VALUES ('Acréscimo(s/Mul/Corr)', 'Acrésc(s/Ml/Cor)', 'G')
GO
INSERT INTO TipoTributo (dsTipoTributo, naTipoTributo, cdTipoTributo) VALUES ('Acréscimo(s/Juros)', 'Acrésc(s/Juros)', 'J')
GO
INSERT INTO TipoTributo (dsTipoTributo, naTipoTributo, cdTipoTributo) VALUES ('Acréscimo(s/Multa)', 'Acrésc(s/Multa)', 'K')
GO
INSERT INTO TipoTributo (dsTipoTributo, naTipoTributo, cdTipoTributo) VALUES ('Acréscimo(s/Correção)', 'Acrésc(s/Correção)', 'L')
GO
INSERT INTO TipoPessoa (inTipoPessoa, dsTipoPessoa) VALUES (1, 'Autor')
GO
INSERT INTO TipoPessoa (inTipoPessoa, dsTipoPessoa) VALUES (2, 'Réu')
GO
INSERT INTO TipoPessoa (inTipoPessoa, dsTipoPessoa) VALUES (3, 'Advogado Cliente')
GO
INSERT INTO TipoPessoa (inTipoPessoa, dsTipoPessoa) VALUES (4, 'Advogado Contra')
GO
INSERT INTO TipoPessoa (inTipoPessoa, dsTipoPessoa) VALUES (5, 'Testemunha Autor')
GO
INSERT INTO TipoPessoa (inTipoPessoa, dsTipoPessoa) VALUES (6, 'Testemunha Réu')
GO
INSERT INTO TipoPessoa (inTipoPessoa, dsTipoPessoa) VALUES (7, 'Informante Autor')
GO
INSERT INTO TipoPessoa (inTipoPessoa, dsTipoPessoa) VALUES (8, 'Informante Réu')
GO
INSERT INTO TipoPessoa (inTipoPessoa, dsTipoPessoa) VALUES (9, 'Perito')
GO
INSERT INTO TipoPessoa (inTipoPessoa, dsTipoPessoa) VALUES (10, 'Assistente Técnico')
GO
INSERT INTO TipoPessoa (inTipoPessoa, dsTipoPessoa) VALUES (11, 'Oficial de Justiça')
GO
INSERT INTO TipoPessoa (inTipoPessoa, dsTipoPessoa) VALUES (12, 'Rep. Legal Autor')
GO
INSERT INTO TipoPessoa (inTipoPessoa, dsTipoPessoa) VALUES (13, 'Rep. Legal Réu')
GO
INSERT INTO TipoPessoa (inTipoPessoa, dsTipoPessoa) VALUES (14, 'Apelante')
GO
INSERT INTO TipoPessoa (inTipoPessoa, dsTipoPessoa) VALUES (15, 'Apelado')
GO

-- The settings of the program's spreadsheet reports (cdRelatorio 1 to 12, supXLSInicializaRelatorio): 1 to 3 of the
-- first base, 4 to 12 as steps 5020201, 5020501, 5030400 and 5040600 insert them (Courier New 8, file RelNNNN.xls).
INSERT INTO ParametrosRelatorio (cdRelatorio, nmRelatorio, tmLinha, nrLinhasPagina, nrColunas, inImpressaoGrade, inUsaTrueGrid,
    dsTituloPrincipal, nmFonteTitulo, tmFonteTitulo, inAlinhamentoTitulo, nrLinhasAposTitulo, dsCabecalho1, nmFonteCabecalho1,
    tmFonteCabecalho1, inAlinhamentoCabecalho1, nrLinhasAposCabecalho1, dsCabecalho2, nmFonteCabecalho2, tmFonteCabecalho2,
    inAlinhamentoCabecalho2, nrLinhasAposCabecalho2, nmFonteDados, tmFonteDados, inSaidaPadrao, dsNomeArquivo, inAcentuacao,
    inVisualizacao, inSaidaCriptografada, inImprimeRodape, dsTextoFinal)
VALUES (1, 'Relação de Processos', 0, 0, 0, 'N', 'N', 'Relação de Processos', 'Courier New', 8, 0, 0, ' ', ' ', 0, 0, 0, ' ', ' ', 0, 0, 0,
    'Courier New', 8, 2, 'Rel0001.xls', 0, 0, 0, -1, '')
GO
INSERT INTO ParametrosRelatorio (cdRelatorio, nmRelatorio, tmLinha, nrLinhasPagina, nrColunas, inImpressaoGrade, inUsaTrueGrid,
    dsTituloPrincipal, nmFonteTitulo, tmFonteTitulo, inAlinhamentoTitulo, nrLinhasAposTitulo, dsCabecalho1, nmFonteCabecalho1,
    tmFonteCabecalho1, inAlinhamentoCabecalho1, nrLinhasAposCabecalho1, dsCabecalho2, nmFonteCabecalho2, tmFonteCabecalho2,
    inAlinhamentoCabecalho2, nrLinhasAposCabecalho2, nmFonteDados, tmFonteDados, inSaidaPadrao, dsNomeArquivo, inAcentuacao,
    inVisualizacao, inSaidaCriptografada, inImprimeRodape, dsTextoFinal)
VALUES (2, 'Custas por Processo', 0, 0, 0, 'N', 'N', 'Custas por Processo', 'Courier New', 8, 0, 0, ' ', ' ', 0, 0, 0, ' ', ' ', 0, 0, 0,
    'Courier New', 8, 2, 'Rel0002.xls', 0, 0, 0, -1, '')
GO
INSERT INTO ParametrosRelatorio (cdRelatorio, nmRelatorio, tmLinha, nrLinhasPagina, nrColunas, inImpressaoGrade, inUsaTrueGrid,
    dsTituloPrincipal, nmFonteTitulo, tmFonteTitulo, inAlinhamentoTitulo, nrLinhasAposTitulo, dsCabecalho1, nmFonteCabecalho1,
    tmFonteCabecalho1, inAlinhamentoCabecalho1, nrLinhasAposCabecalho1, dsCabecalho2, nmFonteCabecalho2, tmFonteCabecalho2,
    inAlinhamentoCabecalho2, nrLinhasAposCabecalho2, nmFonteDados, tmFonteDados, inSaidaPadrao, dsNomeArquivo, inAcentuacao,
    inVisualizacao, inSaidaCriptografada, inImprimeRodape, dsTextoFinal)
VALUES (3, 'Relação de Processos Enviados ao TJ', 0, 0, 0, 'N', 'N', 'Relação de Processos Enviados ao TJ', 'Courier New', 8, 0, 0, ' ', ' ', 0, 0, 0, ' ', ' ', 0, 0, 0,
    'Courier New', 8, 2, 'Rel0003.xls', 0, 0, 0, -1, '')
GO
INSERT INTO ParametrosRelatorio (cdRelatorio, nmRelatorio, tmLinha, nrLinhasPagina, nrColunas, inImpressaoGrade, inUsaTrueGrid,
    dsTituloPrincipal, nmFonteTitulo, tmFonteTitulo, inAlinhamentoTitulo, nrLinhasAposTitulo, dsCabecalho1, nmFonteCabecalho1,
    tmFonteCabecalho1, inAlinhamentoCabecalho1, nrLinhasAposCabecalho1, dsCabecalho2, nmFonteCabecalho2, tmFonteCabecalho2,
    inAlinhamentoCabecalho2, nrLinhasAposCabecalho2, nmFonteDados, tmFonteDados, inSaidaPadrao, dsNomeArquivo, inAcentuacao,
    inVisualizacao, inSaidaCriptografada, inImprimeRodape, dsTextoFinal)
VALUES (4, 'Relacão de Processos por Advogado', 0, 0, 0, 'N', 'N', 'Relacão de Processos por Advogado', 'Courier New', 8, 0, 0, ' ', ' ', 0, 0, 0, ' ', ' ', 0, 0, 0,
    'Courier New', 8, 2, 'Rel0004.xls', 0, 0, 0, -1, '')
GO
INSERT INTO ParametrosRelatorio (cdRelatorio, nmRelatorio, tmLinha, nrLinhasPagina, nrColunas, inImpressaoGrade, inUsaTrueGrid,
    dsTituloPrincipal, nmFonteTitulo, tmFonteTitulo, inAlinhamentoTitulo, nrLinhasAposTitulo, dsCabecalho1, nmFonteCabecalho1,
    tmFonteCabecalho1, inAlinhamentoCabecalho1, nrLinhasAposCabecalho1, dsCabecalho2, nmFonteCabecalho2, tmFonteCabecalho2,
    inAlinhamentoCabecalho2, nrLinhasAposCabecalho2, nmFonteDados, tmFonteDados, inSaidaPadrao, dsNomeArquivo, inAcentuacao,
    inVisualizacao, inSaidaCriptografada, inImprimeRodape, dsTextoFinal)
VALUES (5, 'Custas por Processos', 0, 0, 0, 'N', 'N', 'Custas por Processos', 'Courier New', 8, 0, 0, ' ', ' ', 0, 0, 0, ' ', ' ', 0, 0, 0,
    'Courier New', 8, 2, 'Rel0005.xls', 0, 0, 0, -1, '')
GO
INSERT INTO ParametrosRelatorio (cdRelatorio, nmRelatorio, tmLinha, nrLinhasPagina, nrColunas, inImpressaoGrade, inUsaTrueGrid,
    dsTituloPrincipal, nmFonteTitulo, tmFonteTitulo, inAlinhamentoTitulo, nrLinhasAposTitulo, dsCabecalho1, nmFonteCabecalho1,
    tmFonteCabecalho1, inAlinhamentoCabecalho1, nrLinhasAposCabecalho1, dsCabecalho2, nmFonteCabecalho2, tmFonteCabecalho2,
    inAlinhamentoCabecalho2, nrLinhasAposCabecalho2, nmFonteDados, tmFonteDados, inSaidaPadrao, dsNomeArquivo, inAcentuacao,
    inVisualizacao, inSaidaCriptografada, inImprimeRodape, dsTextoFinal)
VALUES (6, 'Relacão de Pessoas', 0, 0, 0, 'N', 'N', 'Relacão de Pessoas', 'Courier New', 8, 0, 0, ' ', ' ', 0, 0, 0, ' ', ' ', 0, 0, 0,
    'Courier New', 8, 2, 'Rel0006.xls', 0, 0, 0, -1, '')
GO
INSERT INTO ParametrosRelatorio (cdRelatorio, nmRelatorio, tmLinha, nrLinhasPagina, nrColunas, inImpressaoGrade, inUsaTrueGrid,
    dsTituloPrincipal, nmFonteTitulo, tmFonteTitulo, inAlinhamentoTitulo, nrLinhasAposTitulo, dsCabecalho1, nmFonteCabecalho1,
    tmFonteCabecalho1, inAlinhamentoCabecalho1, nrLinhasAposCabecalho1, dsCabecalho2, nmFonteCabecalho2, tmFonteCabecalho2,
    inAlinhamentoCabecalho2, nrLinhasAposCabecalho2, nmFonteDados, tmFonteDados, inSaidaPadrao, dsNomeArquivo, inAcentuacao,
    inVisualizacao, inSaidaCriptografada, inImprimeRodape, dsTextoFinal)
VALUES (7, 'Relação de Tabelas Gerais', 0, 0, 0, 'N', 'N', 'Relação de Tabelas Gerais', 'Courier New', 8, 0, 0, ' ', ' ', 0, 0, 0, ' ', ' ', 0, 0, 0,
    'Courier New', 8, 2, 'Rel0007.xls', 0, 0, 0, -1, '')
GO
INSERT INTO ParametrosRelatorio (cdRelatorio, nmRelatorio, tmLinha, nrLinhasPagina, nrColunas, inImpressaoGrade, inUsaTrueGrid,
    dsTituloPrincipal, nmFonteTitulo, tmFonteTitulo, inAlinhamentoTitulo, nrLinhasAposTitulo, dsCabecalho1, nmFonteCabecalho1,
    tmFonteCabecalho1, inAlinhamentoCabecalho1, nrLinhasAposCabecalho1, dsCabecalho2, nmFonteCabecalho2, tmFonteCabecalho2,
    inAlinhamentoCabecalho2, nrLinhasAposCabecalho2, nmFonteDados, tmFonteDados, inSaidaPadrao, dsNomeArquivo, inAcentuacao,
    inVisualizacao, inSaidaCriptografada, inImprimeRodape, dsTextoFinal)
VALUES (8, 'Relação de Tabelas de Localização', 0, 0, 0, 'N', 'N', 'Relação de Tabelas de Localização', 'Courier New', 8, 0, 0, ' ', ' ', 0, 0, 0, ' ', ' ', 0, 0, 0,
    'Courier New', 8, 2, 'Rel0008.xls', 0, 0, 0, -1, '')
GO
INSERT INTO ParametrosRelatorio (cdRelatorio, nmRelatorio, tmLinha, nrLinhasPagina, nrColunas, inImpressaoGrade, inUsaTrueGrid,
    dsTituloPrincipal, nmFonteTitulo, tmFonteTitulo, inAlinhamentoTitulo, nrLinhasAposTitulo, dsCabecalho1, nmFonteCabecalho1,
    tmFonteCabecalho1, inAlinhamentoCabecalho1, nrLinhasAposCabecalho1, dsCabecalho2, nmFonteCabecalho2, tmFonteCabecalho2,
    inAlinhamentoCabecalho2, nrLinhasAposCabecalho2, nmFonteDados, tmFonteDados, inSaidaPadrao, dsNomeArquivo, inAcentuacao,
    inVisualizacao, inSaidaCriptografada, inImprimeRodape, dsTextoFinal)
VALUES (9, 'Prontuário da Pessoa', 0, 0, 0, 'N', 'N', 'Prontuário da Pessoa', 'Courier New', 8, 0, 0, ' ', ' ', 0, 0, 0, ' ', ' ', 0, 0, 0,
    'Courier New', 8, 2, 'Rel0009.xls', 0, 0, 0, -1, '')
GO
INSERT INTO ParametrosRelatorio (cdRelatorio, nmRelatorio, tmLinha, nrLinhasPagina, nrColunas, inImpressaoGrade, inUsaTrueGrid,
    dsTituloPrincipal, nmFonteTitulo, tmFonteTitulo, inAlinhamentoTitulo, nrLinhasAposTitulo, dsCabecalho1, nmFonteCabecalho1,
    tmFonteCabecalho1, inAlinhamentoCabecalho1, nrLinhasAposCabecalho1, dsCabecalho2, nmFonteCabecalho2, tmFonteCabecalho2,
    inAlinhamentoCabecalho2, nrLinhasAposCabecalho2, nmFonteDados, tmFonteDados, inSaidaPadrao, dsNomeArquivo, inAcentuacao,
    inVisualizacao, inSaidaCriptografada, inImprimeRodape, dsTextoFinal)
VALUES (10, 'Prontuário do Processo', 0, 0, 0, 'N', 'N', 'Prontuário do Processo', 'Courier New', 8, 0, 0, ' ', ' ', 0, 0, 0, ' ', ' ', 0, 0, 0,
    'Courier New', 8, 2, 'Rel0010.xls', 0, 0, 0, -1, '')
GO
INSERT INTO ParametrosRelatorio (cdRelatorio, nmRelatorio, tmLinha, nrLinhasPagina, nrColunas, inImpressaoGrade, inUsaTrueGrid,
    dsTituloPrincipal, nmFonteTitulo, tmFonteTitulo, inAlinhamentoTitulo, nrLinhasAposTitulo, dsCabecalho1, nmFonteCabecalho1,
    tmFonteCabecalho1, inAlinhamentoCabecalho1, nrLinhasAposCabecalho1, dsCabecalho2, nmFonteCabecalho2, tmFonteCabecalho2,
    inAlinhamentoCabecalho2, nrLinhasAposCabecalho2, nmFonteDados, tmFonteDados, inSaidaPadrao, dsNomeArquivo, inAcentuacao,
    inVisualizacao, inSaidaCriptografada, inImprimeRodape, dsTextoFinal)
VALUES (11, 'Agenda de Compromissos', 0, 0, 0, 'N', 'N', 'Agenda de Compromissos', 'Courier New', 8, 0, 0, ' ', ' ', 0, 0, 0, ' ', ' ', 0, 0, 0,
    'Courier New', 8, 2, 'Rel0011.xls', 0, 0, 0, -1, '')
GO
INSERT INTO ParametrosRelatorio (cdRelatorio, nmRelatorio, tmLinha, nrLinhasPagina, nrColunas, inImpressaoGrade, inUsaTrueGrid,
    dsTituloPrincipal, nmFonteTitulo, tmFonteTitulo, inAlinhamentoTitulo, nrLinhasAposTitulo, dsCabecalho1, nmFonteCabecalho1,
    tmFonteCabecalho1, inAlinhamentoCabecalho1, nrLinhasAposCabecalho1, dsCabecalho2, nmFonteCabecalho2, tmFonteCabecalho2,
    inAlinhamentoCabecalho2, nrLinhasAposCabecalho2, nmFonteDados, tmFonteDados, inSaidaPadrao, dsNomeArquivo, inAcentuacao,
    inVisualizacao, inSaidaCriptografada, inImprimeRodape, dsTextoFinal)
VALUES (12, 'Andamentos Processuais', 0, 0, 0, 'N', 'N', 'Andamentos Processuais', 'Courier New', 8, 0, 0, ' ', ' ', 0, 0, 0, ' ', ' ', 0, 0, 0,
    'Courier New', 8, 2, 'Rel0012.xls', 0, 0, 0, -1, '')
GO

-- The sample processo that the IXRORA platform start (stubs/IXRORAHost, "IXRORAHost.exe 1") prints: processo 1
-- at órgão 1, its document 1 (a one-line PDF, document kind 3, intermediate petition) and the pending (status 1,
-- not yet sent) intermediate petition 1 on that document, with the petition kind its foreign key asks for.
INSERT INTO Orgao (cdOrgao, dsOrgao, nrInstancia) VALUES (1, 'Foro Central', 1)
GO
INSERT INTO Processo (cdProcesso, cdOrgao, nrDistribuicao, dtInclusao, dtDistribuicao, vlCausa)
VALUES (1, 1, '0000001-23.2024.8.26.0100', '2024-01-02 00:00:00', '2024-01-02 00:00:00', 1500.00)
GO
INSERT INTO SAJ_TipoDiversa (cdTipoDiversa, nmTipoDiversa) VALUES (1, 'Petição intermediária diversa')
GO
INSERT INTO DocumentoProcesso (cdProcesso, nrSequencia, dsDocumento, sbDocumento, dtGravaDoc, cdTipoDocumento, cdPetIntermediariaSAJ)
VALUES (1, 1, 'Petição intermediária', 0x255044462D312E340A, '2024-01-02 10:00:00', 3, 1)
GO
INSERT INTO SAJ_PetIntermediaria (cdProcesso, nrSequenciaDoc, cdStatus, cdTipoDiversa) VALUES (1, 1, 1, 1)
GO
