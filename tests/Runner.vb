Imports System.Reflection
Imports Microsoft.Win32

''' <summary>
''' Runs every Public Shared Sub whose name starts with "Test" in the classes of this assembly and
''' ends with the line "N passed, N failed". Started with HOST_PROGRAM set, it is the host of one
''' program run instead (see Host).
''' </summary>
Module Runner

    Public ReadOnly DataRoot As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "/CALDATEC"
    Public ReadOnly Bin As String = AppDomain.CurrentDomain.BaseDirectory
    Public ReadOnly Stubs As String = IO.Path.GetFullPath(Bin & "../../stubs")
    Public ReadOnly UpdateUrl As String = "http://127.0.0.1:18080"
    Public ReadOnly AssistantKey As String = "Software\Microsoft\Windows\CurrentVersion\Uninstall\{F59ED935-8F5D-4885-BB4A-D32525FC0500}"
    Public ReadOnly Uninstall As String = "Software\Microsoft\Windows\CurrentVersion\Uninstall"

    Function Main(ByVal args() As String) As Integer
        If Environment.GetEnvironmentVariable("HOST_PROGRAM") <> "" Then Return Host.Run(args)
        Dim Filter As String = If(args.Length > 0, args(0), "")
        Dim Server As Process = Process.Start("python3", """" & Stubs & "/update_server.py"" 18080")
        Dim SqlServer As Process = Process.Start("python3", """" & Stubs & "/sql_server.py"" 14330 lim secret")
        Dim Passed As Integer = 0, Failed As Integer = 0
        For Each t As Type In GetType(Runner).Assembly.GetTypes()
            For Each m As MethodInfo In t.GetMethods(BindingFlags.Public Or BindingFlags.Static)
                If Not m.Name.StartsWith("Test") Or Not (t.Name & "." & m.Name).Contains(Filter) Then Continue For
                Reset()
                Try
                    m.Invoke(Nothing, Nothing)
                    Passed += 1
                    Console.WriteLine("PASS " & t.Name & "." & m.Name)
                Catch ex As TargetInvocationException
                    Failed += 1
                    Console.WriteLine("FAIL " & t.Name & "." & m.Name & ": " & ex.InnerException.ToString)
                End Try
            Next
        Next
        Reset()
        For Each Stub As Process In {Server, SqlServer}
            If Not Stub.HasExited Then Stub.Kill()
        Next
        Console.WriteLine(Passed & " passed, " & Failed & " failed")
        Return If(Failed = 0, 0, 1)
    End Function

    ''' <summary>
    ''' Each test starts without the programs' registry values and data folder.
    ''' </summary>
    Sub Reset()
        Registry.CurrentUser.DeleteSubKeyTree("Software\CALDATEC", False)
        Registry.LocalMachine.DeleteSubKeyTree(Uninstall, False)
        Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Microsoft\Microsoft SQL Server", False)
        If IO.Directory.Exists(DataRoot) Then IO.Directory.Delete(DataRoot, True)
    End Sub

    Sub Check(ByVal Condition As Boolean, ByVal What As String)
        If Not Condition Then Throw New Exception(What)
    End Sub

    Sub SetValue(ByVal Root As RegistryKey, ByVal Key As String, ByVal Name As String, ByVal Value As String)
        Using k As RegistryKey = Root.CreateSubKey(Key)
            k.SetValue(Name, Value)
        End Using
    End Sub

    Function GetValue(ByVal Root As RegistryKey, ByVal Key As String, ByVal Name As String) As String
        Using k As RegistryKey = Root.OpenSubKey(Key)
            If k Is Nothing Then Return ""
            Return CStr(k.GetValue(Name, ""))
        End Using
    End Function

    ''' <summary>
    ''' Runs Program (an exe beside this one) with Args under this assembly as its host and
    ''' returns what the host noted. Script names a Shared Sub "Class.Method" of this assembly
    ''' that the host calls once the first form shows; Input answers InputBoxes and File the file
    ''' dialogs; Answer "No" answers the Yes/No questions.
    ''' </summary>
    ''' <summary>The processes whose command line holds Part, ended after they are counted.</summary>
    Function EndProcesses(ByVal Part As String) As List(Of String)
        Dim Found As New List(Of String)
        For Each p As Process In Process.GetProcesses()
            Try
                Dim CommandLine As String = IO.File.ReadAllText("/proc/" & p.Id & "/cmdline").Replace(ChrW(0), " ")
                If CommandLine.Contains(Part) And p.Id <> Process.GetCurrentProcess.Id Then
                    Found.Add(CommandLine)
                    p.Kill()
                End If
            Catch ex As Exception
            End Try
        Next
        Return Found
    End Function

    Function RunProgram(ByVal Program As String, ByVal Args As String, Optional ByVal Script As String = "", Optional ByVal Input As String = "",
                        Optional ByVal File As String = "", Optional ByVal Answer As String = "", Optional ByVal Seconds As Integer = 60) As String
        Dim Me_ As String = GetType(Runner).Assembly.Location
        Dim Log As String = IO.Path.GetTempFileName()
        Dim psi As New ProcessStartInfo("mono", """" & Me_ & """ " & Args)
        psi.UseShellExecute = False
        psi.EnvironmentVariables("HOST_PROGRAM") = IO.Path.Combine(IO.Path.GetDirectoryName(Me_), Program)
        psi.EnvironmentVariables("HOST_LOG") = Log
        psi.EnvironmentVariables("HOST_SCRIPT") = Script
        psi.EnvironmentVariables("HOST_INPUT") = Input
        psi.EnvironmentVariables("HOST_FILE") = File
        psi.EnvironmentVariables("HOST_ANSWER") = Answer
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim p As Process = Process.Start(psi)
        Dim Done As Boolean = p.WaitForExit(Seconds * 1000)
        If Not Done Then p.Kill()
        Dim Output As String = IO.File.ReadAllText(Log) & If(Done, "", vbLf & "TIMEOUT")
        IO.File.Delete(Log)
        Return Output
    End Function

End Module
