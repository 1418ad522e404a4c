// Stand-in for NHibernate.Envers (not served): the listeners that fill a revision entity.
using System;

namespace NHibernate.Envers
{
    public interface IRevisionListener
    {
        void NewRevision(object revisionEntity);
    }

    public interface IEntityTrackingRevisionListener : IRevisionListener
    {
        void EntityChanged(System.Type entityClass, string entityName, object entityId, RevisionType revisionType, object revisionEntity);
    }
}
