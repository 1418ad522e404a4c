/*
 * Declares the operations of the SAJ court service ServicoPJ and a ClientBase proxy that forwards
 * each call unchanged to its WCF channel. Every operation carries plain strings or nullable ints
 * and returns a string, so composing the request text and reading the reply fall to the callers;
 * the proxy only transports them. A caller builds the client, sets its endpoint address, then
 * calls the operations, each one synchronous SOAP request and reply.
 */
using System.ServiceModel;

namespace IXRORA.Core.ServicoSAJ
{
    /// <summary>
    /// The SAJ court service "ServicoPJ", as the VB WebServiceSAJ proxy of 018 declares it: the
    /// operations 015 calls. Empty Action, any reply action; parameters in0/in1 and the reply "out"
    /// are the element names on the wire.
    /// </summary>
    [ServiceContract(Namespace = "ServicoPJ", ConfigurationName = "ServicoSAJ.ServicoPJPortType")]
    public interface ServicoPJPortType
    {
        /// <summary>
        /// With Action empty, WCF sends an empty SOAPAction header, so the service tells the
        /// operations apart by the name of the body element alone.
        /// </summary>
        [OperationContract(Action = "", ReplyAction = "*")]
        [return: MessageParameter(Name = "out")]
        string solicitaLogon(string in0);

        [OperationContract(Action = "", ReplyAction = "*")]
        [return: MessageParameter(Name = "out")]
        string confirmaLogon(string in0);

        [OperationContract(Action = "", ReplyAction = "*")]
        [return: MessageParameter(Name = "out")]
        string ajuizar(string in0, string in1);

        [OperationContract(Action = "", ReplyAction = "*")]
        [return: MessageParameter(Name = "out")]
        string peticionarIntermediariaDiversa(string in0, string in1);

        [OperationContract(Action = "", ReplyAction = "*")]
        [return: MessageParameter(Name = "out")]
        string SolicitacaoIntimacaoCiencia(string in0, string in1);

        [OperationContract(Action = "", ReplyAction = "*")]
        [return: MessageParameter(Name = "out")]
        string getForosEVaras();

        /// <summary>
        /// The nullable ints let a caller send null in place of a number; what a null means is
        /// decided by the service, not by this code.
        /// </summary>
        [OperationContract(Action = "", ReplyAction = "*")]
        [return: MessageParameter(Name = "out")]
        string getAreasCompetenciasEClasses(int? in0);

        [OperationContract(Action = "", ReplyAction = "*")]
        [return: MessageParameter(Name = "out")]
        string getAssuntos(int? in0, int? in1);

        [OperationContract(Action = "", ReplyAction = "*")]
        [return: MessageParameter(Name = "out")]
        string getTiposDiversas();

        [OperationContract(Action = "", ReplyAction = "*")]
        [return: MessageParameter(Name = "out")]
        string getTiposDocDigital();
    }

    /// <summary>
    /// WCF client of ServicoPJ; IntegracaoClientHelper points it at ParametroSAJ.dsUrlSAJ.
    /// </summary>
    public class ServicoPJPortTypeClient : ClientBase<ServicoPJPortType>, ServicoPJPortType
    {
        /// <summary>
        /// SOAP 1.1 over HTTP (a plain BasicHttpBinding, replies as large as the court's zips); the
        /// caller sets Endpoint.Address from the SAJ settings before any call.
        /// </summary>
        public ServicoPJPortTypeClient()
            : base(new BasicHttpBinding { MaxReceivedMessageSize = int.MaxValue }, new EndpointAddress("http://localhost/ServicoPJ"))
        {
        }

        /// <summary>
        /// Takes a binding and an address from the caller, for instance a binding with other quotas
        /// or transport security, in place of the defaults of the parameterless constructor.
        /// </summary>
        public ServicoPJPortTypeClient(System.ServiceModel.Channels.Binding binding, EndpointAddress remoteAddress)
            : base(binding, remoteAddress)
        {
        }

        /// <summary>
        /// Each member here only passes its arguments to Channel; ClientBase builds that channel
        /// from the endpoint on first use, which is why the address must be in place before the
        /// first call.
        /// </summary>
        public string solicitaLogon(string in0)
        {
            return Channel.solicitaLogon(in0);
        }

        public string confirmaLogon(string in0)
        {
            return Channel.confirmaLogon(in0);
        }

        public string ajuizar(string in0, string in1)
        {
            return Channel.ajuizar(in0, in1);
        }

        public string peticionarIntermediariaDiversa(string in0, string in1)
        {
            return Channel.peticionarIntermediariaDiversa(in0, in1);
        }

        public string SolicitacaoIntimacaoCiencia(string in0, string in1)
        {
            return Channel.SolicitacaoIntimacaoCiencia(in0, in1);
        }

        public string getForosEVaras()
        {
            return Channel.getForosEVaras();
        }

        public string getAreasCompetenciasEClasses(int? in0)
        {
            return Channel.getAreasCompetenciasEClasses(in0);
        }

        public string getAssuntos(int? in0, int? in1)
        {
            return Channel.getAssuntos(in0, in1);
        }

        public string getTiposDiversas()
        {
            return Channel.getTiposDiversas();
        }

        public string getTiposDocDigital()
        {
            return Channel.getTiposDocDigital();
        }
    }
}
