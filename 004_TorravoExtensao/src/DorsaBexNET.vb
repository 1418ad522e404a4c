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
    Private _glbGenericas As dorsaBex.clsGenericas
    ''' <summary>
    ''' Filled by InicializarDorsaBex from the talmeRia instance, not created on its own.
    ''' </summary>
    Public Property glbGenericas() As dorsaBex.clsGenericas
        Get
            Return _glbGenericas
        End Get
        Set(val As dorsaBex.clsGenericas)
            _glbGenericas = val
        End Set
    End Property

    ''' <summary>
    ''' Carrega as instancias da classe talmeRia e objetos globais
    ''' </summary>
    Private _talmeRia As dorsaBex.clsLIB
    Public Property talmeRia() As dorsaBex.clsLIB
        Get
            Return _talmeRia
        End Get
        Set(val As dorsaBex.clsLIB)
            _talmeRia = val
        End Set
    End Property

    ''' <summary>
    ''' Carrega as instancias de objetos da classe suCrypt
    ''' </summary>
    Private _suCrypt As dorsaBex.clsCrypt
    Public Property suCrypt() As dorsaBex.clsCrypt
        Get
            Return _suCrypt
        End Get
        Set(val As dorsaBex.clsCrypt)
            _suCrypt = val
        End Set
    End Property

    ''' <summary>
    ''' Carrega as instancias de objetos da classe suForms
    ''' </summary>
    Private _suForms As dorsaBex.clsForms
    Public Property suForms() As dorsaBex.clsForms
        Get
            Return _suForms
        End Get
        Set(val As dorsaBex.clsForms)
            _suForms = val
        End Set
    End Property

    ''' <summary>
    ''' Carrega as instancias de objetos da classe suFDLIB
    ''' </summary>
    Private _suFDLIB As dorsaBex.clsFdlib
    Public Property suFDLIB() As dorsaBex.clsFdlib
        Get
            Return _suFDLIB
        End Get
        Set(val As dorsaBex.clsFdlib)
            _suFDLIB = val
        End Set
    End Property

    ''' <summary>
    ''' Carrega as instancias de objetos da classe suPrint
    ''' </summary>
    Private _suPrint As dorsaBex.clsPrint
    Public Property suPrint() As dorsaBex.clsPrint
        Get
            Return _suPrint
        End Get
        Set(val As dorsaBex.clsPrint)
            _suPrint = val
        End Set
    End Property

    ''' <summary>
    ''' Carrega as instancias de objetos da classe suSQL
    ''' </summary>
    Private _suSQL As dorsaBex.clsSQL
    Public Property suSQL() As dorsaBex.clsSQL
        Get
            Return _suSQL
        End Get
        Set(val As dorsaBex.clsSQL)
            _suSQL = val
        End Set
    End Property


    ''' <summary>
    ''' Creates each helper by CLSID through COM. If a CLSID is not registered, CreateInstance
    ''' throws; helpers created before that stay set and the later ones stay Nothing. Calling this
    ''' again replaces every instance.
    ''' </summary>
    Public Sub InicializarDorsaBex()
        Dim AppType As Type
        Dim clsId As Guid

        'Inicialização
        clsId = New Guid("BB73269F-5A77-4BE6-8EA4-717FDEA27AEA")      ' ID da Classe talmeRia
        ' GetTypeFromCLSID returns a type even for an unregistered CLSID, so the failure only
        ' appears at CreateInstance.
        AppType = Type.GetTypeFromCLSID(clsId)
        ' CreateInstance returns Object, so assigning it to the typed property relies on implicit
        ' conversion.
        talmeRia = Activator.CreateInstance(AppType)

        clsId = New Guid("A693151D-02D9-4B6B-85D9-E126B30D9F3F")      ' ID da Classe suCrypt
        AppType = Type.GetTypeFromCLSID(clsId)
        suCrypt = Activator.CreateInstance(AppType)

        clsId = New Guid("0A077515-F5B5-42B7-AF75-5D8E2854BB38")      ' ID da Classe suForms
        AppType = Type.GetTypeFromCLSID(clsId)
        suForms = Activator.CreateInstance(AppType)

        clsId = New Guid("FC98C559-5AD6-49FB-BFA3-D04AEA1A8BFC")      ' ID da Classe suFDLIB
        AppType = Type.GetTypeFromCLSID(clsId)
        suFDLIB = Activator.CreateInstance(AppType)

        clsId = New Guid("2549648D-938E-4F82-94A7-95942CA3D17B")      ' ID da Classe suPrint
        AppType = Type.GetTypeFromCLSID(clsId)
        suPrint = Activator.CreateInstance(AppType)

        clsId = New Guid("26018EB5-DA10-41CC-8D64-361C6D7E53A3")      ' ID da Classe suSQL
        AppType = Type.GetTypeFromCLSID(clsId)
        suSQL = Activator.CreateInstance(AppType)

        ' Must run after talmeRia is created, since glbGenericas is read from that instance.
        glbGenericas = CType(talmeRia.glbGenericas, dorsaBex.clsGenericas)

    End Sub

End Module
