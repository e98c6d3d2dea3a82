Public Class Form3
    ''' <summary>
    ''' 确认 ends the run restored by Form1_Load the same way as form1's 停止.
    ''' </summary>
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        form1.Label14_Click(sender, e)
        Me.Close()
    End Sub

    ''' <summary>
    ''' 取消 only closes the prompt, so the restored countdown goes on.
    ''' </summary>
    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on every close, as in form2, so the main window comes back on top.
    ''' </summary>
    Private Sub Form3_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        form1.TopMost = True
    End Sub
End Class
