''' <summary>
''' Stand-in for the product installers that the programs download and run (update.exe and the
''' SQL-Server setup): it installs nothing. It notes its run in "&lt;its own path&gt;.log" with its
''' arguments and ends, so the caller that waits for it goes on.
''' </summary>
Module Installer

    Sub Main(ByVal args() As String)
        IO.File.AppendAllText(Reflection.Assembly.GetExecutingAssembly().Location & ".log", String.Join(" ", args) & Environment.NewLine)
    End Sub

End Module
