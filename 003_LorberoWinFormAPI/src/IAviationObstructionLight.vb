' This is the contract for pulsing a label's or link label's color red.
Imports System.Windows.Forms

Public Interface IAviationObstructionLight
    Sub ApplyToLabel(ByVal TargetLabel As Label)
    Sub ApplyToLinkLabel(ByVal TargetLinkLabel As LinkLabel)
End Interface
