''' <summary>
''' Interface that supports private data used in the Copy command.
''' </summary>
''' <remarks></remarks>
Public Interface IVB6CopyProperties
    ''' <summary>
    ''' The source is typed Object, so each implementation must check what it receives.
    ''' </summary>
    Sub CopyFrom(control As Object)
End Interface
