Namespace IXRORA.Dominio
''' <summary>
''' Codes of the court's tables (SAJ_Foro, SAJ_Competencia, SAJ_Classe, SAJ_Assunto, SAJ_TipoDiversa) that the
''' local tables point at.
''' </summary>
Public Class SAJForo
    Public Property Codigo As Integer
End Class

Public Class SAJCompetencia
    Public Property Codigo As Integer
End Class

Public Class SAJClasse
    Public Property Codigo As Integer
End Class

Public Class SAJAssunto
    Public Property Codigo As Integer
    Public Property CodigoPaiNacional As Integer
End Class

Public Class SAJTipoDiversa
    Public Property Codigo As Integer
End Class
End Namespace
