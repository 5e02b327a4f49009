''' <summary>
''' The login for the SQL-Server chosen in frmSQLServer. OK keeps user and password and returns
''' DialogResult OK; Escape returns Cancel.
''' </summary>
Public Class frmSQLLogin
    Public UserName As String = ""
    Public Password As String = ""

    Private Sub btOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOK.Click
        UserName = TextBox1.Text
        Password = TextBox2.Text
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btEscape_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btEscape.Click
        Me.Close()
    End Sub
End Class
