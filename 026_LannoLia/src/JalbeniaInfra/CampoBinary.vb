' Text field kept as a string. Its state follows whether the value is blank, its SQL form is a
' double-quoted literal, and Valida checks for null and then size.
Imports System.Runtime.InteropServices
Imports VBLibrary

Namespace JalbeniaInfra
<VB6Object("JalbeniaInfra.CampoBinary")>
Public Class CampoBinary
    Inherits CampoBase(Of String)
    Private glfValor As String

    <DispId(0)>
    Public Overrides Property Texto As String
        Get
            ' Example: the value ab"c is returned as "ab""c"; every other output returns the raw
            ' value.
            If Me.Saida = enuSaidaCampo.eBanco Then
                ' For SQL the value is wrapped in double quotes, with embedded double quotes doubled.
                Return ("""" & Replace(Me.glfValor, """", """""") & """")
            Else
                Return Me.glfValor
            End If
        End Get
        Set(value As String)
            Me.Valor = value
        End Set
    End Property

    Public Overrides Property Valor As String
        Get
            Return Me.glfValor
        End Get
        Set(value As String)
            Me.glfValor = value
            ' Blank or whitespace-only values mark the field null; the value itself is stored
            ' untrimmed.
            If Len6(Trim(value)) = 0 Then
                Me.Estado = enuEstado.eNulo
            Else
                Me.Estado = enuEstado.eInformado
            End If
        End Set
    End Property

    Public Overrides Function Valida(Optional ByVal parEmConsulta As Boolean = False) As Boolean
        Dim glvValidacao As New Validacao

        'Inicializa atributo
        Me.MensagemErro = ""

        'Valida Nulos
        If parEmConsulta = False Then
            ' The null check is skipped in query mode, and the size check runs only if no earlier
            ' message was set.
            Me.MensagemErro = glvValidacao.ValidaNulo(Me)
        End If

        'Valida Tamanho
        If Me.MensagemErro = "" Then
            Me.MensagemErro = glvValidacao.ValidaTamanho(Me)
        End If

        'Retornos
        If Me.MensagemErro = "" Then
            Return True
        End If

        Return False
    End Function
End Class
End Namespace
