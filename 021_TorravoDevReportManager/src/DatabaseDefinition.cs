using System.Collections.Generic;

namespace Torravo.DevReport.Manager
{
    /// <summary>
    /// Define todas as tabelas do banco de dados.
    /// </summary>
    internal static class DatabaseDefinition
    {
        /// <summary>
        /// Lista com os nomes das tabelas, serve para controle da criação, alterações e exclusões!
        /// </summary>
        public static readonly string[] TableList = new[] { "categories", "reports" };

        /// <summary>
        /// Contém as informações de todas as tabelas do banco de dados!
        /// </summary>
        /// <remarks>Se adicionar novos campos a uma determiana tabela nunca remova a definição, o sistema encarrega-se de fazer as criações necessárias e evitar problemas!</remarks>
        public static readonly Dictionary<string, DatabaseDefinitionStruct> Tables = new Dictionary<string, DatabaseDefinitionStruct>
                                                                                      {
                                                                                          {
                                                                                              "reports",
                                                                                              new DatabaseDefinitionStruct
                                                                                              {
                                                                                                  Name = "DevReportRelatorios",
                                                                                                  Fields = new Dictionary<string, string>
                                                                                                           {
                                                                                                               { "idRelatorio", "varchar(40) not null" },
                                                                                                               { "nmRelatorio", "varchar(100) not null" },
                                                                                                               { "dsRelatorio", "varchar(2000) not null" },
                                                                                                               { "xmlRelatorio", "varbinary(max) not null" },
                                                                                                               { "dtCriacaoRelatorio", "datetime not null" },
                                                                                                               { "dtAlteracaoRelatorio", "datetime not null" },
                                                                                                               { "nrVersao", "int" },
                                                                                                               { "nrContrato", "int" },
                                                                                                               { "idCategoria", "bigint not null" }
                                                                                                           },
                                                                                                  Keys = string.Format(", {0}, {1}",
                                                                                                  @"CONSTRAINT [PK_DevReportRelatorios] PRIMARY KEY CLUSTERED ([idRelatorio] ASC) ON [PRIMARY]",
                                                                                                  @"CONSTRAINT [FK_DevReportRelatorios_DevReportCategorias] FOREIGN KEY([idCategoria]) REFERENCES [dbo].[DevReportCategorias] ([idCategoria])")
                                                                                              }
                                                                                          },
                                                                                          {
                                                                                              "categories",
                                                                                              new DatabaseDefinitionStruct
                                                                                              {
                                                                                                  Name = "DevReportCategorias",
                                                                                                  Fields = new Dictionary<string, string>
                                                                                                           {
                                                                                                               { "idCategoria", "bigint IDENTITY(1,1)" },
                                                                                                               { "nmCategoria", "varchar(100) not null" },
                                                                                                               { "dtCriacaoCategoria", "datetime not null" },
                                                                                                               { "dtAlteracaoCategoria", "datetime not null" }
                                                                                                           },
                                                                                                  Keys = @", CONSTRAINT [PK_DevReportCategorias] PRIMARY KEY CLUSTERED ([idCategoria] ASC) ON [PRIMARY]"
                                                                                              }
                                                                                          }
                                                                                      };
    }
}
