''' <summary>
''' Imports missing text elements from another language file: the empty cells of the chosen
''' language column of xmlMain are filled from the rows of xmlSource that have the same Original.
''' Cells that already hold a text stay as they are.
''' </summary>
Public Class frmImport

    Public xmlMain As DataSet
    Public xmlSource As DataSet
    Dim txImported As String = "Texts imported"

    Private Sub frmImport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Columns 0 to 3 are the meta columns (ID, Module, Component, Original).
        ComboColumn.Items.Clear()
        For Col As Integer = 4 To xmlMain.Tables(0).Columns.Count - 1
            ComboColumn.Items.Add(xmlMain.Tables(0).Columns(Col).ColumnName)
        Next
        If ComboColumn.Items.Count > 0 Then ComboColumn.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Returns the number of cells filled. The source rows are looked up by Original, and the
    ''' column of the same name gives the text.
    ''' </summary>
    Public Function ImportColumn(ByVal ColName As String) As Integer
        Dim Count As Integer = 0
        Dim Source As DataTable = xmlSource.Tables(0)
        If Not Source.Columns.Contains(ColName) Or Not Source.Columns.Contains("Original") Then Return 0
        ' Row 0 of both files is the header row that names the columns.
        For I As Integer = 1 To xmlMain.Tables(0).Rows.Count - 1
            Dim r As DataRow = xmlMain.Tables(0).Rows(I)
            If r(ColName).ToString = "" And r("Original").ToString <> "" Then
                For J As Integer = 1 To Source.Rows.Count - 1
                    If Source.Rows(J)("Original").ToString = r("Original").ToString And Source.Rows(J)(ColName).ToString <> "" Then
                        r(ColName) = Source.Rows(J)(ColName)
                        Count += 1
                        Exit For
                    End If
                Next
            End If
        Next
        Return Count
    End Function

    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        LabelResult.Text = txImported & ": " & ImportColumn(ComboColumn.Text).ToString
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
