' Holds a key string and a description string for COM callers. Both fields start as empty strings,
' so reading a property before any assignment returns "" rather than Nothing.
Imports System.Runtime.InteropServices
Imports VBLibrary

<ProgId("dorsaBex.clsGridCombo"), VB6Object("dorsaBex.clsGridCombo")> _
Public Class clsGridCombo

    Private glfChave As String = ""
    Private glfDescricao As String = ""


    Public Property Chave() As String
        Get
            Chave = glfChave
        End Get
        Set(ByVal vParNovo As String)
            ' The setter stores whatever it is given, including Nothing or duplicate keys.
            glfChave = vParNovo
        End Set
    End Property

    Public Property Descricao() As String
        Get
            Descricao = glfDescricao
        End Get
        Set(ByVal vParNovo As String)
            glfDescricao = vParNovo
        End Set
    End Property

End Class
