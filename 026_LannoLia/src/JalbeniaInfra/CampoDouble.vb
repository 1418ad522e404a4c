' Stores a Double field value and converts it to and from text, with a separate text form when
' Saida is eBanco. Text written to Texto is trimmed and parsed, then stored through Valor, whose
' setter also marks Estado as eInformado. Valida checks the stored state through Validacao.
Option Strict Off
Option Explicit On

Imports VBLibrary
Imports VBLibrary.VB6Methods
Namespace JalbeniaInfra
<VB6ObjectAttribute("JalbeniaInfra.CampoDouble")>
Public Class CampoDouble
    Inherits CampoBase(Of Double)

    Private glfValor As Double

    Public Sub New()
        MyBase.New()
        ' The bounds start at the whole Double range until a caller narrows them.
        Me.Maximo = Double.MaxValue
        Me.Minimo = Double.MinValue
    End Sub

    Public Property Maximo As Double
    Public Property Minimo As Double

    <System.Runtime.InteropServices.DispId(0)>
    Public Overrides Property Texto As String
        Get
            Dim objLocal As String
            If Me.Saida = enuSaidaCampo.eBanco Then
                ' CStr follows the current culture; for eBanco that text is then passed through
                ' supConverteNumeroFormatoAmericano.
                objLocal = supConverteNumeroFormatoAmericano(CStr(glfValor))

            Else
                objLocal = CStr(Me.Valor)
            End If

            Return objLocal
        End Get
        Set(ByVal sValor As String)
            sValor = Trim(sValor)
            If IsNumeric6(sValor) Then
                Valor = CDbl(sValor)
            Else
                ' Text that IsNumeric6 rejects stores 0, and the Valor setter still marks the
                ' field eInformado.
                Valor = 0
            End If
        End Set
    End Property

    ''uso interno
    Public Overrides Property Valor() As Double
        Set(ByVal X As Double)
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
        ' Each check runs only while no earlier one has set a message, so MensagemErro keeps just
        ' the first failure.
        If MensagemErro = "" Then MensagemErro = objLocal.ValidaMinimo(Me)
        If MensagemErro = "" Then MensagemErro = objLocal.ValidaMaximo(Me)
        If MensagemErro = "" Then MensagemErro = objLocal.ValidaIntervalo(Me)
        Valida = (MensagemErro = "")
    End Function

End Class
End Namespace
