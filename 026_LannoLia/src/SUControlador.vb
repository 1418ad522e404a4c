''' <summary>
''' Classe utilizada como base para todas as telas SUForm
''' </summary>
''' <remarks></remarks>
Public MustInherit Class SUControlador
    ''' <summary>
    ''' The form is fixed at construction; Form has no setter, so it never changes.
    ''' </summary>
    Private _Form As PrilaLio.ISUForm
    Public Sub New(parForm As PrilaLio.ISUForm)
        _Form = parForm
    End Sub
    Public ReadOnly Property Form As PrilaLio.ISUForm
        Get
            Return _Form
        End Get
    End Property
End Class
