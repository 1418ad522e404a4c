Partial Friend Class frmGeracaoProcLote
    Inherits PrilaLio.SUForm

    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
End Class
