/*
 * Turns the values read from a certificate into a DadosCertificado. ObterDados passes the
 * dictionary from ExtrairValores, which is keyed by identifier strings, to EstruturarValores. That
 * method hands one result object to each registered IcpBrasilPropriedades in turn. Each handler
 * looks up the entry under its own Codigo, cuts out the fixed-width fields it needs and writes
 * them onto the shared result, so a later handler can overwrite what an earlier one set. Handlers
 * register in the base constructor while the static singletons are initialized, so the registry
 * follows their declaration order.
 */
using System;
using System.Collections.Generic;
using System.Security.Cryptography.X509Certificates;
using System.Globalization;

namespace IXRORA.Core
{
    /// <summary>
    /// After EstruturarValores, Titular and Eleitor are never null, because their handlers create
    /// empty objects when no value is found. The string fields stay null when their entry is absent
    /// or, for numeric ones, all zeros.
    /// </summary>
    public class DadosCertificado
    {
        public DadosTitular Titular { get; set; }
        public DadosEleitor Eleitor { get; set; }
        public string CodigoInss { get; set; }
        public string Responsavel { get; set; }
        public string Cnpj { get; set; }
        public string Nome { get; set; }
    }

    public class DadosEleitor
    {
        public string NumeroTituloEleitor { get; set; }
        public string Zona { get; set; }
        public string Secao { get; set; }
        public string Municipio { get; set; }
    }

    /// <summary>
    /// DataNascimento is null when the date field does not parse as ddMMyyyy. Cpf, Nis and Rg keep
    /// their leading zeros.
    /// </summary>
    public class DadosTitular
    {
        public DateTime? DataNascimento { get; set; }
        public string Cpf { get; set; }
        public string Nis { get; set; }
        public string Rg { get; set; }
        public string OrgaoExpedidorRg { get; set; }
    }

    public static partial class IcpBrasil
    {
        public static DadosCertificado ObterDados(X509Certificate2 certificado)
        {
            // ExtrairValores runs first; the handlers only read its dictionary and never change
            // it.
            return EstruturarValores(ExtrairValores(certificado));
        }

        private static DadosCertificado EstruturarValores(IDictionary<string, string> valores)
        {
            var dados = new DadosCertificado();

            // Order matters. When both entries are present, DadosPessoaJuridicaDadosResponsavel
            // replaces the Titular built by DadosPessoaFisicaTitular, and DadosPessoaJuridicaInss
            // replaces the CodigoInss set by DadosPessoaFisicaInss.
            foreach (var valor in IcpBrasilPropriedades.Valores)
            {
                valor.Preencher(dados, valores);
            }

            return dados;
        }
    }

    public abstract class IcpBrasilPropriedades
    {
        /// <summary>
        /// Must stay declared before the singleton fields below. Static initializers run in textual
        /// order and each singleton's constructor adds itself to this list, so a later declaration
        /// would leave it null at that moment.
        /// </summary>
        private static readonly IList<IcpBrasilPropriedades> _valores = new List<IcpBrasilPropriedades>();

        /// <summary>
        /// Each singleton is created once, when the class is first used. The subclasses are
        /// private, so these fields are the only instances made.
        /// </summary>
        public static readonly IcpBrasilPropriedades PessoaFisicaDadosTitular = new DadosPessoaFisicaTitular();
        public static readonly IcpBrasilPropriedades PessoaJuridicaResponsavel = new DadosPessoaJuridicaResponsavel();
        public static readonly IcpBrasilPropriedades PessoaJuridicaCnpj = new DadosPessoaJuridicaCnpj();
        public static readonly IcpBrasilPropriedades PessoaJuridicaDadosResponsavel = new DadosPessoaJuridicaDadosResponsavel();

        public static readonly IcpBrasilPropriedades PessoaFisicaEleitoral = new DadosPessoaFisicaEleitoral();
        public static readonly IcpBrasilPropriedades PessoaFisicaInss = new DadosPessoaFisicaInss();

        public static readonly IcpBrasilPropriedades PessoaJuridicaInss = new DadosPessoaJuridicaInss();
        public static readonly IcpBrasilPropriedades PessoaJuridicaNomeEmpresarial = new DadosPessoaJuridicaNomeEmpresarial();

        public static IEnumerable<IcpBrasilPropriedades> Valores
        {
            // Returns a copy, so callers cannot add handlers to the registry or remove them.
            get { return new List<IcpBrasilPropriedades>(_valores); }
        }

        public string Codigo { get; protected set; }

        protected IcpBrasilPropriedades()
        {
            // Self-registration is how a handler reaches EstruturarValores.
            _valores.Add(this);
        }

        public abstract void Preencher(DadosCertificado dados, IDictionary<string, string> valores);

        protected string BuscarValor(IDictionary<string, string> valores)
        {
            // A key not in the dictionary yields null, which every handler treats as an absent
            // value.
            if (valores.ContainsKey(Codigo))
                return valores[Codigo];

            return null;
        }

        protected static string ConverterNumero(string valorInteiro)
        {
            // Returns null for an all-zero field such as "00000000000", and otherwise returns the
            // text unchanged with its leading zeros. Non-numeric text throws FormatException, and
            // more than 19 digits throws OverflowException.
            if (Convert.ToInt64(valorInteiro) == 0)
                return null;

            return valorInteiro;
        }

        protected static DateTime? ConverterData(string valorData)
        {
            DateTime data;
            // For example, "01021980" gives 1 February 1980. An all-zero or malformed date gives
            // null instead of throwing.
            if (!DateTime.TryParseExact(valorData, "ddMMyyyy", CultureInfo.CurrentCulture, DateTimeStyles.None, out data))
            {
                return null;
            }

            return data;
        }

        private class DadosPessoaFisicaTitular : IcpBrasilPropriedades
        {
            public DadosPessoaFisicaTitular()
            {
                Codigo = "2.16.76.1.3.1";
            }

            public override void Preencher(DadosCertificado dados, IDictionary<string, string> valores)
            {
                var valor = BuscarValor(valores);

                // With no value, it only creates an empty Titular when none exists, so it never
                // wipes one already filled.
                if (valor == null)
                {
                    if (dados.Titular == null) dados.Titular = new DadosTitular();
                    return;
                }

                PreencherDados(dados, valor);
            }
            /// <summary>
            /// Fixed layout: 8 characters of birth date, 11 of CPF, 11 of NIS, 15 of RG, then the
            /// issuing body and its UF up to the end, trimmed; 45 characters are required.
            /// </summary>
            internal static void PreencherDados(DadosCertificado dados, string info)
            {
                // Substring and PSubstring throw ArgumentOutOfRangeException when info is shorter
                // than the layout requires. PSubstring's end is exclusive, so (8, 19) yields 11
                // characters.
                var dataNascimento = info.Substring(0, 8);
                var cpf = info.PSubstring(8, 19);
                var nis = info.PSubstring(19, 30);

                var rg = info.PSubstring(30, 45);
                string orgaoExpedidor = null;
                // An RG of fifteen zeros means there is no issuing body: any text after position
                // 45 is ignored and OrgaoExpedidorRg stays null.
                if (!rg.Equals("000000000000000"))
                {
                    orgaoExpedidor = info.Substring(45).Trim();
                }

                // Replaces the whole Titular, discarding any object that was set earlier.
                dados.Titular = new DadosTitular
                {
                    Cpf = ConverterNumero(cpf),
                    DataNascimento = ConverterData(dataNascimento),
                    Nis = ConverterNumero(nis),
                    Rg = ConverterNumero(rg),
                    OrgaoExpedidorRg = orgaoExpedidor
                };
            }
        }

        private class DadosPessoaJuridicaResponsavel : IcpBrasilPropriedades
        {
            public DadosPessoaJuridicaResponsavel()
            {
                Codigo = "2.16.76.1.3.2";
            }

            public override void Preencher(DadosCertificado dados, IDictionary<string, string> valores)
            {
                // Assigns even when the entry is absent, so Responsavel becomes null without it.
                dados.Responsavel = BuscarValor(valores);
            }
        }

        private class DadosPessoaJuridicaCnpj : IcpBrasilPropriedades
        {
            public DadosPessoaJuridicaCnpj()
            {
                Codigo = "2.16.76.1.3.3";
            }

            public override void Preencher(DadosCertificado dados, IDictionary<string, string> valores)
            {
                var valor = BuscarValor(valores);

                // Leaves Cnpj untouched when the entry is absent. An all-zero value sets it to
                // null.
                if (valor != null)
                    dados.Cnpj = ConverterNumero(valor);
            }
        }

        private class DadosPessoaJuridicaDadosResponsavel : IcpBrasilPropriedades
        {
            public DadosPessoaJuridicaDadosResponsavel()
            {
                Codigo = "2.16.76.1.3.4";
            }

            public override void Preencher(DadosCertificado dados, IDictionary<string, string> valores)
            {
                var valor = BuscarValor(valores);

                if (valor != null)
                {
                    // This value uses the same layout as the holder's data, so the result lands in
                    // Titular. Because this handler runs after DadosPessoaFisicaTitular, it
                    // overrides that result.
                    DadosPessoaFisicaTitular.PreencherDados(dados, valor);
                }
            }
        }

        private class DadosPessoaFisicaEleitoral : IcpBrasilPropriedades
        {
            public DadosPessoaFisicaEleitoral()
            {
                Codigo = "2.16.76.1.3.5";
            }

            public override void Preencher(DadosCertificado dados, IDictionary<string, string> valores)
            {
                var valor = BuscarValor(valores);

                // With no value, it only creates an empty Eleitor when none exists.
                if (valor == null)
                {
                    if (dados.Eleitor == null) dados.Eleitor = new DadosEleitor();
                    return;
                }

                // Layout: a 12-digit title number, a 3-digit zone, a 4-digit section, then 22
                // characters of municipality at positions 19 to 40. At least 19 characters are
                // needed, or 41 when the title number is not all zeros.
                var numeroTitulo = valor.PSubstring(0, 12);
                var zona = valor.PSubstring(12, 15);
                var secao = valor.PSubstring(15, 19);
                string municipio = null;
                // The municipality is read only for a non-zero title number. It is kept untrimmed,
                // padding included.
                if (!numeroTitulo.Equals("000000000000"))
                {
                    municipio = valor.PSubstring(19, 41);
                }


                dados.Eleitor = new DadosEleitor
                {
                    NumeroTituloEleitor = ConverterNumero(numeroTitulo),
                    Secao = ConverterNumero(secao),
                    Zona = ConverterNumero(zona),
                    Municipio = municipio
                };


            }
        }

        private class DadosPessoaFisicaInss : IcpBrasilPropriedades
        {
            public DadosPessoaFisicaInss()
            {
                Codigo = "2.16.76.1.3.6";
            }

            public override void Preencher(DadosCertificado dados, IDictionary<string, string> valores)
            {
                var valor = BuscarValor(valores);

                if (valor != null)
                {
                    // Only the first 12 characters are used; anything after them is ignored.
                    var codigo = valor.PSubstring(0, 12);

                    dados.CodigoInss = ConverterNumero(codigo);
                }
            }
        }

        private class DadosPessoaJuridicaInss : IcpBrasilPropriedades
        {
            public DadosPessoaJuridicaInss()
            {
                Codigo = "2.16.76.1.3.7";
            }

            public override void Preencher(DadosCertificado dados, IDictionary<string, string> valores)
            {
                var valor = BuscarValor(valores);

                // Unlike the individual's handler, this converts the whole value.
                if (valor != null)
                    dados.CodigoInss = ConverterNumero(valor);
            }
        }

        private class DadosPessoaJuridicaNomeEmpresarial : IcpBrasilPropriedades
        {
            public DadosPessoaJuridicaNomeEmpresarial()
            {
                Codigo = "2.16.76.1.3.8";
            }

            public override void Preencher(DadosCertificado dados, IDictionary<string, string> valores)
            {
                // Assigns null when the entry is absent.
                dados.Nome = BuscarValor(valores);
            }
        }
    }
}
