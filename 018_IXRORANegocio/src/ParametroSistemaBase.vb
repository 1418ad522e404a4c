' Base for groups of system parameters whose values live as public properties of a subclass.
' Reflection helpers move those values to and from key/value ParametroSistema records by property
' name. GetInstancia picks the subclass for a group. Carregar writes each record's Valor into the
' property named by its Chave. ListarParametros reads every property except Grupo back into
' records that carry this instance's Grupo.
Imports TORRAVO.Utils
Imports IXRORA.Dominio

Namespace IXRORA.Negocio
Public MustInherit Class ParametroSistemaBase
    Implements IParametroSistema

    Public Property Grupo As ParametroSistemaGrupo

    Public Shared Function GetInstancia(pParametroSistemaGrupo As ParametroSistemaGrupo) As IParametroSistema

        Select Case pParametroSistemaGrupo
            Case ParametroSistemaGrupo.ProcessoInicial
                Return New ParametrosSistemaProcesso
            Case ParametroSistemaGrupo.IntegracaoAR
                Return New ParametroSistemaIntegracaoAR
            Case Else
                ' Groups without a subclass yield Nothing, which ParametroSistemaServico.Carregar
                ' turns into an exception.
                Return Nothing
        End Select

    End Function

    Public Function GetValorParametro(parametro As String) As Object Implements IParametroSistema.GetValorParametro

        Return PropertyHelper.GetPropertyValueByName(Me, parametro)

    End Function

    Public Sub SetValorParametro(parametro As String, valor As Object) Implements IParametroSistema.SetValorParametro

        PropertyHelper.SetPropertyValueByName(Me, parametro, valor)

    End Sub

    Public Function GetParametroSistema(parametro As String) As ParametroSistema Implements IParametroSistema.GetParametroSistema

        Dim param = New ParametroSistema() With {.Grupo = Grupo, .Chave = parametro}

        ' Enum properties are stored as their integer value, so an enum member with value 2
        ' becomes Valor 2. Every other property becomes its ToString text, or Nothing when the
        ' property value is Nothing.
        If PropertyHelper.GetProperty(Me, parametro).PropertyType.IsEnum Then
            param.Valor = CInt(GetValorParametro(parametro))
        Else
            param.Valor = GetValorParametro(parametro)?.ToString()
        End If

        Return param

    End Function

    Public Sub Carregar(listaParametroSistema As IEnumerable(Of ParametroSistema)) Implements IParametroSistema.Carregar

        For Each parametroSistema In listaParametroSistema
            SetValorParametro(parametroSistema.Chave, parametroSistema.Valor)
        Next

    End Sub

    Public Function ListarParametros() As List(Of ParametroSistema) Implements IParametroSistema.ListarParametros

        Dim listaParametroSistema = New List(Of ParametroSistema)
        Dim listPropriedade() = PropertyHelper.GetProperties(Me)

        For Each Parametro In listPropriedade
            If Not Parametro.Name.Equals("Grupo") Then
                listaParametroSistema.Add(GetParametroSistema(Parametro.Name))
            End If
        Next

        Return listaParametroSistema

    End Function

End Class

End Namespace
