' Stores a text field value and gives it either raw or, when Saida is eBanco, as a double-quoted
' literal; Valida runs ValidaNulo and then ValidaTamanho on it. Every write, whether through Texto
' or through Valor, ends in the Valor setter, which marks Estado as eInformado.
Option Strict Off
Option Explicit On

Imports VBLibrary
Namespace JalbeniaInfra
<VB6ObjectAttribute("JalbeniaInfra.CampoString")>
Public Class CampoString
    Inherits CampoBase(Of String)

    Private glfValor As String

    Public Sub New()
        glfValor = ""
        ' Every new instance starts with Tamanho at 200000000 until a caller sets it.
        Tamanho = 200000000
    End Sub

    <System.Runtime.InteropServices.DispId(0)>
    Public Overrides Property Texto As String
        Get
            Dim objLocal As String
            If Me.Saida = enuSaidaCampo.eBanco Then
                If glfValor = "" Then
                    objLocal = Chr(&H22) & " " & Chr(&H22)
                Else
                    objLocal = Chr(&H22) & supDuplicaAspas(glfValor) & Chr(&H22)
                End If
            Else
                objLocal = glfValor
            End If
            Return objLocal
        End Get
        Set(ByVal Valor As String)
            ' The parameter is named Valor, so Me. is needed to reach the property; without it,
            ' the line would only assign the parameter.
            Me.Valor = Valor
        End Set
    End Property

    ''uso interno
    Public Overrides Property Valor() As String
        Set(ByVal X As String)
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
        If MensagemErro = "" Then MensagemErro = objLocal.ValidaTamanho(Me)
        Valida = (MensagemErro = "")
    End Function
End Class
End Namespace
