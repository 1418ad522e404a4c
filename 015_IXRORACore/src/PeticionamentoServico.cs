/*
 * Routes initial and intermediate electronic petitions to the TJE or SAJ petitioning service,
 * chosen from the SAJ parameters and the default municipality's state. The batch methods turn
 * string codes into records, count successes and close the webservice client once the batch is
 * done, while the single-record overloads do the routing.
 */
using Foundation.Services;
using IXRORA.Dominio;
using IXRORA.Negocio;
using System;
using System.Linq;
namespace IXRORA.Core
{
    public class PeticionamentoServico : IPeticionamentoServico
    {
        private IProcessoServico _processoServico;
        private IParametroSistemaServico _parametroSistemaServico;
        private IParametrosSAJServico _parametroSAJServico;
        /// <summary>
        /// Cached choice of integration. It stays null until IntegracaoTipoSistema first resolves
        /// it.
        /// </summary>
        private IntegracaoTipoSistema? _integracaoTipoSistema;

        public IntegracaoTipoSistema IntegracaoTipoSistema
        {
            get
            {
                // Resolved once per instance. A failed lookup throws and caches nothing, so the
                // next access tries again. Example: UtilizarIntegracaoSAJ 'S' with state SP gives
                // SAJ, RJ gives TJE, and MG throws.
                if (!_integracaoTipoSistema.HasValue)
                {
                    if (_parametroSAJServico.Parametros.UtilizarIntegracaoSAJ.Equals('S'))
                    {
                        var municipioPadrao = _parametroSistemaServico.ObterMunicipio();
                        if (municipioPadrao.UnidadeFederacao.Sigla.Equals("RJ"))
                        {
                            _integracaoTipoSistema = IntegracaoTipoSistema.TJE;
                        }
                        else if (_unidadeFederativaSAJ.Any(x=> x.Equals(municipioPadrao.UnidadeFederacao.Sigla)))
                        {
                            _integracaoTipoSistema = IntegracaoTipoSistema.SAJ;
                        }
                        else
                        {
                            throw new Exception("Não foi possível determinar o sistema de integração a ser utilizado.");
                        }
                    }
                    else
                    {
                        // Any value of UtilizarIntegracaoSAJ other than 'S' means electronic
                        // petitioning is off.
                        throw new Exception("Sistema não está configurado para utilizar peticionamento eletrônico.");
                    }
                }

                return _integracaoTipoSistema.Value;
            }
            
        }

        /// <summary>
        /// States served by SAJ. RJ is matched before this list is checked.
        /// </summary>
        private string[] _unidadeFederativaSAJ = new string[] { "AC", "AM", "AL", "BA", "CE", "MS", "SC", "SP" };

        public PeticionamentoServico(IProcessoServico processoServico, IParametroSistemaServico parametroSistemaServico, IParametrosSAJServico parametrosSAJServico)
        {
            _processoServico = processoServico;
            _parametroSistemaServico = parametroSistemaServico;
            _parametroSAJServico = parametrosSAJServico;
        }

        public int PeticionamentoInicial(String[] codigoProcessos)
        {
            int contadorSucesso = 0;

            var processoServico = _processoServico;

            // Convert.ToInt32 throws on a non-numeric code, and an exception from any process ends
            // the batch before the client is closed. A code with no matching process is skipped
            // and not counted.
            foreach (string codigoProcesso in codigoProcessos)
            {
                var processo = processoServico.ObterPeloCodigo(Convert.ToInt32(codigoProcesso));
                if (processo != null && PeticionamentoInicial(processo))
                {
                    contadorSucesso++;   
                }                
            }

            // Closes the client of the chosen integration. This reads IntegracaoTipoSistema, so it
            // can throw the same errors.
            WebserviceClientDispose();
            
            return contadorSucesso;
        }

        public bool PeticionamentoInicial(Int32 codigoProcesso)
        {
            return PeticionamentoInicial(_processoServico.ObterPeloCodigo(codigoProcesso));
        }

        public bool PeticionamentoInicial(Processo processo)
        {
            if (processo == null)
            {
                throw new ArgumentNullException("Informe o processo a ser peticionado");
            }

            if (this.IntegracaoTipoSistema.Equals(IntegracaoTipoSistema.TJE))
            {
                return ServiceContext.GetService<IPeticionamentoTJEServico>().PeticionamentoInicial(processo);
            }
            else
            {
                return ServiceContext.GetService<IPeticionamentoSAJServico>().PeticionamentoInicial(processo);
            }
        }

        private void WebserviceClientDispose()
        {            
            if (this.IntegracaoTipoSistema.Equals(IntegracaoTipoSistema.TJE))
            {
                IntegracaoTJEClientHelper.ObterClient().Close();
            }
            else
            {
                IntegracaoClientHelper.ObterClient().Close();
            }
        }

        public int PeticionamentoIntermediario(string[] codigoPeticoes)
        {
            int contadorSucesso = 0;

            var peticionamentoIntermediarioServico = ServiceContext.GetService<IPeticionamentoIntermediarioServico>();

            foreach (string codigoPeticao in codigoPeticoes)
            {
                var peticao = peticionamentoIntermediarioServico.ObterPeloCodigo(long.Parse(codigoPeticao));
                // Petitions without a linked document are skipped and not counted.
                if (peticao != null && peticao.DocumentoProcesso != null && PeticionamentoIntermediario(peticao))
                {
                    contadorSucesso++;
                }
            }

            // Only SAJ supports intermediate petitions, so only the SAJ client is closed.
            IntegracaoClientHelper.ObterClient().Close();

            return contadorSucesso;
        }

        public bool PeticionamentoIntermediario(PetIntermediariaSAJ peticao)
        {
            if (peticao == null)
            {
                throw new ArgumentNullException("Informe a petição intermediária");
            }

            // TJE, the only other outcome, is rejected below.
            if (this.IntegracaoTipoSistema.Equals(IntegracaoTipoSistema.SAJ))
            {
                return ServiceContext.GetService<IPeticionamentoSAJServico>().PeticionamentoIntermediario(peticao);
            }

            throw new Exception("Não é possível realizar integração de petição intermediária para esta Unidade Federativa");
        }
    }
}
