/*
 * Tree node for a fetch path. It holds the owning and child entity types, the lambda that selects
 * the child, whether the child is a collection, and the nested child members.
 */
using System;
using System.Collections.Generic;
using System.Linq.Expressions;

namespace Foundation.Persistence.NHibernate.Fetching
{
    internal class FetchingMember
    {
        public Type MasterEntity { get; set; }

        public Type ChildEntity { get; set; }

        public LambdaExpression ChildEntitySelector { get; set; }

        public bool IsCollection { get; set; }

        public List<FetchingMember> ChildMembers { get; private set; }

        public FetchingMember()
        {
            ChildMembers = new List<FetchingMember>();
        }

        public void AppendChildStrategyMembers(IList<FetchingMember> members)
        {
            // Null or empty lists are ignored. Members are appended, not merged, so a duplicate is
            // kept twice.
            if (members == null || members.Count == 0)
                return;
            this.ChildMembers.AddRange(members);
        }
    }
}
