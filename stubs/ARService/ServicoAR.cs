// Replacement of the AR integration server for this machine: the operations of 003's ICertidaoDividaAtivaService and
// IPeticaoService that the program calls (018 CertidaoDividaAtivaServico/ProcessoServico, 019 subVerificaAtualizacaoCDA),
// answered from the data file (BaseAR). A CDA's latest version is the one with the highest NumeroVersao. A filter value
// of 0 or Date.MinValue means "no bound", as 003's filter contracts say.
using System;
using System.Collections.Generic;
using System.Linq;
using System.ServiceModel;
using DRAVIREL.Integracao.Contracts;

namespace ARService
{
    [ServiceBehavior(InstanceContextMode = InstanceContextMode.Single, ConcurrencyMode = ConcurrencyMode.Multiple, IncludeExceptionDetailInFaults = true)]
    public class ServicoAR : ICertidaoDividaAtivaService, IPeticaoService
    {
        // ---- ICertidaoDividaAtivaService

        // The CDAs not yet taken by the program (not integrated) whose latest version fits the filter, without XML and PDF.
        public IEnumerable<CertidaoDividaAtivaContract> ObterCertidaoDividaAtiva(FiltrosCertidaoDividaAtivaContract f) => BaseAR.Usar(b =>
            b.Certidoes.Where(c => !c.Integrada && c.Ultima != null
                                   && Entre(c.Ano, f.AnoInicial, f.AnoFinal) && Entre(c.Numero, f.NumeroInicial, f.NumeroFinal)
                                   && Entre(c.Ultima.Valor, f.ValorMinimo, f.ValorMaximo)
                                   && Entre(c.Ultima.DataGeracao.Date, f.DataGeracaoInicial.Date, f.DataGeracaoFinal.Date))
                       .OrderBy(c => c.Ano).ThenBy(c => c.Numero)
                       .Select(c => Contrato(c, c.Ultima, false, false)).ToList());

        public CertidaoDividaAtivaContract ObterCertidaoDividaAtivaPorId(int idCDA) => BaseAR.Usar(b =>
        {
            var c = b.CertidaoDaVersao(idCDA);
            return c == null ? null : Contrato(c, c.Versoes.First(v => v.ID == idCDA), true, false);
        });

        public CertidaoDividaAtivaContract ObterCertidaoDividaAtivaPorAnoENumero(short pAno, int pNumero, bool pCarregaXML, bool pCarregaPDF) => BaseAR.Usar(b =>
        {
            var c = b.Certidao(pAno, pNumero);
            return c?.Ultima == null ? null : Contrato(c, c.Ultima, pCarregaXML, pCarregaPDF);
        });

        public string ObterXMLPorAnoENumero(short pAno, int pNumero) => BaseAR.Usar(b => b.Certidao(pAno, pNumero)?.Ultima?.XML);

        // The stored PDF of the latest version, or one rendered from its XML.
        public byte[] ObterPDFPorAnoENumero(short pAno, int pNumero) => BaseAR.Usar(b =>
        {
            var v = UltimaVersao(b, pAno, pNumero);
            return v.PDF ?? PdfCDA.Gerar(v.XML, pAno, pNumero);
        });

        public byte[] ObterPDFPeloXML(string pXML, short pAno, int pNumero) => PdfCDA.Gerar(pXML, pAno, pNumero);

        public void AtualizarCDAIntegrada(int idCDA) => BaseAR.Usar(b =>
        {
            (b.CertidaoDaVersao(idCDA) ?? throw new FaultException($"Certidão de Dívida Ativa de ID {idCDA} não encontrada no AR.")).Integrada = true;
        });

        public void AtualizarCDAIntegradaPorAnoNumero(short ano, int numero) => BaseAR.Usar(b => { Certidao(b, ano, numero).Integrada = true; });

        public void MarcaCDAComoNaoIntegradaPoAnoNumero(short pAno, int pNumero) => BaseAR.Usar(b => { Certidao(b, pAno, pNumero).Integrada = false; });

        // The program's filing data for its processes (petition year = inclusion year, number = process code): kept as
        // petitions already integrated, so they are not offered back for import.
        public void AtualizarDadosPeticionamento(IEnumerable<PeticaoContract> lista) => BaseAR.Usar(b =>
        {
            foreach (var p in lista)
            {
                var peticao = Peticao(b, p);
                peticao.DataAjuizamento = p.DataAjuizamento;
                peticao.NumeroProcessoDistribuicao = p.NumeroProcessoDistribuicao;
                peticao.IncricaoOAB = p.IncricaoOAB;
                peticao.NomeProcurador = p.NomeProcurador;
                peticao.Situacao = p.Situacao;
                peticao.Certidoes = (p.CertidoesDividaAtiva ?? Enumerable.Empty<CertidaoDividaAtivaContract>())
                    .Select(c => new ReferenciaCDA { Ano = c.Ano, Numero = c.Numero }).ToList();
            }
        });

        public void ExcluirDadosPeticionamento(IEnumerable<PeticaoContract> lista) => BaseAR.Usar(b =>
        {
            foreach (var p in lista) b.Peticoes.RemoveAll(x => x.Ano == p.Ano && x.Numero == p.Numero);
        });

        // The data file is readable (Usar throws on a damaged one).
        public bool ValidarConfiguracoesDeIntegracao() => BaseAR.Usar(b => true);

        // The program's older processes (year and number only): registered as integrated petitions where missing.
        public void ConverterPeticao(IEnumerable<PeticaoContract> lista) => BaseAR.Usar(b => { foreach (var p in lista) Peticao(b, p); });

        // Of the CDAs the program holds (year, number, version), those with a newer version here: that latest version, without PDF.
        public IEnumerable<CertidaoDividaAtivaContract> ObterListaUltimaVersaoCDA(IList<CertidaoDividaAtivaContract> lista) => BaseAR.Usar(b =>
            lista.Select(x => b.Certidao(x.Ano, x.Numero))
                 .Zip(lista, (c, x) => c?.Ultima != null && c.Ultima.NumeroVersao > x.NumeroVersao ? Contrato(c, c.Ultima, true, false) : null)
                 .Where(c => c != null).ToList());

        // Not called by the program.
        public IEnumerable<CertidaoDividaAtivaContract> ObterListaCertidaoDividaAtivaPorID(IEnumerable<int> lista) => throw new NotSupportedException();
        public string ObterXMLPorId(int pId) => throw new NotSupportedException();
        public byte[] ObterPDFPorId(int pId) => throw new NotSupportedException();
        public void MarcaCDAComoNaoIntegrada(int pIdCDA) => throw new NotSupportedException();

        // ---- IPeticaoService

        // The petition with its CDAs as their latest versions (with XML), which the program imports into a process.
        public PeticaoContract Obter(int id) => BaseAR.Usar(b =>
        {
            var p = b.Peticoes.FirstOrDefault(x => x.ID == id) ?? throw new FaultException($"Petição de ID {id} não encontrada no AR.");
            return Contrato(p, p.Certidoes.Select(r => b.Certidao(r.Ano, r.Numero)).Where(c => c?.Ultima != null).Select(c => Contrato(c, c.Ultima, true, false)));
        });

        // The petitions not yet integrated that fit the filter, with the year and number of their CDAs.
        public IList<PeticaoContract> Consultar(FiltrosPeticaoContract f) => BaseAR.Usar(b =>
            (IList<PeticaoContract>)b.Peticoes.Where(p => !p.Integrada
                                   && Entre(p.Ano, f.AnoInicial, f.AnoFinal) && Entre(p.Numero, f.NumeroInicial, f.NumeroFinal)
                                   && EntreTextos(p.NumeroProcessoDistribuicao, f.NumeroDistribuicaoInicial, f.NumeroDistribuicaoFinal)
                                   && Entre((p.DataAjuizamento ?? DateTime.MinValue).Date, f.DataDistribuicaoInicial.Date, f.DataDistribuicaoFinal.Date))
                 .OrderBy(p => p.Ano).ThenBy(p => p.Numero)
                 .Select(p => Contrato(p, p.Certidoes.Select(r => new CertidaoDividaAtivaContract { Ano = r.Ano, Numero = r.Numero }))).ToList());

        public bool AtualizarPeticaoIntegrada(int id) => BaseAR.Usar(b =>
        {
            var p = b.Peticoes.FirstOrDefault(x => x.ID == id);
            if (p != null) p.Integrada = true;
            return p != null;
        });

        // ---- helpers

        static bool Entre<T>(T valor, T minimo, T maximo) where T : IComparable<T> =>
            (minimo.CompareTo(default(T)) == 0 || valor.CompareTo(minimo) >= 0) && (maximo.CompareTo(default(T)) == 0 || valor.CompareTo(maximo) <= 0);

        static bool EntreTextos(string valor, string minimo, string maximo) =>
            (string.IsNullOrWhiteSpace(minimo) || string.CompareOrdinal(valor ?? "", minimo) >= 0)
            && (string.IsNullOrWhiteSpace(maximo) || string.CompareOrdinal(valor ?? "", maximo) <= 0);

        static CDA Certidao(BaseAR b, short ano, int numero) =>
            b.Certidao(ano, numero) ?? throw new FaultException($"Certidão de Dívida Ativa {ano}/{numero} não encontrada no AR.");

        static Versao UltimaVersao(BaseAR b, short ano, int numero) =>
            Certidao(b, ano, numero).Ultima ?? throw new FaultException($"Certidão de Dívida Ativa {ano}/{numero} sem versão no AR.");

        // The petition of that year and number, added (integrated, since it comes from the program) when missing.
        static Peticao Peticao(BaseAR b, PeticaoContract p)
        {
            var peticao = b.Peticoes.FirstOrDefault(x => x.Ano == p.Ano && x.Numero == p.Numero);
            if (peticao == null)
                b.Peticoes.Add(peticao = new Peticao { ID = b.NovoIdPeticao(), Ano = p.Ano, Numero = p.Numero, Integrada = true });
            return peticao;
        }

        static CertidaoDividaAtivaContract Contrato(CDA c, Versao v, bool comXML, bool comPDF) => new CertidaoDividaAtivaContract
        {
            ID = v.ID, Ano = c.Ano, Numero = c.Numero, Nome = v.Nome, Valor = v.Valor, ValorUfir = v.ValorUfir,
            DataGeracao = v.DataGeracao, DataAtualizacao = v.DataAtualizacao, NumeroVersao = v.NumeroVersao,
            TipoCadastro = v.TipoCadastro, NumeroCadastro = v.NumeroCadastro, Situacao = v.Situacao, FaseCobranca = v.FaseCobranca,
            XML = comXML ? v.XML : null,
            PDF = comPDF ? v.PDF ?? PdfCDA.Gerar(v.XML, c.Ano, c.Numero) : null
        };

        static PeticaoContract Contrato(Peticao p, IEnumerable<CertidaoDividaAtivaContract> certidoes) => new PeticaoContract
        {
            ID = p.ID, Ano = p.Ano, Numero = p.Numero, DataAjuizamento = p.DataAjuizamento,
            NumeroProcessoDistribuicao = p.NumeroProcessoDistribuicao, IncricaoOAB = p.IncricaoOAB,
            NomeProcurador = p.NomeProcurador, Situacao = p.Situacao, CertidoesDividaAtiva = certidoes.ToList()
        };
    }
}
