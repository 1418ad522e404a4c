// Tests of stubs/SqlServer (the SQL Server stand-in) through System.Data.SqlClient only, as the program reaches it.
using System;
using System.Data;
using System.Data.SqlClient;
using Xunit;

namespace Tests.CS
{
    public class SqlServerStubTests
    {
        /// <summary>
        /// Builds the server part of the connection string as host,port. The port comes from
        /// SQLSERVER_STUB_PORT, or 14330 when that variable is unset.
        /// </summary>
        static string Server => "127.0.0.1," + (Environment.GetEnvironmentVariable("SQLSERVER_STUB_PORT") ?? "14330");

        static SqlConnection Open(string database)
        {
            // Pooling=false keeps a closed connection from staying open in a pool. A pooled
            // connection would hold the test database in use when the finally block drops it.
            var c = new SqlConnection("Server=" + Server + ";Database=" + database + ";User ID=sa;Password=x;Pooling=false");
            c.Open();
            return c;
        }

        /// <summary>
        /// Returns the first column of the first row. Pass the optional transaction whenever the
        /// connection has one open, because SqlClient refuses a command on that connection that is
        /// not enlisted in it.
        /// </summary>
        static object Scalar(SqlConnection c, string sql, SqlTransaction tx = null) => new SqlCommand(sql, c, tx).ExecuteScalar();

        [Fact]
        public void CreatesInsertsSelectsRollsBackAndReportsErrors()
        {
            // Makes a fresh database name on each run: T plus the first 12 hex digits of a new
            // GUID, 13 characters in all. Repeated runs do not collide, and the name needs no
            // quoting when it is concatenated into SQL below.
            string db = "T" + Guid.NewGuid().ToString("N").Substring(0, 12);
            // CREATE and DROP run from master, because a database cannot be dropped by a
            // connection that is using it.
            using (var master = Open("master")) new SqlCommand("CREATE DATABASE " + db, master).ExecuteNonQuery();
            try
            {
                using (var c = Open(db))
                {
                    new SqlCommand(
                        "CREATE TABLE [dbo].[Area] (cdArea INT NOT NULL, dsArea VARCHAR(40) NOT NULL, CONSTRAINT PK_Area PRIMARY KEY (cdArea))\n" +
                        "CREATE TABLE Processo (cdProcesso INT IDENTITY(1,1) NOT NULL PRIMARY KEY, cdArea INT NULL, nmParte VARCHAR(60) NULL," +
                        " dtInclusao DATETIME NULL, vlCausa MONEY NULL, inAtivo BIT NOT NULL DEFAULT 1, dsObs TEXT NULL, nrPeso FLOAT NULL)", c).ExecuteNonQuery();
                    // A multi-row VALUES list reports one affected count for the whole statement,
                    // 2 here.
                    Assert.Equal(2, new SqlCommand("INSERT INTO Area (cdArea, dsArea) VALUES (1, 'Fiscal'), (2, 'Civel')", c).ExecuteNonQuery());

                    // Inserts with parameters; the identity numbers the rows.
                    var ins = new SqlCommand("INSERT INTO Processo (cdArea, nmParte, dtInclusao, vlCausa, dsObs, nrPeso) VALUES (@area, @parte, @data, @valor, @obs, @peso); SELECT SCOPE_IDENTITY()", c);
                    // The parameters are declared once and reused. The loop assigns values by
                    // index, so this order must match the VALUES list.
                    ins.Parameters.Add("@area", SqlDbType.Int);
                    ins.Parameters.Add("@parte", SqlDbType.VarChar, 60);
                    ins.Parameters.Add("@data", SqlDbType.DateTime);
                    ins.Parameters.Add("@valor", SqlDbType.Money);
                    ins.Parameters.Add("@obs", SqlDbType.Text);
                    ins.Parameters.Add("@peso", SqlDbType.Float);
                    // The third row leaves cdArea NULL, so the left join later has a row with no
                    // area. The second row leaves the money, text and float columns NULL.
                    object[][] rows =
                    {
                        new object[] { 1, "Maria", new DateTime(2023, 12, 31, 10, 20, 30), 1500.25m, "primeiro", 2.5 },
                        new object[] { 2, "João", new DateTime(2024, 1, 15), DBNull.Value, DBNull.Value, DBNull.Value },
                        new object[] { DBNull.Value, "Zeca", DBNull.Value, 10m, "sem área", 1.0 },
                    };
                    for (int i = 0; i < rows.Length; i++)
                    {
                        // DBNull.Value, not null, sends SQL NULL. A parameter whose Value is null
                        // counts as not supplied.
                        for (int p = 0; p < rows[i].Length; p++) ins.Parameters[p].Value = rows[i][p];
                        // SCOPE_IDENTITY() comes back as a decimal, hence i + 1m. IDENTITY(1,1)
                        // gives 1, 2 and 3 for the three rows.
                        Assert.Equal(i + 1m, ins.ExecuteScalar());
                    }

                    // TOP, ISNULL, string +, CONVERT with a date style, a join and a left join, case-insensitive comparison.
                    using (var r = new SqlCommand(
                        "SELECT TOP 2 p.cdProcesso, p.nmParte + ' / ' + ISNULL(a.dsArea, '(sem área)') AS parte, CONVERT(VARCHAR(10), p.dtInclusao, 103) AS data," +
                        " ISNULL(p.vlCausa, 0) AS valor, p.dtInclusao, p.inAtivo, p.dsObs, p.nrPeso" +
                        " FROM Processo p LEFT JOIN Area a ON a.cdArea = p.cdArea WHERE p.nmParte <> 'ZECA' ORDER BY p.dtInclusao DESC", c).ExecuteReader())
                    {
                        // Trace: the filter drops Zeca because the comparison ignores case. TOP 2
                        // keeps the two other rows ordered by inclusion date, latest first, so
                        // João (2) comes before Maria.
                        Assert.True(r.Read());
                        Assert.Equal(2, r.GetInt32(0));
                        Assert.Equal("João / Civel", r.GetString(1));
                        // Style 103 formats the date as dd/mm/yyyy.
                        Assert.Equal("15/01/2024", r.GetString(2));
                        // ISNULL turns João's NULL vlCausa into 0, while the raw dsObs column at
                        // ordinal 6 stays NULL.
                        Assert.Equal(0m, r.GetDecimal(3));
                        Assert.Equal(new DateTime(2024, 1, 15), r.GetDateTime(4));
                        Assert.True(r.GetBoolean(5));
                        Assert.True(r.IsDBNull(6));
                        Assert.True(r.Read());
                        Assert.Equal("Maria / Fiscal", r.GetString(1));
                        Assert.Equal(1500.25m, r.GetDecimal(3));
                        Assert.Equal("primeiro", r.GetString(6));
                        // FLOAT is reported to the reader as double.
                        Assert.Equal(typeof(double), r.GetFieldType(7));
                        Assert.False(r.Read());
                    }
                    // 'fiscal' matches 'Fiscal' only because the comparison ignores case. Only
                    // Maria's row has both that area and an inclusion date before the literal.
                    Assert.Equal(1, Scalar(c, "SELECT COUNT(*) FROM Processo p INNER JOIN Area a ON a.cdArea = p.cdArea WHERE a.dsArea = 'fiscal' AND p.dtInclusao < '01/01/2024'"));
                    // The literal converts only if it is read month first, and the PM suffix turns
                    // hour 3 into 15.
                    Assert.Equal(new DateTime(2026, 12, 14, 15, 6, 12), Scalar(c, "SELECT CONVERT(DATETIME, '12/14/2026 3:06:12 PM')"));

                    // An update in a transaction that is rolled back leaves the rows as they were.
                    using (var tx = c.BeginTransaction())
                    {
                        // All three rows are updated, including the one whose vlCausa was NULL,
                        // because ISNULL turns NULL into 0 before adding 100.
                        Assert.Equal(3, new SqlCommand("UPDATE Processo SET vlCausa = ISNULL(vlCausa, 0) + 100, nmParte = UPPER(nmParte)", c, tx).ExecuteNonQuery());
                        // The change is visible inside the transaction on the same connection,
                        // which is why tx is passed to the read.
                        Assert.Equal("MARIA", Scalar(c, "SELECT nmParte FROM Processo WHERE cdProcesso = 1", tx));
                        tx.Rollback();
                    }
                    // After Rollback, the name of row 1 and the NULL vlCausa of row 2 are back as
                    // inserted.
                    Assert.Equal("Maria", Scalar(c, "SELECT nmParte FROM Processo WHERE cdProcesso = 1"));
                    Assert.Equal(DBNull.Value, Scalar(c, "SELECT vlCausa FROM Processo WHERE cdProcesso = 2"));

                    // The DAO layer's path: DataAdapter + CommandBuilder write an added and an edited row.
                    var da = new SqlDataAdapter("SELECT * FROM Processo", c);
                    // The builder is created only for its side effect. It attaches to the adapter
                    // and generates the INSERT and UPDATE commands that Update uses, which needs
                    // the table's primary key.
                    new SqlCommandBuilder(da);
                    var table = new DataTable();
                    da.Fill(table);
                    // The later assertion reads this edit back as cdProcesso 1, so this relies on
                    // Fill returning the rows in insertion order.
                    table.Rows[0]["nmParte"] = "Maria Silva";
                    var added = table.NewRow();
                    added["nmParte"] = "Nova";
                    // inAtivo is NOT NULL. An unset column in the new row would be sent as NULL by
                    // the generated INSERT rather than left to the column default.
                    added["inAtivo"] = false;
                    table.Rows.Add(added);
                    // One modified row plus one added row gives 2. The added row takes identity 4,
                    // after the three inserted earlier.
                    Assert.Equal(2, da.Update(table));
                    Assert.Equal("Maria Silva", Scalar(c, "SELECT nmParte FROM Processo WHERE cdProcesso = 1"));
                    Assert.Equal(false, Scalar(c, "SELECT inAtivo FROM Processo WHERE cdProcesso = 4"));

                    // CONVERT to DATE drops the time; TRY_CONVERT gives NULL where CONVERT fails.
                    Assert.Equal(new DateTime(2023, 12, 31), Scalar(c, "SELECT CONVERT(DATE, dtInclusao) FROM Processo WHERE cdProcesso = 1"));
                    // The text is not a date in style 103. CONVERT would fail here, and
                    // TRY_CONVERT gives NULL instead.
                    Assert.Equal(DBNull.Value, Scalar(c, "SELECT TRY_CONVERT(DATETIME, 'xx/yy/zzzz', 103)"));

                    // An xml column: CROSS APPLY nodes() gives a row per node, value() reads XPath as the CDA queries do; the declaration is not kept.
                    new SqlCommand("CREATE TABLE Cda (id INT NOT NULL, xml XML NOT NULL, bin VARBINARY(MAX) NULL)", c).ExecuteNonQuery();
                    // The document has two Versao elements. Versao[last()] picks only the second,
                    // with its two L entries, so Velho never appears in the results.
                    new SqlCommand("INSERT INTO Cda (id, xml) VALUES (1, '<?xml version=\"1.0\" encoding=\"utf-16\"?><CDAe><Versao><Nome>Velho</Nome></Versao>" +
                        "<Versao><Nome>Ana</Nome><L><Ano>2020</Ano><V>1.234,50</V></L><L><Ano>2021</Ano><V>10,00</V></L></Versao></CDAe>')", c).ExecuteNonQuery();
                    // Trace of V for the first row: '1.234,50' loses its dot and becomes
                    // '1234,50'. The comma then becomes a decimal point, '1234.50', which is cast
                    // to 1234.5.
                    using (var r = new SqlCommand(
                        "SELECT x.l.value('Ano[1]', 'smallint') AS ano, CAST(REPLACE(REPLACE(x.l.value('(V)[1]', 'nvarchar(15)'), '.', ''), ',', '.') AS FLOAT) AS v," +
                        " d.xml.value('(/CDAe/Versao[last()]/Nome)[1]', 'varchar(max)') AS nome FROM Cda d CROSS APPLY d.xml.nodes('/CDAe/Versao[last()]/L') AS x(l) ORDER BY 1", c).ExecuteReader())
                    {
                        Assert.True(r.Read());
                        Assert.Equal((short)2020, r.GetInt16(0));
                        Assert.Equal(1234.5, r.GetDouble(1));
                        Assert.Equal("Ana", r.GetString(2));
                        Assert.True(r.Read());
                        Assert.Equal(10.0, r.GetDouble(1));
                        Assert.False(r.Read());
                    }
                    // XPath sum still works after converting through NVARCHAR and back to XML.
                    // Only the second Versao has L entries, so the years give 2020 + 2021 = 4041.
                    Assert.Equal(4041.0, Scalar(c, "SELECT CAST(CAST(xml AS NVARCHAR(MAX)) AS XML).value('sum(/CDAe/Versao/L/Ano)', 'float') FROM Cda"));
                    Assert.StartsWith("<CDAe>", (string)Scalar(c, "SELECT CAST(xml AS NVARCHAR(MAX)) FROM Cda"));
                    using (var r = new SqlCommand("SELECT TOP 0 bin FROM Cda", c).ExecuteReader()) // varbinary(max) goes as image, with its table's name
                        Assert.Equal(typeof(byte[]), r.GetFieldType(0));

                    // 026's login: the product version and the compatibility level it sets; DISTINCT(hostname) keeps the column's name.
                    using (var r = new SqlCommand("SELECT CONVERT(VARCHAR(20), SERVERPROPERTY('productversion')) Versao, COMPATIBILITY_LEVEL Nivel FROM sys.databases WHERE name = '" + db + "'", c).ExecuteReader())
                    {
                        Assert.True(r.Read());
                        Assert.StartsWith("11.", r.GetString(0));
                        // COMPATIBILITY_LEVEL is a tinyint, read with GetByte; the new database
                        // reports 110.
                        Assert.Equal((byte)110, r.GetByte(1));
                    }
                    // Concatenating the name into the SQL is possible because it holds only
                    // letters and hex digits.
                    new SqlCommand("ALTER DATABASE " + db + " SET COMPATIBILITY_LEVEL = 100", c).ExecuteNonQuery();
                    // Scalar boxes the tinyint as a byte, so the expected value is cast to byte
                    // for Assert.Equal to match.
                    Assert.Equal((byte)100, Scalar(c, "SELECT COMPATIBILITY_LEVEL FROM sys.databases WHERE name = '" + db + "'"));
                    // The parentheses only wrap the column expression, so the result column keeps
                    // the name hostname without an alias.
                    using (var r = new SqlCommand("SELECT DISTINCT(hostname) FROM master.dbo.sysprocesses WHERE spid = @@spid", c).ExecuteReader())
                        Assert.Equal("hostname", r.GetName(0));

                    // Errors come back as SqlException with SQL Server's numbers.
                    var bad = Assert.Throws<SqlException>(() => new SqlCommand("SELECT * FROM Inexistente", c).ExecuteReader());
                    // 208 is SQL Server's error number for an invalid object name.
                    Assert.Equal(208, bad.Number);
                    Assert.Contains("Inexistente", bad.Message);
                    // 515 is inserting NULL into a NOT NULL column, here dsArea, which has no
                    // default. 2627 is a primary key violation on the cdArea 1 that already
                    // exists.
                    Assert.Equal(515, Assert.Throws<SqlException>(() => new SqlCommand("INSERT INTO Area (cdArea) VALUES (3)", c).ExecuteNonQuery()).Number);
                    Assert.Equal(2627, Assert.Throws<SqlException>(() => new SqlCommand("INSERT INTO Area (cdArea, dsArea) VALUES (1, 'x')", c).ExecuteNonQuery()).Number);
                }
            }
            finally
            {
                // Runs on a new master connection after the test connection is disposed, whether
                // or not an assertion failed.
                using (var master = Open("master")) new SqlCommand("DROP DATABASE " + db, master).ExecuteNonQuery();
            }
        }
    }
}
