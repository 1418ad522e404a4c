/*
 * Pairs a key with a value for one report variable, and names the variables that CustomReport
 * reads or sets on its own.
 */
namespace Torravo.DevReport.Report
{
    public class Variable
    {
        public string Key { get; set; }
        public object Value { get; set; }

        public Variable(string key, object value)
        {
            Key = key;
            Value = value;
        }

        public static readonly string DsWhere = "dsWhere";
        public static readonly string TORRAVOTituloRelatorio = "TORRAVOTituloRelatorio";
        public static readonly string TORRAVORodape = "TORRAVORodape";
    }
}
