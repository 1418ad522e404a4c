/*
 * Imports reference data from a remote web service into local storage through the registered
 * domain services, after a logon check. CarregarDadosSAJ picks loaders by the requested type names
 * and runs them in a fixed order, because later loaders read what earlier ones stored.
 * Competencies and classes are fetched per stored forum, and subjects per stored competency and
 * class. Each loader calls one web method, deserializes the XML reply with DesserializaRetornoSAJ
 * and saves the entries. A failed call or unreadable reply is logged and ends that loader, or
 * skips that item, without stopping the other loaders.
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
    public class CarregarDadosServico : ICarregarDadosServico
    {
        /// <summary>
        /// Matching is exact and case-sensitive against the literal names below, and unknown names
        /// are ignored. An empty array loads nothing but still returns true after a successful
        /// logon. The result reflects only the logon: loader failures are logged, not returned.
        /// </summary>
        public bool CarregarDadosSAJ(string[] tiposDado)
        {
            // Logon is called with sending number 1 and no process code or phase, so on failure
            // its inconsistencies are looked up against process 0.
            if (ServiceContext.GetService<IAutenticacaoServico>().EfetuaLogon(1))
            {
                // The client is disposed when this block ends, so the loaders only use it for the
                // duration of this call.
                using (var client = IntegracaoClientHelper.ObterClient())
                {
                    // These checks stay in this order. With ["foro", "competencia", "assunto"],
                    // forums are stored first, then their competencies and classes, then the
                    // subjects for those classes. Requesting only "assunto" works from whatever is
                    // already stored.
                    if (tiposDado.Contains("foro"))
                    {
                        CarregarForos(client);
                    }
                    if (tiposDado.Contains("competencia"))
                    {
                        CarregarCompetenciasEClasses(client);
                    }
                    if (tiposDado.Contains("assunto"))
                    {
                        CarregarAssuntos(client);
                    }
                    if (tiposDado.Contains("tipoDiversa"))
                    {
                        CarregarTiposDiversas(client);
                    }
                    if (tiposDado.Contains("tipoDocumento"))
                    {
                        CarregarTiposDocumentos(client);
                    }
                }
                return true;
            }
            return false;
        }

        public void CarregarForos(ServicoPJPortTypeClient client)
        {
            ForosResposta foros = null;
            try
            {
                var forosXml = client.getForosEVaras();
                foros = DesserializaRetornoSAJ<ForosResposta>(forosXml);
                // A reply that cannot be deserialized yields null and ends this load; the error is
                // logged during deserialization.
                if (foros == null) return;
            }
            catch (Exception exc)
            {
                LogHelper.EscreverLogErro("Erro ao consultar foros " + exc.ToString());
                return;
            }

            // Each forum is saved with only its code and name; its competencies are attached later
            // by CarregarCompetenciasEClasses.
            foreach (ForoWS f in foros.Foro)
            {
                var foro = new Foro() { Codigo = f.Codigo, Nome = f.Nome };
                ServiceContext.GetService<IForoServico>().Salvar(foro);
            }
        }

        public void CarregarCompetenciasEClasses(ServicoPJPortTypeClient client)
        {
            // Forums come from storage rather than from this run's reply, so this loader depends
            // on CarregarForos having run at some point.
            var listaForo = ServiceContext.GetService<IForoServico>().ObterTodos();

            foreach (var foro in listaForo)
            {
                AreasCompetenciasEClassesResposta areasCompetenciasEClasses = null;
                try
                {
                    var areasCompetenciasEClassesXml = client.getAreasCompetenciasEClasses(foro.Codigo);
                    areasCompetenciasEClasses = DesserializaRetornoSAJ<AreasCompetenciasEClassesResposta>(areasCompetenciasEClassesXml);
                    // A null reply or a failed call skips only this forum; the remaining forums
                    // are still processed.
                    if (areasCompetenciasEClasses == null) continue;
                }
                catch (Exception exc)
                {
                    LogHelper.EscreverLogErro(String.Format("Erro ao consultar competências e classes para o Foro {0} ", foro.Codigo) + exc.ToString());
                    continue;                    
                }


                // Saving runs bottom-up. Each class is saved before it is attached to its
                // competency, and each competency before it is attached to the forum. The forum is
                // saved last, with its new links. A competency listed under two forums is built
                // and saved once per forum.
                foreach (AreaWS a in areasCompetenciasEClasses.Area)
                {
                    foreach (CompetenciaWS c in a.Competencia)
                    {
                        Competencia competencia = new Competencia();
                        competencia.Codigo = c.Codigo;
                        competencia.Nome = c.Descricao;
                        foreach (ClasseWS cl in c.Classe)
                        {
                            var classe = new Classe();
                            classe.Codigo = cl.Codigo;
                            classe.Nome = cl.Descricao;
                            ServiceContext.GetService<IClasseServico>().Salvar(classe);
                            competencia.AdicionarClasse(classe);
                        }
                        ServiceContext.GetService<ICompetenciaServico>().Salvar(competencia);
                        foro.AdicionarCompetencia(competencia);
                    }
                }

                ServiceContext.GetService<IForoServico>().Salvar(foro);

            }

        }
 
        public void CarregarAssuntos(ServicoPJPortTypeClient client)
        {
            // One request is made per stored competency and class pair, so a competency with three
            // classes costs three requests.
            var listaCompetencia = ServiceContext.GetService<ICompetenciaServico>().ObterTodos();

            foreach (var competencia in listaCompetencia)
            {
                foreach (var classe in competencia.Classes)
                {
                    AssuntosResposta listaAssunto = null;
                    try
                    {
                        var assuntosXml = client.getAssuntos(competencia.Codigo, classe.Codigo);
                        listaAssunto = DesserializaRetornoSAJ<AssuntosResposta>(assuntosXml);
                        if (listaAssunto == null) continue;
                    }
                    catch (Exception exc)
                    {
                        LogHelper.EscreverLogErro(String.Format("Erro ao consultar assuntos para a competência {0} e classe {1} ", competencia.Codigo, classe.Codigo) + exc.ToString());
                        continue;
                    }
                    // A reply without a subject list still reaches the class save below, leaving
                    // that class with no new subjects.
                    if (listaAssunto.Assunto != null)
                    {
                        foreach (AssuntoWS a in listaAssunto.Assunto)
                        {
                            // Subjects for which Selecionavel() returns false are neither saved
                            // nor attached to the class.
                            if (a.Selecionavel())
                            {
                                var assunto = new AssuntoSAJ { Codigo = a.Codigo, Nome = a.Descricao };
                                ServiceContext.GetService<IAssuntoServico>().Salvar(assunto);
                                classe.AdicionarAssunto(assunto);
                                
                            }

                        }
                    }
                    ServiceContext.GetService<IClasseServico>().Salvar(classe);
                }
            }
        }

        public void CarregarTiposDiversas(ServicoPJPortTypeClient client)
        {
            // Same single-request pattern as CarregarForos; each entry is saved with its code and
            // description only.
            TiposDiversasResposta tiposDiversas = null;
            try
            {
                var tiposDiversasXml = client.getTiposDiversas();
                tiposDiversas = DesserializaRetornoSAJ<TiposDiversasResposta>(tiposDiversasXml);
                if (tiposDiversas == null) return;
            }
            catch (Exception exc)
            {
                LogHelper.EscreverLogErro("Erro ao consultar Tipos Diversas " + exc.ToString());
                return;
            }

            foreach (TipoDiversaWS td in tiposDiversas.Tipo)
            {
                var tipoDiversa = new TipoDiversa() { Codigo = td.Codigo, Descricao = td.Descricao };
                ServiceContext.GetService<ITipoDiversaServico>().Salvar(tipoDiversa);
            }
        }

        public void CarregarTiposDocumentos(ServicoPJPortTypeClient client)
        {
            TipoDocumentoResposta tiposDocumentos = null;
            try
            {
                var tiposDocumentosXml = client.getTiposDocDigital();
                tiposDocumentos = DesserializaRetornoSAJ<TipoDocumentoResposta>(tiposDocumentosXml);
                if (tiposDocumentos == null) return;
            }
            catch (Exception exc)
            {
                LogHelper.EscreverLogErro("Erro ao consultar Tipos de Documentos " + exc.ToString());
                return;
            }

            foreach (var td in tiposDocumentos.Documento)
            {
                var tipoDiversa = new TipoDocumentoSAJ() { Codigo = td.Codigo, Descricao = td.Descricao};
                ServiceContext.GetService<ITipoDocumentoServico>().Salvar(tipoDiversa);
            }           
        }        

        /// <summary>
        /// Any deserialization error is logged and turns into default(T), which is null for the
        /// reply classes, so callers treat a malformed reply as an empty result.
        /// </summary>
        private T DesserializaRetornoSAJ<T>(string resposta)
        {
            try
            {
                return XmlHelper.DeserializeXml<T>(new StringReader(resposta));
            }
            catch (Exception exc)
            {
                LogHelper.EscreverLogErro("Erro ao desserializar retorno SAJ " + exc.ToString());
                return default(T);
            }
        }  
    }
}
