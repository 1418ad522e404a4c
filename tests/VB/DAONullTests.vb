' Checks that DAONull.Text, held as Object, is neither equal nor unequal to "" yet concatenates as
' nothing.
Imports VBLibrary
Imports Xunit

Public Class DAONullTests

    <Fact>
    Public Sub NullComparesUnequalToEverythingAndConcatenatesAsNothing()
        Dim valor As Object = DAONull.Text
        Assert.False(valor = "")
        Assert.False(valor <> "")
        Assert.Equal("abc", "abc" & valor)
    End Sub

End Class
