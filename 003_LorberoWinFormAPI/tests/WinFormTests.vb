Imports System.Drawing
Imports System.Windows.Forms
Imports Lorbero.WinForm.API
Imports Xunit

' All WinForms tests stay in this one class: xunit runs classes on parallel threads.
' Run under Xvfb with the stand-ins of stubs/ on LD_LIBRARY_PATH.
Public Class WinFormTests

    ''' <summary>
    ''' Runs the message loop on the test thread for about the given time so that Windows Forms
    ''' timers can fire; DoEvents handles queued messages, and the 5 ms sleep stops the loop from
    ''' spinning, so Pump(300) loops roughly 60 times.
    ''' </summary>
    Private Shared Sub Pump(milliseconds As Integer)
        Dim until As DateTime = DateTime.Now.AddMilliseconds(milliseconds)
        While DateTime.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        End While
    End Sub

    <Fact>
    Public Sub LabelAndLinkLabelPulseWhileTheTimerTicks()
        Using form As New Form()
            Dim label As New Label() With {.Text = "Label"}
            Dim linkLabel As New LinkLabel() With {.Text = "Link", .Top = 30}
            form.Controls.Add(label)
            form.Controls.Add(linkLabel)
            form.Show()
            Dim labelLight As IAviationObstructionLight = New AviationObstructionLight()
            Dim linkLight As IAviationObstructionLight = New AviationObstructionLight()
            labelLight.ApplyToLabel(label)
            linkLight.ApplyToLinkLabel(linkLabel)

            ' After the first pump, the red channel must no longer be zero, which shows that a
            ' colour has been applied to each control.
            Pump(300)
            Dim labelColor As Color = label.ForeColor
            Dim linkColor As Color = linkLabel.LinkColor
            Assert.NotEqual(0, CInt(labelColor.R))
            Assert.NotEqual(0, CInt(linkColor.R))
            ' After a second pump, both colours must differ from the snapshot, which shows they
            ' keep changing rather than being set once.
            Pump(300)
            Assert.NotEqual(labelColor, label.ForeColor)
            Assert.NotEqual(linkColor, linkLabel.LinkColor)
        End Using
    End Sub

    <Fact>
    Public Sub PaintRectangleFillsTheTop25PixelsOfTheWidthWithBlack()
        ' The bitmap is cleared to white so that pixels the fill doesn't reach can be told apart
        ' from black.
        Using bitmap As New Bitmap(100, 50), graphics As Graphics = Graphics.FromImage(bitmap)
            graphics.Clear(Color.White)
            Dim aero As IWinAeroController = New WinAeroController()
            ' Width 80 is less than the bitmap's 100, so the fill's edges can be tested: (0,0) and
            ' (79,24) must be black, (80,0) white past the width, and (0,25) white below 25 rows.
            aero.PaintRectangle(New PaintEventArgs(graphics, New Rectangle(0, 0, 100, 50)), 80)
            Assert.Equal(Color.Black.ToArgb(), bitmap.GetPixel(0, 0).ToArgb())
            Assert.Equal(Color.Black.ToArgb(), bitmap.GetPixel(79, 24).ToArgb())
            Assert.Equal(Color.White.ToArgb(), bitmap.GetPixel(80, 0).ToArgb())
            Assert.Equal(Color.White.ToArgb(), bitmap.GetPixel(0, 25).ToArgb())
        End Using
    End Sub

    ''' <summary>
    ''' Has no assertions; it passes only if both native calls return without throwing for a shown
    ''' form's handle.
    ''' </summary>
    <Fact>
    Public Sub DragAndTitleBarCallsReachTheNativeLibrariesWithTheFormsHandle()
        Using form As New Form()
            form.Show()
            Dim drag As IDragDropController = New DragDropController()
            Dim aero As IWinAeroController = New WinAeroController()
            drag.EnableDragDrop(form.Handle)
            aero.ExtendTitleBar(form.Handle)
        End Using
    End Sub

End Class
