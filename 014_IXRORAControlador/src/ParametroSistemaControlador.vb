' Copies the system parameters of one group onto a caller's object and back, matching them by
' property name through reflection. Carregar builds a new T and fills each of its properties from
' the group's loaded parameters. Atualizar copies each property of the given object onto the
' group's parameter instance and then saves it. Every service call goes through one lazily created
' ParametroSistemaServico.
Imports IXRORA.Negocio
Imports TORRAVO.Utils

''' <summary>
''' Controlador dos parâmetros do sistema
''' </summary>
Public Class ParametroSistemaControlador
    Implements IParametroSistemaControlador

#Region "Propriedades"

    Private _servico As IParametroSistemaServico

    Private Property Servico As IParametroSistemaServico
        Get
            ' The service is created on first use, so the parameterless constructor needs no
            ' setup, and the setter can swap in another implementation.
            If _servico Is Nothing Then
                _servico = New ParametroSistemaServico()
            End If

            Return _servico
        End Get
        Set(value As IParametroSistemaServico)
            _servico = value
        End Set
    End Property

#End Region

#Region "Construtor"

    Public Sub New()
    End Sub

#End Region

#Region "Métodos Públicos"

    Public Sub Adicionar(parametroSistemaGrupo As Dominio.ParametroSistemaGrupo, chave As String, valor As String) Implements IParametroSistemaControlador.Adicionar
        Servico.Adicionar(parametroSistemaGrupo, chave, valor)
    End Sub

    Public Sub Atualizar(Of T)(parametroSistemaGrupo As Dominio.ParametroSistemaGrupo, dtoParametroSistema As T) Implements IParametroSistemaControlador.Atualizar
        AtualizarParametros(ParametroSistemaBase.GetInstancia(parametroSistemaGrupo), dtoParametroSistema)
    End Sub

    Public Function Carregar(Of T)(parametroSistemaGrupo As Dominio.ParametroSistemaGrupo) As T Implements IParametroSistemaControlador.Carregar
        ' T needs a public parameterless constructor. Without one, GetConstructor returns Nothing
        ' and the Invoke call throws.
        Dim dtoParametroSistema As Object = GetType(T).GetConstructor(New Type() {}).Invoke(New T() {})
        CarregarParametros(parametroSistemaGrupo, dtoParametroSistema)
        Return CType(dtoParametroSistema, T)
    End Function

#End Region

#Region "Métodos Privados"

    Private Sub CarregarParametros(parametroSistemaGrupo As Dominio.ParametroSistemaGrupo, dtoParametroSistema As Object)
        Dim parametroSistema As IParametroSistema = Servico.Carregar(parametroSistemaGrupo)

        For Each propriedade As System.Reflection.PropertyInfo In PropertyHelper.GetProperties(dtoParametroSistema)
            ' Each property name is used as the parameter key, so a DTO property must be named
            ' exactly like the stored parameter it reads.
            PropertyHelper.SetPropertyValueByName(dtoParametroSistema, propriedade.Name, parametroSistema.GetValorParametro(propriedade.Name))
        Next
    End Sub

    Private Sub AtualizarParametros(paramSistema As IParametroSistema, dtoParametroSistema As Object)
        For Each propriedade As System.Reflection.PropertyInfo In PropertyHelper.GetProperties(dtoParametroSistema)
            PropertyHelper.SetPropertyValueByName(paramSistema, propriedade.Name, PropertyHelper.GetPropertyValueByName(dtoParametroSistema, propriedade.Name))
        Next

        ' The save runs only after every property has been copied, so one call persists the whole
        ' group.
        Servico.Atualizar(paramSistema)
    End Sub

#End Region

End Class
