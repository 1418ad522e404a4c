using System;
using Microsoft.Win32.TaskScheduler;

namespace Torravo.Susinc
{
    /// <summary>
    /// Tarefas do atualizador no Agendador de Tarefas do Windows, uma por tipo de agendamento
    /// </summary>
    internal class Agendamento
    {
        private readonly TaskService _servico;

        private Agendamento(TaskService servico)
        {
            _servico = servico;
        }

        public static Agendamento Criar()
        {
            return new Agendamento(new TaskService());
        }

        private static string NomeTarefa(TipoAgendamento tipo)
        {
            return "TORRAVO Atualizador - " + tipo;
        }

        public bool Existe(TipoAgendamento tipo)
        {
            return _servico.GetTask(NomeTarefa(tipo)) != null;
        }

        public DateTime HoraAgendada(TipoAgendamento tipo)
        {
            return _servico.GetTask(NomeTarefa(tipo)).Definition.Triggers[0].StartBoundary;
        }

        /// <summary>
        /// Agenda a linha de comando (executável seguido dos argumentos) para a hora informada nos dias marcados
        /// </summary>
        public void Agendar(TipoAgendamento tipo, string linhaComando, DateTime hora,
            bool dom, bool seg, bool ter, bool qua, bool qui, bool sex, bool sab)
        {
            DaysOfTheWeek dias = 0;
            if (dom) dias |= DaysOfTheWeek.Sunday;
            if (seg) dias |= DaysOfTheWeek.Monday;
            if (ter) dias |= DaysOfTheWeek.Tuesday;
            if (qua) dias |= DaysOfTheWeek.Wednesday;
            if (qui) dias |= DaysOfTheWeek.Thursday;
            if (sex) dias |= DaysOfTheWeek.Friday;
            if (sab) dias |= DaysOfTheWeek.Saturday;

            // O caminho do executável pode ter espaços: os argumentos começam depois do ".exe"
            int pos = linhaComando.IndexOf(".exe ", StringComparison.OrdinalIgnoreCase);
            string exe = pos < 0 ? linhaComando : linhaComando.Substring(0, pos + 4);
            string argumentos = pos < 0 ? "" : linhaComando.Substring(pos + 5);

            TaskDefinition tarefa = _servico.NewTask();
            tarefa.RegistrationInfo.Description = "Atualização dos produtos TORRAVO";
            tarefa.Triggers.Add(new WeeklyTrigger(dias) { StartBoundary = hora });
            tarefa.Actions.Add(new ExecAction(exe, argumentos, null));
            _servico.RootFolder.RegisterTaskDefinition(NomeTarefa(tipo), tarefa);
        }

        public void Desagendar(TipoAgendamento tipo)
        {
            _servico.RootFolder.DeleteTask(NomeTarefa(tipo), false);
        }
    }
}
