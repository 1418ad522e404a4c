// Replacement of the AR integration server for this machine: its data file (<data folder>/AR.xml), read and written
// on every call, so a test may write CDAs into it before or between calls. Layout:
// <AR><CDA Ano="" Numero="" Integrada="false"><Versao ID="" NumeroVersao="" Nome="" Valor="" ...><XML>..</XML><PDF>base64</PDF></Versao></CDA>
//     <Peticao ID="" Ano="" Numero="" Integrada="false" ...><DataAjuizamento>..</DataAjuizamento><CDA Ano="" Numero=""/></Peticao></AR>
// An ID left out (0) is given the next free one when the file is read.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Serialization;

namespace ARService
{
    [XmlRoot("AR")]
    public class BaseAR
    {
        public static string Pasta;
        public static string Arquivo => Path.Combine(Pasta, "AR.xml");
        static readonly object Trava = new object();
        static readonly XmlSerializer Serializador = new XmlSerializer(typeof(BaseAR));

        [XmlElement("CDA")] public List<CDA> Certidoes = new List<CDA>();
        [XmlElement("Peticao")] public List<Peticao> Peticoes = new List<Peticao>();

        // Each call reads the file, runs the operation and writes the file back (with any ID given on reading).
        public static T Usar<T>(Func<BaseAR, T> operacao)
        {
            lock (Trava)
            {
                var b = Carregar();
                var r = operacao(b);
                Directory.CreateDirectory(Pasta);
                using (var w = File.Create(Arquivo)) Serializador.Serialize(w, b);
                return r;
            }
        }

        public static void Usar(Action<BaseAR> operacao) => Usar(b => { operacao(b); return 0; });

        static BaseAR Carregar()
        {
            if (!File.Exists(Arquivo)) return new BaseAR();
            BaseAR b;
            using (var r = File.OpenRead(Arquivo)) b = (BaseAR)Serializador.Deserialize(r);
            foreach (var v in b.Certidoes.SelectMany(c => c.Versoes).Where(v => v.ID == 0)) v.ID = b.Certidoes.SelectMany(c => c.Versoes).Max(x => x.ID) + 1;
            foreach (var p in b.Peticoes.Where(p => p.ID == 0)) p.ID = b.NovoIdPeticao();
            return b;
        }

        public int NovoIdPeticao() => Peticoes.Count == 0 ? 1 : Peticoes.Max(p => p.ID) + 1;

        public CDA Certidao(short ano, int numero) => Certidoes.FirstOrDefault(c => c.Ano == ano && c.Numero == numero);

        public CDA CertidaoDaVersao(int id) => Certidoes.FirstOrDefault(c => c.Versoes.Any(v => v.ID == id));
    }

    public class CDA
    {
        [XmlAttribute] public short Ano;
        [XmlAttribute] public int Numero;
        [XmlAttribute] public bool Integrada;
        [XmlElement("Versao")] public List<Versao> Versoes = new List<Versao>();

        public Versao Ultima => Versoes.OrderBy(v => v.NumeroVersao).LastOrDefault();
    }

    public class Versao
    {
        [XmlAttribute] public int ID;
        [XmlAttribute] public short NumeroVersao;
        [XmlAttribute] public string Nome;
        [XmlAttribute] public decimal Valor;
        [XmlAttribute] public decimal ValorUfir;
        [XmlAttribute] public DateTime DataGeracao;
        [XmlAttribute] public DateTime DataAtualizacao;
        [XmlAttribute] public short TipoCadastro;
        [XmlAttribute] public long NumeroCadastro;
        [XmlAttribute] public short Situacao;
        [XmlAttribute] public short FaseCobranca;
        public string XML;
        public byte[] PDF;
    }

    public class Peticao
    {
        [XmlAttribute] public int ID;
        [XmlAttribute] public short Ano;
        [XmlAttribute] public int Numero;
        [XmlAttribute] public string NumeroProcessoDistribuicao;
        [XmlAttribute] public string IncricaoOAB;
        [XmlAttribute] public string NomeProcurador;
        [XmlAttribute] public short Situacao;
        [XmlAttribute] public bool Integrada;
        public DateTime? DataAjuizamento;
        [XmlElement("CDA")] public List<ReferenciaCDA> Certidoes = new List<ReferenciaCDA>();
    }

    public class ReferenciaCDA
    {
        [XmlAttribute] public short Ano;
        [XmlAttribute] public int Numero;
    }
}
