''' <summary>
''' The "about" and "what's new" windows as the programs open them (019: New clsSobre, then MostraJanelaSobre or
''' MostraJanelaNovidades); both are clrSobre's.
''' </summary>
<VBLibrary.VB6Object("dorsaBex.clsSobre")>
Public Class clsSobre

    Public Sub MostraJanelaSobre()
        clrSobre.MostraJanelaSobre()
    End Sub

    Public Sub MostraJanelaNovidades(ByVal parArquivo As String, ByVal parContextID As Integer, ByVal parExercicio As Short, ByVal parUF As String, ByVal parExibirTodas As Boolean)
        clrSobre.MostraJanelaNovidades(parArquivo, parContextID, parExercicio, parUF, parExibirTodas)
    End Sub

End Class
