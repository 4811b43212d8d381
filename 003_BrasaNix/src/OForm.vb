' Lets the user preview Form1's opacity with a slider and keeps it only if Button1 is clicked;
' otherwise closing restores the starting value. A kept value below 100 is written to the file at
' Form1.Opac, while 100 deletes that file.
Imports System.IO

Public Class OForm
    Public Change As Boolean
    ''' <summary>
    ''' Slider value at load, such as 80 for opacity 0.8, used to restore the opacity on close.
    ''' </summary>
    Public Original As Integer

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' At 100 the form is fully opaque, so no settings file is kept.
        If TrackBar1.Value = 100 Then
            Change = True
            If File.Exists(Form1.Opac) Then
                File.Delete(Form1.Opac)
            End If
            Me.Close()
        Else
            Form1.Opacity = TrackBar1.Value / 100
            Change = True
            If File.Exists(Form1.Opac) Then
                File.Delete(Form1.Opac)
            End If
            Try
                Dim saveFile As New IO.BinaryWriter(New IO.FileStream(Form1.Opac, FileMode.OpenOrCreate, FileAccess.Write, FileShare.ReadWrite))
                ' BinaryWriter writes this as a length-prefixed string, such as "75".
                Dim percent As String = TrackBar1.Value
                saveFile.Write(percent)
                saveFile.Close()
                Me.Close()
            Catch ex As Exception
                MsgBox("Folder ''settings'' could not be found.")
            End Try

        End If
    End Sub

    Private Sub OForm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Change = True Then

        Else
            ' Reverts the live preview from TrackBar1_Scroll.
            Form1.Opacity = Original / 100
        End If
    End Sub

    Private Sub OForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TrackBar1.Maximum = 100
        ' A minimum of 10 keeps the opacity at 0.1 or more.
        TrackBar1.Minimum = 10
        TrackBar1.Value = Form1.Opacity * 100
        Original = TrackBar1.Value
        Label1.Text = Form1.Opacity * 100 & "%"
    End Sub

    Private Sub TrackBar1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        Label1.Text = TrackBar1.Value & "%"
        Form1.Opacity = TrackBar1.Value / 100
    End Sub
End Class
