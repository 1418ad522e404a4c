/*
 * Dialog, built in code, that turns a daily run of this executable with /transfere on or off.
 * ControlaCamposAgendamento runs in the constructor and again after each click. It asks the Task
 * Scheduler whether the Download task exists, copies that task's time into the picker, and locks
 * the picker while the task is scheduled. The button either registers the task for all seven days
 * at the picker's time or deletes it. The state always comes from the scheduler, never from a
 * field of the form.
 */
using System;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;

namespace Torravo.Susinc
{
    /// <summary>
    /// Configuração do download: agenda a transferência diária dos instaladores (atualizador /transfere)
    /// </summary>
    internal class FrmDownload : Form
    {
        private readonly DateTimePicker dtpAgendamento;
        private readonly Button btnAgendamento;

        public FrmDownload()
        {
            var lblHorario = new Label { Text = "Horário:", Location = new Point(12, 17), AutoSize = true };
            // The HH:mm format with ShowUpDown turns the picker into a time spinner. Value still
            // carries a date, and that date goes into the trigger's StartBoundary.
            dtpAgendamento = new DateTimePicker
            {
                Format = DateTimePickerFormat.Custom,
                CustomFormat = "HH:mm",
                ShowUpDown = true,
                Location = new Point(70, 13),
                Size = new Size(60, 20)
            };
            btnAgendamento = new Button { Location = new Point(142, 11), Size = new Size(140, 25) };
            btnAgendamento.Click += btnAgendamento_Click;
            var btnFechar = new Button { Text = "&Fechar", Location = new Point(207, 48), Size = new Size(75, 23) };
            btnFechar.Click += (o, e) => Close();
            Controls.Add(lblHorario);
            Controls.Add(dtpAgendamento);
            Controls.Add(btnAgendamento);
            Controls.Add(btnFechar);
            // Esc closes the dialog through btnFechar.
            CancelButton = btnFechar;
            ClientSize = new Size(294, 83);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            MinimizeBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
            Text = "Configuração Download";
            ControlaCamposAgendamento();
        }

        private void ControlaCamposAgendamento()
        {
            Agendamento ag = Agendamento.Criar();
            bool agendado = ag.Existe(TipoAgendamento.Download);
            if (agendado)
            {
                // HoraAgendada reads the first trigger's StartBoundary. Only its hour and minute
                // show in the picker.
                dtpAgendamento.Value = ag.HoraAgendada(TipoAgendamento.Download);
            }
            // The time can only be changed by removing the task and scheduling it again.
            dtpAgendamento.Enabled = !agendado;
            btnAgendamento.Text = agendado ? "Remover Agendamento" : "Agendar Download";
        }

        private void btnAgendamento_Click(object sender, EventArgs e)
        {
            Agendamento ag = Agendamento.Criar();
            if (!ag.Existe(TipoAgendamento.Download))
            {
                // Agendar splits the command at ".exe ", so a path with spaces still yields "
                // /transfere" as the argument. The seven true values mark every weekday, which
                // makes the weekly trigger run daily.
                ag.Agendar(TipoAgendamento.Download, Assembly.GetExecutingAssembly().Location + " /transfere",
                    dtpAgendamento.Value, true, true, true, true, true, true, true);
            }
            else
            {
                ag.Desagendar(TipoAgendamento.Download);
            }
            // Re-reads the scheduler so the button text and picker match what was actually
            // registered or deleted.
            ControlaCamposAgendamento();
        }
    }
}
