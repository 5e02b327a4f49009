''' <summary>
''' Runs a step-by-step setup wizard driven by an XML step file that is loaded into the DataSet
''' RsXml. Row 0 of its single table holds settings: Int0 (column 15) is the language, Int1 (column
''' 16) is an edit lock, and Char1 (column 6) is an uninstall key name. Each later row is a step.
''' ListRefresh shows the steps in ListView1 and stores each item's row index in its Tag. Selecting
''' an item leads through ActivateListItem to ListView1_ItemActivate, which uses the row's Control
''' column to choose the user control that is shown. Forward and Backward move the selection and the
''' progress bar. A password-guarded edit mode shows toolbars to create, open, save, add and remove
''' steps, sharing RsXml, xmlPath and EditMode.
''' </summary>
Public Class frmMain

    ''' <summary>
    ''' Holds one table, whose row 0 is the settings row and whose rows 1 and up are wizard steps;
    ''' list item Tags index into these rows.
    ''' </summary>
    Public RsXml As New DataSet("RsXml")
    ''' <summary>
    ''' An empty value means no step file is loaded, so saving asks for a path first.
    ''' </summary>
    Public xmlPath As String = ""
    Private dataPath As String = ""
    ''' <summary>
    ''' Set only by Login; while true, ListRefresh keeps the form open even with one step or none.
    ''' </summary>
    Private EditMode As Boolean = False
    Dim txPassword As String = "Enter Password"
    Dim txPwTitle As String = "Login editmode"
    Dim txNewxmlTitle As String = "Read or Create new xml-File"
    Dim txAllFiles As String = "All files"
    Dim txXmlFiles As String = "Xml files"
    Dim txDescription As String = "Description"
    Dim txFileNotFound As String = "File with settings not found"
    Dim txNo As String = "No"
    Dim txNotSaved As String = "File not saved"
    Dim txNewName As String = "New Name"
    Dim txEditDescr As String = "Edit Description"
    Dim txError As String = "Error"
    Dim txSaved As String = "File saved"
    Dim txFinish As String = "Configuration completed"
    Dim txNotValid As String = "There was no valid software found for update"
    Dim txNotInstalled As String = "The software or update has not been installed yet, please click on Online-Installation"
    Public txExit As String = "Exit"
    Public MainAppPath As String = ""
    Public MainVersion As String = ""
    Public DbType As String = ""
    Dim txButton1 As String = ""
    Public InstallSource As String = ""
    ''' <summary>
    ''' Button1_Click overwrites this with the button's current caption, so Button2 restores
    ''' whatever text the button shows after translation.
    ''' </summary>
    Dim txForward As String = "> Forward"
    Dim txBackward As String = "Backward <"
    Dim Translate As BribeRel.transLang

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Translate = New BribeRel.transLang
        ' Counts how far loading got, from 1 to 4, so the error message in the Catch shows which
        ' stage failed.
        Dim i As Integer = 1
        Try
            CtrlDefault1.Visible = False
            CtrlCheckApp1.Visible = False
            CtrlSQL1.Visible = False
            CtrlDbConfig1.Visible = False
            Button1.Text = txForward
            i += 1
            StatusStrip1.BackColor = Color.FromArgb(100, StatusStrip1.BackColor)
            Label1.BackColor = Color.FromArgb(100, Label1.BackColor)
            ToolStripStatusLabel1.BackColor = Color.FromArgb(0, ToolStripStatusLabel1.BackColor)
            ' Mono makes a StatusStrip with an empty label 5 px high, and the progress bar then covers the wizard buttons.
            StatusStrip1.MinimumSize = New Size(0, 22)
            ToolStrip0.Visible = False
            ToolStrip1.Visible = False
            ' Mono never maps a toolbar panel that was empty when the form showed, so it is hidden until Login.
            ToolStripContainer1.TopToolStripPanelVisible = False
            i += 1
            ' The common application data folder holds the default step files and the language
            ' files, so it is created if it is missing.
            dataPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\CALDATEC\SetupAssistant" : Dim dir As New IO.DirectoryInfo(dataPath) : If dir.Exists Then Else dir.Create()
            i += 1
            ' A first argument other than "/t" names the step file. For example, "steps.xml /auto
            ' 3" loads steps.xml and also selects list entry 3.
            If Environment.GetCommandLineArgs.Length > 1 Then
                If Environment.GetCommandLineArgs(1) <> "/t" Then
                    xmlPath = Environment.GetCommandLineArgs(1)
                    If IO.File.Exists(xmlPath) Then
                        If Environment.GetCommandLineArgs.Length > 2 Then
                            If Environment.GetCommandLineArgs(2) = "/auto" Then
                                If Environment.GetCommandLineArgs.Length > 3 Then
                                    If Environment.GetCommandLineArgs(3) <> "" Then
                                        ' The fourth argument is converted to the Integer
                                        ' parameter; a non-numeric value throws, and the Catch
                                        ' below reports it.
                                        StartApp(True, Environment.GetCommandLineArgs(3))
                                    End If
                                End If
                            Else
                                StartApp()
                            End If
                        Else
                            StartApp()
                        End If
                    Else
                        MsgBox(txFileNotFound, MsgBoxStyle.Critical)
                        End
                    End If
                    ' Leaves here so that the default files below are not tried once a
                    ' command-line file was handled.
                    Exit Sub
                End If
            End If
            ' default.xml takes precedence over MBA9Setup.xml; with neither, the form stays empty
            ' and asks for the edit login.
            If IO.File.Exists(dataPath & "\default.xml") Then
                xmlPath = dataPath & "\default.xml"
                StartApp()
            ElseIf IO.File.Exists(dataPath & "\MBA9Setup.xml") Then
                xmlPath = dataPath & "\MBA9Setup.xml"
                StartApp()
            Else
                Login()
            End If
        Catch ex As Exception
            MsgBox("Error: " & Err.Description & " - " & i.ToString, MsgBoxStyle.SystemModal)
        End Try
    End Sub

    ''' <summary>
    ''' Item is a position in ListView1, not a step ID; position 0 is selected first, and the
    ''' selection change activates that step's control.
    ''' </summary>
    Private Sub StartApp(Optional auto As Boolean = False, Optional Item As Integer = 0)
        GetXmlRecordset(xmlPath)
        ListView1.Items.Item(0).Selected = True
        ListView1.Items.Item(0).Focused = True
        If auto = True Then If ListView1.Items.Count > Item Then ListView1.Items(Item).Selected = True
    End Sub

    Private Sub ProgressBar1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ProgressBar1.MouseDown
        ' A right-click on the progress bar is the only way shown here to reach the edit login.
        If e.Button = Windows.Forms.MouseButtons.Right Then Login()
    End Sub

    ''' <summary>
    ''' When the password matches, the form turns into an editor: toolbars appear, and the list is
    ''' enabled even if the settings row's edit lock disabled it.
    ''' </summary>
    Private Sub Login()
        Dim pw As String
        pw = InputBox(txPassword, txPwTitle)
        If pw = "1" Then
            EditMode = True
            ToolStrip0.Visible = True
            ' The file toolbar is offered only when a step file exists at xmlPath; otherwise only
            ' the new/open toolbar is visible.
            If IO.File.Exists(xmlPath) Then
                ToolStrip1.Visible = True
            Else
                ToolStrip1.Visible = False
            End If
            ToolStripContainer1.TopToolStripPanelVisible = True
            ProgressBar1.Visible = False
            ListView1.Enabled = True
            ListView1.LabelEdit = True
            ListView1.Scrollable = True
        End If
    End Sub

    ''' <summary>
    ''' Returns the chosen path, or "" on cancel; callers treat "" as "no file".
    ''' </summary>
    Private Function OpenFile(ByVal Path As String) As String
        Dim ofd As New OpenFileDialog()
        ofd.Title = txNewxmlTitle
        ofd.InitialDirectory = Path
        ofd.Filter = txXmlFiles & " (*.xml)|*.xml|" & txAllFiles & " (*.*)|*.*"
        ofd.FilterIndex = 1
        ofd.AddExtension = True
        ofd.RestoreDirectory = True
        If ofd.ShowDialog() = DialogResult.OK Then
            If ofd.FileName <> "" Then
                Return ofd.FileName
            Else
                Return ""
            End If
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Like OpenFile, it returns "" on cancel; ToolStripButton3_Click then reports the file as not
    ''' saved.
    ''' </summary>
    Private Function SaveFile(ByVal Path As String) As String
        Dim ofd As New SaveFileDialog()
        ofd.Title = txNewxmlTitle
        ofd.InitialDirectory = Path
        ofd.Filter = txXmlFiles & " (*.xml)|*.xml|" & txAllFiles & " (*.*)|*.*"
        ofd.FilterIndex = 1
        ofd.AddExtension = True
        ofd.RestoreDirectory = True
        If ofd.ShowDialog() = DialogResult.OK Then
            If ofd.FileName <> "" Then
                Return ofd.FileName
            Else
                Return ""
            End If
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' With an existing file, it reads that file; otherwise it builds an empty step table with a
    ''' single default settings row. In both cases it then applies the language, finds the install
    ''' source and rebuilds the list.
    ''' </summary>
    Private Sub GetXmlRecordset(Optional ByRef XmlFile As String = "")
        '   Verbindung und Textsettings aus XML-Datei lesen
        If RsXml.Tables.Count > 0 Then
            ' ReadXml merges into the existing DataSet, so rows of a previous file are removed
            ' first.
            If RsXml.Tables(0).Rows.Count > 0 Then RsXml.Tables(0).Rows(0).Delete()
            RsXml.Tables(0).Clear()
        End If
        Dim noload As Boolean = False
        ' The loop runs its body at most once: an existing file is read and control jumps to
        ' SetLanguage, while a missing or empty path falls through to build a new table.
        Do While XmlFile <> "" And noload = False
            If IO.File.Exists(XmlFile) Then
                RsXml.ReadXml(XmlFile)
                GoTo SetLanguage
            End If
            noload = True
        Loop
        ' A file loaded before left its table and columns; the schema is built anew.
        RsXml.Reset()
        If RsXml.Tables.Count = 0 Then RsXml.Tables.Add(New DataTable("Config"))
        ' Column order matters because other code uses indexes: 0 ID, 1 Control, 2 Description, 3
        ' Title, 4 Help, 5 to 14 Char0 to Char9, 15 to 24 Int0 to Int9, and 25 to 34 Dec0 to Dec9.
        RsXml.Tables(0).Columns.Add(New DataColumn("ID", Type.GetType("System.Int32")))
        RsXml.Tables(0).Columns.Add(New DataColumn("Control", Type.GetType("System.Int32")))
        RsXml.Tables(0).Columns.Add(New DataColumn("Description", Type.GetType("System.String")))       'Beschreibung Eintrag
        RsXml.Tables(0).Columns.Add(New DataColumn("Title", Type.GetType("System.String")))             'Titel kleined
        RsXml.Tables(0).Columns.Add(New DataColumn("Help", Type.GetType("System.String")))              'Help
        RsXml.Tables(0).Columns.Add(New DataColumn("Char0", Type.GetType("System.String")))             'Char0
        For i As Integer = 1 To 9
            RsXml.Tables(0).Columns.Add(New DataColumn("Char" & i.ToString, Type.GetType("System.String")))
        Next i
        For i As Integer = 0 To 9
            RsXml.Tables(0).Columns.Add(New DataColumn("Int" & i.ToString, Type.GetType("System.Int32")))
        Next i
        For i As Integer = 0 To 9
            RsXml.Tables(0).Columns.Add(New DataColumn("Dec" & i.ToString, Type.GetType("System.Decimal")))
        Next i
        ' The default settings row gets ID 0, the description "Language", a help text and Int0 =
        ' 4, the English default used below.
        Dim r As DataRow = AddNewRow()
        r(0) = 0
        r(2) = "Language"
        r(4) = "Select language for program window"
        r(15) = 4
SetLanguage:
        ' Int1 of the settings row set to 1 disables the list, so the user can only move through
        ' the steps with the buttons.
        Dim editLock As Integer = CType(RsXml.Tables(0).Rows(0)(16), Integer)
        If editLock = 1 Then ListView1.Enabled = False
        Dim Lang As Integer = RsXml.Tables(0).Rows(0)(15)
        If Lang = 0 Then Lang = 4                   'Default: English
        ' Each form gets its own language file from the data folder, all in the same language
        ' number.
        Translate.Init(Lang, Me, dataPath & "\lngMain.xml")
        Translate.Init(Lang, frmSQLServer, dataPath & "\lngSqlS.xml")
        Translate.Init(Lang, frmSQLLogin, dataPath & "\lngSqlL.xml")
        Translate.Init(Lang, frmUnzip, dataPath & "\lngUnzip.xml")
        Refresh()
        dataPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\CALDATEC\SetupAssistant"
        Try
            '   Read InstallSource, if installed
            Dim key As String = "Software\Microsoft\Windows\CurrentVersion\Uninstall\"
            ' Char1 of the settings row names the uninstall key whose InstallSource value points
            ' at the installation media.
            Dim name As String = CType(RsXml.Tables(0).Rows(0)(6), String)
            Dim tmp As String = read_value(RegistryRoot.LocalMachine, (key & name & "\InstallSource"))
            If tmp <> "" Then
                ' Only the first three characters are kept, i.e. the drive root; for example,
                ' "D:\Setup\" becomes "D:\".
                Me.InstallSource = Mid$(tmp, 1, 3)
            End If
            ' When Updates.xml is not at that root, every drive is checked. The first root that
            ' holds Updates.xml wins, and drives that throw (for example, not ready) are skipped.
            ' If none match, InstallSource keeps its previous value.
            If IO.File.Exists(Me.InstallSource & "Updates.xml") = False Then
                Dim allDrives As IO.DriveInfo() = IO.DriveInfo.GetDrives() ' Get the logical drives including the floppy drive, CD-ROMs, DVDs, etc...
                For Each d As IO.DriveInfo In allDrives
                    Try
                        Dim DrivePath As String = d.Name
                        If IO.File.Exists(DrivePath & "Updates.xml") = True Then
                            InstallSource = DrivePath
                            Exit For
                        End If
                    Catch ex As Exception
                    End Try
                Next
            End If
        Catch ex As Exception

        End Try
        ' The columns of an earlier load go first, so that every load shows the two columns once.
        ListView1.Columns.Clear()
        ListView1.Columns.Add(txNo, 40)
        ListView1.Columns.Add(txDescription, 150, HorizontalAlignment.Left)
        ListRefresh()
    End Sub

    ''' <summary>
    ''' Fills all 35 columns so that no cell is DBNull: columns 2 to 14 get "", 15 to 24 get 0, and
    ''' 25 to 34 get 0. The row is appended to the table before it is returned, and Nothing is
    ''' returned on failure.
    ''' </summary>
    Private Function AddNewRow() As DataRow
        Dim r As DataRow = RsXml.Tables(0).NewRow
        Dim i As Integer
        Try
            r(0) = 0                        'ID
            r(1) = 0                        'Choice
            For i = 2 To 14
                r(i) = ""
            Next
            For i = 15 To 24
                r(i) = 0
            Next
            For i = 25 To 34
                r(i) = CDbl(0)
            Next
            RsXml.Tables(0).Rows.Add(r)
            Return r
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' True as soon as any key in the table has a DisplayVersion under the machine's Uninstall key;
    ''' the loop stops at the first hit.
    ''' </summary>
    Private Function LimDbInstalled() As Boolean
        Dim RegKey(23) As String
        RegKey(0) = "{F1A4F344-BAB7-4C90-A863-1C7350534C48}"
        RegKey(1) = "{FC9F73E9-932B-4512-A627-D6AAB2981A4B}"
        RegKey(2) = "{A40438A6-AB5D-41EE-BC1B-7104EDAA2B68}"
        RegKey(3) = "{AFB26548-5403-4079-964D-4325556C21B4}"
        RegKey(4) = "{C0F7C10B-F7D0-4418-8B39-BA58FF918972}"
        RegKey(5) = "{969CFF58-2D0D-450B-BAE5-0701188F4A5A}"
        RegKey(6) = "{0120D321-4BEF-44CE-8027-70A60AA39A59}"
        RegKey(7) = "{685865B8-222A-4A84-B206-CB5F30EFDB6E}"
        RegKey(8) = "{0120D321-4BEF-44CE-8027-70A60AA39A59}"
        RegKey(9) = "{685865B8-222A-4A84-B206-CB5F30EFDB6E}"
        RegKey(10) = "{B10B01CD-6FD9-49D4-9600-F5532156A3CD}"
        RegKey(11) = "{125B89A6-6DD3-4DF3-B605-03523688BD7F}"
        RegKey(12) = "{91E2CB93-7ACD-45F1-B4CB-FE984F5FFCB0}"
        RegKey(13) = "{E4318215-37B0-41FC-A5C8-5C77F3977CF7}"
        RegKey(14) = "{C6A34AA3-5CBF-4217-9606-6276FC63DE70}"
        RegKey(15) = "{76EE3482-BC4E-4602-841E-F20928CC9E93}"
        RegKey(16) = "{FA5D81B2-CC82-4D07-A4A1-647C25079C2A}"
        RegKey(17) = "{B7E76BFD-1F7A-4799-8B15-38E9DBEAEB00}"
        RegKey(18) = "{4CE223ED-A423-4408-AE61-347781FC13CC}"
        RegKey(19) = "{5774AD1A-A720-4E82-A202-5B511C403F6B}"
        RegKey(20) = "{41D4F8C8-58EA-4B1C-8B8A-3F63D6615CA6}"
        RegKey(21) = "{1CD0A396-76E9-48A8-9C8E-8F5DEBA3BA4C}"
        RegKey(22) = "{32757FD2-396B-48A2-985E-813C2417D055}"
        RegKey(23) = "{ABEA5330-5E32-44D1-9C6F-A5DDB5539BD6}"
        For i As Integer = 0 To RegKey.Count - 1
            If FindAppByKey(RegKey(i)) = True Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Rebuilds the list from row 1 on, skipping the settings row, and shows only rows whose Int1
    ''' is 0. A row with Char2 empty is shown. A row with a non-empty Char1 is shown only if that
    ''' key is installed. Otherwise LimDbInstalled decides. If a check throws, the row is shown.
    ''' </summary>
    Private Sub ListRefresh()
        ListView1.Items.Clear()
        Dim Updates As Integer = 0
        Dim ShowApp As Boolean = True
        For i As Integer = 1 To RsXml.Tables(0).Rows.Count - 1
            If RsXml.Tables(0).Rows(i)(16) = 0 Then
                Dim c As String = CType(RsXml.Tables(0).Rows(i)(2), String)
                Try
                    If RsXml.Tables(0).Rows(i)(7).ToString = "" Then
                        If RsXml.Tables(0).Rows(i)(6).ToString = "{90120000-00D1-0409-0000-0000000FF1CE}" Then ShowApp = True Else ShowApp = True
                    ElseIf IsDBNull(RsXml.Tables(0).Rows(i)(6)) = True Then
                        ShowApp = LimDbInstalled()
                    Else
                        If RsXml.Tables(0).Rows(i)(6) <> "" Then
                            ShowApp = FindApp(i)
                        Else
                            ShowApp = LimDbInstalled()
                        End If
                    End If
                Catch ex As Exception
                    ShowApp = True
                End Try
                If ShowApp = True Then
                    Dim regKey As String = RsXml.Tables(0).Rows(i)(6).ToString    'if regkey exists as update
                    ' The item shows the row's ID and Description, and its Tag keeps the row index
                    ' for ItemActivate and the edit buttons.
                    Dim item As ListViewItem = ListView1.Items.Add(RsXml.Tables(0).Rows(i)(0).ToString)
                    item.SubItems.Add(RsXml.Tables(0).Rows(i)(2))
                    item.Tag = i
                    If regKey <> "" Then
                        Dim installedVersion As String = basUpdate.GetAppVersion(regKey)

                        ' Char2 is the expected version and is compared with the registry
                        ' DisplayVersion by IsOlderVersion. ImageIndex 1 (warning) means older, 3 means
                        ' not installed, 0 means current, and 2 means the step has no key.
                        If installedVersion <> "" And basUpdate.IsOlderVersion(installedVersion, RsXml.Tables(0).Rows(i)(7).ToString) Then
                            item.ImageIndex = 1
                        ElseIf installedVersion = "" Then
                            item.ImageIndex = 3
                        Else
                            item.ImageIndex = 0
                        End If
                    Else
                        item.ImageIndex = 2
                    End If
                    ' Counts the shown steps to size the progress bar.
                    Updates = Updates + 1
                End If
            End If
        Next
        If ListView1.Items.Count > 0 Then
            ListView1.Items.Item(0).Selected = True
            ListView1.Items.Item(0).Focused = True
            ' Shows the first step's help and control straight after the rebuild.
            ListView1_ItemActivate(Nothing, Nothing)
            ListView1.Refresh()
        End If
        ' The bar starts at 1 of steps + 1; for example, three shown steps give Maximum 4 and
        ' Value 1, so each Forward adds one.
        ProgressBar1.Maximum = Updates + 1
        ProgressBar1.Value = 1
        ' With one step or none there is nothing to guide, so the process ends here; a step file
        ' that is being edited stays open.
        If ListView1.Items.Count <= 1 And Not EditMode Then
            MsgBox(txNotValid, vbCritical + vbSystemModal)
            Me.Close()
            End
        End If
    End Sub

    Private Function FindApp(ByVal I As Integer) As Boolean
        Dim keyUninstall As String = "Software\Microsoft\Windows\CurrentVersion\Uninstall\"
        Dim keyApp As String = CType(RsXml.Tables(0).Rows(I)(6), String)
        Dim installedVersion As String = ""
        Try
            installedVersion = read_value(RegistryRoot.LocalMachine, (keyUninstall & keyApp & "\DisplayVersion"))
        Catch ex As Exception
        End Try
        If installedVersion <> "" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same test as FindApp, but for a key passed in directly.
    ''' </summary>
    Private Function FindAppByKey(ByVal RegKey As String) As Boolean
        Dim keyUninstall As String = "Software\Microsoft\Windows\CurrentVersion\Uninstall\"
        Dim keyApp As String = RegKey
        Dim installedVersion As String = ""
        Try
            installedVersion = read_value(RegistryRoot.LocalMachine, (keyUninstall & keyApp & "\DisplayVersion"))
        Catch ex As Exception
        End Try
        If installedVersion <> "" Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If xmlPath = "" Then
            xmlPath = SaveFile(dataPath)
        End If
        If xmlPath <> "" Then
            ' The schema is written with the data so that the column types come back when the file
            ' is read again.
            RsXml.WriteXml(xmlPath, System.Data.XmlWriteMode.WriteSchema)
            ToolStripStatusLabel1.Text = txSaved & " " & xmlPath
        Else
            MsgBox(txNotSaved, MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' The new step's ID is the item count plus one; for example, with four items it gets ID 5.
        ' Its Tag is the index of the row just appended.
        Dim rowID As Integer = ListView1.Items.Count + 1
        Try
            Dim r As DataRow = AddNewRow()
            r(0) = rowID
            r(2) = "Titel"
            Dim item As ListViewItem = ListView1.Items.Add(CType(rowID, String))
            item.SubItems.Add("Titel")
            item.Tag = RsXml.Tables(0).Rows.Count - 1
        Catch ex As Exception
            MsgBox(txError & ": " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the selected step's row (its Tag) and list item; the rows after it move up by one,
    ''' and so do the Tags of their items. The settings row is never removed.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        Dim row As Integer = CType(ListView1.SelectedItems(0).Tag, Integer)
        If row < 1 Then Exit Sub
        RsXml.Tables(0).Rows.RemoveAt(row)
        ListView1.Items.Remove(ListView1.SelectedItems(0))
        For Each item As ListViewItem In ListView1.Items
            If item.Tag > row Then item.Tag -= 1
        Next
    End Sub

    ''' <summary>
    ''' Loads the chosen file and switches to the file toolbar; cancelling leaves xmlPath empty and
    ''' changes nothing else.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        xmlPath = OpenFile(dataPath)
        If xmlPath <> "" Then
            ToolStrip0.Visible = False
            ToolStrip1.Visible = True
            ToolStripStatusLabel1.Text = txSaved & " " & xmlPath
            GetXmlRecordset(xmlPath)
            ListView1.Items.Item(0).Selected = True
            ListView1.Items.Item(0).Focused = True
        End If
    End Sub

    ''' <summary>
    ''' Clearing xmlPath makes GetXmlRecordset build an empty table with only the settings row; the
    ''' first save then asks for a path.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        xmlPath = ""
        ToolStrip0.Visible = False
        ToolStrip1.Visible = True
        ToolStripStatusLabel1.Text = txNotSaved
        GetXmlRecordset(xmlPath)
    End Sub

#Region "ListView1"
    ''' <summary>
    ''' The position is taken before frmEdit opens so that the same entry is reselected afterwards
    ''' and its control is redrawn from the possibly edited row.
    ''' </summary>
    Private Sub ListView1_Edit(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        If EditMode = True Then
            Dim iX As Integer = ListView1.SelectedItems.Item(0).Index
            frmEdit.ShowDialog()
            ListView1.Items(iX).Selected = True
            ListView1.Items(iX).Focused = True
            ListView1.SelectedItems.Item(0).EnsureVisible()
            ListView1_ItemActivate(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' The selected item's Tag gives the row. Its Help text goes to Label1, and Control values 1, 2
    ''' and 3 show the app check, SQL and database config controls, each sized to 230 and
    ''' initialised. Any other value hides all of them. Errors such as a DBNull help text are
    ''' ignored.
    ''' </summary>
    Private Sub ListView1_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.ItemActivate
        Dim i As Integer = CType(ListView1.SelectedItems.Item(0).Tag, Integer)
        Try
            Label1.Text = RsXml.Tables(0).Rows(i)(4)        'Help
            If RsXml.Tables(0).Rows(i)(1) = 1 Then
                CtrlDefault1.Visible = False
                CtrlCheckApp1.Visible = True
                CtrlSQL1.Visible = False
                CtrlDbConfig1.Visible = False
                CtrlCheckApp1.Height = 230
                CtrlCheckApp1.Init()
            ElseIf RsXml.Tables(0).Rows(i)(1) = 2 Then
                CtrlCheckApp1.Visible = False
                CtrlDefault1.Visible = False
                CtrlSQL1.Visible = True
                CtrlDbConfig1.Visible = False
                CtrlSQL1.Height = 230
                CtrlSQL1.init()
            ElseIf RsXml.Tables(0).Rows(i)(1) = 3 Then
                CtrlCheckApp1.Visible = False
                CtrlDefault1.Visible = False
                CtrlSQL1.Visible = False
                CtrlDbConfig1.Visible = True
                CtrlDbConfig1.Height = 230
                CtrlDbConfig1.init()
            ElseIf RsXml.Tables(0).Rows(i)(1) = 4 Then
                CtrlCheckApp1.Visible = False
                CtrlDefault1.Visible = False
                CtrlSQL1.Visible = False
                CtrlDbConfig1.Visible = False
            Else
                CtrlCheckApp1.Visible = False
                CtrlDefault1.Visible = False
                CtrlSQL1.Visible = False
                CtrlDbConfig1.Visible = False
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Scrolls the step into view and repaints before the step control is set up.
    ''' </summary>
    Private Sub ActivateListItem()
        ListView1.SelectedItems.Item(0).EnsureVisible()
        Me.Refresh()
        ListView1_ItemActivate(Nothing, Nothing)
    End Sub
#End Region

    ''' <summary>
    ''' On the last step, it shows the finish message and closes the form. Otherwise, it selects the
    ''' next step and raises the progress bar by one, never beyond Maximum.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        txForward = Button1.Text
        Button2.Enabled = True
        Dim I As Integer = ListView1.SelectedItems(0).Index
        If I < ListView1.Items.Count - 1 Then
            ' Icon 1 marks a step whose installed version is older than expected, so the user is
            ' warned before moving on.
            Select Case ListView1.Items.Item(I).ImageIndex
                Case 1
                    MessageBox.Show(Me, txNotInstalled, "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Select
            ListView1.Items.Item(I + 1).Selected = True
            ListView1.Items.Item(I + 1).Focused = True
        Else
            MsgBox(txFinish, MsgBoxStyle.Information)
            Me.Close()
        End If
        If ProgressBar1.Value < ProgressBar1.Maximum Then ProgressBar1.Value += 1
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' At the first step the selection stays, and Backward is disabled. For example, with Maximum 4
    ''' and Value 4, going back sets the bar to 2, because the bar reached Maximum one step early.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim I As Integer = ListView1.SelectedItems(0).Index
        If I > 0 Then
            ListView1.Items.Item(I - 1).Selected = True
            ListView1.Items.Item(I - 1).Focused = True
        Else
        End If
        Button1.Text = txForward
        If ListView1.SelectedItems(0).Index < 1 Then Button2.Enabled = False
        If ProgressBar1.Value = ProgressBar1.Maximum Then
            ProgressBar1.Value -= 2
        ElseIf ProgressBar1.Value > ProgressBar1.Minimum Then
            ' A step chosen in the list moves the selection, not the bar, so the bar can be empty already.
            ProgressBar1.Value -= 1
        End If
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Mono does not lay out a toolbar that is shown again, so its buttons kept the places they had
    ''' while it was hidden (some in its overflow).
    ''' </summary>
    Private Sub ToolStrip_VisibleChanged(sender As Object, e As EventArgs) Handles ToolStrip0.VisibleChanged, ToolStrip1.VisibleChanged
        sender.PerformLayout()
    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        Translate.Start(Me)
    End Sub

    ''' <summary>
    ''' The event also fires when the old item is deselected, with nothing selected, so the count
    ''' check keeps SelectedItems(0) from failing.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
        If ListView1.SelectedItems.Count > 0 Then
            ActivateListItem()
        End If
    End Sub

End Class
