' Edits six single-precision values inside each numbered 68-byte record of a map's scenario data.
' Opening a map loads it through H2Map, finds the first tag of class "scnr", reads a record count
' and the record table's position from its meta, keeps that position in firstchunkoffset and lists
' record numbers in the combo box. Choosing a number reads the six values into the text boxes;
' saving writes them back at the same place, and the removal button writes zeros. All three
' handlers compute the position the same way, so they depend on a map having been opened first.
Imports H2Map
Imports System.IO

Public Class Form1
    Public HaloMap As Halo2Map
    Public firstchunkoffset As Long

    ''' <summary>
    ''' Val reads the "&amp;H" prefix as hexadecimal and stops at the first invalid character, so
    ''' "1F" gives 31 and "1G" gives 1.
    ''' </summary>
    Public Function HexToDec(ByVal HexString As String) As Integer
        Return Val("&H" & HexString)
    End Function

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Application.Exit()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' With no zone chosen the offset would land before the first record.
        If ComboBox1.SelectedIndex = -1 Then Exit Sub
        Dim newfileoffset As Long
        ' Items are numbered from 1, so item 3 gives firstchunkoffset + 136; adding 36 puts the
        ' first value at +172, and the six values fill bytes 36 to 59 of that record.
        newfileoffset = firstchunkoffset + (68 * (Val(ComboBox1.Text) - 1))
        Dim file As BinaryWriter
        file = New BinaryWriter(New FileStream(HaloMap.MapLocation, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite))
        file.BaseStream.Position = newfileoffset + 36
        ' Val always takes a dot as the decimal point and gives 0 for text that isn't a number.
        ' The write order must match the read order in ComboBox1_SelectedIndexChanged.
        file.Write(CSng(Val(TextBox1.Text)))
        file.Write(CSng(Val(TextBox2.Text)))
        file.Write(CSng(Val(TextBox3.Text)))
        file.Write(CSng(Val(TextBox4.Text)))
        file.Write(CSng(Val(TextBox5.Text)))
        file.Write(CSng(Val(TextBox6.Text)))

        file.Close()

        MsgBox("Saved!", MsgBoxStyle.Exclamation, "Done!")
    End Sub

    ''' <summary>
    ''' Sets every box to "0" and then goes through the same write path as saving, so all six stored
    ''' values become 0.0.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If ComboBox1.SelectedIndex = -1 Then Exit Sub
        TextBox1.Text = "0"
        TextBox2.Text = "0"
        TextBox3.Text = "0"
        TextBox4.Text = "0"
        TextBox5.Text = "0"
        TextBox6.Text = "0"

        Dim newfileoffset2 As Long
        newfileoffset2 = firstchunkoffset + (68 * (Val(ComboBox1.Text) - 1))
        Dim file As BinaryWriter
        file = New BinaryWriter(New FileStream(HaloMap.MapLocation, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite))
        file.BaseStream.Position = newfileoffset2 + 36

        file.Write(CSng(Val(TextBox1.Text)))
        file.Write(CSng(Val(TextBox2.Text)))
        file.Write(CSng(Val(TextBox3.Text)))
        file.Write(CSng(Val(TextBox4.Text)))
        file.Write(CSng(Val(TextBox5.Text)))
        file.Write(CSng(Val(TextBox6.Text)))

        file.Close()

        MsgBox("Death Barrier has Been Removed!", MsgBoxStyle.Exclamation, "Done!")
    End Sub

    ''' <summary>
    ''' Runs on every new selection and reopens the file each time, so the boxes always show what is
    ''' stored on disk.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

        Dim newfileoffset As Long
        newfileoffset = firstchunkoffset + (68 * (Val(ComboBox1.Text) - 1))
        Dim file As BinaryReader
        file = New BinaryReader(New FileStream(HaloMap.MapLocation, FileMode.Open, FileAccess.Read, FileShare.Read))
        file.BaseStream.Position = newfileoffset + 36
        Dim dzx, dzy, dzz, dzc, dzl, dzh As Single
        dzx = file.ReadSingle
        dzy = file.ReadSingle
        dzz = file.ReadSingle
        dzc = file.ReadSingle
        dzl = file.ReadSingle
        dzh = file.ReadSingle
        file.Close()

        ' Shown with a dot, as Val reads it back on save, whatever the locale.
        TextBox1.Text = dzx.ToString(Globalization.CultureInfo.InvariantCulture)
        TextBox2.Text = dzy.ToString(Globalization.CultureInfo.InvariantCulture)
        TextBox3.Text = dzz.ToString(Globalization.CultureInfo.InvariantCulture)
        TextBox4.Text = dzc.ToString(Globalization.CultureInfo.InvariantCulture)
        TextBox5.Text = dzl.ToString(Globalization.CultureInfo.InvariantCulture)
        TextBox6.Text = dzh.ToString(Globalization.CultureInfo.InvariantCulture)

    End Sub

    Private Sub OpenMapToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenMapToolStripMenuItem.Click
        Dim OPEN As New OpenFileDialog
        OPEN.Filter = "Halo 2 Map (*.map)|*.map"
        If OPEN.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Off until the new map's zones are listed, or they would write at the old map's offsets.
            Button1.Enabled = False : Button2.Enabled = False
            ' MapLocation is set before loading, and every later FileStream in this form opens
            ' this path.
            HaloMap.MapLocation = OPEN.FileName
            HaloMap.LoadH2Map()
            Dim scenterID As Integer = 0
            Dim scnroffset As Long
            Dim tagcount As Integer
            Dim file As BinaryReader
            ' This local hides the field, which is only updated once the new zone list has been
            ' built.
            Dim firstchunkoffset As Long
            Dim i, y As Integer
            ' H2Tag is indexed from 1 here, so scenterID = 0 means that no "scnr" tag was found.
            For i = 1 To HaloMap.objectCount
                If HaloMap.H2Tag(i).TagClass = "scnr" Then
                    scenterID = i
                    Exit For
                End If
            Next
            ' On failure the buttons stay disabled and the previous offset and zone list are kept.
            If scenterID = 0 Then MsgBox("Sorry but there was an error.", MsgBoxStyle.Critical, "Error:") : Exit Sub
            ' Offset 264 in the scnr meta holds a record count followed by a pointer, which are
            ' read as two Int32 values.
            scnroffset = HaloMap.H2Tag(scenterID).MetaOffset + 264
            file = New BinaryReader(New FileStream(HaloMap.MapLocation, FileMode.Open, FileAccess.Read, FileShare.Read))
            file.BaseStream.Position = scnroffset
            tagcount = file.ReadInt32
            ' Subtracting mapMagic turns the stored pointer into the file position that the
            ' handlers seek to.
            firstchunkoffset = file.ReadInt32 - HaloMap.mapMagic
            file.Close()

            ComboBox1.Items.Clear()
            ' A count of zero leaves the list empty, so nothing can be selected or written.
            For y = 1 To tagcount
                ComboBox1.Items.Add(y)
            Next

            '******MAIN*****'

            Me.firstchunkoffset = firstchunkoffset

            Button1.Enabled = True
            Button2.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Only the boxes and buttons are reset. The zone list and map path remain, so choosing a zone
    ''' still reads from the last map.
    ''' </summary>
    Private Sub CloseMapToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseMapToolStripMenuItem1.Click
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        Button1.Enabled = False
        Button2.Enabled = False
    End Sub

    Private Sub ExitToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem1.Click
        Application.Exit()
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        MsgBox("Made by Sam Carter & Jordan Blake, Requested by Alex Reed. Thanks to Chris Lane for testing it. =)")
    End Sub
End Class
