''' <summary>
''' The translated captions of the controller's status line.
''' </summary>
Public Class Translations
    Public Shared ReadOnly tryRight As String = Translation.Translate("Try Right")
    Public Shared ReadOnly tryLeft As String = Translation.Translate("Try Left")
    Public Shared ReadOnly setPoint As String = Translation.Translate("Set Point")
    Public Shared ReadOnly running As String = Translation.Translate("Running")
    Public Shared ReadOnly reversing As String = Translation.Translate("Reversing")
End Class
