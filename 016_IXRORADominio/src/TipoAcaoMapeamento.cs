/*
 * Maps TipoAcao onto its table with an assigned key, a description, pcSucumbencia and links to an
 * Area and a Classe.
 */
using FluentNHibernate.Mapping;
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;

namespace IXRORA.Dominio
{
    public class TipoAcaoMapeamento : CustomMap<TipoAcao>
    {
        public TipoAcaoMapeamento()
        {
            Table("TipoAcao");
            // Assigned key: cdTipoAcao is set by the code, not generated.
            Id(x => x.Codigo, "cdTipoAcao").GeneratedBy.Assigned();

            Map(x => x.Descricao, "dsTipoAcao");
            Map(x => x.Sucumbencia, "pcSucumbencia");
            References(x => x.Area, "cdArea");
            References(x => x.Classe, "cdClasseSAJ");
        }
    }
}
