Partial Class frmEditorRegras
    Inherits PrilaLio.SUForm

    Public WithEvents trgHistorico As PrilaLio.SUGrid
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents chkExportacao As PrilaLio.SUCheckBox
    Public WithEvents tvwRegras As PrilaLio.SUTreeView
    Public WithEvents chkSomenteAtivas As PrilaLio.SUCheckBox
    Public WithEvents chkFiltro As PrilaLio.SUCheckBox
    Public WithEvents ImageList1_Control As ImageList

    Public WithEvents lvwRegras_Control As ListView
    Public WithEvents lvwRegras_Column1 As ColumnHeader
    Public WithEvents lvwRegras_Column2 As ColumnHeader
    Public WithEvents lvwRegras_Column3 As ColumnHeader

    Friend Structure tyfHistorico
        Public Nome As String
        Public Versao As Short
        Public DataHora As Date
        Public Usuario As String
        Public Grupo As String
    End Structure
End Class
