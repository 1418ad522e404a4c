''' <summary>
''' Base class for add-in forms. Every hook is an empty Overridable, so a subclass overrides only
''' the events it handles and the rest do nothing.
''' </summary>
Public MustInherit Class FormularioExtendido
    Private _Form As IFormulario

    ''' <summary>
    ''' Holds whatever form the caller assigns. It is Nothing until set, and no hook here checks it.
    ''' </summary>
    Property Form() As IFormulario 
        Get
            Return _Form
        End Get
        Set(ByVal value As IFormulario)
            _Form = value
        End Set
    End Property

    Public Overridable Sub AntesCarregar(parametros() As Object)
        ' Inserir acoes antes de carregar o formulario
    End Sub

    Public Overridable Sub AposCarregar(parametros() As Object)
        ' Inserir acoes apos carregar o formulario
    End Sub

    ''' <summary>
    ''' Hooks that take cancelar receive it ByRef so an override can hand a value back to the
    ''' caller. The Apos hooks have no such parameter.
    ''' </summary>
    Public Overridable Sub AntesLimpar(parametros() As Object, ByRef cancelar As Boolean)
        ' Inserir acoes antes de limpar o formulario
    End Sub

    Public Overridable Sub AposLimpar(parametros() As Object)
        ' Inserir acoes apos limpar o formulario
    End Sub

    Public Overridable Sub AntesGravar(parametros() As Object, ByRef cancelar As Boolean)
        ' Inserir acoes antes de gravar o formulario
    End Sub

    Public Overridable Sub AposGravar(parametros() As Object)
        ' Inserir acoes apos gravar o formulario
    End Sub

    Public Overridable Sub AntesExcluir(parametros() As Object, ByRef cancelar As Boolean)
        ' Inserir acoes antes de excluir o formulario
    End Sub

    Public Overridable Sub AposExcluir(parametros() As Object)
        ' Inserir acoes apos excluir o formulario
    End Sub

    Public Overridable Sub AntesImprimir(parametros() As Object, ByRef cancelar As Boolean)
        ' Inserir acoes antes de imprimir o formulario
    End Sub

    Public Overridable Sub AposImprimir(parametros() As Object)
        ' Inserir acoes apos imprimir o formulario
    End Sub

    Public Overridable Sub AntesExecutar(parametros() As Object, ByRef cancelar As Boolean)
        ' Inserir acoes antes do processamento batch do formulario
    End Sub

    Public Overridable Sub AposExecutar(parametros() As Object)
        ' Inserir acoes apos o processamento batch do formulario
    End Sub

    Public Overridable Sub AntesFechar(parametros() As Object, ByRef cancelar As Boolean)
        ' Inserir acoes antes de fechar o formulario
    End Sub

    Public Overridable Sub AposFechar(parametros() As Object)
        ' Inserir acoes apos fechar o formulario
    End Sub

    ''' <summary>
    ''' Entrando has no cancelar parameter, unlike Saindo and AlteradoValor.
    ''' </summary>
    Public Overridable Sub Controle_Entrando(controle As IControle, parametros() As Object)
        ' Inserir acoes quando o controle recebe o foco
    End Sub

    Public Overridable Sub Controle_Saindo(controle As IControle, parametros() As Object, ByRef cancelar As Boolean)
        ' Inserir acoes quando o controle perde o foco
    End Sub

    Public Overridable Sub Controle_AlteradoValor(controle As IControle, parametros() As Object, ByRef cancelar As Boolean)
        ' Inserir acoes quando o usuario digita um valor no controle
    End Sub

End Class
