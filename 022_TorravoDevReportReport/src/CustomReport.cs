/*
 * Loads a Stimulsoft report from a file path or from raw XML bytes taken from a
 * ReportConfiguration, points its named databases at the configured connections, injects
 * variables, a fixed dsWhere filter and an optional footer text, compiles it when needed and
 * renders it. Show renders the report and opens a modal preview window. When the parameter string
 * holds a connection tag, Show also adds a toolbar button that exports the rendered document to a
 * temporary PDF and sends it through an Integrador service call. Config must be set before any of
 * this runs. The StiReport is owned by this object and released in Dispose.
 */
namespace Torravo.DevReport.Report
{
    using System;
    using Stimulsoft.Report;
    using Stimulsoft.Report.Components;
    using Stimulsoft.Base.Drawing;
    using Stimulsoft.Report.Viewer;
    using System.IO;
    using System.Drawing;
    using Stimulsoft.Controls.Win.DotNetBar;
    using System.Windows.Forms;
    using Stimulsoft.Report.Dictionary;
    using System.Linq;
    using System.Threading;
    using System.Text;
    using Integrador;
    using System.Text.RegularExpressions;
    using Stimulsoft.Report.Render;

    public partial class CustomReport : IDisposable
    {
        /// <summary>
        /// Must be assigned before Show, Render or LoadReport, which read FileName, ReportXML,
        /// Parameters, Variables and Connections from it without a null check.
        /// </summary>
        public ReportConfiguration Config { get; set; }
        public StiReport Report { get; private set; }
        /// <summary>
        /// Text placed in the first page's footer; SetFooterMark overwrites it when the report
        /// defines the footer variable.
        /// </summary>
        public string FooterMark { get; set; }

        public CustomReport()
        {
            Report = new StiReport();
            // The embedded pt_BR string is loaded as UTF-8 through the static StiConfig each time
            // an instance is built.
            using (var ms = new MemoryStream(Encoding.UTF8.GetBytes(Properties.Resources.pt_BR)))
                StiConfig.LoadLocalization(ms);
        }

        public void Show(bool showProgress)
        {
            // These viewer options are static settings, so hiding the open, new-page, delete-page
            // and design buttons here also affects viewers opened later.
            StiOptions.Viewer.Windows.ShowOpenButton = false;
            StiOptions.Viewer.Windows.ShowPageNewButton = false;
            StiOptions.Viewer.Windows.ShowPageDeleteButton = false;
            StiOptions.Viewer.Windows.ShowPageDesignButton = false;
            // Rendering comes before the title lookup because Render is what loads the report, so
            // the dictionary variables only exist after it.
            this.Render(showProgress);

            // Localiza o título do relatório no dicionário de variáveis para utilizar como título da janela, caso a localização falhe, o título
            // será apenas o nome do arquivo sem a extenção
            var titulo = ((StiExpression)Report.Dictionary.Variables[Variable.TORRAVOTituloRelatorio])?.Value;

            // Example: title "Vendas" and report file "C:\r\Mensal.mrt" give the window text
            // "Vendas - Mensal"; with no title the text is just "Mensal".
            var preview = new StiPreviewForm(Report)
            {
                Text = (!String.IsNullOrEmpty(titulo) ? titulo + " - " : "") + Path.GetFileNameWithoutExtension(Report.ReportFile)
            };

            // Ordinal, case-sensitive test for the "<CONEXAO_TB:" tag. Without it the publish
            // button is not added; PublicarTB_Click also needs a PUBLICA_TB tag earlier in the
            // same string.
            if (Config.Parameters.IndexOf("<CONEXAO_TB:", StringComparison.Ordinal) > -1)
            {
                var btn = new ButtonItem()
                {
                    ButtonStyle = eButtonStyle.ImageAndText,
                    Text = "Publicar no TB",
                    Image = Properties.Resources.PublicaTB,
                    Visible = true
                };

                btn.Click += new EventHandler(this.PublicarTB_Click);
                // Inserted at toolbar index 3, so it sits among the existing buttons and not at
                // the end.
                preview.ViewerControl.ToolBar.Items.Add(btn, 3);
            }

            preview.ShowDialog();
            // ShowDialog blocks until the window closes; the form is disposed explicitly because a
            // modal form is not disposed when it closes.
            preview.Dispose();
        }

        private void PublicarTB_Click(object sender, EventArgs e)
        {
            try
            {
                // Group 1 is the text after "PUBLICA_TB|" up to the next '>', and group 2 is the
                // text after "CONEXAO_TB:" up to '>'. For example,
                // "<PUBLICA_TB|P1><CONEXAO_TB:srv>" yields "P1" and "srv". Both tags must be on
                // one line, with PUBLICA_TB first.
                var regexName = Regex.Match(Config.Parameters, "<PUBLICA_TB\\|([^>]*)>.*<CONEXAO_TB:([^>]*)>");

                if (!regexName.Success)
                    throw new ArgumentException("Parameters");

                string procedimentoExterno = regexName.Groups[1].Value;
                string conexaoTB = regexName.Groups[2].Value;

                // The temporary PDF is deleted when this block exits, after the send has finished
                // or failed.
                using (var tempPdf = PdfTemporario.Novo(Config.FileName))
                {
                    Report.ExportDocument(StiExportFormat.Pdf, tempPdf.Caminho);

                    // The four Integrador objects are disposed in reverse order of creation when
                    // the block exits.
                    using (var servidor = new Servidor())
                    using (var dadosEnvio = servidor.CriarContainer())
                    using (var dadosRetorno = servidor.CriarContainer())
                    using (var app = servidor.CriarServico("TB", conexaoTB))
                    {
                        dadosEnvio["Operacao"].AsString = "PublicaDocumento";
                        dadosEnvio["Parametros"].AsString = procedimentoExterno;
                        // The service receives the PDF's path, not its bytes, so the file must
                        // still exist while Executar runs.
                        dadosEnvio["Arquivo"].AsString = tempPdf.Caminho;
                        dadosEnvio["Tipo"].AsString = "PDF";

                        // A false return means failure; the message falls back to a default text
                        // when the service left "Erro" empty.
                        if (!app.Executar("TBComandos", dadosEnvio, dadosRetorno))
                        {
                            var erro = dadosRetorno["Erro"].AsString;

                            if (string.IsNullOrEmpty(erro))
                            {
                                erro = "Problema na execução do comando.";
                            }

                            this.ShowErrorMessage("Não foi possível publicar o documento no TORRAVO TB.\r\n" + erro);
                        }
                        else
                        {
                            this.ShowInfoMessage("Publicação do documento no TORRAVO TB efetuada com sucesso.");
                        }
                    }
                }

            }
            catch (Exception ex)
            {
                // Exception details are written only when this file already exists, so creating
                // the file turns logging on. Each failure overwrites the previous text.
                if (File.Exists(@"c:\temp\erro_gerador.txt"))
                {
                    File.WriteAllText(@"c:\temp\erro_gerador.txt", ex.ToString());
                }
                this.ShowErrorMessage("Não foi possível publicar o documento no TORRAVO TB.\r\nVerifique se o componente está devidamente configurado neste equipamento.");
            }
        }

        private void ShowErrorMessage(String msg)
        {
            MessageBox.Show(msg, "Mensagem de advertência", MessageBoxButtons.OK, MessageBoxIcon.Warning);
        }

        private void ShowInfoMessage(String msg)
        {
            MessageBox.Show(msg, "Mensagem informativa", MessageBoxButtons.OK, MessageBoxIcon.Information);
        }

        /// <summary>
        /// Order matters: load, variables, footer, filter, data sources, optional compile, optional
        /// progress window, then render. Report.Render(false) skips Stimulsoft's own progress
        /// display, because ShowLoadingScreen supplies one.
        /// </summary>
        public void Render(bool showProgress)
        {
            LoadReport();
            // Variables are set before SetFooterMark because that method reads the footer
            // variable, which the configuration may have supplied.
            SetVariables();
            SetFooterMark();
            // dsWhere always ends up as "1=1", replacing any value stored in the report;
            // ReportConfiguration.SetVariable refuses that key.
            SetFilters();
            SetDataSources();

            // Compilation happens only when the report asks for it; a failure propagates out of
            // Render.
            if (Report.NeedsCompiling)
                Compile();

            // The loading window hooks render events before Render starts, so it can follow the
            // progress; ShowLoadingScreen blocks until that window is shown.
            if (showProgress)
                ShowLoadingScreen();

            Report.Render(false);
        }

        public void LoadReport()
        {
            // FileName takes precedence; the ReportXML bytes are used only when FileName is null
            // or empty.
            if (!String.IsNullOrEmpty(Config.FileName))
                Report.Load(Config.FileName);
            else
                Report.Load(Config.ReportXML);

            // Runs after Load because loading replaces the whole dictionary, including its
            // databases.
            SetDatabases();
        }
        
        /// <summary>
        /// For each configured connection, a dictionary database with the same case-sensitive name
        /// is replaced by a new SQL Server or XML database. A connection with no match in the
        /// report is still added. Each one is then marked DenyEdit in the dictionary restrictions.
        /// </summary>
        private void SetDatabases()
        {
            foreach (CustomConnection cnn in Config.Connections)
            {
                StiDatabase _db = Report.Dictionary.Databases.Items.FirstOrDefault(d => d.Name == cnn.Name);

                if (_db != null)
                {
                    Report.Dictionary.Databases.Remove(_db);
                    _db = null;
                }

                switch (cnn.ConnectionType)
                {
                    case ConnectionType.SqlServer:
                        _db = new StiSqlDatabase(cnn.Name, cnn.ConnectionString);
                        break;
                    case ConnectionType.XmlDataSet:
                        // The XML database takes its schema path and data path from the
                        // connection's "PathSchema" and "PathData" entries.
                        _db = new StiXmlDatabase(cnn.Name, cnn["PathSchema"], cnn["PathData"]);
                        break;
                }

                Report.Dictionary.Databases.Add(_db);
                Report.Dictionary.Restrictions.Add(_db.Name, StiDataType.Database, StiRestrictionTypes.DenyEdit);
            }
        }

        private void SetFilters()
        {
            AddVariable(Variable.DsWhere, "1=1");
        }

        private void SetVariables()
        {
            foreach (Variable v in Config.Variables)
                AddVariable(v.Key, v.Value);
        }

        /// <summary>
        /// Adiciona individualmente uma variável ao relatório Stimulsoft.
        /// Caso já exista uma, ela será substituída.
        /// </summary>
        private void AddVariable(string key, object value)
        {
            // An existing variable is updated and re-added, so it keeps its type and other
            // settings. When its type is String the value becomes text, so 42 becomes "42".
            // RequestFromUser is switched off so the viewer does not prompt for it.
            StiVariable _variable = Report.Dictionary.Variables[key];

            if (_variable != null)
            {
                if (_variable.Type.Name == "String") value = value.ToString();
                Report.Dictionary.Variables.Remove(key);
                _variable.ValueObject = value;
                _variable.RequestFromUser = false;

                // Só assume se for do tipo "StiDialogInfo"
                if (value.GetType().Name == "StiDialogInfo")
                    _variable.DialogInfo = (StiDialogInfo)value;
            }

            // An unknown key gets a new variable built from the key and the value.
            Report.Dictionary.Variables.Add(_variable ?? new StiVariable(key, value));
        }

        /// <summary>
        /// A TORRAVORodape variable in the report overrides any FooterMark set by the caller. Only
        /// the first page gets the mark.
        /// </summary>
        public void SetFooterMark()
        {
            var rodape = Report.Dictionary.Variables[Variable.TORRAVORodape];

            if (rodape != null)
                FooterMark = ((StiExpression)rodape).Value;

            if (!String.IsNullOrEmpty(FooterMark) && Report.Pages.Count > 0)
            {
                StiPage page = Report.Pages[0];
                // An existing footer band is reused only if it is enabled and at least 0.4 tall.
                // Otherwise a new band 0.4 tall is created across the page bottom; for a page
                // height of 29.7 it starts at 29.3.
                StiPageFooterBand pageFooter = page.Components.Cast<StiComponent>().FirstOrDefault(x => x is StiPageFooterBand &&
                    x.Enabled && x.Height >= 0.4f) as StiPageFooterBand;

                if (pageFooter == null)
                {
                    pageFooter = new StiPageFooterBand(new RectangleD(0f, page.Height - 0.4f, page.Width, 0.4f))
                    {
                        Name = "PageFooterBandTORRAVOMark1",
                        Border = new StiBorder(StiBorderSides.None, Color.Black, 1, StiPenStyle.None),
                        Brush = new StiSolidBrush(Color.Transparent),
                        Page = page,
                        Parent = page
                    };

                    page.Components.Add(pageFooter);
                }

                // The mark gets black text on a silver footer and silver text on any other footer.
                var pageFooterBrush = pageFooter.Brush as StiSolidBrush ?? new StiSolidBrush();

                // The text fills the bottom 0.4 of the band across its full width. Its Expression
                // type lets FooterMark hold report expressions.
                var text = new StiText()
                {
                    Name = "TextTORRAVOMark1",
                    Border = new StiBorder(StiBorderSides.None, Color.Black, 1, StiPenStyle.None),
                    Brush = new StiSolidBrush(Color.Transparent),
                    ClientRectangle = new RectangleD(0f, pageFooter.Height - 0.4f, pageFooter.Width, 0.4f),
                    Font = new Font("Arial", 8),
                    Margins = new StiMargins(0, 0, 0, 0),
                    TextBrush = new StiSolidBrush((pageFooterBrush.Color == Color.Silver) ? Color.Black : Color.Silver),
                    TextOptions = new StiTextOptions(false, false, false, 0, System.Drawing.Text.HotkeyPrefix.None, StringTrimming.None),
                    Type = StiSystemTextType.Expression,
                    Page = page,
                    Parent = pageFooter
                };

                text.Text.Value = FooterMark;
                pageFooter.Components.Add(text);
            }
        }
        
        /// <summary>
        /// Compile errors are always rethrown. With a debugger attached, the generated source is
        /// first saved as StiReportTemp.cs in the temp folder and opened, so the error can be
        /// found.
        /// </summary>
        private void Compile()
        {
            try
            {
                Report.Compile();
            }
            catch
            {
                if (System.Diagnostics.Debugger.IsAttached)
                {
                    //Gera um arquivo .cs com o erro na pasta temporária
                    string reportTempFile = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "StiReportTemp.cs");
                    Report.SaveReportSourceCode(reportTempFile);
                    System.Diagnostics.Process.Start(reportTempFile);
                }

                throw;
            }
        }
        
        /// <summary>
        /// Runs the loading window on its own thread with its own modal loop, so it stays
        /// responsive while the calling thread renders. The AutoResetEvent holds the caller until
        /// the window is shown and subscribed to render events; without it, rendering could start
        /// before the window listens.
        /// </summary>
        private void ShowLoadingScreen()
        {
            var notifier = new AutoResetEvent(false);

            new Thread(() =>
            {
                var ls = new LoadingScreen(Report) { TopMost = true };

                ls.Shown += (s, e) =>
                {
                    ls.SetRenderEvents();
                    notifier.Set();
                };

                ls.ShowDialog();

            }).Start();

            notifier.WaitOne();
        }

        /// <summary>
        /// Only the StiReport is disposed here.
        /// </summary>
        public void Dispose()
        {
            Report.Dispose();
        }

        /// <summary>
        /// Creates an empty, timestamped PDF in the temp folder and deletes it on Dispose. For
        /// example, base "C:\rel\Mensal.mrt" gives "Mensal_" followed by a 14-digit timestamp and
        /// ".pdf".
        /// </summary>
        class PdfTemporario : IDisposable
        {
            public String Caminho { get; private set; }

            private PdfTemporario(String caminho)
            {
                this.Caminho = caminho;
            }

            public static PdfTemporario Novo(String nomeBase)
            {
                var dir = Path.GetTempPath();
                var nomeBasePdf = Path.GetFileNameWithoutExtension(nomeBase) + "_" + DateTime.Now.ToString("yyyyMMddhhmmss") + ".pdf";
                var caminhoPdf = Path.Combine(dir, nomeBasePdf);

                // The empty file is created up front so the path exists before export, and its
                // stream is closed at once so the exporter can write to it.
                File.Create(caminhoPdf).Dispose();

                return new PdfTemporario(caminhoPdf);
            }

            public void Dispose()
            {
                File.Delete(this.Caminho);
            }
        }
    }
}
