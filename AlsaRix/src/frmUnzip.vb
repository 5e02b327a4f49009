Imports System.Resources
Imports System.IO
Imports System.Threading
Imports System.IO.Compression
Imports ICSharpCode.SharpZipLib.Zip
''' <summary>
''' Extracts a zip archive with SharpZipLib into a folder while showing a file count, per-file byte
''' counts and an overall progress bar, and can be stopped through Escape.
''' </summary>
Public Class frmUnzip
    ''' <summary>
    ''' Cleared by Escape; the extraction loop checks it after every chunk and after every entry.
    ''' </summary>
    Private OnGo As Boolean = True
    Private ExtractDir As String = ""
    Private CurrentFile As String = ""
    Private CurrentFolder As String = ""
    ''' <summary>
    ''' Kept in thousands of bytes, the same unit the progress handler steps by, so it can serve as
    ''' the bar's Maximum.
    ''' </summary>
    Private TotalSize As Long = 0
    Private TotalFiles As Long = 0
    Private CountFiles As Long = 0
    Private FileSize As Long = 0
    Private CurSize As Long = 0

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' During extraction this handler runs inside the DoEvents of the progress handler, so the
        ' extraction loop sees OnGo as False only after this handler returns; it then stops and
        ' deletes the partly written file.
        OnGo = False
        Application.DoEvents()
        Thread.Sleep(2000)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmUnzip_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Application.DoEvents()
    End Sub

    Public Sub ExtractArchiveNew(ByVal zipFilename As String, ByVal ExtractDir As String)
        Me.Text = "UnZip " & zipFilename
        TotalSize = 0
        TotalFiles = 0
        CountFiles = 0
        System.IO.Directory.CreateDirectory(ExtractDir)
        CurrentFolder = ExtractDir
        Try
        Catch ex As Exception
            MsgBox("Error: " & Err.Description, vbSystemModal)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the archive twice: the first pass only counts files and sums their sizes for the
    ''' progress range, the second reopens the file, since ZipInputStream reads forward only, and
    ''' writes each entry.
    ''' </summary>
    Public Sub ExtractArchive(ByVal zipFilename As String, ByVal ExtractDir As String)
        Dim s As ZipInputStream
        Dim OutFileStream As FileStream = Nothing
        Dim TEntry As ZipEntry

        Me.Text = "UnZip " & zipFilename
        Try

            s = New ICSharpCode.SharpZipLib.Zip.ZipInputStream(New FileStream(zipFilename, FileMode.Open, FileAccess.Read))
            Dim theEntry As ZipEntry = s.GetNextEntry()

            System.IO.Directory.CreateDirectory(ExtractDir)
            CurrentFolder = ExtractDir
            TotalSize = 0
            TotalFiles = 0
            CountFiles = 0
            Try
                While Not (theEntry Is Nothing)
                    If theEntry.IsFile Then
                        ' The quotient is a Double rounded into the Long, e.g. a 2500 byte entry
                        ' with TotalSize 0 yields 2.5, stored as 2.
                        TotalSize += theEntry.Size / 1000
                        TotalFiles += 1
                    End If
                    Try
                        theEntry = s.GetNextEntry()
                    Catch ex As Exception
                        ' An unreadable header ends the counting pass instead of failing the whole
                        ' extraction.
                        theEntry = Nothing
                    End Try
                End While
            Catch ex As Exception

            End Try
            Me.Show()
            Me.BringToFront()
            ProgressBar1.Maximum = TotalSize
            s.Close()
            s = New ICSharpCode.SharpZipLib.Zip.ZipInputStream(New FileStream(zipFilename, FileMode.Open, FileAccess.Read))
            TEntry = s.GetNextEntry()

            Do While Not (TEntry Is Nothing)
                ' Names that resolve outside ExtractDir, such as ..\x.txt, return Nothing and are
                ' skipped while the loop still moves on to the next entry.
                Dim entryPath As String = ResolveEntryPath(ExtractDir, TEntry.Name)
                If entryPath Is Nothing Then
                    'entry lies outside the extraction folder and is skipped
                ElseIf TEntry.IsDirectory Then
                    System.IO.Directory.CreateDirectory(entryPath)
                    CurrentFolder = entryPath
                Else
                    CountFiles += 1
                    FileSize = TEntry.Size
                    CurSize = 0

                    'create a new directory, if necessary. Note that theEntry.Name holds
                    'both the folder name and the file name.
                    CurrentFolder = System.IO.Path.GetDirectoryName(entryPath)
                    If System.IO.Directory.Exists(CurrentFolder) = False Then
                        System.IO.Directory.CreateDirectory(CurrentFolder)
                    End If

                    'Open a new file stream for writing, and write the entry to disk.
                    OutFileStream = New FileStream(entryPath, FileMode.Create, FileAccess.Write)
                    Dim b() As Byte = New Byte(4096) {}
                    Dim NumBytes As Integer
                    Me.CurrentFile = TEntry.Name
                    ' The progress count starts with the second read, so this first chunk never
                    ' reaches CurSize or the bar.
                    NumBytes = s.Read(b, 0, 4096)

                    refresh()
                    Do While NumBytes > 0
                        OutFileStream.Write(b, 0, NumBytes)
                        NumBytes = s.Read(b, 0, 4096)
                        Me.CurSize += NumBytes
                        ' The handler runs at once on this thread and calls DoEvents, which keeps
                        ' the window responsive and lets Escape be processed between chunks.
                        RaiseEvent ProgressChanged(NumBytes)
                        If OnGo = False Then
                            NumBytes = 0
                        End If
                    Loop
                    OutFileStream.Close()
                    ' Escape runs while this file is still open, so its part is deleted here once closed.
                    If OnGo = False Then File.Delete(entryPath)
                End If
                'Get the next entry in the zip file.
                If OnGo = False Then
                    ' After a cancel no further entries are read and the loop ends.
                    TEntry = Nothing
                Else
                    Try
                        TEntry = s.GetNextEntry()
                    Catch ex As Exception
                        TEntry = Nothing
                    End Try
                End If

            Loop

            If Not s Is Nothing Then s.Close()
            If Not OutFileStream Is Nothing Then OutFileStream.Close()

        Catch ex As Exception
            If Not s Is Nothing Then s.Close()
            If Not OutFileStream Is Nothing Then OutFileStream.Close()
            MsgBox("Error: " & Err.Description, vbSystemModal)
            Me.Close()
            Exit Sub
        End Try

        Me.Close()

    End Sub

    ''' <summary>
    ''' Returns the full path of an entry only if it stays inside baseDir, otherwise Nothing. The
    ''' trailing separator added to root stops a sibling such as C:\outside from matching C:\out.
    ''' E.g. with C:\out, sub\a.txt gives C:\out\sub\a.txt, while ..\a.txt gives C:\a.txt and is
    ''' rejected.
    ''' </summary>
    Private Function ResolveEntryPath(ByVal baseDir As String, ByVal entryName As String) As String
        Dim root As String = Path.GetFullPath(baseDir)
        If Not root.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            root &= Path.DirectorySeparatorChar
        End If
        Dim target As String = Path.GetFullPath(Path.Combine(root, entryName))
        If target.StartsWith(root, StringComparison.OrdinalIgnoreCase) OrElse _
           String.Equals(target & Path.DirectorySeparatorChar, root, StringComparison.OrdinalIgnoreCase) Then
            Return target
        End If
        Return Nothing
    End Function

    ' Declare the event
    Public Event ProgressChanged(ByVal Count As Long)
    ''' <summary>
    ''' count is the byte size of the last chunk, scaled by 1000 to match TotalSize; the guard keeps
    ''' Value from passing Maximum, which would throw. Each 4096 byte chunk adds 4.
    ''' </summary>
    Private Sub ProgressBar(ByVal count As Long) Handles Me.ProgressChanged
        ' update the progress bar
        If ProgressBar1.Value < (ProgressBar1.Maximum - count / 1000) Then
            Me.ProgressBar1.Value = Me.ProgressBar1.Value + count / 1000
        End If
        Me.Label1.Text = "File " & Me.CountFiles.ToString & " / " & Me.TotalFiles.ToString
        Me.Label2.Text = Me.FormatFileSize(Me.CurSize) & " / " & FormatFileSize(Me.FileSize)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Picks the unit by the size in KB: under 1024 bytes plain bytes, under 1000 KB in KB, under
    ''' 1000000 KB in MB, else GB; e.g. 5000000 bytes is 4882.8 KB, so it shows about 4.77 MB.
    ''' </summary>
    Private Function FormatFileSize(ByVal Size As Long) As String
        Try
            Dim kb = 1024
            Dim mb = 1024 * 1024
            If Size < kb Then
                Return Size.ToString("D") & " bytes"
            Else
                Select Case Size / kb
                    Case Is < 1000
                        Return (Size / kb).ToString("N") & " KB"
                    Case Is < 1000000
                        Return (Size / mb).ToString("N") & " MB"
                    Case Else
                        Return (Size / mb / kb).ToString("N") & " GB"
                End Select
            End If
        Catch ex As Exception
            Return Size.ToString
        End Try
    End Function
End Class
