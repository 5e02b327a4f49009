''' <summary>
''' Edits the step selected in frmMain's list: the row of frmMain.RsXml named by the list item's
''' Tag. Every column but ID is listed by name; OK writes the values back and shows the new
''' description in the list, Cancel leaves the row as it was.
''' </summary>
Public Class frmEdit
    Dim Row As DataRow
    Dim txError As String = "Error"

    ''' <summary>
    ''' The dialog is shown again for every step, so it is filled each time it becomes visible.
    ''' </summary>
    Private Sub frmEdit_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then Exit Sub
        Row = frmMain.RsXml.Tables(0).Rows(CType(frmMain.ListView1.SelectedItems(0).Tag, Integer))
        DataGridView1.Rows.Clear()
        For Col As Integer = 1 To Row.Table.Columns.Count - 1
            DataGridView1.Rows.Add(Row.Table.Columns(Col).ColumnName, Row(Col).ToString)
        Next
    End Sub

    ''' <summary>
    ''' An empty cell of a number column is stored as DBNull; a value that does not fit the
    ''' column's type keeps the dialog open with the error.
    ''' </summary>
    Private Sub btOK_Click(sender As Object, e As EventArgs) Handles btOK.Click
        Try
            For Each gr As DataGridViewRow In DataGridView1.Rows
                Dim Value As String = gr.Cells(1).Value & ""
                If Value = "" And Row.Table.Columns(gr.Cells(0).Value).DataType IsNot GetType(String) Then
                    Row(gr.Cells(0).Value) = DBNull.Value
                Else
                    Row(gr.Cells(0).Value) = Value
                End If
            Next
        Catch ex As Exception
            MsgBox(txError & ": " & Err.Description, MsgBoxStyle.Critical)
            Exit Sub
        End Try
        frmMain.ListView1.SelectedItems(0).SubItems(1).Text = Row("Description").ToString
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
