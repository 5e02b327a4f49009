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

End Module
