/*
 * Checks EntitySpecification through small specifications built in SetupSpecification: a
 * required-text rule with a rule applied only in a given case, a decimal precision limit, and an
 * XML schema with a per-item check on a dictionary. Each test builds the specification, calls
 * Configure once, then calls Validate and reads Passed or the failing rules' messages from the
 * property summaries.
 */
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml;
using System.Xml.Schema;
using Foundation.Core.DataType;
using Foundation.Specification;
using Foundation.Specification.Extensions;
using Xunit;

namespace Tests.CS
{
    public class FoundationSpecificationTests
    {
        public class Certidao
        {
            public string Numero { get; set; }
            public string Situacao { get; set; }
            public decimal Valor { get; set; }
        }

        private class CertidaoEspecificacao : EntitySpecification<Certidao>
        {
            protected override void SetupSpecification()
            {
                Setup(x => x.Numero).NotNullOrWhiteSpace().WithMessage("Deve ser informado o numero da CDA");
                // The Valor check runs only when Situacao is "Ativa", so a "Cancelada" certificate
                // with Valor 0 passes while an "Ativa" one with 0 fails with this message.
                Setup(x => x.Valor)
                    .Case(x => x.Situacao == "Ativa")
                    .Then(spec => spec.Check(x => x.Valor > 0).WithMessage("CDA ativa deve ter valor"));
            }
        }

        private class CertidaoValorEspecificacao : EntitySpecification<Certidao>
        {
            protected override void SetupSpecification()
            {
                // Precision 5 with scale 2 leaves three integer digits: 999.99 fits, while 1234.5
                // has four integer digits and fails.
                Setup(x => x.Valor).Precision(5, 2);
            }
        }

        public class Remessa
        {
            public XmlContent Conteudo { get; set; }
            public Dictionary<string, decimal> Valores { get; set; }
        }

        private class RemessaEspecificacao : EntitySpecification<Remessa>
        {
            protected override void SetupSpecification()
            {
                // The inline schema declares a Certidao root with one Numero child of type xs:int,
                // so content with Numero "abc" breaks it and "123" obeys it.
                var esquemas = new XmlSchemaSet();
                esquemas.Add(null, XmlReader.Create(new StringReader(
                    "<xs:schema xmlns:xs='http://www.w3.org/2001/XMLSchema'><xs:element name='Certidao'><xs:complexType><xs:sequence>" +
                    "<xs:element name='Numero' type='xs:int'/></xs:sequence></xs:complexType></xs:element></xs:schema>")));
                Setup(x => x.Conteudo).ObeysXmlSchema(esquemas);
                // Each dictionary entry's value must be above zero; an entry holding 0 fails.
                Setup(x => x.Valores).ForEach(item => item.ValidarValor(v => v > 0).WithMessage("Valor deve ser positivo"));
            }
        }

        [Fact]
        public void EntitySpecificationRejectsAnInvalidEntityWithTheRulesMessages()
        {
            var especificacao = new CertidaoEspecificacao();
            especificacao.Configure();

            Assert.True(especificacao.Validate(new Certidao { Numero = "123", Situacao = "Ativa", Valor = 10 }).Passed);
            Assert.True(especificacao.Validate(new Certidao { Numero = "123", Situacao = "Cancelada", Valor = 0 }).Passed);

            var resumo = especificacao.Validate(new Certidao { Numero = "  ", Situacao = "Ativa", Valor = 0 });
            Assert.False(resumo.Passed);
            // Gathers the messages of failing rules across all property summaries: here Numero
            // fails on whitespace and Valor fails on the Ativa case.
            var mensagens = resumo.PropertySummaries.SelectMany(p => p.RulesDetails).Where(r => !r.Passed).Select(r => r.Message).ToList();
            Assert.Contains("Deve ser informado o numero da CDA", mensagens);
            Assert.Contains("CDA ativa deve ter valor", mensagens);
        }

        [Fact]
        public void PrecisionRejectsMoreIntegerDigitsThanTheColumnHolds()
        {
            var especificacao = new CertidaoValorEspecificacao();
            especificacao.Configure();

            Assert.True(especificacao.Validate(new Certidao { Valor = 999.99m }).Passed);
            Assert.False(especificacao.Validate(new Certidao { Valor = 1234.5m }).Passed);
        }

        [Fact]
        public void AConfiguredSpecificationJudgesEachEntityOnItsOwn()
        {
            var especificacao = new RemessaEspecificacao();
            especificacao.Configure();

            Assert.False(especificacao.Validate(new Remessa
            {
                Conteudo = new XmlContent { Content = "<Certidao><Numero>abc</Numero></Certidao>" },
                Valores = new Dictionary<string, decimal> { { "CDA 1", 0m } }
            }).Passed);

            // The same configured instance judges a valid entity right after an invalid one, so no
            // failure from the first call may remain in this summary.
            var resumo = especificacao.Validate(new Remessa
            {
                Conteudo = new XmlContent { Content = "<Certidao><Numero>123</Numero></Certidao>" },
                Valores = new Dictionary<string, decimal> { { "CDA 1", 10m } }
            });
            // Comparing the failing property names to empty makes a failure show which property
            // kept failing.
            Assert.Empty(resumo.PropertySummaries.Where(p => !p.Passed).Select(p => p.PropertyName));
        }
    }
}
