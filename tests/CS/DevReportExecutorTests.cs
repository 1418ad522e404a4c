/*
 * These tests drive the compiled executor only from outside, judging it by its exit code and by
 * the output and error files it leaves. Each test works in a fresh GUID-named temp folder and
 * passes every switch value through Encode before Run starts the process under mono. One test
 * covers a malformed switch and a short argument list. The other builds an XML/XSD data source
 * from a DataSet and a one-page report definition, then checks the text of the exported PDF and
 * that an unsupported format is refused.
 */
using System;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Text;
using Xunit;

namespace Tests.CS
{
    /// <summary>
    /// 027 (suprexec) run as its callers run it: a separate program with switches encoded as 026's
    /// clsRelatorioDesenvolvimento encodes them (each character XOR the XOR of "DevReport", three digits).
    /// </summary>
    public class DevReportExecutorTests
    {
        /// <summary>
        /// The path climbs four folders from the test binaries to the repository root and then
        /// reaches the executor project's Debug output, so that project must be built before these
        /// tests run.
        /// </summary>
        private static readonly string Executor = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory,
            "../../../../027_TorravoDevReportExecutor/src/bin/Debug/Torravo.DevReport.Executor.exe"));

        private static string Encode(string text)
        {
            // The key is the XOR of the character codes of "DevReport", which is 121. Each
            // character becomes key ^ c as three digits. For example, "pdf" gives 112^121=9,
            // 100^121=29 and 102^121=31, that is "009029031". The digits stay three wide only
            // while key ^ c is below 1000, which holds for every Latin-1 character.
            var key = "DevReport".Aggregate(0, (k, c) => k ^ c);
            return string.Concat(text.Select(c => (key ^ c).ToString("000")));
        }

        private static int Run(params string[] args)
        {
            // The executable runs under mono. Each argument is wrapped in double quotes so that a
            // temp path containing spaces stays a single argument.
            var info = new ProcessStartInfo("mono", "\"" + Executor + "\" " + string.Join(" ", args.Select(a => "\"" + a + "\"")))
            {
                UseShellExecute = false
            };
            // MONO_IOMAP=all makes mono map Windows-style paths (backslashes, any letter case)
            // onto the file system.
            info.EnvironmentVariables["MONO_IOMAP"] = "all";
            using (var process = Process.Start(info))
            {
                // The two-minute limit turns a hung executor into a failed assertion instead of a
                // test run that never ends.
                Assert.True(process.WaitForExit(120000), "the executor did not end");
                return process.ExitCode;
            }
        }

        [Fact]
        public void ShortSwitchEndsWithExitCodeOneAndTheErrorFileWhileTwoToFourArgumentsDoNothing()
        {
            var dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "devreport-" + Guid.NewGuid().ToString("N"))).FullName;
            var err = Path.Combine(dir, "erro.txt");
            var pdf = Path.Combine(dir, "saida.pdf");

            // A switch shorter than five characters fails the whole run; /err: was read before it, so the error goes there.
            Assert.Equal(1, Run("/err:" + Encode(err), "/mrt:" + Encode(Path.Combine(dir, "x.mrt")), "/x", "/out:" + Encode(pdf), "/fmt:" + Encode("pdf")));
            // The error file holds the exception's type name, so the failure comes from the switch
            // parsing and not from a missing report file.
            Assert.Contains("ArgumentOutOfRangeException", File.ReadAllText(err));
            // No output is written, even though valid /out: and /fmt: switches follow the bad one.
            Assert.False(File.Exists(pdf));

            // Two to four arguments: nothing is run.
            Assert.Equal(0, Run("/mrt:" + Encode(Path.Combine(dir, "x.mrt")), "/out:" + Encode(pdf), "/fmt:" + Encode("pdf")));
            // Three arguments give exit code 0, yet no output file appears.
            Assert.False(File.Exists(pdf));
        }

        [Fact]
        public void ReportRunExportsItsRowsFromTheXmlConnectionAndRefusesAnUnknownFormat()
        {
            var dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "devreport-" + Guid.NewGuid().ToString("N"))).FullName;
            // The DataSet is named DATA with a table Clientes, matching both the connection name
            // DATA in /cnn: and the report's NameInSource DATA.Clientes. The accented name checks
            // that non-ASCII text survives into the PDF.
            var data = new DataSet("DATA");
            var table = data.Tables.Add("Clientes");
            table.Columns.Add("cdCliente", typeof(int));
            table.Columns.Add("nmCliente", typeof(string));
            table.Rows.Add(1, "Ana Souza");
            table.Rows.Add(2, "João Araújo");
            var xml = Path.Combine(dir, "dados.xml");
            var xsd = Path.Combine(dir, "dados.xsd");
            // The data and its schema go to separate files because the connection string names
            // both, as PathData and PathSchema.
            data.WriteXml(xml);
            data.WriteXmlSchema(xsd);

            var mrt = Path.Combine(dir, "Clientes.mrt");
            // The report definition declares the Clientes data source and the variable
            // TORRAVOTituloRelatorio. Its title band prints the variable, and its data band prints
            // "cdCliente - nmCliente" once per row.
            File.WriteAllText(mrt, @"<?xml version=""1.0"" encoding=""utf-8"" standalone=""yes""?>
<StiSerializer version=""1.02"" type=""Net"" application=""StiReport"">
  <Dictionary type=""Dictionary"">
    <DataSources isList=""true"" count=""1"">
      <Clientes type=""Stimulsoft.Report.Dictionary.StiDataTableSource""><Name>Clientes</Name><NameInSource>DATA.Clientes</NameInSource></Clientes>
    </DataSources>
    <Variables isList=""true"" count=""1""><value>,TORRAVOTituloRelatorio,Título,System.String,,False,False</value></Variables>
  </Dictionary>
  <Pages isList=""true"" count=""1"">
    <Page1 type=""Page"">
      <Components isList=""true"" count=""2"">
        <ReportTitleBand1 type=""ReportTitleBand""><ClientRectangle>0,0,19,1</ClientRectangle>
          <Components isList=""true"" count=""1""><Text1 type=""Text""><ClientRectangle>0,0,19,1</ClientRectangle><Text>{TORRAVOTituloRelatorio}</Text></Text1></Components>
        </ReportTitleBand1>
        <DataBand1 type=""DataBand""><ClientRectangle>0,2,19,0.6</ClientRectangle><DataSourceName>Clientes</DataSourceName>
          <Components isList=""true"" count=""1""><Text2 type=""Text""><ClientRectangle>0,0,19,0.6</ClientRectangle><Text>{Clientes.cdCliente} - {Clientes.nmCliente}</Text></Text2></Components>
        </DataBand1>
      </Components>
    </Page1>
  </Pages>
  <ReportName>Clientes</ReportName>
</StiSerializer>", Encoding.UTF8);

            var pdf = Path.Combine(dir, "saida.pdf");
            var err = Path.Combine(dir, "erro.txt");
            // Each list entry has the form [[§name¬value]]. The whole list, brackets and markers
            // included, is encoded as a single string.
            var variables = Encode("[[§TORRAVOTituloRelatorio¬Relação de Clientes]]");
            var connections = Encode("[[§DATA¬PathData=" + xml + ";PathSchema=" + xsd + "]]");

            // The switches can come in any order, /par: can carry an empty value, and /err: comes
            // last. A successful run exits with 0.
            Assert.Equal(0, Run("/mrt:" + Encode(mrt), "/var:" + variables, "/cnn:" + connections, "/out:" + Encode(pdf), "/fmt:" + Encode("PDF"), "/par:", "/err:" + Encode(err)));
            // The assertions look for the texts as literal PDF strings in the raw bytes. That only
            // works if the exported content streams are uncompressed and the accents take one byte
            // each, as code page 1252 reads them.
            var text = Encoding.GetEncoding(1252).GetString(File.ReadAllBytes(pdf));
            Assert.StartsWith("%PDF-", text);
            Assert.Contains("(Relação de Clientes)", text);
            Assert.Contains("(1 - Ana Souza)", text);
            Assert.Contains("(2 - João Araújo)", text);
            // The error file is only created on failure, so a clean run leaves none.
            Assert.False(File.Exists(err));

            // A format with no exporter: exit code 1, the reason in the error file, no output.
            var doc = Path.Combine(dir, "saida.doc");
            // The same error path is reused here. It does not exist yet, because the previous run
            // succeeded.
            Assert.Equal(1, Run("/mrt:" + Encode(mrt), "/var:" + variables, "/cnn:" + connections, "/out:" + Encode(doc), "/fmt:" + Encode("doc"), "/par:", "/err:" + Encode(err)));
            // The message contains accented characters, so it is read with the system default
            // encoding, the one the executor is expected to write it in.
            Assert.Contains("Extensão não reconhecida.", File.ReadAllText(err, Encoding.Default));
            Assert.False(File.Exists(doc));
        }
    }
}
