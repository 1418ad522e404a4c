Imports VBLibrary
Imports Xunit

''' <summary>
''' VBLibrary's VB6 run-time functions, where VB6's rules differ from Visual Basic .NET's and the program relies on
''' VB6's (the tests run in the Brazilian locale that README gives, as the program in its offices).
''' </summary>
Public Class VBLibraryRulesTests

    <Fact>
    Public Sub Format6ReadsDateCodesAsVB6()
        Dim moment As New Date(2020, 1, 5, 13, 45, 9)
        ' m and mm are the month, unless they follow an hour code; codes in either case.
        Assert.Equal("05/01/2020", VB6Methods.Format6(moment, "dd/mm/yyyy"))
        Assert.Equal("01/05/2020 13:45:09", VB6Methods.Format6(moment, "MM/DD/YYYY HH:MM:SS"))
        Assert.Equal("2020/01/05", VB6Methods.Format6(moment, "yyyy/mm/dd"))
        Assert.Equal("13:45", VB6Methods.Format6(moment, "hh:mm"))
        Assert.Equal("20200105134509", VB6Methods.Format6(moment, "YYYYMMDDHHNNSS"))
        Assert.Equal("01:45 PM", VB6Methods.Format6(moment, "hh:nn AM/PM"))
        ' A text that reads as a date is formatted as one; the literal part of a format stays.
        Assert.Equal("2020-01-05", VB6Methods.Format6("05/01/2020", "yyyy-mm-dd"))
        Assert.Equal("2020/01/05 23:59:59.000", VB6Methods.Format6(moment, "yyyy/mm/dd 23:59:59.000"))
    End Sub

    <Fact>
    Public Sub Format6FormatsNumbersTextsAndNulls()
        ' A text that reads as a number is formatted as a number.
        Assert.Equal("00123", VB6Methods.Format6("123", "00000"))
        Assert.Equal("1.234,50", VB6Methods.Format6(1234.5, "###,###,##0.00"))
        Assert.Equal("12/34/5678", VB6Methods.Format6(12345678, "00/00/0000"))
        Assert.Equal("-1", VB6Methods.Format6(True, "0"))
        Assert.Equal("abc", VB6Methods.Format6("abc", "000"))
        ' Null (a database null, VB6 Null) gives "".
        Assert.Equal("", VB6Methods.Format6(DBNull.Value, "000"))
        Assert.Equal("", VB6Methods.Format6(VB6VariantMethods.Null6, "dd/mm/yyyy"))
        ' @ takes a character or a space, filled from the right; ! fills from the left.
        Assert.Equal("123.45.67", VB6Methods.Format6("1234567", "@@@.@@.@@"))
        Assert.Equal("  12", VB6Methods.Format6("12", "@@@@"))
        Assert.Equal("12  ", VB6Methods.Format6("12", "!@@@@"))
        Assert.Equal("ABC", VB6Methods.Format6("abc", ">@@@"))
    End Sub

    <Fact>
    Public Sub StringsArraysAndConversionsFollowVB6()
        ' Len of a number counts its characters; Nothing has none.
        Assert.Equal(5, VB6Methods.Len6(12345))
        Assert.Equal(0, VB6Methods.Len6(Nothing))
        Assert.Equal(3, VB6Methods.Len6(New VB6FixedString(3, "abcdef")))
        ' Split of "" is an empty array, whose UBound is -1.
        Assert.Equal(-1, VB6ArrayMethods.UBound6(VB6Methods.Split6("", ",")))
        Assert.Equal(1, VB6ArrayMethods.UBound6(VB6Methods.Split6("a,b", ",")))
        ' CDate of a number is the OLE date; of a text, the culture's date.
        Assert.Equal(New Date(2020, 1, 1, 12, 0, 0), VB6Methods.CDate6(43831.5))
        Assert.Equal(New Date(2020, 1, 5), VB6Methods.CDate6("05/01/2020"))
        Assert.True(VB6Methods.IsNumeric6("1,5"))
        Assert.False(VB6Methods.IsNumeric6(Nothing))
        Assert.False(VB6Methods.IsNumeric6(Date.Today))
        Assert.Equal(" 5", VB6Methods.Str6(5))
        Assert.Equal("aaa", VB6Methods.String6(3, "ab"))
        Assert.Equal(2.0, CDbl(VB6Methods.Round6(2.5)))
        Assert.Equal("Integer", VB6Methods.TypeName6(CShort(1)))
        Assert.Equal("Long", VB6Methods.TypeName6(1))
    End Sub

    <Fact>
    Public Sub NullAndEmptyBehaveAsVB6Variants()
        ' The program keeps a lookup's answer in a VB6Variant that starts as Null.
        Dim selected As VB6Variant = VB6VariantMethods.Null6
        Assert.True(VB6VariantMethods.IsNull6(selected))
        Assert.Equal(VariantType.Null, VB6Methods.VarType6(selected))
        ' Comparisons with Null are never true, and Null reads as "" where a text is wanted.
        Assert.False(selected = "")
        Assert.False(selected <> "")
        Assert.True(String.IsNullOrEmpty(selected))
        selected = "123"
        Assert.True(selected <> "")
        Assert.False(VB6VariantMethods.IsNull6(selected))
        Assert.Equal("123", CStr(selected))
        ' Empty is Nothing: 0 as a number, "" as a text; optional arguments not passed are Missing.
        Assert.True(VB6VariantMethods.IsEmpty6(VB6VariantMethods.Empty6))
        Assert.Equal(VariantType.Empty, VB6Methods.VarType6(Nothing))
        Dim notPassed As Object = "(Missing Value)" & ChrW(11) & ChrW(12)
        Dim passed As Object = 10
        VB6VariantMethods.FixOptionalParameter6(notPassed, passed)
        Assert.True(VB6VariantMethods.IsMissing6(notPassed))
        Assert.False(VB6VariantMethods.IsMissing6(passed))
    End Sub

    <VB6Object("TestesVB.Analisador")>
    Public Class ClassWithProgId
    End Class

    <Fact>
    Public Sub CreateObject6MakesTheLoadedClassOfAProgIdAndDir6WalksAFolder()
        ' As SUGrid creates LannoLia's expression analyser, which it cannot reference, by its ProgId.
        Assert.IsType(Of ClassWithProgId)(VB6Methods.CreateObject6("testesvb.analisador", ""))

        ' Dir6 with a pattern gives the first match, Dir6() the next ones, then "".
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "Dir6_" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Try
            IO.File.WriteAllText(IO.Path.Combine(folder, "B.TXT"), "")
            IO.File.WriteAllText(IO.Path.Combine(folder, "a.txt"), "")
            IO.File.WriteAllText(IO.Path.Combine(folder, "c.log"), "")
            IO.Directory.CreateDirectory(IO.Path.Combine(folder, "sub.txt"))
            Assert.Equal("a.txt", VB6Methods.Dir6(folder & "\*.txt", FileAttribute.Normal))
            Assert.Equal("B.TXT", VB6Methods.Dir6())
            Assert.Equal("", VB6Methods.Dir6())
            Assert.Equal("", VB6Methods.Dir6(folder & "\nada.txt"))
            Assert.Equal("sub.txt", VB6Methods.Dir6(folder & "\sub*", FileAttribute.Directory))
        Finally
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

End Class
