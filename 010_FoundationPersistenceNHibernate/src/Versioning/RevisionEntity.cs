using System;
using Foundation.Core.Security;

namespace Foundation.Persistence.NHibernate.Versioning
{
    /// <summary>
    /// The revision record that Envers writes once per audited transaction: its number, its time, the
    /// user of the session and the kind of the last change (set by FoundationRevisionListener).
    /// </summary>
    public class RevisionEntity
    {
        public virtual int Id { get; set; }

        public virtual DateTime RevisionDate { get; set; }

        public virtual ISystemUser User { get; set; }

        public virtual RevisionType Operation { get; set; }
    }
}
