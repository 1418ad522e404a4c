''' <summary>
''' Drag-source callbacks whose effects and cursor flags are ByRef, so an implementer's changes
''' reach the caller.
''' </summary>
Public Interface IVB6DragDropSource

    Sub OLECompleteDrag(ByRef effects As Integer)
    Sub OLEGiveFeedback(ByRef effects As Integer, ByRef defaultCursors As Boolean)
    Sub OLEStart(ByRef data As VB6DataObject, ByRef effects As Integer)

End Interface
