// Stand-in for IWshRuntimeLibrary.WshShell (WScript.Shell, COM): only CreateShortcut, which hands back a WshShortcut.
namespace IWshRuntimeLibrary
{
    public class WshShell
    {
        /// <summary>A shortcut for the .lnk path given; nothing is written until its Save.</summary>
        public object CreateShortcut(string PathLink)
        {
            return new WshShortcut(PathLink);
        }
    }
}
