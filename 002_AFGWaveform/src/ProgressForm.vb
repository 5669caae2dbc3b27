''' <summary>
''' Form class with no members declared here.
''' </summary>
Public Class ProgressForm

End Class
