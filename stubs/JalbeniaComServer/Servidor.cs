// Stand-in for the COM server JalbeniaComServer.Servidor: CriaObjetoCOM makes, in this process, the program's class whose ProgId fits.
using System.Runtime.InteropServices;
using Microsoft.VisualBasic;

namespace JalbeniaComServer
{
    [ProgId("JalbeniaComServer.Servidor")]
    public class Servidor
    {
        public object CriaObjetoCOM(string progId)
        {
            return Interaction.CreateObject(progId);
        }
    }
}
