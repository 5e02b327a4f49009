Imports Microsoft.Win32
Imports AlsaRix

''' <summary>
''' Tests the assistant's application check page, its install from drive, its online update through
''' frmUpdater, and the rules of frmDownload.PushDownload. Most tests set up the registry and an
''' install folder with Install, then start the assistant through RunProgram with the step file and
''' name a Shared Sub of this class as the script. That script runs inside the host, reads or clicks
''' the page's controls and reports "OUT" lines, which the test then looks for in the text
''' RunProgram returns. Runner resets the registry and the data folder before each test, so each
''' test calls Install first. TestPushDownloadRules calls frmDownload directly in the test process,
''' against the update stub server that Runner starts.
''' </summary>
Public Class UpdateTests

    Shared ReadOnly StepFile As String = Stubs & "/updateserver/fileconnect/MBA12Setup.xml"
    Shared ReadOnly App As String = IO.Path.GetTempPath() & "assistant_app/"

    ''' <summary>The assistant's product installed in App with its LIMInfo.ini (Prefix LIM12).</summary>
    Shared Sub Install(ByVal Version As String)
        ' The folder is deleted and made again so that files copied by an earlier update, such as
        ' readme.txt, cannot make the online test's copy check pass.
        If IO.Directory.Exists(App) Then IO.Directory.Delete(App, True)
        IO.Directory.CreateDirectory(App)
        IO.File.WriteAllText(App & "LIMInfo.ini", "[Installation]" & vbLf & "Prefix=LIM12" & vbLf)
        ' The page reads InstallLocation and DisplayVersion under AssistantKey, so SayCheck's
        ' expected "path=" plus App and "version=1.0.0" come straight from these two values.
        SetValue(Registry.LocalMachine, AssistantKey, "InstallLocation", App)
        ' An empty Version leaves DisplayVersion unset rather than writing an empty value.
        If Version <> "" Then SetValue(Registry.LocalMachine, AssistantKey, "DisplayVersion", Version)
        SetValue(Registry.CurrentUser, "Software\CALDATEC\SetupAssistant", "UpdateUrl", UpdateUrl)
    End Sub

    ''' <summary>
    ''' Only a script running in the host can use this, because it looks up the open frmMain.
    ''' </summary>
    Shared Function Page() As ctrlCheckApp
        Return DirectCast(Form("frmMain"), frmMain).CtrlCheckApp1
    End Function

    Public Shared Sub SayCheck()
        Dim f As frmMain = DirectCast(Form("frmMain"), frmMain)
        Say("OUT state=" & Page().Label3.Text & " online=" & Page().Button3.Enabled & " path=" & f.MainAppPath & " version=" & f.MainVersion)
    End Sub

    ''' <summary>
    ''' A current, an outdated and a missing product show their states, and the page hands the
    ''' install folder and version to frmMain for the database check.
    ''' </summary>
    Public Shared Sub TestApplicationCheckStates()
        ' With 1.0.0 installed the page reports the product as current; with 0.9.0 it reports that
        ' the product must be installed or updated, and online install stays enabled in both
        ' cases.
        Install("1.0.0")
        Dim Output As String = RunProgram("CALDATEC Config Assistant.exe", """" & StepFile & """", "UpdateTests.SayCheck")
        Check(Output.Contains("OUT state=Config Assistant is current online=True path=" & App & " version=1.0.0"), Output)
        Install("0.9.0")
        Output = RunProgram("CALDATEC Config Assistant.exe", """" & StepFile & """", "UpdateTests.SayCheck")
        Check(Output.Contains("OUT state=Config Assistant must be installed or updated online=True"), Output)
        ' Without an expected version the step of a missing product stays listed.
        Install("")
        ' Deleting the whole key also removes InstallLocation, so the expected output has an empty
        ' path and an empty version.
        Registry.LocalMachine.DeleteSubKeyTree(AssistantKey)
        Dim NoVersion As New DataSet
        NoVersion.ReadXml(StepFile)
        ' Char2 of row 1 is cleared, so the step has no expected version; the expected result is
        ' that online install is disabled.
        NoVersion.Tables(0).Rows(1)("Char2") = ""
        NoVersion.WriteXml(IO.Path.GetTempPath() & "steps_missing.xml", XmlWriteMode.WriteSchema)
        Output = RunProgram("CALDATEC Config Assistant.exe", """" & IO.Path.GetTempPath() & "steps_missing.xml""", "UpdateTests.SayCheck")
        Check(Output.Contains("OUT state=Config Assistant must be installed or updated online=False path= version="), Output)
    End Sub

    ''' <summary>Install from drive runs the chosen setup, waits for it and checks again.</summary>
    Public Shared Sub TestInstallFromDriveRunsSetup()
        Install("0.9.0")
        Dim Setup As String = IO.Path.GetTempPath() & "drive_setup.exe"
        IO.File.Copy(Stubs & "/updateserver/fileconnect/update.exe", Setup, True)
        ' A log left over from an earlier run is removed first, so that the existence check below
        ' only passes if the setup ran during this run.
        IO.File.Delete(Setup & ".log")
        Dim Output As String = RunProgram("CALDATEC Config Assistant.exe", """" & StepFile & """", "UpdateTests.InstallFromDrive", File:=Setup)
        Check(IO.File.Exists(Setup & ".log"), "setup ran: " & Output)
        Check(Output.Contains("OUT state="), Output)
    End Sub

    Public Shared Sub InstallFromDrive()
        Page().Button2.PerformClick()
        SayCheck()
    End Sub

    ''' <summary>
    ''' Install online: frmUpdater downloads FileContent.xml, UpdateInfo.ini and the listed files
    ''' from the update server, marks them on its window's thread, and starts ANT_Updater.exe, which
    ''' copies them into place. A file list that is no XML, as a server's error page, is reported.
    ''' </summary>
    Public Shared Sub TestOnlineUpdateDownloadsAndCopies()
        Install("1.0.0")
        ' This run gets 90 seconds instead of 60 because it includes the downloads.
        Dim Output As String = RunProgram("CALDATEC Config Assistant.exe", """" & StepFile & """", "UpdateTests.UpdateOnline", Seconds:=90)
        ' ANT_Updater can still be copying after the host has ended, so DisplayVersion is polled
        ' every 500 ms for up to 30 seconds until it reads 1.1.0.
        Dim Till As Date = Now.AddSeconds(30)
        Do While GetValue(Registry.LocalMachine, AssistantKey, "DisplayVersion") <> "1.1.0" And Now < Till
            Threading.Thread.Sleep(500)
        Loop
        ' Any updater process still running is ended so that it cannot outlive the test.
        EndProcesses("ANT_Updater.exe")
        ' Each downloaded file is listed as Text:StateImageIndex, and all three are expected to
        ' have index 0; the file named with "D$" is expected to land in the data folder under
        ' LIM12.
        Check(Output.Contains("OUT files=UpdateInfo.ini:0,readme.txt:0,D$lim.dat:0 closable=True"), Output)
        Check(IO.File.ReadAllText(App & "readme.txt").StartsWith("Readme of version 1.1.0"), "readme copied")
        Check(IO.File.Exists(DataRoot & "/LIM12/lim.dat"), "D$ file in the data folder")
        Check(GetValue(Registry.LocalMachine, AssistantKey, "DisplayVersion") = "1.1.0", "DisplayVersion")
        Check(Output.Contains("OUT closable on the window's thread=True"), Output)
        Dim ErrorPage As String = IO.Path.GetTempPath() & "error_server/"
        ' The second server returns plain text where the updater asks for FileContent.xml, so the
        ' update has to report the file list as an error.
        IO.Directory.CreateDirectory(ErrorPage & "fileconnect/LIM12")
        IO.File.WriteAllText(ErrorPage & "fileconnect/LIM12/FileContent.xml", "Internal Server Error")
        Dim Server As Process = Process.Start("python3", "-m http.server 18081 --bind 127.0.0.1 --directory """ & ErrorPage & """")
        SetValue(Registry.CurrentUser, "Software\CALDATEC\SetupAssistant", "UpdateUrl", "http://127.0.0.1:18081")
        ' The sleep gives the http.server a second to start listening before the assistant asks it
        ' for the file list.
        Threading.Thread.Sleep(1000)
        Output = RunProgram("CALDATEC Config Assistant.exe", """" & StepFile & """", "UpdateTests.UpdateFromErrorPage", Seconds:=30)
        Server.Kill()
        Check(Output.Contains("MSGBOX Closed with errors") And Output.Contains("OUT updater closed"), Output)
    End Sub

    Public Shared Sub UpdateFromErrorPage()
        Page().Button3.PerformClick()
        Say("OUT updater closed")
    End Sub

    Public Shared Sub UpdateOnline()
        ' The form is taken from My.Forms before Button3 opens it, so this handler is attached
        ' before ButtonClose becomes enabled. InvokeRequired being False shows that the change
        ' happened on the window's thread.
        Dim Updating As frmUpdater = AlsaRix.My.MyProject.Forms.frmUpdater
        AddHandler Updating.ButtonClose.EnabledChanged, Sub() Say("OUT closable on the window's thread=" & Not Updating.InvokeRequired)
        ' The check is handed to Later before the click, because the updater window only exists
        ' once Button3 has opened it.
        Later(Sub()
                  Dim Updater As frmUpdater = DirectCast(Form("frmUpdater"), frmUpdater)
                  ' An enabled ButtonClose marks the end of the downloads; it is polled every 200
                  ' ms for up to 40 seconds.
                  Dim Till As Date = Now.AddSeconds(40)
                  Do While Not Updater.ButtonClose.Enabled And Now < Till
                      Wait(200)
                  Loop
                  Dim Files As New List(Of String)
                  For Each Item As ListViewItem In Updater.ListView1.Items
                      Files.Add(Item.Text & ":" & Item.StateImageIndex)
                  Next
                  Say("OUT files=" & String.Join(",", Files) & " closable=" & Updater.ButtonClose.Enabled)
                  ' Closing the updater lets the click on Button3 return, so the script can end.
                  Updater.ButtonClose.PerformClick()
              End Sub)
        Page().Button3.PerformClick()
    End Sub

    ''' <summary>
    ''' PushDownload adds the url's file name to a folder target, and returns "" without leaving a
    ''' file when the server has no such file, when nothing answers, or after Cancel.
    ''' </summary>
    Public Shared Sub TestPushDownloadRules()
        Dim Folder As String = IO.Path.GetTempPath() & "push_test/"
        IO.Directory.CreateDirectory(Folder)
        Dim Down As New WebDownloader.frmDownload
        ' A target ending in "/" is treated as a folder, and the result is that folder plus
        ' "readme.txt".
        Check(Down.PushDownload(UpdateUrl & "/fileconnect/LIM12/readme.txt", Folder, 3, False) = Folder & "readme.txt", "folder target")
        Check(IO.File.Exists(Folder & "readme.txt"), "file downloaded")
        Check(Down.PushDownload(UpdateUrl & "/fileconnect/LIM12/missing.txt", Folder & "missing.txt", 2, False) = "", "missing file")
        Check(Not IO.File.Exists(Folder & "missing.txt"), "no partial file")
        ' Nothing is expected to answer on port 9 of the local host, so the download fails with
        ' "".
        Check(Down.PushDownload("http://127.0.0.1:9/readme.txt", Folder & "other.txt", 2, False) = "", "no server")
        ' DialogResult is set to Cancel before the call, and the download is then expected to
        ' return "" even though the file exists on the server.
        Down.DialogResult = DialogResult.Cancel
        Check(Down.PushDownload(UpdateUrl & "/fileconnect/LIM12/readme.txt", Folder & "again.txt", 3, False) = "", "cancelled")
        IO.Directory.Delete(Folder, True)
    End Sub

End Class
