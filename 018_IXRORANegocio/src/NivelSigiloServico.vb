' Reads cdNivelSigiloTJE from the NivelSigilo row matching idNivelSigilo with one supValorSQL call
' and converts the result to Short.
Imports LannoLia.modSUSQL

Namespace IXRORA.Negocio
    Public Class NivelSigiloServico

        Public Shared Function ObterCodigoNivelSigiloTJE(ByVal idNivelSigilo As Short) As Short
            Return CShort(supValorSQL(String.Format("SELECT cdNivelSigiloTJE FROM NivelSigilo WHERE idNivelSigilo = {0}", idNivelSigilo), 512, glbDataBaseODBC, "cdNivelSigiloTJE", 0))
        End Function
    End Class
End Namespace
