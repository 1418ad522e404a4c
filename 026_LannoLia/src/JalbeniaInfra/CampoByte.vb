' Byte field with configurable bounds. Text is trimmed and parsed, any assignment marks the field
' informed, and Valida runs the null, minimum, maximum and interval checks in that order, stopping
' at the first message.
Imports System.Runtime.InteropServices
Imports VBLibrary

Namespace JalbeniaInfra
<VB6Object("JalbeniaInfra.CampoByte")>
Public Class CampoByte
    Inherits CampoBase(Of Byte)
    Private glfValor As Byte

    ''' <summary>
    ''' The defaults cover the whole Byte range, so the bounds restrict nothing until they are set.
    ''' </summary>
    Public Property Maximo As Byte = 255
    Public Property Minimo As Byte = 0

    <DispId(0)>
    Public Overrides Property Texto As String
        Get
            Return Me.glfValor
        End Get
        Set(value As String)
            value = Trim(value)
            ' Non-numeric text becomes 0 and still marks the field informed, so an entry like abc
            ' is stored as 0 rather than as null.
            If IsNumeric6(value) Then
                Me.Valor = value
            Else
                Me.Valor = 0
            End If
        End Set
    End Property

    Public Overrides Property Valor As Byte
        Get
            Return Me.glfValor
        End Get
        Set(value As Byte)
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
            ' Skipped in query mode; each later check runs only while no message is set.
            Me.MensagemErro = glvValidacao.ValidaNulo(Me)
        End If

        'Valida Minimo
        If Me.MensagemErro = "" Then
            Me.MensagemErro = glvValidacao.ValidaMinimo(Me)
        End If

        'Valida Maximo
        If Me.MensagemErro = "" Then
            Me.MensagemErro = glvValidacao.ValidaMaximo(Me)
        End If

        'Valida Intervalo
        If Me.MensagemErro = "" Then
            Me.MensagemErro = glvValidacao.ValidaIntervalo(Me)
        End If

        'Retornos
        Return (Me.MensagemErro = "")
    End Function

End Class
End Namespace
