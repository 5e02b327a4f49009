Imports BribeRel.transLang
Imports BribeRel.CommonFunctions
Imports System.Threading
Imports Microsoft.VisualBasic.FileIO
Imports System.IO
Imports ANT_Updater.ANT_INI.Files
Imports System.Security.Permissions
Imports System.Security.AccessControl

Public Class frmCopy

    ''' <summary>
    ''' Set up in the Load handler with the language column, this form and the language XML file,
    ''' and not used anywhere else in this class.
    ''' </summary>
    Dim Translate As transLang
    ''' <summary>
    ''' Filled from FileContent.xml in the staging folder. Every pass in DoUpdate walks its first
    ''' table, one row per file, using the Filename, Size and ChangeDate columns.
    ''' </summary>
    Dim RsXml As DataSet
    ''' <summary>
    ''' Name of the product's key under the Uninstall registry branch. It is public so a caller can
    ''' set it before Load; otherwise the first command-line argument supplies it.
    ''' </summary>
    Public RegKey As String = ""
    Dim RegPath As String = ""
    ''' <summary>
    ''' Worker thread that runs PrepareUpdate and then DoUpdate while the form stays open. UI
    ''' changes from that thread go through OnUI.
    ''' </summary>
    Dim Th1 As Thread
    ''' <summary>
    ''' Install folder, read in PrepareUpdate. Relative manifest file names are appended to it
    ''' directly, so it has to end with a separator.
    ''' </summary>
    Dim AppPath As String = ""
    ''' <summary>
    ''' Set by GetDataPath to the INI prefix or to RegKey. PrepareUpdate replaces it with the
    ''' AppData value only when no data path was found.
    ''' </summary>
    Dim xVersion As String = ""
    ''' <summary>
    ''' Staging folder that holds the downloaded files, FileContent.xml and UpdateInfo.ini.
    ''' </summary>
    Dim TmpPfad As String = ""
    Dim UpdateUrl As String = ""
    Dim DwnldPath As String = ""
    ''' <summary>
    ''' Message texts shown to the user, in their default English form.
    ''' </summary>
    Dim txFinish As String = "Update complete"
    Dim txErr As String = "Closed with errors"
    Dim txProtected As String = "File ist write-protected. Before you forward with OK, please close all programs which should be updated"
    Dim txFileSize As String = "Filesize was different, file deleted. Please start Liveupdate again"
    Dim txAdminReq As String = "Application needs Admin-Permits. Please login as Administrator and start Liveupate again"
    Dim txDifferent As String = "At least one file is different. Exiting"

    Private Sub frmCopy_Load(sender As Object, e As EventArgs) _
    Handles MyBase.Load

        TmpPfad = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\CALDATEC\UpdateTemp\"
        Try
            If Not Directory.Exists(TmpPfad) Then Directory.CreateDirectory(TmpPfad)
        Catch ex As Exception
            ' Without a staging folder nothing can be updated, so End stops the process right
            ' after the message.
            MsgBox(Err.Description, MsgBoxStyle.SystemModal)
            Me.Close()
            End

        End Try

        ' A RegKey set by the caller wins over the command line. With neither, there is no product
        ' to update and the updater exits.
        If Environment.GetCommandLineArgs().Length > 1 And RegKey = "" Then
            RegKey = Environment.GetCommandLineArgs()(1)
        ElseIf RegKey = "" Then
            ExitMe()
        End If
        Translate = New transLang
        RsXml = New DataSet("RsXml")
        Dim setupPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\CALDATEC\SetupAssistant"
        Dim Lng As Int16 = 4 'this sets the defaultlanguage! a column of the language file; 0 to 2 are ID, Module and Component
        ' A stored language only replaces the default when it is greater than 2, because columns 0
        ' to 2 are not languages. For example, "7" selects column 7 and "1" keeps 4. An unreadable
        ' or non-numeric value is ignored.
        Try
            Dim RegLng As String = basRegistry.read_value(basRegistry.RegistryRoot.CurrentUser, "Software\CALDATEC\Translations\Language")
            If RegLng <> "" Then
                Dim TryLng As Integer = Convert.ToInt16(RegLng)
                If TryLng > 2 Then Lng = TryLng
            End If
        Catch ex As Exception

        End Try

        Translate.Init(Lng, Me, setupPath & "\lngMain.xml")

        RegPath = "Software\Microsoft\Windows\CurrentVersion\Uninstall\"
        CheckForIllegalCrossThreadCalls = False
        ' On OS major version 6 or higher, the updater refuses to continue unless the process
        ' holds the Administrator role.
        If IsVistaOrHigher Then
            If Not IsAdmin Then
                MsgBox(txAdminReq, MsgBoxStyle.SystemModal)
                End
            End If
        End If

        StartUpdate(RegKey)

    End Sub

    ''' <summary>
    ''' Major version 6 and above counts, so Windows 7 (6.1) passes.
    ''' </summary>
    Private Function IsVistaOrHigher() As Boolean

        Return System.Environment.OSVersion.Version.Major >= 6

    End Function

    ''' <summary>
    ''' True when the current Windows identity is in the built-in Administrators role; a
    ''' UAC-filtered token reports False.
    ''' </summary>
    Private Function IsAdmin() As Boolean

        Dim identity As System.Security.Principal.WindowsIdentity = _
            System.Security.Principal.WindowsIdentity.GetCurrent

        Dim principal As System.Security.Principal.WindowsPrincipal = _
            New System.Security.Principal.WindowsPrincipal(identity)

        Return _
            principal.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator)

    End Function
    ''' <summary>
    ''' Hands RegKey to the worker thread as its start argument. It repeats the registry path and
    ''' cross-thread setting so it also works when called outside Load.
    ''' </summary>
    Sub StartUpdate(ByVal RegKey As String)
        RegPath = "Software\Microsoft\Windows\CurrentVersion\Uninstall\"
        CheckForIllegalCrossThreadCalls = False
        Me.BringToFront()
        Me.Cursor = Cursors.WaitCursor
        Th1 = New Thread(AddressOf PrepareUpdate)
        Th1.Start(RegKey)
    End Sub
    ''' <summary>
    ''' Runs on the worker thread: finds the install folder, chooses the data folder, loads the
    ''' manifest, then calls DoUpdate.
    ''' </summary>
    Private Sub PrepareUpdate(ByVal RegKey As String)
        ' InstallLocation is preferred. If it is empty, the folder of the Readme entry's path is
        ' used instead, and an invalid path ends the process.
        AppPath = basRegistry.read_value(basRegistry.RegistryRoot.LocalMachine, RegPath & RegKey & "\InstallLocation")
        If AppPath = "" Then
            Try
                Dim FiSys As New FileInfo(basRegistry.read_value(basRegistry.RegistryRoot.LocalMachine, RegPath & RegKey & "\Readme"))
                AppPath = FiSys.DirectoryName & "\"
            Catch ex As Exception
                ExitMe()
            End Try
        End If

        ' The data folder is chosen in order: the LIMInfo.ini prefix, then a non-empty AppData
        ' version from the staged UpdateInfo.ini (which overrides the prefix), and finally AppPath
        ' itself.
        Dim DataPath As String = GetDataPath()
        Dim xIniPath As String = TmpPfad & "UpdateInfo.ini"
        If File.Exists(xIniPath) Then
            Dim IniF As New IniReader(xIniPath)
            IniF.Section = "Version"
            Dim AppDataVersion As String = ""
            ' xVersion is only replaced when GetDataPath found no prefix.
            If DataPath = "" Then
                xVersion = IniF.ReadString("AppData")
                AppDataVersion = xVersion
            Else
                AppDataVersion = IniF.ReadString("AppData")
            End If

            If AppDataVersion <> "" Then DataPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\CALDATEC\" & AppDataVersion & "\"
        End If

        If DataPath = "" Then DataPath = AppPath

        Dim xPath As String = TmpPfad & "FileContent.xml"
        Try
            ' Every later step iterates this table, so a missing or unreadable manifest ends the
            ' process.
            RsXml.ReadXml(xPath)
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.SystemModal)
            ExitMe()
        End Try
        DoUpdate(DataPath)

    End Sub
    ''' <summary>
    ''' Walks the manifest in four passes: check the staged files, stop running executables, copy
    ''' each file to its target, then on success set DisplayVersion and delete the staged copies.
    ''' The process always ends here.
    ''' </summary>
    Private Sub DoUpdate(ByVal DataPath As String)
        Dim hasError As Boolean = False
        Dim cntStep As Integer = 0
        Dim AddPharma As Boolean = False
        Dim maxStep As Integer = RsXml.Tables(0).Rows.Count
        OnUI(Me, Sub() ProgressBar1.Maximum = maxStep)
        OnUI(Me, Sub() ProgressBar1.Step = 1)
        OnUI(Me, Sub() ProgressBar1.Value = 0)
        Try
            For Each aRow As DataRow In RsXml.Tables(0).Rows()
                ' Pass 1: a staged file fails if it differs by more than 1 KB or is more than 20
                ' seconds older than ChangeDate. A newer file passes, and a missing one is skipped
                ' in this pass.
                Dim ItmTmp As String = TmpPfad & Replace(aRow.Item("Filename"), "/", "\")
                If File.Exists(ItmTmp) Then
                    Dim fInfo As New FileInfo(ItmTmp)
                    ' The Double quotient is rounded into Long, so 10,700 bytes gives 10.45 and
                    ' then 10 KB.
                    Dim AktSize As Long = fInfo.Length / 1024
                    Dim lTime As Date = fInfo.LastWriteTime
                    Dim SOLL_Size As Long = aRow.Item("Size")
                    Dim Soll_Date As Date = aRow.Item("ChangeDate")
                    ' The result is positive when the staged file is older. For example, an
                    ' expected time of 12:00:30 against a file time of 12:00:00 gives 30 seconds,
                    ' which fails.
                    Dim TimeDiff = Soll_Date - lTime
                    Dim DiffSize As Long = Math.Abs(AktSize - SOLL_Size)
                    If DiffSize > 1 Or TimeDiff.TotalSeconds > 20 Then
                        MsgBox(txDifferent & " - " & ItmTmp, MsgBoxStyle.SystemModal)
                        ExitMe()

                    End If

                End If

            Next
        Catch ex As Exception
            MsgBox("A: " & Err.Description, MsgBoxStyle.SystemModal)
            ExitMe()
        End Try

        'Start: close any program
        Try
            ' Pass 2: for each existing target .exe inside AppPath, except the updater itself,
            ' processes with the same base name are killed and given up to 4 seconds each to exit.
            ' Errors here are only reported.
            For Each aRow As DataRow In RsXml.Tables(0).Rows()
                Dim ItmTmp As String = Replace(aRow.Item("Filename"), "/", "\")
                Dim TargetFile As String = AppPath & ItmTmp
                If File.Exists(TargetFile) And ItmTmp <> "ANT_Updater.exe" Then
                    Dim fiTarget As New FileInfo(TargetFile)
                    Try
                        If fiTarget.Extension = ".exe" AndAlso IsInsideFolder(AppPath, TargetFile) Then
                            ' IndexOf is zero-based and serves as the Mid length, so Client.exe
                            ' gives Client.
                            Dim pros() As System.Diagnostics.Process = System.Diagnostics.Process.GetProcessesByName(Mid(fiTarget.Name, 1, fiTarget.Name.IndexOf(fiTarget.Extension)))
                            If pros.Length > 0 Then
                                For i As Integer = 0 To pros.Length - 1
                                    pros(i).Kill()
                                    pros(i).WaitForExit(4000)
                                Next
                            End If

                        End If
                    Catch ex As Exception
                        MsgBox("B1: " & Err.Description, MsgBoxStyle.SystemModal)

                    End Try
                End If

            Next
        Catch ex As Exception
            MsgBox("B2: " & Err.Description, MsgBoxStyle.SystemModal)

        End Try

        'End: close any program
        Try

            ' Pass 3: the staged copy is looked up by bare file name in the root of TmpPfad, while
            ' the target keeps its relative subfolder.
            For Each aRow As DataRow In RsXml.Tables(0).Rows()
                Dim ItmTmp As String = Replace(aRow.Item("Filename"), "/", "\")
                Dim TargetFile As String = AppPath & ItmTmp
                Dim FileOri As String = ItmTmp
                ' LastIndexOf is zero-based and Mid one-based, hence +2. For sub\a.dll the index
                ' is 3, and Mid from position 5 gives a.dll.
                If ItmTmp.LastIndexOf("\") > -1 Then FileOri = Mid(ItmTmp, ItmTmp.LastIndexOf("\") + 2)
                Dim FileNew As String = TmpPfad & FileOri
                Dim Filename As String = aRow.Item("Filename")
                Dim TargetFolder As String = AppPath
                ' The D$ prefix targets the data folder and X$ a fixed folder under common
                ' application data. Both drop the two prefix characters. A name ending in .$ loses
                ' those two characters only on the target, e.g. a.dll.$ becomes a.dll, while the
                ' staged name keeps them.
                If Mid(Filename, 1, 2) = "D$" Then
                    TargetFile = DataPath & Mid(Replace(Filename, "/", "\"), 3)
                    TargetFolder = DataPath
                    AddPharma = True
                ElseIf Mid(Filename, 1, 2) = "X$" Then
                    Dim DefaultPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\CALDATEC\"
                    TargetFile = DefaultPath & Mid(Replace(Filename, "/", "\"), 3)
                    TargetFolder = DefaultPath
                    AddPharma = True
                ElseIf Mid(Filename, Filename.Length - 1, 2) = ".$" Then
                    TargetFile = Mid(TargetFile, 1, TargetFile.Length - 2)
                    AddPharma = False
                Else
                    AddPharma = False
                End If
                ' A target that resolves outside its base folder, for example through ..\
                ' segments, is skipped. The run is marked as failed, but the progress bar still
                ' advances.
                If Not IsInsideFolder(TargetFolder, TargetFile) Then
                    hasError = True
                    cntStep = cntStep + 1
                    OnUI(Me, Sub() ProgressBar1.Value = cntStep)
                    Continue For
                End If
                Dim FiSys As New FileInfo(TargetFile)
                Dim FolTmp As New DirectoryInfo(FiSys.DirectoryName)
                ' Missing target subfolders are created before the copy.
                If Not FolTmp.Exists Then FolTmp.Create()
                ' An existing target is only removed when a staged copy exists. If the delete
                ' fails, the user is asked to close programs and one retry follows.
                If File.Exists(TargetFile) And File.Exists(FileNew) Then
                    Dim fInfoA As New FileInfo(TargetFile)
                    Dim attribute As FileAttribute = File.GetAttributes(fInfoA.FullName)
                    If (attribute And FileAttribute.ReadOnly) = FileAttribute.ReadOnly Then
                        ' Subtracting the flag clears only that bit, since the test above showed
                        ' it was set.
                        File.SetAttributes(fInfoA.FullName, attribute - FileAttribute.ReadOnly)
                    End If
                    Dim fInfoB As New FileInfo(fInfoA.FullName)
                    If fInfoB.IsReadOnly Then
                        MsgBox(txProtected, MsgBoxStyle.SystemModal)
                    End If
                    Try
                        File.Delete(TargetFile)
                    Catch ex As Exception
                        MsgBox(txProtected, MsgBoxStyle.SystemModal)
                        Try
                            File.Delete(TargetFile)
                        Catch ex2 As Exception
                            MsgBox(Err.Description, MsgBoxStyle.SystemModal)
                        End Try

                    End Try

                End If
                If File.Exists(FileNew) Then
                    Try
                        ' Copy does not overwrite, so a target that could not be deleted makes
                        ' this throw, and the Catch records the error.
                        File.Copy(FileNew, TargetFile)
                        Dim fOne As New FileInfo(TargetFile)
                        Dim fTwo As New FileInfo(FileNew)
                        ' After a pause the sizes are compared. A gap of more than 2 bytes
                        ' triggers one delete and recopy, and a second mismatch ends the process.
                        Thread.Sleep(200)
                        Dim Diff1 = Math.Abs(fTwo.Length - fOne.Length)
                        If Diff1 > 2 Then
                            File.Delete(TargetFile)
                            Thread.Sleep(300)
                            File.Copy(FileNew, TargetFile)
                            Thread.Sleep(100)
                            Dim fOne2 As New FileInfo(TargetFile)
                            Dim fTwo2 As New FileInfo(FileNew)
                            Dim Diff2 = Math.Abs(fTwo2.Length - fOne2.Length)
                            If Diff2 > 2 Then
                                MsgBox(txFileSize, MsgBoxStyle.SystemModal)
                                ExitMe()
                            End If

                        End If
                    Catch ex As Exception
                        hasError = True
                        MsgBox("C: " & Err.Description, MsgBoxStyle.SystemModal)
                    End Try
                End If
                cntStep = cntStep + 1
                OnUI(Me, Sub() ProgressBar1.Value = cntStep)
            Next
            OnUI(Me, Sub() Me.Cursor = Cursors.Default)
        Catch ex As Exception
            hasError = True
            OnUI(Me, Sub() Me.Cursor = Cursors.Default)
            MsgBox("D: " & Err.Description, MsgBoxStyle.SystemModal)
        End Try
        Thread.Sleep(300)
        ' DisplayVersion in the Uninstall key changes only when no step set hasError. Its value is
        ' NewVersion from UpdateInfo.ini in AppPath, held in a local that hides the field.
        If hasError = False Then
            Try

                Dim iniPath As String = AppPath & "UpdateInfo.ini"
                If File.Exists(iniPath) Then
                    Dim IniF As New IniReader(iniPath)
                    IniF.Section = "Version"
                    Dim xVersion As String = IniF.ReadString("NewVersion")
                    basRegistry.set_Key_Value(basRegistry.RegistryRoot.LocalMachine, RegPath & RegKey & "\DisplayVersion", xVersion)
                End If

            Catch ex As Exception

                MsgBox("E: " & Err.Description, MsgBoxStyle.SystemModal)

            End Try

            'save: delete files in temp
            Try
                ' Staged files are removed only after a successful run, and only inside TmpPfad.
                For Each aRow As DataRow In RsXml.Tables(0).Rows()
                    Dim FileTMP As String = TmpPfad & Replace(aRow.Item("Filename"), "/", "\")
                    If IsInsideFolder(TmpPfad, FileTMP) AndAlso File.Exists(FileTMP) Then File.Delete(FileTMP)
                Next
            Catch ex As Exception

            End Try
            MsgBox(txFinish, MsgBoxStyle.SystemModal, "Update")
        Else
            MsgBox(txErr, MsgBoxStyle.SystemModal, "Update")
        End If

        ' Close runs on the UI thread, then End terminates the whole process, worker thread
        ' included.
        OnUI(Me, AddressOf Me.Close)
        End

    End Sub

    ''' <summary>
    ''' Builds the data folder from the Prefix in AppPath's LIMInfo.ini. Without that file, xVersion
    ''' falls back to RegKey and an empty path is returned, leaving the choice to PrepareUpdate.
    ''' </summary>
    Private Function GetDataPath() As String
        Dim DataPath As String
        Try

            If File.Exists(AppPath & "LIMInfo.ini") Then
                Dim INI As New IniReader(AppPath & "\LIMInfo.ini")
                INI.Section = "Installation"
                xVersion = INI.ReadString("Prefix")
                If xVersion <> "" Then
                    DataPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\CALDATEC\" & xVersion & "\"
                Else
                    DataPath = ""
                End If

            Else
                xVersion = RegKey
                DataPath = ""
            End If

        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.SystemModal)
            DataPath = ""
        End Try
        Return DataPath
    End Function


    ''' <summary>
    ''' Compares full paths as a case-insensitive prefix. The added trailing separator stops C:\App
    ''' from matching C:\App2\x, and an empty base means the current directory.
    ''' </summary>
    Private Function IsInsideFolder(ByVal BasePath As String, ByVal FilePath As String) As Boolean
        Dim fullBase As String = If(BasePath = "", Directory.GetCurrentDirectory(), Path.GetFullPath(BasePath))
        If Not fullBase.EndsWith(Path.DirectorySeparatorChar.ToString()) Then fullBase &= Path.DirectorySeparatorChar
        Return Path.GetFullPath(FilePath).StartsWith(fullBase, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Used at every fatal step. End stops the process immediately, so nothing after an ExitMe call
    ''' runs.
    ''' </summary>
    Private Sub ExitMe()
        MsgBox("ExitMe: " & txErr, MsgBoxStyle.SystemModal, "Update")
        OnUI(Me, AddressOf Me.Close)
        End
    End Sub

End Class
