// Stand-in for the Task Scheduler's task objects (Microsoft.Win32.TaskScheduler names): a weekly trigger and a program to start.
using System;
using System.Collections.ObjectModel;

namespace Microsoft.Win32.TaskScheduler
{
    public class Task
    {
        /// <summary>
        /// Unlike the real Task, which stands for a registered task with its name, state and Run
        /// method, this Task holds only the definition it was built from.
        /// </summary>
        internal Task(TaskDefinition definition)
        {
            Definition = definition;
        }

        public TaskDefinition Definition { get; }
    }

    public class TaskDefinition
    {
        public TaskRegistrationInfo RegistrationInfo { get; } = new TaskRegistrationInfo();
        public TriggerCollection Triggers { get; } = new TriggerCollection();
        public ActionCollection Actions { get; } = new ActionCollection();
    }

    public class TaskRegistrationInfo
    {
        public string Description { get; set; }
    }

    public class TriggerCollection : Collection<Trigger>
    {
    }

    public class ActionCollection : Collection<Action>
    {
    }

    public abstract class Trigger
    {
        public DateTime StartBoundary { get; set; }
    }

    public class WeeklyTrigger : Trigger
    {
        public WeeklyTrigger(DaysOfTheWeek daysOfWeek = DaysOfTheWeek.Sunday, short weeksInterval = 1)
        {
            DaysOfWeek = daysOfWeek;
            WeeksInterval = weeksInterval;
        }

        public DaysOfTheWeek DaysOfWeek { get; set; }
        public short WeeksInterval { get; set; }
    }

    public abstract class Action
    {
    }

    public class ExecAction : Action
    {
        public ExecAction(string path = null, string arguments = null, string workingDirectory = null)
        {
            Path = path;
            Arguments = arguments;
            WorkingDirectory = workingDirectory;
        }

        public string Path { get; set; }
        public string Arguments { get; set; }
        public string WorkingDirectory { get; set; }
    }

    [Flags]
    public enum DaysOfTheWeek : short
    {
        Sunday = 1,
        Monday = 2,
        Tuesday = 4,
        Wednesday = 8,
        Thursday = 16,
        Friday = 32,
        Saturday = 64,
        AllDays = 127
    }
}
