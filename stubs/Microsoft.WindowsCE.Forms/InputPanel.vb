' Stand-in for the Pocket PC's soft input panel (Microsoft.WindowsCE.Forms.InputPanel). A desktop has
' its own keyboard, so this component shows nothing; it lets Form1's designer code build and run.
Public Class InputPanel
    Inherits System.ComponentModel.Component

    Public Sub New()
    End Sub
End Class
