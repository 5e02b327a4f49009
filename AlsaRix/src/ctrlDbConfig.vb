Imports System.Data.SqlClient

''' <summary>
''' Page of a step with Control 3, also opened by ctrlSQL's buttons with frmMain.DbType "MDB" or
''' "SQL". It writes the HKCU Software\CALDATEC\LIM values that ctrlSQL checks.
''' </summary>
Public Class ctrlDbConfig
    Dim LimKey As String = "Software\CALDATEC\LIM"
    Dim SqlSetupFile As String = "SQLServerSetup.zip"
    Dim txMdbFile As String = "Database file"
    Dim txSaved As String = "Configuration saved"
    Dim txNoServer As String = "No SQL-Server selected"

    ''' <summary>
    ''' Shows the configured database; a DbType set by ctrlSQL wins over the stored dbVersion.
    ''' </summary>
    Public Sub init()
        Dim DbType As String = frmMain.DbType
        If DbType = "" Then DbType = read_value(RegistryRoot.CurrentUser, LimKey & "\dbVersion")
        RadioSQL.Checked = (DbType = "SQL")
        RadioMDB.Checked = Not RadioSQL.Checked
        Label3.Text = ""
    End Sub

    ''' <summary>
    ''' ctrlSQL's buttons only set frmMain.DbType and show this page, so it reads them here.
    ''' </summary>
    Private Sub ctrlDbConfig_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then init()
    End Sub

    Private Sub Radio_CheckedChanged(sender As Object, e As EventArgs) Handles RadioMDB.CheckedChanged, RadioSQL.CheckedChanged
        If RadioSQL.Checked Then
            TextBox2.Text = read_value(RegistryRoot.CurrentUser, LimKey & "\sqlserver")
        Else
            TextBox2.Text = read_value(RegistryRoot.CurrentUser, LimKey & "\dbpath")
        End If
    End Sub

    ''' <summary>
    ''' MDB: a database file is chosen. SQL: a server from frmSQLServer and a login from
    ''' frmSQLLogin. The values are written and the database check runs again.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        create_Sub_Key(RegistryRoot.CurrentUser, LimKey)
        If RadioMDB.Checked Then
            Dim DbPath As String = OpenFile(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\CALDATEC\Database", "mdb", txMdbFile)
            If DbPath = "" Then Exit Sub
            set_Key_Value(RegistryRoot.CurrentUser, LimKey & "\dbpath", DbPath)
            set_Key_Value(RegistryRoot.CurrentUser, LimKey & "\dbVersion", "MDB")
        Else
            frmSQLServer.Servername = ""
            frmSQLServer.ShowDialog()
            If frmSQLServer.Servername = "" Then
                Label3.Text = txNoServer
                Exit Sub
            End If
            If frmSQLLogin.ShowDialog() <> DialogResult.OK Then Exit Sub
            Dim Conn As New SqlConnectionStringBuilder
            Conn.DataSource = frmSQLServer.Servername
            Conn.InitialCatalog = "dbLIM"
            Conn.UserID = frmSQLLogin.UserName
            Conn.Password = frmSQLLogin.Password
            Conn.ConnectTimeout = 10
            set_Key_Value(RegistryRoot.CurrentUser, LimKey & "\sqlserver", frmSQLServer.Servername)
            set_Key_Value(RegistryRoot.CurrentUser, LimKey & "\sqlpath", Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\CALDATEC\Database")
            set_Key_Value(RegistryRoot.CurrentUser, LimKey & "\SQLConnString", Conn.ConnectionString)
            set_Key_Value(RegistryRoot.CurrentUser, LimKey & "\dbVersion", "SQL")
        End If
        frmMain.DbType = ""
        Me.Visible = False
        frmMain.CtrlSQL1.Visible = True
        frmMain.CtrlSQL1.Height = 230
        frmMain.CtrlSQL1.init()
        frmMain.CtrlSQL1.Label3.Text = txSaved & " - " & frmMain.CtrlSQL1.Label3.Text
    End Sub

    ''' <summary>
    ''' A file dialog at Path for *.Ext; "" when cancelled.
    ''' </summary>
    Public Function OpenFile(ByVal Path As String, ByVal Ext As String, ByVal Title As String) As String
        Dim ofd As New OpenFileDialog()
        ofd.Title = Title
        ofd.InitialDirectory = Path
        ofd.Filter = Title & " (*." & Ext & ")|*." & Ext
        ofd.RestoreDirectory = True
        If ofd.ShowDialog() = DialogResult.OK Then
            Return ofd.FileName
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Downloads the SQL Server setup from the update server into UpdateTemp and unpacks it there
    ''' when it comes as a zip. Returns the setup to run: setup.exe of the unpacked folder, or the
    ''' downloaded file itself; "" when the download failed.
    ''' </summary>
    Public Function DownloadSQL() As String
        Dim UpdateUrl As String = read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\SetupAssistant\UpdateUrl")
        If UpdateUrl = "" Then UpdateUrl = "https://update.example"
        Dim TmpPfad As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\CALDATEC\UpdateTemp\"
        IO.Directory.CreateDirectory(TmpPfad)
        Dim Down As New WebDownloader.frmDownload
        Dim Setup As String = Down.PushDownload(UpdateUrl & "/fileconnect/" & SqlSetupFile, TmpPfad, 3, False)
        If Setup.EndsWith(".zip") Then
            Dim ExtractDir As String = TmpPfad & IO.Path.GetFileNameWithoutExtension(Setup)
            frmUnzip.ExtractArchive(Setup, ExtractDir)
            Setup = ExtractDir & "\setup.exe"
        End If
        Return Setup
    End Function
End Class
