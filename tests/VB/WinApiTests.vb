Imports System.IO
Imports LannoLia
Imports Xunit

''' <summary>
''' The Windows API that 026_LannoLia declares, served under Mono by stubs/WinApi (libwinapi.so, mapped in by
''' LannoLia.dll.config): PCCETIL.INI through the program's own INI routines, and clsSeguranca's MD5 through the
''' advapi32 Crypt* calls.
''' </summary>
Public Class WinApiTests

    <Fact>
    Public Sub IniEntriesAreWrittenAndReadBack()
        Dim pasta As String = Path.Combine(Path.GetTempPath(), "WinApi" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(pasta)
        Try
            Dim ini As String = Path.Combine(pasta, "PCCETIL.INI")
            Assert.NotEqual(0, modWIN32.WritePrivateProfileString("ODBC", "SERVER", "127.0.0.1,14330", ini))
            Assert.NotEqual(0, modWIN32.WritePrivateProfileString("ODBC", "DATABASE", "PCARCETIL", ini))
            Assert.NotEqual(0, modWIN32.WritePrivateProfileString("DATABASE", "PLATAFORMA", "2", ini))
            ' A second write of an entry replaces it.
            Assert.NotEqual(0, modWIN32.WritePrivateProfileString("ODBC", "DATABASE", "PCARCETIL2", ini))

            Assert.Equal("127.0.0.1,14330", modTALMERIA.supRetornaValorEntradaINI(ini, "ODBC", "SERVER"))
            Assert.Equal("PCARCETIL2", modTALMERIA.supRetornaValorEntradaINI(ini, "odbc", "database"))
            Assert.Equal("2", modTALMERIA.supRetornaValorEntradaINI(ini, "DATABASE", "PLATAFORMA"))
            ' A missing entry gives the default.
            Assert.Equal("FALSE", modTALMERIA.supRetornaValorEntradaINI(ini, "ODBC", "COMPAT", "FALSE"))
            Dim linhas As String() = File.ReadAllLines(ini)
            Assert.Contains("[ODBC]", linhas)
            Assert.Contains("DATABASE=PCARCETIL2", linhas)
        Finally
            Directory.Delete(pasta, True)
        End Try
    End Sub

    <Fact>
    Public Sub Md5OfStringsIsTheKnownDigest()
        Dim seguranca As New clsSeguranca
        Assert.Equal("900150983cd24fb0d6963f7d28e17f72", LCase(seguranca.AssinaturaMD5EmString("abc")))
        Assert.Equal("9e107d9d372bb6826bd81d3542a419d6", LCase(seguranca.AssinaturaMD5EmString("The quick brown fox jumps over the lazy dog")))
    End Sub

End Class
