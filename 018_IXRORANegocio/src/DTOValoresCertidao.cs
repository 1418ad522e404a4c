/*
 * Carries a certidão's number and year with its original, updated and UFIR decimal amounts.
 */
namespace IXRORA.Negocio
{
    public class DTOValoresCertidao
    {
        public int NumeroCertidao { get; set; }
        public int AnoCertidao { get; set; }
        public decimal ValorOriginal { get; set; }
        public decimal ValorAtualizado { get; set; }
        public decimal ValorUFIR { get; set; }
    }
}
