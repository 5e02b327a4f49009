''' <summary>
''' Version lookups of the products installed under the Uninstall keys.
''' </summary>
Module basUpdate

    ''' <summary>
    ''' The DisplayVersion of HKLM Uninstall\RegKey, or "" when the product is not installed.
    ''' </summary>
    Public Function GetAppVersion(ByVal RegKey As String) As String
        Return read_value(RegistryRoot.LocalMachine, "Software\Microsoft\Windows\CurrentVersion\Uninstall\" & RegKey & "\DisplayVersion")
    End Function

    ''' <summary>
    ''' True when Expected is a later version than Installed. Versions of numbers compare part by
    ''' part, so 1.10.0 is later than 1.9.0; other texts compare as text.
    ''' </summary>
    Public Function IsOlderVersion(ByVal Installed As String, ByVal Expected As String) As Boolean
        Dim InstalledVersion, ExpectedVersion As Version
        If Version.TryParse(Installed, InstalledVersion) And Version.TryParse(Expected, ExpectedVersion) Then Return ExpectedVersion > InstalledVersion
        Return Expected > Installed
    End Function

End Module
