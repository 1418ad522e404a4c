' Holds the state of a process-lookup form: query recordsets, typed arrays, search text, paging
' and selection flags, two SQL builders and a certificate controller. It also declares the
' designer fields for indexed control groups and the grid layouts. Each grid is described by a
' layout object, its columns and, for some columns, value-list items. The form's other code fills
' these fields, because no method runs in this part.
Imports System.Text
Imports VBLibrary
Imports IXRORA.Controlador
Imports IXRORA.Dominio

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmConsultaProcessos
	Inherits PrilaLio.SUForm

    ''' <summary>
    ''' These recordsets, like snpProcessosJuntados below, start as Nothing and hold nothing until
    ''' some code assigns a query result to them. Any read before that assignment fails.
    ''' </summary>
    Private snpProcesso As DAORecordset
    Private snpAndamentoProcesso As DAORecordset
    Private snpPessoa As DAORecordset
    Private snpCertidao As DAORecordset
    Private snpCustas As DAORecordset
    Private snpAndamento As DAORecordset
    Private snpDoctosDocAnexos As DAORecordset
    Private snpAgenda As DAORecordset
    ''' <summary>
    ''' The arrays declared here without bounds start as Nothing, not empty, so UBound or a loop
    ''' over them throws until they are ReDim'd or assigned.
    ''' </summary>
    Private locTabItens() As String 'Array com os nomes das Abas disponíveis na Tela
	Private locTabItem() As String 'TabItens já esta Voltando código, correto !!!!!
	Private locTabItemAndamentos() As String 'TabItens promódulo de Andamentos
	Private locTabItensConsulta() As String 'TabItens Conforme Tipo de Consulta
	Private locWHERE As String 'Clausula WHERE do SQL de consulta Processual / Parte
	''' <summary>
	''' Short limits this counter to 32767, so a count past that overflows.
	''' </summary>
	Private locContador As Short
	''' <summary>
	''' Both party lists share typConsProcesso_Pessoa, so one type feeds the clients grid and the
	''' other-parties grid.
	''' </summary>
	Private locPessoaOutras() As typConsProcesso_Pessoa
	Private locPessoaClientes() As typConsProcesso_Pessoa
	Private locCertidao() As typConsProcesso_Certidao
	Private locCustas() As typConsProcesso_Custas
	Private locAgenda() As typAgenda
	Private locEmail As String
	Private locEmailVara As String
	Private lochomepage As String
    ''' <summary>
    ''' Both flags default to False when the form is created.
    ''' </summary>
    Private locConsultaProcFavoritos As Boolean
	Private locConsultaProcFavoritosPressionado As Boolean
	''' <summary>
	''' Row trackers default to 0 until code sets them.
	''' </summary>
	Private locLinha As Integer
	Private loclinhaProc As Integer
	Private locParametro As String
	''' <summary>
	''' Defaults to False, so nothing counts as a first page until code sets it.
	''' </summary>
	Private locPrimeiraPagina As Boolean
	Private loccdCadastro() As String
	''' <summary>
	''' This is an instance field despite its prefix, so each form instance has its own value, which
	''' starts as Nothing.
	''' </summary>
	Private glfSGUFMunicipio As String 
	
	''' <summary>
	''' Declared beside its typed array locProcessosJuntados, and like the recordsets above it is
	''' Nothing until assigned.
	''' </summary>
	Private snpProcessosJuntados As DAORecordset
	Private locProcessosJuntados() As typProcessosJuntados
    ''' <summary>
    ''' The conditions and the statement that the searches and the print build; each run clears them first.
    ''' </summary>
    Private locCondicoes As New StringBuilder
	''' <summary>
	''' The As New creates this builder, like locCondicoes, when the form is constructed, so code
	''' can append to it without a Nothing check. Its text stays across calls until something clears
	''' it.
	''' </summary>
	Private locSentenca As New StringBuilder

    ''' <summary>
    ''' Global. is needed for the same reason as _controlador: a bare PC would resolve to
    ''' Torravo.PC from inside this namespace.
    ''' </summary>
    Private _controladorCDA As Global.IXRORA.Controlador.ICertidaoDividaAtivaControlador

#Region "Windows Form Designer generated code "
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Each VB6ControlArray groups controls under one name, so code reaches a member by index, not
    ''' by a separate field per control. Public fields let code outside the form reach them too.
    ''' </summary>
    Public Label2 As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
    Public Label6 As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
    Public Label26 As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
    Public optTipoData As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)

    ''' <summary>
    ''' Grid field names encode their place: L01 is the layout, Cnn a column within it, and Vnn a
    ''' value-list item of that column. For example, trgProcessosJuntados_L01C02V01 is the first
    ''' list item of column 2. This grid has ten columns, and only columns 1 to 3 carry one list
    ''' item each.
    ''' </summary>
    Public trgProcessosJuntados_L01 As PrilaLio.SUGridLayout
    Public trgProcessosJuntados_L01C01 As PrilaLio.SUGridColumn
    Public trgProcessosJuntados_L01C01V01 As PrilaLio.SUGridVListItem
    Public trgProcessosJuntados_L01C02 As PrilaLio.SUGridColumn
    Public trgProcessosJuntados_L01C02V01 As PrilaLio.SUGridVListItem
    Public trgProcessosJuntados_L01C03 As PrilaLio.SUGridColumn
    Public trgProcessosJuntados_L01C03V01 As PrilaLio.SUGridVListItem
    Public trgProcessosJuntados_L01C04 As PrilaLio.SUGridColumn
    Public trgProcessosJuntados_L01C05 As PrilaLio.SUGridColumn
    Public trgProcessosJuntados_L01C06 As PrilaLio.SUGridColumn
    Public trgProcessosJuntados_L01C07 As PrilaLio.SUGridColumn
    Public trgProcessosJuntados_L01C08 As PrilaLio.SUGridColumn
    Public trgProcessosJuntados_L01C09 As PrilaLio.SUGridColumn
    Public trgProcessosJuntados_L01C10 As PrilaLio.SUGridColumn
    ''' <summary>
    ''' The certificate grid has ten plain columns with no value lists.
    ''' </summary>
    Public trgCertidao_L01 As PrilaLio.SUGridLayout
    Public trgCertidao_L01C01 As PrilaLio.SUGridColumn
    Public trgCertidao_L01C02 As PrilaLio.SUGridColumn
    Public trgCertidao_L01C03 As PrilaLio.SUGridColumn
    Public trgCertidao_L01C04 As PrilaLio.SUGridColumn
    Public trgCertidao_L01C05 As PrilaLio.SUGridColumn
    Public trgCertidao_L01C06 As PrilaLio.SUGridColumn
    Public trgCertidao_L01C07 As PrilaLio.SUGridColumn
    Public trgCertidao_L01C08 As PrilaLio.SUGridColumn
    Public trgCertidao_L01C09 As PrilaLio.SUGridColumn
    Public trgCertidao_L01C10 As PrilaLio.SUGridColumn
    ''' <summary>
    ''' The costs grid has four plain columns.
    ''' </summary>
    Public trgCustasProcesso_L01 As PrilaLio.SUGridLayout
    Public trgCustasProcesso_L01C01 As PrilaLio.SUGridColumn
    Public trgCustasProcesso_L01C02 As PrilaLio.SUGridColumn
    Public trgCustasProcesso_L01C03 As PrilaLio.SUGridColumn
    Public trgCustasProcesso_L01C04 As PrilaLio.SUGridColumn
    ''' <summary>
    ''' In the agenda grid, only column 1 has value-list items, two of them.
    ''' </summary>
    Public trgAgenda_L01 As PrilaLio.SUGridLayout
    Public trgAgenda_L01C01 As PrilaLio.SUGridColumn
    Public trgAgenda_L01C01V01 As PrilaLio.SUGridVListItem
    Public trgAgenda_L01C01V02 As PrilaLio.SUGridVListItem
    Public trgAgenda_L01C02 As PrilaLio.SUGridColumn
    Public trgAgenda_L01C03 As PrilaLio.SUGridColumn
    Public trgAgenda_L01C04 As PrilaLio.SUGridColumn
    Public trgAgenda_L01C05 As PrilaLio.SUGridColumn
    Public trgAgenda_L01C06 As PrilaLio.SUGridColumn
    ''' <summary>
    ''' The clients grid has seven columns: column 3 carries eleven list items, and columns 4 and 7
    ''' carry two each.
    ''' </summary>
    Public trgPessoaClientes_L01 As PrilaLio.SUGridLayout
    Public trgPessoaClientes_L01C01 As PrilaLio.SUGridColumn
    Public trgPessoaClientes_L01C02 As PrilaLio.SUGridColumn
    Public trgPessoaClientes_L01C03 As PrilaLio.SUGridColumn
    Public trgPessoaClientes_L01C03V01 As PrilaLio.SUGridVListItem
    Public trgPessoaClientes_L01C03V02 As PrilaLio.SUGridVListItem
    Public trgPessoaClientes_L01C03V03 As PrilaLio.SUGridVListItem
    Public trgPessoaClientes_L01C03V04 As PrilaLio.SUGridVListItem
    Public trgPessoaClientes_L01C03V05 As PrilaLio.SUGridVListItem
    Public trgPessoaClientes_L01C03V06 As PrilaLio.SUGridVListItem
    Public trgPessoaClientes_L01C03V07 As PrilaLio.SUGridVListItem
    Public trgPessoaClientes_L01C03V08 As PrilaLio.SUGridVListItem
    Public trgPessoaClientes_L01C03V09 As PrilaLio.SUGridVListItem
    Public trgPessoaClientes_L01C03V10 As PrilaLio.SUGridVListItem
    Public trgPessoaClientes_L01C03V11 As PrilaLio.SUGridVListItem
    Public trgPessoaClientes_L01C04 As PrilaLio.SUGridColumn
    Public trgPessoaClientes_L01C04V01 As PrilaLio.SUGridVListItem
    Public trgPessoaClientes_L01C04V02 As PrilaLio.SUGridVListItem
    Public trgPessoaClientes_L01C05 As PrilaLio.SUGridColumn
    Public trgPessoaClientes_L01C06 As PrilaLio.SUGridColumn
    Public trgPessoaClientes_L01C07 As PrilaLio.SUGridColumn
    Public trgPessoaClientes_L01C07V01 As PrilaLio.SUGridVListItem
    Public trgPessoaClientes_L01C07V02 As PrilaLio.SUGridVListItem
    ''' <summary>
    ''' This layout mirrors the clients grid column for column: seven columns, with eleven, two and
    ''' two list items on columns 3, 4 and 7. Changing one grid's columns or lists without the other
    ''' makes the same typConsProcesso_Pessoa data display differently.
    ''' </summary>
    Public trgPessoaOutras_L01 As PrilaLio.SUGridLayout
    Public trgPessoaOutras_L01C01 As PrilaLio.SUGridColumn
    Public trgPessoaOutras_L01C02 As PrilaLio.SUGridColumn
    Public trgPessoaOutras_L01C03 As PrilaLio.SUGridColumn
    Public trgPessoaOutras_L01C03V01 As PrilaLio.SUGridVListItem
    Public trgPessoaOutras_L01C03V02 As PrilaLio.SUGridVListItem
    Public trgPessoaOutras_L01C03V03 As PrilaLio.SUGridVListItem
    Public trgPessoaOutras_L01C03V04 As PrilaLio.SUGridVListItem
    Public trgPessoaOutras_L01C03V05 As PrilaLio.SUGridVListItem
    Public trgPessoaOutras_L01C03V06 As PrilaLio.SUGridVListItem
    Public trgPessoaOutras_L01C03V07 As PrilaLio.SUGridVListItem
    Public trgPessoaOutras_L01C03V08 As PrilaLio.SUGridVListItem
    Public trgPessoaOutras_L01C03V09 As PrilaLio.SUGridVListItem
    Public trgPessoaOutras_L01C03V10 As PrilaLio.SUGridVListItem
    Public trgPessoaOutras_L01C03V11 As PrilaLio.SUGridVListItem
    Public trgPessoaOutras_L01C04 As PrilaLio.SUGridColumn
    Public trgPessoaOutras_L01C04V01 As PrilaLio.SUGridVListItem
    Public trgPessoaOutras_L01C04V02 As PrilaLio.SUGridVListItem
    Public trgPessoaOutras_L01C05 As PrilaLio.SUGridColumn
    Public trgPessoaOutras_L01C06 As PrilaLio.SUGridColumn
    Public trgPessoaOutras_L01C07 As PrilaLio.SUGridColumn
    Public trgPessoaOutras_L01C07V01 As PrilaLio.SUGridVListItem
    Public trgPessoaOutras_L01C07V02 As PrilaLio.SUGridVListItem
#End Region

End Class
