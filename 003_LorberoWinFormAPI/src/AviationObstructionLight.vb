' Pulses a Label's text color or a LinkLabel's link color between black and full red. A WinForms
' timer calls a tick handler, which moves the shared red level R by 5, turns back at 0 and 255,
' and retunes the timer from R before painting. The timer is disposed along with its target
' control.
Imports System.Drawing
Imports System.Windows.Forms

Public Class AviationObstructionLight
    Implements IAviationObstructionLight

    Const MinR As Integer = 0
    Const MaxR As Integer = 255
    Const StepR As Integer = 5

    Dim R As Integer = MinR
    Dim Forward As Boolean = True
    Dim myTimer As Timer

    Dim _targetLabel As Label
    Dim _targetLinkLabel As LinkLabel

    ''' <summary>
    ''' This gives the tick delay in ms from brightness: R up to 150 gives 15, 151–225 gives 25, and
    ''' above 225 gives 90, so the light lingers near full red.
    ''' </summary>
    Private Function GetIntervals(ByVal TheR As Integer) As Integer
        If TheR <= 150 Then
            Return 15
        ElseIf TheR > 150 And TheR <= 225 Then
            Return 25
        ElseIf TheR > 225 Then
            Return 90
        Else
            Return 100
        End If
    End Function
    Private Sub doTick()
        If (Forward) Then
            R += StepR
        Else
            R -= StepR
        End If
        myTimer.Interval = GetIntervals(R)
        ' Because 255 is a multiple of 5, R lands exactly on both ends; for example, the step from
        ' 250 to 255 flips Forward, so the next tick gives 250.
        If R = MaxR Then
            Forward = False
        End If
        If R = MinR Then
            Forward = True
        End If
    End Sub
    Private Sub updateLinkLabel(ByVal sender As Object, ByVal e As EventArgs)
        doTick()
        _targetLinkLabel.LinkColor = Color.FromArgb(R, 0, 0)
    End Sub
    Private Sub updateLabel(ByVal sender As Object, ByVal e As EventArgs)
        doTick()
        _targetLabel.ForeColor = Color.FromArgb(R, 0, 0)
    End Sub
    Private Sub InitializeMyTimer(ByVal tickEventHandler As EventHandler)
        myTimer = New Timer() With {.Interval = 20,
                                    .Enabled = True}
        AddHandler myTimer.Tick, tickEventHandler
    End Sub
    Public Sub ApplyToLabel(ByVal TargetLabel As System.Windows.Forms.Label) Implements IAviationObstructionLight.ApplyToLabel
        _targetLabel = TargetLabel
        InitializeMyTimer(AddressOf updateLabel)
        ' The delegate binds to the timer created just above, so disposing the label stops and
        ' frees that timer.
        AddHandler TargetLabel.Disposed, AddressOf myTimer.Dispose
    End Sub

    Public Sub ApplyToLinkLabel(ByVal TargetLinkLabel As System.Windows.Forms.LinkLabel) Implements IAviationObstructionLight.ApplyToLinkLabel
        _targetLinkLabel = TargetLinkLabel
        InitializeMyTimer(AddressOf updateLinkLabel)
        AddHandler TargetLinkLabel.Disposed, AddressOf myTimer.Dispose
    End Sub

End Class
