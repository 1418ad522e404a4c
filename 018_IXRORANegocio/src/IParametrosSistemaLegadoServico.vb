' Contract over legacy system parameters: next sequence numbers (one variant takes a Short year),
' a default UF/municipality string, a default author, ParametrosExecucaoFiscal, and a
' process-number update.
Imports IXRORA.Dominio

Namespace IXRORA.Negocio
    Public Interface IParametrosSistemaLegadoServico
        Function ObterProximoNumeroSequencia() As Integer
        Function ObterUFMunicipioPadrao() As String
        Function ObterProximoNumeroSequenciaSP(pAnoExercicio As Short) As Integer
        Function ObterAutorPadrao() As Pessoa
        Function ObterParametrosExecucaoFiscal() As ParametrosExecucaoFiscal
        Sub AtualizaNumeroProcesso(pCodigoProcesso As Integer)
    End Interface
End Namespace
