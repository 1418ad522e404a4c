Partial Class frmPessoa
    Inherits PrilaLio.SUForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  Do not modify it
    ' using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        ObjectIsInitializing = True
        Call InitializeComponent()
        panCopiaDados = New VBLibrary.VB6ControlArray(Of PrilaLio.SUPictureBox)(New PrilaLio.SUPictureBox() {panCopiaDados_002, panCopiaDados_000, panCopiaDados_001})
        cmdCopiaResidencial = New VBLibrary.VB6ControlArray(Of PrilaLio.SUCommandButton)(New PrilaLio.SUCommandButton() {cmdCopiaResidencial_002, cmdCopiaResidencial_000})
        cmdCopiaCorrespondencia = New VBLibrary.VB6ControlArray(Of PrilaLio.SUCommandButton)(New PrilaLio.SUCommandButton() {cmdCopiaCorrespondencia_002, cmdCopiaCorrespondencia_001})
        cmdCancelaCopia = New VBLibrary.VB6ControlArray(Of PrilaLio.SUCommandButton)(New PrilaLio.SUCommandButton() {cmdCancelaCopia_002, cmdCancelaCopia_000, cmdCancelaCopia_001})
        lblCopiaDados = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {lblCopiaDados_001, lblCopiaDados_002})
        cmdCopiaComercial = New VBLibrary.VB6ControlArray(Of PrilaLio.SUCommandButton)(New PrilaLio.SUCommandButton() {cmdCopiaComercial_000, cmdCopiaComercial_001})
        picCopia = New VBLibrary.VB6ControlArray(Of PrilaLio.SUPictureBox)(New PrilaLio.SUPictureBox() {picCopia_002, picCopia_001, picCopia_000})
        picLimpa = New VBLibrary.VB6ControlArray(Of PrilaLio.SUPictureBox)(New PrilaLio.SUPictureBox() {picLimpa_002, picLimpa_001, picLimpa_000})
        picEmailHabilitado = New VBLibrary.VB6ControlArray(Of PrilaLio.SUPictureBox)(New PrilaLio.SUPictureBox() {picEmailHabilitado_000, picEmailHabilitado_001, picEmailHabilitado_002})
        mskcdMunicipio = New VBLibrary.VB6ControlArray(Of PrilaLio.BravoVex)(New PrilaLio.BravoVex() {mskcdMunicipio_000, mskcdMunicipio_001, mskcdMunicipio_002})
        panLogradouro = New VBLibrary.VB6ControlArray(Of PrilaLio.SUPictureBox)(New PrilaLio.SUPictureBox() {panLogradouro_000, panLogradouro_001, panLogradouro_002})
        msknrImovel = New VBLibrary.VB6ControlArray(Of PrilaLio.BravoVex)(New PrilaLio.BravoVex() {msknrImovel_000, msknrImovel_001, msknrImovel_002})
        msknrSegmento = New VBLibrary.VB6ControlArray(Of PrilaLio.BravoVex)(New PrilaLio.BravoVex() {msknrSegmento_000, msknrSegmento_001, msknrSegmento_002})
        Label13 = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {Label13_000, Label13_001, Label13_002})
        Label12 = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {Label12_000, Label12_001, Label12_002})
        Label11 = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {Label11_000, Label11_001, Label11_002})
        lbldsSegmento = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {lbldsSegmento_000, lbldsSegmento_001, lbldsSegmento_002})
        lblnmBairro = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {lblnmBairro_000, lblnmBairro_001, lblnmBairro_002})
        lblCep = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {lblCep_000, lblCep_001, lblCep_002})
        Label6 = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {Label6_000, Label6_001, Label6_002})
        mskcdLogradouro = New VBLibrary.VB6ControlArray(Of PrilaLio.BravoVex)(New PrilaLio.BravoVex() {mskcdLogradouro_000, mskcdLogradouro_001, mskcdLogradouro_002})
        panLocalExtra = New VBLibrary.VB6ControlArray(Of PrilaLio.SUPictureBox)(New PrilaLio.SUPictureBox() {panLocalExtra_000, panLocalExtra_001, panLocalExtra_002})
        mskcdCep = New VBLibrary.VB6ControlArray(Of PrilaLio.BravoVex)(New PrilaLio.BravoVex() {mskcdCep_000, mskcdCep_001, mskcdCep_002})
        mskdsLogradouroExtra = New VBLibrary.VB6ControlArray(Of PrilaLio.BravoVex)(New PrilaLio.BravoVex() {mskdsLogradouroExtra_000, mskdsLogradouroExtra_001, mskdsLogradouroExtra_002})
        mskdsBairroExtra = New VBLibrary.VB6ControlArray(Of PrilaLio.BravoVex)(New PrilaLio.BravoVex() {mskdsBairroExtra_000, mskdsBairroExtra_001, mskdsBairroExtra_002})
        msknrImovelExtra = New VBLibrary.VB6ControlArray(Of PrilaLio.BravoVex)(New PrilaLio.BravoVex() {msknrImovelExtra_000, msknrImovelExtra_001, msknrImovelExtra_002})
        msknrTelComercial = New VBLibrary.VB6ControlArray(Of PrilaLio.BravoVex)(New PrilaLio.BravoVex() {msknrTelComercial_000, msknrTelComercial_001, msknrTelComercial_002})
        msknrTelResidencial = New VBLibrary.VB6ControlArray(Of PrilaLio.BravoVex)(New PrilaLio.BravoVex() {msknrTelResidencial_000, msknrTelResidencial_001, msknrTelResidencial_002})
        mskdsComplemento = New VBLibrary.VB6ControlArray(Of PrilaLio.BravoVex)(New PrilaLio.BravoVex() {mskdsComplemento_000, mskdsComplemento_001, mskdsComplemento_002})
        msknrCel = New VBLibrary.VB6ControlArray(Of PrilaLio.BravoVex)(New PrilaLio.BravoVex() {msknrCel_000, msknrCel_001, msknrCel_002})
        mskdsEmail = New VBLibrary.VB6ControlArray(Of PrilaLio.BravoVex)(New PrilaLio.BravoVex() {mskdsEmail_000, mskdsEmail_001, mskdsEmail_002})
        msknrFax = New VBLibrary.VB6ControlArray(Of PrilaLio.BravoVex)(New PrilaLio.BravoVex() {msknrFax_000, msknrFax_001, msknrFax_002})
        imgEmail = New VBLibrary.VB6ControlArray(Of PrilaLio.SUImageList)(New PrilaLio.SUImageList() {imgEmail_000, imgEmail_001, imgEmail_002})
        ImageList1 = New VBLibrary.VB6ControlArray(Of PrilaLio.SUImageList)(New PrilaLio.SUImageList() {ImageList1_000, ImageList1_001, ImageList1_002})
        Label9 = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {Label9_000})
        ObjectIsInitializing = False
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Public WithEvents panCopiaDados As VBLibrary.VB6ControlArray(Of PrilaLio.SUPictureBox)
    Public WithEvents cmdCopiaResidencial As VBLibrary.VB6ControlArray(Of PrilaLio.SUCommandButton)
    Public WithEvents cmdCopiaCorrespondencia As VBLibrary.VB6ControlArray(Of PrilaLio.SUCommandButton)
    Public WithEvents cmdCancelaCopia As VBLibrary.VB6ControlArray(Of PrilaLio.SUCommandButton)
    Public WithEvents lblCopiaDados As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
    Public WithEvents cmdCopiaComercial As VBLibrary.VB6ControlArray(Of PrilaLio.SUCommandButton)
    Public WithEvents picCopia As VBLibrary.VB6ControlArray(Of PrilaLio.SUPictureBox)
    Public WithEvents picLimpa As VBLibrary.VB6ControlArray(Of PrilaLio.SUPictureBox)
    Public WithEvents picEmailHabilitado As VBLibrary.VB6ControlArray(Of PrilaLio.SUPictureBox)
    Public WithEvents mskcdMunicipio As VBLibrary.VB6ControlArray(Of PrilaLio.BravoVex)
    Public WithEvents panLogradouro As VBLibrary.VB6ControlArray(Of PrilaLio.SUPictureBox)
    Public WithEvents msknrImovel As VBLibrary.VB6ControlArray(Of PrilaLio.BravoVex)
    Public WithEvents msknrSegmento As VBLibrary.VB6ControlArray(Of PrilaLio.BravoVex)
    Public WithEvents Label13 As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
    Public WithEvents Label12 As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
    Public WithEvents Label11 As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
    Public WithEvents lbldsSegmento As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
    Public WithEvents lblnmBairro As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
    Public WithEvents lblCep As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
    Public WithEvents Label6 As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
    Public WithEvents mskcdLogradouro As VBLibrary.VB6ControlArray(Of PrilaLio.BravoVex)
    Public WithEvents panLocalExtra As VBLibrary.VB6ControlArray(Of PrilaLio.SUPictureBox)
    Public WithEvents mskcdCep As VBLibrary.VB6ControlArray(Of PrilaLio.BravoVex)
    Public WithEvents mskdsLogradouroExtra As VBLibrary.VB6ControlArray(Of PrilaLio.BravoVex)
    Public WithEvents mskdsBairroExtra As VBLibrary.VB6ControlArray(Of PrilaLio.BravoVex)
    Public WithEvents msknrImovelExtra As VBLibrary.VB6ControlArray(Of PrilaLio.BravoVex)
    Public WithEvents msknrTelComercial As VBLibrary.VB6ControlArray(Of PrilaLio.BravoVex)
    Public WithEvents msknrTelResidencial As VBLibrary.VB6ControlArray(Of PrilaLio.BravoVex)
    Public WithEvents mskdsComplemento As VBLibrary.VB6ControlArray(Of PrilaLio.BravoVex)
    Public WithEvents msknrCel As VBLibrary.VB6ControlArray(Of PrilaLio.BravoVex)
    Public WithEvents mskdsEmail As VBLibrary.VB6ControlArray(Of PrilaLio.BravoVex)
    Public WithEvents msknrFax As VBLibrary.VB6ControlArray(Of PrilaLio.BravoVex)
    Public WithEvents imgEmail As VBLibrary.VB6ControlArray(Of PrilaLio.SUImageList)
    Public WithEvents ImageList1 As VBLibrary.VB6ControlArray(Of PrilaLio.SUImageList)
    Public WithEvents Label9 As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
    Public WithEvents imgEmail_002 As PrilaLio.SUImageList
    Public WithEvents imgEmail_001 As PrilaLio.SUImageList
    Public WithEvents ImageList1_002 As PrilaLio.SUImageList
    Public WithEvents ImageList1_001 As PrilaLio.SUImageList
    Public WithEvents ImageList1_000 As PrilaLio.SUImageList
    Public WithEvents imgEmail_000 As PrilaLio.SUImageList
    Public WithEvents picEmailHabilitado_000 As PrilaLio.SUPictureBox
    Public WithEvents mskcdMunicipio_000 As PrilaLio.BravoVex
    Public WithEvents panLogradouro_000 As PrilaLio.SUPictureBox
    Public WithEvents msknrImovel_000 As PrilaLio.BravoVex
    Public WithEvents msknrSegmento_000 As PrilaLio.BravoVex
    Public WithEvents Label13_000 As PrilaLio.SULabel
    Public WithEvents Label12_000 As PrilaLio.SULabel
    Public WithEvents Label11_000 As PrilaLio.SULabel
    Public WithEvents lbldsSegmento_000 As PrilaLio.SULabel
    Public WithEvents lblnmBairro_000 As PrilaLio.SULabel
    Public WithEvents lblCep_000 As PrilaLio.SULabel
    Public WithEvents Label6_000 As PrilaLio.SULabel
    Public WithEvents mskcdLogradouro_000 As PrilaLio.BravoVex
    Public WithEvents panLocalExtra_000 As PrilaLio.SUPictureBox
    Public WithEvents mskcdCep_000 As PrilaLio.BravoVex
    Public WithEvents mskdsLogradouroExtra_000 As PrilaLio.BravoVex
    Public WithEvents mskdsBairroExtra_000 As PrilaLio.BravoVex
    Public WithEvents msknrImovelExtra_000 As PrilaLio.BravoVex
    Public WithEvents msknrTelComercial_000 As PrilaLio.BravoVex
    Public WithEvents msknrTelResidencial_000 As PrilaLio.BravoVex
    Public WithEvents mskdsComplemento_000 As PrilaLio.BravoVex
    Public WithEvents msknrCel_000 As PrilaLio.BravoVex
    Public WithEvents mskdsEmail_000 As PrilaLio.BravoVex
    Public WithEvents msknrFax_000 As PrilaLio.BravoVex
    Public WithEvents picCopia_000 As PrilaLio.SUPictureBox
    Public WithEvents picLimpa_000 As PrilaLio.SUPictureBox
    Public WithEvents panCopiaDados_000 As PrilaLio.SUPictureBox
    Public WithEvents cmdCopiaResidencial_000 As PrilaLio.SUCommandButton
    Public WithEvents cmdCopiaComercial_000 As PrilaLio.SUCommandButton
    Public WithEvents cmdCancelaCopia_000 As PrilaLio.SUCommandButton
    Public WithEvents lblCopiaDados_002 As PrilaLio.SULabel
    Public WithEvents panLogradouro_001 As PrilaLio.SUPictureBox
    Public WithEvents msknrImovel_001 As PrilaLio.BravoVex
    Public WithEvents msknrSegmento_001 As PrilaLio.BravoVex
    Public WithEvents Label13_001 As PrilaLio.SULabel
    Public WithEvents Label12_001 As PrilaLio.SULabel
    Public WithEvents Label11_001 As PrilaLio.SULabel
    Public WithEvents lbldsSegmento_001 As PrilaLio.SULabel
    Public WithEvents lblnmBairro_001 As PrilaLio.SULabel
    Public WithEvents lblCep_001 As PrilaLio.SULabel
    Public WithEvents Label6_001 As PrilaLio.SULabel
    Public WithEvents panLocalExtra_001 As PrilaLio.SUPictureBox
    Public WithEvents mskcdCep_001 As PrilaLio.BravoVex
    Public WithEvents mskdsLogradouroExtra_001 As PrilaLio.BravoVex
    Public WithEvents mskdsBairroExtra_001 As PrilaLio.BravoVex
    Public WithEvents msknrImovelExtra_001 As PrilaLio.BravoVex
    Public WithEvents picEmailHabilitado_001 As PrilaLio.SUPictureBox
    Public WithEvents mskcdMunicipio_001 As PrilaLio.BravoVex
    Public WithEvents mskcdLogradouro_001 As PrilaLio.BravoVex
    Public WithEvents msknrTelComercial_001 As PrilaLio.BravoVex
    Public WithEvents msknrTelResidencial_001 As PrilaLio.BravoVex
    Public WithEvents mskdsComplemento_001 As PrilaLio.BravoVex
    Public WithEvents msknrCel_001 As PrilaLio.BravoVex
    Public WithEvents mskdsEmail_001 As PrilaLio.BravoVex
    Public WithEvents msknrFax_001 As PrilaLio.BravoVex
    Public WithEvents panCopiaDados_001 As PrilaLio.SUPictureBox
    Public WithEvents cmdCancelaCopia_001 As PrilaLio.SUCommandButton
    Public WithEvents cmdCopiaCorrespondencia_001 As PrilaLio.SUCommandButton
    Public WithEvents cmdCopiaComercial_001 As PrilaLio.SUCommandButton
    Public WithEvents Label9_000 As PrilaLio.SULabel
    Public WithEvents picLimpa_001 As PrilaLio.SUPictureBox
    Public WithEvents picCopia_001 As PrilaLio.SUPictureBox
    Public WithEvents panLogradouro_002 As PrilaLio.SUPictureBox
    Public WithEvents msknrImovel_002 As PrilaLio.BravoVex
    Public WithEvents msknrSegmento_002 As PrilaLio.BravoVex
    Public WithEvents Label13_002 As PrilaLio.SULabel
    Public WithEvents Label12_002 As PrilaLio.SULabel
    Public WithEvents Label11_002 As PrilaLio.SULabel
    Public WithEvents lbldsSegmento_002 As PrilaLio.SULabel
    Public WithEvents lblnmBairro_002 As PrilaLio.SULabel
    Public WithEvents lblCep_002 As PrilaLio.SULabel
    Public WithEvents Label6_002 As PrilaLio.SULabel
    Public WithEvents picEmailHabilitado_002 As PrilaLio.SUPictureBox
    Public WithEvents panLocalExtra_002 As PrilaLio.SUPictureBox
    Public WithEvents mskcdCep_002 As PrilaLio.BravoVex
    Public WithEvents mskdsLogradouroExtra_002 As PrilaLio.BravoVex
    Public WithEvents mskdsBairroExtra_002 As PrilaLio.BravoVex
    Public WithEvents msknrImovelExtra_002 As PrilaLio.BravoVex
    Public WithEvents mskcdMunicipio_002 As PrilaLio.BravoVex
    Public WithEvents mskcdLogradouro_002 As PrilaLio.BravoVex
    Public WithEvents msknrTelComercial_002 As PrilaLio.BravoVex
    Public WithEvents msknrTelResidencial_002 As PrilaLio.BravoVex
    Public WithEvents mskdsComplemento_002 As PrilaLio.BravoVex
    Public WithEvents msknrCel_002 As PrilaLio.BravoVex
    Public WithEvents mskdsEmail_002 As PrilaLio.BravoVex
    Public WithEvents msknrFax_002 As PrilaLio.BravoVex
    Public WithEvents picLimpa_002 As PrilaLio.SUPictureBox
    Public WithEvents picCopia_002 As PrilaLio.SUPictureBox
    Public WithEvents panCopiaDados_002 As PrilaLio.SUPictureBox
    Public WithEvents cmdCopiaResidencial_002 As PrilaLio.SUCommandButton
    Public WithEvents cmdCopiaCorrespondencia_002 As PrilaLio.SUCommandButton
    Public WithEvents cmdCancelaCopia_002 As PrilaLio.SUCommandButton
    Public WithEvents lblCopiaDados_001 As PrilaLio.SULabel
End Class
