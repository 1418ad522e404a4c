using System.Collections.Generic;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using Org.BouncyCastle.Asn1;
using Org.BouncyCastle.Asn1.X509;

namespace IXRORA.Core
{
    public static partial class IcpBrasil
    {
        /// <summary>
        /// The otherName entries of the certificate's subject alternative name, by OID (the ICP-Brasil
        /// 2.16.76.1.3.x fields): octet strings read as ISO-8859-1 text, string types as they are.
        /// Empty when the certificate has no such extension.
        /// </summary>
        private static IDictionary<string, string> ExtrairValores(X509Certificate2 certificado)
        {
            var valores = new Dictionary<string, string>();

            var extensao = certificado.Extensions["2.5.29.17"];
            if (extensao == null)
                return valores;

            var nomes = GeneralNames.GetInstance(Asn1Object.FromByteArray(extensao.RawData));
            foreach (var nome in nomes.GetNames())
            {
                if (nome.TagNo != GeneralName.OtherName)
                    continue;

                var sequencia = Asn1Sequence.GetInstance(nome.Name);
                var oid = DerObjectIdentifier.GetInstance(sequencia[0]).Id;
                var valor = Asn1TaggedObject.GetInstance(sequencia[1]).GetExplicitBaseObject();

                var octetos = valor as Asn1OctetString;
                var texto = valor as IAsn1String;
                if (octetos != null)
                    valores[oid] = Encoding.GetEncoding("ISO-8859-1").GetString(octetos.GetOctets());
                else if (texto != null)
                    valores[oid] = texto.GetString();
            }

            return valores;
        }
    }
}
