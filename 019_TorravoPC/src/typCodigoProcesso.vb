''' <summary>
''' A process code in two parts: the exercise year and cdProcessoSP.
''' </summary>
Friend Structure typCodigoProcesso
    Dim dtAnoExercicio As Short
    Dim cdProcessoSP As Integer
End Structure
