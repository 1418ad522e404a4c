''' <summary>
''' Returns the controls an implementer holds, as untyped Object values.
''' </summary>
Public Interface IVB6HasChildControls

    Function GetContainedControls() As IEnumerable(Of Object)

End Interface
