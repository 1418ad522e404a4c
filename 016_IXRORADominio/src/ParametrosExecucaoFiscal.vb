' Carries three integer codes for action type, area and subject, with no validation.
Namespace IXRORA.Dominio
Public Class ParametrosExecucaoFiscal
    Public Property TipoAcao As Integer
    Public Property Area As Integer
    Public Property Assunto As Integer
End Class
End Namespace
