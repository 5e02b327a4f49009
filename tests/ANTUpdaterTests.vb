Imports Microsoft.Win32
Imports ANT_Updater.ANT_INI.Files

Public Class ANTUpdaterTests

    Shared ReadOnly App As String = IO.Path.GetTempPath() & "antupdater_app/"
    Shared ReadOnly Temp As String = DataRoot & "/UpdateTemp/"

    ''' <summary>
    ''' The install folder (with LIMInfo.ini, Prefix LIM12) and the downloaded files of Names in
    ''' UpdateTemp, listed in FileContent.xml as frmUpdater leaves them.
    ''' </summary>
    Shared Sub Prepare(ByVal ParamArray Names() As String)
        If IO.Directory.Exists(App) Then IO.Directory.Delete(App, True)
        IO.Directory.CreateDirectory(App)
        IO.Directory.CreateDirectory(Temp)
        IO.File.WriteAllText(App & "LIMInfo.ini", "[Installation]" & vbLf & "Prefix=LIM12" & vbLf)
        SetValue(Registry.LocalMachine, AssistantKey, "InstallLocation", App)
        Dim Content As String = "<FileContent>"
        For Each Name As String In Names
            Content &= "<File><Filename>" & Name & "</Filename><Size>0</Size><ChangeDate>2020-01-01 00:00:00</ChangeDate></File>"
            IO.File.WriteAllText(Temp & IO.Path.GetFileName(Name.Replace("\", "/")), "new " & Name)
        Next
        IO.File.WriteAllText(Temp & "FileContent.xml", Content & "</FileContent>")
        IO.File.WriteAllText(Temp & "UpdateInfo.ini", "[Version]" & vbLf & "NewVersion=2.0.0" & vbLf)
    End Sub

    ''' <summary>
    ''' Plain, D$ (data folder of the Prefix), X$ (CALDATEC) and .$ (name without it) files go into
    ''' place, DisplayVersion comes from the copied UpdateInfo.ini and the temp files are deleted.
    ''' </summary>
    Public Shared Sub TestCopiesUpdateIntoPlace()
        Prepare("UpdateInfo.ini", "readme.txt", "D$lim.dat", "X$shared.txt", "tool.cfg.$")
        Dim Output As String = RunProgram("ANT_Updater.exe", """{F59ED935-8F5D-4885-BB4A-D32525FC0500}""")
        Check(Output.Contains("MSGBOX Update complete"), Output)
        Check(IO.File.ReadAllText(App & "readme.txt") = "new readme.txt", "plain file")
        Check(IO.File.Exists(DataRoot & "/LIM12/lim.dat"), "D$ file in the data folder")
        Check(IO.File.Exists(DataRoot & "/shared.txt"), "X$ file in CALDATEC")
        Check(IO.File.Exists(App & "tool.cfg"), ".$ dropped")
        Check(GetValue(Registry.LocalMachine, AssistantKey, "DisplayVersion") = "2.0.0", "DisplayVersion")
        Check(Not IO.File.Exists(Temp & "readme.txt"), "temp file deleted")
    End Sub

    ''' <summary>
    ''' A file that would land outside its base folder is skipped and the update ends with errors,
    ''' without a new DisplayVersion.
    ''' </summary>
    Public Shared Sub TestFileOutsideItsFolderIsRefused()
        Prepare("UpdateInfo.ini", "..\escaped.txt")
        Dim Output As String = RunProgram("ANT_Updater.exe", """{F59ED935-8F5D-4885-BB4A-D32525FC0500}""")
        Check(Output.Contains("MSGBOX Closed with errors"), Output)
        Check(Not IO.File.Exists(IO.Path.GetTempPath() & "escaped.txt"), "nothing written outside")
        Check(GetValue(Registry.LocalMachine, AssistantKey, "DisplayVersion") = "", "no new version")
    End Sub

    Public Shared Sub TestWithoutKeyExitsWithMessage()
        Dim Output As String = RunProgram("ANT_Updater.exe", "")
        Check(Output.Contains("MSGBOX ExitMe: Closed with errors"), Output)
    End Sub

    ''' <summary>
    ''' Section and key names compare without case, comments and other sections are passed over,
    ''' and what is missing reads as "".
    ''' </summary>
    Public Shared Sub TestIniReaderRules()
        Dim Path As String = IO.Path.GetTempFileName()
        IO.File.WriteAllText(Path, "[Other]" & vbLf & "Prefix=No" & vbLf & "[Installation]" & vbLf & ";Prefix=Comment" & vbLf & " prefix = LIM12 " & vbLf)
        Dim Ini As New IniReader(Path)
        Ini.Section = "INSTALLATION"
        Check(Ini.ReadString("Prefix") = "LIM12", "key of the section")
        Check(Ini.ReadString("dbVersion") = "", "missing key")
        Ini.Section = "Version"
        Check(Ini.ReadString("Prefix") = "", "missing section")
        IO.File.Delete(Path)
    End Sub

End Class
