Imports System.Reflection

''' <summary>
''' Runs one program in this process, as "mono Tests.exe args" so that the program reads its own
''' arguments, and answers its dialogs: each message box is noted in the file HOST_LOG as "MSGBOX text" and closed,
''' InputBoxes (plain Forms) get the answers of HOST_INPUT in turn ("|" between them, the last one repeats), file
''' dialogs HOST_FILE. HOST_SCRIPT runs once when the first form shows, and the process ends after it.
''' </summary>
Module Host

    Dim WithEvents Watch As New Timer
    Dim Started As Boolean = False
    Dim Inputs As Integer = 0

    Function Run(ByVal args() As String) As Integer
        Watch.Interval = 200
        Watch.Start()
        ' Loaded by name, so that the tests' own references to the program are the same assembly.
        Dim Program As Assembly = Assembly.Load(AssemblyName.GetAssemblyName(Environment.GetEnvironmentVariable("HOST_PROGRAM")))
        Program.EntryPoint.Invoke(Nothing, New Object() {args})
        Return 0
    End Function

    Sub Say(ByVal Text As String)
        IO.File.AppendAllText(Environment.GetEnvironmentVariable("HOST_LOG"), Text & vbLf)
    End Sub

    Function Find(ByVal f As Control, ByVal Name As String) As Control
        Return f.Controls.Find(Name, True)(0)
    End Function

    Function Form(ByVal Name As String) As Form
        For Each f As Form In Application.OpenForms
            If f.Name = Name Then Return f
        Next
        Return Nothing
    End Function

    ''' <summary>Lets the program work for the given time.</summary>
    Sub Wait(ByVal Milliseconds As Integer)
        Dim Till As Date = Now.AddMilliseconds(Milliseconds)
        Do While Now < Till
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Private Sub Watch_Tick(sender As Object, e As EventArgs) Handles Watch.Tick
        Dim Forms As New List(Of Form)
        For Each f As Form In Application.OpenForms
            Forms.Add(f)
        Next
        For Each f As Form In Forms
            If f.GetType.Name = "MessageBoxForm" Then
                Dim Text As FieldInfo = f.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                Say("MSGBOX " & CStr(Text.GetValue(f)))
                Press(f, If(Environment.GetEnvironmentVariable("HOST_ANSWER") = "No", "No", "OK Yes"))
            ElseIf f.GetType.Name = "DialogForm" Then
                ' The file name box stands above the file type box.
                Dim Names = f.Controls.OfType(Of ComboBox)().Where(Function(c) c.GetType Is GetType(ComboBox)).OrderBy(Function(c) c.Top).First()
                Names.Text = Environment.GetEnvironmentVariable("HOST_FILE")
                Press(f, If(Names.Text = "", "Cancel", "Open Save"))
            ElseIf f.GetType Is GetType(Form) Then
                Dim Answers() As String = Environment.GetEnvironmentVariable("HOST_INPUT").Split("|"c)
                f.Controls.OfType(Of TextBox)().First().Text = Answers(Math.Min(Inputs, Answers.Length - 1))
                Inputs += 1
                Press(f, "OK")
            ElseIf f.Visible And Not Started And Environment.GetEnvironmentVariable("HOST_SCRIPT") <> "" Then
                Started = True
                ' From a timer of its own, so that this one goes on answering dialogs meanwhile.
                Later(AddressOf RunScript)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs Action once after half a second, and not before the form named Shown is shown when one is named,
    ''' while the script waits in a modal dialog.
    ''' </summary>
    Sub Later(ByVal Action As Action, Optional ByVal Shown As String = "")
        Dim Once As New Timer With {.Interval = 500}
        AddHandler Once.Tick, Sub()
                                  If Shown <> "" AndAlso Form(Shown) Is Nothing Then Exit Sub
                                  Once.Stop()
                                  Action()
                              End Sub
        Once.Start()
    End Sub

    Sub RunScript()
        Dim Script() As String = Environment.GetEnvironmentVariable("HOST_SCRIPT").Split("."c)
        Try
            GetType(Host).Assembly.GetType("Tests." & Script(0)).GetMethod(Script(1)).Invoke(Nothing, Nothing)
        Catch ex As Exception
            Say("SCRIPT ERROR " & ex.ToString)
        End Try
        Say("SCRIPT DONE")
        Environment.Exit(0)
    End Sub

    ''' <summary>
    ''' Clicks the middle of Target, a control, a toolbar or menu item or a list item, Times times with the X
    ''' server's mouse as a user does (the pointer first moves there), so that a target that is hidden, covered
    ''' or not where it is drawn is missed; Button 3 is the right button. The program then answers for half a
    ''' second.
    ''' </summary>
    Sub Click(ByVal Target As Object, Optional ByVal Button As Integer = 1, Optional ByVal Times As Integer = 1)
        Dim Owner As Control = If(TypeOf Target Is ToolStripItem, Target.Owner, If(TypeOf Target Is ListViewItem, Target.ListView, Target))
        Dim Area As Rectangle = If(Owner Is Target, Target.ClientRectangle, Target.Bounds)
        Dim At As Point = Owner.PointToScreen(New Point(Area.X + Area.Width \ 2, Area.Y + Area.Height \ 2))
        Process.Start("xdotool", "mousemove " & At.X & " " & At.Y).WaitForExit()
        Wait(200)
        Process.Start("xdotool", "click --repeat " & Times & " " & Button).WaitForExit()
        Wait(500)
    End Sub

    ''' <summary>Types Text with the X server's keyboard into the control that has the focus.</summary>
    Sub TypeText(ByVal Text As String)
        Process.Start("xdotool", "type """ & Text & """").WaitForExit()
        Wait(500)
    End Sub

    ''' <summary>Clicks the first button whose caption is one of Captions.</summary>
    Sub Press(ByVal f As Form, ByVal Captions As String)
        For Each b As Button In f.Controls.OfType(Of Button)()
            If Captions.Split(" "c).Contains(b.Text.Replace("&", "")) Then
                b.PerformClick()
                Exit Sub
            End If
        Next
    End Sub

End Module
