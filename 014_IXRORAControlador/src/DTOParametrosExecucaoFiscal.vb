''' <summary>
''' Área, tipo de ação and assunto that make a process an execução fiscal.
''' </summary>
Public Class DTOParametrosExecucaoFiscal
    Public Property Area As Integer
    Public Property TipoAcao As Integer
    Public Property Assunto As Integer
End Class
