' Holds the settings of one display column as a plain property bag: mask, text, title, data and
' title alignment, a translate setting, visibility and width. Each property reads and writes only
' its own private field, with no checks or side effects, and the class is exposed to COM under the
' ProgId dorsaBex.clsColunas.
Imports VBLibrary

<System.Runtime.InteropServices.ProgId("dorsaBex.clsColunas"), _
VB6ObjectAttribute("dorsaBex.clsColunas")> _
Public Class clsColunas
    ''' <summary>
    ''' String fields start as an empty string, so their getters return "" rather than Nothing until
    ''' a caller assigns Nothing.
    ''' </summary>
    Private glfDsMascaraColuna As String = ""
    Private glfDsTexto As String = ""
    Private glfDsTitulo As String = ""
    ''' <summary>
    ''' Alignment and width values are Short and start at 0; no range is enforced, so any Short
    ''' value that is set is stored and returned unchanged.
    ''' </summary>
    Private glfInAlinhaDados As Short
    Private glfInAlinhaTitulo As Short
    ''' <summary>
    ''' The translate and visibility settings are held as strings, not Booleans, so callers decide
    ''' how their text is read.
    ''' </summary>
    Private glfInTranslateCol As String = ""
    Private glfInVisivel As String = ""
    Private glfNrTamanhoColuna As Short

    Public Property dsMascaraColuna() As String
        Get
            Return glfDsMascaraColuna
        End Get
        Set(ByVal Value As String)
            glfDsMascaraColuna = Value
        End Set
    End Property

    Public Property dsTexto() As String
        Get
            Return glfDsTexto
        End Get
        Set(ByVal Value As String)
            glfDsTexto = Value
        End Set
    End Property

    Public Property dsTitulo() As String
        Get
            Return glfDsTitulo
        End Get
        Set(ByVal Value As String)
            glfDsTitulo = Value
        End Set
    End Property

    Public Property inAlinhaDados() As Short
        Get
            Return glfInAlinhaDados
        End Get
        Set(ByVal Value As Short)
            glfInAlinhaDados = Value
        End Set
    End Property

    Public Property inAlinhaTitulo() As Short
        Get
            Return glfInAlinhaTitulo
        End Get
        Set(ByVal Value As Short)
            glfInAlinhaTitulo = Value
        End Set
    End Property

    Public Property inTranslateCol() As String
        Get
            Return glfInTranslateCol
        End Get
        Set(ByVal Value As String)
            glfInTranslateCol = Value
        End Set
    End Property

    Public Property inVisivel() As String
        Get
            Return glfInVisivel
        End Get
        Set(ByVal Value As String)
            glfInVisivel = Value
        End Set
    End Property

    Public Property nrTamanhoColuna() As Short
        Get
            Return glfNrTamanhoColuna
        End Get
        Set(ByVal Value As Short)
            glfNrTamanhoColuna = Value
        End Set
    End Property
End Class
