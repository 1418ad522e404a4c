/*
 * Models a stored report: its designer XML plus identity, category, licence and version metadata,
 * sealed by a SHA-1 hash. A report is built either from explicit values or by parsing the XML
 * envelope that GetMrt writes. Both paths start from InitializeProperties. Parsing and designer
 * loading mark the object Valid or not. Lic, Version and Contract change only while Valid is true,
 * and each change recomputes Hash.
 */
using System;
using System.Linq;
using System.Security.Cryptography;
using System.Text;
using System.Xml.Linq;
using Stimulsoft.Report;

namespace Torravo.DevReport.Manager
{
    public class Report
    {
        /// <summary>
        /// A report built from values always gets ModificationDate set to now and a freshly
        /// computed Hash.
        /// </summary>
        public Report(string id
            , string system
            , string name
            , string description
            , string xml
            , DateTime creationDate
            , Category category
            , int version)
        {
            // Runs first so Valid is true before the Version setter below, which ignores writes on
            // an invalid report.
            InitializeProperties();

            Id = id;
            XML = xml;
            Name = name;
            Description = description;
            System = system;
            CreationDate = creationDate;
            ModificationDate = DateTime.Now;
            Category = category;
            Version = version;

            UpdateHash();
        }

        /// <summary>
        /// Any parse error, missing element (Element returns null) or bad number or date lands in
        /// the catch, so a malformed envelope yields Valid false instead of an exception.
        /// </summary>
        public Report(string mrt)
        {
            InitializeProperties();

            try
            {
                var load = XElement.Parse(mrt);

                Id = load.Element("Id").Value;

                Name = load.Element("Name").Value;
                Description = load.Element("Description").Value;
                XML = StringUtil.NormalizeLineBreaks(load.Element("XML").Value);
                System = load.Element("System").Value;
                // The stored Hash is kept as read, and _version and _lic are assigned directly,
                // bypassing their setters, so loading never recomputes the hash.
                Hash = load.Element("Hash").Value;
                CreationDate = Convert.ToDateTime(load.Element("CreationDate").Value);
                ModificationDate = Convert.ToDateTime(load.Element("ModificationDate").Value);
                _version = Convert.ToInt32(load.Element("Version").Value);
                _lic = load.Element("Lic").Value;

                Category = new Category(Convert.ToInt64(load.Element("CategoryID").Value), load.Element("CategoryName").Value);

                // A well-formed envelope can still be marked invalid here if the report engine
                // cannot load its XML.
                ReportValidation();
            }
            catch
            {
                Valid = false;
            }
        }

        public string Id { get; set; }
        public bool Valid { get; private set; }
        public string Name { get; private set; }
        public string Description { get; private set; }
        public string XML { get; private set; }
        public string System { get; private set; }

        private string _lic;
        public string Lic
        {
            get
            {
                return _lic;
            }
            set
            {
                // Writes to an invalid report are silently dropped, leaving both the value and
                // Hash unchanged.
                if (!Valid) return;

                _lic = value;
                UpdateHash();
            }
        }

        private int _version;
        public int Version
        {
            get
            {
                return _version;
            }
            set
            {
                if (!Valid) return;

                _version = value;
                UpdateHash();
            }
        }

        private int _contract;
        public int Contract
        {
            get
            {
                return _contract;
            }
            set
            {
                if (!Valid) return;

                _contract = value;
                UpdateHash();
            }
        }
        public DateTime CreationDate { get; private set; }
        public DateTime ModificationDate { get; private set; }
        public Category Category { get; set; }
        public string Hash { get; private set; }

        private void InitializeProperties()
        {
            Id = string.Empty;
            Name = string.Empty;
            Description = string.Empty;
            XML = string.Empty;
            System = string.Empty;
            Category = null;
            Lic = string.Empty;
            Version = 0;
            Hash = string.Empty;
            Valid = true;
        }

        /// <summary>
        /// Element order differs from the order the parsing constructor reads, which is harmless
        /// because that constructor looks elements up by name. Category must be set, or reading its
        /// Id throws.
        /// </summary>
        public string GetMrt()
        {
            var id = new XElement("Id", Id);
            var system = new XElement("System", System);
            var xml = new XElement("XML", XML);
            var name = new XElement("Name", Name);
            var description = new XElement("Description", Description);
            var hash = new XElement("Hash", Hash);
            var categoryId = new XElement("CategoryID", Category.Id);
            var creationDate = new XElement("CreationDate", CreationDate);
            var modificationDate = new XElement("ModificationDate", ModificationDate);
            var categoryName = new XElement("CategoryName", Category.Name);
            var version = new XElement("Version", Version);
            var lic = new XElement("Lic", Lic);

            return new XElement("CustomReport", id, name, description, xml, hash, system, creationDate, modificationDate, categoryId, categoryName, lic, version).ToString();
        }

        /// <summary>
        /// Produces 40 uppercase hex characters, two per byte of the 20-byte SHA-1 digest (a byte
        /// 10 becomes "0A").
        /// </summary>
        private string GenerateHash()
        {
            using (var sha1 = new SHA1Managed())
            {
                // Dates enter only as long date strings under the current culture, so two saves on
                // the same day hash the same. Lic and Version are joined with no separator, so Lic
                // "A1" with Version 2 and Lic "A" with Version 12 both give "A12".
                var str = string.Format("{0}|{1}|HASH_SALT_PLACEHOLDER|{2}|{3}|{4}|{5}{6}"
                    , Id
                    , XML
                    , System
                    , CreationDate.ToLongDateString()
                    , ModificationDate.ToLongDateString()
                    , Lic
                    , Version
                    );

                var hashDocXml = Encoding.UTF8.GetBytes(str);
                return string.Join(string.Empty, sha1.ComputeHash(hashDocXml).Select(k => k.ToString("X2")));
            }
        }

        private void UpdateHash()
        {
            Hash = GenerateHash();
        }

        /// <summary>
        /// Loading into a throwaway StiReport is used purely as a check; the loaded instance is
        /// disposed immediately.
        /// </summary>
        private void ReportValidation()
        {
            try
            {
                using (var report = new StiReport())
                {
                    report.Load(GetBytes());
                }

                Valid = true;
            }
            catch
            {
                Valid = false;
            }
            
        }

        /// <summary>
        /// Returns the report XML as UTF-8 bytes, the form ReportValidation feeds to the report
        /// engine.
        /// </summary>
        public byte[] GetBytes()
        {
            return Encoding.UTF8.GetBytes(XML);
        }
    }
}
