namespace Torravo.DevReport.Report
{
    using System.Data;
    using System.Linq;

    public partial class CustomReport
    {
        /// <summary>
        /// The XML connections (PathData/PathSchema, written by the calling system) hold the data itself: it is read into a
        /// data set registered under the connection's name, so the report's data sources "Name.Table" find its tables.
        /// SQL Server connections are filled by the report engine through their databases (see SetDatabases).
        /// </summary>
        private void SetDataSources()
        {
            foreach (CustomConnection cnn in Config.Connections.Where(c => c.ConnectionType == ConnectionType.XmlDataSet))
            {
                var dataSet = new DataSet(cnn.Name);

                if (!string.IsNullOrEmpty(cnn["PathSchema"]))
                    dataSet.ReadXmlSchema(cnn["PathSchema"]);

                dataSet.ReadXml(cnn["PathData"]);
                Report.RegData(cnn.Name, dataSet);
            }
        }
    }
}
