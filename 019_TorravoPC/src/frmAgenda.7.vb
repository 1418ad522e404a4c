' Part of the form class holding seven label fields declared WithEvents and two private routines
' that each unload this form through the same VB6-style helper.
Partial Class frmAgenda
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' WithEvents lets Handles clauses attach handlers to these labels' events.
    ''' </summary>
    Public WithEvents Label9 As PrilaLio.SULabel
    Public WithEvents lblSituacao As PrilaLio.SULabel
    Public WithEvents Label18 As PrilaLio.SULabel
    Public WithEvents Label8 As PrilaLio.SULabel
    Public WithEvents Label7 As PrilaLio.SULabel
    Public WithEvents Label11 As PrilaLio.SULabel
    Public WithEvents Label12 As PrilaLio.SULabel

    ''' <summary>
    ''' Unloads this form instance itself through the VB6-style helper.
    ''' </summary>
    Private Sub Descarregar()
        VBLibrary.VB6Methods.Unload6(Me)
    End Sub

    ''' <summary>
    ''' Same effect as Descarregar: unloads this form instance via Unload6.
    ''' </summary>
    Private Sub DescarregarAuxiliar()
        VBLibrary.VB6Methods.Unload6(Me)
    End Sub
End Class
