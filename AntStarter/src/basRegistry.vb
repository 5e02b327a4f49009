Module basRegistry
    Enum RegistryRoot
        CurrentUser
        ClassesRoot
        LocalMachine
    End Enum

    ''' <summary>Returns the ROOT for a given enumeration</summary>
    Public Function _Root(lRegistry As RegistryRoot) As Object
        Select Case lRegistry
            Case RegistryRoot.CurrentUser
                Return Microsoft.Win32.Registry.CurrentUser
            Case RegistryRoot.ClassesRoot
                Return Microsoft.Win32.Registry.ClassesRoot
            Case RegistryRoot.LocalMachine
                Return Microsoft.Win32.Registry.LocalMachine
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>Reads the appropriate value based upon the passed registered root
    ''' and entry</summary>
    ''' <param name="strKeyPath">The path (not including the root value) to the
    ''' key (ex: MySoftwareSettings\SubKey</param>
    ''' <param name="strValue">The value to read</param>
    Public Function read_value(lRoot As RegistryRoot,
                                  strKeyPath As String,
                                  Optional strDefault As Object = Nothing,
                                  Optional strValue As String = Nothing) As Object
        Dim objSubkey As Microsoft.Win32.RegistryKey
        Dim objValue As Object

        ' Make sure a value was passed
        If IsNothing(strValue) = True Then
            Return Nothing
        End If

        ' Open the subkey
        objSubkey = _Root(lRoot).OpenSubKey(strKeyPath)
        If IsNothing(objSubkey) = True Then
            ' The subkey Was Not found - Return the default value
            Return strDefault
        End If

        ' Read the value requested - if it fails then return the default
        objValue = objSubkey.GetValue(strValue)
        ' Close the Key
        objSubkey.Close()
        If IsNothing(objValue) = True Then
            ' The value wasn't found - Return the default
            Return strDefault
        End If
        Return objValue
    End Function
End Module
