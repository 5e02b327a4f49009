' Checks whether the database behind the application selected in frmMain's list is configured and
' reachable, and lists each check in CheckedListBox1. init reads that application's row from
' frmMain.RsXml, gets the database version from an ini file or the registry, and then test-opens a
' SQL Server or Access database. It uses the number of passed checks to choose the status text and
' button images, and the connection result to choose which buttons are visible. The two button
' handlers set frmMain.DbType, hide this control and show frmMain.CtrlDbConfig1, so init should
' run before they are used.
Imports System.Data.SqlClient

Public Class ctrlSQL
    ''' <summary>
    ''' Row index into frmMain.RsXml.Tables(0), taken from the selected list item's Tag; it keeps
    ''' its value between init calls.
    ''' </summary>
    Dim ARow As Integer = 0
    ''' <summary>
    ''' Default status texts; init replaces them with columns 8 and 9 of the selected row when those
    ''' can be read.
    ''' </summary>
    Dim txReady As String = "Application installed"
    Dim txFail As String = "Application must be installed"
    Dim Installed As Boolean = False
    Dim Stringarray() As String
    Dim RegPath As String
    Dim txMdbConfig As String = "Database MDB configuration"
    Dim txSQLConfig As String = "Database SQL configuration"

    Private Sub ctrlSQL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RegPath = "Software\Microsoft\Windows\CurrentVersion\Uninstall\"
    End Sub

    Public Sub init()

        Installed = False
        Me.Refresh()
        frmMain.Cursor = Cursors.WaitCursor
        CheckedListBox1.Items.Clear()
        ' Counts passed checks: one for the version, one for configuration and one for connection,
        ' so the maximum is three. The bitness entry is never counted.
        Dim ItemCount As Integer = 0
        Dim Item64bit As Boolean = False
        ' IntPtr.Size is 8 only when the process runs as 64-bit, so this reports the process, not
        ' the operating system.
        If IntPtr.Size = 8 Then
            Item64bit = True
            CheckedListBox1.Items.Add("64-Bit system", True)
        Else
            CheckedListBox1.Items.Add("32-Bit system", True)
        End If


        If frmMain.ListView1.SelectedItems.Count > 0 Then

            ' ARow still holds the previous call's row here (0 on the first call) and is replaced
            ' two lines below.
            TextBox1.Text = frmMain.RsXml.Tables(0).Rows(ARow).Item(5)

        Else
            frmMain.Cursor = Cursors.Default
            Return
        End If

        ARow = frmMain.ListView1.SelectedItems(0).Tag
        TextBox1.Text = frmMain.RsXml.Tables(0).Rows(ARow).Item(5)
        'populate default---------------------------------
        Try
            ' Columns 8 and 9 are optional; if either cannot be read, the default texts remain.
            txReady = frmMain.RsXml.Tables(0).Rows(ARow).Item(8)
            txFail = frmMain.RsXml.Tables(0).Rows(ARow).Item(9)
        Catch ex As Exception
        End Try

        Dim Dbprefix As String = ""
        Dim DbVersion As String = ""
        Dim DbPath As String = ""
        Dim SqlPath As String = ""
        Dim Sqlserver As String = ""
        Dim SqlConnect As Boolean = False
        Dim MdbConnect As Boolean = False
        Dim tried_Db_reset As Boolean = False

        ' Runs at most twice. If no version is found on the first pass, SetMdbDefaults may write
        ' MDB registry values and the registry is read again; the second pass always exits. The
        ' unchecked "Registry DbVersion" line can therefore appear twice.
        Do
            Dim regdbVersion As String = read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\LIM\dbVersion")

            If frmMain.MainAppPath <> "" Then
                'Load version from ini file
                Try
                    If System.IO.File.Exists(frmMain.MainAppPath & "LIMInfo.ini") Then
                        Dim IniReader As New ANT_INI.Files.IniReader(frmMain.MainAppPath & "LIMInfo.ini")
                        IniReader.Section = "Installation"
                        Dbprefix = IniReader.ReadString("Prefix")
                        DbVersion = IniReader.ReadString("dbVersion")
                        If DbVersion <> "" Then
                            CheckedListBox1.Items.Add("Ini-File DbVersion = " & DbVersion, True)
                            ItemCount += 1
                        End If
                        Refresh()
                    End If

                Catch ex As Exception
                    Refresh()
                End Try
            End If

            ' Reached when the ini file is absent, unreadable or has no dbVersion; an empty
            ' version is not counted.
            If DbVersion = "" Then
                DbVersion = regdbVersion
                CheckedListBox1.Items.Add("Registry DbVersion = " & regdbVersion, DbVersion <> "")
                If DbVersion <> "" Then ItemCount += 1
            End If
            ' Copies a version found in the ini file into the registry when the registry has none,
            ' so later reads find it there.
            If regdbVersion = "" And DbVersion <> "" Then
                set_Key_Value(RegistryRoot.CurrentUser, "Software\CALDATEC\LIM\dbVersion", DbVersion)
            End If

            If DbVersion = "" And tried_Db_reset = False Then
                tried_Db_reset = True
                SetMdbDefaults()
            Else
                Exit Do
            End If

        Loop

        ' Only the exact value "SQL" selects the SQL check; any other value, including an empty
        ' one, falls through to the MDB check.
        If DbVersion = "SQL" Then
            Try
                SqlPath = read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\LIM\sqlpath")
                Sqlserver = read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\LIM\sqlserver")
                Dim sqlconnString As String = read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\LIM\SQLConnString")
                ' Configuration counts only when both path and server are set; a missing value
                ' still adds the entry, unchecked.
                If SqlPath <> "" And Sqlserver <> "" Then
                    CheckedListBox1.Items.Add("SQL Configuration", True)
                    ItemCount += 1
                Else
                    CheckedListBox1.Items.Add("SQL Configuration", False)
                End If
                Refresh()
                Dim SqlConnection1 As New SqlClient.SqlConnection
                ' A stored connection string takes precedence; otherwise one is built from the
                ' server name and the login of the program's settings, with a 10 second timeout.
                If sqlconnString <> "" Then
                    SqlConnection1.ConnectionString = sqlconnString

                Else
                    SqlConnection1.ConnectionString = "Data Source=" & Sqlserver & ";Initial Catalog=dbLIM; " & System.Configuration.ConfigurationManager.AppSettings("SqlLogin") & "; connection timeout=10"
                End If

                ' Opening and closing only tests reachability; no query runs.
                SqlConnection1.Open()
                SqlConnection1.Close()

                SqlConnect = True
                CheckedListBox1.Items.Add("SQL Connection", True)
                ItemCount += 1
            Catch ex As Exception
                ' Any failure in the first attempt, including a stored connection string that does
                ' not work, leads here. The retry always builds the string from the server name
                ' and the SqlFallbackLogin setting.
                Try
                    Dim SqlConnection1 As New SqlClient.SqlConnection
                    SqlConnection1.ConnectionString = "Data Source=" & Sqlserver & ";Initial Catalog=dbLIM; " & System.Configuration.ConfigurationManager.AppSettings("SqlFallbackLogin") & "; connection timeout=10"
                    SqlConnection1.Open()
                    SqlConnection1.Close()
                    SqlConnect = True
                    CheckedListBox1.Items.Add("SQL Connection", True)
                    ItemCount += 1
                Catch ex2 As Exception
                    SqlConnect = False
                    CheckedListBox1.Items.Add("SQL Connection", False)
                End Try
            End Try
        Else
            'check MDB
            Try
                ' With an empty path the entry is unchecked, and Open below throws, so the
                ' connection entry is also unchecked.
                DbPath = read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\LIM\dbpath")
                If DbPath <> "" Then
                    CheckedListBox1.Items.Add("MDB Configuration", True)
                    ItemCount += 1
                Else
                    CheckedListBox1.Items.Add("MDB Configuration", False)
                End If
                Refresh()
                Dim DbConnection As New OleDb.OleDbConnection
                ' Uses the Jet 4.0 OLE DB provider, with the database password taken from the
                ' MdbPassword application setting.
                DbConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DbPath & "; Jet OLEDB:Database Password=" & System.Configuration.ConfigurationManager.AppSettings("MdbPassword")

                DbConnection.Open()
                DbConnection.Close()

                MdbConnect = True
                CheckedListBox1.Items.Add("MDB Connection", True)
                ItemCount += 1

            Catch ex As Exception
                MdbConnect = False
                CheckedListBox1.Items.Add("MDB Connection", False)
            End Try

        End If
        Refresh()
        ' Example: version "MDB", dbpath set and Open succeeding give 1+1+1 = 3, so the status is
        ' ready. If any one of these fails, the failure text and image 2 are shown.
        If ItemCount >= 3 Then Installed = True
        If Installed = True Then
            Label3.Text = txReady
            Button1.Image = ImageList1.Images(0)
            Try
                ' Column 12 is an optional help text for frmMain.Label1.
                frmMain.Label1.Text = frmMain.RsXml.Tables(0).Rows(ARow).Item(12)
            Catch ex As Exception
            End Try
        Else
            Label3.Text = txFail
            Button1.Image = ImageList1.Images(2)
        End If

        Button3.Image = ImageList1.Images(3)
        Button2.Image = ImageList1.Images(4)
        Label4.Visible = True

        ' When the selected row index equals the list's item count, the main form's button shows
        ' frmMain.txExit instead of its usual text.
        If ARow = frmMain.ListView1.Items.Count Then
            frmMain.Button1.Text = frmMain.txExit
        End If
        Try
            Button2.Text = frmMain.RsXml.Tables(0).Rows(ARow).Item(11)
        Catch ex As Exception
        End Try
        Try
            Button3.Text = frmMain.RsXml.Tables(0).Rows(ARow).Item(10)
        Catch ex As Exception
        End Try
        '----------------------------------------------------------
        If SqlConnect = True Then
            Installed = True
            ' Button3 (MDB setup) is shown in a 32-bit process, or when column 18 of the row is
            ' "1".
            If Item64bit = False OrElse frmMain.RsXml.Tables(0).Rows(ARow).Item(18).ToString = "1" Then
                Button3.Visible = True
            Else
                Button3.Visible = False


            End If
            Button2.Visible = True
        ElseIf MdbConnect = True Then
            Installed = True
            Button2.Visible = True
            Button3.Visible = True
        Else
            Installed = False
            If Item64bit = False OrElse frmMain.RsXml.Tables(0).Rows(ARow).Item(18).ToString = "1" Then
                Button3.Visible = True

            Else
                Button3.Visible = False

            End If
            Button2.Visible = True

        End If

        frmMain.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Uses the stored dbpath, or else dbLIM.mdb under the common application data folder. Both
    ''' registry values are written only if that file exists; otherwise init's second pass still
    ''' finds no version and checks MDB with an empty path.
    ''' </summary>
    Private Sub SetMdbDefaults()
        Dim DbPath As String = read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\LIM\dbpath")

        If DbPath = "" Then
            DbPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\CALDATEC\Database\dbLIM.mdb"
        End If
        If IO.File.Exists(DbPath) Then
            set_Key_Value(RegistryRoot.CurrentUser, "Software\CALDATEC\LIM\dbpath", DbPath)
            set_Key_Value(RegistryRoot.CurrentUser, "Software\CALDATEC\LIM\dbVersion", "MDB")
        End If
    End Sub
    ''' <summary>
    ''' Chooses MDB setup: hides this control and shows the shared configuration control at height
    ''' 230 with the MDB title.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        frmMain.DbType = "MDB"
        frmMain.Label1.Text = "" 'radiobutton delete helptip
        Me.Visible = False
        frmMain.CtrlDbConfig1.Visible = True
        frmMain.CtrlDbConfig1.Height = 230
        frmMain.CtrlDbConfig1.TextBox1.Text = txMdbConfig

    End Sub

    ''' <summary>
    ''' Same hand-off as Button3_Click, but with DbType "SQL" and the SQL title.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        frmMain.DbType = "SQL"
        frmMain.Label1.Text = "" 'radiobutton delete helptip
        Me.Visible = False
        frmMain.CtrlDbConfig1.Visible = True
        frmMain.CtrlDbConfig1.Height = 230
        frmMain.CtrlDbConfig1.TextBox1.Text = txSQLConfig
    End Sub
End Class
