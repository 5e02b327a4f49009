Imports Microsoft.Win32

''' <summary>
''' Lists local SQL Server instances from the registry, runs a downloaded or chosen setup program,
''' and returns the picked name in Servername after OK.
''' </summary>
Public Class frmSQLServer
    Dim dbconfig As New ctrlDbConfig
    Dim setupexe As String
    Public Servername As String = "" ' name for OK

    Private Sub frmSQLServer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadComboSql()
    End Sub

    Private Sub LoadComboSql()
        Try
            ' If the key is missing, OpenSubKey returns Nothing and GetValue throws; the empty
            ' Catch then leaves the combo box unchanged, as Clear has not run yet.
            Dim regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Microsoft SQL Server")
            'read machine name (key is instance name)
            Dim lst As String() = regKey.GetValue("InstalledInstances")
            regKey.Close()
            ComboBox1.Items.Clear()
            If lst.Length > 0 Then
                ' The default instance is reached by machine name alone, others as
                ' machine\instance, e.g. SQLEXPRESS on PC1 is listed as PC1\SQLEXPRESS.
                For Each lname In lst
                    'locate version number matching server instance name
                    If lname = "MSSQLSERVER" Then
                        ' we found default instance
                        ComboBox1.Items.Add(Environment.MachineName)
                    Else
                        ComboBox1.Items.Add(Environment.MachineName & "\" & lname)
                    End If
                Next
                ComboBox1.SelectedIndex = 0
            End If
        Catch ex As Exception

        End Try

    End Sub


    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            setupexe = dbconfig.DownloadSQL()
            System.Threading.Thread.Sleep(1000)
            Call Shell(setupexe, AppWinStyle.MinimizedFocus, False)
        Catch ex As Exception
            Call MsgBox("Error Download SQL-Server")
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            ' Browsing starts in frmMain.InstallSource, falling back to C:\ if that call throws;
            ' an empty result skips setup.
            setupexe = dbconfig.OpenFile(frmMain.InstallSource, "exe", "SQLServer-Setup")
        Catch ex As Exception
            setupexe = dbconfig.OpenFile("C:\", "exe", "SQLServer-Setup")
        End Try
        If setupexe <> "" Then
            ' Shell waits until setup exits, then the list is reread so a new instance shows up.
            Call Shell(setupexe, AppWinStyle.NormalFocus, True)
            System.Threading.Thread.Sleep(2000)
            LoadComboSql()
        End If
    End Sub

    Private Sub btEscape_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btEscape.Click
        Me.Close()
    End Sub

    Private Sub btOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOK.Click
        ' Text is used, so a name typed by hand is accepted as well.
        Servername = ComboBox1.Text
        Me.Close()
    End Sub
End Class
