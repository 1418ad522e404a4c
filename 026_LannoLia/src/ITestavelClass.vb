''' <summary>
''' Implements ITestavel, and its Testa method has an empty body.
''' </summary>
Friend Class ITestavelClass
    Implements ITestavel
    Public Sub Testa() Implements ITestavel.Testa

    End Sub
End Class
