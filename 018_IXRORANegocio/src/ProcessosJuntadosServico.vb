' Answers whether any joined-process row exists for a given process code and joining type.
Imports LannoLia.modSUSQL

Namespace IXRORA.Negocio
    Public Class ProcessosJuntadosServico

        Public Shared Function VerificarSeExisteJuntados(ByVal codigoProcesso As Integer, ByVal tipoJuntada As String) As Boolean
            ' Single quotes are doubled so the type stays inside its SQL literal.
            Return supExisteSQL(String.Format("SELECT TOP 1 1 FROM ProcessosJuntados WHERE cdProcessoJuntado = {0} AND IdTipoJuntada = '{1}'", codigoProcesso, If(tipoJuntada, String.Empty).Replace("'", "''")), 512, glbDataBaseODBC)
        End Function

    End Class
End Namespace
