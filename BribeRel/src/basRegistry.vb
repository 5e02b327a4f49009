' Wraps the .NET registry for three hives: callers pass a root and a backslash path, and each
' routine picks the hive through the same Select Case. Reads and writes split the path at its last
' backslash into a key path and a value name, while creating and deleting use the whole path as
' the key. Writing needs the key to exist, so create_Sub_Key on the key part must come first.
' Failures in the create, write and delete routines are logged to file number 2 and not rethrown,
' while read_value returns an empty string instead.
Option Explicit On

Module basRegistry

    ''' <summary>
    ''' The routines below handle only ClassesRoot, CurrentUser and LocalMachine. The other members
    ''' reach Case Else, so they do nothing and reads return an empty string.
    ''' </summary>
    Enum RegistryRoot
        ClassesRoot
        CurrentConfig
        CurrentUser
        DynData
        LocalMachine
        PerformanceData
        Users
    End Enum

    ''' <summary>
    ''' CreateSubKey makes every missing key along the path and opens an existing one without error.
    ''' The returned handle is closed at once since nothing is written here.
    ''' </summary>
    Public Sub create_Sub_Key(ByVal a_enm_RegistryVal As RegistryRoot, ByVal a_str_SubKey As String)

        Try
            Select Case a_enm_RegistryVal
                Case RegistryRoot.ClassesRoot
                    Microsoft.Win32.Registry.ClassesRoot.CreateSubKey(a_str_SubKey).Close()
                Case RegistryRoot.LocalMachine
                    Microsoft.Win32.Registry.LocalMachine.CreateSubKey(a_str_SubKey).Close()
                Case RegistryRoot.CurrentUser
                    Microsoft.Win32.Registry.CurrentUser.CreateSubKey(a_str_SubKey).Close()
                Case Else
            End Select
        Catch err_ex As Exception
            WriteLine(2, "ERROR:RegistryCreateSubKey")
            WriteLine(2, err_ex.Message)
        End Try

    End Sub

    Public Function read_value(ByVal a_enm_RegistryVal As RegistryRoot, ByVal a_str_SubKey As String) As String

        ' This default stays the result whenever the hive is unhandled or any exception is caught
        ' below, since the Catch swallows errors without logging.
        read_value = ""

        Dim ObjectValue

        Try
            Select Case a_enm_RegistryVal
                Case RegistryRoot.ClassesRoot
                    ObjectValue = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(GetKeyFromString(a_str_SubKey), False)
                    ' A missing key returns "" here. In the other two branches the call on the
                    ' missing key throws, and the empty default is returned the same way.
                    If ObjectValue Is Nothing Then
                        Return ""
                    Else
                        ' GetValue returns the "" default when the value name is absent, and CStr
                        ' turns a non-string value into text.
                        read_value = CStr(ObjectValue.getvalue(GetSubKeyFromString(a_str_SubKey), ""))
                        ObjectValue.close()
                    End If
                Case RegistryRoot.LocalMachine
                    ObjectValue = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(GetKeyFromString(a_str_SubKey), False)
                    read_value = CStr(ObjectValue.getvalue(GetSubKeyFromString(a_str_SubKey), ""))
                    ObjectValue.close()
                Case RegistryRoot.CurrentUser
                    ObjectValue = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(GetKeyFromString(a_str_SubKey), False)
                    read_value = CStr(ObjectValue.getvalue(GetSubKeyFromString(a_str_SubKey), ""))
                    ObjectValue.close()
                Case Else
            End Select
        Catch err_ex As Exception
        End Try

    End Function

    Public Sub set_Key_Value(ByVal a_enm_RegistryVal As RegistryRoot, ByVal a_str_SubKey As String, ByVal a_str_Value As String)

        Try
            Dim ObjectValue
            Select Case a_enm_RegistryVal
                Case RegistryRoot.ClassesRoot
                    ' The key is opened writable. If the key path does not exist, OpenSubKey
                    ' yields Nothing, the setvalue call throws, and the error is logged; e.g.
                    ' Software\App\Mode needs Software\App created first.
                    ObjectValue = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(GetKeyFromString(a_str_SubKey), True)
                    ObjectValue.setvalue(GetSubKeyFromString(a_str_SubKey), a_str_Value)
                    ObjectValue.close()
                Case RegistryRoot.LocalMachine
                    ObjectValue = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(GetKeyFromString(a_str_SubKey), True)
                    ObjectValue.setvalue(GetSubKeyFromString(a_str_SubKey), a_str_Value)
                    ObjectValue.close()
                Case RegistryRoot.CurrentUser
                    ObjectValue = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(GetKeyFromString(a_str_SubKey), True)
                    ObjectValue.setvalue(GetSubKeyFromString(a_str_SubKey), a_str_Value)
                    ObjectValue.close()
                Case Else
            End Select
        Catch err_ex As Exception
            WriteLine(2, "ERROR:RegistrySetKeyValue")
            WriteLine(2, err_ex.Message)
        End Try

    End Sub

    Public Sub delete_sub_Key(ByVal a_enm_RegistryVal As RegistryRoot, ByVal a_str_SubKey As String)

        Try
            Select Case a_enm_RegistryVal
                Case RegistryRoot.ClassesRoot
                    ' DeleteSubKey fails when the key still has subkeys or does not exist, and
                    ' both cases are only logged.
                    Microsoft.Win32.Registry.ClassesRoot.DeleteSubKey(a_str_SubKey)
                Case RegistryRoot.LocalMachine
                    Microsoft.Win32.Registry.LocalMachine.DeleteSubKey(a_str_SubKey)
                Case RegistryRoot.CurrentUser
                    Microsoft.Win32.Registry.CurrentUser.DeleteSubKey(a_str_SubKey)
                Case Else
            End Select
        Catch err_ex As Exception
            WriteLine(2, "ERROR:RegistryDeleteSubKey")
            WriteLine(2, err_ex.Message)
        End Try

    End Sub

    Public Sub delete_sub_KeyTree(ByVal a_enm_RegistryVal As RegistryRoot, ByVal a_str_SubKey As String)

        Try
            Select Case a_enm_RegistryVal
                Case RegistryRoot.ClassesRoot
                    ' Unlike delete_sub_Key, this removes the key together with all its subkeys
                    ' and values.
                    Microsoft.Win32.Registry.ClassesRoot.DeleteSubKeyTree(a_str_SubKey)
                Case RegistryRoot.LocalMachine
                    Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(a_str_SubKey)
                Case RegistryRoot.CurrentUser
                    Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(a_str_SubKey)
                Case Else
            End Select
        Catch err_ex As Exception
            WriteLine(2, "ERROR:RegistryDeleteSubKeyTree")
            WriteLine(2, err_ex.Message)
        End Try

    End Sub

    Private Function GetKeyFromString(ByVal KeyString As String) As String

        Try
            ' The key path is everything before the last backslash, so Software\App\Mode gives
            ' Software\App. Without a backslash the whole string is returned, the same text
            ' GetSubKeyFromString gives, so key and value name match.
            Dim BackslashPos As Integer = InStrRev(KeyString, "\")
            If BackslashPos = 0 Then
                GetKeyFromString = KeyString
            Else
                GetKeyFromString = Left(KeyString, BackslashPos - 1)
            End If
        Catch err_ex As Exception
            WriteLine(2, "ERROR:GetKeyFromString")
            WriteLine(2, err_ex.Message)
            GetKeyFromString = Nothing
        End Try

    End Function

    Private Function GetSubKeyFromString(ByVal KeyString As String) As String

        Try
            Dim BackslashPos As Integer = InStrRev(KeyString, "\")
            If BackslashPos = 0 Then
                GetSubKeyFromString = KeyString
            Else
                ' This takes the text after the last backslash, so Software\App\Mode gives Mode. A
                ' trailing backslash gives an empty name, which GetValue and SetValue treat as the
                ' key's default value.
                GetSubKeyFromString = Right(KeyString, Len(KeyString) - BackslashPos)
            End If
        Catch err_ex As Exception
            WriteLine(2, "ERROR:GetSubKeyFromString")
            WriteLine(2, err_ex.Message)
            GetSubKeyFromString = Nothing
        End Try
    End Function

End Module
