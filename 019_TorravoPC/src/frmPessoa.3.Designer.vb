Partial Class frmPessoa
    Inherits PrilaLio.SUForm

    Public WithEvents optJuridica As PrilaLio.SUOptionButton
    Public WithEvents optFisica As PrilaLio.SUOptionButton
    Public WithEvents msknaPessoa As PrilaLio.BravoVex
    Public WithEvents msknmPessoa As PrilaLio.BravoVex
    Public WithEvents mskcdPessoa As PrilaLio.BravoVex
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As PrilaLio.SUButtonBarButton
    Public WithEvents mskContrGlobal As PrilaLio.BravoVex
    Public WithEvents tabPessoa As PrilaLio.SUTab
    Public WithEvents tabPessoa_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents frmDocFisica As PrilaLio.SUFrame
    Public WithEvents chkProcurador As PrilaLio.SUCheckBox
    Public WithEvents msksgOAB As PrilaLio.BravoVex
    Public WithEvents msknrOAB As PrilaLio.BravoVex
    Public WithEvents msknrCPF As PrilaLio.BravoVex
    Public WithEvents msknrIdentidade As PrilaLio.BravoVex
    Public WithEvents msknmOrgaoIdentidade As PrilaLio.BravoVex
    Public WithEvents msksgIdentidade As PrilaLio.BravoVex
    Public WithEvents msknrCartProfissional As PrilaLio.BravoVex
    Public WithEvents msknrSerieCartProfissional As PrilaLio.BravoVex
    Public WithEvents mskdtCartProfissional As PrilaLio.BravoVex
    Public WithEvents msknrPIS As PrilaLio.BravoVex
    Public WithEvents mskdtCadastroPIS As PrilaLio.BravoVex
    Public WithEvents msknrSecao As PrilaLio.BravoVex
    Public WithEvents msknrZona As PrilaLio.BravoVex
    Public WithEvents msknrTitulo As PrilaLio.BravoVex
    Public WithEvents frmDadosCadFisica As PrilaLio.SUFrame
    Public WithEvents cmbDefienteFisico As PrilaLio.SUComboBox
End Class
