/*
 * Declares validation rules for addresses, people, debt certificates and lawsuits. Each rule
 * attaches a message to one property. Nested Then blocks add further checks, mostly that an
 * internal record has its court-side equivalent set. There are two lawsuit specifications, one per
 * court system; the TJE one has the same rules as the SAJ one except for the Tipo de Ação rule.
 */
using System.Linq;
using Foundation.Specification;
using IXRORA.Dominio;
using Foundation.Specification.Extensions;

namespace IXRORA.Negocio
{
    #region [ Specification do Endereco ]

    public class EnderecoSAJEspecificacao : EntitySpecification<Endereco>
    {
        protected override void SetupSpecification()
        {
            // This applies only when LocalExtra is "N". In that case the street position and its
            // logradouro must both be set. Any other LocalExtra value, null included, skips the
            // check.
            Setup(x => x.PosicaoLogradouro)
                .Case(x => x.LocalExtra == "N")
                .Then(spec =>
                {
                    spec.Check(x => x.PosicaoLogradouro != null && x.PosicaoLogradouro.Logradouro != null).WithMessage("Logradouro não encontrado. Verifique se logradouro cadastrado corretamente.");
                });
        }
    }
    #endregion [ Specification do Endereco ]
    #region [ Specification do Pessoa ]

    public class PessoaSAJEspecificacao : EntitySpecification<Pessoa>
    {
        protected override void SetupSpecification()
        {
            // Whitespace-only names fail as well as null ones, so "  " is rejected.
            Setup(x => x.Nome)
                .NotNullOrWhiteSpace()
                .WithMessage("Nome da Parte deve ser informado");

            // Only a missing legal nature is rejected.
            Setup(x => x.NaturezaJuridica)
                .Not.Nullable()
                .WithMessage("Tipo de Pessoa deve ser informado");

            // A null address collection fails this rule, and an empty one fails the nested Any
            // check; both report the same message.
            Setup(x => x.Enderecos)
                .Not.Nullable()
                .WithMessage("Deve ser informado ao menos um Endereço para a Pessoa")
                .Then(spec =>
                {
                    spec.Check(x => x.Enderecos.Any()).WithMessage("Deve ser informado ao menos um Endereço para a Pessoa");
                });
        }
    }
    #endregion [ Specification do Pessoa ]
    #region [ Specification do Certidao ]

    public class CertidaoSAJEspecificacao : EntitySpecification<Certidao>
    {
        protected override void SetupSpecification()
        {
            // The certificate number must be present and must not hold its type's default value.
            Setup(x => x.NumeroCertidao)
                .Not.NullableOrDefault()
                .WithMessage("Deve ser informado o numero da CDA");
            // The issue date follows the same rule as the number.
            Setup(x => x.DataEmissao)
                .Not.NullableOrDefault()
                .WithMessage("Deve ser informada a Data de Emissão da CDA");
        }
    }
    #endregion [ Specification do Certidao ]
    #region [ Specification do Processo E-SAJ]

    public class ProcessoSAJEspecificacao : EntitySpecification<Processo>
    {
        protected override void SetupSpecification()
        {
            // Beyond a present Órgão, a Foro must be set, which is the TJ code the message refers
            // to.
            Setup(proc => proc.Orgao)
                .Not.NullableOrDefault()
                .WithMessage("Deve ser informado o Órgão do processo")
                .Then(x =>
                {
                    x.Check(orgao => orgao.Foro != null).WithMessage("Deve ser informado o Código TJ equivalente ao Órgão");
                });

            // Beyond a present Área, a Competencia must be set as its TJ equivalent.
            Setup(x => x.Area)
                .Not.NullableOrDefault()
                .WithMessage("Deve ser informada a Área do processo")
                .Then(x =>
                {
                    x.Check(area => area.Competencia != null).WithMessage("Deve ser informado o Código TJ equivalente à Área");
                });

            // Beyond a present Tipo de Ação, a Classe must be set as its TJ equivalent; only the
            // SAJ lawsuit specification has this rule.
            Setup(x => x.TipoAcao)
                .Not.NullableOrDefault()
                .WithMessage("Deve ser informado o Tipo de Ação do processo")
                .Then(x =>
                {
                    x.Check(tipoAcao => tipoAcao.Classe != null).WithMessage("Deve ser informado o Código TJ equivalente ao Tipo de Ação");
                });

            // Beyond a present Assunto, an AssuntoSAJ must be set as its TJ equivalent.
            Setup(x => x.Assunto)
                .Not.NullableOrDefault()
                .WithMessage("Deve ser informado o Assunto do processo")
                .Then(x =>
                {
                    x.Check(assunto => assunto.AssuntoSAJ != null).WithMessage("Deve ser informado o Código TJ equivalente ao Assunto");
                });

            // This uses Not.Nullable rather than NullableOrDefault, so only a missing value of the
            // claim is rejected.
            Setup(x => x.ValorCausa)
                .Not.Nullable()
                .WithMessage("Deve ser informado o Valor da Causa");
        }
    }
    #endregion [ Specification do Processo E-SAJ]

    #region [ Specification do Processo TJE-GOV]

    /// <summary>
    /// Lawsuits for the TJE system are checked like SAJ ones, except that no Tipo de Ação or Classe
    /// is required.
    /// </summary>
    public class ProcessoTJEEspecificacao : EntitySpecification<Processo>
    {
        protected override void SetupSpecification()
        {
            // Órgão needs its Foro, as in the SAJ specification.
            Setup(proc => proc.Orgao)
                .Not.NullableOrDefault()
                .WithMessage("Deve ser informado o Órgão do processo")
                .Then(x =>
                {
                    x.Check(orgao => orgao.Foro != null).WithMessage("Deve ser informado o Código TJ equivalente ao Órgão");
                });

            // Área needs its Competencia.
            Setup(x => x.Area)
                .Not.NullableOrDefault()
                .WithMessage("Deve ser informada a Área do processo")
                .Then(x =>
                {
                    x.Check(area => area.Competencia != null).WithMessage("Deve ser informado o Código TJ equivalente à Área");
                });
            
            // Assunto needs its AssuntoSAJ.
            Setup(x => x.Assunto)
                .Not.NullableOrDefault()
                .WithMessage("Deve ser informado o Assunto do processo")
                .Then(x =>
                {
                    x.Check(assunto => assunto.AssuntoSAJ != null).WithMessage("Deve ser informado o Código TJ equivalente ao Assunto");
                });

            // As in the SAJ specification, only a missing value of the claim fails.
            Setup(x => x.ValorCausa)
                .Not.Nullable()
                .WithMessage("Deve ser informado o Valor da Causa");
        }
    }
    #endregion [ Specification do Processo TJE-GOV]
}
