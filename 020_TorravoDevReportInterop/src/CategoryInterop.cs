/*
 * Holds one report category for COM clients: a prefixed Id, a name, and an untyped list of
 * ReportInterop entries that ReportWindow.GetReportList fills while grouping rows by category id.
 */
using System.Collections;
using System.Runtime.InteropServices;

namespace Torravo.DevReport.Interop
{
    [ComVisible(true)]
    public class CategoryInterop
    {
        public CategoryInterop() : this(string.Empty, string.Empty) { }

        public CategoryInterop(string id, string name)
        {
            Id = "CategoriaRelatorioCustomizado_" + id;
            Name = name;
            Reports = new ArrayList();
        }

        public string Id { get; set; }

        public string Name { get; set; }

        public ArrayList Reports { get; set; }
    }
}
