Partial Class frmConsultaTabela
    Inherits PrilaLio.SUForm

    Public WithEvents mskTexto As PrilaLio.BravoVex
    Public WithEvents picExtra As PrilaLio.SUPictureBox
    Public WithEvents chkPesquisa As PrilaLio.SUCheckBox
    Public WithEvents cmdConsultaEstendida As PrilaLio.SUFocuslessButton
    Public WithEvents picNaoEncontrouRegistro As PrilaLio.SUPictureBox
    Public WithEvents lblNaoEncontrouRegistro As PrilaLio.SULabel
    Public WithEvents timExecutaPesquisa As PrilaLio.SUTimer
    Public WithEvents picMenuLinha As PrilaLio.SUPictureBox
    Public WithEvents panMenuLinha_099 As PrilaLio.SULabel
    Public WithEvents panMenuLinha_003 As PrilaLio.SULabel
    Public WithEvents panMenuLinha_002 As PrilaLio.SULabel
    Public WithEvents panMenuLinha_001 As PrilaLio.SULabel
    Public WithEvents panMenuLinha_000 As PrilaLio.SULabel
    Public WithEvents picMenu As PrilaLio.SUPictureBox
    Public WithEvents panMenu_016 As PrilaLio.SULabel
    Public WithEvents panMenu_040 As PrilaLio.SULabel
    Public WithEvents panMenu_039 As PrilaLio.SULabel
    Public WithEvents panMenu_038 As PrilaLio.SULabel
    Public WithEvents panMenu_037 As PrilaLio.SULabel
    Public WithEvents panMenu_036 As PrilaLio.SULabel
    Public WithEvents panMenu_035 As PrilaLio.SULabel
    Public WithEvents panMenu_034 As PrilaLio.SULabel
    Public WithEvents panMenu_033 As PrilaLio.SULabel
    Public WithEvents panMenu_032 As PrilaLio.SULabel
    Public WithEvents panMenu_031 As PrilaLio.SULabel
    Public WithEvents panMenu_030 As PrilaLio.SULabel
    Public WithEvents panMenu_029 As PrilaLio.SULabel
    Public WithEvents panMenu_028 As PrilaLio.SULabel
    Public WithEvents panMenu_027 As PrilaLio.SULabel
    Public WithEvents panMenu_026 As PrilaLio.SULabel
    Public WithEvents panMenu_025 As PrilaLio.SULabel
    Public WithEvents panMenu_024 As PrilaLio.SULabel
    Public WithEvents panMenu_023 As PrilaLio.SULabel
    Public WithEvents panMenu_022 As PrilaLio.SULabel
    Public WithEvents panMenu_021 As PrilaLio.SULabel
    Public WithEvents panMenu_020 As PrilaLio.SULabel
    Public WithEvents panMenu_019 As PrilaLio.SULabel
    Public WithEvents panMenu_018 As PrilaLio.SULabel
    Public WithEvents panMenu_017 As PrilaLio.SULabel
    Public WithEvents panMenu_015 As PrilaLio.SULabel
    Public WithEvents panMenu_014 As PrilaLio.SULabel
    Public WithEvents panMenu_013 As PrilaLio.SULabel
    Public WithEvents panMenu_012 As PrilaLio.SULabel
    Public WithEvents panMenu_011 As PrilaLio.SULabel
    Public WithEvents panMenu_010 As PrilaLio.SULabel
    Public WithEvents panMenu_009 As PrilaLio.SULabel
    Public WithEvents panMenu_008 As PrilaLio.SULabel
    Public WithEvents panMenu_007 As PrilaLio.SULabel
    Public WithEvents panMenu_099 As PrilaLio.SULabel
    Public WithEvents panMenu_006 As PrilaLio.SULabel
    Public WithEvents panMenu_005 As PrilaLio.SULabel
    Public WithEvents panMenu_004 As PrilaLio.SULabel
    Public WithEvents panMenu_003 As PrilaLio.SULabel
    Public WithEvents panMenu_002 As PrilaLio.SULabel
    Public WithEvents panMenu_001 As PrilaLio.SULabel
    Public WithEvents panMenu_000 As PrilaLio.SULabel
    Public WithEvents Line1 As PrilaLio.SULine
    Public WithEvents Label3 As PrilaLio.SULabel
    Public WithEvents Label2 As PrilaLio.SULabel
    Public WithEvents trgLista As PrilaLio.SUGrid
    Public WithEvents cmdBtnOk As PrilaLio.SUCommandButton

    Friend Enum enuTipoConsulta As Integer
        eNormal = 0
        eXML = 1
        eContainer = 2
    End Enum
End Class
