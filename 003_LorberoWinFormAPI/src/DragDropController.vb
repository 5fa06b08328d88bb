Imports System.Runtime.InteropServices

Public Class DragDropController
    Implements IDragDropController

    ''' <summary>
    ''' Call from a MouseDown handler. Releasing the mouse capture first lets the system move loop
    ''' take the mouse. SendMessage returns only after the window has handled the command.
    ''' </summary>
    Public Sub EnableDragDrop(ByVal hwnd As IntPtr) Implements IDragDropController.EnableDragDrop
        ReleaseCapture()
        SendMessage(hwnd, WM_SYSCOMMAND, SC_DRAGMOVE, 0)
    End Sub

    ' ************************************
    ' ******* EXTERIOR DLL METHODS *******
    ' ************************************
    ' SendMessage allows communication between windows
    ' ReleaseCapture releases a capture of the mouse
    <DllImport("user32.dll")> _
    Public Shared Function ReleaseCapture() As Boolean
    End Function
    <DllImport("user32.dll")> _
    Public Shared Function SendMessage(ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Boolean
    End Function

    ' ************************************
    ' ******* VARIABLE DECLARATIONS ******
    ' ************************************
    ' Determines what part of the system command to carry out
    ' The WM_SYSCOMMAND constant is sent when minimize, maximize, restore, close, etc. is clcked
    Const SC_DRAGMOVE = &HF012
    ''' <summary>
    ''' The system command is sent as if the user had chosen Move, with SC_DRAGMOVE as wParam.
    ''' </summary>
    Const WM_SYSCOMMAND = &H112
End Class
