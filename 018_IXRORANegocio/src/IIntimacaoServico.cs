namespace IXRORA.Negocio
{
    /// <summary>
    /// Takes the court notices pending at SAJ and confirms their receipt (implemented in 015,
    /// IXRORA.Core).
    /// </summary>
    public interface IIntimacaoServico
    {
        void ConsultaCienciaIntimacao();
    }
}
