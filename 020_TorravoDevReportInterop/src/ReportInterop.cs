/*
 * Describes one report for COM clients as a prefixed Id and a display name; GetReportList groups
 * these inside CategoryInterop entries.
 */
using System.Runtime.InteropServices;

namespace Torravo.DevReport.Interop
{
    [ComVisible(true)]
    public class ReportInterop
    {
        public ReportInterop() : this(string.Empty, string.Empty) { }

        public ReportInterop(string id, string name)
        {
            Id = "RelatorioCustomizado_" + id;
            Name = name;
        }

        public string Id { get; set; }

        public string Name { get; set; }
    }
}
