/*
 * Shows dialogs through the native message box, owned by whichever window is in the foreground,
 * and maps its style flags and results to two enums. Warning and Info format their text first.
 * Question and QuestionWithCancel combine a button set, the question icon and a default-button
 * flag. Error appends the exception to a log file beside the executable, then shows a separate
 * error window.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Windows.Forms;
using Torravo.DevReport.Manager;

namespace Torravo.DevReport.Manager
{
  public static class MessageBoxUtil
  {
    /// <summary>
    /// Equals ReturnType.Yes; Question compares the raw native result against it.
    /// </summary>
    private const int MessageBoxReturnYes = 6;

    /// <summary>
    /// Members sharing a value are aliases. Button set, default button and icon sit in separate bit
    /// ranges, so they are combined with |: MB_YESNOCANCEL | MB_ICONQUESTION | MB_DEFBUTTON2 gives
    /// 0x3 | 0x20 | 0x100 = 0x123.
    /// </summary>
    private enum MessageBoxType : uint
    {
      MB_ABORTRETRYIGNORE = 0x00000002,
      MB_CANCELTRYCONTINUE = 0x00000006,
      MB_HELP = 0x00004000,
      MB_OK = 0x00000000,
      MB_OKCANCEL = 0x00000001,
      MB_RETRYCANCEL = 0x00000005,
      MB_YESNO = 0x00000004,
      MB_YESNOCANCEL = 0x00000003,

      //Default Button
      MB_DEFBUTTON1 = 0x00000000,
      MB_DEFBUTTON2 = 0x00000100,
      MB_DEFBUTTON3 = 0x00000200,
      MB_DEFBUTTON4 = 0x00000300,

      // Message Box Icon
      MB_ICONEXCLAMATION = 0x00000030,
      MB_ICONWARNING = 0x00000030,
      MB_ICONINFORMATION = 0x00000040,
      MB_ICONASTERISK = 0x00000040,
      MB_ICONQUESTION = 0x00000020,
      MB_ICONSTOP = 0x00000010,
      MB_ICONERROR = 0x00000010,
      MB_ICONHAND = 0x00000010
    }

    /// <summary>
    /// Values match the integers the native call returns, so QuestionWithCancel casts the result
    /// directly.
    /// </summary>
    public enum ReturnType
    {
      None = 0,
      Ok = 1,
      Cancel = 2,
      Abort = 3,
      Retry = 4,
      Ignore = 5,
      Yes = 6,
      No = 7,
      TryAgain = 10,
      Continue = 11
    }

    private static int MessageBox(string text, string caption, MessageBoxType type)
    {
      return NativeMethods.MessageBox(NativeMethods.GetForegroundWindow(), text, caption, (uint)type);
    }

    public static void Warning(string format, params object[] args)
    {
      // The text always goes through String.Format, so literal braces in it must be doubled.
      MessageBox(String.Format(format, args), "Advertência", MessageBoxType.MB_ICONEXCLAMATION);
    }

    public static void Info(string format, params object[] args)
    {
      MessageBox(String.Format(format, args), "Mensagem", MessageBoxType.MB_ICONINFORMATION);
    }

    public static void Error(string value, Exception error)
    {
      // The log is appended beside the executable; a folder the user cannot write to skips the
      // log and the window still appears.
      try
      {
        using (StreamWriter writer = new StreamWriter(Path.Combine(Path.GetDirectoryName(Process.GetCurrentProcess().MainModule.FileName), "DevReportLog.log"), true))
        {
          writer.WriteLine();
          writer.WriteLine("{0} - {1}", DateTime.Now.ToLocalTime(), error.Message);
          writer.WriteLine(error.StackTrace);

          // Only one level of inner exception is written.
          if (error.InnerException != null)
          {
            writer.WriteLine(error.InnerException.Message);
            writer.WriteLine(error.InnerException.StackTrace);
          }
        }
      }
      catch (IOException)
      {
      }
      catch (UnauthorizedAccessException)
      {
      }

      using (ErrorWindow form = new ErrorWindow(value, error))
      {
        Util.SetIcon(form);
        form.ShowDialog();
      }
    }

    public static bool Question(string value, bool yesDefault)
    {
      // With a yes/no set, button 1 is Yes and button 2 is No, so passing false makes No the
      // default.
      MessageBoxType defaultButton = yesDefault ? MessageBoxType.MB_DEFBUTTON1 : MessageBoxType.MB_DEFBUTTON2;
      return MessageBox(value, "Questionamento", MessageBoxType.MB_YESNO | MessageBoxType.MB_ICONQUESTION | defaultButton) == MessageBoxReturnYes;
    }

    public static ReturnType QuestionWithCancel(string value, int defaultButton)
    {
      // MB_OK is zero, the same bits as MB_DEFBUTTON1, so any defaultButton other than 2 or 3
      // leaves the first button (Yes) as the default.
      MessageBoxType defButton = MessageBoxType.MB_OK;

      switch (defaultButton)
      {
        case 2: defButton = MessageBoxType.MB_DEFBUTTON2; break;
        case 3: defButton = MessageBoxType.MB_DEFBUTTON3; break;
      }

      return (ReturnType)MessageBox(value, "Questionamento", MessageBoxType.MB_YESNOCANCEL | MessageBoxType.MB_ICONQUESTION | defButton);
    }
  }
}
