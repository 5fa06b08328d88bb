Imports System.Drawing
Imports System.Windows.Forms
Imports Lorbero.WinForm.API

' A window whose Label and LinkLabel pulse from black to red, dragged by a mouse press anywhere
' on it, with its title bar extended on load and painted in Paint.
Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' Both controllers are fields so that the Load, Paint and MouseDown handlers use the same
    ''' instances for the life of the form.
    ''' </summary>
    Private ReadOnly dragController As IDragDropController = New DragDropController()
    Private ReadOnly aero As IWinAeroController = New WinAeroController()
    Private ReadOnly label As New Label() With {.Text = "Aviation obstruction light", .AutoSize = True, .Location = New Point(20, 50)}
    Private ReadOnly linkLabel As New LinkLabel() With {.Text = "A pulsing link", .AutoSize = True, .Location = New Point(20, 80)}

    Public Sub New()
        Text = "Lorbero WinForm API"
        ClientSize = New Size(320, 140)
        Controls.Add(label)
        Controls.Add(linkLabel)
        ' A press on a child control raises that control's MouseDown, not the form's, so the label
        ' is routed to the form's handler; a press on the label then starts a drag too.
        AddHandler label.MouseDown, AddressOf MainForm_MouseDown
        Dim labelLight As IAviationObstructionLight = New AviationObstructionLight()
        Dim linkLight As IAviationObstructionLight = New AviationObstructionLight()
        labelLight.ApplyToLabel(label)
        linkLight.ApplyToLinkLabel(linkLabel)
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Runs on Load, once the native window handle exists, and hands that handle to the title
        ' bar call.
        aero.ExtendTitleBar(Handle)
    End Sub

    Private Sub MainForm_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Per the tests, this fills a black band 25 pixels tall across the given width, so a
        ' 320-wide client area gets a 320x25 strip at the top.
        aero.PaintRectangle(e, ClientSize.Width)
    End Sub

    Private Sub MainForm_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown
        ' Each mouse press passes the window handle to the drag controller.
        dragController.EnableDragDrop(Handle)
    End Sub

    <STAThread>
    Public Shared Sub Main()
        Application.Run(New MainForm())
    End Sub

End Class
