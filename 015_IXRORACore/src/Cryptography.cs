/*
 * Hashing, RSA signing and Base64 file conversion helpers. The signing method takes its key from
 * the authentication certificate found through CertificateHelper.
 */
using System;
using System.Linq;
using System.Text;
using IXRORA.Negocio;
using System.Security;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using Foundation.Services;
using System.IO;

namespace IXRORA.Core
{
    public class Cryptography
    {
        public static string GetHashSha1(string text)
        {
            using (var cryptoServiceProvider = new SHA1CryptoServiceProvider())
            {

                // Hashes the UTF-8 bytes and returns 40 lowercase hex characters, two per byte.
                var hash = cryptoServiceProvider.ComputeHash(Encoding.UTF8.GetBytes(text));
                var builder = new StringBuilder();
                foreach (var b in hash)
                    builder.Append(b.ToString("x2").ToLower());

                return builder.ToString();
            }
        }

        public static byte[] CreateSignaturePKCS1(string text)
        {
            var parametrosSAJService = ServiceContext.GetService<IParametrosSAJServico>();
            // This uses ISO-8859-1, unlike the UTF-8 in GetHashSha1, so text with non-ASCII
            // characters such as "é" hashes differently in the two methods.
            var textoByte = Encoding.GetEncoding("ISO-8859-1").GetBytes(text);

            var rsaFormatter = new RSAPKCS1SignatureFormatter(CertificateHelper.GetCertificateLocalMachine(parametrosSAJService.Parametros.NomeAmigavelCertAutenticacao,
                parametrosSAJService.CertificadoStoreLocation(parametrosSAJService.Parametros.LocalArmazenamentoCertAutenticacao),
                parametrosSAJService.CertificadoStoreName(parametrosSAJService.Parametros.NomeArmazenamentoCertAutenticacao)).PrivateKey);

            //Definindo o algoritmo de Hash  
            byte[] hash = null;
            using (var sha1Provider = new SHA1CryptoServiceProvider())
            {
                hash = sha1Provider.ComputeHash(textoByte);
            }

            // Must name the algorithm used to compute the digest above. The formatter then builds
            // a PKCS#1 v1.5 signature over that precomputed digest.
            rsaFormatter.SetHashAlgorithm("SHA1");

            //Criando assinatura para dados hash criados e retornando  
            return rsaFormatter.CreateSignature(hash);
        }

        public static string EncodeFileToBase64(string filePath)
        {

            using (FileStream fs = new FileStream(filePath, FileMode.Open, FileAccess.Read))
            {
                byte[] buffer = new byte[fs.Length];
                fs.Read(buffer, 0, Convert.ToInt32(fs.Length));

                // The output has a line break every 76 characters.
                return Convert.ToBase64String(buffer, Base64FormattingOptions.InsertLineBreaks);
            }
        }

        public static void DecodeFileFromBase64(string fileBase64Encoded, string fileOutputPath)
        {
            var bytes = Convert.FromBase64String(fileBase64Encoded);

            // CreateNew throws IOException when the file already exists.
            var fs = new FileStream(fileOutputPath, FileMode.CreateNew, FileAccess.Write,
                                    FileShare.None);
            fs.Write(bytes, 0, bytes.Length);
            fs.Close();
        }
    }
}
