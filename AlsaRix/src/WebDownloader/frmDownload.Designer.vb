Namespace Global.WebDownloader

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class frmDownload
        Inherits System.Windows.Forms.Form

        'Form overrides dispose to clean up the component list.
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                If disposing AndAlso components IsNot Nothing Then
                    components.Dispose()
                End If
            Finally
                MyBase.Dispose(disposing)
            End Try
        End Sub

        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.LabelFile = New System.Windows.Forms.Label()
            Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
            Me.cmdDownload = New System.Windows.Forms.Button()
            Me.cmdCancel = New System.Windows.Forms.Button()
            Me.SuspendLayout()
            '
            'LabelFile
            '
            Me.LabelFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.LabelFile.Location = New System.Drawing.Point(8, 8)
            Me.LabelFile.Name = "LabelFile"
            Me.LabelFile.Size = New System.Drawing.Size(330, 30)
            '
            'ProgressBar1
            '
            Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.ProgressBar1.Location = New System.Drawing.Point(8, 42)
            Me.ProgressBar1.Name = "ProgressBar1"
            Me.ProgressBar1.Size = New System.Drawing.Size(330, 16)
            Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
            '
            'cmdDownload
            '
            Me.cmdDownload.Location = New System.Drawing.Point(182, 66)
            Me.cmdDownload.Name = "cmdDownload"
            Me.cmdDownload.Size = New System.Drawing.Size(75, 23)
            Me.cmdDownload.TabIndex = 0
            Me.cmdDownload.Text = "Download"
            Me.cmdDownload.UseVisualStyleBackColor = True
            '
            'cmdCancel
            '
            Me.cmdCancel.Location = New System.Drawing.Point(263, 66)
            Me.cmdCancel.Name = "cmdCancel"
            Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
            Me.cmdCancel.TabIndex = 1
            Me.cmdCancel.Text = "Cancel"
            Me.cmdCancel.UseVisualStyleBackColor = True
            '
            'frmDownload
            '
            Me.ClientSize = New System.Drawing.Size(346, 97)
            Me.Controls.Add(Me.LabelFile)
            Me.Controls.Add(Me.ProgressBar1)
            Me.Controls.Add(Me.cmdDownload)
            Me.Controls.Add(Me.cmdCancel)
            Me.Name = "frmDownload"
            Me.Text = "Download"
            Me.ResumeLayout(False)

        End Sub
        Friend WithEvents LabelFile As System.Windows.Forms.Label
        Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
        Friend WithEvents cmdDownload As System.Windows.Forms.Button
        Friend WithEvents cmdCancel As System.Windows.Forms.Button
    End Class

End Namespace
