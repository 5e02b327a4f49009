''' <summary>
''' Has no code of its own; its layout is a single anchored button.
''' </summary>
Public Class ctrlDefault

End Class
