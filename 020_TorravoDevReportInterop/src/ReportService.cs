/*
 * Runs report work requested by COM clients: opening the designer, exporting to a file and showing
 * a report. Each method creates a CustomReport and gives it the ReportConfiguration wrapped by the
 * passed ReportConfig. It then does its one task, and the using block disposes the report. Any
 * exception is rethrown as a COMException whose message carries the full exception text, stack
 * trace included, so the COM caller gets an error result.
 */
using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;
using Torravo.DevReport.Manager;
using Torravo.DevReport.Report;
using Stimulsoft.Report;
using Stimulsoft.Report.Export;

namespace Torravo.DevReport.Interop
{
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ProgId("Torravo.DevReport.Interop.ReportService")]
    [Guid("373E67DF-CCDA-4668-9FC5-EA2E2D4F3F19")]
    public class ReportService
    {
        public ReportService()
        { }

        public void ShowReportEditor(ReportConfig config)
        {
            try
            {
                using (var customReport = new CustomReport())
                {
                    customReport.Config = config.Config;
                    customReport.LoadReport();
                    var result = Util.ShowDesigner(customReport.Report, config.PermissionDenied);

                    // The designer's text result is stored back into the config regardless of the
                    // flag in Item1, so the caller can read it afterwards.
                    config.ReportXMLString = result.Item2;

                    // The file is written as UTF-8 text only when the designer's flag is true and
                    // a FileName was set; otherwise the result stays only in ReportXMLString.
                    if (result.Item1 && !string.IsNullOrEmpty(config.FileName))
                        File.WriteAllText(config.FileName, result.Item2, Encoding.UTF8);
                }
            }
            catch (Exception e)
            {
                throw new COMException("Ocorreu um erro ao editar o modelo:\r\n" + e);
            }
        }

        public void ExportReport(ReportConfig reportConfig, string file, string format)
        {
            try
            {
                using (var customReport = new CustomReport())
                {
                    customReport.Config = reportConfig.Config;
                    customReport.Render(false);

                    // Enum names and values come back in matching order, so index i pairs a name
                    // with its enum value.
                    var formatos = Enum.GetNames(typeof (StiExportFormat));
                    var values = Enum.GetValues(typeof (StiExportFormat));

                    // A format of "pdfa" in any letter case becomes the Pdf format with
                    // PdfACompliance on; for example "PDFA" sets isPdfA and is then matched as
                    // "pdf".
                    bool isPdfA = string.Equals(format, "pdfa", StringComparison.OrdinalIgnoreCase);

                    if (isPdfA)
                        format = "pdf";

                    for (int i = 0; i < formatos.Length; i++)
                    {
                        if (string.Equals(formatos[i], format, StringComparison.OrdinalIgnoreCase))
                        {
                            StiExportSettings settings = null;
                            var stiExportFormat = (StiExportFormat) values.GetValue(i);

                            // Only Pdf gets settings; every other matched format is exported with
                            // null settings.
                            if (stiExportFormat == StiExportFormat.Pdf)
                            {
                                settings = new StiPdfExportSettings()
                                {
                                    PdfACompliance = isPdfA
                                };
                            }

                            customReport.Report.ExportDocument(stiExportFormat, file, settings);
                            return;
                        }
                    }

                    // Reached when no enum name matches the format; this exception is caught below
                    // and wrapped like any other.
                    throw new Exception("Extensão não reconhecida.");
                }
            }
            catch (Exception e)
            {
                throw new COMException("Erro ao realizar a exportação:\r\n" + e);
            }
        }

        public void ShowReport(ReportConfig reportConfig)
        {
            try
            {
                using (var customReport = new CustomReport())
                {
                    customReport.Config = reportConfig.Config;
                    customReport.Show(true);
                }
            }
            catch (Exception e)
            {
                throw new COMException("Ocorreu um erro ao gerar o relatório:\r\n" + e);
            }
        }
    }
}
