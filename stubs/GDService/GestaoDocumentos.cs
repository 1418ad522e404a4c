// Replacement of the Gestão de Documentos (GD) server: the requests of 026's clsGestaoDocumentos for one entity (its
// município and entidade), those of provider 2 and of the other provider alike. Users are registered by the entity's
// administrator token and get a token of their own; documents are kept with their file, their signers and a status
// ("pendente" until cancelled); a user's notifications are the documents still waiting for the user's signature.
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Xml.Linq;
using Newtonsoft.Json.Linq;

namespace GDService
{
    static class GestaoDocumentos
    {
        public static Resposta Atende(HttpListenerRequest pedido, string municipio, string entidade, string[] op)
        {
            var tabelas = Base.Tabela("Tabelas.xml");
            var ent = tabelas.Elements("Entidade").FirstOrDefault(e => (string)e.Attribute("municipio") == municipio && (string)e.Attribute("entidade") == entidade);
            if (ent == null) return Resposta.Erro(404, $"Entidade {municipio}/{entidade} não cadastrada no Processo Digital.");
            bool DaEntidade(XElement x) => (string)x.Attribute("municipio") == municipio && (string)x.Attribute("entidade") == entidade;
            bool Get = pedido.HttpMethod == "GET", Post = pedido.HttpMethod == "POST";
            string Op(int i) => i < op.Length ? op[i] : null;

            switch (Op(0))
            {
                case "dadosUsuario" when Get && op.Length == 2:
                    var usuario = Base.Ler(b => b.Elements("Usuario").FirstOrDefault(u => DaEntidade(u) && Igual((string)u.Attribute("email"), op[1])));
                    return usuario == null ? Resposta.Erro(404, $"Usuário {op[1]} não cadastrado.") : new Resposta(200, new JObject { ["usuario"] = Usuario(usuario) });
                case "usuario" when Post && op.Length == 1:
                    return GravaUsuario(tabelas, ent, Formulario.Le(pedido), DaEntidade);
                case "listarSetor" when Get && op.Length == 1:
                    return new Resposta(200, new JArray(tabelas.Elements("Setor").Select(s => new JObject { ["id_setor"] = (int)s.Attribute("id"), ["setor"] = s.Value })));
                case "buscarAssunto" when Post && op.Length == 1:
                    var filtro = Formulario.Le(pedido);
                    return new Resposta(200, new JArray(tabelas.Elements("Assunto")
                        .Where(a => (filtro.Campo("idDocumento") == "" || (string)a.Attribute("modulo") == filtro.Campo("idDocumento")) &&
                                    (filtro.Campo("idAssunto") == "" || (string)a.Attribute("id") == filtro.Campo("idAssunto")) &&
                                    a.Value.IndexOf(filtro.Campo("assunto"), StringComparison.CurrentCultureIgnoreCase) >= 0)
                        .Select(a => new JObject { ["id_assunto"] = (int)a.Attribute("id"), ["assunto"] = a.Value })));
                case "modulos" when Get && op.Length == 1:
                    return new Resposta(200, new JObject { ["detail"] = new JArray(tabelas.Elements("Modulo").Select(m =>
                        new JObject { ["id_documento"] = (string)m.Attribute("id"), ["grupo"] = (string)m.Attribute("grupo"), ["documento"] = m.Value })) });
                case "documento" when Post && op.Length == 1:
                case "upload" when Post && op.Length == 1:
                    return Publica(tabelas, Formulario.Le(pedido), op[0] == "documento", municipio, entidade, DaEntidade);
                case "documento" when Post && Op(1) == "obter" && op.Length == 2:
                    var f = Formulario.Le(pedido);
                    return Documento(b => b.Elements("Documento").FirstOrDefault(d => DaEntidade(d) &&
                        (string)d.Attribute("numero") == f.Campo("num") && (string)d.Attribute("exercicio") == f.Campo("ano") &&
                        (f.Campo("id_documento") == "" || (string)d.Attribute("categoria") == f.Campo("id_documento")) &&
                        (f.Campo("id_assunto") == "" || (string)d.Attribute("tipo") == f.Campo("id_assunto"))));
                case "obter" when Get && op.Length == 2:
                    return Documento(b => b.Elements("Documento").FirstOrDefault(d => DaEntidade(d) && (string)d.Attribute("id") == op[1]));
                case "documento" when Get && Op(1) == "status" && op.Length == 4:
                    return Status(op[2], op[3], DaEntidade);
                case "notificacoes" when Post && op.Length == 1:
                    return Notificacoes(Formulario.Le(pedido), DaEntidade);
                case "cancelar" when Post && op.Length <= 2:
                    var c = Formulario.Le(pedido);
                    return Cancela(op.Length == 2 ? op[1] : c.Campo("hashPai"), c.Campo("origemUsuarioEmail"), DaEntidade);
            }
            return Resposta.Erro(404, "Recurso não encontrado: " + pedido.Url.AbsolutePath);
        }

        static bool Igual(string a, string b) => string.Equals(a ?? "", b ?? "", StringComparison.OrdinalIgnoreCase);

        static string Digitos(string s) => new string((s ?? "").Where(char.IsDigit).ToArray());

        static JObject Usuario(XElement u) => new JObject
        {
            ["usuario_token_entrada"] = (string)u.Attribute("token"), ["nome"] = (string)u.Attribute("nome"), ["email"] = (string)u.Attribute("email"),
            ["id_setor"] = (string)u.Attribute("setor"), ["funcao"] = (string)u.Attribute("funcao")
        };

        // A new user of the entity, registered by its administrator's token, with a setor of the tables; the answer
        // carries the user's own token.
        static Resposta GravaUsuario(XElement tabelas, XElement ent, Formulario f, Func<XElement, bool> daEntidade)
        {
            if (f.Campo("usuarioTokenEntrada") != (string)ent.Attribute("tokenAdministrador")) return Resposta.Erro(401, "Token de administrador inválido.");
            foreach (var campo in new[] { "nome", "email", "idSetor" })
                if (f.Campo(campo).Trim() == "") return Resposta.Erro(400, $"Campo obrigatório não informado: {campo}.");
            var email = f.Campo("email").Trim();
            if (!email.Contains("@")) return Resposta.Erro(400, $"E-mail inválido: {email}.");
            if (!tabelas.Elements("Setor").Any(s => (string)s.Attribute("id") == f.Campo("idSetor").Trim())) return Resposta.Erro(400, $"Setor {f.Campo("idSetor")} não cadastrado.");
            return Base.Usar(b =>
            {
                if (b.Elements("Usuario").Any(u => daEntidade(u) && Igual((string)u.Attribute("email"), email))) return Resposta.Erro(409, $"Usuário {email} já cadastrado.");
                var novo = new XElement("Usuario", new XAttribute("municipio", ent.Attribute("municipio").Value), new XAttribute("entidade", ent.Attribute("entidade").Value),
                    new XAttribute("token", Guid.NewGuid().ToString("N")), new XAttribute("email", email), new XAttribute("nome", f.Campo("nome").Trim()),
                    new XAttribute("cpf", Digitos(f.Campo("cpfCnpj"))), new XAttribute("setor", f.Campo("idSetor").Trim()), new XAttribute("funcao", f.Campo("funcao").Trim()),
                    new XAttribute("perfil", f.Campo("perfil")), new XAttribute("notifica", f.Campo("notifica")));
                b.Add(novo);
                return new Resposta(200, new JObject { ["usuario"] = Usuario(novo) });
            });
        }

        // A document sent for signature: its data (JSON, as an object or the client's one-row array) and its file.
        // Provider 2's documents (/documento) need signers and a type of document (an assunto of the tables).
        static Resposta Publica(XElement tabelas, Formulario f, bool provedor2, string municipio, string entidade, Func<XElement, bool> daEntidade)
        {
            if (!f.Arquivos.TryGetValue("documento", out var arquivo) || arquivo.Dados.Length == 0) return Resposta.Erro(400, "Arquivo do documento não enviado.");
            JObject dados;
            try
            {
                var json = JToken.Parse(f.Campo("dados"));
                dados = (json as JArray)?.First as JObject ?? (JObject)json;
            }
            catch (Exception ex)
            {
                return Resposta.Erro(400, "Dados do documento inválidos: " + ex.Message);
            }
            string D(string nome) => ((string)dados[nome] ?? "").Trim();
            var assinantes = (dados["assinantes"] as JArray ?? new JArray()).OfType<JObject>().ToList();
            if (provedor2 && assinantes.Count == 0) return Resposta.Erro(400, "Nenhum assinante informado.");
            if (provedor2 && !tabelas.Elements("Assunto").Any(a => (string)a.Attribute("id") == D("tipo_documento"))) return Resposta.Erro(400, $"Tipo de documento {D("tipo_documento")} não cadastrado.");
            var semEmail = assinantes.FirstOrDefault(a => ((string)a["email"] ?? "").Trim() == "");
            if (semEmail != null) return Resposta.Erro(400, $"Assinante sem e-mail: {(string)semEmail["nome"]}.");

            return Base.Usar(b =>
            {
                var integracao = D("id_integracao");
                if (integracao != "" && b.Elements("Documento").Any(d => (string)d.Attribute("integracao") == integracao)) return Resposta.Erro(409, $"Documento {integracao} já recebido.");
                var exercicio = D("exercicio") != "" ? D("exercicio") : DateTime.Now.Year.ToString();
                var numero = D("numero_documento") != "" ? D("numero_documento")
                    : (b.Elements("Documento").Count(d => daEntidade(d) && (string)d.Attribute("exercicio") == exercicio) + 1).ToString();
                var id = Guid.NewGuid().ToString("N");
                var nomeArquivo = Path.Combine("documentos", id + Path.GetExtension(arquivo.Nome.Replace('\\', '/')));
                Directory.CreateDirectory(Path.Combine(Base.Pasta, "documentos"));
                File.WriteAllBytes(Path.Combine(Base.Pasta, nomeArquivo), arquivo.Dados);
                b.Add(new XElement("Documento", new XAttribute("id", id), new XAttribute("municipio", municipio), new XAttribute("entidade", entidade),
                    new XAttribute("numero", numero), new XAttribute("exercicio", exercicio), new XAttribute("categoria", D("id_assunto")), new XAttribute("tipo", D("tipo_documento")),
                    new XAttribute("nome", D("nome_documento") != "" ? D("nome_documento") : Path.GetFileName(arquivo.Nome.Replace('\\', '/'))),
                    new XAttribute("emitente", D("email_emitente")), new XAttribute("integracao", integracao), new XAttribute("status", "pendente"),
                    new XAttribute("recebido", DateTime.Now.ToString("s")), new XAttribute("arquivo", nomeArquivo),
                    assinantes.Select(a => new XElement("Assinante", new XAttribute("nome", (string)a["nome"] ?? ""), new XAttribute("email", ((string)a["email"]).Trim()),
                        new XAttribute("cpf", Digitos((string)a["cpf"])), new XAttribute("tipo", (string)a["tipo"] ?? ""), new XAttribute("assinado", "")))));
                return new Resposta(200, new JObject { ["id"] = id, ["hash"] = id, ["numero_documento"] = numero, ["exercicio"] = exercicio, ["status"] = "pendente" });
            });
        }

        // A document found, with its data, its status and its file (base64).
        static Resposta Documento(Func<XElement, XElement> busca)
        {
            var d = Base.Ler(busca);
            if (d == null) return Resposta.Erro(404, "Documento não encontrado.");
            return new Resposta(200, new JObject
            {
                ["id"] = (string)d.Attribute("id"), ["hash"] = (string)d.Attribute("id"), ["numero_documento"] = (string)d.Attribute("numero"),
                ["exercicio"] = (string)d.Attribute("exercicio"), ["id_assunto"] = (string)d.Attribute("tipo"), ["nome_documento"] = (string)d.Attribute("nome"),
                ["email_emitente"] = (string)d.Attribute("emitente"), ["status"] = (string)d.Attribute("status"), ["recebido"] = (string)d.Attribute("recebido"),
                ["documento"] = Convert.ToBase64String(File.ReadAllBytes(Path.Combine(Base.Pasta, (string)d.Attribute("arquivo"))))
            });
        }

        static XElement UsuarioDoToken(XElement b, string token, Func<XElement, bool> daEntidade) =>
            b.Elements("Usuario").FirstOrDefault(u => daEntidade(u) && token != "" && (string)u.Attribute("token") == token);

        // Signers of a document, as the client's status reads them: the date and time of each signature (empty while
        // it waits).
        static Resposta Status(string id, string token, Func<XElement, bool> daEntidade)
        {
            return Base.Ler(b =>
            {
                if (UsuarioDoToken(b, token, daEntidade) == null) return Resposta.Erro(401, "Token de usuário inválido.");
                var d = b.Elements("Documento").FirstOrDefault(x => daEntidade(x) && (string)x.Attribute("id") == id);
                if (d == null) return Resposta.Erro(404, "Documento não encontrado.");
                return new Resposta(200, new JObject
                {
                    ["id"] = id, ["status"] = (string)d.Attribute("status"), ["nome_documento"] = (string)d.Attribute("nome"),
                    ["statusAssinates"] = new JArray(d.Elements("Assinante").Select(a =>
                    {
                        var assinado = (string)a.Attribute("assinado");
                        return new JObject
                        {
                            ["data"] = assinado == "" ? "" : DateTime.Parse(assinado).ToString("dd/MM/yyyy"), ["hora"] = assinado == "" ? "" : DateTime.Parse(assinado).ToString("HH:mm"),
                            ["nmAssinante"] = (string)a.Attribute("nome"), ["email"] = (string)a.Attribute("email")
                        };
                    }))
                });
            });
        }

        // The user's notifications of signature ("ad"): the documents waiting for the user's signature (processado 0)
        // or signed by the user (processado 1); total counts them all, itens holds a page of them.
        static Resposta Notificacoes(Formulario f, Func<XElement, bool> daEntidade)
        {
            return Base.Ler(b =>
            {
                var usuario = UsuarioDoToken(b, f.Campo("usuarioTokenEntrada"), daEntidade);
                if (usuario == null) return Resposta.Erro(401, "Token de usuário inválido.");
                bool DoUsuario(XElement a) => Igual((string)a.Attribute("email"), (string)usuario.Attribute("email")) ||
                                              (string)a.Attribute("cpf") != "" && (string)a.Attribute("cpf") == (string)usuario.Attribute("cpf");
                bool processado = f.Campo("processado") == "1";
                var documentos = f.Campo("tipoNotificacoes") != "ad" ? new XElement[0] : b.Elements("Documento").Where(d => daEntidade(d) &&
                    (processado || (string)d.Attribute("status") == "pendente") &&
                    d.Elements("Assinante").Any(a => DoUsuario(a) && ((string)a.Attribute("assinado") != "") == processado)).ToArray();
                int pagina = int.TryParse(f.Campo("itensPagina"), out int n) && n > 0 ? n : 20;
                return new Resposta(200, new JObject
                {
                    ["total"] = documentos.Length,
                    ["itens"] = new JArray(documentos.Take(pagina).Select(d => new JObject
                    {
                        ["id"] = (string)d.Attribute("id"), ["nome_documento"] = (string)d.Attribute("nome"),
                        ["email_emitente"] = (string)d.Attribute("emitente"), ["recebido"] = (string)d.Attribute("recebido")
                    }))
                });
            });
        }

        static Resposta Cancela(string id, string origem, Func<XElement, bool> daEntidade)
        {
            return Base.Usar(b =>
            {
                var d = b.Elements("Documento").FirstOrDefault(x => daEntidade(x) && (string)x.Attribute("id") == id);
                if (d == null) return Resposta.Erro(404, "Documento não encontrado.");
                if ((string)d.Attribute("status") == "cancelado") return Resposta.Erro(409, "Documento já cancelado.");
                d.SetAttributeValue("status", "cancelado");
                d.SetAttributeValue("cancelado", DateTime.Now.ToString("s"));
                d.SetAttributeValue("canceladoPor", origem);
                return new Resposta(200, new JObject { ["id"] = id, ["status"] = "cancelado" });
            });
        }
    }
}
