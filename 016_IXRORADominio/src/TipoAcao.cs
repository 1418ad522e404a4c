using Foundation.Core;

namespace IXRORA.Dominio
{
    /// <summary>
    /// TipoAcao holds a code, description and Sucumbencia amount, plus references to an Area and a
    /// Classe.
    /// </summary>
    public class TipoAcao : EntityBase
    {
        public virtual int Codigo { get; set; }
        public virtual string Descricao { get; set; }
        public virtual decimal Sucumbencia { get; set; }
        public virtual Area Area { get; set; }
        public virtual Classe Classe { get; set; }
    }
}
