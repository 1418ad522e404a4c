// Replacement of the AR integration server ("GARMETIX AR - Integração") for this machine: hosts 003's WCF contracts
// with BasicHttpBinding on 127.0.0.1. Usage: ARService.exe <port> <data folder>; the data live in <data folder>/AR.xml.
using System;
using System.ServiceModel;
using System.Threading;
using DRAVIREL.Integracao.Contracts;

namespace ARService
{
    static class Program
    {
        static int Main(string[] args)
        {
            if (args.Length < 2 || !int.TryParse(args[0], out int porta))
            {
                Console.Error.WriteLine("Uso: ARService.exe <porta> <pasta de dados>");
                return 2;
            }
            BaseAR.Pasta = args[1];
            BaseAR.Usar(b => { });   // creates the folder and the data file, numbers what came without ID

            var host = new ServiceHost(new ServicoAR(), new Uri($"http://127.0.0.1:{porta}/"));
            host.AddServiceEndpoint(typeof(ICertidaoDividaAtivaService), Binding(), "CertidaoDividaAtivaService.svc");
            host.AddServiceEndpoint(typeof(IPeticaoService), Binding(), "PeticaoService.svc");
            host.Open();
            Console.WriteLine($"AR: http://127.0.0.1:{porta}/ (dados em {BaseAR.Arquivo})");
            Thread.Sleep(Timeout.Infinite);
            return 0;
        }

        // CDAs carry their XML and PDF inline, so the message and string limits are lifted.
        static BasicHttpBinding Binding() => new BasicHttpBinding
        {
            MaxReceivedMessageSize = int.MaxValue,
            MaxBufferSize = int.MaxValue,
            ReaderQuotas = System.Xml.XmlDictionaryReaderQuotas.Max
        };
    }
}
