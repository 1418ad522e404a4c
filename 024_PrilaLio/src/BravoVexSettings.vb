''' <summary>
''' Overridable source of a date; returns today unless a subclass overrides it.
''' </summary>
Public Class BravoVexSettings

    Public Overridable Function AutoCompleteDate() As Date
        Return Date.Today
    End Function

End Class
