' A designer-generated partial form, derived from PrilaLio.SUForm, that declares private state
' kept between calls (conditions, bookmarks, form size) and public control arrays that reach its
' controls by index.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class frmConsultaBancoDados
    Inherits PrilaLio.SUForm

    Private glfBookMarkCorrente As Integer
    ''' <summary>
    ''' Declared without bounds, this array stays Nothing until a ReDim sizes it, so indexing it
    ''' first raises an exception.
    ''' </summary>
    Private glfBookmarks() As Integer
    Private glfCarregandoCondicoes As Boolean
    Private glfColunaAtual As Short
    Private glfCondicoes() As typCondicao
    ''' <summary>
    ''' Two-dimensional, unlike glfCondicoes, and likewise Nothing until dimensioned with ReDim.
    ''' </summary>
    Private glfCondicoesSalva(,) As typCondicao
    Private glfConsultaAtual As Short
    Private glfEstadoPropriedade As tyfEstadoPropriedade
    Private glfExecucaoInterna As Boolean
    ''' <summary>
    ''' As Short these dimensions only hold values from -32768 to 32767; assigning a larger number
    ''' overflows.
    ''' </summary>
    Private glfFormHeight As Short
    Private glfFormWidth As Short
    Private glfConsulta As clsConsultaBancoDados
    Private glfLinhaAtual As Short
    Private glfLinhaTopo As Short
    Private glfMarcacao(,) As Short
    Private glfMenuCorrente As Short
    Private glfPropriedades(,) As tyfPropriedades
    Private glfQuantidadeRetorno As Short

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each field groups controls of one type under one name, indexed like a VB6 control array.
    ''' </summary>
    Public panCor As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
    Public panMenu As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
    Public panMenuLinha As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
    Public cmbAgrupamento As VBLibrary.VB6ControlArray(Of PrilaLio.SUComboBox)
    Public mskValor As VBLibrary.VB6ControlArray(Of PrilaLio.BravoVex)
    Public cmbNomeCampo As VBLibrary.VB6ControlArray(Of PrilaLio.SUComboBox)
    Public cmbCondicao As VBLibrary.VB6ControlArray(Of PrilaLio.SUComboBox)
    Public imgTipoCampo As VBLibrary.VB6ControlArray(Of PrilaLio.SUImage)
    Public lblParentesesDepois As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
    Public lblParentesesAntes As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
    Public lblFundo As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
    Public imgBotoes As VBLibrary.VB6ControlArray(Of PrilaLio.SUImage)

End Class
