using System.Linq;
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
                Setup(x => x.Valor)
                    .Case(x => x.Situacao == "Ativa")
                    .Then(spec => spec.Check(x => x.Valor > 0).WithMessage("CDA ativa deve ter valor"));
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
            var mensagens = resumo.PropertySummaries.SelectMany(p => p.RulesDetails).Where(r => !r.Passed).Select(r => r.Message).ToList();
            Assert.Contains("Deve ser informado o numero da CDA", mensagens);
            Assert.Contains("CDA ativa deve ter valor", mensagens);
        }
    }
}
