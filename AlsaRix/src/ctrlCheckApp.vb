''' <summary>
''' Page of a step with Control 1: checks that the product of the step's Char1 Uninstall key is
''' installed and current against Char2, and offers its installation from drive or online.
''' </summary>
Public Class ctrlCheckApp
    Dim ARow As Integer = 0
    Dim RegKey As String = ""
    Dim txReady As String = "Application installed"
    Dim txFail As String = "Application must be installed"
    Dim txSetup As String = "Setup"
    Dim RegPath As String = "Software\Microsoft\Windows\CurrentVersion\Uninstall\"

    ''' <summary>
    ''' Reads the selected step (the list item's Tag is its row), shows the installed and the
    ''' expected version, and hands the product's folder and version to frmMain for ctrlSQL.
    ''' </summary>
    Public Sub Init()
        CheckedListBox1.Items.Clear()
        If frmMain.ListView1.SelectedItems.Count = 0 Then Return
        ARow = frmMain.ListView1.SelectedItems(0).Tag
        Dim r As DataRow = frmMain.RsXml.Tables(0).Rows(ARow)
        TextBox1.Text = r.Item(5).ToString
        ' Char3 and Char4 hold the ready and fail texts, Char5 and Char6 the button captions.
        If r.Item(8).ToString <> "" Then txReady = r.Item(8)
        If r.Item(9).ToString <> "" Then txFail = r.Item(9)
        If r.Item(10).ToString <> "" Then Button3.Text = r.Item(10)
        If r.Item(11).ToString <> "" Then Button2.Text = r.Item(11)
        RegKey = r.Item(6).ToString
        Dim Expected As String = r.Item(7).ToString

        Dim installedVersion As String = basUpdate.GetAppVersion(RegKey)
        frmMain.MainVersion = installedVersion
        frmMain.MainAppPath = read_value(RegistryRoot.LocalMachine, RegPath & RegKey & "\InstallLocation")
        ' The same comparison as the state icons of frmMain.ListRefresh.
        Dim Current As Boolean = installedVersion <> "" And Not basUpdate.IsOlderVersion(installedVersion, Expected)
        CheckedListBox1.Items.Add("Installed version = " & installedVersion, installedVersion <> "")
        CheckedListBox1.Items.Add("Required version = " & Expected, Current)
        If Current Then
            Label3.Text = txReady
            Button1.Image = ImageList1.Images(0)
        Else
            Label3.Text = txFail
            Button1.Image = ImageList1.Images(2)
        End If
        ' The online update works in the install folder, so it needs an installed product.
        Button3.Enabled = installedVersion <> ""
    End Sub

    ''' <summary>
    ''' Runs a setup chosen from the install source, waits for it and checks again.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim Setup As String = frmMain.CtrlDbConfig1.OpenFile(frmMain.InstallSource, "exe", txSetup)
        If Setup <> "" Then
            Shell("""" & Setup & """", AppWinStyle.NormalFocus, True)
            Init()
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        frmUpdater.RegKey = RegKey
        frmUpdater.ShowDialog()
        Init()
    End Sub
End Class
