' Edits translation tables kept as DataSet XML files and applies them to the texts of forms and
' objects. Start picks the file for the calling program from a preset path or the registry.
' MyLanguage translates this dialog from the languages file and fills ComboLanguage. Init loads a
' file into RsXml through GetXmlRecordset, then walks the target with SearchControl or
' SearchVariants. The EditRow functions look up each text by Module and Component and return the
' translation in column L; for an unknown key they append a row and set ChangedSomething, which
' makes Init and Save rewrite the file. Paths, the dialog's language column and its window
' geometry are kept as values under the current user's Translations registry key.
Imports Microsoft.Win32

Public Class transLang

    ''' <summary>
    ''' Holds one table, "Dialog". Row 0 is a header row whose cells from column 3 on name the
    ''' languages. Rows added by the EditRow functions key one text by Module and Component, with
    ''' the source text in column 3 and translations in later columns. Init and several handlers
    ''' replace the DataSet with a fresh one before loading, so GetXmlRecordset starts without
    ''' tables.
    ''' </summary>
    Dim RsXml As DataSet                                    'the translation data store
    ''' <summary>
    ''' The file shown in the grid and written by Init and Save. MyLanguage blanks it for a moment
    ''' so that Init falls back to the registry or default languages file, then puts it back.
    ''' </summary>
    Dim xmlPath As String = ""                              'path of language xml module
    Dim MyXmlPath As String = ""                            'resetting of language xml path
    Dim dgSource As BindingSource                           'datagridsource
    ''' <summary>
    ''' Column index that EditRow_Text, EditRow_Tooltiptext and EditRow_Variants read translations
    ''' from. Init sets it from its Lang argument, and a negative value is turned back into 3.
    ''' </summary>
    Dim L As Integer = 3                                    'loop idx for languages
    ''' <summary>
    ''' Column index of the language this dialog itself is shown in. Start reads it from the
    ''' registry value Language and btLangUpdate_Click changes it; ComboLanguage shows it at list
    ''' position myLang - 3.
    ''' </summary>
    Dim myLang As Integer = 3                               'idx for current language
    ''' <summary>
    ''' Init stores its sender here. SearchControl and the other walkers prefix every Module key
    ''' with its type name, and Save translates it again after writing.
    ''' </summary>
    Dim Prog As Object                                      'programmer - calling parameter --> calling form or description of startup
    ''' <summary>
    ''' ValidateRecords treats the first Idx entries as IDs still in use and marks every other row
    ''' after row 0.
    ''' </summary>
    Dim Found1() As Integer                                 'used field for checking recordset. Have all records been changed
    Dim Idx As Integer = 0                                  'index for Found1 field
    Dim ChangedSomething As Boolean = False       'There were changed some values
    Dim txNotAlowed As String = "Not allowed for this column" 'error message
    Dim txSelOneCol As String = "Please select one field in a column" 'error message
    Dim txSave As String = "Save changed records?"                       'info text
    Dim txProblems As String = "Problems with loading dialoges from xml-file. "         'error message
    Dim txTotal As String = "Total Records"             'record counting caption
    Dim txVisible As String = "Records visible"         'record counting caption
    ''' <summary>
    ''' When set to an existing file before Start, it replaces the per-program registry value as the
    ''' displayed file.
    ''' </summary>
    Public Shared PresetXmlPath As String = ""          'predefined path of translation xml

    Private Sub frmLanguage_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Mono sizes a ToolStripTextBox by its text, so the empty filter box got no width; set before the panel below or a stored size lays out the toolbars.
        ToolStripTextBoxFilter.TextBox.MinimumSize = New Size(140, 0)
        ' Mono sizes TopToolStripPanel as if the MenuStrip shared its row, so it reaches down to the lowest toolbar.
        ToolStripContainer1.TopToolStripPanel.MinimumSize = New Size(0, ToolStrip1.Bottom)
        ' Mono paints the Transparent StatusStrip black under its black text, so it takes the form's colour.
        StatusStrip1.BackColor = BackColor
        'set load functions - form position
        GetSettings()
    End Sub

    ''' <summary>
    ''' Resolves the displayed file and reads the dialog language, then shows the dialog modally, so
    ''' Start returns only after the dialog closes. sender is used only through its ToString text.
    ''' </summary>
    Public Sub Start(ByVal sender As Object)
        'start translation manger with form update stuff or none
        RsXml = New DataSet("RsXml")
        dgSource = New BindingSource
        ' Keeps lookups off the ID, Module and Component columns, which have indexes 0 to 2.
        If L < 3 Then L = 3 'language 3 is German

        Try
            If PresetXmlPath <> "" And System.IO.File.Exists(PresetXmlPath) Then
                xmlPath = PresetXmlPath
            Else
                Dim zw As String
                ' The registry value name is the sender's text up to its first comma, with dots
                ' turned into underscores. For example, a sender whose text is "App.frmMain, Text:
                ' Main" reads value "App_frmMain"; without a comma the whole text is used.
                If InStr(sender.ToString, ",") > 0 Then
                    zw = Mid(sender.ToString, 1, InStr(sender.ToString, ",") - 1)
                Else
                    zw = Mid(sender.ToString, 1)
                End If
                zw = Replace(zw, ".", "_")
                xmlPath = read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\Translations\" & zw)
            End If

        Catch ex As Exception
            ' Any failure while resolving the path ends Start before the dialog is shown.
            MsgBox("Initializing Error: " & Err.Description, vbSystemModal)
            Exit Sub
        End Try

        'Get current language from registry
        Try
            ' A missing or empty value leaves myLang at 3. Non-numeric text makes Convert.ToInt32
            ' throw, and the Catch leaves myLang at 3 as well.
            Dim Lang As String = read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\Translations\Language")
            If Lang IsNot Nothing And Lang <> "" Then
                myLang = Convert.ToInt32(Lang)
            Else
                'myLang stays 3
            End If
        Catch ex As Exception
            'myLang stays 3
        End Try

        'show form for translation
        MyLanguage()
        ' Blocks until the dialog closes; FormClosed then runs Ende, which may offer to save.
        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' Loads two files in turn. First, with xmlPath blank, Init falls back to the registry xmlPath
    ''' value or the default Language.xml and translates C1 (this dialog when omitted) into column
    ''' myLang. That table's header row then fills ComboLanguage. Afterwards the displayed path and
    ''' L are restored, and Init reloads that file so the grid ends up showing it.
    ''' </summary>
    Private Sub MyLanguage(Optional ByVal C1 As Object = Nothing)
        'show actual translation file
        Dim DisplayedPath As String
        DisplayedPath = xmlPath   'path of actual displayed file
        Dim DisplayedL As Integer = L
        If C1 Is Nothing Then C1 = Me
        xmlPath = ""    'ensure to use language related standard setup file (Language.xml) from getXmlRecordset
        RsXml = Nothing
        RsXml = New DataSet("RsXml")
        Init(myLang, C1)    'update formular
        ComboLanguage.Items.Clear()
        Dim Col As Integer
        With RsXml.Tables(0).Rows(0)
            ' Entry k of the combo is row 0's text in column k + 3, so list position and column
            ' index always differ by 3. The same offset is used below and in btLangUpdate_Click.
            For Col = 3 To RsXml.Tables(0).Columns.Count - 1 'first 4 columns have meta data
                ComboLanguage.Items.Add(.Item(Col).ToString)
            Next
        End With
        ' With myLang 5 the third entry is selected. A myLang beyond the list makes this
        ' assignment throw.
        ComboLanguage.SelectedIndex = myLang - 3
        xmlPath = DisplayedPath   'reset to the actual displayed file
        RsXml = Nothing
        RsXml = New DataSet("RsXml")
        L = DisplayedL
        ' Without a sender no object is translated, and for a non-empty restored path Init stores
        ' nothing in the registry, so this call only refills RsXml and the grid.
        Init(L)        'load backup language file
    End Sub

    ''' <summary>
    ''' Loads the table into RsXml with lookups in column Lang and, when sender is given, translates
    ''' it. Path order is xmlpath2, then the current xmlPath, then registry value xmlPath, then
    ''' Language.xml under CommonApplicationData\CALDATEC\Translations. A path resolved from the
    ''' registry or the default is written back to value xmlPath. A path that was already set is
    ''' stored under the sender's own value name instead.
    ''' </summary>
    Sub Init(ByVal Lang As Integer, Optional ByVal sender As Object = Nothing, Optional ByVal xmlpath2 As String = "")
        'initialise Form - with language settings
        L = Lang
        ' FromArgb(100, colour) replaces only the alpha, so repeated Init calls keep both strips
        ' at alpha 100 instead of fading further. ToolStrip2 takes ToolStrip1's colour as just
        ' set.
        ToolStrip1.BackColor = Color.FromArgb(100, ToolStrip1.BackColor)
        ToolStrip2.BackColor = Color.FromArgb(100, ToolStrip1.BackColor)
        Me.RsXml = Nothing
        Me.RsXml = New DataSet("RsXml")

        'set translation xml path into registry
        Prog = sender
        ' The key is created when missing, before any value is written under it below.
        Using Key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\CALDATEC\Translations")
            If Key Is Nothing Then
                create_Sub_Key(RegistryRoot.CurrentUser, "Software\CALDATEC\Translations")
            End If
        End Using

        'get xml file path from registry
        If xmlpath2 <> "" Then xmlPath = xmlpath2
        If xmlPath = "" Then
            Try
                xmlPath = read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\Translations\xmlPath")
            Catch ex As Exception
                xmlPath = ""
            End Try

            'if xml path is not defined (not even by registry) then use it standard value
            If xmlPath = "" Then xmlPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & _
                "\CALDATEC\Translations\Language.xml"
            ' When the file is missing, only the default Translations folder is ensured, so that a
            ' later WriteXml to the default path finds its directory. The table itself then comes
            ' from GetXmlRecordset's empty-table branch.
            If System.IO.File.Exists(xmlPath) Then
                MyXmlPath = xmlPath
            Else
                Dim dirLB As New System.IO.DirectoryInfo(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & _
                "\CALDATEC\Translations")
                If dirLB.Exists Then

                Else
                    dirLB.Create()
                End If

            End If
            set_Key_Value(RegistryRoot.CurrentUser, "Software\CALDATEC\Translations\xmlPath", xmlPath)

        Else
            If sender IsNot Nothing Then
                Dim zw As String
                If InStr(sender.ToString, ",") > 0 Then
                    zw = Mid(sender.ToString, 1, InStr(sender.ToString, ",") - 1)
                Else
                    zw = Mid(sender.ToString, 1)
                End If
                zw = Replace(zw, ".", "_")
                set_Key_Value(RegistryRoot.CurrentUser, "Software\CALDATEC\Translations\" & zw, xmlPath)
            End If
        End If

        'load language information from xml
        Try
            ' Load failures are ignored here; GetXmlRecordset reports read errors with its own
            ' message.
            GetXmlRecordset(xmlPath)
        Catch ex As Exception

        End Try


        'translate form
        If Not (Prog Is Nothing) Then
            Try
                If TypeOf (Prog) Is Control Then
                    SearchControl(Prog)
                Else
                    SearchVariants(Prog)
                End If
            Catch ex As Exception
                Debug.Print("Prog= " & Prog.ToString)
                MsgBox("Init Error1 " & Prog.ToString & " - " & Err.Description, vbSystemModal)
                Try
                    SearchVariants(Prog)
                Catch ex2 As Exception
                    MsgBox("Init Error2 " & Prog.ToString & " - " & Err.Description, vbSystemModal)
                End Try

            End Try
        End If

        'Saving
        Try
            ' ChangedSomething is set by the EditRow functions when the walk met a key missing
            ' from the table, so the file is rewritten with the new rows. WriteSchema stores the
            ' column types, so a later ReadXml rebuilds ID as Int32.
            If ChangedSomething = True Then _
                RsXml.WriteXml(xmlPath, XmlWriteMode.WriteSchema)
            ChangedSomething = False    'after writing this will not be considered in the next prog
        Catch ex As Exception
            MsgBox("Init Error3 " & Prog.ToString & " - " & Err.Description, vbSystemModal)
        End Try


    End Sub

    ''' <summary>
    ''' Builds RsXml.Tables("Dialog"). An existing file is read as is. An empty path or a missing
    ''' file yields a new table with ID, Module, Component, Original and German plus header row 0. A
    ''' read error is reported and, as a missing file, yields that table too.
    ''' </summary>
    Private Sub GetXmlRecordset(Optional ByRef XmlFile As String = "")
        'get the xml content from the language xml
        'handling of xml data   
        'check if dataset tab is in dataset
        'finally bind a dataset to our DataGridView
        If RsXml.Tables.Count > 0 Then
            'Delete first empty row
            If RsXml.Tables("Dialog").Rows.Count > 0 Then
                ' Runs only when a table already exists: its rows are emptied but its columns are
                ' kept.
                RsXml.Tables("Dialog").Rows(0).Delete()
            End If
            RsXml.Tables("Dialog").Clear()
        End If

        Dim Problems As Boolean = False

        ' The loop runs at most twice. The first pass reads the file. Once a missing file or a
        ' failed read has set Problems, the second pass builds the empty table. An exception
        ' during that build finds Problems already True and falls through to Exit While instead of
        ' looping again.
        While True
            Try
                If XmlFile <> "" And Problems = False Then
                    If System.IO.File.Exists(XmlFile) Then
                        RsXml.ReadXml(XmlFile)
                    Else
                        Problems = True
                        Continue While
                    End If
                Else
                    If RsXml.Tables.Count = 0 Then
                        RsXml.Tables.Add(New DataTable("Dialog"))
                    End If

                    RsXml.Tables("Dialog").Columns.Add(New DataColumn("ID", GetType(Int32)))
                    RsXml.Tables("Dialog").Columns.Add(New DataColumn("Module", GetType(String)))
                    RsXml.Tables("Dialog").Columns.Add(New DataColumn("Component", GetType(String)))
                    RsXml.Tables("Dialog").Columns.Add(New DataColumn("Original", GetType(String)))
                    RsXml.Tables("Dialog").Columns.Add(New DataColumn("German", GetType(String)))

                    ' The header row added below is the first row, so it gets ID 1 and rows
                    ' appended later count up from 2.
                    RsXml.Tables("Dialog").Columns("ID").AutoIncrement = True
                    RsXml.Tables("Dialog").Columns("ID").AutoIncrementSeed = 1

                    Dim newRow As DataRow = RsXml.Tables("Dialog").NewRow
                    ' Row 0 is the header row: Module "Language" marks it, and its Original cell
                    ' "byCode" becomes the first ComboLanguage entry in MyLanguage. The German
                    ' cell stays empty until a language name is typed in.
                    newRow(1) = "Language"
                    newRow(2) = ""
                    newRow(3) = "byCode"
                    RsXml.Tables("Dialog").Rows.Add(newRow)
                End If

            Catch ex As Exception
                'Should not exist
                If Problems = False Then
                    MsgBox(txProblems & Err.Description, vbSystemModal)
                    Problems = True
                    ' Reset drops whatever tables and columns the partial read created, so the
                    ' next pass adds the five columns to a fresh "Dialog" table.
                    RsXml.Reset()   'what the failed read left
                    Continue While
                End If
            End Try
            Exit While
        End While

        ' Init can run before Start has created the BindingSource; the table is then loaded but
        ' not shown.
        If dgSource Is Nothing Then Exit Sub
        Try
            ' Mono's grid keeps its columns, and fails on a shorter table, when dgSource gets another table while it is bound.
            DataGridView1.DataSource = Nothing
            dgSource.DataSource = RsXml.Tables("Dialog")
            DataGridView1.DataSource = dgSource

            ' ID gets a narrow column and every other column, language columns included, gets 160
            ' pixels. WriteStatus runs here because the row counts have changed.
            If DataGridView1.Columns.Count > 0 Then
                DataGridView1.Columns(0).Width = 30
                WriteStatus()

                Dim I As Integer
                For I = 1 To DataGridView1.Columns.Count - 1
                    DataGridView1.Columns(I).Width = 160
                Next
            End If
        Catch ex As Exception
            Debug.Print(Err.Description)
        End Try

        Try
            ' Columns 0 to 3 hold ID, key and source text and are kept read-only, which also makes
            ' DeleteColumn_Click refuse them. A grid with fewer than four columns throws, and the
            ' remaining marks are skipped.
            If DataGridView1.Columns.Count > 0 Then
                DataGridView1.Columns(0).ReadOnly = True
                DataGridView1.Columns(1).ReadOnly = True
                DataGridView1.Columns(2).ReadOnly = True
                DataGridView1.Columns(3).ReadOnly = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Mono makes the grid's columns only when the grid is shown, after GetXmlRecordset marked the
    ''' meta columns, so they are marked here again.
    ''' </summary>
    Private Sub DataGridView1_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles DataGridView1.DataBindingComplete
        ' Math.Min keeps the loop inside the grid when it has fewer than four columns; with no
        ' columns it does not run at all.
        For I As Integer = 0 To Math.Min(3, DataGridView1.Columns.Count - 1)
            DataGridView1.Columns(I).ReadOnly = True
        Next
    End Sub

    ''' <summary>
    ''' Mono's grid makes its columns anew only when its DataSource is set to another object, not when
    ''' the table gets or loses a column, so it is bound anew.
    ''' </summary>
    Private Sub BindGrid()
        DataGridView1.DataSource = Nothing
        DataGridView1.DataSource = dgSource
    End Sub

    Private Sub ReadDialog()
        Dim I As Integer = 0
        With RsXml.Tables(0).Rows(0)
        End With
    End Sub

    ''' <summary>
    ''' Translates an object's string fields by reflection. The Module key is Prog's type name, a
    ''' dot and a name cut from myform's text. Each String field goes through EditRow_Variants, and
    ''' a non-empty result is written back into the field, so later uses of that field in the object
    ''' see the translated text.
    ''' </summary>
    Private Sub SearchVariants(ByVal myform As Object)
        Dim I As Integer
        Dim CompName As String = ""
        Dim CaptionName As String = ""
        Dim fieldInfos() As System.Reflection.FieldInfo
        Dim t As Type = Nothing
        Dim Mod1 As String = ""
        If TypeOf (myform) Is Form Then
            t = myform.GetType
            ' For a form the name is the text between the first dot and the first comma. For
            ' example, "App.frmMain, Text: Main" gives "frmMain", and with Prog of type frmMain
            ' the Module becomes "frmMain.frmMain". Other objects keep everything after the first
            ' dot.
            Mod1 = Mid(myform.ToString, InStr(myform.ToString, ".") + 1, InStr(myform.ToString, ",") - InStr(myform.ToString, ".") - 1)
        ElseIf TypeOf (myform) Is UserControl Then
            t = myform.GetType
            Mod1 = Mid(myform.ToString, InStr(myform.ToString, ".") + 1)
        Else
            Try
                t = myform.GetType
                Mod1 = Mid(myform.ToString, InStr(myform.ToString, ".") + 1)
            Catch ex As Exception
            End Try
        End If
        Mod1 = Prog.GetType.Name & "." & Mod1

        ' Takes instance fields only, public and non-public. A field holding Nothing gives
        ' CaptionName "", and EditRow_Variants then returns at once.
        fieldInfos = t.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
        For I = 0 To fieldInfos.Length - 1
            If fieldInfos(I).FieldType.FullName = "System.String" Then
                CompName = fieldInfos(I).Name
                CaptionName = CStr(fieldInfos(I).GetValue(myform))
                Dim Translated As String = EditRow_Variants(Mod1, CompName, CaptionName)
                If Translated <> "" Then
                    fieldInfos(I).SetValue(myform, Translated)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Handles fields whose names start with "tx" in any letter case, with Component key "VA_" plus
    ''' the field name; for example, field txSave in Module "frmMain.frmMain" matches Component
    ''' "VA_txSave". A found row returns column L, or column 3 when that cell is empty. A missing
    ''' row is appended with Txt as its column-3 text, ChangedSomething is set, and "" is returned
    ''' so the caller keeps its current value.
    ''' </summary>
    Private Function EditRow_Variants(ByVal Mod1 As String, ByVal Comp1 As String, ByVal Txt As String) As String
        'search for starting "tx" -> for Caption variables
        If L < 0 Then L = 3
        'Txt --> German expression in visual code = key of translation
        If Txt = "" Then Return ""
        If Mid(Comp1, 1, 2).ToLower <> "tx" Then
            Return ""
        End If
        Dim komp = "VA_" & Comp1
        ' When keys are duplicated only the first matching row counts.
        Dim Rows() As DataRow = RsXml.Tables(0).Select("Module = '" & Mod1 & "' AND Component = '" & komp & "'")

        'search comp, if includes Txt: return Txt in that language
        If Rows.Length > 0 Then
            With Rows(0)
                Dim TxtRet As String = Rows(0).Item(L).ToString
                ' DBNull's ToString is "", so an untranslated cell also falls back to column 3.
                If TxtRet = "" Then
                    Return .Item(3).ToString
                Else
                    Return TxtRet
                End If
            End With
        Else
            'add new line & returns Txt
            Dim newRow As DataRow = RsXml.Tables(0).NewRow
            newRow(1) = Mod1
            newRow(2) = komp
            newRow(3) = Txt
            RsXml.Tables(0).Rows.Add(newRow)
            ChangedSomething = True
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Same lookup as EditRow_Variants, but with Component prefix "TX_" and no empty-text check, so
    ''' a control with empty text still gets a row, e.g. Component "TX_btnOK".
    ''' </summary>
    Private Function EditRow_Text(ByVal Mod1 As String, ByVal Comp1 As String, ByVal Txt As String) As String
        If L < 0 Then L = 3
        'Txt --> German expression in visual code = key of translation
        Dim komp = "TX_" & Comp1
        Dim Rows() As DataRow = RsXml.Tables(0).Select("Module = '" & Mod1 & "' AND Component = '" & komp & "'")

        'search comp, if includes Txt: return Txt in that language
        If Rows.Length > 0 Then
            With Rows(0)
                Dim TxtRet As String = Rows(0).Item(L).ToString
                If TxtRet = "" Then
                    Return .Item(3).ToString
                Else
                    Return TxtRet
                End If
            End With
        Else
            'add new line & returns Txt
            Dim newRow As DataRow = RsXml.Tables(0).NewRow
            newRow(1) = Mod1
            newRow(2) = komp
            newRow(3) = Txt
            RsXml.Tables(0).Rows.Add(newRow)
            ChangedSomething = True
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Same lookup with prefix "TT_", so every item passed in gets a row even when its tooltip is
    ''' empty. No return type is declared, so the function returns Object and callers convert the
    ''' result to String.
    ''' </summary>
    Private Function EditRow_Tooltiptext(ByVal Mod1 As String, ByVal Comp1 As String, ByVal Ttt As String)
        If L < 0 Then L = 3
        'Txt --> German expression in visual code = key of translation
        Dim komp = "TT_" & Comp1
        Dim Rows() As DataRow = RsXml.Tables(0).Select("Module = '" & Mod1 & "' AND Component = '" & komp & "'")

        'search comp, if includes Txt: return Txt in that language
        If Rows.Length > 0 Then
            With Rows(0)
                Dim TxtRet As String = Rows(0).Item(L).ToString
                If TxtRet = "" Then
                    Return .Item(3).ToString
                Else
                    Return TxtRet
                End If
            End With
        Else
            'add new line & returns Txt
            Dim newRow As DataRow = RsXml.Tables(0).NewRow
            newRow(1) = Mod1
            newRow(2) = komp
            newRow(3) = Ttt
            RsXml.Tables(0).Rows.Add(newRow)
            ChangedSomething = True
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Walks a drop-down item's children recursively; mi is late bound and needs DropDownItems and
    ''' Name. Only ToolStripMenuItems are translated and descended into, so separators and other
    ''' items are skipped. For example, item mnuOpen under mnuFile with Prog of type frmMain gives
    ''' Module "frmMain.mnuFile" and Components "TX_mnuOpen" and "TT_mnuOpen". An unnamed item is
    ''' not translated, but its children still are.
    ''' </summary>
    Private Sub SearchSubItems(ByVal mi As Object)
        For Each P In mi.DropDownItems
            If TypeOf (P) Is ToolStripMenuItem Then
                Dim TSMI As ToolStripMenuItem = P
                'Translate text
                If TSMI.Name <> "" And mi.Name <> "" Then
                    Dim ZW As String = EditRow_Text(Prog.GetType.Name & "." & mi.Name, TSMI.Name, TSMI.Text)
                    If ZW <> "" Then TSMI.Text = ZW
                    Dim ZW2 As String = EditRow_Tooltiptext(Prog.GetType.Name & "." & mi.Name, TSMI.Name, TSMI.ToolTipText)
                    If ZW2 <> "" Then TSMI.ToolTipText = ZW2
                End If
                SearchSubItems(P)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each child is searched first and then translated by its type, so a container's contents are
    ''' done before its own caption. For an ordinary control the Module is Prog's type name, the
    ''' parent's name and the control's name: btnOK in pnlBottom on frmMain gives Module
    ''' "frmMain.pnlBottom.btnOK" and Component "TX_btnOK". The control passed in is itself
    ''' translated only when it is a Form or a UserControl.
    ''' </summary>
    Private Sub SearchControl(ByVal Ctrl As Control)
        'Translation is setting the translated text into the name of the control
        'and searching the translation tables for the right text var
        Dim Mod1 As String = ""

        Try
            'Note: don't change order of TypeOf questions, begin with special types first!

            'Form
            If TypeOf (Ctrl) Is Form Then
                Dim fc As Form = CType(Ctrl, Form)
                SearchVariants(Ctrl)

                ' Window titles use the fixed Module "MainForm", so forms are told apart only by
                ' Component "TX_" plus the form name.
                If fc.Name <> "" Then
                    Dim ZW As String = EditRow_Text("MainForm", fc.Name, fc.Text)
                    If ZW <> "" Then fc.Text = ZW
                End If

            End If

            'User Control
            Try
                If TypeOf (Ctrl) Is UserControl Then
                    SearchVariants(Ctrl)
                End If

            Catch ex As Exception
                MsgBox(Err.Description, vbSystemModal)
            End Try

            'Menu Items
            'There can be found an extremely unhealthy mix of MenuStrip and ToolStrip
            For Each ct2 As Control In Ctrl.Controls()
                Debug.Print("Control= " & ct2.Name)
                ' Recursing before the type checks also reaches the contents of GroupBoxes,
                ' TabPages and other containers. A ToolStrip's items are not Controls, so they are
                ' handled in the branch below.
                SearchControl(ct2)

                'ToolStrip contains different items
                If TypeOf (ct2) Is ToolStrip Then
                    Dim ts As ToolStrip = CType(ct2, ToolStrip)
                    Try
                        For Each toolitm In ts.Items
                            If TypeOf (toolitm) Is ToolStripButton Then
                                Dim tb As ToolStripButton = toolitm

                                If tb.Name <> "" And ts.Name <> "" Then
                                    Dim Mod2, ZW, ZW2 As String
                                    Try
                                        ' The Module is Prog's type name and the strip's name,
                                        ' with the strip's grandparent between them when there is
                                        ' one. A strip in the top panel of ToolStripContainer1 on
                                        ' frmMain gives "frmMain.ToolStripContainer1.ToolStrip1";
                                        ' a strip placed directly on a form without a parent
                                        ' usually gets "frmMain.ToolStrip1".
                                        Mod2 = Prog.GetType.Name & "." & ts.Name
                                        If Not (ts.Parent Is Nothing) Then
                                            If Not (ts.Parent.Parent Is Nothing) Then
                                                Mod2 = Prog.GetType.Name & "." & ts.Parent.Parent.Name & "." & ts.Name
                                            End If
                                        End If
                                    Catch ex As Exception
                                        Mod2 = Prog.GetType.Name & "." & ts.Name
                                    End Try

                                    ZW = EditRow_Text(Mod2, tb.Name, tb.Text)
                                    If ZW <> "" Then
                                        tb.Text = ZW
                                    End If
                                    ZW2 = EditRow_Tooltiptext(Mod2, tb.Name, tb.ToolTipText)
                                    If ZW2 <> "" Then tb.ToolTipText = ZW2
                                End If

                            ElseIf TypeOf (toolitm) Is ToolStripComboBox Then
                                Dim cb As ToolStripComboBox = toolitm

                                If cb.Name <> "" And ts.Name <> "" Then
                                    Dim Mod2, ZW, ZW2 As String
                                    Try
                                        Mod2 = Prog.GetType.Name & "." & ts.Name
                                        If Not (ts.Parent Is Nothing) Then
                                            If Not (ts.Parent.Parent Is Nothing) Then
                                                Mod2 = Prog.GetType.Name & "." & ts.Parent.Parent.Name & "." & ts.Name
                                            End If
                                        End If
                                    Catch ex As Exception
                                        Mod2 = Prog.GetType.Name & "." & ts.Name
                                    End Try

                                    ZW = EditRow_Text(Mod2, cb.Name, cb.Text)
                                    If ZW <> "" Then
                                        cb.Text = ZW
                                    End If
                                    ZW2 = EditRow_Tooltiptext(Mod2, cb.Name, cb.ToolTipText)
                                    If ZW2 <> "" Then
                                        cb.ToolTipText = ZW2
                                    End If
                                End If


                            ElseIf TypeOf (toolitm) Is ToolStripMenuItem Then
                                Dim mnuitm As ToolStripMenuItem = toolitm

                                If mnuitm.Name <> "" And ts.Name <> "" Then
                                    Dim Mod2, ZW, ZW2 As String
                                    Try
                                        Mod2 = Prog.GetType.Name & "." & ts.Name
                                        If Not (ts.Parent Is Nothing) Then
                                            If Not (ts.Parent.Parent Is Nothing) Then
                                                Mod2 = Prog.GetType.Name & "." & ts.Parent.Parent.Name & "." & ts.Name
                                            End If
                                        End If
                                    Catch ex As Exception
                                        Mod2 = Prog.GetType.Name & "." & ts.Name
                                    End Try

                                    ZW = EditRow_Text(Mod2, mnuitm.Name, mnuitm.Text)
                                    If ZW <> "" Then mnuitm.Text = ZW
                                    ZW2 = EditRow_Tooltiptext(Mod2, mnuitm.Name, mnuitm.ToolTipText)
                                    If ZW2 <> "" Then mnuitm.ToolTipText = ZW2
                                End If

                                ' The drop-down entries take the menu item's own name as Module
                                ' suffix, not Mod2.
                                SearchSubItems(mnuitm)
                            ElseIf TypeOf (toolitm) Is ToolStripSplitButton Then
                                Dim SPB As ToolStripSplitButton = toolitm

                                If SPB.Name <> "" And ts.Name <> "" Then
                                    Dim Mod2 As String = ""
                                    Dim ZW, ZW2 As String

                                    Try
                                        ' Unlike the branches above, a strip without a parent
                                        ' throws here, and the Catch produces the same two-part
                                        ' Module.
                                        If ts.Parent.Parent IsNot Nothing Then
                                            Mod2 = Prog.GetType.Name & "." & ts.Parent.Parent.Name & "." & ts.Name
                                        Else
                                            Mod2 = Prog.GetType.Name & "." & ts.Name
                                        End If
                                    Catch ex As Exception
                                        Mod2 = Prog.GetType.Name & "." & ts.Name
                                    End Try

                                    ZW = EditRow_Text(Mod2, SPB.Name, SPB.Text)
                                    If ZW <> "" Then SPB.Text = ZW
                                    ZW2 = EditRow_Tooltiptext(Mod2, SPB.Name, SPB.ToolTipText)
                                    If ZW2 <> "" Then SPB.ToolTipText = ZW2
                                End If

                                SearchSubItems(SPB)
                            End If
                        Next
                    Catch ex As Exception
                        MsgBox(Err.Description, vbSystemModal)
                    End Try

                    'Button
                ElseIf TypeOf (ct2) Is Button Then
                    Try
                        Dim BTN As Button = ct2
                        If BTN.Name <> "" And ct2.Name <> "" Then
                            If ct2.Parent.Name <> "" Then
                                Mod1 = Prog.GetType.Name & "." & ct2.Parent.Name & "." & ct2.Name
                            Else
                                Mod1 = Prog.GetType.Name & "." & ct2.Name
                            End If

                            Dim ZW As String = EditRow_Text(Mod1, BTN.Name, BTN.Text)
                            If ZW <> "" Then BTN.Text = ZW
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description, vbSystemModal)
                    End Try

                    'Label
                ElseIf TypeOf (ct2) Is Label Then
                    Try
                        Dim LBL As Label = ct2
                        If LBL.Name <> "" And ct2.Name <> "" Then
                            If ct2.Parent.Name <> "" Then
                                Mod1 = Prog.GetType.Name & "." & ct2.Parent.Name & "." & ct2.Name
                            Else
                                Mod1 = Prog.GetType.Name & "." & ct2.Name
                            End If

                            Dim ZW As String = EditRow_Text(Mod1, LBL.Name, LBL.Text)
                            If ZW <> "" Then LBL.Text = ZW
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description, vbSystemModal)
                    End Try

                    'RadioButton
                ElseIf TypeOf (ct2) Is RadioButton Then
                    Try
                        Dim RB As RadioButton = ct2
                        If RB.Name <> "" And ct2.Name <> "" Then
                            If ct2.Parent.Name <> "" Then
                                Mod1 = Prog.GetType.Name & "." & ct2.Parent.Name & "." & ct2.Name
                            Else
                                Mod1 = Prog.GetType.Name & "." & ct2.Name
                            End If

                            Dim ZW As String = EditRow_Text(Mod1, RB.Name, RB.Text)
                            If ZW <> "" Then RB.Text = ZW
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description, vbSystemModal)
                    End Try

                    'CheckBox
                ElseIf TypeOf (ct2) Is CheckBox Then
                    Try
                        Dim CK As CheckBox = ct2
                        If CK.Name <> "" And ct2.Name <> "" Then
                            If ct2.Parent.Name <> "" Then
                                Mod1 = Prog.GetType.Name & "." & ct2.Parent.Name & "." & ct2.Name
                            Else
                                Mod1 = Prog.GetType.Name & "." & ct2.Name
                            End If

                            Dim ZW As String = EditRow_Text(Mod1, CK.Name, CK.Text)
                            If ZW <> "" Then CK.Text = ZW
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description, vbSystemModal)
                    End Try

                    'Group box
                ElseIf TypeOf (ct2) Is GroupBox Then
                    Try
                        Dim GP As GroupBox = ct2
                        If GP.Name <> "" And ct2.Name <> "" Then
                            If ct2.Parent.Name <> "" Then
                                Mod1 = Prog.GetType.Name & "." & ct2.Parent.Name & "." & ct2.Name
                            Else
                                Mod1 = Prog.GetType.Name & "." & ct2.Name
                            End If

                            Dim ZW As String = EditRow_Text(Mod1, GP.Name, GP.Text)
                            If ZW <> "" Then GP.Text = ZW
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description, vbSystemModal)
                    End Try

                ElseIf TypeOf (ct2) Is TabPage Then
                    Try
                        Dim TP As TabPage = ct2
                        If TP.Name <> "" And ct2.Name <> "" Then
                            If ct2.Parent.Name <> "" Then
                                Mod1 = Prog.GetType.Name & "." & ct2.Parent.Name & "." & ct2.Name
                            Else
                                Mod1 = Prog.GetType.Name & "." & ct2.Name
                            End If

                            Dim ZW As String = EditRow_Text(Mod1, TP.Name, TP.Text)
                            If ZW <> "" Then TP.Text = ZW
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description, vbSystemModal)
                    End Try

                Else

                End If
            Next
        Catch ex As Exception
            ' An exception outside the inner Try blocks stops the walk over the remaining children
            ' of this control after the message.
            MsgBox(Err.Description, vbSystemModal)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the Module of each row with "#Not found#" when its ID is not among Found1(0) to
    ''' Found1(Idx - 1); row 0, the header, is skipped. A row whose ID cannot be converted makes
    ''' CInt throw, and the Catch silently ends the whole pass.
    ''' </summary>
    Private Sub ValidateRecords()
        'is used to find old records
        Try
            Dim I As Integer = 0
            Dim r As DataRow
            Dim Found As Boolean = False
            For I = 1 To RsXml.Tables(0).Rows.Count - 1
                r = RsXml.Tables(0).Rows(I)
                Dim RowID As Integer = CInt(r(0))
                Found = False
                For J = 0 To Idx - 1
                    If RowID = Found1(J) Then
                        Found = True
                        Exit For
                    End If
                Next
                If Found = False Then
                    r(1) = "#Not found#"
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Stores the dialog's position and size under the Translations key; GetSettings reads the same
    ''' four values on Load.
    ''' </summary>
    Private Sub SaveSettings()
        If Registry.CurrentUser.OpenSubKey("Software\CALDATEC\Translations") Is Nothing Then
            create_Sub_Key(RegistryRoot.CurrentUser, "Software\CALDATEC\Translations")
        End If

        set_Key_Value(RegistryRoot.CurrentUser, "Software\CALDATEC\Translations\PosH", Left)
        set_Key_Value(RegistryRoot.CurrentUser, "Software\CALDATEC\Translations\PosV", Top)
        set_Key_Value(RegistryRoot.CurrentUser, "Software\CALDATEC\Translations\Width", Width)
        set_Key_Value(RegistryRoot.CurrentUser, "Software\CALDATEC\Translations\Height", Height)
    End Sub

    Private Sub GetSettings()
        Try
            ' Values are applied in order, and the first one that fails ends the Try. Earlier
            ' values stay applied and the rest keep their designer values.
            Left = read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\Translations\PosH")
            Top = read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\Translations\PosV")
            Width = read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\Translations\Width")
            Height = read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\Translations\Height")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes only when ChangedSomething is True, which the EditRow functions, Ende and
    ''' btnSave_Click set. Plain grid edits do not set it, so this button alone does not write them.
    ''' Afterwards Prog is walked again so the calling form shows the current texts.
    ''' </summary>
    Private Sub Save(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' Behandelt das Click-Ereignis der "Daten Speichern"-Schaltfläche (ToolStripButton1).
        SaveSettings()
        If ChangedSomething = True Then
            RsXml.WriteXml(xmlPath, XmlWriteMode.WriteSchema)
            RsXml.AcceptChanges()   'saved rows don't ask for saving again on closing
        End If
        ChangedSomething = False    'after writing this will not be considered in the next prog
        If Not (Prog Is Nothing) Then SearchControl(Prog)
    End Sub

    Private Sub Ende() Handles Me.FormClosed
        ' GetChanges is Nothing when no row was added, changed or deleted since the last
        ' AcceptChanges, so closing right after Save asks nothing. A Yes sets ChangedSomething so
        ' that Save writes.
        If RsXml.GetChanges() Is Nothing Then
        Else
            If MsgBox(txSave, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ChangedSomething = True
                Save(Nothing, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reloads the file named by the registry xmlPath value into the grid. Passing it as xmlpath2
    ''' without a sender means Init writes nothing back; if the value is empty, Init falls back to
    ''' the default Language.xml and stores that path.
    ''' </summary>
    Private Sub mnuOwnTranslation_Click(sender As System.Object, e As System.EventArgs) Handles mnuOwnTrans.Click
        'Change to own translation
        xmlPath = read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\Translations\xmlPath")

        RsXml = Nothing
        RsXml = New DataSet("RsXml")
        Init(myLang, , xmlPath)
        DataGridView1.Refresh()
    End Sub

    ''' <summary>
    ''' The new String column is appended last and becomes a further language column. Its header-row
    ''' cell is empty, so MyLanguage lists it as an empty entry until a name is typed into row 0.
    ''' BindGrid rebinds the grid so it shows the column.
    ''' </summary>
    Private Sub NewColumn_Click(sender As System.Object, e As System.EventArgs) Handles btnAdd.Click
        Dim zw As String = InputBox("Enter column name", "New Column")
        Dim newColumn As New DataColumn(zw)
        newColumn.DataType = Type.GetType("System.String")
        RsXml.Tables(0).Columns.Add(newColumn)
        BindGrid()
        DataGridView1.Refresh()

    End Sub

    ''' <summary>
    ''' A selected whole row, or any number of selected cells other than one, is refused. The table
    ''' column is found by matching the grid column's Name against ColumnName, and read-only columns
    ''' are refused.
    ''' </summary>
    Private Sub DeleteColumn_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click
        Dim Col As Integer = 0
        Col = DataGridView1.SelectedRows.Count
        If Col > 0 Then
            MsgBox(txSelOneCol, vbSystemModal)
        Else
            Col = DataGridView1.SelectedCells.Count
            If Col <> 1 Then
                MsgBox(txSelOneCol, vbSystemModal)
            Else
                Dim I As Integer 'loop index
                Col = DataGridView1.SelectedCells(0).ColumnIndex
                Dim ColName As String = DataGridView1.Columns(Col).Name
                Dim ColIndex As Integer
                For I = 0 To RsXml.Tables(0).Columns.Count - 1
                    ' The last matching name wins; ColIndex stays 0 when none matches.
                    If RsXml.Tables(0).Columns(I).ColumnName = ColName Then
                        ColIndex = I
                    End If
                Next
                If DataGridView1.Columns(Col).ReadOnly = True Then
                    MsgBox(txNotAlowed, vbSystemModal)
                Else
                    ' Mono ends a cell's edit into the column that takes the removed column's index, so the edit is ended first.
                    DataGridView1.EndEdit()
                    RsXml.Tables(0).Columns.Remove(RsXml.Tables(0).Columns(ColIndex).ColumnName)
                    BindGrid()
                    DataGridView1.Refresh()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies a whole column into a new one: NewColumn_Click asks for the name and appends the
    ''' column, which is then the last index. For example, with five columns and a cell in German
    ''' (index 4) selected, column 5 gets every row's German text, including row 0's language name.
    ''' A row whose copy fails is skipped.
    ''' </summary>
    Private Sub btnCopy_Click(sender As System.Object, e As System.EventArgs) Handles btnCopy.Click
        'Copy content of cell to new column
        Dim Col As Integer = 0
        Dim newCol As Integer = 0
        Col = DataGridView1.SelectedCells.Count
        If Col = 1 Then
            Col = DataGridView1.SelectedCells(0).ColumnIndex
            Dim ColName As String = DataGridView1.Columns(Col).Name
            'Create new column
            NewColumn_Click(Nothing, Nothing)
            newCol = RsXml.Tables(0).Columns.Count - 1
            'find colIdx
            Dim I, ColX As Integer
            For I = 0 To RsXml.Tables(0).Columns.Count - 1
                If RsXml.Tables(0).Columns(I).ColumnName = ColName Then
                    ColX = I
                End If
            Next
            For Each tr As DataRow In RsXml.Tables(0).Rows
                Try
                    tr(newCol) = tr(ColX)
                Catch ex As Exception

                End Try
            Next

            DataGridView1.Refresh()
        Else
            MsgBox(txSelOneCol, vbSystemModal)
        End If
    End Sub

    Private Sub mnuMyLanguage_Click(sender As System.Object, e As System.EventArgs) Handles mnuMyLanguage.Click
        ' Shows the language toolbar and raises the top panel's minimum height to that toolbar's
        ' bottom edge, so the panel does not clip it.
        ToolStrip2.Visible = True
        ToolStripContainer1.TopToolStripPanel.MinimumSize = New Size(0, ToolStrip2.Bottom)
    End Sub

    Private Sub btLangUpdate_Click(sender As System.Object, e As System.EventArgs) Handles btLangUpdate.Click
        'Change the primary language
        myLang = ComboLanguage.SelectedIndex + 3
        set_Key_Value(RegistryRoot.CurrentUser, "Software\CALDATEC\Translations\Language", myLang.ToString)
        MyLanguage()
    End Sub

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        ' Forces a write even when only grid cells changed, then clears the flag again.
        ChangedSomething = True
        Save(Nothing, Nothing)
        ChangedSomething = False
    End Sub

    Private Sub ToolStripButtonOpen_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButtonOpen.Click
        Try
            Dim Pth As String = OpenFile("", ".xml")
            ' An empty result leaves the displayed file as it is. Otherwise MyLanguage translates
            ' this dialog and then loads the chosen path, which it restores into xmlPath, into the
            ' grid.
            If Pth <> "" Then
                xmlPath = Pth
                MyLanguage()
            End If
        Catch ex As Exception
            MsgBox(Err.Description, vbSystemModal)
        End Try
    End Sub

    Private Sub ToolStripButtonImport_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButtonImport.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim pth As String = OpenFile("", ".xml")
            If pth <> "" Then
                ' The source file goes into a DataSet of its own. MyLanguage(fi) passes fi to Init
                ' for translation and reloads the displayed file into RsXml, and only then are
                ' RsXml and the source handed to fi. Finally restores the cursor on every path.
                Dim xmlSource As New DataSet
                xmlSource.ReadXml(pth)

                Dim fi As New frmImport
                MyLanguage(fi)
                fi.xmlMain = RsXml
                fi.xmlSource = xmlSource
                'Import missing text elements from other files with the same value
                fi.ShowDialog()
                fi.Dispose()
            End If
        Catch ex As Exception
            MsgBox(Err.Description, vbSystemModal)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    Private Sub SetFilter()
        If ToolStripTextBoxFilter.Text <> "" Then
            ' Quotes are doubled, and *, %, [ and ] are put in brackets so that they match
            ' themselves. For example, O'Neil gives "[Module] like '%O''Neil%' or [Component] like
            ' '%O''Neil%' ..." over every string column; ID is Int32 and left out.
            Dim filterStr As String = "%" & Replace(System.Text.RegularExpressions.Regex.Replace(ToolStripTextBoxFilter.Text, "[\[\]*%]", "[$0]"), "'", "''") & "%"
            Dim SQLfilter As String = ""
            Dim first As Integer = 0

            ' Only String columns are searched, since LIKE needs text, so typing an ID finds
            ' nothing unless it appears in a text column.
            For Each col As DataColumn In RsXml.Tables(0).Columns
                Dim Columnname As String = col.ColumnName
                If col.DataType Is GetType(String) Then
                    If first > 0 Then SQLfilter &= " or "
                    SQLfilter &= "[" & Columnname & "] like '" & filterStr & "'"

                    first += 1
                Else

                End If
            Next

            ' BindingSource.Filter hands the expression to the table's view, so the grid shows
            ' only matching rows, or none when nothing matches.
            dgSource.Filter = SQLfilter

        Else
            dgSource.Filter = ""
        End If

        WriteStatus()

    End Sub

    Private Sub ToolStripButtonFilter_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButtonFilter.Click
        SetFilter()
    End Sub

    Private Sub ToolStripButtonReset_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButtonReset.Click
        ' Clears the filter but not the text box, so Enter or the filter button applies the same
        ' text again.
        dgSource.Filter = ""
        WriteStatus()
    End Sub

    Private Sub ToolStripTextBoxFilter_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles ToolStripTextBoxFilter.KeyDown
        ' Only Enter applies the filter; typing alone does not.
        If e.KeyCode = Keys.Enter Then
            SetFilter()
        End If
    End Sub

    Private Sub WriteStatus()
        ' The total counts every table row, header row 0 included, while the visible count is the
        ' grid's rows, which follow the filter, e.g. "Total Records: 120 - Records visible: 7".
        ToolStripStatusLabel1.Text = txTotal & ": " & RsXml.Tables(0).Rows.Count.ToString &
            " - " & txVisible & ": " & DataGridView1.Rows.Count.ToString
    End Sub

End Class
