Imports System.IO
Imports System.Text
Imports BSP_Water_Tool

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The BSP Weather Tool's jobs. The program finds its template, and writes its temporary files,
''' by Application.StartupPath, which in a test run is the test host's folder: the template is
''' put there as the build puts it beside the exe, and taken away after.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly template As String = Application.StartupPath & "\WeatherAssistant.dll"
    Private ReadOnly decoded As String = Application.StartupPath & "\Weather Assistant.dll"
    Private ReadOnly folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName
    Private ReadOnly sbsp As String = Path.Combine(folder, "test.sbsp")
    Private ReadOnly xml As String = sbsp & ".xml"

    Public Sub New()
        File.Copy("WeatherAssistant.dll", template, True)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(template) : File.Delete(decoded)
        Directory.Delete(folder, True)
    End Sub

    Private Function Shown() As Form1
        Dim f As New Form1
        f.Show()
        Return f
    End Function

    ''' <summary>A 1000-byte .sbsp whose two water entries start 600 bytes in, and its XML.</summary>
    Private Sub WriteFiles()
        Dim bytes = Enumerable.Repeat(CByte(&HAA), 1000).ToArray()
        BitConverter.GetBytes(2).CopyTo(bytes, 172)
        BitConverter.GetBytes(40000 + 2000 + 600).CopyTo(bytes, 176)
        File.WriteAllBytes(sbsp, bytes)
        File.WriteAllText(xml, "<tag name=""x"" class=""sbsp"" offset=""2000"" size=""999"" magic=""40000"">" & vbLf & "<data/>" & vbLf & "</tag>" & vbLf)
    End Sub

    <Fact>
    Public Sub Browse_PutsTheChosenSbspInTheBox()
        WriteFiles()
        Dim f = Shown()
        Dialogs.Answer(Sub() f.Button1.PerformClick(), sbsp)
        Assert.Equal(sbsp, f.TextBox1.Text)
    End Sub

    <Fact>
    Public Sub AddWeather_PatchesTheSbspAndItsXml()
        WriteFiles()
        Dim f = Shown()
        f.TextBox1.Text = sbsp
        Assert.Equal({"Done."}, Dialogs.Answer(Sub() f.Button2.PerformClick()))

        ' The 136 header bytes go at the old length, 1000, and zeros pad it to 4096.
        Dim bytes = File.ReadAllBytes(sbsp)
        Assert.Equal(4096, bytes.Length)
        Assert.All(bytes.Skip(1000), Sub(b) Assert.Equal(0, b))
        Assert.Equal(1, BitConverter.ToInt32(bytes, 148))
        Assert.Equal(40000 + 2000 + 1000, BitConverter.ToInt64(bytes, 152))
        ' Each 176-byte water entry has its Int16 at +118 zeroed, and nothing else.
        Assert.Equal({0, 0, &HAA, &HAA, 0, 0, &HAA}, {bytes(718), bytes(719), bytes(720), bytes(717), bytes(894), bytes(895), bytes(896)})

        ' The size grows a digit; the 402 template bytes go in before "</tag>", with the
        ' address (offset + 36) 37 bytes in and the offset 270 bytes in after that.
        Dim block = New String(vbNullChar, 37) & "1036" & New String(vbNullChar, 229) & "1000" & New String(vbNullChar, 136)
        Assert.Equal("<tag name=""x"" class=""sbsp"" offset=""2000"" size=""4096"" magic=""40000"">" & vbLf & "<data/>" & vbLf & block & "</tag>" & vbLf,
                     File.ReadAllText(xml))
        Assert.False(File.Exists(decoded))
    End Sub

    <Fact>
    Public Sub AddWeather_DoesNothingWithoutAPath_AndSaysWhichFileIsMissing()
        Dim f = Shown()
        Assert.Empty(Dialogs.Answer(Sub() f.Button2.PerformClick()))
        Assert.False(File.Exists(decoded))

        f.TextBox1.Text = sbsp
        Assert.Equal({"The .sbsp Was not found."}, Dialogs.Answer(Sub() f.Button2.PerformClick()))
        File.WriteAllBytes(sbsp, New Byte(599) {})
        Assert.Equal({"The .sbspxml Was not found in the same directory as the .sbsp file."}, Dialogs.Answer(Sub() f.Button2.PerformClick()))
        Assert.Equal(600, New FileInfo(sbsp).Length)
    End Sub

    <Fact>
    Public Sub Start_WithoutTheTemplate_SaysSo()
        File.Delete(template)
        Dim f As New Form1
        Dim said = Dialogs.Answer(Sub() f.Show())
        Assert.StartsWith("Weather Assistant.dll was not found", said.Single())
        ' Takes the quit message, which would otherwise end the next test's message boxes.
        Application.DoEvents()
        f.Close()
    End Sub

    <Fact>
    Public Sub Insert_ShiftsTheTailAndFillsTheGapWithZeros()
        File.WriteAllText(sbsp, "abcdef")
        Dim f As New Form1
        f.Insert(2, 3, sbsp)
        Assert.Equal("ab" & New String(vbNullChar, 3) & "cdef", File.ReadAllText(sbsp))
        f.Insert(9, 2, sbsp)
        Assert.Equal(11, New FileInfo(sbsp).Length)
    End Sub

    <Fact>
    Public Sub Crypt_SwapsTheHexDigitsOfEachByte_AndUndoesItself()
        Dim swapped = Path.Combine(folder, "swapped"), back = Path.Combine(folder, "back")
        File.WriteAllBytes(sbsp, {&H3A, &H5, &HFF, 0})
        Dim f As New Form1
        f.Crypt(sbsp, swapped)
        Assert.Equal(New Byte() {&HA3, &H50, &HFF, 0}, File.ReadAllBytes(swapped))
        f.Crypt(swapped, back)
        Assert.Equal(File.ReadAllBytes(sbsp), File.ReadAllBytes(back))
    End Sub

    <Fact>
    Public Sub ConvertTextToInteger_ParsesClampsAndGivesZeroForNoNumber()
        Dim f As New Form1
        Assert.Equal(123456L, f.ConvertTextToInteger("123456"))
        Assert.Equal(-42L, f.ConvertTextToInteger("-42"))
        Assert.Equal(999999999999999999L, f.ConvertTextToInteger("12345678901234567890"))
        Assert.Equal(-999999999999999999L, f.ConvertTextToInteger("-12345678901234567890"))
        Assert.Equal(0L, f.ConvertTextToInteger(""))
        Assert.Equal(0L, f.ConvertTextToInteger("abc"))
    End Sub
End Class
