''' <summary>A captioned button: CaptionL names it, Text is written on it, Click is its click.</summary>
Public Class CtlButton
    Inherits CtlBaseWithCaption

    Public Sub New()
        SetEditor(New Button With {.UseVisualStyleBackColor = True})
    End Sub

End Class
