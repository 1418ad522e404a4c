' Lets a control expose a bitmap drag icon, a drag mode, and DragDrop and DragOver events.
Imports System.Drawing
Imports VBRUN

Public Interface IClassicDragDrop
    Property DragIcon() As Bitmap
    Property DragMode() As DragModeConstants
    Event DragDrop As Events.VB6DragDropEventHandler
    Event DragOver As Events.VB6DragOverEventHandler
End Interface
