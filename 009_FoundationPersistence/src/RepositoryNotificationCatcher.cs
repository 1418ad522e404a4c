using System;
using System.Collections.Generic;
using System.Linq;
using Foundation.Core;
using Foundation.Core.Execution;
using Foundation.Core.Logging;

namespace Foundation.Persistence
{
	/// <summary>
	/// Classe que implementa  a interface <seealso cref="ExtensibleContext.INotificationCatcher"/>.
	/// </summary>
	public abstract class RepositoryNotificationCatcher : ExtensibleContext.INotificationCatcher
	{
		/// <summary>
		/// Names are plain type names without namespace, so two entity types with the same name in
		/// different namespaces match each other.
		/// </summary>
		private readonly IList<string> _selectedEntityNames;

		/// <summary>
		/// Inicializa uma nova instância da classe <seealso cref="RepositoryNotificationCatcher"/>.
		/// </summary>
		protected RepositoryNotificationCatcher()
		{
			_selectedEntityNames = new List<string>();
		}

		/// <summary>
		/// Log.
		/// </summary>
		internal ILog Logger { get; set; }

		#region INotificationCatcher Members

		/// <summary>
		/// Captura somente notificações de entidades selecionadas.
		/// </summary>
		/// <param name="notifications">Notifações a ser capturadas.</param>
		public void Capture(IEnumerable<ExtensibleContext.Notification> notifications)
		{
			// Subclasses may set a logger before capture; otherwise one is taken on first use.
			Logger = Logger ?? LoggingContext.For<RepositoryNotificationCatcher>();
			// Selection runs on every capture; Select ignores duplicates, so calling it repeatedly
			// does not grow the list.
			SelectEntities();

			// A catcher that selects no entity logs a warning and receives nothing.
			if (!_selectedEntityNames.Any())
			{
                if (Logger.IsWarnEnabled)
                {
				    Logger.WarnFormat("O {0} com o nome {1} não foi executado, pois suas entidades não foram configuradas.", 
                        typeof(ExtensibleContext.INotificationCatcher).Name, GetType().Name);
                }
				return;
			}

		    var repositoryAndTransactionsNotifations = notifications.Where(notif => notif.Kind == RepositoryBootstrap.ContextNotificationKind);
            // The materialized list means the filter and Convert each run only once per capture.
            var assigned = RemoveNonSelectedEntities(repositoryAndTransactionsNotifations).ToList();

            // CaptureNotifications is never called with an empty set.
            if (assigned.Any()) CaptureNotifications(assigned.Select(Convert).ToList());
		}

		#endregion

		/// <summary>
		///     Método responsável por selecionar todas as entidades que serão levadas em consideração pelo Catcher no processo de captura de mudanças
		/// </summary>
		protected abstract void SelectEntities();

		/// <summary>
		///     Método responsável por capturar a mudança gerada após execução de um método que pode modificar o estado das entidades selecionadas.
		/// </summary>
		/// <param name="notifications">Notificações efetuadas neste contexto. Apenas as selecionadas serão enviadas.</param>
		protected abstract void CaptureNotifications(IEnumerable<RepositoryNotification> notifications);

		/// <summary>
		/// Selecione um tipo de Entidade que será levado em consideração no processo de captura de mudanças.
		/// </summary>
		/// <typeparam name="T">Tipo de entidade que será capturado.</typeparam>
		protected void Select<T>() where T : EntityBase
		{
            var entityName = typeof(T).Name;
		    if (!_selectedEntityNames.Contains(entityName)) _selectedEntityNames.Add(entityName);
		}

        private IEnumerable<ExtensibleContext.Notification> RemoveNonSelectedEntities(IEnumerable<ExtensibleContext.Notification> repositoryAndTransactionsNotifations)
        {
            var notifications = repositoryAndTransactionsNotifations.ToList();
            // Notifications without data, such as transaction events, are always dropped here.
            return notifications.Where(notif => notif.Data != null && IsSelectedEntity(notif));
        }

        private bool IsSelectedEntity(ExtensibleContext.Notification notification)
        {
	        foreach (var entityName in _selectedEntityNames)
	        {
		        var dataEntityIndicator = DataEntityIndicator(entityName);
		        // This is a substring match on the quoted name, so "Order" does not match
		        // "OrderItem".
		        if (notification.Data.Contains(dataEntityIndicator))
			        return true;
	        }
            return false;
        }

        private static string DataEntityIndicator(string entityName)
        {
            return string.Format("entityName: \"{0}\"", entityName);
        }

        private static string DataEntityId(long id)
        {
            return string.Format("entityId: {0}", id);
        }

        /// <summary>
        /// The data takes the form entityName: "Order",entityId: 42; Convert parses exactly this
        /// layout back.
        /// </summary>
        internal static ExtensibleContext.Notification MakeNotification(Operation operation, string entityName = null, long? id = null)
        {
            var notification = new ExtensibleContext.Notification
            {
                Kind = RepositoryBootstrap.ContextNotificationKind,
                Name = Enum.GetName(typeof(Operation), operation)
            };
            // Without an entity name the id is left out too.
            if (!string.IsNullOrEmpty(entityName))
            {
                notification.Data = DataEntityIndicator(entityName);
                if (id.HasValue) notification.Data += "," + DataEntityId(id.Value);
            }
            return notification;
        }


        private static RepositoryNotification Convert(ExtensibleContext.Notification notification)
        {
            var result = new RepositoryNotification
            {
                Operation = (Operation)Enum.Parse(typeof(Operation), notification.Name)
            };
            if (!string.IsNullOrEmpty(notification.Data))
            {
                var data = notification.Data.Replace("entityName: ", "");
                // After the prefix is removed, the data is "Order",entityId: 42, and the name lies
                // between the first and second quote.
                var entityName = data.Substring(1, data.IndexOf('\"', 1) - 1);
                result.EntityName = entityName;

                if (notification.Data.Contains("entityId: "))
                {
                    var id = notification.Data.Substring(notification.Data.IndexOf("entityId: ", StringComparison.Ordinal) + "entityId: ".Length);
                    long entityId;
                    // An id that cannot be parsed leaves Id null rather than throwing.
                    if (long.TryParse(id, out entityId)) result.Id = entityId;
                }
            }
            return result;
        }

        /// <summary>
        /// Enumeration that identifies persistence operation.
        /// </summary>
        public enum Operation
        {
            /// <summary>
            /// Insert operation.
            /// </summary>
            Add,
            /// <summary>
            /// Update operation.
            /// </summary>
            Update,
            /// <summary>
            /// Delete operation.
            /// </summary>
            Remove,
            /// <summary>
            /// Query operation.
            /// </summary>
            Query,
            /// <summary>
            /// A transaction begin operation.
            /// </summary>
            BeginTransaction,
            /// <summary>
            /// A transaction commit operation.
            /// </summary>
            CommitTransaction,
            /// <summary>
            /// A transaction rollback operation.
            /// </summary>
            RollbackTransaction,
            /// <summary>
            /// Query For Manipulation operation.
            /// </summary>
            QueryForManipulation
        }

        /// <summary>
        /// Class that represents a repository notification during repository manipulation.
        /// </summary>
        public class RepositoryNotification
        {
            /// <summary>
            /// The persistence operations.
            /// </summary>
            public Operation Operation { get; set; }
            /// <summary>
            /// Name of the rooted entity.
            /// </summary>
            public string EntityName { get; set; }
            /// <summary>
            /// id in database.
            /// </summary>
            public long? Id { get; set; }
        }
	}
}
