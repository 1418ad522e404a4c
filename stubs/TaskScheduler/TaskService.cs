// Stand-in for the Windows Task Scheduler service: each registered task is kept as <name>.xml (the Task Scheduler's own XML)
// in <CommonApplicationData>/TaskScheduler, the place of %SystemRoot%\System32\Tasks; nothing runs the tasks.
using System;
using System.IO;
using System.Linq;
using System.Xml.Linq;

namespace Microsoft.Win32.TaskScheduler
{
    public class TaskService
    {
        internal static string Pasta
        {
            get { return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "TaskScheduler"); }
        }

        public TaskFolder RootFolder { get; } = new TaskFolder();

        public TaskDefinition NewTask()
        {
            return new TaskDefinition();
        }

        /// <summary>The task registered under that name, or null.</summary>
        public Task GetTask(string taskPath)
        {
            string arquivo = TaskFolder.Arquivo(taskPath);
            if (!File.Exists(arquivo))
                return null;
            XNamespace ns = TaskFolder.Ns;
            var raiz = XElement.Load(arquivo);
            var def = new TaskDefinition();
            def.RegistrationInfo.Description = (string)raiz.Element(ns + "RegistrationInfo")?.Element(ns + "Description");
            // Only CalendarTriggers with ScheduleByWeek and Exec actions are read back, as
            // WeeklyTriggers and ExecActions, while the real GetTask gives every trigger and
            // action type the task holds.
            foreach (var cal in raiz.Element(ns + "Triggers").Elements(ns + "CalendarTrigger"))
            {
                var semana = cal.Element(ns + "ScheduleByWeek");
                DaysOfTheWeek dias = 0;
                foreach (var dia in semana.Element(ns + "DaysOfWeek").Elements())
                    dias |= (DaysOfTheWeek)Enum.Parse(typeof(DaysOfTheWeek), dia.Name.LocalName);
                def.Triggers.Add(new WeeklyTrigger(dias, (short)(int)semana.Element(ns + "WeeksInterval"))
                {
                    StartBoundary = (DateTime)cal.Element(ns + "StartBoundary")
                });
            }
            foreach (var exec in raiz.Element(ns + "Actions").Elements(ns + "Exec"))
                def.Actions.Add(new ExecAction((string)exec.Element(ns + "Command"), (string)exec.Element(ns + "Arguments"),
                    (string)exec.Element(ns + "WorkingDirectory")));
            return new Task(def);
        }
    }

    public class TaskFolder
    {
        internal static readonly XNamespace Ns = "http://schemas.microsoft.com/windows/2004/02/mit/task";

        internal static string Arquivo(string nome)
        {
            return Path.Combine(TaskService.Pasta, nome.TrimStart('\\') + ".xml");
        }

        /// <summary>Registers (or replaces) the task under that name.</summary>
        public Task RegisterTaskDefinition(string path, TaskDefinition definition)
        {
            XNamespace ns = Ns;
            // Only WeeklyTrigger and ExecAction entries are written and other types are left out,
            // while the real service registers every trigger and action type of the definition.
            var xml = new XElement(ns + "Task", new XAttribute("version", "1.2"),
                new XElement(ns + "RegistrationInfo", new XElement(ns + "Description", definition.RegistrationInfo.Description ?? "")),
                new XElement(ns + "Triggers", definition.Triggers.OfType<WeeklyTrigger>().Select(t =>
                    new XElement(ns + "CalendarTrigger",
                        new XElement(ns + "StartBoundary", t.StartBoundary.ToString("yyyy-MM-ddTHH:mm:ss")),
                        new XElement(ns + "ScheduleByWeek",
                            new XElement(ns + "DaysOfWeek", Enum.GetValues(typeof(DaysOfTheWeek)).Cast<DaysOfTheWeek>()
                                .Where(d => d != DaysOfTheWeek.AllDays && t.DaysOfWeek.HasFlag(d)).Select(d => new XElement(ns + d.ToString()))),
                            new XElement(ns + "WeeksInterval", t.WeeksInterval))))),
                new XElement(ns + "Actions", definition.Actions.OfType<ExecAction>().Select(a =>
                    new XElement(ns + "Exec",
                        new XElement(ns + "Command", a.Path),
                        new XElement(ns + "Arguments", a.Arguments ?? ""),
                        new XElement(ns + "WorkingDirectory", a.WorkingDirectory ?? "")))));
            Directory.CreateDirectory(TaskService.Pasta);
            xml.Save(Arquivo(path));
            return new Task(definition);
        }

        public void DeleteTask(string name, bool exceptionOnNotExists = true)
        {
            string arquivo = Arquivo(name);
            if (File.Exists(arquivo))
                File.Delete(arquivo);
            else if (exceptionOnNotExists)
                throw new FileNotFoundException("A tarefa não existe.", name);
        }
    }
}
