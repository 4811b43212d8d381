Imports System.Reflection

''' <summary>
''' Answers the modal windows that a job opens under Mono, from a timer that ticks inside their
''' message loop: a file dialog gets the file name typed and Open pressed, and a message box is
''' closed. Returns the texts of the message boxes in the order they came.
''' </summary>
Public Module Dialogs
    Public Function Answer(ByVal job As Action, Optional ByVal fileName As String = "") As List(Of String)
        Dim messages As New List(Of String)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                    If f.GetType().Name = "MessageBoxForm" Then
                        messages.Add(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                        f.Close()
                    ElseIf f.GetType().Name = "DialogForm" Then
                        Dim controls = Descendants(f)
                        controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
                        controls.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
                    End If
                Next
            End Sub
        timer.Start()
        Try
            job()
        Finally
            timer.Dispose()
        End Try
        Return messages
    End Function

    Private Function Descendants(ByVal parent As Control) As List(Of Control)
        Dim found As New List(Of Control)
        For Each c As Control In parent.Controls
            found.Add(c)
            found.AddRange(Descendants(c))
        Next
        Return found
    End Function
End Module
