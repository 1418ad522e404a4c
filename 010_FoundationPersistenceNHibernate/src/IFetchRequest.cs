using System.Linq;
using NHibernate.Linq;

namespace Foundation.Persistence.NHibernate
{
/// <summary>
/// Interface to allow the with two-phase queries
/// <see cref="NHibernate.Linq.INhFetchRequest{TQueried,TFetch}">INhFetchRequest</see>
/// </summary>
public interface IFetchRequest<TQueried, TFetch> : IOrderedQueryable<TQueried>
{
/// <summary>
/// Obtains the underlying INhFetchRequest. 
/// </summary>
INhFetchRequest<TQueried, TFetch> Queryable { get; }
}

/// <summary>
/// Eventhandler for manipulation of an entity.
/// </summary>
public delegate void OnManipulateEventHandler(ManipulatedData manipulatedData);
}
