namespace IXRORA.Negocio
{
    /// <summary>
    /// Loads the SAJ lookup tables ("foro", "competencia", "assunto", "tipoDiversa",
    /// "tipoDocumento") from the court service (implemented in 015, IXRORA.Core).
    /// </summary>
    public interface ICarregarDadosServico
    {
        bool CarregarDadosSAJ(string[] tiposDado);
    }
}
