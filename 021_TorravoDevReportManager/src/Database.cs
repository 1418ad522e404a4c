using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Globalization;
using Torravo.DevReport.Report;

namespace Torravo.DevReport.Manager
{
    /// <summary>
    /// Acessa o banco de dados fazendo as operações básicas
    /// </summary>
    internal class Database : IDisposable
    {
        /// <summary>
        /// Conexão com o servidor de banco de dados
        /// </summary>
        private readonly SqlConnection _connection;

        /// <summary>
        /// Cria uma instância da classe <see cref="Database"/>.
        /// </summary>
        /// <param name="connectionString">Texto de conexão para o servidor de banco de dados.</param>
        public Database(string connectionString)
        {
            var connectionStringOptions = new CustomConnection("None", connectionString);
            _connection = new SqlConnection(connectionStringOptions.ConnectionString);
            _connection.Open();
        }

        /// <summary>
        /// Dispõe a classe <see cref="Database"/>
        /// </summary>
        public void Dispose()
        {
            _connection.Dispose();
        }

        /// <summary>
        /// Executa uma consulta em banco de dados.
        /// </summary>
        /// <param name="sql">Instrução SQL a executar.</param>
        /// <returns>Retorna um objeto <see cref="SqlDataReader"/> para leitura </returns>
        public SqlDataReader ExecuteQuery(string sql)
        {
            using (var command = new SqlCommand(sql, _connection))
            {
                try
                {
                    return command.ExecuteReader();
                }
                catch (Exception innerEx)
                {
                    throw new InvalidOperationException("Não foi possível executar a consulta ao banco de dados. " + innerEx.Message, innerEx);
                }
            }
        }

        /// <summary>
        /// Executa uma consulta parametrizada em banco de dados.
        /// </summary>
        /// <param name="sql">Instrução SQL a executar.</param>
        /// <param name="args">Valores dos parâmetros @1, @2, ...</param>
        /// <returns>Retorna um objeto <see cref="SqlDataReader"/> para leitura </returns>
        private SqlDataReader ExecuteQuery(string sql, params object[] args)
        {
            using (var command = new SqlCommand(sql, _connection))
            {
                try
                {
                    AddParameters(command, args);
                    return command.ExecuteReader();
                }
                catch (Exception innerEx)
                {
                    throw new InvalidOperationException("Não foi possível executar a consulta ao banco de dados. " + innerEx.Message, innerEx);
                }
            }
        }

        /// <summary>
        /// Adiciona os argumentos como parâmetros @1, @2, ... ao comando.
        /// </summary>
        /// <param name="command">Comando a receber os parâmetros.</param>
        /// <param name="args">Valores dos parâmetros.</param>
        private static void AddParameters(SqlCommand command, object[] args)
        {
            for (var i = 0; i < args.Length; i++)
            {
                var parameterName = "@" + (i + 1);
                command.Parameters.Add(args[i] is byte[]
                    ? new SqlParameter(parameterName, SqlDbType.VarBinary) { Value = args[i] }
                    : new SqlParameter(parameterName, args[i] ?? DBNull.Value));
            }
        }

        /// <summary>
        /// Executa uma solicitação ao banco de dados.
        /// </summary>
        /// <param name="sql">Instrução SQL.</param>
        public void Execute(string sql, params object[] args)
        {
            try
            {
                using (var command = new SqlCommand(sql, _connection))
                {
                    // argumentos
                    AddParameters(command, args);

                    command.ExecuteNonQuery();
                }
            }
            catch (Exception ex)
            {
                throw new InvalidOperationException(string.Format("Não foi possível executar solicitação ao banco de dados.\r\n{0}\r\n{1}", sql, ex.Message), ex);
            }
        }

        /// <summary>
        /// Verifica se determinada tabela existe no banco de dados.
        /// </summary>
        /// <param name="table">Nome da tabela.</param>
        /// <returns>True caso exista, False caso não exista.</returns>
        private bool TableExists(string table)
        {
            try
            {
                Execute("SELECT TOP 0 1 FROM " + table);
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Cria coluna na tabela.
        /// </summary>
        /// <param name="table">Tabela</param>
        /// <param name="column">Nome da coluna.</param>
        /// <param name="param">Parâmetros para criar a coluna caso ela não exista.</param>
        private void CreateColumn(string table, string column, string param)
        {
            try
            {
                Execute(string.Format("SELECT TOP 0 {0} FROM {1}", column, table));
            }
            catch (Exception)
            {
                Execute(string.Format("ALTER TABLE {0} ADD {1} {2}", table, column, param));
            }
        }

        /// <summary>
        /// Cria tabela e chaves.
        /// </summary>
        /// <param name="table">Estrutura da tabela.</param>
        private void CreateTable(DatabaseDefinitionStruct table)
        {
            var fields = string.Empty;
            foreach (var field in table.Fields.Keys)
            {
                fields = string.Format("{0}{1} {2} {3}", fields, string.IsNullOrEmpty(fields) ? string.Empty : ",", field, table.Fields[field]);
            }

            Execute(string.Format("CREATE TABLE {0} ({1}{2})", table.Name, fields, table.Keys));
        }

        /// <summary>
        /// Cria as tabelas julgadas necessárias
        /// </summary>
        public void DatabaseMaintenance()
        {
            foreach (var table in DatabaseDefinition.TableList)
            {
                var tablaDef = DatabaseDefinition.Tables[table];

                if (TableExists(tablaDef.Name))
                {
                    // criar colunas caso não existam
                    foreach (var field in tablaDef.Fields.Keys)
                    {
                        CreateColumn(tablaDef.Name, field, tablaDef.Fields[field]);
                    }
                }
                else
                {
                    // criar tabela + chaves
                    CreateTable(tablaDef);
                }
            }
        }

        /// <summary>
        /// Converte um <see cref="SqlDataReader"/> para dicionário para facilitar leitura em UI.
        /// </summary>
        /// <param name="reader">Objeto de consulta.</param>
        /// <param name="close">Fecha o objeto de consulta ao finalizar?</param>
        /// <returns>Retorna lista contendo pares de propriedade:valor</returns>
        public static List<Dictionary<string, string>> ConvertReader(SqlDataReader reader, bool close = true)
        {
            var result = new List<Dictionary<string, string>>();

            while (reader.Read())
            {
                var item = new Dictionary<string, string>();
                for (var index = 0; index < reader.FieldCount; index++)
                {
                    item.Add(reader.GetName(index), reader.GetValue(index).ToString());
                }

                result.Add(item);
            }

            if (close)
            {
                reader.Close();
            }

            return result;
        }

        /// <summary>
        /// Verifica se determinado usuário é administrador.
        /// </summary>
        /// <param name="userCode">Código do usuário.</param>
        /// <returns>Resultado da operação.</returns>
        public bool IsUserAdmin(int userCode)
        {
            var sql = "SELECT cdUsuario FROM GrupoUsuarios_Usuario INNER JOIN GrupoUsuarios ON GrupoUsuarios.cdGrupoUsuarios = GrupoUsuarios_Usuario.cdGrupoUsuarios WHERE inAdministrador = -1 AND cdUsuario = " + userCode;
            using (var reader = ExecuteQuery(sql))
            {
                return reader.Read();
            }
        }

        /// <summary>
        /// Retorna uma lista de categorias e relatórios em formato de dicionário para facilitar a manipulação do procedimento chamador!
        /// </summary>
        /// <param name="name">Nome da pesquisa.</param>
        /// <param name="withBlocked">Inclui na consulta os relatórios que estão com a permissão de acesso bloqueada!</param>
        /// <returns>Lista de dicionários.</returns>
        public List<Dictionary<string, string>> GetReportDictList(bool withBlocked, string name = "")
        {
            // montar sql
            var sql = "SELECT c.idCategoria, c.nmCategoria, r.idRelatorio, r.nmRelatorio FROM {0} c LEFT JOIN {1} r ON (c.idCategoria = r.idCategoria) WHERE (@1 = '' OR r.nmRelatorio LIKE '%' + @1 + '%') ";
            if (!withBlocked)
            {
                sql += " AND NOT EXISTS (SELECT 1 FROM PermissaoNegada WHERE chOpcao = 'RelatorioCustomizado_' + r.idRelatorio AND cdUsuario = " + Util.UserCode + ")";
            }

            sql += " ORDER BY c.nmCategoria, c.idCategoria, r.nmRelatorio, r.idRelatorio";
            sql = string.Format(sql, DatabaseDefinition.Tables["categories"].Name, DatabaseDefinition.Tables["reports"].Name);

            using (var reader = ExecuteQuery(sql, StringUtil.UnEscapeSQL(name) ?? string.Empty))
            {
                var result = ConvertReader(reader);
                foreach (var item in result)
                {
                    item["nmCategoria"] = StringUtil.UnEscapeSQL(item["nmCategoria"]);
                    item["nmRelatorio"] = StringUtil.UnEscapeSQL(item["nmRelatorio"]);
                }

                return result;
            }
        }

        /// <summary>
        /// Exclui um relatório do banco de dados.
        /// </summary>
        /// <param name="id">Identificação do relatório (GUID).</param>
        public void DeleteReport(string id)
        {
            Execute(string.Format("DELETE FROM {0} WHERE idRelatorio = @1", DatabaseDefinition.Tables["reports"].Name), id);
        }

        /// <summary>
        /// Cria um novo relatório no banco de dados.
        /// </summary>
        /// <param name="report">Objeto dono do modelo de relatório.</param>
        public void NewReport(Manager.Report report)
        {
            var sql = string.Format("INSERT INTO {0} (idRelatorio, nmRelatorio, dsRelatorio, xmlRelatorio, dtCriacaoRelatorio, dtAlteracaoRelatorio, idCategoria, nrVersao) VALUES (@2, '{1}', '{2}', @1, '{3}', '{4}', @3, @4)",
                DatabaseDefinition.Tables["reports"].Name,
                StringUtil.EscapeSQL(report.Name),
                StringUtil.EscapeSQL(report.Description),
                report.CreationDate.ToString("s", CultureInfo.InvariantCulture),
                report.ModificationDate.ToString("s", CultureInfo.InvariantCulture));

            // usar argumentos para que possa converter os caracteres do xml:mrt
            Execute(sql, System.Text.Encoding.UTF8.GetBytes(report.GetMrt()), string.Format("{0}", report.Id), report.Category.Id, report.Version);
        }

        /// <summary>
        /// Atualiza um relatório existente no banco de dados.
        /// </summary>
        /// <param name="id">Identificação do relatório (GUID).</param>
        /// <param name="report">Objeto dono do modelo de relatório.</param>
        public void UpdateReport(string id, Manager.Report report)
        {
            var sql = string.Format("UPDATE {0} SET xmlRelatorio = @1, dtAlteracaoRelatorio = '{3}', nmRelatorio = '{1}', idCategoria = @3, dsRelatorio = '{2}', nrVersao = @4 WHERE idRelatorio = @2",
                   DatabaseDefinition.Tables["reports"].Name,
                   StringUtil.EscapeSQL(report.Name),
                   StringUtil.EscapeSQL(report.Description),
                   report.ModificationDate.ToString("s", CultureInfo.InvariantCulture));

            // usar argumentos para que possa converter os caracteres do xml:mrt
            Execute(sql, System.Text.Encoding.UTF8.GetBytes(report.GetMrt()), id, report.Category.Id, report.Version);
        }

        /// <summary>
        /// Obtém um determinado relatório do banco de dados criando um novo objeto de relatório.
        /// </summary>
        /// <param name="id">Identificação do relatório (GUID).</param>
        /// <returns>Objeto instância.</returns>
        public Manager.Report GetReport(string id)
        {
            var sql = string.Format("SELECT r.xmlRelatorio FROM {0} r WHERE r.idRelatorio = @1", DatabaseDefinition.Tables["reports"].Name);
            using (var reader = ExecuteQuery(sql, id))
            {
                if (reader.Read())
                {
                    var xml = (byte[])reader["xmlRelatorio"];
                    return new Manager.Report(System.Text.Encoding.UTF8.GetString(xml));
                }
            }

            return null;
        }

        /// <summary>
        /// Verifica se determinado relatório existe.
        /// </summary>
        /// <param name="id">Identificação do relatório (GUID).</param>
        /// <returns>True caso exista, do contrário False.</returns>
        public bool ExistsReport(string id)
        {
            var sql = string.Format("SELECT TOP 1 1 FROM {0} r WHERE r.idRelatorio = @1", DatabaseDefinition.Tables["reports"].Name);
            using (var reader = ExecuteQuery(sql, id))
            {
                return reader.Read();
            }
        }

        /// <summary>
        /// Altera a categoria de um determinado relatório.
        /// </summary>
        /// <param name="reportId">Identificação do relatório (GUID).</param>
        /// <param name="categoryId">Identificação da categoria</param>
        public void AlterReportCategory(string reportId, string categoryId)
        {
            Execute(string.Format("UPDATE {0} SET idCategoria = @1 WHERE idRelatorio = @2", DatabaseDefinition.Tables["reports"].Name), categoryId, reportId);
        }

        /// <summary>
        /// Retorna o código da categoria com base no nome da mesma!
        /// </summary>
        /// <param name="name">Nome da categoria.</param>
        /// <returns>-1, caso inválido do contrário, o código.</returns>
        public long GetCategoryId(string name)
        {
            var sql = string.Format("SELECT TOP 1 c.idCategoria FROM {0} c WHERE UPPER(c.nmCategoria) = UPPER('{1}')", DatabaseDefinition.Tables["categories"].Name, StringUtil.EscapeSQL(name.Trim()));

            using (var reader = ExecuteQuery(sql))
            {
                if (reader.Read())
                {
                    return Convert.ToInt64(reader.GetValue(0).ToString());
                }

                return -1;
            }
        }

        /// <summary>
        /// Exclui determinada categoria e todos os seus respectivos relatórios!
        /// </summary>
        /// <param name="id">Identificação da categoria.</param>
        public void DeleteCategory(string id)
        {
            Execute(string.Format("DELETE FROM {0} WHERE idCategoria = @1", DatabaseDefinition.Tables["reports"].Name), id);
            Execute(string.Format("DELETE FROM {0} WHERE idCategoria = @1", DatabaseDefinition.Tables["categories"].Name), id);
        }

        /// <summary>
        /// Cria uma nova categoria no banco de dados.
        /// </summary>
        /// <param name="category">Objeto dono da categoria.</param>
        public void NewCategory(Category category)
        {
            var sql = string.Format("INSERT INTO {0} (nmCategoria, dtCriacaoCategoria, dtAlteracaoCategoria) VALUES ('{1}', '{2}', '{2}')",
                DatabaseDefinition.Tables["categories"].Name, StringUtil.EscapeSQL(category.Name), category.CreationDate.ToString("s", CultureInfo.InvariantCulture));

            Execute(sql);
        }

        /// <summary>
        /// Obtém todas as categorias cadastradas no banco de dados!
        /// </summary>
        /// <returns>Lista de dicionários em que cada item é uma <see cref="Dictionary{TKey,TValue}"/> formada de propriedade:valor</returns>
        public List<Dictionary<string, string>> GetCategories()
        {
            var sql = string.Format("SELECT c.idCategoria, c.nmCategoria FROM {0} c ORDER BY c.nmCategoria, c.idCategoria", DatabaseDefinition.Tables["categories"].Name);
            using (var reader = ExecuteQuery(sql))
            {
                var lista = ConvertReader(reader);
                foreach (var dic in lista)
                {
                    dic["nmCategoria"] = StringUtil.UnEscapeSQL(dic["nmCategoria"]);
                }

                return lista;
            }
        }

        /// <summary>
        /// Atualiza o nome de uma determinada categoria de relatórios!
        /// </summary>
        /// <param name="id">Identificação da categoria.</param>
        /// <param name="name">Novo nome da categoria.</param>
        public void UpdateCategory(string id, string name)
        {
            var sql = string.Format("UPDATE {0} SET nmCategoria = '{1}' WHERE idCategoria = @1",
                DatabaseDefinition.Tables["categories"].Name, StringUtil.EscapeSQL(name));
            Execute(sql, id);
        }

        /// <summary>
        /// Verifica se determinado nome de categoria já exista!
        /// </summary>
        /// <param name="name">Nome da categoria a verificar a ocorrência.</param>
        /// <returns>Resultado da operação.</returns>
        public bool ExistsCategory(string name)
        {
            var sql = string.Format("SELECT TOP 1 1 FROM {0} r WHERE r.nmCategoria = '{1}'", DatabaseDefinition.Tables["categories"].Name, StringUtil.EscapeSQL(name));

            using (var reader = ExecuteQuery(sql))
            {
               return reader.Read();
            }
        }
    }
}
