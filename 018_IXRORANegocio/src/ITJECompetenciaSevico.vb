' Contract for reading TJECompetencia entries: all of them, or one by its Short code.
Imports System.Collections.Generic
Imports IXRORA.Dominio

Namespace IXRORA.Negocio
#Region "ITJECompetenciaSevico"
    Public Interface ITJECompetenciaSevico
        Function Obter() As List(Of TJECompetencia)
        Function Obter(pCompetencia As Short) As TJECompetencia
    End Interface
#End Region
End Namespace
