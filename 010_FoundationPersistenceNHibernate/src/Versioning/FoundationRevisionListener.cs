/*
 * Envers revision listener that stamps revisions with the current user and the operation
 * performed. NewRevision sets the user when a revision is created, and EntityChanged sets the
 * operation for a changed entity. Both cast the revision object to RevisionEntity, so any other
 * revision entity type throws InvalidCastException.
 */
using System;
using Foundation.Core.Security;
using Foundation.Services;
using NHibernate.Envers;

namespace Foundation.Persistence.NHibernate.Versioning
{
    /// <summary>
    /// Extension des IRevisionListeners
    /// </summary>
    /// <remarks>
    /// Ajoute l'utilisateur de la session en cours aux révisions
    /// </remarks>
    public class FoundationRevisionListener : IEntityTrackingRevisionListener
    {
        /// <summary>
        /// Accès aux utilisateurs du système
        /// </summary>
        private readonly ISystemUserService _systemUserService;

        public FoundationRevisionListener()
        {
            // Resolved once at construction, so the service context must be ready when the
            // listener is created.
            _systemUserService = ServiceContext.GetService<ISystemUserService>();
        }

        public void NewRevision(object revisionEntity)
        {
            var rev = (RevisionEntity) revisionEntity;
            var user = _systemUserService.GetCurrentUser();
            rev.User = user;
        }

        public void EntityChanged(Type entityClass, string entityName, object entityId, global::NHibernate.Envers.RevisionType revisionType, object revisionEntity)
        {
            // Converts by name, so every Envers revision type name must exist here or Enum.Parse
            // throws.
            var revType = (RevisionType) Enum.Parse(typeof(RevisionType), revisionType.ToString());
            var rev = (RevisionEntity) revisionEntity;
            rev.Operation = revType;
        }
    }
}
