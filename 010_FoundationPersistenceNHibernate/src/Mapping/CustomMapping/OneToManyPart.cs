/*
 * Wraps a FluentNHibernate one-to-many part and forwards key column, foreign-key constraint name,
 * table and inverse settings, returning this for chaining.
 */
using FluentNHibernate.Mapping;

namespace Foundation.Persistence.NHibernate.Mapping.CustomMapping
{
    public class OneToManyPart<T>
    {
        private readonly FluentNHibernate.Mapping.OneToManyPart<T> _innerOneToManyPart;

        public OneToManyPart(FluentNHibernate.Mapping.OneToManyPart<T> innerOneToManyPart)
        {
            _innerOneToManyPart = innerOneToManyPart;
        }

        public OneToManyPart<T> KeyColumn(string columnName)
        {
            _innerOneToManyPart.KeyColumn(columnName);
            return this;
        }

        public OneToManyPart<T> ForeignKeyConstraintName(string foreignKeyName)
        {
            _innerOneToManyPart.ForeignKeyConstraintName(foreignKeyName);
            return this;
        }

        /// <summary>
        /// Besides marking the collection inverse, it also maps the collection as a set, so through
        /// this wrapper the two settings always come together.
        /// </summary>
        public OneToManyPart<T> Inverse()
        {
            _innerOneToManyPart.Inverse().AsSet();
            return this;
        }

        public OneToManyPart<T> Table(string tableName)
        {
            _innerOneToManyPart.Table(tableName);
            return this;
        }
    }
}
