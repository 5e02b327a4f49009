Imports WebDownloader
Imports BribeRel
Imports System.IO
Imports System.Diagnostics.Process
Imports System.Data
Imports System.ComponentModel
Imports System.Globalization

Public Class frmUpdater

    ''' <summary>
    ''' Starts PrepareUpdate on the worker thread Th1 with RegKey as its argument and returns at
    ''' once, so the wait cursor from the Try block is reset in Finally as soon as the thread
    ''' starts, not when the update ends.
    ''' </summary>
    Public Sub StartUpdate(ByVal RegKey As String)
        ToolStripStatusLabel1.Text = txStatus
        RegPath = "Software\Microsoft\Windows\CurrentVersion\Uninstall\"
        ' The worker thread reaches controls both through OnUI and directly, such as the embedded
        ' downloader and the diag message boxes; with this set to False, WinForms raises no error
        ' for the direct calls.
        Control.CheckForIllegalCrossThreadCalls = False
        Me.BringToFront()
        Try
            Me.Cursor = Cursors.WaitCursor
            Th1 = New System.Threading.Thread(AddressOf PrepareUpdate)
            Th1.Start(RegKey)
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' The install folder with a trailing separator, set by PrepareUpdate and used as the prefix of
    ''' every plain local file path in DoUpdate and GetDataPath.
    ''' </summary>
    Dim AppPath As String = ""
    Dim RegPath As String = ""
    Dim RsXml As DataSet
    ''' <summary>
    ''' frmUpdater_Load replaces this with the UpdateTemp folder before StartUpdate runs, so
    ''' downloads and the two info files land there.
    ''' </summary>
    Dim TmpPfad As String = IO.Path.GetTempPath()
    ''' <summary>
    ''' Name of the server folder under /fileconnect/, filled by GetDataPath from the Prefix of
    ''' LIMInfo.ini or from RegKey.
    ''' </summary>
    Dim xVersion As String = ""
    Dim DwnldPath As String = ""
    Dim Th1 As System.Threading.Thread
    Public RegKey As String = ""
    ''' <summary>
    ''' When True, PrepareUpdate and DownloadXml show each intermediate path or step in a
    ''' system-modal box.
    ''' </summary>
    Dim diag As Boolean = False
    Dim PreX As String = ""
    Public UpdateUrl As String = ""
    ''' <summary>
    ''' Runs on Th1 in a fixed order: install folder, data folder and xVersion, download URL, the
    ''' two info files, the optional AppData override, the file list, then DoUpdate. Each failure
    ''' shows txErr and closes the form through EscapeMe on the UI thread.
    ''' </summary>
    Private Sub PrepareUpdate(ByVal RegKey As String)
        If diag Then MsgBox(RegPath, MsgBoxStyle.SystemModal)
        If diag Then MsgBox(RegKey, MsgBoxStyle.SystemModal)
        AppPath = read_value(RegistryRoot.LocalMachine, RegPath & RegKey & "\InstallLocation") 'RegKey == Productcode like '{F59ED935-8F5D-4885-BB4A-D32525FC0500}      
        ' Without an InstallLocation, the folder of the file named by the Readme value is used,
        ' with a separator appended so that AppPath & name still forms a path; an empty or invalid
        ' value makes FileInfo throw and ends the update.
        If AppPath = "" Then
            Try
                Dim Fi As New FileInfo(read_value(RegistryRoot.LocalMachine, RegPath & RegKey & "\Readme"))
                AppPath = Fi.DirectoryName & "\"
            Catch ex As Exception
                OnUI(Me, Sub() MsgBox(txErr & ": " & ex.Message, MsgBoxStyle.SystemModal))
                OnUI(Me, AddressOf EscapeMe)
                Exit Sub
            End Try
        End If
        If diag Then MsgBox(AppPath, MsgBoxStyle.SystemModal)
        'get the data path if a datadirectory exits
        Dim DataPath As String = GetDataPath()
        'set key as version
        If xVersion = "" Then xVersion = PreX
        'Get the url from registry, could be set for testing
        UpdateUrl = read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\SetupAssistant\UpdateUrl")
        If UpdateUrl = "" Then UpdateUrl = "https://update.example"
        ' With xVersion "V1", DwnldPath is UpdateUrl & "/fileconnect/V1/", and DoUpdate appends
        ' each file name of FileContent.xml to it.
        DwnldPath = UpdateUrl & "/fileconnect/" & xVersion & "/"
        If diag Then MsgBox(DwnldPath, MsgBoxStyle.SystemModal)
        'download xml and updateinfo.ini
        If DownloadXml(DwnldPath) Then
            'check for update version
            Dim InfoFi As String = TmpPfad & "UpdateInfo.ini"
            If File.Exists(InfoFi) Then
                Dim Reader As ANT_INI.Files.IniReader = New ANT_INI.Files.IniReader(InfoFi)
                Reader.Section = "Version"
                Dim AppDataVersion As String = ""
                ' Without a data folder from LIMInfo.ini, the AppData value also replaces
                ' xVersion; DwnldPath was already built above.
                If DataPath = "" Then
                    xVersion = Reader.ReadString("AppData")
                    AppDataVersion = xVersion
                Else
                    AppDataVersion = Reader.ReadString("AppData")
                End If
                'Has a new AppData version?
                If AppDataVersion <> "" Then
                    DataPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\CALDATEC\" & AppDataVersion & "\"
                End If
            End If
            ' With neither a Prefix nor an AppData value, D$ files go into the install folder.
            If DataPath = "" Then
                DataPath = AppPath
            End If
            'load the xml file content
            Dim xmlFi As String = TmpPfad & "FileContent.xml"
            Try
                ' DoUpdate relies on the Filename, Size (in KB) and ChangeDate columns of the
                ' first table.
                RsXml.ReadXml(xmlFi)
                ' LoadListview adds one item per row in row order, so the counter in DoUpdate
                ' indexes the list item of its row.
                OnUI(Me, AddressOf LoadListview)
            Catch ex As Exception
                OnUI(Me, Sub() MsgBox(txErr & ": " & ex.Message, MsgBoxStyle.SystemModal))
                OnUI(Me, AddressOf EscapeMe)
                Exit Sub
            End Try
            DoUpdate(DataPath)
        Else
            ' DownloadXml also returns False without an exception when FileContent.xml is missing,
            ' in which case this text may be empty.
            Dim Description As String = Err.Description
            OnUI(Me, Sub() MsgBox(txErr & ": " & Description, MsgBoxStyle.SystemModal))
            OnUI(Me, AddressOf EscapeMe)
        End If
    End Sub
    Dim downloader As WebDownloader.frmDownload
    Dim Translate As transLang
    ''' <summary>
    ''' For each row it works out the local target, discards a stale cached download, downloads when
    ''' needed and sets the item's state icon: 0 downloaded, 1 failed, 2 already current. Only when
    ''' no row failed and nothing was cancelled does it start ANT_Updater.exe.
    ''' </summary>
    Private Sub DoUpdate(ByVal DataPath As String)
        Dim LastError As Boolean = False
        Dim Chk As Boolean = False
        Dim count As Integer = 0
        Dim force As Boolean = False
        Try
            OnUI(Me, Sub() ToolStripStatusLabel1.Text = txStatus2)
            For Each dr As DataRow In RsXml.Tables(0).Rows
                Chk = False
                Dim DwnldFi As String = DwnldPath & Replace(dr.Item("Filename"), "\", "/")
                Dim xFi As String = Replace(dr.Item("Filename"), "/", "\")
                Dim AppFi As String = AppPath & xFi
                Dim UpdateName As String = xFi
                ' "Bin\a.dll" has its last separator at index 3, and Mid starts at 3 + 2 = 5,
                ' giving "a.dll"; the cache file in TmpPfad uses only this last segment.
                If xFi.LastIndexOf("\") > -1 Then UpdateName = Mid(xFi, xFi.LastIndexOf("\") + 2)
                Dim UpdateFi As String = TmpPfad & UpdateName
                Dim Filename As String = dr.Item("Filename")
                ' The prefixes D$, X$ and DB$ choose the data folder, the common vendor folder or
                ' its Database folder, with the text after the prefix appended; these files are
                ' always downloaded, whatever their dates.
                If Mid(Filename, 1, 2) = "D$" Then
                    AppFi = DataPath & Mid(Replace(Filename, "/", "\"), 3)
                    force = True
                ElseIf Mid(Filename, 1, 2) = "X$" Then
                    Dim xDataPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\CALDATEC\"
                    AppFi = xDataPath & Mid(Replace(Filename, "/", "\"), 3)
                    force = True
                ElseIf Mid(Filename, 1, 3) = "DB$" Then
                    Dim xDBPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\CALDATEC\Database\"
                    AppFi = xDBPath & Mid(Replace(Filename, "/", "\"), 4)
                    force = True
                ElseIf Mid(Filename, Filename.Length - 1, 2) = ".$" Then
                    AppFi = Mid(AppFi, 1, AppFi.Length - 2)
                    Debug.Print(AppFi)
                    force = False
                Else
                    force = False
                End If
                ' A cached download is kept only when its size in KB is within 1 of Size and
                ' ChangeDate is at most 20 seconds later than its write time. Size 120 against a
                ' cache of 123 KB differs by 3, so the cache file is deleted and fetched again.
                If File.Exists(UpdateFi) Then
                    Dim FileI As New FileInfo(UpdateFi)
                    Dim InfoFilesize As Long = FileI.Length / 1024
                    Dim InfoTime As DateTime = FileI.LastWriteTime
                    Dim filesize As Long = dr.Item("Size")
                    Dim xTime As DateTime = dr.Item("ChangeDate")
                    Dim sZeit As TimeSpan = xTime - InfoTime
                    Dim xDiff As Long = Math.Abs(InfoFilesize - filesize)
                    If xDiff > 1 Or sZeit.TotalSeconds > 20 Then
                        File.Delete(UpdateFi)
                    End If
                End If

                If File.Exists(AppFi) Then
                    Dim fi As New FileInfo(AppFi)
                    ' An existing file is replaced only when ChangeDate is more than 10 minutes
                    ' newer than its write time, or when forced; a file only 5 minutes older is
                    ' marked current with icon 2.
                    If (Convert.ToDateTime(dr.Item("ChangeDate")) - fi.LastWriteTime).TotalMinutes > 10 Or force Then
                        If Not File.Exists(UpdateFi) Then
                            ' Given a folder, PushDownload appends the URL's file name and returns
                            ' "" after three failed attempts, so the check below treats that as an
                            ' error.
                            UpdateFi = downloader.PushDownload(DwnldFi, TmpPfad, 3, False)
                        End If
                        If Not File.Exists(UpdateFi) Then
                            LastError = True
                            OnUI(Me, Sub() ListView1.Items(count).StateImageIndex = 1)
                        Else
                            OnUI(Me, Sub() ListView1.Items(count).StateImageIndex = 0)
                            OnUI(Me, Sub() ListView1.Items(count).EnsureVisible())
                        End If
                    Else
                        OnUI(Me, Sub() ListView1.Items(count).StateImageIndex = 2)
                    End If
                Else
                    ' A missing local file is always downloaded.
                    If Not File.Exists(UpdateFi) Then
                        UpdateFi = downloader.PushDownload(DwnldFi, TmpPfad, 3, False)
                    End If
                    If Not File.Exists(UpdateFi) Then
                        LastError = True
                        OnUI(Me, Sub() ListView1.Items(count).StateImageIndex = 1)
                    Else
                        OnUI(Me, Sub() ListView1.Items(count).StateImageIndex = 0)
                        OnUI(Me, Sub() ListView1.Items(count).EnsureVisible())
                    End If
                End If
                OnUI(Me, Sub() ListView1.Refresh())
                ' Cancel on the embedded downloader stops the loop and counts as an error, so
                ' ANT_Updater.exe is not started.
                If downloader.DialogResult = DialogResult.Cancel Then
                    LastError = True
                    Exit For
                End If
                count += 1
            Next
        Catch ex As Exception
            LastError = True
            ' The list item at the current counter is marked failed.
            OnUI(Me, Sub() ListView1.Items(count).StateImageIndex = 1)
            OnUI(Me, Sub() MsgBox(ex.Message, MsgBoxStyle.SystemModal))
        Finally
            OnUI(Me, Sub() Me.Cursor = Cursors.Default)
        End Try
        'All files downloaded
        If Not LastError Then
            ' The downloaded files stay in TmpPfad; the program is started from the application
            ' folder with RegKey as its argument, and the runas verb with shell execute asks for
            ' elevation.
            Dim startInfo As New ProcessStartInfo
            startInfo.UseShellExecute = True
            startInfo.WorkingDirectory = Environment.CurrentDirectory
            ' Mono takes the folder of a started program from its path, which a backslash hides.
            startInfo.FileName = IO.Path.Combine(Application.StartupPath, "ANT_Updater.exe")
            startInfo.Arguments = RegKey
            startInfo.Verb = "runas"
            Try
                System.Diagnostics.Process.Start(startInfo)
            Catch ex As Exception
                OnUI(Me, Sub() MsgBox("StartCopy: " & ex.Message, MsgBoxStyle.SystemModal))
            End Try
            'macht die arbeit
            OnUI(Me, Sub() ToolStripStatusLabel1.Text = txFinish)
            OnUI(Me, Sub() ToolStripStatusLabel1.BackColor = Drawing.Color.Yellow)
        Else
            OnUI(Me, Sub() ToolStripStatusLabel1.Text = txCanceled)
            OnUI(Me, Sub() ToolStripStatusLabel1.BackColor = Drawing.Color.Yellow)
        End If
        OnUI(Me, Sub() ButtonClose.Enabled = True)
    End Sub

    Private Sub LoadListview()
        For Each dr As DataRow In RsXml.Tables(0).Rows
            Dim lvi As New ListViewItem
            lvi.Text = dr.Item("Filename")
            Dim filesize As Long = dr.Item("Size")
            ' Size is shown in KB with the current culture's group separators, so 12345 appears as
            ' "12,345 KB" under an English culture.
            lvi.SubItems.Add(String.Format(CultureInfo.CurrentCulture, "{0:N0} KB", filesize))
            ListView1.Items.Add(lvi)
        Next
    End Sub

    ''' <summary>
    ''' Besides the data folder it returns, it sets xVersion: the Prefix of the [Installation]
    ''' section of LIMInfo.ini, or RegKey when that file is absent. An empty Prefix or an exception
    ''' leaves the data folder "".
    ''' </summary>
    Private Function GetDataPath() As String
        Dim xPath As String
        Try
            If File.Exists(AppPath & "LIMInfo.ini") Then
                Dim Inifile As ANT_INI.Files.IniReader = New ANT_INI.Files.IniReader(AppPath & "\LIMInfo.ini")
                Inifile.Section = "Installation"
                xVersion = Inifile.ReadString("Prefix")
                If xVersion <> "" Then
                    xPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\CALDATEC\" & xVersion & "\"
                Else
                    xPath = ""
                End If
            Else
                xVersion = RegKey
                xPath = ""
            End If
        Catch ex As Exception
            OnUI(Me, Sub() MsgBox("GetDataPath: " & ex.Message, MsgBoxStyle.SystemModal))
            xPath = ""
        End Try
        Return xPath
    End Function

    ''' <summary>
    ''' Old copies are deleted first so that a failed download cannot leave an earlier run's file to
    ''' be read. The result depends only on FileContent.xml; UpdateInfo.ini is optional, and
    ''' PrepareUpdate checks for it.
    ''' </summary>
    Private Function DownloadXml(ByVal DPath As String) As Boolean
        Try
            Dim Fi As New FileInfo(TmpPfad & "FileContent.xml")
            If Fi.Exists Then Fi.Delete()
            Fi = New FileInfo(TmpPfad & "UpdateInfo.ini")
            If Fi.Exists Then Fi.Delete()
            If diag Then MsgBox("begin download xml", MsgBoxStyle.SystemModal)
            Dim Down As New WebDownloader.frmDownload
            Down.PushDownload(DPath & "FileContent.xml", TmpPfad & "FileContent.xml", 3, False)
            Down.PushDownload(DPath & "UpdateInfo.ini", TmpPfad & "UpdateInfo.ini", 3, False)
            System.Threading.Thread.Sleep(500)
            If File.Exists(TmpPfad & "FileContent.xml") Then
                Return True
            Else : Return False
            End If
        Catch ex As Exception
            OnUI(Me, Sub() MsgBox("DownloadXml: " & ex.Message, MsgBoxStyle.SystemModal))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reached through OnUI from the worker thread after an error, or from the Close button.
    ''' </summary>
    Private Sub EscapeMe()
        Me.Close()
        MyBase.Dispose()
    End Sub

    Private Sub frmUpdater_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Translate = New transLang
        ' A folder that cannot be created ends the whole process with End, before any update
        ' starts.
        TmpPfad = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\CALDATEC\UpdateTemp\"
        Try
            If Not Directory.Exists(TmpPfad) Then
                Directory.CreateDirectory(TmpPfad)
            End If
        Catch ex As Exception
            MsgBox("CreateDirectory: " & Err.Description, MsgBoxStyle.SystemModal)
            Me.Close()
            End
        End Try
        RsXml = New DataSet("RsXml")
        'ProgramData language settings
        Dim FolderUser As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\CALDATEC\SetupAssistant"
        ' Only a stored language number above 2 replaces the default 4; values 0 to 2, or text
        ' that is not a number, keep 4.
        Dim Lng As Int16 = 4    'english
        Try
            Dim xLang As String = read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\Translations\Language")
            If xLang <> "" Then
                Dim LngSel As Int16 = Convert.ToInt16(xLang)
                If LngSel > 2 Then Lng = LngSel
            End If
        Catch ex As Exception

        End Try
        Translate.Init(Lng, Me, FolderUser & "\lngMain.xml")
        RegPath = "Software\Microsoft\Windows\CurrentVersion\Uninstall\"
        Control.CheckForIllegalCrossThreadCalls = False
        ' When the caller did not set RegKey, a fixed product code is used.
        If RegKey = "" Then
            RegKey = "{F59ED935-8F5D-4885-BB4A-D32525FC0500}"
        End If
        ' The download form is embedded as a borderless child that fills PanelDownload, and its
        ' own download button is hidden. DoUpdate uses it for every file, so its Cancel button
        ' stops the whole update.
        downloader = New WebDownloader.frmDownload
        downloader.TopLevel = False
        downloader.cmdDownload.Visible = False
        PanelDownload.Controls.Add(downloader)
        downloader.FormBorderStyle = FormBorderStyle.None
        downloader.Width = PanelDownload.Width
        downloader.Height = PanelDownload.Height
        downloader.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Bottom Or AnchorStyles.Right
        Translate.Init(Lng, downloader, FolderUser & "\lngMain.xml")
        downloader.isTranslated = True
        downloader.Show()
        ' StartUpdate is called last, after TmpPfad, RsXml and the downloader exist, because the
        ' worker thread uses all three.
        StartUpdate(RegKey)
    End Sub

    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        EscapeMe()
    End Sub
    Dim txStatus As String = "Download Infofile"
    Dim txStatus2 As String = "Download files"
    Dim txFinish As String = "Update complete"
    Dim txErr As String = "Closed with errors"
    Dim txProtected As String = "File ist write-protected. Before you forward with OK, please close all programs which should be updated"
    Dim txCanceled As String = "Canceled"
End Class
