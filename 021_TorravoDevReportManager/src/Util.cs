/*
 * Holds process-wide static state for the report manager and the Stimulsoft designer setup. The
 * static constructor runs once, before the first use of any member. It loads the engine
 * configuration and turns off the designer's file, save, code and preview features. It also loads
 * Portuguese localization and sets the pt-BR culture. Configure then fills in the user and system
 * identity. ShowDesigner opens the designer modally and reports whether the user chose to keep
 * changes, along with the resulting XML.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using Stimulsoft.Report;
using Stimulsoft.Report.Design;

namespace Torravo.DevReport.Manager
{
    public static class Util
    {
        /// <summary>
        /// Designer options must be set before any designer is created, which holding them in the
        /// static constructor ensures.
        /// </summary>
        [SuppressMessage("Microsoft.Maintainability", "CA1506:AvoidExcessiveClassCoupling", Justification = "Excecao")]
        static Util()
        {
            #region License

            StiConfig.Load();

            StiOptions.Designer.AllowSaveStandaloneReport = false;
            StiOptions.Designer.AllowSaveToSourceCode = false;
            StiOptions.Designer.AllowSaveToAssembly = false;
            StiOptions.Designer.AllowSaveToSourceCodeForSilverlight = false;
            StiOptions.Designer.AllowSaveSourceCodeForInheritedReports = false;
            StiOptions.Designer.AllowUseWinControl = false;
            // Saving happens without the designer's own prompt; ShowDesigner asks its own question
            // on close instead.
            StiOptions.Designer.DontAskSaveReport = true;
            StiOptions.Designer.SaveReportWhenDontAskSaveReport = true;
            StiOptions.Designer.CodeTabVisible = false;
            StiOptions.Designer.WinRTPreviewReportVisible = false;
            StiOptions.Designer.WebPreviewReportVisible = false;
            StiOptions.Designer.SLPreviewReportVisible = false;
            StiOptions.Designer.HtmlPreviewReportVisible = false;

            StiOptions.Designer.Toolbars.StandardToolbar.ShowFormNew = false;
            StiOptions.Designer.Toolbars.StandardToolbar.ShowReportOpen = false;
            StiOptions.Designer.Toolbars.StandardToolbar.ShowReportNew = false;
            StiOptions.Designer.Toolbars.StandardToolbar.ShowReportSave = false;

            StiOptions.Designer.Toolbars.ToolsToolbar.ShowConfigurator = false;
            StiOptions.Designer.Toolbars.ToolsToolbar.ShowPagesManager = false;
            
            StiOptions.Designer.MainMenu.ShowFile = false;
            StiOptions.Designer.MainMenu.ShowFileReportNew = false;
            StiOptions.Designer.MainMenu.ShowFileReportOpen = false;
            StiOptions.Designer.MainMenu.ShowFileReportOpenFromGoogleDocs = false;
            StiOptions.Designer.MainMenu.ShowFileReportSaveAs = false;
            StiOptions.Designer.MainMenu.ShowFileReportSave = false;
            StiOptions.Designer.MainMenu.ShowFileReportSaveAsToGoogleDocs = false;
            StiOptions.Designer.MainMenu.ShowFileReportSetup = false;
            StiOptions.Designer.MainMenu.ShowFileFormNew = false;
            StiOptions.Designer.MainMenu.ShowHelp = false;
            StiOptions.Designer.MainMenu.ShowToolsServicesConfigurator = false;
            StiOptions.Designer.MainMenu.ShowToolsPagesManager = false;

            StiOptions.Viewer.Windows.ShowParametersButton = false;
            StiOptions.Viewer.Windows.ShowBookmarksPanel = false;

            // The localization resource is a string, so it is turned into UTF-8 bytes in a stream
            // for LoadLocalization.
            using (var stream = new MemoryStream(Encoding.UTF8.GetBytes(Properties.Resources.pt_BR)))
            {
                StiConfig.LoadLocalization(stream);
            }
            
            #endregion

            #region Other
            SystemCulture = new CultureInfo("pt-BR");
            // Only the thread that triggers this static constructor gets the pt-BR culture; other
            // threads keep their own.
            Thread.CurrentThread.CurrentCulture = SystemCulture;
            Thread.CurrentThread.CurrentUICulture = SystemCulture;

            SystemVariables = new Dictionary<string, string>();

            TempPath = Path.GetTempPath();

            // Three control characters that the platform rejects in file names are removed from
            // the set, so NotFilenameCharValid accepts them.
            InvalidFileNameChars = Path.GetInvalidFileNameChars().Except(new[] { '\b', '\x03', '\x16' }).ToArray();
            #endregion
        }

        public static readonly CultureInfo SystemCulture;
        public static bool IsUserAdmin { get; set; }
        public static int UserCode { get; set; }
        public static bool IsClient { get; set; }
        public static Icon SystemIcon { get; set; }
        public static string TempPath { get; set; }
        public static string SystemName { get; set; }
        public static string SerialNumber { get; set; }
        public static Dictionary<string, string> SystemVariables { get; set; }
        
        public static void SetIcon(Form frm)
        {
            frm.Icon = Properties.Resources.icon32;
        }

        public static void Configure(string system, bool isClient, int userCode, string serialNumber)
        {
            // ToUpper uses the current culture (pt-BR once the static constructor has run); a null
            // system throws here.
            SystemName = system.ToUpper();
            IsClient = isClient;
            UserCode = userCode;
            SerialNumber = serialNumber;
        }

        public static string NewGuid()
        {
            return Guid.NewGuid().ToString();
        }

        private static readonly char[] InvalidFileNameChars;

        /// <summary>
        /// Returns true when the character is not allowed, despite reading like a validity check.
        /// </summary>
        public static bool NotFilenameCharValid(char k)
        {
            return InvalidFileNameChars.Contains(k);
        }

        public static bool NotFilenameCharValid(string value)
        {
            // True if any character is disallowed; an empty string gives false.
            return value.Any(NotFilenameCharValid);
        }
        
        public static Tuple<bool, string> ShowDesigner(StiReport report
            , bool permissionDenied)
        {
            return ShowDesigner(report, null, permissionDenied);
        }
        
        public static Tuple<bool, string> ShowDesigner(StiReport report
            , Form parent
            , bool permissionDenied)
        {
            var cancel = false;
            // Snapshot taken before editing, so the original XML is returned if the user discards
            // changes or never saves.
            var xml = report.SaveToString();

            using (var designer = new StiDesigner(report))
            {
                // Yes saves unless permission is denied, in which case a warning is shown and the
                // designer stays open. Cancel also keeps it open. Any other answer closes it and
                // marks the result as discarded.
                designer.FormClosing += (s, e) =>
                {
                    var questionResult = MessageBoxUtil.QuestionWithCancel("Deseja salvar as alterações feitas no relatório?", 1);
                    if (questionResult == MessageBoxUtil.ReturnType.Yes)
                    {
                        if (permissionDenied)
                        {
                            MessageBoxUtil.Warning("Gravação não permitida para este usuário.");
                            e.Cancel = true;
                            return;
                        }

                        // Reads from the designer's report instead of the captured variable, so
                        // edits made in the designer are what get saved.
                        xml = ((StiDesigner)s).Report.SaveToString();
                    }
                    else if (questionResult == MessageBoxUtil.ReturnType.Cancel)
                    {
                        e.Cancel = true;
                    }
                    else
                    {
                        cancel = true;
                    }
                };
                
                SetIcon(designer);
                
                designer.ShowDialogDesigner(parent);
            }
            
            // Item1 is false only when the user declined to save; Item2 is the edited XML after a
            // permitted Yes, otherwise the original snapshot.
            return Tuple.Create(!cancel, xml);
        }
    }
}
