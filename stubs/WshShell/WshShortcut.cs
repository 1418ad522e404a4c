// Stand-in for IWshRuntimeLibrary.WshShortcut (COM): Save writes a Windows shell link (.lnk, MS-SHLLINK format).
using System;
using System.IO;
using System.Text;

namespace IWshRuntimeLibrary
{
    public class WshShortcut
    {
        public WshShortcut(string fullName)
        {
            FullName = fullName;
        }

        public string FullName { get; }
        public string TargetPath { get; set; } = "";
        public string Arguments { get; set; } = "";
        public string WorkingDirectory { get; set; } = "";
        /// <summary>"path, index", as WScript takes it.</summary>
        public string IconLocation { get; set; } = "";

        public void Save()
        {
            string icone = IconLocation;
            int indice = 0;
            int virgula = icone.LastIndexOf(',');
            if (virgula >= 0 && int.TryParse(icone.Substring(virgula + 1).Trim(), out indice))
                icone = icone.Substring(0, virgula).Trim();

            Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(FullName)));
            using (var w = new BinaryWriter(File.Create(FullName)))
            {
                // ShellLinkHeader: HasLinkInfo | HasWorkingDir | HasArguments | HasIconLocation | IsUnicode
                w.Write(0x4C);
                w.Write(new Guid("00021401-0000-0000-C000-000000000046").ToByteArray());
                w.Write(0x02 | 0x10 | 0x20 | 0x40 | 0x80);
                w.Write(0x80);                 // FILE_ATTRIBUTE_NORMAL
                w.Write(new byte[24]);         // creation, access and write times
                w.Write(0);                    // file size
                w.Write(indice);
                w.Write(1);                    // SW_SHOWNORMAL
                w.Write(new byte[12]);         // hot key and reserved

                // LinkInfo: a VolumeID of a fixed drive and the target as LocalBasePath
                byte[] alvo = Encoding.Default.GetBytes(TargetPath + "\0");
                const int cabecalho = 0x1C, volume = 0x11;
                w.Write(cabecalho + volume + alvo.Length + 1);
                w.Write(cabecalho);
                w.Write(1);                    // VolumeIDAndLocalBasePath
                w.Write(cabecalho);
                w.Write(cabecalho + volume);
                w.Write(0);
                w.Write(cabecalho + volume + alvo.Length);
                w.Write(volume);
                w.Write(3);                    // DRIVE_FIXED
                w.Write(0);
                w.Write(0x10);
                w.Write((byte)0);              // empty volume label
                w.Write(alvo);
                w.Write((byte)0);              // empty CommonPathSuffix

                // StringData
                foreach (string texto in new[] { WorkingDirectory, Arguments, icone })
                {
                    w.Write((ushort)texto.Length);
                    w.Write(Encoding.Unicode.GetBytes(texto));
                }
                w.Write(0);                    // TerminalBlock
            }
        }
    }
}
