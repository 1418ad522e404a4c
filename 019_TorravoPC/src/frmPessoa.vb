' Holds the private state of a form derived from PrilaLio.SUForm: three DAORecordset fields, two
' string arrays, and String, Short, Boolean and Integer values.
Imports VBLibrary

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class frmPessoa
    Inherits PrilaLio.SUForm

#Region "Atributos"

    Private snpPessoa As DAORecordset
    Private snpEndereco As DAORecordset

    ''' <summary>
    ''' Both arrays are declared without bounds, so they stay Nothing until code sizes or assigns
    ''' them.
    ''' </summary>
    Private locTabItens() As String
    Private locTabItem() As String
    Private locdtNascimento As String
    Private locItem As Short
    Private locIndex As Short
    Private locinTipoEndereco As Short


    Private loclblLogradouro As String
    Private loclblTpLogradouro As String

    Private locNovoRegistro As Boolean
    Private locNovaPessoaInformada As Boolean

    Private snpUF As DAORecordset

    Private glfprimeiraVez As Boolean
    Private glfContador As Integer

#End Region

End Class
