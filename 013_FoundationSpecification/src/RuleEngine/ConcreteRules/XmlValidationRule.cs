/*
 * Validates an XmlContent's Document against a schema set that is either given directly or read
 * from an assembly's embedded resource. Validate resets two instance fields, lets the validation
 * callback record each reported problem through HandleValidationError, and builds a single outcome
 * from them. Errors mark the result failed, while warnings are recorded as passing outcomes.
 * Because _passed and _rulesOutcome are shared by calls, each Validate run overwrites the previous
 * run's state.
 */
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Xml;
using System.Xml.Schema;
using Foundation.Core.DataType;

namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    internal class XmlValidationRule<T> : RuleComponent<T, XmlContent>
    {
        private readonly XmlSchemaSet _xmlSchemaSet;
        private readonly IList<RuleOutcome> _rulesOutcome;
        /// <summary>
        /// _passed and _rulesOutcome are instance fields that are reset at the start of each
        /// Validate call.
        /// </summary>
        private bool _passed;

        /// <summary>
        /// Both public constructors chain here, so the list and the flag exist before any schema is
        /// loaded.
        /// </summary>
        internal XmlValidationRule()
        {
            _rulesOutcome = new List<RuleOutcome>();
            _passed = true;
        }

        public XmlValidationRule(XmlSchemaSet xmlSchemaSet)
            : this()
        {
            _xmlSchemaSet = xmlSchemaSet;
        }

        public XmlValidationRule(Assembly assembly, string resourceName)
            : this()
        {
            _xmlSchemaSet = LoadXmlSchemaFromAssembly(assembly, resourceName);
        }

        public override RuleOutcome Validate(XmlContent objectToValidate)
        {
            _passed = true;
            _rulesOutcome.Clear();

            // An empty set, including one left empty because the resource was not found, fails at
            // once without reading the document.
            if (_xmlSchemaSet.Schemas().Count == 0)
            {
                return BuildOutcome(false, "Não é possível validar um Xml através de um XmlSchemaSet que não contém XmlSchemas.", _rulesOutcome);
            }

            try
            {
                // The handler records every schema error and warning raised during validation.
                objectToValidate.Document.Validate(_xmlSchemaSet, (sender, args) => HandleValidationError(args.Severity, args.Message));
            }
            catch (XmlSchemaValidationException e)
            {
                // An exception thrown during validation is recorded the same way as an error
                // reported to the callback.
                HandleValidationError(XmlSeverityType.Error, e.Message);
            }

            // The list is copied, so the next call's Clear does not empty an outcome that was
            // already returned.
            return BuildOutcome(_passed, "Foram encontrados problemas durante a validação do Xml.", new List<RuleOutcome>(_rulesOutcome));
        }

        private void HandleValidationError(XmlSeverityType xmlSeverityType, string message)
        {
            // Only Error severity fails the whole result; a warning is kept as a passing outcome
            // that carries its message.
            if (xmlSeverityType == XmlSeverityType.Error)
            {
                _passed = false;
                _rulesOutcome.Add(BuildOutcome(false, message));
            }
            else
            {
                _rulesOutcome.Add(BuildOutcome(true, message));
            }
        }

        private XmlSchemaSet LoadXmlSchemaFromAssembly(Assembly assembly, string xmlSchemaName)
        {
            var xmlSchemaSet = new XmlSchemaSet();
            using (Stream stream = assembly.GetManifestResourceStream(xmlSchemaName))
            {
                // A missing resource yields an empty set rather than an exception; Validate then
                // reports that empty set as a failure.
                if (stream == null) return xmlSchemaSet;
                using (var reader = XmlReader.Create(stream))
                {
                    xmlSchemaSet.Add(XmlSchema.Read(reader, null));
                }
            }

            return xmlSchemaSet;
        }
    }
}
