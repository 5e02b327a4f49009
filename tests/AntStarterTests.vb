Imports Microsoft.Win32

Public Class AntStarterTests

    ''' <summary>
    ''' Installed: the setup file is downloaded from the update server and the Config Assistant
    ''' starts from its install folder with it.
    ''' </summary>
    Public Shared Sub TestStartsAssistantWithDownloadedSetupFile()
        SetValue(Registry.CurrentUser, "Software\CALDATEC\SetupAssistant", "UpdateUrl", UpdateUrl)
        SetValue(Registry.LocalMachine, AssistantKey, "InstallLocation", Bin)
        Dim Output As String = RunProgram("AntStarter.exe", "")
        Threading.Thread.Sleep(2000)
        Dim Started As List(Of String) = EndProcesses("CALDATEC Config Assistant.exe")
        Check(Not Output.Contains("MSGBOX") And Not Output.Contains("TIMEOUT"), Output)
        Check(IO.File.Exists(DataRoot & "/SetupAssistant/MBA12Setup.xml"), "setup file downloaded")
        Check(Started.Count = 1 AndAlso Started(0).Contains("MBA12Setup.xml"), "assistant started: " & String.Join("|", Started))
    End Sub

    ''' <summary>
    ''' Not installed: update.exe is downloaded and run before the assistant is started.
    ''' </summary>
    Public Shared Sub TestInstallsThroughUpdateExeFirst()
        SetValue(Registry.CurrentUser, "Software\CALDATEC\SetupAssistant", "UpdateUrl", UpdateUrl)
        Dim Log As String = IO.Path.GetTempPath() & "update.exe.log"
        IO.File.Delete(Log)
        IO.File.Delete(IO.Path.GetTempPath() & "update.exe")
        Dim Output As String = RunProgram("AntStarter.exe", "")
        EndProcesses("CALDATEC Config Assistant.exe")
        Check(IO.File.Exists(Log), "update.exe ran: " & Output)
        Check(IO.File.Exists(DataRoot & "/SetupAssistant/MBA12Setup.xml"), "setup file downloaded")
    End Sub

    ''' <summary>
    ''' A download that fails is reported and the starter ends without starting anything; when not
    ''' installed, the update.exe that an earlier start left is not run again.
    ''' </summary>
    Public Shared Sub TestFailedDownloadIsReported()
        SetValue(Registry.CurrentUser, "Software\CALDATEC\SetupAssistant", "UpdateUrl", "http://127.0.0.1:9")
        SetValue(Registry.LocalMachine, AssistantKey, "InstallLocation", Bin)
        Dim Output As String = RunProgram("AntStarter.exe", "")
        Check(Output.Contains("MSGBOX") And Not Output.Contains("TIMEOUT"), Output)
        Check(EndProcesses("CALDATEC Config Assistant.exe").Count = 0, "nothing started")
        Registry.LocalMachine.DeleteSubKeyTree(AssistantKey)
        IO.File.Copy(Stubs & "/updateserver/fileconnect/update.exe", IO.Path.GetTempPath() & "update.exe", True)
        IO.File.Delete(IO.Path.GetTempPath() & "update.exe.log")
        Output = RunProgram("AntStarter.exe", "")
        Check(Output.Contains("MSGBOX") And Not Output.Contains("TIMEOUT"), Output)
        Check(Not IO.File.Exists(IO.Path.GetTempPath() & "update.exe.log"), "old update.exe not run")
    End Sub

End Class
