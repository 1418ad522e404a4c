' Declares, for a partial class deriving from SUControlador, its events and public properties, its
' fixed numeric codes and text constants, the private fields its other parts share, and an import
' of the Windows account-name lookup function.
Imports System.Windows.Forms
Imports PrilaLio

Partial Public Class clrGruposUsuarios
    Inherits SUControlador

    Public Event Altera As AlteraEventHandler
    Public Event Exclui As ExcluiEventHandler
    Public Event Inclui As IncluiEventHandler

    Public Property HabilitaGravacaoWeb As Boolean
    Public Property SelecionarCPF As String

    ''' <summary>
    ''' The operation-timing codes 1 and 2 use the same numbers as the type codes below, so a value
    ''' from one set cannot be told apart from the other by number alone.
    ''' </summary>
    Private Const ANTES_OPERACAO As Int16 = 1
    Private Const DEPOIS_OPERACAO As Int16 = 2
    Private Const TIPO_USUARIO As Int16 = 1
    Private Const TIPO_GRUPO As Int16 = 2
    Private Const USUARIO_SEM_GRUPO As String = "Usuários sem grupo"

    Private Const BOTAO_ATUALIZA As String = "Atualiza"
    Private Const BOTAO_AUTORIZACAO As String = "Autorização"
    Private Const BOTAO_EXCLUI As String = "Exclui"
    Private Const BOTAO_GRAVA As String = "Grava"
    Private Const BOTAO_IMPRIME As String = "Imprime"
    Private Const BOTAO_PERMISSOES As String = "Permissões"

    Private glfAtualizacao As Boolean
    Private glfCdEmpresaGP As Int32
    Private glfCdMatriculaGP As Int32
    Private glfDadosAD As clsContainer
    Private glfDirecao As Int16
    Private glfExecutando As Boolean
    Private glfJaSelecionouCPF As Boolean
    Private glfLoginUnificado As Boolean
    ''' <summary>
    ''' These fields are typed as Object, so code that reads them must cast them before using any
    ''' node members.
    ''' </summary>
    Private glfNodeAnterior As Object
    Private glfNodeDragDrop As Object
    Private glfNovoUsuarioSemNumeracaoAutomatica As Int16
    Private glfPosicaoX As Single
    Private glfPosicaoY As Single
    Private glfSqContratoGP As Int16

    ''' <summary>
    ''' This imports the Win32 LookupAccountNameA function. Sid is the first byte of a buffer the
    ''' caller sizes, and DomainName is a string the caller allocates in advance. cbSid and
    ''' cbDomainName pass the buffer sizes in and return the sizes needed. A zero return means the
    ''' call failed.
    ''' </summary>
    Private Declare Ansi Function LookupAccountName Lib "advapi32" Alias "LookupAccountNameA" (ByVal lpSystemName As String, ByVal lpAccountName As String, ByRef Sid As Byte, ByRef cbSid As Integer, ByVal DomainName As String, ByRef cbDomainName As Integer, ByRef peUse As Integer) As Integer

End Class
