''' <summary>
''' This is the contract for letting a window be dragged by its handle.
''' </summary>
Public Interface IDragDropController
    Sub EnableDragDrop(ByVal hwnd As IntPtr)
End Interface
