' Stand-in for ComponentOne's C1SuperLabel, which no registry here serves: a Windows Forms Label.
Namespace C1SuperTooltip

    Public Class C1SuperLabel
        Inherits System.Windows.Forms.Label
    End Class

End Namespace
