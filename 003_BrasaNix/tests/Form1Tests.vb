Imports System.IO
Imports BrasaNix.My.MyProject

' Forms share the program's default instances, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each job of Form1, through the default instances that H2Map, Form2 and OForm use.
''' </summary>
Public Class Form1Tests
    ' A tdtl whose reflexive at 440 points 600 bytes into its meta, where the colour lies 4 on.
    Private map As New TestMap
    Private tdtl As Byte()

    Public Sub New()
        map.Add("bitm", "bitmaps\one", &HE0000001, 16)
        tdtl = map.Add("tdtl", "effects\ixretec", &HE0010002, 700)
        map.Add("tdtl", "effects\other", &HE0020003, 16)
    End Sub

    ''' <summary>A fresh Form1, shown, with the map written and opened through File > Open Map.</summary>
    Private Function Opened(ByRef path As String) As Form1
        TestMap.Put(tdtl, 440, 1, map.MetaOffset(2) + 600 + TestMap.Magic)
        tdtl(604) = 10 : tdtl(605) = 20 : tdtl(606) = 30
        path = map.Write()
        Forms.Form1 = Nothing : Forms.Form2 = Nothing : Forms.OForm = Nothing
        Dim f As Form1 = Forms.Form1
        f.Show()
        Dialogs.Answer(Sub() f.OpenMapToolStripMenuItem.PerformClick(), path)
        Return f
    End Function

    <Fact>
    Public Sub OpenMap_LoadsTheChosenMap()
        Dim path As String = Nothing
        Dim f = Opened(path)
        Assert.True(f.HaloMap.MapLoaded)
        Assert.Equal(path, f.HaloMap.MapLocation)
        Assert.Equal(3, f.HaloMap.objectCount)
    End Sub

    <Fact>
    Public Sub SelectIxretecManually_ListsTheTdtlTagsAndWaitsForForm2()
        Dim f = Opened(Nothing)
        f.SelectIxretecManuallyToolStripMenuItem.PerformClick()
        Assert.Equal({"effects\ixretec" & vbNullChar, "effects\other" & vbNullChar}, Forms.Form2.ListBox1.Items.Cast(Of String))
        Assert.True(Forms.Form2.Visible)
        Assert.False(f.Enabled)
        Forms.Form2.Close()
        Assert.True(f.Enabled)
    End Sub

    <Fact>
    Public Sub EditThisIxretec_ShowsTheColourAndItsOffsets()
        Dim f = Opened(Nothing)
        f.SelectIxretecManuallyToolStripMenuItem.PerformClick()
        Forms.Form2.ListBox1.SelectedIndex = 0
        Forms.Form2.Button1.PerformClick()
        Assert.Equal("effects\ixretec" & vbNullChar, f.custom)
        Assert.Equal(map.MetaOffset(2), f.ms)
        Assert.Equal({30D, 20D, 10D}, {f.NumericUpDown1.Value, f.NumericUpDown2.Value, f.NumericUpDown3.Value})
        Assert.Equal({"606", "605", "604", "604"}, {f.TextBox1.Text, f.TextBox2.Text, f.TextBox3.Text, f.TextBox5.Text})
        Forms.Form2.Close()
        Assert.True(f.CheckBox2.Enabled)
    End Sub

    <Fact>
    Public Sub Save_WritesTheColourBackInReadOrder()
        Dim path As String = Nothing
        Dim f = Opened(path)
        f.Customtdtl("effects\ixretec" & vbNullChar)
        f.NumericUpDown1.Value = 255 : f.NumericUpDown2.Value = 128 : f.NumericUpDown3.Value = 1
        f.SaveToolStripMenuItem.PerformClick()
        Dim bytes = File.ReadAllBytes(path)
        Assert.Equal({1, 128, 255}, {bytes(f.ColorOffset), bytes(f.ColorOffset + 1), bytes(f.ColorOffset + 2)})
    End Sub

    <Fact>
    Public Sub Opacity_IsSavedInSettingsAndAppliedAtStart()
        ' The folder "settings" beside the test host stands for the one the build makes.
        Dim settings = Path.Combine(Windows.Forms.Application.StartupPath, "settings")
        Assert.False(Directory.Exists(settings))
        Try
            Forms.Form1 = Nothing : Forms.OForm = Nothing
            Forms.Form1.Show()
            Assert.Equal(1.0, Forms.Form1.Opacity)

            ' Without the folder OForm says so and stays open.
            Forms.Form1.OpacityToolStripMenuItem.PerformClick()
            Forms.OForm.TrackBar1.Value = 70
            Assert.Equal({"Folder ''settings'' could not be found."}, Dialogs.Answer(Sub() Forms.OForm.Button1.PerformClick()))
            Forms.OForm = Nothing

            Directory.CreateDirectory(settings)
            Forms.Form1.OpacityToolStripMenuItem.PerformClick()
            Forms.OForm.TrackBar1.Value = 70
            Forms.OForm.Button1.PerformClick()
            Assert.Equal(0.7, Forms.Form1.Opacity, 2)
            Assert.False(Forms.OForm.Visible)

            Forms.Form1 = Nothing
            Forms.Form1.Show()
            Assert.Equal(0.7, Forms.Form1.Opacity, 2)

            ' Slid back to 100, the window turns opaque and the setting is removed.
            Forms.Form1.OpacityToolStripMenuItem.PerformClick()
            Forms.OForm.TrackBar1.Value = 100
            GetType(TrackBar).GetMethod("OnScroll", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Forms.OForm.TrackBar1, {EventArgs.Empty})
            Forms.OForm.Button1.PerformClick()
            Assert.Equal(1.0, Forms.Form1.Opacity)
            Assert.False(File.Exists(Path.Combine(settings, "Opacity.dat")))
        Finally
            Forms.Form1 = Nothing : Forms.OForm = Nothing
            File.Delete(Path.Combine(settings, "Opacity.dat"))
            If Directory.Exists(settings) Then Directory.Delete(settings)
        End Try
    End Sub
End Class
