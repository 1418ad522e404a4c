// Replacement of the Gestão de Documentos (GD) server: the fields of a request's body as the GD client and the token
// requests send them, multipart/form-data (its line breaks are the client's, "\n" under Mono) or form-urlencoded.
// A text is read as UTF-8, else in the Windows code page of a client that encodes with Encoding.Default; a file keeps
// its bytes.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;

namespace GDService
{
    class Formulario
    {
        readonly Dictionary<string, string> Campos = new Dictionary<string, string>();
        public readonly Dictionary<string, (string Nome, byte[] Dados)> Arquivos = new Dictionary<string, (string, byte[])>();

        public string Campo(string nome) => Campos.TryGetValue(nome, out string valor) ? valor : "";

        static readonly Encoding Utf8 = new UTF8Encoding(false, true);

        static string Texto(byte[] dados)
        {
            try
            {
                return Utf8.GetString(dados);
            }
            catch (DecoderFallbackException)
            {
                return Encoding.GetEncoding(1252).GetString(dados);
            }
        }

        public static Formulario Le(HttpListenerRequest pedido)
        {
            var f = new Formulario();
            byte[] corpo;
            using (var m = new MemoryStream())
            {
                pedido.InputStream.CopyTo(m);
                corpo = m.ToArray();
            }
            var tipo = pedido.ContentType ?? "";
            var limite = Regex.Match(tipo, "boundary=\"?([^\";]+)").Groups[1].Value;
            if (tipo.StartsWith("multipart/form-data") && limite != "")
            {
                var marca = Encoding.ASCII.GetBytes("--" + limite);
                var posicoes = new List<int>();
                for (int i = Indice(corpo, marca, 0); i >= 0; i = Indice(corpo, marca, i + marca.Length)) posicoes.Add(i);
                for (int n = 0; n + 1 < posicoes.Count; n++)
                {
                    int inicio = PulaQuebra(corpo, posicoes[n] + marca.Length), fim = posicoes[n + 1];
                    if (fim > inicio && corpo[fim - 1] == '\n') fim--;
                    if (fim > inicio && corpo[fim - 1] == '\r') fim--;
                    f.Parte(corpo, inicio, fim);
                }
            }
            else
            {
                foreach (var par in Encoding.ASCII.GetString(corpo).Split('&').Where(p => p != ""))
                {
                    var nv = par.Split(new[] { '=' }, 2);
                    f.Campos[Decodifica(nv[0])] = nv.Length > 1 ? Decodifica(nv[1]) : "";
                }
            }
            return f;
        }

        static string Decodifica(string s) => Uri.UnescapeDataString(s.Replace('+', ' '));

        // One part: its headers up to the first empty line (CRLF or LF), then its content.
        void Parte(byte[] corpo, int inicio, int fim)
        {
            int separa = -1, salto = 0;
            for (int i = inicio; i < fim && separa < 0; i++)
            {
                if (corpo[i] != '\n') continue;
                if (i + 1 < fim && corpo[i + 1] == '\n') { separa = i; salto = 2; }
                else if (i + 2 < fim && corpo[i + 1] == '\r' && corpo[i + 2] == '\n') { separa = i; salto = 3; }
            }
            if (separa < 0) return;
            var cabecalho = Texto(corpo.Skip(inicio).Take(separa - inicio).ToArray());
            var conteudo = new byte[fim - (separa + salto)];
            Array.Copy(corpo, separa + salto, conteudo, 0, conteudo.Length);
            var nome = Regex.Match(cabecalho, "(?<![a-z])name=\"([^\"]*)\"").Groups[1].Value;
            var arquivo = Regex.Match(cabecalho, "filename=\"([^\"]*)\"");
            if (arquivo.Success)
                Arquivos[nome] = (arquivo.Groups[1].Value, conteudo);
            else
                Campos[nome] = Texto(conteudo);
        }

        static int PulaQuebra(byte[] corpo, int i)
        {
            if (i < corpo.Length && corpo[i] == '\r') i++;
            if (i < corpo.Length && corpo[i] == '\n') i++;
            return i;
        }

        static int Indice(byte[] corpo, byte[] marca, int desde)
        {
            for (int i = desde; i <= corpo.Length - marca.Length; i++)
            {
                int j = 0;
                while (j < marca.Length && corpo[i + j] == marca[j]) j++;
                if (j == marca.Length) return i;
            }
            return -1;
        }
    }
}
