Namespace IXRORA.Dominio
''' <summary>
''' Starts at 1, so a default 0 matches neither Autor nor Reu.
''' </summary>
Public Enum RelacaoParte
    ''' <summary>
    ''' Relação das partes no processo, Autor(Parte A).
    ''' </summary>
    Autor = 1

    ''' <summary>
    ''' Relação das partes no processo, Réu(Parte B).
    ''' </summary>
    Reu = 2
    Ativo = Autor
    Passivo = Reu
End Enum
End Namespace
