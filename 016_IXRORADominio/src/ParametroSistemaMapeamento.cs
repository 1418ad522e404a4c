/*
 * Maps ParametroSistema, keyed by an assigned execution area code. It holds the next process and
 * next dispatch codes, plus a default municipality that is stored as a code and read through the
 * MunicipioPadrao reference on the same column.
 */
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;

namespace IXRORA.Dominio
{
    public class ParametroSistemaMapeamento : CustomMap<ParametroSistema>
    {
        public ParametroSistemaMapeamento()
        {
            Table("ParametroSistema");
            Id(x => x.CodigoAreaExecucaoFiscal, "cdAreaExecucaoFiscal").GeneratedBy.Assigned();
            Map(x => x.CodigoProximoProcesso).Column("cdProximoProcesso");
            Map(x => x.CodigoProximoEnvio).Column("cdProximoEnvio");
            Map(x => x.CodigoMunicipioPadrao).Column("cdMunicipioPadrao");
            References(x => x.MunicipioPadrao).Column("cdMunicipioPadrao").SomenteLeitura();
        }
    }
}
