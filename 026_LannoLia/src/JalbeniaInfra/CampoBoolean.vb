' Boolean field in which every assignment marks the field informed; Valida only checks for null,
' and only outside query mode.
Imports System.Runtime.InteropServices
Imports VBLibrary

Namespace JalbeniaInfra
<VB6Object("JalbeniaInfra.CampoBoolean")>
Public Class CampoBoolean
    Inherits CampoBase(Of Boolean)
    Private glfValor As Boolean

    <DispId(0)>
    Public Overrides Property Texto As String
        Get
            ' The Boolean becomes text by implicit conversion; the setter converts the text back
            ' the same way and goes through Valor.
            Return Me.glfValor
        End Get
        Set(value As String)
            Me.Valor = value
        End Set
    End Property


    Public Overrides Property Valor As Boolean
        Get
            Return Me.glfValor
        End Get
        Set(value As Boolean)
            Me.glfValor = value
            Me.Estado = enuEstado.eInformado
        End Set
    End Property

    Public Overrides Function Valida(Optional ByVal parEmConsulta As Boolean = False) As Boolean
        Dim glvValidacao As New Validacao

        'Inicializa atributo
        Me.MensagemErro = ""

        'Valida Nulos
        If parEmConsulta = False Then
            ' In query mode nothing sets a message, so Valida returns True.
            Me.MensagemErro = glvValidacao.ValidaNulo(Me)
        End If

        'Retornos
        Return (Me.MensagemErro = "")
    End Function

End Class
End Namespace
