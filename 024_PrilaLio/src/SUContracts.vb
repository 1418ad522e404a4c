Imports VBLibrary.Events

' Existe por que é um controle diferente de Visual Basic 6.0, existe também o ISUButtonBar (veja abaixo).
Public Interface ISUCheckBox
    Inherits ISUControl
    Event Click As VB6EventHandler
    Property Checked() As Boolean
    Property Value() As Integer
End Interface

' Existe por que é um componente sem similar no Visual Basic 6.0
Public Interface ISUCollection(Of T)
    Inherits System.Collections.IList
    ' Delimita uma coletânea clássica do VB6!
    Default ReadOnly Property Item(index%) As T
    Default ReadOnly Property Item(key$) As T
End Interface

Public Interface ISUButtonBar
    Inherits ISUControl
    ''' <summary>
    ''' Buttons is read-only, but the returned IList can still be changed through Add and
    ''' Remove.
    ''' </summary>
    ReadOnly Property Buttons() As ISUCollection(Of ISUControl)
    Property Menu() As Object
End Interface
