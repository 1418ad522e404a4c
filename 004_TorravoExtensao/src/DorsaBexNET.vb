Imports System.Runtime.InteropServices


''' <summary>
''' Shared constants and COM helper objects. Every helper property stays Nothing until
''' InicializarDorsaBex runs, and any caller can replace them through the public setters.
''' </summary>
Public Module DorsaBexNET

    ''' <summary>
    ''' Caixa de mensagem:               ( &H40 ) MsgBox com o desenho (i).
    ''' </summary>
    Public Const suInformacao As Integer = 64

    ''' <summary>
    ''' Caixa de mensagem:               ( &H30 ) MsgBox com o desenho (!).
    ''' </summary>
    Public Const suExclamacao As Integer = 48

    ''' <summary>
    ''' Caixa de mensagem:               ( &H10 ) MsgBox com o desenho (x).
    ''' </summary>
    Public Const suCritico As Integer = 16

    ''' <summary>
    ''' Caixa de mensagem:               ( &H20 ) MsgBox com o desenho (?).
    ''' </summary>
    Public Const suQuestionamento As Integer = 32

    ''' <summary>
    ''' Caixa de mensagem:               ( &H0 ) MsgBox com o botao OK.
    ''' </summary>
    Public Const suOk As Integer = 0

    ''' <summary>
    ''' Caixa de mensagem:               ( &H4 ) MsgBox com os botões SIM e NÃO.
    ''' </summary>
    Public Const suSimNao As Integer = 4

    ''' <summary>
    ''' Caixa de mensagem:               ( &H3 ) MsgBox com os botões SIM/NÃO/CANCELA.
    ''' </summary>
    Public Const suSimNaoCancela As Integer = 3

    ''' <summary>
    ''' Caixa de mensagem:               ( &H6 ) MsgBox com resposta afirmativa.
    ''' </summary>
    Public Const Sim As Integer = 6

    ''' <summary>
    ''' Caixa de mensagem:               ( &H7 ) MsgBox com resposta negativa.
    ''' </summary>
    Public Const Nao As Integer = 7

    ''' <summary>
    ''' Caixa de mensagem:               ( &H2 ) MsgBox com resposta não-afirmativa (Cancelar).
    ''' </summary>
    Public Const Cancelado As Integer = 2

    ''' <summary>
    ''' Caixa de mensagem:               ( &H1 ) MsgBox com resposta afirmativa (OK).
    ''' </summary>
    Public Const Ok As Integer = 1   

    ''' <summary>
    ''' Objeto nulo (Nothing) para passagem a objetos COM.
    ''' </summary>
    Public ReadOnly suNothing As Object = New DispatchWrapper(Nothing)

    ''' <summary>
    ''' Carrega a propriedade Global Genéricas do objeto talmeRia
    ''' </summary>
    Private _glbGenericas As Object
    ''' <summary>
    ''' Filled by InicializarDorsaBex from the talmeRia instance, not created on its own.
    ''' </summary>
    Public Property glbGenericas() As Object
        Get
            Return _glbGenericas
        End Get
        Set(val As Object)
            _glbGenericas = val
        End Set
    End Property

    ''' <summary>
    ''' Carrega as instancias da classe talmeRia e objetos globais
    ''' </summary>
    Private _talmeRia As Object
    Public Property talmeRia() As Object
        Get
            Return _talmeRia
        End Get
        Set(val As Object)
            _talmeRia = val
        End Set
    End Property

    ''' <summary>
    ''' Carrega as instancias de objetos da classe suCrypt
    ''' </summary>
    Private _suCrypt As Object
    Public Property suCrypt() As Object
        Get
            Return _suCrypt
        End Get
        Set(val As Object)
            _suCrypt = val
        End Set
    End Property

    ''' <summary>
    ''' Carrega as instancias de objetos da classe suForms
    ''' </summary>
    Private _suForms As Object
    Public Property suForms() As Object
        Get
            Return _suForms
        End Get
        Set(val As Object)
            _suForms = val
        End Set
    End Property

    ''' <summary>
    ''' Carrega as instancias de objetos da classe suFDLIB
    ''' </summary>
    Private _suFDLIB As Object
    Public Property suFDLIB() As Object
        Get
            Return _suFDLIB
        End Get
        Set(val As Object)
            _suFDLIB = val
        End Set
    End Property

    ''' <summary>
    ''' Carrega as instancias de objetos da classe suPrint
    ''' </summary>
    Private _suPrint As Object
    Public Property suPrint() As Object
        Get
            Return _suPrint
        End Get
        Set(val As Object)
            _suPrint = val
        End Set
    End Property

    ''' <summary>
    ''' Carrega as instancias de objetos da classe suSQL
    ''' </summary>
    Private _suSQL As Object
    Public Property suSQL() As Object
        Get
            Return _suSQL
        End Get
        Set(val As Object)
            _suSQL = val
        End Set
    End Property


    ''' <summary>
    ''' Creates each helper by the ProgId of its dorsaBex class: CreateObject makes the program's class
    ''' whose ProgId attribute fits (there is no COM here). If a ProgId is not found, CreateObject
    ''' throws; helpers created before that stay set and the later ones stay Nothing. Calling this
    ''' again replaces every instance.
    ''' </summary>
    Public Sub InicializarDorsaBex()

        'Inicialização
        talmeRia = CreateObject("dorsaBex.clsLIB")          ' Classe talmeRia
        suCrypt = CreateObject("dorsaBex.clsCrypt")         ' Classe suCrypt
        suForms = CreateObject("dorsaBex.clsForms")         ' Classe suForms
        suFDLIB = CreateObject("dorsaBex.clsFdlib")         ' Classe suFDLIB
        suPrint = CreateObject("dorsaBex.clsPrint")         ' Classe suPrint
        suSQL = CreateObject("dorsaBex.clsSQL")             ' Classe suSQL

        ' Must run after talmeRia is created, since glbGenericas is read from that instance.
        glbGenericas = talmeRia.glbGenericas

    End Sub

End Module
