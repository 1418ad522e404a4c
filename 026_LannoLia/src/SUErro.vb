' What supVerificaErro answers (1 = the error may be retried, 2 = give up), as 019's error handlers name it.

''' <summary>The result of supVerificaErro: Erro_Nenhum (1) resumes the failed statement, Erro_SaidaSemDescarregar (2)
''' leaves it (the caller then clears its form).</summary>
Public Enum SUErro
    Erro_Nenhum = 1
    Erro_SaidaSemDescarregar = 2
End Enum
