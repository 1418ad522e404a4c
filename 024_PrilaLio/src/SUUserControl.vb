' User control base that exposes ToolTip1's AutoPopDelay as a designer property.
Imports System.ComponentModel

Imports VBLibrary

Public Class SUUserControl
    Inherits VB6UserControl

    ''' <summary>
    ''' The designer treats 5000 as the default and refreshes every property after a change.
    ''' </summary>
    <DefaultValue(5000)>
    <RefreshProperties(RefreshProperties.All)>
    Public Property ToolTipAutoPopDelay As Integer
        Get
            Return ToolTip1.AutoPopDelay
        End Get
        Set(value As Integer)
            ToolTip1.AutoPopDelay = value
        End Set
    End Property

End Class
