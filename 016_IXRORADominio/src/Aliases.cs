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
        Padrao = 6
    }
    /// <summary>
    /// Values start at 5 and are not contiguous with TipoDocumento; keep the numbers as they are.
    /// </summary>
    public enum TipoAto
    {
        PeticionamentoInicialEletronico = 5,
        PeticionamentoIntermediarioDiversos = 6,
        Intimacao = 7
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
        Erro = 3
    }
}
