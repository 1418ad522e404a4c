' What supVerificaErro answers, as modPCPROJET's funExcluiRegistroUsuario names it (1 = retry, 2 = give up).

''' <summary>The result of supVerificaErro: COM_RESUME (1) resumes the failed statement, SAIR (2) leaves it.</summary>
Public Enum TrataErro
    COM_RESUME = 1
    SAIR = 2
End Enum
