namespace IXRORA.Dominio
{
    /// <summary>
    /// Explicit values start at 1, so a default of 0 matches no member.
    /// </summary>
    public enum TipoDocumento
    {
        Peticao = 1,
        CertidaoDividaAtiva=2,
        PeticaoIntermediaria=3,
        AnexoPeticiaoIntermediaria=4,
        Intimacao = 5,
        Padrao = 6,
        // The names 015 (IXRORA.Core) reads: the same kinds under the names of its version, and the
        // kinds its certificate choice tells apart.
        PeticaoInicial = Peticao,
        CertidaoDivida = CertidaoDividaAtiva,
        DespachoSaneador = 7,
        CDAOutrasContribuicoes = 8,
        DocumentoAssinavelSAP = 9
    }
    /// <summary>
    /// Values start at 5 and are not contiguous with TipoDocumento; keep the numbers as they are.
    /// </summary>
    public enum TipoAto
    {
        PeticionamentoInicialEletronico = 5,
        PeticionamentoIntermediarioDiversos = 6,
        Intimacao = 7,
        // The names 015 (IXRORA.Core) reads for the same acts (inTipoAto 5 and 6).
        AjuizamentoProcesso = PeticionamentoInicialEletronico,
        PeticaoInicial = PeticionamentoInicialEletronico,
        PeticionamentoIntermediario = PeticionamentoIntermediarioDiversos
    }
    /// <summary>
    /// PessoaProcesso.inTipoPessoa of the principal parties: authors on the active side, defendants
    /// on the passive side (TipoPessoa 1, 2, 14 and 15).
    /// </summary>
    public enum TipoPessoaProcesso
    {
        Autor = 1,
        Reu = 2,
        Exequente = 14,
        Executado = 15
    }
    /// <summary>
    /// SAJ is 0, so an unset value defaults to SAJ.
    /// </summary>
    public enum IntegracaoTipoSistema
    {
        SAJ = 0,
        TJE = 1
    }
    public enum StatusIntegracao
    {
        Sucesso = 1,
        SucessoParcial = 2,
        Erro = 3,
        // Falhou is Erro under the name 015 writes; Ausente (4) is the status screens show when none
        // is recorded.
        Falhou = Erro,
        Ausente = 4
    }
    /// <summary>
    /// SAJ_PetIntermediaria.cdStatus of a petition once sent (2, as 019's upgrade step reads it) or
    /// refused.
    /// </summary>
    public enum PeticaoIntermediariaStatus
    {
        Enviado = 2,
        Erro = 3
    }
}
