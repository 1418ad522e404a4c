/*
 * XmlSerializer wrappers for reading and writing objects as ISO-8859-1 XML. ExtrairResposta turns
 * a Base64 zipped reply into an object: it writes the zip file, extracts it, then deserializes one
 * file from the extracted contents.
 */
using System.IO;
using System.Text;
using System.Xml;
using System.Xml.Serialization;
using IXRORA.Negocio;
using Foundation.Services;
using System.IO.Compression;

namespace IXRORA.Core
{
    public class XmlHelper
    {
        public static T DeserializeXml<T>(StringReader reader)
        {
            var xmlSerializer = new XmlSerializer(typeof(T));
            return (T)xmlSerializer.Deserialize(reader);
        }

        public static T DeserializeXml<T>(Stream reader)
        {
            var xmlSerializer = new XmlSerializer(typeof(T));

            return (T)xmlSerializer.Deserialize(reader);
        }

        public static string GerarXml(object objectToConvert)
        {
            // Serializes with the runtime type, so subclasses keep their own members.
            var ser = new XmlSerializer(objectToConvert.GetType());

            var sb = new StringWriterWithEncoding(Encoding.GetEncoding("ISO-8859-1"));

            // The declaration names ISO-8859-1 because the writer reports that encoding, while the
            // returned string is ordinary .NET text.
            var xws = new XmlWriterSettings { NewLineHandling = NewLineHandling.None };

            var xw = XmlWriter.Create(sb, xws);

            ser.Serialize(xw, objectToConvert);

            return sb.ToString();
        }

        public static T ExtrairResposta<T>(string caminhoZipDescompactado, string caminhoZip, string retorno, string caminhoArquivoResposta)
        {
            var retornoObjeto = default(T);

            // This fails if caminhoZip already exists (CreateNew), and ExtractToDirectory fails
            // when an extracted file already exists, so callers must pass fresh paths.
            Cryptography.DecodeFileFromBase64(retorno, caminhoZip);
            ZipFile.ExtractToDirectory(caminhoZip, caminhoZipDescompactado);

            // caminhoArquivoResposta must point to a file produced by the extraction, normally one
            // inside caminhoZipDescompactado.
            using (var reader = new FileStream(caminhoArquivoResposta, FileMode.Open))
            {
                retornoObjeto = XmlHelper.DeserializeXml<T>(reader);
            }

            return retornoObjeto;
        }
    }
}
