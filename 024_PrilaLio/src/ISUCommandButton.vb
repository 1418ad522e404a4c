Public Interface ISUCommandButton
    Inherits ISUControl

    ''' <summary>
    ''' In twips, as VB6 gives it.
    ''' </summary>
    ReadOnly Property Top As Single
End Interface
