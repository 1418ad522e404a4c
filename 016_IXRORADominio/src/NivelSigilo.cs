/*
 * NivelSigilo pairs a description with a TJENivelSigilo value.
 */
using Foundation.Core;

namespace IXRORA.Dominio
{
	public class NivelSigilo : EntityBase {				

		public virtual TJENivelSigilo TJENivelSigilo { get; set; }        
        public virtual string Descricao { get; set; }
	}
}
