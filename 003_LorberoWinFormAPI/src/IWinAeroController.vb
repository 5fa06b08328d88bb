''' <summary>
''' This is the contract for a glass title band: extend the frame, then paint its area.
''' </summary>
Public Interface IWinAeroController
    Sub ExtendTitleBar(ByVal hwnd As IntPtr)
    Sub PaintRectangle(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal width As Integer)
End Interface
