Namespace IXRORA.Dominio
''' <summary>
''' Administrativo is 0, so an unassigned value reads as Administrativo.
''' </summary>
Public Enum NaturezaProcesso
    ''' <summary>
    ''' Processo Natureza Administrativo.
    ''' </summary>
    Administrativo = 0

    ''' <summary>
    ''' Processo Natureza Judicial.
    ''' </summary>
    Judicial = 1
End Enum
End Namespace
