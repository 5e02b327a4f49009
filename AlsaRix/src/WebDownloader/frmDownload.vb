Namespace Global.WebDownloader

    ''' <summary>
    ''' Downloads files over HTTP with a progress display. frmUpdater embeds it and calls
    ''' PushDownload from its update thread; Cancel sets DialogResult to Cancel, which ends the
    ''' running download and makes the later ones return "".
    ''' </summary>
    Public Class frmDownload

        Public isTranslated As Boolean = False

        ''' <summary>
        ''' Downloads Url to Target, a file path or a folder ending in a separator to which the file
        ''' name of the url is added. Up to Retries attempts are made. Returns the local path, or ""
        ''' when every attempt failed or the download was cancelled. ShowWindow shows this form
        ''' while it works.
        ''' </summary>
        Public Function PushDownload(ByVal Url As String, ByVal Target As String, ByVal Retries As Integer, ByVal ShowWindow As Boolean) As String
            If Target.EndsWith("\") Or Target.EndsWith("/") Then Target = Target & IO.Path.GetFileName(New Uri(Url).LocalPath)
            If ShowWindow Then Me.Show()
            For Attempt As Integer = 1 To Retries
                If Me.DialogResult = DialogResult.Cancel Then Return ""
                Try
                    Using Response As Net.WebResponse = Net.WebRequest.Create(Url).GetResponse()
                        Using Source As IO.Stream = Response.GetResponseStream(), Dest As New IO.FileStream(Target, IO.FileMode.Create)
                            Dim Buffer(8191) As Byte
                            Dim Count As Integer = Source.Read(Buffer, 0, Buffer.Length)
                            Dim Done As Long = 0
                            BribeRel.CommonFunctions.OnUI(Me, Sub() LabelFile.Text = Url)
                            Do While Count > 0
                                If Me.DialogResult = DialogResult.Cancel Then Exit Do
                                Dest.Write(Buffer, 0, Count)
                                Done += Count
                                ' An unknown length (-1) keeps the bar empty.
                                If Response.ContentLength > 0 Then BribeRel.CommonFunctions.OnUI(Me, Sub() ProgressBar1.Value = CInt(100 * Done / Response.ContentLength))
                                Count = Source.Read(Buffer, 0, Buffer.Length)
                            Loop
                        End Using
                    End Using
                    If Me.DialogResult <> DialogResult.Cancel Then Return Target
                Catch ex As Exception
                    BribeRel.CommonFunctions.OnUI(Me, Sub() LabelFile.Text = ex.Message)
                End Try
                If IO.File.Exists(Target) Then IO.File.Delete(Target)
            Next
            Return ""
        End Function

        Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
            Me.DialogResult = DialogResult.Cancel
        End Sub

    End Class

End Namespace
