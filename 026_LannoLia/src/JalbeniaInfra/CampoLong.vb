' Stores an Integer field value, the 32-bit type, and converts it to and from text; the Texto
' getter returns plain CStr for every Saida. Written text is trimmed and parsed, then stored
' through Valor, which marks Estado as eInformado. Valida then checks the value through Validacao.
Option Strict Off
Option Explicit On

Imports VBLibrary
Imports VBLibrary.VB6Methods
Namespace JalbeniaInfra
<VB6ObjectAttribute("JalbeniaInfra.CampoLong")>
Public Class CampoLong
    Inherits CampoBase(Of Integer)

    Private glfValor As Integer
    Public Property Maximo As Integer
    Public Property Minimo As Integer

    Public Sub New()
        MyBase.New()
        Me.Maximo = Integer.MaxValue
        Me.Minimo = Integer.MinValue
    End Sub

    <System.Runtime.InteropServices.DispId(0)>
    Public Overrides Property Texto As String
        Get
            Return CStr(glfValor)
        End Get
        Set(ByVal sValor As String)
            sValor = Trim(sValor)

            If IsNumeric6(sValor) Then
                ' CInt rounds a fractional value with halves to even, so 2.5 gives 2 and 3.5 gives
                ' 4, and it raises an overflow error beyond the Integer range.
                Valor = CInt(sValor)
            Else
                Valor = 0
            End If
        End Set
    End Property

    ''uso interno
    Public Overrides Property Valor() As Integer
        Set(ByVal X As Integer)
            glfValor = X
            Estado = enuEstado.eInformado
        End Set
        Get
            Valor = glfValor
        End Get
    End Property

    Public Overrides Function Valida(Optional parEmConsulta As Boolean = False) As Boolean
        Dim objLocal As Validacao
        objLocal = New Validacao
        'libera a última mensagem
        MensagemErro = ""
        If Not parEmConsulta Then
            MensagemErro = objLocal.ValidaNulo(Me)
        End If
        ' The checks run in order, and each runs only while MensagemErro is still empty.
        If MensagemErro = "" Then MensagemErro = objLocal.ValidaMinimo(Me)
        If MensagemErro = "" Then MensagemErro = objLocal.ValidaMaximo(Me)
        If MensagemErro = "" Then MensagemErro = objLocal.ValidaIntervalo(Me)
        Valida = (MensagemErro = "")
    End Function
End Class
End Namespace
