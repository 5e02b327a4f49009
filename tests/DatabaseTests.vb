Imports Microsoft.Win32
Imports AlsaRix

Public Class DatabaseTests

    Shared ReadOnly StepFile As String = Stubs & "/updateserver/fileconnect/MBA12Setup.xml"
    Shared ReadOnly Lim As String = "Software\CALDATEC\LIM"

    Shared Function Main() As frmMain
        Return DirectCast(Form("frmMain"), frmMain)
    End Function

    Public Shared Sub SayCheck()
        Dim Items As New List(Of String)
        For i As Integer = 1 To Main.CtrlSQL1.CheckedListBox1.Items.Count - 1
            Items.Add(Main.CtrlSQL1.CheckedListBox1.Items(i).ToString & ":" & Main.CtrlSQL1.CheckedListBox1.GetItemChecked(i))
        Next
        Say("OUT check=" & String.Join(",", Items) & " state=" & Main.CtrlSQL1.Label3.Text & " wait=" & (Main.Cursor = Cursors.WaitCursor))
    End Sub

    Shared Function CheckWith(ByVal Values As String) As String
        For Each Pair As String In Values.Split("|"c)
            SetValue(Registry.CurrentUser, Lim, Pair.Split("="c)(0), Pair.Substring(Pair.IndexOf("=") + 1))
        Next
        Return RunProgram("CALDATEC Config Assistant.exe", """" & StepFile & """", "DatabaseTests.SayCheck")
    End Function

    ''' <summary>
    ''' The database check: SQL with the server stand-in reachable, the same with a login it
    ''' refuses, and MDB, whose connection Mono cannot open. No stored version counts as none, and
    ''' a step without Int3 (MDB offered in a 64-bit process) is checked to the end.
    ''' </summary>
    Public Shared Sub TestDatabaseCheck()
        Dim Output As String = CheckWith("dbpath=/data/missing.mdb")
        Check(Output.Contains("OUT check=Registry DbVersion = :False,Registry DbVersion = :False,MDB Configuration:True,MDB Connection:False state=Database must be configured"), Output)
        Dim NoInt3 As New DataSet
        NoInt3.ReadXml(StepFile)
        NoInt3.Tables(0).Rows(2)("Int3") = DBNull.Value
        NoInt3.WriteXml(IO.Path.GetTempPath() & "steps_noint3.xml", XmlWriteMode.WriteSchema)
        Output = RunProgram("CALDATEC Config Assistant.exe", """" & IO.Path.GetTempPath() & "steps_noint3.xml""", "DatabaseTests.SayCheck")
        Check(Output.Contains("state=Database must be configured wait=False"), Output)
        Output = CheckWith("dbVersion=SQL|sqlserver=127.0.0.1,14330|sqlpath=/data|SQLConnString=Data Source=127.0.0.1,14330;Initial Catalog=dbLIM;User ID=lim;Password=secret;Connection Timeout=5")
        Check(Output.Contains("OUT check=Registry DbVersion = SQL:True,SQL Configuration:True,SQL Connection:True state=Database ready"), Output)
        Output = CheckWith("SQLConnString=Data Source=127.0.0.1,14330;Initial Catalog=dbLIM;User ID=lim;Password=wrong;Connection Timeout=5")
        Check(Output.Contains("SQL Connection:False state=Database must be configured"), Output)
        Output = CheckWith("dbVersion=MDB|dbpath=/data/dbLIM.mdb")
        Check(Output.Contains("OUT check=Registry DbVersion = MDB:True,MDB Configuration:True,MDB Connection:False"), Output)
    End Sub

    ''' <summary>
    ''' The configuration page: SQL with a server from frmSQLServer (the installed instances are
    ''' listed) and a login from frmSQLLogin writes the values, and the check then passes.
    ''' </summary>
    Public Shared Sub TestConfigureSqlServer()
        Using k As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Microsoft SQL Server")
            k.SetValue("InstalledInstances", New String() {"MSSQLSERVER"})
        End Using
        Dim Output As String = RunProgram("CALDATEC Config Assistant.exe", """" & StepFile & """ /auto 1", "DatabaseTests.ConfigureSql")
        Check(Output.Contains("OUT instance=" & Environment.MachineName), Output)
        Check(GetValue(Registry.CurrentUser, Lim, "dbVersion") = "SQL" And GetValue(Registry.CurrentUser, Lim, "sqlserver") = "127.0.0.1,14330", "values written")
        Check(Output.Contains("SQL Connection:True"), Output)
    End Sub

    Public Shared Sub ConfigureSql()
        Main.CtrlDbConfig1.RadioSQL.Checked = True
        Later(Sub()
                  Say("OUT instance=" & DirectCast(Form("frmSQLServer"), frmSQLServer).ComboBox1.Items(0).ToString)
                  DirectCast(Form("frmSQLServer"), frmSQLServer).ComboBox1.Text = "127.0.0.1,14330"
                  Later(Sub()
                            DirectCast(Form("frmSQLLogin"), frmSQLLogin).TextBox1.Text = "lim"
                            DirectCast(Form("frmSQLLogin"), frmSQLLogin).TextBox2.Text = "secret"
                            DirectCast(Form("frmSQLLogin"), frmSQLLogin).btOK.PerformClick()
                        End Sub)
                  DirectCast(Form("frmSQLServer"), frmSQLServer).btOK.PerformClick()
              End Sub)
        Main.CtrlDbConfig1.Button1.PerformClick()
        SayCheck()
    End Sub

    ''' <summary>The configuration page: MDB takes the chosen database file.</summary>
    Public Shared Sub TestConfigureMdbFile()
        Dim Mdb As String = IO.Path.GetTempPath() & "other.mdb"
        IO.File.WriteAllText(Mdb, "")
        Dim Output As String = RunProgram("CALDATEC Config Assistant.exe", """" & StepFile & """ /auto 1", "DatabaseTests.ConfigureMdb", File:=Mdb)
        Check(GetValue(Registry.CurrentUser, Lim, "dbpath") = Mdb And GetValue(Registry.CurrentUser, Lim, "dbVersion") = "MDB", "values written")
        Check(Output.Contains("MDB Configuration:True"), Output)
    End Sub

    Public Shared Sub ConfigureMdb()
        Main.CtrlDbConfig1.RadioMDB.Checked = True
        Main.CtrlDbConfig1.Button1.PerformClick()
        SayCheck()
    End Sub

    ''' <summary>
    ''' SQL-Server setup online: the zip is downloaded from the update server, unpacked and its
    ''' setup.exe run. Escape while a file of a folder in the zip is unpacked leaves no part of it.
    ''' </summary>
    Public Shared Sub TestSqlSetupFromUpdateServer()
        SetValue(Registry.CurrentUser, "Software\CALDATEC\SetupAssistant", "UpdateUrl", UpdateUrl)
        Dim Output As String = RunProgram("CALDATEC Config Assistant.exe", """" & StepFile & """ /auto 1", "DatabaseTests.SetupOnline")
        Check(IO.File.Exists(DataRoot & "/UpdateTemp/SQLServerSetup/setup.exe.log"), "setup ran")
        Check(Output.Contains("OUT escaped part=False"), Output)
    End Sub

    Public Shared Sub SetupOnline()
        Later(Sub()
                  DirectCast(Form("frmSQLServer"), frmSQLServer).Button3.PerformClick()
                  Wait(3000)
                  DirectCast(Form("frmSQLServer"), frmSQLServer).btEscape.PerformClick()
              End Sub)
        Main.CtrlDbConfig1.RadioSQL.Checked = True
        Main.CtrlDbConfig1.Button1.PerformClick()
        EscapeUnzip()
    End Sub

    Shared Sub EscapeUnzip()
        Dim Zip As String = IO.Path.GetTempPath() & "big_setup.zip"
        Using z As New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(IO.File.Create(Zip))
            z.PutNextEntry(New ICSharpCode.SharpZipLib.Zip.ZipEntry("setup/big.bin"))
            Dim Zeros(1048575) As Byte
            For i As Integer = 1 To 64
                z.Write(Zeros, 0, Zeros.Length)
            Next
        End Using
        ' Escape is clicked as soon as the file is begun, at its top, as the form is lower than its button without a window manager.
        Dim Part As String = DataRoot & "/UpdateTemp/big_setup/setup/big.bin"
        Dim Unzip As frmUnzip = AlsaRix.My.MyProject.Forms.frmUnzip
        Process.Start("sh", "-c ""until [ -e '" & Part & "' ]; do sleep 0.05; done; xdotool search --onlyvisible --name '^Escape$' mousemove --window %1 33 5 click 1""")
        Unzip.ExtractArchive(Zip, DataRoot & "/UpdateTemp/big_setup")
        Say("OUT escaped part=" & IO.File.Exists(Part))
    End Sub

End Class
