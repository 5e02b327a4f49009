''' <summary>
''' On form load, looks up the configuration assistant's install folder in the uninstall registry
''' and, if none is found, downloads an installer from the update URL and waits for it to finish. It
''' then runs a local updater if one is present and finds the setup XML, first in the startup folder
''' and otherwise in common application data. If the XML is missing it downloads it, then starts the
''' assistant with it and ends the process. Url and AppPath are set once at the top of Main and used
''' by every later step.
''' </summary>
Public Class frmStarter

    Dim AppPath As String = ""
    Dim RegPath As String = ""
    Dim RegKey As String = ""
    Dim Url As String = ""
    Dim txNoAssistant As String = "Bitte installieren Sie zuerst die aktuelle Version des Konfigurations-Assistenten"
    Sub Main()
        RegKey = "{F59ED935-8F5D-4885-BB4A-D32525FC0500}"
        Dim sXmlFile As String = "MBA12Setup.xml"
        ' The URL comes from the current user's registry, and an empty result falls back to the
        ' default below.
        Url = basRegistry.read_value(RegistryRoot.CurrentUser, "Software\CALDATEC\SetupAssistant", "", "UpdateUrl")
        If Url = "" Then
            Url = "https://update.caldatec.example"
        End If

        Try
            RegPath = "Software\Microsoft\Windows\CurrentVersion\Uninstall\"
            ' If the lookup throws, AppPath stays empty, and that sends control into the installer
            ' download.
            AppPath = basRegistry.read_value(RegistryRoot.LocalMachine, RegPath & RegKey, "", "InstallLocation")
        Catch ex As Exception
        End Try
        If AppPath = "" Then
            Dim sFileDownload As String = Url & "/fileconnect/" & "update.exe"
            Dim sTmpPath As String = System.IO.Path.GetTempPath
            Dim sTmp As String = sTmpPath & "\update.exe"
            Try
                ' DownloadFile does not overwrite the update.exe of an earlier start, and that one is not run again.
                System.IO.File.Delete(sTmp)
                My.Computer.Network.DownloadFile(sFileDownload, sTmp)
            Catch ex As Exception
                MsgBox(Err.Description, MsgBoxStyle.SystemModal)
            End Try
            If System.IO.File.Exists(sTmp) Then
                ' Waiting here makes the installer finish before the updater and the assistant
                ' start.
                Shell("""" & sTmp & """", AppWinStyle.NormalFocus, True)
            End If
        End If
        If System.IO.File.Exists(Application.StartupPath & "\" & "Cfg_Updater.exe") Then
            Shell(Application.StartupPath & "\" & "Cfg_Updater.exe", AppWinStyle.NormalFocus, True)
        End If
        Dim i As Integer = 0
        Dim sSetupFile As String
        Dim sAppPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\CALDATEC\SetupAssistant"
        IO.Directory.CreateDirectory(sAppPath)
        'Check if the setup file is in the current directory
        If System.IO.File.Exists(Application.StartupPath & "\" & sXmlFile) Then
            sSetupFile = Application.StartupPath & "\" & sXmlFile
        Else
            sSetupFile = sAppPath & "\" & sXmlFile
        End If

        ' There are at most two passes: a successful download sets i to 1, and the next pass finds
        ' the file and starts the assistant.
        While True
            'Check if the setup file exists
            If System.IO.File.Exists(sSetupFile) Then
                Try
                    ' The folder and the executable name are joined with no separator, so this
                    ' relies on the stored location ending in one.
                    Shell("""" & AppPath & "CALDATEC Config Assistant.exe" & """ " & """" & sSetupFile & """", AppWinStyle.NormalFocus)
                Catch ex As Exception
                    MsgBox(txNoAssistant, MsgBoxStyle.SystemModal)
                End Try
            Else
                Dim sFileDownload As String = Url & "/fileconnect/" & sXmlFile
                Try

                    'Download the setup file
                    My.Computer.Network.DownloadFile(sFileDownload, sSetupFile)
                Catch ex As Exception
                    MsgBox(Err.Description, MsgBoxStyle.SystemModal)
                    ' A failed download leaves the loop without starting the assistant.
                    Exit While
                End Try
                i = i + 1

                If i < 2 Then
                    Continue While
                End If

            End If
            Exit While
        End While
        Me.Close()
        End
    End Sub
    Private Sub CreateShortCut(xmlpath As String)
    End Sub

    Private Sub FrmStarter_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Call Main()
    End Sub


End Class
