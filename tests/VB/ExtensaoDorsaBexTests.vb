' Calls DorsaBexNET.InicializarDorsaBex once, then checks by full type name which class fills each
' of its six object fields, and checks that glbGenericas is the very instance modTALMERIA holds.
Imports Torravo.Extensao
Imports Xunit

''' <summary>
''' suExtensao's DorsaBexNET: InicializarDorsaBex creates LannoLia's dorsaBex.* classes by ProgId
''' and takes glbGenericas from the talmeRia it made.
''' </summary>
Public Class ExtensaoDorsaBexTests

    <Fact>
    Public Sub InicializarDorsaBexCreatesLannoLiasClassesAndReadsTheirGenericas()
        DorsaBexNET.InicializarDorsaBex()

        ' A "+" in a full name marks a nested type, so each checked class sits inside its Mirror_
        ' class.
        Assert.Equal("LannoLia.Mirror_clsLIB+clsLIB", DorsaBexNET.talmeRia.GetType().FullName)
        Assert.Equal("LannoLia.Mirror_clsCrypt+clsCrypt", DorsaBexNET.suCrypt.GetType().FullName)
        Assert.Equal("LannoLia.Mirror_clsForms+clsForms", DorsaBexNET.suForms.GetType().FullName)
        Assert.Equal("LannoLia.Mirror_clsFdlib+clsFdlib", DorsaBexNET.suFDLIB.GetType().FullName)
        Assert.Equal("LannoLia.Mirror_clsPrint+clsPrint", DorsaBexNET.suPrint.GetType().FullName)
        Assert.Equal("LannoLia.Mirror_clsSQL+clsSQL", DorsaBexNET.suSQL.GetType().FullName)
        Assert.IsType(Of LannoLia.clsGenericas)(DorsaBexNET.glbGenericas)
        ' Assert.Same passes only for one and the same reference, not for an equal copy.
        Assert.Same(LannoLia.modTALMERIA.glbGenericas, DorsaBexNET.glbGenericas)
    End Sub

End Class
