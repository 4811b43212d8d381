Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each job of the Death Zone Editor, on a map whose scenario meta holds the zone count at +264,
''' the pointer to the zones at +268, and the 68-byte zone records right after.
''' </summary>
Public Class Form1Tests
    Private map As New TestMap
    Private path As String
    Private zones As Integer

    Private Sub Scenario(ByVal count As Integer)
        Dim meta = map.Add("scnr", "scenarios\test", &HE0000001, 272 + 68 * count)
        zones = map.MetaOffset(1) + 272
        TestMap.Put(meta, 264, count, zones + TestMap.Magic)
        For k As Integer = 0 To count - 1
            For j As Integer = 0 To 5
                BitConverter.GetBytes(CSng(k + 1 + j / 10)).CopyTo(meta, 272 + 68 * k + 36 + 4 * j)
            Next
        Next
    End Sub

    Private Function Open(ByVal f As Form1) As List(Of String)
        path = map.Write()
        Return Dialogs.Answer(Sub() f.OpenMapToolStripMenuItem.PerformClick(), path)
    End Function

    ''' <summary>The form with a map of two zones open and zone 2 chosen.</summary>
    Private Function ZoneTwo() As Form1
        Dim f As New Form1
        f.Show()
        Scenario(2)
        Open(f)
        f.ComboBox1.SelectedIndex = 1
        Return f
    End Function

    Private Function Boxes(ByVal f As Form1) As String()
        Return {f.TextBox1.Text, f.TextBox2.Text, f.TextBox3.Text, f.TextBox4.Text, f.TextBox5.Text, f.TextBox6.Text}
    End Function

    Private Function Written(ByVal zone As Integer) As Single()
        Using r As New BinaryReader(File.OpenRead(path))
            r.BaseStream.Position = zones + 68 * (zone - 1) + 36
            Return Enumerable.Range(0, 6).Select(Function(i) r.ReadSingle()).ToArray()
        End Using
    End Function

    <Fact>
    Public Sub OpenMap_ListsTheScenariosZones_OrSaysThereIsNone()
        Dim f As New Form1
        f.Show()
        map.Add("bitm", "bitmaps\one", &HE0000002, 16)
        Assert.Equal({"Sorry but there was an error."}, Open(f))
        Assert.False(f.Button1.Enabled Or f.Button2.Enabled)

        map = New TestMap
        Scenario(3)
        Assert.Empty(Open(f))
        Assert.Equal({1, 2, 3}, f.ComboBox1.Items.Cast(Of Integer))
        Assert.True(f.Button1.Enabled And f.Button2.Enabled)

        ' A map without a scenario, opened next, leaves nothing to save into it.
        map = New TestMap
        map.Add("bitm", "bitmaps\one", &HE0000002, 16)
        Assert.Equal({"Sorry but there was an error."}, Open(f))
        Assert.False(f.Button1.Enabled Or f.Button2.Enabled)
    End Sub

    <Fact>
    Public Sub ChoosingAZone_ShowsItsSixValues()
        Assert.Equal({"2", "2.1", "2.2", "2.3", "2.4", "2.5"}, Boxes(ZoneTwo()))
    End Sub

    <Fact>
    Public Sub SaveChanges_WritesTheSixBoxes_AnEmptyOneAsZero()
        Dim f = ZoneTwo()
        f.TextBox1.Text = "7.5" : f.TextBox6.Text = ""
        Assert.Equal({"Saved!"}, Dialogs.Answer(Sub() f.Button1.PerformClick()))
        Assert.Equal({7.5F, 2.1F, 2.2F, 2.3F, 2.4F, 0F}, Written(2))
        Assert.Equal(1.5F, Written(1)(5))
    End Sub

    <Fact>
    Public Sub SaveChanges_UnderACommaLocale_KeepsTheFractions()
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Dim f = ZoneTwo()
            Dialogs.Answer(Sub() f.Button1.PerformClick())
            Assert.Equal({2.0F, 2.1F, 2.2F, 2.3F, 2.4F, 2.5F}, Written(2))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub SaveAndRemove_WithNoZoneChosen_LeaveTheMapAlone()
        Dim f As New Form1
        f.Show()
        Scenario(2)
        Open(f)
        Dim before = File.ReadAllBytes(path)
        f.TextBox1.Text = "7"
        Assert.Empty(Dialogs.Answer(Sub() f.Button1.PerformClick()))
        Assert.Empty(Dialogs.Answer(Sub() f.Button2.PerformClick()))
        Assert.Equal(before, File.ReadAllBytes(path))
    End Sub

    <Fact>
    Public Sub RemoveDeathBarrier_WritesZerosAndShowsThem()
        Dim f = ZoneTwo()
        Assert.Equal({"Death Barrier has Been Removed!"}, Dialogs.Answer(Sub() f.Button2.PerformClick()))
        Assert.Equal(New Single(5) {}, Written(2))
        Assert.Equal({"0", "0", "0", "0", "0", "0"}, Boxes(f))
        Assert.Equal(1.5F, Written(1)(5))
    End Sub

    <Fact>
    Public Sub CloseMap_ClearsTheBoxesAndDisablesTheButtons()
        Dim f = ZoneTwo()
        f.CloseMapToolStripMenuItem1.PerformClick()
        Assert.Equal(New String(5) {"", "", "", "", "", ""}, Boxes(f))
        Assert.False(f.Button1.Enabled Or f.Button2.Enabled)
    End Sub

    <Fact>
    Public Sub About_SaysWhoMadeIt()
        Dim f As New Form1
        Dim said = Dialogs.Answer(Sub() f.ToolStripButton1.PerformClick())
        Assert.StartsWith("Made by", said.Single())
    End Sub

    <Fact>
    Public Sub Exit_ClosesTheProgram()
        Dim f As New Form1
        f.Show()
        f.ExitToolStripMenuItem1.PerformClick()
        Assert.False(f.Visible)
        Assert.Empty(Application.OpenForms)
        ' Takes the quit message, which would otherwise end the next test's message boxes.
        Application.DoEvents()
    End Sub
End Class
