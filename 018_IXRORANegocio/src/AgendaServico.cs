/*
 * Creates an agenda reminder from a court intimation response when no reminder for its lawsuit
 * number exists yet, and hands out agenda codes. CriarCompromissoParaProcessoInexistente takes a
 * static lock, then looks for an agenda whose description begins with the lawsuit number. If none
 * exists, it resolves the default attorney's user, the commitment type and the parameters through
 * ServiceContext. It then builds an agenda dated on the next weekday at 16:00 and numbered by
 * ObterProximoCodigo, which reads the highest code in a unit of work of its own.
 */
using System;
using System.Linq;
using Foundation.Persistence;
using IXRORA.Dominio;
using Foundation.Services;
using IXRORA.Dominio.SAJ.Webservice;

namespace IXRORA.Negocio
{
    public class AgendaServico : IAgendaServico
    {
        private static readonly object travaCodigo = new object();

        public int ObterProximoCodigo()
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                var repositorio = uow.CreateRepository();
                // If the query yields no maximum, numbering starts at 1; with a highest code of
                // 41, the next is 42.
                int? codigo = repositorio.Query<Agenda>().Max(x => x.Codigo);
                return codigo.HasValue ? codigo.Value + 1 : 1;
            }
        }

        public void CriarCompromissoParaProcessoInexistente(IntimacaoResposta resposta)
        {
            lock (travaCodigo)
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                var repository = uow.CreateRepository();
                var conteudoResposta = resposta.MessageBody.Resposta;

                // Descriptions built below always begin with the lawsuit number, so a prefix match
                // finds a reminder created earlier for the same lawsuit; if one exists, nothing is
                // saved.
                if (repository.Query<Agenda>().FirstOrDefault(x => x.Descricao.StartsWith(conteudoResposta.NumeroProcesso)) != null)
                {
                    return;
                }

                var pessoaUsuarioServico = ServiceContext.GetService<IPessoaUsuarioServico>();
                var parametroSAJServico = ServiceContext.GetService<IParametrosSAJServico>();

                var pessoaUsuario = pessoaUsuarioServico.ObterPelaPessoa((int)parametroSAJServico.Parametros.ProcuradorPadrao);
                
                var tipoCompromisso = ServiceContext.GetService<ITipoCompromissoServico>().Obter(3, parametroSAJServico.Parametros.CodigoCompromisso);

                // This is today at midnight, not the current time; the deadline in the description
                // is counted from this date.
                var horaAtual = (DateTime.Today);
                var proximoDiaUtil = horaAtual.AddDays(1);
                
                // Weekend days are skipped, so a call on Friday lands on Monday: Saturday, then
                // Sunday, then Monday.
                while (proximoDiaUtil.DayOfWeek == DayOfWeek.Saturday || proximoDiaUtil.DayOfWeek == DayOfWeek.Sunday)
                {
                    proximoDiaUtil = proximoDiaUtil.AddDays(1);
                }

                // The code is read in its own unit of work; the lock keeps two reminders created at
                // the same time in this process from getting the same code.
                Agenda agenda = new Agenda
                {
                    Codigo = ObterProximoCodigo(),
                    Baixado = "N",
                    CodigoPessoa = pessoaUsuario.CodigoPessoa,
                    Descricao = string.Concat(conteudoResposta.NumeroProcesso, ". Vara: ", conteudoResposta.ForoVara.NomeVara,". Prazo final: " , horaAtual.AddDays(conteudoResposta.DiasPrazo).ToString("dd/MM/yyyy")),
                    Data = proximoDiaUtil.AddHours(16),
                    Tipo = "1",
                    TipoCompromisso = tipoCompromisso,
                    CodigoCompromisso = parametroSAJServico.Parametros.CodigoCompromisso
                };

                // Saving and committing happen while the lock is still held.
                repository.Save(agenda);
                uow.Commit();
            }
        }
    }
}
