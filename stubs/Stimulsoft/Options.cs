// Stand-in for Stimulsoft's StiConfig and StiOptions (Stimulsoft Reports.Net is not served): the settings 021/022 write; the stand-in designer and viewer keep them.
using System.IO;
using System.Xml.Linq;

namespace Stimulsoft.Report
{
    public static class StiConfig
    {
        /// <summary>The localization last loaded (Stimulsoft's XML map of strings).</summary>
        public static XDocument Localization { get; private set; }

        /// <summary>
        /// Does nothing in this stub, whereas Stimulsoft's Load reads its stored configuration
        /// file.
        /// </summary>
        public static void Load()
        {
        }

        public static void LoadLocalization(Stream stream)
        {
            Localization = XDocument.Load(stream);
        }
    }

    public static class StiOptions
    {
        /// <summary>
        /// Every flag in Designer and its nested classes starts false in this stub, whereas in
        /// Stimulsoft the toolbar and main menu Show settings start true.
        /// </summary>
        public static class Designer
        {
            public static bool AllowSaveStandaloneReport { get; set; }
            public static bool AllowSaveToSourceCode { get; set; }
            public static bool AllowSaveToAssembly { get; set; }
            public static bool AllowSaveToSourceCodeForSilverlight { get; set; }
            public static bool AllowSaveSourceCodeForInheritedReports { get; set; }
            public static bool AllowUseWinControl { get; set; }
            public static bool DontAskSaveReport { get; set; }
            public static bool SaveReportWhenDontAskSaveReport { get; set; }
            public static bool CodeTabVisible { get; set; }
            public static bool WinRTPreviewReportVisible { get; set; }
            public static bool WebPreviewReportVisible { get; set; }
            public static bool SLPreviewReportVisible { get; set; }
            public static bool HtmlPreviewReportVisible { get; set; }

            public static class Toolbars
            {
                public static class StandardToolbar
                {
                    public static bool ShowFormNew { get; set; }
                    public static bool ShowReportOpen { get; set; }
                    public static bool ShowReportNew { get; set; }
                    public static bool ShowReportSave { get; set; }
                }

                public static class ToolsToolbar
                {
                    public static bool ShowConfigurator { get; set; }
                    public static bool ShowPagesManager { get; set; }
                }
            }

            public static class MainMenu
            {
                public static bool ShowFile { get; set; }
                public static bool ShowFileReportNew { get; set; }
                public static bool ShowFileReportOpen { get; set; }
                public static bool ShowFileReportOpenFromGoogleDocs { get; set; }
                public static bool ShowFileReportSaveAs { get; set; }
                public static bool ShowFileReportSave { get; set; }
                public static bool ShowFileReportSaveAsToGoogleDocs { get; set; }
                public static bool ShowFileReportSetup { get; set; }
                public static bool ShowFileFormNew { get; set; }
                public static bool ShowHelp { get; set; }
                public static bool ShowToolsServicesConfigurator { get; set; }
                public static bool ShowToolsPagesManager { get; set; }
            }
        }

        public static class Viewer
        {
            public static class Windows
            {
                public static bool ShowParametersButton { get; set; } = true;
                public static bool ShowBookmarksPanel { get; set; } = true;
                public static bool ShowOpenButton { get; set; } = true;
                public static bool ShowPageNewButton { get; set; } = true;
                public static bool ShowPageDeleteButton { get; set; } = true;
                public static bool ShowPageDesignButton { get; set; } = true;
            }
        }
    }
}
