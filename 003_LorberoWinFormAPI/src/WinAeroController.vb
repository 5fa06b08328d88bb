' When desktop composition is on, the window gets a 25-pixel glass band across its top.
' ExtendTitleBar pushes the DWM frame 25 pixels into the client area. PaintRectangle fills that
' band black, which DWM shows as glass. Both calls do nothing when composition is off.
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Windows.Forms

Public Class WinAeroController
    Implements IWinAeroController

#Region "DLL Imports"
    ''' <summary>
    ''' With PreserveSig set to False, a failing HRESULT is raised as an exception instead of being
    ''' returned.
    ''' </summary>
    <DllImport("dwmapi.dll", PreserveSig:=False)> _
    Public Shared Sub DwmExtendFrameIntoClientArea(ByVal hwnd As IntPtr, ByRef Margins As AeroMargin)
    End Sub
    <DllImport("dwmapi.dll", PreserveSig:=False)> _
    Public Shared Function DwmIsCompositionEnabled() As Boolean
    End Function
#End Region

#Region "Win Aero APIs"
    Public Sub ExtendTitleBar(ByVal hwnd As IntPtr) Implements IWinAeroController.ExtendTitleBar
        If DwmIsCompositionEnabled() Then
            Dim m As AeroMargin
            m = New AeroMargin With {.right = 0, .left = 0, .top = 25, .bottom = 0}
            DwmExtendFrameIntoClientArea(hwnd, m)
        End If
    End Sub

    Public Sub PaintRectangle(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal width As Integer) Implements IWinAeroController.PaintRectangle
        If DwmIsCompositionEnabled() Then
            Dim rectToFill As Rectangle = New Rectangle(0, 0, width, 25)
            e.Graphics.FillRectangle(Brushes.Black, rectToFill)
        End If
    End Sub
#End Region

#Region "Structs"
    ''' <summary>
    ''' The field order left, right, top, bottom matches the native MARGINS layout that DWM reads.
    ''' </summary>
    Public Structure AeroMargin
        Dim left As Integer
        Dim right As Integer
        Dim top As Integer
        Dim bottom As Integer
    End Structure
#End Region

End Class
