/*
 * Orgao is a persisted entity with a code, description, instance number, email, home page and its
 * Foro.
 */
using Foundation.Core;

namespace IXRORA.Dominio
{
	public class Orgao : EntityBase {				
		
        public virtual int Codigo { get; set; }
        public virtual string Descricao { get; set; }
        public virtual int NumeroInstancia { get; set; }
        public virtual string Email { get; set; }
        public virtual string HomePage { get; set; }
        public virtual Foro Foro { get; set; }		
	}
}
