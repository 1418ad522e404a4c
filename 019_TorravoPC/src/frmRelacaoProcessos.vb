' Declares the state of a report form derived from PrilaLio.SUForm: Short and String fields for
' codes, descriptions, SQL text and page counting, plus control arrays that group option buttons.
' None of the fields is initialized here, so the Shorts start at 0 and the Strings at Nothing.
Imports VB = Microsoft.VisualBasic
Imports VBLibrary


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmRelacaoProcessos
    Inherits PrilaLio.SUForm

    Dim locImprimiCabecalho As Short

    Dim locParametro As String

    Dim locCdArea As Short
    Dim locCdTipoAcao As Short
    Dim locCdAssunto As Short

    Dim locNovoSql As String
    Dim locDsArea As String
    Dim locDsTipoAcao As String
    Dim locDsAssunto As String

    ''' <summary>
    ''' Page counters are Short, so they can hold at most 32767.
    ''' </summary>
    Dim loctotPaginasAtual As Short
    Dim loctotPaginasFutur As Short
    Dim locContador As Short

    Dim locWHERE As String

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each VB6ControlArray groups related SUOptionButton controls into one indexed collection.
    ''' </summary>
    Public optTipoRelatorio As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)

    Public optIntervalo As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)
    Public optIntervaloOrdem As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)

    Public optIntervaloPor As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)
    Public Label2 As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)

    Public optIntervaloDtProc As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)

    Public optListar As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)

End Class
