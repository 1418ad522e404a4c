' Declares only shared contracts: enums and interfaces, with no implementation. Hosts go through
' IServico, which takes a path string and a COM object in Inicializa and returns an IComando from
' a string in CriaComando. IComando.Executa turns a string message into a string reply, while
' IComando2 passes objects both ways and reports success as a Boolean. IRecordsetXml exposes its
' fields as an IColecao and moves a cursor whose state shows in Posicao, Inicio and Fim.
Option Explicit On

Namespace JalbeniaInfra
    ''Enumera as operações permitidas nas cláusulas
    <VBLibrary.VB6ObjectAttribute("JalbeniaInfra.enuTipoClausula")> Public Enum enuTipoClausula
        ''' <summary>
        ''' Members are numbered implicitly from zero, so eSet is 0 and eWhere is 1; inserting or
        ''' reordering members changes the numbers that COM clients may have stored.
        ''' </summary>
        eSet
        eWhere
    End Enum
    ''Enumera os tipos de campos especiais 
    <VBLibrary.VB6ObjectAttribute("JalbeniaInfra.enuTipoData")> Public Enum enuTipoData
        eHora
        eData
        eDataHora
    End Enum
    ''Enumera os tipos de destino para saída de valores
    <VBLibrary.VB6ObjectAttribute("JalbeniaInfra.enuSaidaCampo")> Public Enum enuSaidaCampo
        eTela
        eBanco
    End Enum
    ''Enumera os estados possíveis de um campo de comparação
    <VBLibrary.VB6ObjectAttribute("JalbeniaInfra.enuEstado")> Public Enum enuEstado
        ''' <summary>
        ''' As the first member, eNaoInformado takes the value 0, so a new enuEstado variable equals
        ''' eNaoInformado until it is assigned.
        ''' </summary>
        eNaoInformado
        eNulo
        eNaoNulo
        eInformado
    End Enum
    ''Interface do comando de uma aplicação
    <System.Runtime.InteropServices.Guid("EA01A9F6-B443-453D-B667-36BDA0C4750C"), VBLibrary.VB6ObjectAttribute("JalbeniaInfra.IComando")> Public Interface IComando
        ''' <summary>
        ''' The interface has a fixed GUID, so COM clients bind to this exact member layout;
        ''' changing the members breaks those clients. Int16 matches the 16-bit VB6 Integer.
        ''' </summary>
        ReadOnly Property Versao() As System.Int16
        Function Executa(ByVal parMensagem As System.String) As System.String
    End Interface
    ''Interface para criação de objeto de comandos
    <System.Runtime.InteropServices.Guid("88E8F6A3-57A8-43FE-ACE5-BB82A6838829"), VBLibrary.VB6ObjectAttribute("JalbeniaInfra.IServico")> Public Interface IServico
        ''' <summary>
        ''' parTransacao is marshaled as a raw IUnknown pointer, and because it is ByRef, an
        ''' implementation can replace the caller's reference.
        ''' </summary>
        Sub Inicializa(ByVal parCaminho As System.String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IUnknown)> ByRef parTransacao As Object)
        Sub Finaliza()
        Function CriaComando(ByVal parComando As System.String) As IComando
    End Interface
    ''Interface a ser utilizada pelos métodos destinados as aplicações
    <System.Runtime.InteropServices.Guid("03F3E5A8-76C6-497E-8F5C-6C5E677534D4"), VBLibrary.VB6ObjectAttribute("JalbeniaInfra.IIntegracao")> Public Interface IIntegracao
        Function ObtemComandos() As System.String
        ''' <summary>
        ''' These methods return their results through ByRef parameters rather than return values,
        ''' which suits VB6 event-style callers.
        ''' </summary>
        Sub ConsultaTabela(ByVal Consulta As String, ByRef Retorno As String)
        Sub ValidaCampo(ByVal Campo As String, ByVal Valor As String, ByRef Cancela As Boolean)
        Sub DescricaoCampo(ByVal Campo As String, ByVal Valor As String, ByRef Descricao As String)
        Sub ValorCampo(ByVal Campo As String, ByRef Valor As String)
    End Interface
    ''Interface de campo para criação de rows
    <VBLibrary.VB6ObjectAttribute("JalbeniaInfra.ICampoXml")> Public Interface ICampoXml
        ''' <summary>
        ''' Valor is typed Object, so it can hold a value of any type; Tipo is stored separately as
        ''' a Short.
        ''' </summary>
        Property Valor() As Object
        Property Nome() As String
        Property Tipo() As Short
    End Interface
    ''Interface de recordset de classes
    <VBLibrary.VB6ObjectAttribute("JalbeniaInfra.IRecordsetXml")> Public Interface IRecordsetXml
        ReadOnly Property Campos() As IColecao
        Property ComandoSql() As String

        ReadOnly Property Fim() As Boolean

        ReadOnly Property Inicio() As Boolean

        ReadOnly Property Posicao() As Integer

        ReadOnly Property Total() As Integer 'total de registros no record

        Property Xml() As String
        Sub Adiciona(ByRef parCampos As IColecao)
        Sub Carrega(ByRef parRecordset As Object)
        Sub Filtra(ByVal parFiltro As System.String)
        Sub Ordena(ByVal parCampos As System.String)
        Sub Restaura()

        Function Anterior() As Boolean
        Function Calcula(ByVal parExpressao As System.String, Optional ByVal parFiltro As System.String = "") As System.String
        Function Existe(ByVal parCampo As System.String) As Boolean
        Function Posiciona(ByVal parPosicao As Integer) As Boolean
        Function Primeiro() As Boolean
        Function Proximo() As Boolean
        Function Ultimo() As Boolean
    End Interface

    ''Coleção de paramêtro
    <VBLibrary.VB6ObjectAttribute("JalbeniaInfra.IColecao")> Public Interface IColecao
        Inherits System.Collections.IEnumerable

        ReadOnly Property Total() As System.Int32
        ''' <summary>
        ''' The key is optional, so items can be added without one.
        ''' </summary>
        Sub Adiciona(ByVal parItem As Object, Optional ByVal parChave As System.String = Nothing)
        Sub Remove(ByVal parIndice As System.Int32)
        Sub Limpa()
    End Interface
    ''Interface destino a comandos que trabalham com collection
    <VBLibrary.VB6ObjectAttribute("JalbeniaInfra.IComando2"), System.Runtime.InteropServices.Guid("D2156969-6ADB-4C45-A06F-F19C6F011BE6")> _
    Public Interface IComando2
        ''' <summary>
        ''' Both arguments cross COM as IUnknown, and the result is marshaled as VARIANT_BOOL, where
        ''' True is -1 rather than 1.
        ''' </summary>
        Function Executa(<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IUnknown)> ByVal parDados As Object, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IUnknown)> ByVal parRetorno As Object) As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> System.Boolean
    End Interface
    ''Interface de clonagem de objeto
    <VBLibrary.VB6ObjectAttribute("JalbeniaInfra.IClone")> Public Interface IClone
        ''' <summary>
        ''' Clone returns Object, so callers must cast the result back to the concrete type.
        ''' </summary>
        Function Clone() As Object
    End Interface
End Namespace
