''' <summary>
''' Helpers shared by the translation dialogs and the programs that import this module.
''' </summary>
Public Module CommonFunctions

    ''' <summary>
    ''' Shows a file dialog that starts in Path and lists the files ending in Ext (".xml"). Returns
    ''' the chosen file, or "" when the dialog is cancelled.
    ''' </summary>
    Public Function OpenFile(ByVal Path As String, ByVal Ext As String) As String
        Dim ofd As New OpenFileDialog()
        ofd.InitialDirectory = Path
        ofd.Filter = "*" & Ext & "|*" & Ext
        ofd.RestoreDirectory = True
        If ofd.ShowDialog() = DialogResult.OK Then
            Return ofd.FileName
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Runs Action on the thread that owns Target's window, the only one that may change its
    ''' controls; a worker thread waits until it is done. Without a window it runs at once.
    ''' </summary>
    Public Sub OnUI(ByVal Target As Control, ByVal Action As MethodInvoker)
        If Target.InvokeRequired Then Target.Invoke(Action) Else Action()
    End Sub

End Module
