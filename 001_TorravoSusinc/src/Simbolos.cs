namespace Torravo.Susinc
{
    /// <summary>
    /// Indica o modo de operação do atualizador
    /// </summary>
    internal enum ModoOperacao
    {
        Normal,
        Admin
    }

    internal enum TipoAgendamento
    {
        Download,
        Execucao
    }
}
