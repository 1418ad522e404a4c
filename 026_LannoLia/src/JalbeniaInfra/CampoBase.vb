Namespace JalbeniaInfra
''' <summary>
''' Base for typed fields; Valor, Texto and Valida are left to each field type, and Estado is set by
''' those setters.
''' </summary>
Public MustInherit Class CampoBase(Of T)
    Implements ICampo

    Public MustOverride Property Texto As String Implements ICampo.Texto

    'Armazena o Valor do Campo (Usado para tratamento de valores nulos, delete logico, etc..)
    Public MustOverride Property Valor As T

    'Metodo de validacao (Cada campo trata suas validacoes)
    Public MustOverride Function Valida(Optional ByVal parEmConsulta As Boolean = False) As Boolean Implements ICampo.Valida

    'Indica se o Banco de Dados aceita nulo neste Campo
    Public Property AceitaNulo As Boolean
    'Indica qual o estado do Campo se nao informado,nulo,informado,etc...
    Public Property Estado As enuEstado Implements ICampo.Estado
    'Indica qual o estado do Campo se nao informado,nulo,informado,etc...
    Public Property EstadoValorFinal As enuEstado
    'Indica se o campo e uma chave Estrangeira
    Public Property Fk As Boolean
    'Mensagem de erro caso ocorre algum erro com o campo
    Public Property MensagemErro As String Implements ICampo.MensagemErro
    'Indico o nome do Campo para uso nas opracoes de SQL  
    Public Property Nome As String Implements ICampo.Nome
    'Indica o tipo de Operador que será utilizado no WHERE da tabela '>,>=,=,<>,<=...
    Public Property Operador As String = "="
    'Indica se é chave primaria
    Public Property Pk As Boolean Implements ICampo.Pk
    'Titulo para exibição do campo 
    Public Property Rotulo As String
    'Indica o tipo de informação de saida do campo (TEXTO,BANCO,HTML...)
    Public Property Saida As enuSaidaCampo Implements ICampo.Saida
    Public Property Tamanho As Integer
    'Identifica o uso de Busca Like para campos textos 
    Public Property UsaLike As Boolean
    'Identifica se o campo será ordenado 
    Public Property Ordenar As Boolean Implements ICampo.Ordenar
    'Ordem de prioridade da ordenação
    Public Property Ordem As Short Implements ICampo.Ordem

    ''' <summary>
    ''' Kept apart from Valor so the final value has its own state in EstadoValorFinal.
    ''' </summary>
    Private _valorFinal As T

    ''' <summary>
    ''' Any assignment marks EstadoValorFinal as informed, even the default of T; reset it after
    ''' setting to undo that, as CampoDate does.
    ''' </summary>
    Public Property ValorFinal As T
        Get
            Return Me._valorFinal
        End Get

        Set(value As T)
            Me._valorFinal = value
            Me.EstadoValorFinal = enuEstado.eInformado
        End Set
    End Property

End Class
End Namespace
