' Stand-in for ComponentOne's C1Button, which no registry here serves: a Windows Forms Button that
' keeps the visual style it is given.
Namespace C1Input

    Public Enum VisualStyle
        Office2007Blue
        Office2010Blue
    End Enum

    Public Class C1Button
        Inherits System.Windows.Forms.Button

        Public Property VisualStyleBaseStyle As VisualStyle
    End Class

End Namespace
