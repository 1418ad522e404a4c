Partial Class frmRelacaoProcessos
    Inherits PrilaLio.SUForm

    Public WithEvents Label18 As PrilaLio.SULabel
    Public WithEvents Label12 As PrilaLio.SULabel
    Public WithEvents Label17 As PrilaLio.SULabel
    Public WithEvents Label19 As PrilaLio.SULabel
    Public WithEvents lblNmPessoa As PrilaLio.SULabel
    Public WithEvents Label2_001 As PrilaLio.SULabel
    Public WithEvents lblAssunto As PrilaLio.SULabel
    Public WithEvents lblArea As PrilaLio.SULabel
    Public WithEvents lblTipoAcao As PrilaLio.SULabel
    Public WithEvents lblOrgao As PrilaLio.SULabel
    Public WithEvents lblVara As PrilaLio.SULabel
    Public WithEvents Label22 As PrilaLio.SULabel
    Public WithEvents Label23 As PrilaLio.SULabel
    Public WithEvents Label24 As PrilaLio.SULabel
    Public WithEvents chComCDAAtualizada As PrilaLio.SUCheckBox
End Class
