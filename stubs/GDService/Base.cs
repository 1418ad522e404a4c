// Replacement of the Gestão de Documentos (GD) server: its data. The tables (Tabelas.xml, Contas.xml) are read beside the
// program on each request; what the callers send is kept in <data folder>/GD.xml, read and written on each request so a
// test may look at it (or change it) between calls:
// <GD><Usuario municipio="" entidade="" token="" email="" nome="" cpf="" setor="" funcao="" perfil="" notifica=""/>
//     <Documento id="" municipio="" entidade="" numero="" exercicio="" categoria="" tipo="" nome="" emitente=""
//                integracao="" status="pendente|cancelado" recebido="" arquivo="documentos/<id>.pdf">
//       <Assinante nome="" email="" cpf="" tipo="" assinado=""/></Documento>
//     <Token valor="" realm="" usuario="" cliente="" emitido=""/></GD>
using System;
using System.IO;
using System.Xml.Linq;

namespace GDService
{
    static class Base
    {
        public static string Pasta;
        public static string Arquivo => Path.Combine(Pasta, "GD.xml");
        static readonly object Trava = new object();

        public static XElement Tabela(string nome) => XElement.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, nome));

        // Runs an operation on the data and writes them back.
        public static T Usar<T>(Func<XElement, T> operacao)
        {
            lock (Trava)
            {
                var b = File.Exists(Arquivo) ? XElement.Load(Arquivo) : new XElement("GD");
                var r = operacao(b);
                Directory.CreateDirectory(Pasta);
                b.Save(Arquivo);
                return r;
            }
        }

        public static void Usar(Action<XElement> operacao) => Usar(b => { operacao(b); return 0; });

        public static T Ler<T>(Func<XElement, T> consulta)
        {
            lock (Trava) return consulta(File.Exists(Arquivo) ? XElement.Load(Arquivo) : new XElement("GD"));
        }
    }
}
