using System;
using System.Collections.Generic;
using Foundation.Core;

namespace IXRORA.Dominio
{
    /// <summary>
    /// Entidade representando uma pessoa no sistema.
    /// </summary>
    public class Pessoa : EntityBase
    {
        #region Propriedades

        /// <summary>
        /// Obtém ou define o código da pessoa.
        /// </summary>
        public virtual int Codigo { get; set; }
        /// <summary>
        /// Obtém ou define o nome da Pessoa.
        /// </summary>
        public virtual string Nome { get; set; }
        /// <summary>
        /// Obtém ou define o nome abreviado da Pessoa.
        /// </summary>
        public virtual string NomeAbreviado { get; set; }
        /// <summary>
        /// Obtém ou define a natureza juridica da Pessoa. Os valores aceitos são: C para consórcio, E para Estado, F para Pessoa Física, J para Pessoa Jurídica, M para Município, O não informado.
        /// </summary>
        public virtual char NaturezaJuridica { get; set; }
        /// <summary>
        /// Obtém ou define o numero do CPF/CNPJ.
        /// </summary>
        public virtual decimal CpfCnpj { get; set; }
        /// <summary>
        /// Obtém ou define o numero da Identidade.
        /// </summary>
        public virtual string NumeroIdentidade { get; set; }
        /// <summary>
        /// Obtém ou define o orgao que expediu a identidade do representado.
        /// </summary>
        public virtual string OrgaoIdentidade { get; set; }
        /// <summary>
        /// Obtém ou define o estado que expediu a identidade do representado.
        /// </summary>
        public virtual string EstadoIdentidade { get; set; }
        /// <summary>
        /// Obtém ou define o numero da carteira profissional do representado.
        /// </summary>
        public virtual string CarteiraProfissional { get; set; }
        /// <summary>
        /// Obtém ou define a serie da carteira profissional do representado.
        /// </summary>
        public virtual string SerieCarteiraProfissional { get; set; }
        /// <summary>
        /// Obtém ou define a data de expedecao da carteiro profissional.
        /// </summary>
        public virtual DateTime ExpedicaoCarteiraProfissional { get; set; }
        /// <summary>
        /// Obtém ou define a identificacao do Pis/Pasep
        /// </summary>
        public virtual decimal NumeroPis { get; set; }
        /// <summary>
        /// Obtém ou define a data do cadastro do Pis/Pasep.
        /// </summary>
        public virtual DateTime DataCadastroPisPasep { get; set; }
        /// <summary>
        /// Obtém ou define o numero do Titulo Eleitoral.
        /// </summary>
        public virtual decimal NumeroTituloEleitoral { get; set; }
        /// <summary>
        /// Obtém ou define o numero da Zona Eleitoral do representado.
        /// </summary>
        public virtual int NumeroZonaEleitoral { get; set; }
        /// <summary>
        /// Obtém ou define o numero da Secao Eleitoral do representado.
        /// </summary>
        public virtual int NumeroSecaoEleitoral { get; set; }
        /// <summary>
        /// Obtém ou define o Codigo do Estado Civil do representado.
        /// </summary>
        public virtual int EstadoCivil { get; set; }
        /// <summary>
        /// Obtém ou define o Codigo da Nacionalidade do representado.
        /// </summary>
        public virtual int Nacionalidade { get; set; }
        /// <summary>
        /// Obtém ou define a Sigla do Estado Natal do representado.
        /// </summary>
        public virtual string SiglaEstadoNatal { get; set; }
        /// <summary>
        /// Obtém ou define o Sexo do representado (M=Masculino, F=Feminino (Default "M")).
        /// </summary>
        public virtual char Sexo { get; set; }
        /// <summary>
        /// Obtém ou define a data de nascimento do representado.
        /// </summary>
        public virtual DateTime DataNascimento { get; set; }
        /// <summary>
        /// Obtém ou define o nome da mãe do representado.
        /// </summary>
        public virtual string NomeMae { get; set; }
        /// <summary>
        /// Obtém ou define o nome do pai do representado.
        /// </summary>
        public virtual string NomePai { get; set; }
        /// <summary>
        /// Obtém ou define a data da última atualização no cadastro da pessoa.
        /// </summary>
        public virtual DateTime UltimaAtualizacao { get; set; }
        /// <summary>
        /// Obtém ou define Inscrição estadual da Pessoa. Somente para pessoa jurídica.
        /// </summary>
        public virtual string InscricaoEstadual { get; set; }
        /// <summary>
        /// Obtém ou define uma propriedade que identifica se a pessoa é um Juíz. os valores aceitos são S para Sim e N para Não.
        /// </summary>
        public virtual char Juiz { get; set; }
        /// <summary>
        /// Obtém ou define o numero do contribuinte no Global Tributos.
        /// </summary>
        public virtual string NumeroContribuinteGlobal { get; set; }
        /// <summary>
        /// Obtém ou define se a pessoa em questao é um deficiente fisico ou não.
        /// </summary>
        public virtual bool? DeficienteFisico { get; set; }
        /// <summary>
        /// Obtém ou define a coleção de endereços associados com a entidade em questao.
        /// </summary>
        public virtual IEnumerable<Endereco> Enderecos { get; set; }
        /// <summary>
        /// Obtém ou define a coleção de contatos associados com a entidade em questão.
        /// </summary>
        public virtual IEnumerable<TJEManifestante> TJEManifestantes { get; set; }
        #endregion

        #region Métodos

        /// <summary>
        /// Identifica o Sexo da pessoa.
        /// </summary>
        /// <returns>Retornará um valor em string identificando o sexo.</returns>
        public virtual string Genero()
        {
            // Any value other than 'M' or 'F', including lowercase letters, returns null. Callers
            // must handle null.
            if (Sexo == 'M')
            {
                return "Masculino";
            }

            if (Sexo == 'F')
            {
                return "Feminino";
            }

            return null;
        }

        /// <summary>
        /// Retorna a descrição do tipo de pessoa, baseado na natureza juridica.
        /// </summary>
        /// <returns>Descrição do tipo da pessoa.</returns>
        public virtual string TipoPessoa()
        {
            // Only 'J' and 'F' get a specific description. Every other legal nature, such as state
            // or municipality, maps to "Outros".
            if (this.NaturezaJuridica == 'J')
            {
                return "Juridica";
            }
            else if (this.NaturezaJuridica == 'F')
            {
                return "Fisica";
            }
            else
            {
                return "Outros";
            }
        }
        #endregion
    }
}
