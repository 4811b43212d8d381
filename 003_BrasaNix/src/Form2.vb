''' <summary>
''' Passes the item chosen in ListBox1 to Form1, both as Form1.custom and through Form1.Customtdtl,
''' and re-enables Form1 whenever this form closes, so Form1 can stay disabled while this form is
''' open.
''' </summary>
Public Class Form2
  
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Form1.custom = ListBox1.Text
        Form1.Customtdtl(ListBox1.Text)
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

    End Sub

    Private Sub Form2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.Enabled = True
    End Sub
End Class
