using System.Reflection;
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;

namespace IXRORA.Dominio
{
    internal static class MapeamentoExtensions
    {
        /// <summary>
        /// Marks a reference whose columns the key or another property already writes as not inserted
        /// nor updated, as NHibernate 5 requires of a column mapped twice. The framework's wrapper has
        /// no such member, so the FluentNHibernate part it wraps is reached.
        /// </summary>
        internal static ManyToOnePart<T> SomenteLeitura<T>(this ManyToOnePart<T> parte)
        {
            var campo = typeof(ManyToOnePart<T>).GetField("_innerManyToOnePart", BindingFlags.NonPublic | BindingFlags.Instance);
            ((FluentNHibernate.Mapping.ManyToOnePart<T>)campo.GetValue(parte)).ReadOnly();
            return parte;
        }
    }
}
