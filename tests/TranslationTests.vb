Imports Microsoft.Win32
Imports BribeRel

Public Class TranslationTests

    Shared ReadOnly Lng As String = IO.Path.GetTempPath() & "lngTest.xml"

    Shared Function Field(ByVal Target As Object, ByVal Name As String) As String
        Return CStr(Target.GetType.GetField(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Target))
    End Function

    ''' <summary>Sets the German text of the row of Module and Component in the language file.</summary>
    Shared Sub Translate(ByVal Path As String, ByVal Module_ As String, ByVal Component As String, ByVal Text As String)
        Dim ds As New DataSet
        ds.ReadXml(Path)
        ds.Tables(0).Select("Module = '" & Module_ & "' AND Component = '" & Component & "'")(0)("German") = Text
        ds.WriteXml(Path, XmlWriteMode.WriteSchema)
    End Sub

    ''' <summary>
    ''' Init records the captions and tx fields of a form it does not know and writes the file; on
    ''' the next start the translated texts show, and a row without a translation keeps its
    ''' Original. Rows of another module or component are not taken.
    ''' </summary>
    Public Shared Sub TestInitRecordsThenTranslates()
        IO.File.Delete(Lng)
        Dim First As New AlsaRix.frmMain
        Dim t As New transLang
        t.Init(4, First, Lng)
        Check(IO.File.Exists(Lng), "language file written")
        Translate(Lng, "frmMain.frmMain", "VA_txFinish", "Konfiguration abgeschlossen")
        Translate(Lng, "frmMain.Button2", "TX_Button2", "Zurück <")
        Translate(Lng, "frmMain.CtrlSQL1.Button2", "TX_Button2", "Von Laufwerk")
        Dim Second As New AlsaRix.frmMain
        Dim t2 As New transLang
        t2.Init(4, Second, Lng)
        Check(Field(Second, "txFinish") = "Konfiguration abgeschlossen", "tx field translated")
        Check(Second.Button2.Text = "Zurück <", "caption translated: " & Second.Button2.Text)
        Check(Second.CtrlSQL1.Button2.Text = "Von Laufwerk", "same component of another module")
        Check(Second.Button1.Text = "> Forward", "Original kept: " & Second.Button1.Text)
        Check(GetValue(Registry.CurrentUser, "Software\CALDATEC\Translations", "AlsaRix_frmMain") = Lng, "file stored for the form")
    End Sub

    Shared ReadOnly StepFile As String = Stubs & "/updateserver/fileconnect/MBA12Setup.xml"
    Shared ReadOnly Other As String = IO.Path.GetTempPath() & "lngOther.xml"

    Shared Function Editor() As transLang
        Return DirectCast(Form("transLang"), transLang)
    End Function

    Shared Function Table() As DataTable
        Return DirectCast(Editor.GetType.GetField("RsXml", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Editor), DataSet).Tables(0)
    End Function

    ''' <summary>Whether the grid shows the columns of the table, in its order.</summary>
    Shared Function SameColumns() As Boolean
        Return String.Join(",", Editor.DataGridView1.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.DataPropertyName)) =
            String.Join(",", Table.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
    End Function

    ''' <summary>Another language file that knows "&gt; Forward" in German.</summary>
    Shared Sub WriteOther()
        Dim ds As New DataSet("RsXml")
        Dim t As DataTable = ds.Tables.Add("Dialog")
        For Each Name As String In {"ID", "Module", "Component", "Original", "German"}
            t.Columns.Add(Name)
        Next
        t.Rows.Add("1", "Language", "", "byCode", "")
        t.Rows.Add("2", "other.Button", "TX_Button", "> Forward", "> Weiter")
        ds.WriteXml(Other, XmlWriteMode.WriteSchema)
    End Sub

    ''' <summary>
    ''' The editor from the assistant's language button in edit mode, with a stored window size: filter and
    ''' reset (a * in the filter matches itself), add and copy a column, delete a column (meta columns refused;
    ''' the next column keeps its text when a cell is in edit mode), save, display language, own translation,
    ''' open file; the grid follows the columns of its table. A standard file that cannot be read is reported,
    ''' and the editor opens with a new one.
    ''' </summary>
    Public Shared Sub TestTranslationEditor()
        WriteOther()
        For Each Stored As String() In {({"PosH", "0"}), ({"PosV", "0"}), ({"Width", "1000"}), ({"Height", "560"})}
            SetValue(Registry.CurrentUser, "Software\CALDATEC\Translations", Stored(0), Stored(1))
        Next
        Dim Output As String = RunProgram("CALDATEC Config Assistant.exe", """" & StepFile & """", "TranslationTests.EditTranslations", Input:="1|French|Italian", File:=Other)
        Check(Output.Contains("OUT size=1000x560 filtered=2 star=0 reset=True"), Output)
        Check(Output.Contains("OUT added=True copied=> Forward"), Output)
        Check(Output.Contains("MSGBOX Not allowed for this column") And Output.Contains("OUT deleted=False True True Suivant"), Output)
        Check(Output.Contains("OUT own=True True") And Output.Contains("OUT opened=2"), Output)
        Check(GetValue(Registry.CurrentUser, "Software\CALDATEC\Translations", "Language") = "4", "display language")
        Check(GetValue(Registry.CurrentUser, "Software\CALDATEC\Translations", "Width") <> "", "window position kept")
        Dim Broken As String = IO.Path.GetTempPath() & "lngBroken.xml"
        IO.File.WriteAllText(Broken, "<RsXml><Dialog>")
        SetValue(Registry.CurrentUser, "Software\CALDATEC\Translations", "xmlPath", Broken)
        Output = RunProgram("CALDATEC Config Assistant.exe", """" & StepFile & """", "TranslationTests.OpenEditor", Input:="1")
        Check(Output.Contains("MSGBOX Problems with loading dialoges from xml-file.") And Output.Contains("OUT editor rows=True"), Output)
    End Sub

    Public Shared Sub OpenEditor()
        InEditor(Sub()
                     Say("OUT editor rows=" & (Table.Rows.Count > 1))
                     Editor.Close()
                 End Sub)
    End Sub

    Public Shared Sub EditTranslations()
        InEditor(Sub()
                     Dim t As transLang = Editor()
                     Dim Forward As Integer = Table.Rows.IndexOf(Table.Select("Component = 'TX_Button1' AND Module = 'frmMain.Button1'")(0))
                     Click(t.ToolStripTextBoxFilter)
                     TypeText("> Forward")
                     Click(t.ToolStripButtonFilter)
                     Dim Filtered As Integer = t.DataGridView1.Rows.Count
                     Click(t.ToolStripButtonReset)
                     t.ToolStripTextBoxFilter.Text = ""
                     Click(t.ToolStripTextBoxFilter)
                     TypeText("For*ward")
                     Process.Start("xdotool", "key Return").WaitForExit()
                     Wait(500)
                     Dim Star As Integer = t.DataGridView1.Rows.Count
                     Click(t.ToolStripButtonReset)
                     Say("OUT size=" & t.Width & "x" & t.Height & " filtered=" & Filtered & " star=" & Star & " reset=" & (t.DataGridView1.Rows.Count = Table.Rows.Count))
                     Click(t.btnAdd)
                     Dim Added As Boolean = SameColumns()
                     t.DataGridView1.CurrentCell = t.DataGridView1.Rows(Forward).Cells(3)
                     Click(t.btnCopy)
                     Say("OUT added=" & Added & " copied=" & Table.Rows(Forward)("Italian").ToString)
                     t.DataGridView1.CurrentCell = t.DataGridView1.Rows(Forward).Cells(1)
                     Click(t.btnDelete)
                     Table.Rows(Forward)("French") = "Suivant"
                     t.DataGridView1.CurrentCell = t.DataGridView1.Rows(Forward).Cells(4)
                     t.DataGridView1.BeginEdit(True)
                     TypeText("Passwort")
                     Click(t.btnDelete)
                     Say("OUT deleted=" & Table.Columns.Contains("German") & " " & Table.Columns.Contains("Module") & " " & SameColumns() & " " & Table.Rows(Forward)("French").ToString)
                     Click(t.btnSave)
                     Click(t.ExtrasToolStripMenuItem)
                     Click(t.mnuMyLanguage)
                     t.ComboLanguage.SelectedIndex = 1
                     Click(t.btLangUpdate)
                     Click(t.ExtrasToolStripMenuItem)
                     Click(t.mnuOwnTrans)
                     Say("OUT own=" & Table.Rows.Count.Equals(t.DataGridView1.Rows.Count) & " " & SameColumns())
                     Click(t.ToolStripButtonOpen)
                     Say("OUT opened=" & t.DataGridView1.Rows.Count)
                     t.Close()
                 End Sub)
    End Sub

    ''' <summary>
    ''' Import: the empty German text of "&gt; Forward" is filled from another file with the same
    ''' Original, and kept when the editor closes.
    ''' </summary>
    Public Shared Sub TestImportFillsMissingTexts()
        WriteOther()
        Dim Output As String = RunProgram("CALDATEC Config Assistant.exe", """" & StepFile & """", "TranslationTests.ImportTranslations", Input:="1", File:=Other)
        Check(Output.Contains("OUT imported=> Weiter"), Output)
        Check(Output.Contains("MSGBOX Save changed records?"), Output)
        Check(IO.File.ReadAllText(DataRoot & "/SetupAssistant/lngMain.xml").Contains("&gt; Weiter"), "saved")
    End Sub

    Public Shared Sub ImportTranslations()
        InEditor(Sub()
                     Later(Sub()
                               Dim fi As frmImport = DirectCast(Form("frmImport"), frmImport)
                               fi.ComboColumn.Text = "German"
                               fi.btnImport.PerformClick()
                               fi.btnClose.PerformClick()
                           End Sub, "frmImport")
                     Click(Editor.ToolStripButtonImport)
                     Say("OUT imported=" & Table.Select("Component = 'TX_Button1' AND Module = 'frmMain.Button1'")(0)("German").ToString)
                     Editor.Close()
                 End Sub)
    End Sub

    ''' <summary>
    ''' Runs Script in the editor, opened with the language button of the edit mode after a right click
    ''' on the progress bar.
    ''' </summary>
    Shared Sub InEditor(ByVal Script As Action)
        Dim f As AlsaRix.frmMain = DirectCast(Form("frmMain"), AlsaRix.frmMain)
        Click(f.ProgressBar1, 3)
        Later(Script, "transLang")
        Click(f.ToolStripButton6)
    End Sub

End Class
