/*
 * Runs a two-step challenge-response logon against a remote web service client. A SolicitaLogon
 * message is built, signed over its MessageBody element and sent. If the reply's first message
 * code is 0, the returned challenge is signed with PKCS#1, Base64-encoded and sent back in a
 * signed ConfirmaLogon message. Both calls use the same client instance, and the method returns
 * true only when both replies report code 0. Any other outcome stores the reply messages as
 * integration inconsistencies for the given process and phase, logs their descriptions and returns
 * false.
 */
using Foundation.Services;
using IXRORA.Core.ServicoSAJ;
using IXRORA.Dominio;
using IXRORA.Dominio.SAJ.Webservice;
using IXRORA.Negocio;
using System;
using System.IO;
using System.Linq;

namespace IXRORA.Core
{
    public class AutenticacaoServico : IAutenticacaoServico
    {
        /// <summary>
        /// numeroEnvio goes into the Code of both messages. codigoProcesso and fase are used only
        /// on failure, where a null codigoProcesso becomes 0 and the process lookup in
        /// SalvarInconsistencias decides whether anything is persisted.
        /// </summary>
        public bool EfetuaLogon(long numeroEnvio, int? codigoProcesso = null, FaseIntegracao fase = null)
        {
            var solicitaLogon = new SolicitaLogon()
            {
                MessageId = new MessageId()
                {
                    ServiceId = "SolicitaLogon",
                    Version = "1.0",
                    MsgDesc = "Solicitação do desafio de logon",
                    Code = numeroEnvio,
                    FromAddress = "PGE",
                    ToAddress = "TJ",
                    Date = DateTime.Now
                },
                MessageBody = String.Empty
            };

            var xmlSolicitaLogon = CertificateHelper.AssinarXml(XmlHelper.GerarXml(solicitaLogon), "MessageBody");

            var client = IntegracaoClientHelper.ObterClient();
            var reader = new StringReader(client.solicitaLogon(xmlSolicitaLogon));

            Message messageDes = XmlHelper.DeserializeXml<Message>(reader);
            // Only the first entry of Mensagens decides success; the full list is used only for
            // the inconsistency records and the log on failure.
            if (messageDes.MessageBody.Resposta.Mensagens[0].Codigo.Equals(0))
            {
                // The signature is computed over the challenge returned in this reply, and its
                // Base64 text becomes the body of the confirmation.
                string desafioCriptografado =
                    Convert.ToBase64String(
                        Cryptography.CreateSignaturePKCS1(messageDes.MessageBody.Resposta.Desafio));

                var confirmaLogon = new ConfirmaLogon()
                {
                    MessageId = new MessageId()
                    {
                        ServiceId = "ConfirmaLogon",
                        Version = "1.0",
                        MsgDesc = "Confirmação do desafio de login",
                        Code = numeroEnvio,
                        FromAddress = "PGE",
                        ToAddress = "TJ",
                        Date = DateTime.Now
                    },
                    MessageBody = new ConfirmaLogonBody(desafioCriptografado)
                };

                var xmlConfirmaLogon = CertificateHelper.AssinarXml(XmlHelper.GerarXml(confirmaLogon), "MessageBody");

                reader = new StringReader(client.confirmaLogon(xmlConfirmaLogon));

                messageDes = XmlHelper.DeserializeXml<Message>(reader);

                if (!messageDes.MessageBody.Resposta.Mensagens[0].Codigo.Equals(0))
                {
                    ServiceContext.GetService<IInconsistenciaIntegracaoServico>().SalvarInconsistencias(codigoProcesso ?? 0, messageDes.MessageBody.Resposta.Mensagens, fase);
                    LogHelper.EscreverLogErro(string.Join(Environment.NewLine, messageDes.MessageBody.Resposta.Mensagens.Select(x => x.Descricao).ToList()));
                    return false;
                }
                return true;
            }
            else
            {
                ServiceContext.GetService<IInconsistenciaIntegracaoServico>().SalvarInconsistencias(codigoProcesso ?? 0, messageDes.MessageBody.Resposta.Mensagens, fase);
                LogHelper.EscreverLogErro(string.Join(Environment.NewLine, messageDes.MessageBody.Resposta.Mensagens.Select(x => x.Descricao).ToList()));
                return false;
            }
        }
    }
}
