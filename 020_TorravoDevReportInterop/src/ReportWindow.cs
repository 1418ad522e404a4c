using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using Torravo.DevReport.Manager;

namespace Torravo.DevReport.Interop
{
    /// <summary>
    /// Classe para chamada do objeto para abrir a janela de relatório caso utilizado em sistemas Delphi/VBA
    /// </summary>
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ProgId("Torravo.DevReport.Interop.ReportWindow")]
    [Guid("7338E62C-8811-4B01-8C83-42F1115B561E")]
    public class ReportWindow
    {
        /// <summary>
        /// Both dictionaries are only copied into the manager window when Show is called, so
        /// entries added afterwards are not seen by an open window.
        /// </summary>
        private readonly Dictionary<string, string> _connections;
        private readonly Dictionary<string, string> _systemVariables;
        private Manager.ReportWindow _reportWindow;

        public ReportWindow()
        {
            _connections = new Dictionary<string, string>();
            _systemVariables = new Dictionary<string, string>();

            IsClient = true;
            System = string.Empty;
            Connection = string.Empty;
            UserCode = 0;
            SerialNumber = string.Empty;
        }

        /// <summary>
        /// Nome do sistema
        /// </summary>
        public string System { get; set; }

        /// <summary>
        /// String de conexão do banco de dados
        /// </summary>
        public string Connection { get; set; }

        /// <summary>
        /// Código do usuário logado
        /// </summary>
        public int UserCode { get; set; }

        /// <summary>
        /// Definir se o usuário possui uma licença de cliente
        /// </summary>
        public bool IsClient { get; set; }

        /// <summary>
        /// Número de série para uso do Stimulsoft
        /// </summary>
        public string SerialNumber { get; set; }

        /// <summary>
        /// Define o sistema e a string de conexão principal (usado antes de GetReportList)
        /// </summary>
        /// <param name="system">sistema</param>
        /// <param name="connection">string de conexão</param>
        public void SetMainConnection(string system, string connection)
        {
            System = system;
            Connection = connection;
        }

        /// <summary>
        /// Metodo que adiciona dicionario de conexoes para passar como variaveis ao report
        /// </summary>
        /// <param name="system">sistema</param>
        /// <param name="connectionstring">string da conexao</param>
        public void AddConnection(string system, string connectionstring)
        {
            // Dictionary.Add throws on a repeated system name, unlike AddSystemVariable, which
            // replaces the old value.
            _connections.Add(system, connectionstring);
        }

        /// <summary>
        /// Metodo que adiciona variaveis de sistema ao relatorio
        /// </summary>
        /// <param name="key">chave</param>
        /// <param name="value">valor</param>
        public void AddSystemVariable(string key, string value)
        {
            // Removing first makes a repeated key overwrite the earlier value instead of throwing.
            _systemVariables.Remove(key);
            _systemVariables.Add(key, value);
        }

        /// <summary>
        /// Metodo para exibir a tela de relatorios
        /// </summary>
        public void Show()
        {
            // Both values are required before any manager window is built.
            if (string.IsNullOrEmpty(System) || string.IsNullOrEmpty(Connection))
                throw new COMException("Necessário informar o sistema e a string de conexão.");

            try
            {
                // A new manager window is created on every call, replacing any earlier one held in
                // the field.
                _reportWindow = new Manager.ReportWindow(System, Connection, IsClient, UserCode, SerialNumber);

                foreach (var item in _connections.Keys)
                    _reportWindow.AddConnection(item, _connections[item]);

                foreach (var item in _systemVariables.Keys)
                    _reportWindow.AddSystemVariable(item, _systemVariables[item]);

                _reportWindow.ShowWindow();
            }
            catch (Exception exception)
            {
                // The message carries the inner stack trace because COM callers only see the text,
                // not the managed exception.
                throw new COMException("Erro ao exibir tela de relatórios. " + exception.Message + "\r\n" + exception.StackTrace,
                                       exception);
            }
        }

        /// <summary>
        /// metodo que traz a colecao de relatorios para o sistema da qual o usuario pode renderizar
        /// </summary>
        /// <returns>array object</returns>
        public object GetReportList()
        {
            // This path skips the System and Connection check done in Show, and does not pass the
            // added connections or variables.
            _reportWindow = new Manager.ReportWindow(System, Connection, IsClient, UserCode, SerialNumber);
            var lista = _reportWindow.GetReportList();

            var categorias = new Dictionary<string, CategoryInterop>();

            // Rows are grouped by category id; a category's name comes from the first row seen
            // with that id.
            foreach (var row in lista)
            {
                CategoryInterop categoriaInterop;

                if (!categorias.TryGetValue(row["idCategoria"], out categoriaInterop))
                {
                    categoriaInterop = new CategoryInterop(row["idCategoria"], row["nmCategoria"]);
                    categorias.Add(row["idCategoria"], categoriaInterop);
                }

                categoriaInterop.Reports.Add(new ReportInterop(row["idRelatorio"], row["nmRelatorio"]));
            }

            // Returned as an array of CategoryInterop so COM clients receive a plain object array.
            return categorias.Values.ToArray();
        }
    }
}
