' Declares the fields of a Windows Forms form built on PrilaLio.SUForm: a system-parameter
' controller, a DAO recordset, working arrays, sets of Short values and the designer's grid,
' option-button and text controls. No methods are defined here, so nothing reads or writes these
' fields.
Imports VB = Microsoft.VisualBasic
Imports VBLibrary.VB6Helpers
Imports IXRORA.Controlador
Imports IXRORA.Dominio
Imports IXRORA.Negocio
Imports DRAVIREL.Integracao.Proxies
Imports PC.ControladorComum

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmCustomizacao
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Holds an IParametroSistemaControlador reference; nothing here assigns it, so it stays
    ''' Nothing until set.
    ''' </summary>
    Private _parametroSistemaControlador As IParametroSistemaControlador

    Private locInAlteracao As String
    Private locAlterou As Short
    Private snpPrefeitura As VBLibrary.DAORecordset
    ''' <summary>
    ''' Both arrays are declared without bounds, so they are Nothing until ReDim or assignment sizes
    ''' them.
    ''' </summary>
    Private locTabItens() As String
    Private locCodigoProcesso() As typCodigoProcesso

    ''' <summary>
    ''' Each group of three Shorts holds a document type code, a document number and a sequence; the
    ''' same pattern repeats for the TJE fields below.
    ''' </summary>
    Private locSAJcdTipoDocDividaAtiva As Short
    Private locSAJnrDocumentoDividaAtiva As Short
    Private locSAJnrSequenciaDividaAtiva As Short

    Private locTJEcdTipoDocPeticaoInicial As Short
    Private locTJEnrDocumentoPeticaoInicial As Short
    Private locTJEnrSequenciaPeticaoInicial As Short
    Private locTJEcdTipoDocDividaAtiva As Short
    Private locTJEnrDocumentoDividaAtiva As Short
    Private locTJEnrSequenciaDividaAtiva As Short

    ''' <summary>
    ''' Id, code and name of one MotivoGRERJAusente entry; Id and code are separate Short fields.
    ''' </summary>
    Private locIdMotivoGRERJAusente As Short
    Private loccdMotivoGRERJAusente As Short
    Private locnmMotivoGRERJAusente As String
    Private locTJEcdFasePeticionamentoInicial As Short

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Option buttons are held as a VB6-style indexed control array rather than as separate fields.
    ''' </summary>
    Public optTpEnvio As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)
    ''' <summary>
    ''' This layout has four columns; the fourth carries two value-list items, V01 and V02.
    ''' </summary>
    Public trgFormulario_L01 As PrilaLio.SUGridLayout
    Public trgFormulario_L01C01 As PrilaLio.SUGridColumn
    Public trgFormulario_L01C02 As PrilaLio.SUGridColumn
    Public trgFormulario_L01C03 As PrilaLio.SUGridColumn
    Public trgFormulario_L01C04 As PrilaLio.SUGridColumn
    Public trgFormulario_L01C04V01 As PrilaLio.SUGridVListItem
    Public trgFormulario_L01C04V02 As PrilaLio.SUGridVListItem
    ''' <summary>
    ''' Second grid layout, with two columns.
    ''' </summary>
    Public trgCodigoProcessoSP_L01 As PrilaLio.SUGridLayout
    Public trgCodigoProcessoSP_L01C01 As PrilaLio.SUGridColumn
    Public trgCodigoProcessoSP_L01C02 As PrilaLio.SUGridColumn
    ''' <summary>
    ''' These use System.Windows.Forms types rather than PrilaLio. A TypeOf test or loop that
    ''' filters on PrilaLio types will not match them.
    ''' </summary>
    Friend WithEvents grpWebServiceAR As System.Windows.Forms.GroupBox
    Friend WithEvents txtServidorIntegracaoAR As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
End Class
