' Partial declarations of the frmProcesso form, an SUForm subclass, holding its working state:
' recordsets, arrays of process parties and certificates, flags, and the public grid layout
' fields. Controller collaborators are created lazily on first read unless a setter has supplied
' one first. A progress control is built and attached to the form only when first requested.
' subTJEHabilitaCampos shows or hides the tab at index 4 and enables or disables that tab's
' fields, with each controlled by its own argument.
Imports IXRORA.Dominio
Imports IXRORA.Dominio.IntegracaoVara
Imports IXRORA.Dominio.TJE
Imports IXRORA.Negocio
Imports IXRORA.Negocio.TJE
Imports IXRORA.Controlador
Imports TORRAVO.Utils
Imports VBLibrary

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmProcesso
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Backing field for CertidaoDividaAtivaControlador; it stays Nothing until the property is
    ''' first read or assigned.
    ''' </summary>
    Private _certidaoDividaAtivaControlador As ICertidaoDividaAtivaControlador

#Region " Declarações Gerais do Módulo "

    Private locInAlteracao As String

    ''' <summary>
    ''' These DAORecordset fields start as Nothing, so each one must be assigned before any member
    ''' of it is used.
    ''' </summary>
    Private snpCertidao As DAORecordset
    Private snpPessoa As DAORecordset
    Private snpProcesso As DAORecordset
    Private snpCustasProcesso As DAORecordset
    Private snpAgenda As DAORecordset
    Private snpAndamentoProcesso As DAORecordset
    Private snpParametroSistema As DAORecordset
    Private snpDoctosDocAnexos As DAORecordset
    Private snpTipoPessoa As DAORecordset
    Private snpPessoaCpfCpnj As DAORecordset
    Private snpDistribuicao As DAORecordset
    Private snpTipoAcao As DAORecordset
    Private snpJuntadaProcesso As DAORecordset


    Private locTabItens As String()
    ''' <summary>
    ''' These arrays are declared without bounds and stay Nothing until they are allocated, so code
    ''' reading them must handle Nothing before checking UBound.
    ''' </summary>
    Private locProcesso_PessoaOutras() As typProcesso_Pessoa
    Private locProcesso_PessoaClientes() As typProcesso_Pessoa
    Private locProcesso_Certidao() As typProcesso_Certidao
    Private locContador As Short
    Private locAnoCertidao As Short
    Private locNrCertidao As Double

#End Region

#Region "Propriedades"

    ''' <summary>
    ''' The getter creates a CertidaoDividaAtivaControlador only if none is held. The setter lets a
    ''' caller substitute any ICertidaoDividaAtivaControlador, and setting Nothing makes the next
    ''' read build a fresh default instance.
    ''' </summary>
    Private Property CertidaoDividaAtivaControlador As ICertidaoDividaAtivaControlador
        Get
            If _certidaoDividaAtivaControlador Is Nothing Then
                _certidaoDividaAtivaControlador = New CertidaoDividaAtivaControlador()
            End If
            Return _certidaoDividaAtivaControlador
        End Get

        Set(value As ICertidaoDividaAtivaControlador)
            _certidaoDividaAtivaControlador = value
        End Set
    End Property

    ''' <summary>
    ''' Same lazy pattern as CertidaoDividaAtivaControlador, backed by _controlador. The first read
    ''' creates a ProcessoControlador unless another IProcessoControlador was assigned first.
    ''' </summary>
    Private Property Controlador As IProcessoControlador
        Get
            If _controlador Is Nothing Then
                _controlador = New ProcessoControlador()
            End If
            Return _controlador
        End Get

        Set(value As IProcessoControlador)
            _controlador = value
        End Set
    End Property

#End Region

#Region " Declarações Gerais do Form "

    Private locNovoRegistro As Boolean        'DECLARAÇÃO OBRIGATÓRIA
    Private locClickButton As Boolean         'DECLARAÇÃO OBRIGATÓRIA

#End Region

#Region " Declarações Específicas do Form "

    Private locEmail As String
    Private locEmailVara As String
    Private lochomepage As String
    Private locSGUFMunicipio As String
    Private locProcMenorCustomizacao As Boolean
    Private locDescOcorrencia As String

#End Region

#Region " Classes, Funções e Procedimentos do Form "

    Private _controleProgresso As ControleProgresso
    ''' <summary>
    ''' The first read creates the control and adds it to Me.Controls. Later reads return that same
    ''' instance, so it is added to the form only once. If the property is never read, no progress
    ''' control exists on the form.
    ''' </summary>
    Public ReadOnly Property ControleProgresso As ControleProgresso
        Get
            If _controleProgresso Is Nothing Then
                _controleProgresso = New ControleProgresso
                Me.Controls.Add(_controleProgresso)
            End If

            Return _controleProgresso
        End Get
    End Property

    Private _listaCDAsOriginais As IList(Of String)
    ''' <summary>
    ''' The getter never returns Nothing: if the field is empty, whether never set or set to
    ''' Nothing, it substitutes a new empty List(Of String). The setter stores the caller's list
    ''' reference rather than a copy.
    ''' </summary>
    Public Property CertidoesOriginais() As IList(Of String)
        Get
            If _listaCDAsOriginais Is Nothing Then
                _listaCDAsOriginais = New List(Of String)
            End If
            Return _listaCDAsOriginais
        End Get
        Set(ByVal Value As IList(Of String))
            _listaCDAsOriginais = Value
        End Set
    End Property

#End Region

#Region " Declaracoes do TJE "

    Private loccdProcessoSP As Double
    Private glfCdProcessoPar As Double 'armazena o valor de movimentação anterior na aba
    Private glfprimeiraVez As Boolean
    Private glfNrDistribuicao As String
    Private glfDtInclusao As String
    Private glfTJEPossuiIntegracao As Boolean
    Private glfTJEAutorReu As Boolean

    Private glfinExecutandoFormLoad As Boolean
    Private glfinExecutandoTJENivelSigiloClickButton As Boolean

    ''' <summary>
    ''' These arrays of BLL objects are also unallocated until assigned, like the typProcesso_Pessoa
    ''' arrays above.
    ''' </summary>
    Private glfTJETabParteProcesso() As ParteProcessoBLL
    Private glfTJETabRepresentanteProcesso() As RepresentanteProcessoBLL


#End Region

#Region " Novas propriedades para Prefixo de Pasta "
    Private inUsaPrefixoPasta As Boolean
    Private glfdsTipoPrefixoPasta As String

#End Region

    ''' <summary>
    ''' Designer container for components that need disposal along with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Fields are grouped by grid: a layout, its columns, and, for some columns, value-list items.
    ''' trgTJEParteProcesso_L01C05 has five items, V01 to V05, the most of any column here. The rest
    ''' have none or two.
    ''' </summary>
    Public trgPessoaOutras_L01 As PrilaLio.SUGridLayout
    Public trgPessoaOutras_L01C01 As PrilaLio.SUGridColumn
    Public trgPessoaOutras_L01C02 As PrilaLio.SUGridColumn
    Public trgPessoaOutras_L01C03 As PrilaLio.SUGridColumn
    Public trgPessoaOutras_L01C04 As PrilaLio.SUGridColumn
    Public trgPessoaOutras_L01C04V01 As PrilaLio.SUGridVListItem
    Public trgPessoaOutras_L01C04V02 As PrilaLio.SUGridVListItem
    Public trgPessoaOutras_L01C05 As PrilaLio.SUGridColumn
    Public trgPessoaOutras_L01C06 As PrilaLio.SUGridColumn
    Public trgPessoaOutras_L01C07 As PrilaLio.SUGridColumn
    Public trgPessoaOutras_L01C07V01 As PrilaLio.SUGridVListItem
    Public trgPessoaOutras_L01C07V02 As PrilaLio.SUGridVListItem
    Public trgPessoaClientes_L01 As PrilaLio.SUGridLayout
    Public trgPessoaClientes_L01C01 As PrilaLio.SUGridColumn
    Public trgPessoaClientes_L01C02 As PrilaLio.SUGridColumn
    Public trgPessoaClientes_L01C03 As PrilaLio.SUGridColumn
    Public trgPessoaClientes_L01C04 As PrilaLio.SUGridColumn
    Public trgPessoaClientes_L01C04V01 As PrilaLio.SUGridVListItem
    Public trgPessoaClientes_L01C04V02 As PrilaLio.SUGridVListItem
    Public trgPessoaClientes_L01C05 As PrilaLio.SUGridColumn
    Public trgPessoaClientes_L01C06 As PrilaLio.SUGridColumn
    Public trgPessoaClientes_L01C07 As PrilaLio.SUGridColumn
    Public trgPessoaClientes_L01C07V01 As PrilaLio.SUGridVListItem
    Public trgPessoaClientes_L01C07V02 As PrilaLio.SUGridVListItem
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
    Public trgTJERepresProcesso_L01 As PrilaLio.SUGridLayout
    Public trgTJERepresProcesso_L01C01 As PrilaLio.SUGridColumn
    Public trgTJERepresProcesso_L01C02 As PrilaLio.SUGridColumn
    Public trgTJERepresProcesso_L01C03 As PrilaLio.SUGridColumn
    Public trgTJERepresProcesso_L01C03V01 As PrilaLio.SUGridVListItem
    Public trgTJERepresProcesso_L01C03V02 As PrilaLio.SUGridVListItem
    Public trgTJEParteProcesso_L01 As PrilaLio.SUGridLayout
    Public trgTJEParteProcesso_L01C01 As PrilaLio.SUGridColumn
    Public trgTJEParteProcesso_L01C02 As PrilaLio.SUGridColumn
    Public trgTJEParteProcesso_L01C03 As PrilaLio.SUGridColumn
    Public trgTJEParteProcesso_L01C03V01 As PrilaLio.SUGridVListItem
    Public trgTJEParteProcesso_L01C03V02 As PrilaLio.SUGridVListItem
    Public trgTJEParteProcesso_L01C04 As PrilaLio.SUGridColumn
    Public trgTJEParteProcesso_L01C04V01 As PrilaLio.SUGridVListItem
    Public trgTJEParteProcesso_L01C04V02 As PrilaLio.SUGridVListItem
    Public trgTJEParteProcesso_L01C05 As PrilaLio.SUGridColumn
    Public trgTJEParteProcesso_L01C05V01 As PrilaLio.SUGridVListItem
    Public trgTJEParteProcesso_L01C05V02 As PrilaLio.SUGridVListItem
    Public trgTJEParteProcesso_L01C05V03 As PrilaLio.SUGridVListItem
    Public trgTJEParteProcesso_L01C05V04 As PrilaLio.SUGridVListItem
    Public trgTJEParteProcesso_L01C05V05 As PrilaLio.SUGridVListItem

    ''' <summary>
    ''' The two flags work independently. parinHabilitaTab sets both TabEnabled and TabVisible on
    ''' tab index 4, so that tab is shown and usable together or hidden and disabled together.
    ''' parinHabilitaCampos drives the priority label and combo, the sigilo mask and both TJE grids.
    ''' For example, calling (True, False) shows the tab but leaves those five controls disabled.
    ''' </summary>
    Private Sub subTJEHabilitaCampos(ByVal parinHabilitaTab As Boolean, _
                                     ByVal parinHabilitaCampos As Boolean)

        ' The tab index 4 is hard-coded, so inserting or reordering tabs in tabProcesso would make
        ' this toggle a different tab.
        Me.tabProcesso.TabEnabled(4) = parinHabilitaTab
        Me.tabProcesso.TabVisible(4) = parinHabilitaTab

        Me.lblTJEPrioridade.Enabled = parinHabilitaCampos
        Me.cmbTJEPrioridade.Enabled = parinHabilitaCampos
        Me.mskTJENivelSigilo.Enabled = parinHabilitaCampos
        Me.trgTJEParteProcesso.Enabled = parinHabilitaCampos
        Me.trgTJERepresProcesso.Enabled = parinHabilitaCampos

    End Sub

End Class
