Namespace ANT_INI.Files

    ''' <summary>
    ''' Reads the values of one section of an ini file ("[Section]" lines, "Key=Value" lines below
    ''' them, ";" comments). Section and key names compare without case; a missing section or key
    ''' reads as "".
    ''' </summary>
    Public Class IniReader

        Private Lines() As String
        Public Section As String = ""

        Public Sub New(ByVal Path As String)
            Lines = IO.File.ReadAllLines(Path)
        End Sub

        Public Function ReadString(ByVal Key As String) As String
            Dim InSection As Boolean = False
            For Each Line As String In Lines
                Dim Item As String = Line.Trim
                If Item.StartsWith("[") And Item.EndsWith("]") Then
                    InSection = String.Compare(Item.Substring(1, Item.Length - 2).Trim, Section, True) = 0
                ElseIf InSection And Not Item.StartsWith(";") And Item.IndexOf("=") > 0 Then
                    If String.Compare(Item.Substring(0, Item.IndexOf("=")).Trim, Key, True) = 0 Then
                        Return Item.Substring(Item.IndexOf("=") + 1).Trim
                    End If
                End If
            Next
            Return ""
        End Function

    End Class

End Namespace
