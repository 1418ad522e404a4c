// Replacement of the Gestão de Documentos (GD) server that 026's clsGestaoDocumentos calls, for this machine: on
// 127.0.0.1, the requests of provider 2 (eDocsManager, under /api/{município}/{entidade}/...) and, on the same server,
// those of the other provider (/GestaoDocumentos/api/documentos/..., its tenant in the X-Tenant-Municipio and
// X-Tenant-Entidade headers, a bearer token from the token request required), and a plain stand-in for the OpenID
// Connect token request (/auth/realms/{realm}/protocol/openid-connect/token, password grant) that both the GD client
// ([AUTH] Servidor) and the login unificado ([LOGIN] Servidor) make. Usage: GDService.exe <port> <data folder>.
// Tabelas.xml and Contas.xml beside the program hold the tables and the sign-in accounts; what the callers send is
// kept in <data folder>/GD.xml (Base.cs).
using System;
using System.Linq;
using System.Net;
using System.Text;
using System.Xml.Linq;
using Newtonsoft.Json.Linq;

namespace GDService
{
    static class Program
    {
        static int Main(string[] args)
        {
            if (args.Length < 2 || !int.TryParse(args[0], out int porta))
            {
                Console.Error.WriteLine("Uso: GDService.exe <porta> <pasta de dados>");
                return 2;
            }
            Base.Pasta = args[1];
            var ouvinte = new HttpListener();
            ouvinte.Prefixes.Add($"http://127.0.0.1:{porta}/");
            ouvinte.Start();
            Console.WriteLine($"GD: http://127.0.0.1:{porta}/ (dados em {Base.Arquivo})");
            while (true)
            {
                var contexto = ouvinte.GetContext();
                Resposta resposta;
                try
                {
                    resposta = Atende(contexto.Request);
                }
                catch (Exception ex)
                {
                    resposta = Resposta.Erro(500, ex.Message);
                }
                Console.WriteLine($"{contexto.Request.HttpMethod} {contexto.Request.Url.AbsolutePath} -> {resposta.Status}");
                Enviar(contexto.Response, resposta);
            }
        }

        static Resposta Atende(HttpListenerRequest pedido)
        {
            var partes = pedido.Url.AbsolutePath.Trim('/').Split('/').Select(Uri.UnescapeDataString).ToArray();
            bool Caminho(params string[] inicio) => partes.Length >= inicio.Length && inicio.Select((p, i) => p == null || p == partes[i]).All(x => x);

            if (partes.Length == 6 && Caminho("auth", "realms", null, "protocol", "openid-connect", "token"))
                return pedido.HttpMethod == "POST" ? Token(partes[2], Formulario.Le(pedido)) : Resposta.Erro(405, "Método não permitido.");

            if (partes.Length >= 3 && Caminho("api"))
                return GestaoDocumentos.Atende(pedido, partes[1], partes[2], partes.Skip(3).ToArray());

            if (Caminho("GestaoDocumentos", "api", "documentos"))
            {
                string municipio = pedido.Headers["X-Tenant-Municipio"] ?? "", entidade = pedido.Headers["X-Tenant-Entidade"] ?? "";
                var autorizacao = pedido.Headers["Authorization"] ?? "";
                var token = autorizacao.StartsWith("Bearer ") ? autorizacao.Substring(7).Trim() : "";
                if (token == "" || !Base.Ler(b => b.Elements("Token").Any(t => (string)t.Attribute("valor") == token && (string)t.Attribute("realm") == municipio)))
                    return Resposta.Erro(401, "Token de acesso inválido ou ausente.");
                return GestaoDocumentos.Atende(pedido, municipio, entidade, partes.Skip(3).ToArray());
            }
            return Resposta.Erro(404, "Recurso não encontrado: " + pedido.Url.AbsolutePath);
        }

        // The password grant: the account of the realm in Contas.xml with that user and password gets a new token, kept
        // so that the GD requests accept it; a wrong user or password is 401, an account marked acesso="nao" 403.
        static Resposta Token(string realm, Formulario formulario)
        {
            JObject Falha(string erro, string descricao) => new JObject { ["error"] = erro, ["error_description"] = descricao };
            if (formulario.Campo("grant_type") != "password")
                return new Resposta(400, Falha("unsupported_grant_type", "Apenas grant_type=password é aceito."));
            var contas = Base.Tabela("Contas.xml").Elements("Conta").Where(c => (string)c.Attribute("realm") == realm).ToList();
            if (contas.Count == 0) return new Resposta(404, Falha("invalid_request", $"Realm {realm} não existe."));
            var usuario = formulario.Campo("username");
            var conta = contas.FirstOrDefault(c => (string)c.Attribute("usuario") == usuario && (string)c.Attribute("senha") == formulario.Campo("password"));
            if (conta == null) return new Resposta(401, Falha("invalid_grant", "Usuário ou senha inválidos."));
            if ((string)conta.Attribute("acesso") == "nao") return new Resposta(403, Falha("access_denied", "Usuário sem permissão de acesso."));

            var token = Guid.NewGuid().ToString("N");
            Base.Usar(b => b.Add(new XElement("Token", new XAttribute("valor", token),
                new XAttribute("realm", realm), new XAttribute("usuario", usuario),
                new XAttribute("cliente", formulario.Campo("client_id")), new XAttribute("emitido", DateTime.Now.ToString("s")))));
            return new Resposta(200, new JObject { ["access_token"] = token, ["token_type"] = "Bearer", ["expires_in"] = 3600, ["scope"] = "openid" });
        }

        static void Enviar(HttpListenerResponse saida, Resposta resposta)
        {
            var bytes = new UTF8Encoding(false).GetBytes(resposta.Corpo.ToString(Newtonsoft.Json.Formatting.None));
            saida.StatusCode = resposta.Status;
            saida.ContentType = "application/json; charset=utf-8";
            saida.ContentLength64 = bytes.Length;
            saida.OutputStream.Write(bytes, 0, bytes.Length);
            saida.Close();
        }
    }

    // An answer: its HTTP status and its JSON; an error of the GD requests is {"erro": text}, which the client shows
    // after the status (clsGestaoDocumentos' zzzTrataErro).
    class Resposta
    {
        public readonly int Status;
        public readonly JToken Corpo;

        public Resposta(int status, JToken corpo)
        {
            Status = status;
            Corpo = corpo;
        }

        public static Resposta Erro(int status, string texto) => new Resposta(status, new JObject { ["erro"] = texto });
    }
}
