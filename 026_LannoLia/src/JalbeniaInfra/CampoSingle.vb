' Stores a Single field value and converts it to and from text, with a separate text form when
' Saida is eBanco. Written text is trimmed and parsed, then stored through Valor, whose setter
' marks Estado as eInformado. Valida runs the Validacao checks in a fixed order.
Imports VBLibrary
Imports VBLibrary.VB6Methods
Namespace JalbeniaInfra
<VB6ObjectAttribute("JalbeniaInfra.CampoSingle")>
Public Class CampoSingle
    Inherits CampoBase(Of Single)

    Private glfValor As Single
    Public Property Maximo As Single
    Public Property Minimo As Single

    Public Sub New()
        MyBase.New()
        Me.Maximo = Single.MaxValue
        Me.Minimo = Single.MinValue
    End Sub

    <System.Runtime.InteropServices.DispId(0)>
    Public Overrides Property Texto As String
        Get
            Dim objLocal As String
            If Me.Saida = enuSaidaCampo.eBanco Then
                ' Both branches start from CStr of the stored value, which follows the current
                ' culture; only eBanco passes that text through supConverteNumeroFormatoAmericano.
                objLocal = supConverteNumeroFormatoAmericano(CStr(glfValor))
            Else
                objLocal = CStr(glfValor)
            End If
            Return objLocal
        End Get
        Set(ByVal sValor As String)
            sValor = Trim(sValor)
            If IsNumeric6(sValor) Then
                ' Single keeps about seven significant digits, so CSng rounds longer numeric text
                ' when it converts it.
                Valor = CSng(sValor)
            Else
                Valor = 0
            End If
        End Set
    End Property

    ''uso interno
    Public Overrides Property Valor() As Single
        Set(ByVal X As Single)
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
        ' Minimo defaults to Single.MinValue, which is the most negative Single and not the
        ' smallest positive one.
        If MensagemErro = "" Then MensagemErro = objLocal.ValidaMinimo(Me)
        If MensagemErro = "" Then MensagemErro = objLocal.ValidaMaximo(Me)
        If MensagemErro = "" Then MensagemErro = objLocal.ValidaIntervalo(Me)
        Valida = (MensagemErro = "")
    End Function

End Class
End Namespace
