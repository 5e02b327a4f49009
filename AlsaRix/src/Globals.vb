''' <summary>
''' Holds program-wide state in shared public fields, which start as Nothing or False until code
''' assigns them.
''' </summary>
Module Globals

    'Strings
    Public PNextStep As String
    Public PLog As String

    Public SoftwareCode As String
    Public SoftwareVersion As String

    Public SendKeysStdOut As System.Text.StringBuilder

    Public ForceClipboard As Boolean

End Module
