Imports Microsoft.Win32
Imports AlsaRix

''' <summary>
''' Tests the wizard of frmMain: moving Forward and Backward, the /auto start position, the default
''' step file, step icons with hidden rows, and editing and saving a step file in edit mode. Each
''' test registers the product with Install, and can change a copy of the example step file through
''' Steps. It then runs the assistant with RunProgram and names a Shared Sub of this class, which
''' runs in the host, clicks frmMain's controls and reports "OUT" lines. SayList prints each list
''' item as Text:ImageIndex:Tag, so "1:0:1,2:2:2,3:2:3" means three steps with icons 0, 2 and 2,
''' whose Tags name rows 1 to 3.
''' </summary>
Public Class WizardTests

    Shared ReadOnly StepFile As String = Stubs & "/updateserver/fileconnect/MBA12Setup.xml"
    Shared ReadOnly Assistant As String = "CALDATEC Config Assistant.exe"

    Shared Function Main() As frmMain
        Return DirectCast(Form("frmMain"), frmMain)
    End Function

    Shared Sub Install(ByVal Version As String)
        ' Unlike UpdateTests.Install, this writes no UpdateUrl and no LIMInfo.ini, and it uses the
        ' test binaries folder as the install location.
        SetValue(Registry.LocalMachine, AssistantKey, "DisplayVersion", Version)
        SetValue(Registry.LocalMachine, AssistantKey, "InstallLocation", Bin)
    End Sub

    ''' <summary>The example step file changed by Change, saved with its schema to a temp file.</summary>
    Shared Function Steps(ByVal Change As Action(Of DataTable)) As String
        ' Every call writes to the same temp path, so a path returned earlier now holds the result
        ' of the latest call.
        Dim ds As New DataSet
        ds.ReadXml(StepFile)
        Change(ds.Tables(0))
        Dim Path As String = IO.Path.GetTempPath() & "steps_test.xml"
        ' Writing the schema keeps the column types, so the assistant reads the numbers back as
        ' numbers.
        ds.WriteXml(Path, XmlWriteMode.WriteSchema)
        Return Path
    End Function

    Shared Sub SayList()
        Dim Icons As New List(Of String)
        For Each Item As ListViewItem In Main().ListView1.Items
            Icons.Add(Item.Text & ":" & Item.ImageIndex & ":" & CStr(Item.Tag))
        Next
        Say("OUT list=" & String.Join(",", Icons))
    End Sub

    ''' <summary>
    ''' Forward and Backward move through the steps with the progress bar, also back from a step
    ''' chosen in the list; Forward on the last step shows the finish message.
    ''' </summary>
    Public Shared Sub TestWizardForwardAndBackward()
        Install("1.0.0")
        Dim Output As String = RunProgram(Assistant, """" & StepFile & """", "WizardTests.WalkSteps")
        Check(Output.Contains("OUT list=1:0:1,2:2:2,3:2:3"), Output)
        Check(Output.Contains("OUT forward=1 bar=2") And Output.Contains("OUT backward=0 bar=1"), Output)
        Check(Output.Contains("MSGBOX Configuration completed"), Output)
        ' The copy of row 3 gets ID 4, which gives a fourth step in the list.
        Dim FourSteps As String = Steps(Sub(t)
                                            Dim r As DataRow = t.NewRow()
                                            r.ItemArray = t.Rows(3).ItemArray
                                            r("ID") = 4
                                            t.Rows.Add(r)
                                        End Sub)
        Output = RunProgram(Assistant, """" & FourSteps & """", "WizardTests.BackFromChosenStep")
        ' The walk back has to finish without hanging the host, which is why a TIMEOUT counts as a
        ' failure.
        Check(Output.Contains("OUT back=0 bar=0") And Not Output.Contains("TIMEOUT"), Output)
    End Sub

    Public Shared Sub WalkSteps()
        Dim f As frmMain = Main()
        SayList()
        Click(f.Button1)
        ' Forward from the first step selects index 1 with the bar at 2; Backward returns to index
        ' 0 with the bar at 1.
        Say("OUT forward=" & f.ListView1.SelectedItems(0).Index & " bar=" & f.ProgressBar1.Value)
        Click(f.Button2)
        Say("OUT backward=" & f.ListView1.SelectedItems(0).Index & " bar=" & f.ProgressBar1.Value)
        ' Starting from index 0, the first two Forward clicks reach the last step (index 2), and
        ' the third click is expected to show "Configuration completed".
        For i As Integer = 1 To 3
            Click(f.Button1)
        Next
    End Sub

    Public Shared Sub BackFromChosenStep()
        Dim f As frmMain = Main()
        Click(f.Button1)
        ' The fourth step is chosen in the list, and three Backward clicks from there are expected
        ' to end at index 0 with the bar at 0.
        Click(f.ListView1.Items(3))
        For i As Integer = 1 To 3
            Click(f.Button2)
        Next
        Say("OUT back=" & f.ListView1.SelectedItems(0).Index & " bar=" & f.ProgressBar1.Value)
    End Sub

    Public Shared Sub TestAutoSelectsListPosition()
        Install("1.0.0")
        ' The arguments after the file name, "/auto 2", are expected to select list position 2 and
        ' show the CtrlDbConfig1 page.
        Dim Output As String = RunProgram(Assistant, """" & StepFile & """ /auto 2", "WizardTests.SaySelected")
        Check(Output.Contains("OUT selected=2 page=True"), Output)
    End Sub

    Public Shared Sub SaySelected()
        Say("OUT selected=" & Main().ListView1.SelectedItems(0).Index & " page=" & Main().CtrlDbConfig1.Visible)
    End Sub

    Public Shared Sub TestStartsWithDefaultFileOfDataFolder()
        Install("1.0.0")
        IO.Directory.CreateDirectory(DataRoot & "/SetupAssistant")
        IO.File.Copy(StepFile, DataRoot & "/SetupAssistant/default.xml")
        ' Without a step file argument, the assistant is expected to load default.xml from the
        ' data folder, which gives the same list as StepFile.
        Dim Output As String = RunProgram(Assistant, "", "WizardTests.SayList")
        Check(Output.Contains("OUT list=1:0:1,2:2:2,3:2:3"), Output)
    End Sub

    ''' <summary>A missing step file and a file with a single step end with their messages.</summary>
    Public Shared Sub TestMissingOrSingleStepFileEnds()
        ' No script is given here, so only the message can end the run; the absence of TIMEOUT
        ' shows that the host exits on its own.
        Dim Output As String = RunProgram(Assistant, """" & IO.Path.GetTempPath() & "no_such_steps.xml""")
        Check(Output.Contains("MSGBOX File with settings not found") And Not Output.Contains("TIMEOUT"), Output)
        Dim OneStep As String = Steps(Sub(t)
                                         ' Row 3 is deleted before row 2, so index 2 still points
                                         ' at the same row whether Delete removes a row or only
                                         ' marks it. Rows 0 and 1 remain.
                                         t.Rows(3).Delete()
                                         t.Rows(2).Delete()
                                     End Sub)
        Output = RunProgram(Assistant, """" & OneStep & """")
        Check(Output.Contains("MSGBOX There was no valid software found for update") And Not Output.Contains("TIMEOUT"), Output)
    End Sub

    ''' <summary>
    ''' Int1 hides a row, so list positions and rows differ and the Tag names the row; an older
    ''' DisplayVersion than Char2 gives the warning icon and the warning on Forward, a key without
    ''' an expected version and without DisplayVersion the not-installed icon.
    ''' </summary>
    Public Shared Sub TestStepStatesAndHiddenRows()
        Install("0.9.0")
        Dim Changed As String = Steps(Sub(t)
                                          ' Int1 = 1 hides row 2, so the list becomes
                                          ' "1:1:1,3:2:3,4:3:4": positions and rows differ while
                                          ' Text and Tag keep the row number. Row 1 gets the
                                          ' warning icon because 0.9.0 is older than its expected
                                          ' version, and the new row, whose Char1 key Install
                                          ' never writes, gets the not-installed icon.
                                          t.Rows(2)("Int1") = 1
                                          Dim r As DataRow = t.NewRow()
                                          r.ItemArray = t.Rows(3).ItemArray
                                          r("ID") = 4
                                          r("Control") = 0
                                          r("Char1") = "{00000000-0000-0000-0000-000000000001}"
                                          t.Rows.Add(r)
                                      End Sub)
        Dim Output As String = RunProgram(Assistant, """" & Changed & """", "WizardTests.CheckHiddenRow")
        Check(Output.Contains("OUT list=1:1:1,3:2:3,4:3:4"), Output)
        Check(Output.Contains("OUT page of row 3=True"), Output)
        Check(Output.Contains("MSGBOX The software or update has not been installed yet"), Output)
    End Sub

    Public Shared Sub CheckHiddenRow()
        Dim f As frmMain = Main()
        SayList()
        Click(f.Button1)
        ' Forward from row 1 skips the hidden row 2 and shows row 3's page; because row 1 is
        ' outdated, the warning message also appears.
        Say("OUT page of row 3=" & f.CtrlDbConfig1.Visible)
    End Sub

    ''' <summary>
    ''' Edit mode from a right click on the progress bar while a step file is shown: new file (the schema with
    ''' the settings row only), two rows added, the first edited, the second deleted, saved with schema; then
    ''' opened, as it was saved, from the login that a start without a step file asks for.
    ''' </summary>
    Public Shared Sub TestEditModeEditsAndSavesStepFile()
        Dim Saved As String = IO.Path.GetTempPath() & "edited_steps.xml"
        IO.File.Delete(Saved)
        ' Input "1" answers the InputBox and File answers the save dialog; in the second run, the
        ' same values answer the login and the open dialog.
        Dim Output As String = RunProgram(Assistant, """" & StepFile & """", "WizardTests.EditSteps", Input:="1", File:=Saved)
        Check(Output.Contains("OUT editmode=True"), Output)
        Check(Output.Contains("OUT new rows=1 items=0 columns=35"), Output)
        Check(Output.Contains("OUT added rows=3 items=2"), Output)
        Check(Output.Contains("OUT edited=Check database"), Output)
        Check(Output.Contains("OUT deleted rows=2 items=1"), Output)
        Output = RunProgram(Assistant, "", "WizardTests.OpenSteps", Input:="1", File:=Saved)
        Check(Output.Contains("OUT opened rows=2 Check database Int32"), Output)
    End Sub

    Public Shared Sub EditSteps()
        Dim f As frmMain = Main()
        ' A right click on the progress bar turns on edit mode, and the visible ToolStrip0 is the
        ' sign of it.
        Click(f.ProgressBar1, 3)
        Say("OUT editmode=" & f.ToolStrip0.Visible)
        Click(f.ToolStripButton4)
        ' A new file holds only the settings row: 1 row, no list items and 35 columns. Each step
        ' row added afterwards adds one list item.
        Say("OUT new rows=" & f.RsXml.Tables(0).Rows.Count & " items=" & f.ListView1.Items.Count & " columns=" & f.RsXml.Tables(0).Columns.Count)
        Click(f.ToolStripButton1)
        Click(f.ToolStripButton1)
        Say("OUT added rows=" & f.RsXml.Tables(0).Rows.Count & " items=" & f.ListView1.Items.Count)
        ' The handler for frmEdit is queued before the double click opens it; it sets the value of
        ' the grid row named "Description" and confirms with OK.
        Later(Sub()
                  Dim Edit As frmEdit = DirectCast(Form("frmEdit"), frmEdit)
                  For Each r As DataGridViewRow In Edit.DataGridView1.Rows
                      If r.Cells(0).Value = "Description" Then r.Cells(1).Value = "Check database"
                  Next
                  Edit.btOK.PerformClick()
              End Sub, "frmEdit")
        Click(f.ListView1.Items(0), Times:=2)
        Say("OUT edited=" & f.ListView1.Items(0).SubItems(1).Text)
        Click(f.ListView1.Items(1))
        Click(f.ToolStripButton2)
        Say("OUT deleted rows=" & f.RsXml.Tables(0).Rows.Count & " items=" & f.ListView1.Items.Count)
        ' Saving goes to Saved through the answered file dialog; OpenSteps then finds row 1's
        ' Description and reports Int0 as Int32, which shows the schema was written.
        Click(f.ToolStripButton3)
    End Sub

    Public Shared Sub OpenSteps()
        Dim f As frmMain = Main()
        Click(f.ToolStripButton5)
        Say("OUT opened rows=" & f.RsXml.Tables(0).Rows.Count & " " & f.RsXml.Tables(0).Rows(1)("Description") & " " & f.RsXml.Tables(0).Columns("Int0").DataType.Name)
    End Sub

End Class
