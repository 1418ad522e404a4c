Namespace IXRORA.Dominio
''' <summary>
''' Entidade Bases. Entidades que derivam dessa classe terão acesso a uma identificação padrão.
''' </summary>
Public Class EntidadeBase
    ''' <summary>
    ''' Int32 defaults to 0, so an unset identifier reads as zero.
    ''' </summary>
    Public Property ID As Int32
End Class
End Namespace
