''' <summary>
''' Read-only view of a control: owning form, name, type name and window handle.
''' </summary>
Public Interface IControle

    ReadOnly Property Parent As IFormulario

    ReadOnly Property Name As String

    ReadOnly Property TypeName As String

    ReadOnly Property hWnd As Integer

End Interface
