' A control container that adds its components twice, as a List in Components6 and as an
' IContainer in ComponentsNET. It also exposes its controls, a shared ToolTip and a check for
' whether events are disabled.
Imports System.ComponentModel

Public Interface IVB6ComponentContainer
    Inherits IVB6ControlContainer

    Function EventsAreDisabled() As Boolean
    ReadOnly Property Components6() As List(Of System.ComponentModel.Component)
    ReadOnly Property ComponentsNET() As System.ComponentModel.IContainer
    ReadOnly Property Controls6() As VB6ControlCollection
    ReadOnly Property TooltipControl() As System.Windows.Forms.ToolTip
End Interface
