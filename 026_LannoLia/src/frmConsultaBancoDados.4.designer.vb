Imports System.Runtime.InteropServices

Partial Class frmConsultaBancoDados
    Inherits PrilaLio.SUForm

    Public WithEvents lblFundo_007 As PrilaLio.SULabel
    Public WithEvents lblFundo_001 As PrilaLio.SULabel
    Public WithEvents imgBotoes_001 As PrilaLio.SUImage
    Public WithEvents lblFundo_002 As PrilaLio.SULabel
    Public WithEvents lblFundo_003 As PrilaLio.SULabel
    Public WithEvents lblFundo_004 As PrilaLio.SULabel
    Public WithEvents lblFundo_005 As PrilaLio.SULabel
    Public WithEvents lblFundo_006 As PrilaLio.SULabel
    Public WithEvents imgBotoes_002 As PrilaLio.SUImage
    Public WithEvents imgBotoes_003 As PrilaLio.SUImage
    Public WithEvents imgBotoes_004 As PrilaLio.SUImage
    Public WithEvents imgBotoes_005 As PrilaLio.SUImage
    Public WithEvents imgBotoes_006 As PrilaLio.SUImage
    Public WithEvents cmdAbaixo As PrilaLio.SUCommandButton
    Public WithEvents cmdAcima As PrilaLio.SUCommandButton
    Public WithEvents cmdRemove As PrilaLio.SUCommandButton
    Public WithEvents cmdInclui As PrilaLio.SUCommandButton
    Public WithEvents stbConsulta_TabPage2 As TabPage
    Public WithEvents Label1 As PrilaLio.SULabel
    Public WithEvents Label2 As PrilaLio.SULabel
    Public WithEvents Label3 As PrilaLio.SULabel
    Public WithEvents Label4 As PrilaLio.SULabel
    Public WithEvents Label5 As PrilaLio.SULabel
    Public WithEvents lblTempoGeracao As PrilaLio.SULabel
    Public WithEvents lblNrRegistros As PrilaLio.SULabel
    Public WithEvents lblPlataforma As PrilaLio.SULabel
    Public WithEvents lblTecnologia As PrilaLio.SULabel
    Public WithEvents Label7 As PrilaLio.SULabel
    Public WithEvents txtComandoSQL As PrilaLio.SUTextBox
    Public WithEvents txtLocalizacaoBancoDados As PrilaLio.SUTextBox
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents dlgPesquisa As PrilaLio.SUCommonDialog
    Public WithEvents lblSelecioneConsulta As PrilaLio.SULabel
    Public WithEvents imlTiposCamposDisponiveis_Control As ImageList


    Friend Enum enuPropriedade
        suAlinhamento = 1
        suColunaVisivel
        suCorFonte
        suCorFundo
        suOrdemColunas
        suClassificacao
        suLinhaMarcada
        suDescricaoCondicao
        suNomeCampoCondicao
        suParentesesAntesCondicao
        suParentesesDepoisCondicao
        suValorCondicao
        suCondicaoCondicao
        suAgrupamentoCondicao
    End Enum

    Friend Structure tyfOpenOffice_Private
        Dim Desktop As Object
        Dim CoreReflection As Object
        Dim ServiceManager As Object
    End Structure

    Friend Structure typCondicao
        Dim Agrupamento As String
        Dim ParentesesAntes As Short
        Dim NomeCampo As String
        Dim Descricao As String
        Dim Condicao As String
        Dim Valor As Object
        Dim ParentesesDepois As Short
    End Structure

    Friend Structure tyfPropriedades
        Dim Alinhamento As String
        Dim Classificacao As String
        Dim CorFonte As String
        Dim CorFundo As String
        Dim ColunaVisivel As String
        Dim OrdemColunas As String
        <MarshalAs(UnmanagedType.VariantBool)> Dim Alterado As Boolean
        Dim CondicoesPadrao As Short
    End Structure

    Friend Structure tyfEstadoPropriedade
        <MarshalAs(UnmanagedType.VariantBool)> Dim UtilizaPropriedade As Boolean
        <MarshalAs(UnmanagedType.VariantBool)> Dim PropriedadeCarregada As Boolean
        <MarshalAs(UnmanagedType.VariantBool)> Dim CarregandoPropriedade As Boolean
    End Structure

End Class
