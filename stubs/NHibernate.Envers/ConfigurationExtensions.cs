// Stand-in for NHibernate.Envers (not served): integrating auditing into a configuration is refused,
// since there is no Envers engine here.
using System;
using NHibernate.Envers.Configuration.Store;

namespace NHibernate.Cfg
{
    public static class ConfigurationExtensions
    {
        public static Configuration IntegrateWithEnvers(this Configuration configuration, IMetaDataProvider metaDataProvider)
        {
            throw new NotSupportedException("NHibernate.Envers não está disponível: a auditoria (EnableAudit) não pode ser ativada.");
        }
    }
}
