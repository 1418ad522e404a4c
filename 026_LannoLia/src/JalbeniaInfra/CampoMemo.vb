' Stores a free-text field value and gives it either as raw text or, when Saida is eBanco, as a
' quoted literal for the database. Text written through Texto is stored unchanged via Valor, which
' marks Estado as eInformado. Valida runs ValidaNulo and then ValidaTamanho on it through
' Validacao.
Option Strict Off
Option Explicit On

Imports VBLibrary
Namespace JalbeniaInfra
<VB6ObjectAttribute("JalbeniaInfra.CampoMemo")>
Public Class CampoMemo
    Inherits CampoBase(Of String)

    Private glfValor As String

    Public Sub New()
        glfValor = ""
    End Sub

    <System.Runtime.InteropServices.DispId(0)>
    Public Overrides Property Texto As String
        Get
            Dim objLocal As String
            If Me.Saida = enuSaidaCampo.eBanco Then
                ' An empty value is written as a quoted single space rather than an empty quoted
                ' pair; any other value goes through supDuplicaAspas before the double quotes are
                ' added around it.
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
        Set(ByVal InValue As String)
            Valor = InValue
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
