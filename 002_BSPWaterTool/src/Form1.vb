' Appends a weather-meta block to an extracted .sbsp file and patches its companion .xml so it
' describes that block. Button2_Click decodes the template DLL with Crypt, pulls three numbers out
' of quoted XML attributes, appends 136 template bytes plus zero padding to the .sbsp, then uses
' Insert to open gaps in the XML and fills them with 402 template bytes and freshly formatted
' decimal numbers. Form fields carry the parsed numbers and computed offsets between these stages.
' Form1_Load must set RAssistant before Button2_Click can decode anything.
Imports System.IO
Public Class Form1
    Public sbspxml As String
    Public sbsp As String
    Public Assistant As String
    Public RAssistant As String
    ''' <summary>
    ''' Parsed from the fifth space-delimited XML attribute; added into the pointer written at byte
    ''' 152 and later subtracted from a pointer read from the .sbsp header.
    ''' </summary>
    Public Magic As Long
    Public HasReflexive As Boolean
    Public Offset As Long
    ''' <summary>
    ''' The .sbsp length before the append, which is therefore where the appended block starts.
    ''' </summary>
    Public WeatherMetaOffset As Integer
    Public Size As Integer
    Public NewSize As Integer
    ''' <summary>
    ''' XML stream position where the old size digits begin; both the gap and the overwrite of the
    ''' new size are placed here.
    ''' </summary>
    Public SizeOffset As Integer
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim ofd As New OpenFileDialog

        ofd.Filter = "Entity sbsp file|*.sbsp"
        ofd.Title = "Open an Entity Extracted SBSP file."

        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.TextBox1.Text = ofd.FileName
        End If

    End Sub
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        If Me.TextBox1.Text = "" Then
            Exit Sub
        End If

        sbsp = TextBox1.Text

        sbspxml = TextBox1.Text & ".xml"

        Assistant = Application.StartupPath & "\Weather Assistant.dll"

        ' The template is read from WeatherAssistant.dll and decoded into "Weather Assistant.dll"
        ' (with a space) once both files are found. The decoded copy is deleted once the XML edits
        ' finish.
        If File.Exists(sbsp) = False Then
            MsgBox("The .sbsp Was not found.")

            Exit Sub
        End If
        If File.Exists(sbspxml) = False Then
            MsgBox("The .sbspxml Was not found in the same directory as the .sbsp file.")

            Exit Sub
        End If
        Crypt(RAssistant, Assistant)
        ' Every stream is opened with FileShare.ReadWrite so later writers on the same files can
        ' open while earlier handles are still live; the template reader stays open until the 402
        ' XML bytes are copied.
        Dim AssistantReader As New BinaryReader(New FileStream(Assistant, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite))
        AssistantReader.BaseStream.Position = 0

        Dim BSPReader As New BinaryReader(New FileStream(sbsp, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite))
        BSPReader.BaseStream.Position = 0

        Dim XMLReader As New BinaryReader(New FileStream(sbspxml, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite))
        XMLReader.BaseStream.Position = 0

        Dim XMLWeatherOffset As Integer = 0
        Dim XMLMagicC As String = ""
        Dim XMLOffsetC As String = ""
        Dim checksize As String = ""
        Dim Char1 As Char
        Try
            ' Walks the XML one character at a time, counting spaces; the third, fourth and fifth
            ' spaces are each followed by a fixed-length prefix and then a quoted number. Reaching
            ' the end of the file throws, which the Catch turns into cleanup and a rethrow.
            For scan As Integer = 0 To 99999
                Char1 = XMLReader.ReadChar
                If Char1 = " " Then
                    XMLWeatherOffset = XMLWeatherOffset + 1
                    If XMLWeatherOffset = 5 Then
                        XMLReader.BaseStream.Position = XMLReader.BaseStream.Position + 7
                        For x As Integer = 0 To 9999999
                            Char1 = XMLReader.ReadChar
                            ' Each character is read, the stream steps back one byte and the same
                            ' byte is re-read so it can be compared with 34, the double quote;
                            ' this only lines up while every character is one byte long.
                            XMLReader.BaseStream.Position = XMLReader.BaseStream.Position - 1
                            Dim checkbyte2 As Byte = XMLReader.ReadByte
                            If checkbyte2 = 34 Then Exit For
                            XMLMagicC = XMLMagicC & Char1
                        Next
                        Exit For
                    End If
                    If XMLWeatherOffset = 4 Then
                        XMLReader.BaseStream.Position = XMLReader.BaseStream.Position + 6
                        ' Recorded after skipping the six-character prefix, so it points at the
                        ' first digit of the size value.
                        SizeOffset = XMLReader.BaseStream.Position
                        For x As Integer = 0 To 999999
                            Char1 = XMLReader.ReadChar
                            XMLReader.BaseStream.Position = XMLReader.BaseStream.Position - 1
                            Dim checkbyte As Byte = XMLReader.ReadByte
                            If checkbyte = 34 Then Exit For
                            checksize = checksize & Char1
                        Next
                    End If
                    If XMLWeatherOffset = 3 Then
                        XMLReader.BaseStream.Position = XMLReader.BaseStream.Position + 8
                        For x As Integer = 0 To 9999999
                            Char1 = XMLReader.ReadChar
                            XMLReader.BaseStream.Position = XMLReader.BaseStream.Position - 1
                            Dim checkbyte As Byte = XMLReader.ReadByte
                            If checkbyte = 34 Then Exit For
                            XMLOffsetC = XMLOffsetC & Char1
                        Next
                    End If
                End If
            Next
        Catch
            ' A scan that runs past the end leaves no file open and no decoded copy behind.
            XMLReader.Close() : BSPReader.Close() : AssistantReader.Close()
            File.Delete(Assistant)
            Throw
        End Try


        ' ConvertTextToInteger returns a boxed Long, so these assignments convert it back to each
        ' field's type; empty or non-numeric text yields 0.
        Magic = ConvertTextToInteger(XMLMagicC)
        Offset = ConvertTextToInteger(XMLOffsetC)
        Size = ConvertTextToInteger(checksize)

        XMLReader.Close()


        ' Reads the Int32 at byte 548 of the .sbsp; only zero versus nonzero matters here.
        BSPReader.BaseStream.Position = 548
        If BSPReader.ReadInt32 = 0 Then
            HasReflexive = False
        Else : HasReflexive = True
        End If
        BSPReader.Close()
        Dim BSPWriter As New BinaryWriter(New FileStream(sbsp, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite))

        AssistantReader.BaseStream.Position = 0
        HasReflexive = False
        If HasReflexive = True Then
            Dim XMLBinary As BinaryReader = New BinaryReader(New FileStream(sbspxml, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite))
            XMLBinary.BaseStream.Position = 0
            Dim PositionTag As Integer = 0
            Dim stagtest As Integer = 0
            ' Scans byte by byte for a five-byte pattern that starts and ends with a double quote,
            ' testing each byte only while the previous ones matched.
            For i As Integer = 0 To FileLen(sbspxml) - 1
                Dim h As Integer = 0
                Dim XMLByte1 As Byte = XMLBinary.ReadByte
                If XMLByte1 = 34 Then
                    h = h + 1
                    Dim XMLByte2 As Byte = XMLBinary.ReadByte
                    If XMLByte2 = 53 Then
                        h = h + 1
                        Dim XMLByte3 As Byte = XMLBinary.ReadByte
                        If XMLByte3 = 52 Then
                            h = h + 1
                            Dim XMLByte4 As Byte = XMLBinary.ReadByte
                            If XMLByte4 = 56 Then
                                h = h + 1
                                Dim XMLByte5 As Byte = XMLBinary.ReadByte
                                If XMLByte5 = 34 Then
                                    h = h + 1
                                    ' h is 5 on a full match, so this is 50 bytes before the
                                    ' pattern's first byte; the span removed later starts there.
                                    PositionTag = XMLBinary.BaseStream.Position - h - 45
                                    Exit For
                                End If
                            End If
                        End If
                    End If
                End If
                ' Rewinds over the h+1 bytes just read, so the next pass starts one byte after
                ' this pass began.
                XMLBinary.BaseStream.Position = XMLBinary.BaseStream.Position - (h + 1)
            Next
            XMLBinary.BaseStream.Position = PositionTag
            For z As Integer = 0 To FileLen(sbspxml) - 1
                Dim XMLByteC As Char = XMLBinary.ReadChar
                stagtest = stagtest + 1
                If XMLByteC = ">" Then Exit For

            Next
            XMLBinary.Close()

            ' stagtest counts characters up to and including the first '>' after PositionTag, so
            ' Delete removes exactly that span from the XML.
            Delete(PositionTag, stagtest, sbspxml)
            HasReflexive = False

        End If
        'Write !
        ''Write WeatherMeta Header''
        AssistantReader.BaseStream.Position = 0
        ' Writing starts at the current end, so the original .sbsp contents are never overwritten
        ' by the appended header.
        BSPWriter.BaseStream.Position = BSPWriter.BaseStream.Length

        ''''Set WeatherMeta Offset
        WeatherMetaOffset = BSPWriter.BaseStream.Position

        ''''''''Write WeatherMeta Header & Start Bytes

        BSPWriter.Write(AssistantReader.ReadBytes(136))

        ' Writes an Int32 1 at byte 148, which leaves the writer at 152 for the 8-byte Long that
        ' follows.
        BSPWriter.BaseStream.Position = 148
        Dim weatherflag As Integer = 1
        BSPWriter.Write(weatherflag)

        ' For example, Magic 100, Offset 20 and WeatherMetaOffset 5000 give 5120 as the value
        ' stored at byte 152.
        Dim WaterRelatedOffset As Long = Magic + Offset
        Dim RealMagic As Long = WaterRelatedOffset + WeatherMetaOffset
        BSPWriter.Write(RealMagic)

        BSPWriter.BaseStream.Position = BSPWriter.BaseStream.Length
        ' Finds the first multiple of 4096 strictly above the current length: 10000 bytes needs
        ' 2288 zeros to reach 12288, while a length of exactly 8192 still gets 4096.
        Dim offmod As Integer = 4096
        Dim zerosneeded As Integer
        For i As Integer = 1 To AssistantReader.BaseStream.Length
            If (offmod * i) > BSPWriter.BaseStream.Length Then zerosneeded = offmod * i - BSPWriter.BaseStream.Length : Exit For
        Next
        For i As Integer = 0 To zerosneeded - 1
            Dim byte00 As Byte = 0
            BSPWriter.Write(byte00) ''padding''
        Next

        ' Length after header and padding, written into the XML later as its new size text.
        NewSize = BSPWriter.BaseStream.Length
        BSPWriter.Close()

        '''Xml Weather''
        '''Write Weather Meta Xml Data###
        Insert(FileLen(sbspxml) - 7, 402, sbspxml)
        '''Set first 9 blocks###
        Dim XMLheaderWriter As BinaryWriter = _
            New BinaryWriter(New FileStream(sbspxml, FileMode.Open, _
                                        FileAccess.ReadWrite, FileShare.ReadWrite))
        ' The file grew by 402, so Length-409 equals the old Length-7, the exact start of the gap
        ' just opened.
        XMLheaderWriter.BaseStream.Position = XMLheaderWriter.BaseStream.Length - 409
        AssistantReader.BaseStream.Position = 136
        XMLheaderWriter.Write(AssistantReader.ReadBytes(402))
        XMLheaderWriter.Close()
        AssistantReader.Close()

        Dim XMLAddressPosition As Integer
        ' Integer addition, then conversion to decimal text; WeatherMetaOffset 5000 gives "5036",
        ' so a 4-byte gap is inserted.
        Dim weatheraddress As String = WeatherMetaOffset + 36
        XMLAddressPosition = FileLen(sbspxml) - 372
        Insert(XMLAddressPosition, weatheraddress.Length, sbspxml)

        Dim XMLweatheraddressWriter As BinaryWriter = _
             New BinaryWriter(New FileStream(sbspxml, FileMode.Open, _
                                         FileAccess.ReadWrite, FileShare.ReadWrite))
        ' BinaryWriter.Write(String) emits a length prefix before the characters; the number is
        ' written to a scratch file so the prefix can be skipped when its bytes are copied into
        ' the XML.
        Dim tempweatheraddressWriter As BinaryWriter = _
             New BinaryWriter(New FileStream(Application.StartupPath & "4.5", FileMode.OpenOrCreate, _
                                         FileAccess.ReadWrite, FileShare.ReadWrite))
        tempweatheraddressWriter.BaseStream.Position = 0

        tempweatheraddressWriter.Write(weatheraddress)
        tempweatheraddressWriter.Close()

        Dim tempweatheraddressreader As BinaryReader = _
            New BinaryReader(New FileStream(Application.StartupPath & "4.5", FileMode.Open, _
                                        FileAccess.ReadWrite, FileShare.ReadWrite))
        ' Position 1 skips a prefix that is one byte long for strings under 128 bytes, which
        ' covers any decimal number here.
        tempweatheraddressreader.BaseStream.Position = 1
        XMLweatheraddressWriter.BaseStream.Position = XMLAddressPosition
        XMLweatheraddressWriter.Write(tempweatheraddressreader.ReadBytes(FileLen(Application.StartupPath & "4.5") - 1))
        XMLweatheraddressWriter.Close()
        tempweatheraddressreader.Close()
        System.IO.File.Delete(Application.StartupPath & "4.5")

        ''''Set Xml WeatherMeta Offset###
        Dim XMLoffset As Integer
        ' Same gap-and-copy sequence as the address, placed 143 bytes before the current end and
        ' holding the untouched WeatherMetaOffset.
        XMLoffset = FileLen(sbspxml) - 143
        Dim weatheroffset As String = WeatherMetaOffset
        Insert(XMLoffset, weatheroffset.Length, sbspxml)
        Dim XMLweatheroffsetWriter As BinaryWriter = _
            New BinaryWriter(New FileStream(sbspxml, FileMode.Open, _
                                        FileAccess.ReadWrite, FileShare.ReadWrite))
        XMLweatheroffsetWriter.BaseStream.Position = XMLoffset
        Dim tempweatheroffsetWriter As BinaryWriter = _
             New BinaryWriter(New FileStream(Application.StartupPath & "4.5", FileMode.OpenOrCreate, _
                                         FileAccess.ReadWrite, FileShare.ReadWrite))
        tempweatheroffsetWriter.BaseStream.Position = 0
        tempweatheroffsetWriter.Write(weatheroffset)
        tempweatheroffsetWriter.Close()
        Dim tempweatheroffsetreader As BinaryReader = _
            New BinaryReader(New FileStream(Application.StartupPath & "4.5", FileMode.Open, _
                                        FileAccess.ReadWrite, FileShare.ReadWrite))
        tempweatheroffsetreader.BaseStream.Position = 1
        XMLweatheroffsetWriter.Write(tempweatheroffsetreader.ReadBytes(FileLen(Application.StartupPath & "4.5") - 1))
        XMLweatheroffsetWriter.Close()
        tempweatheroffsetreader.Close()
        System.IO.File.Delete(Application.StartupPath & "4.5")

        ''''edit .sbsp file size properly

        Dim newsizestr As String = NewSize
        Dim oldsize As String = Size

        ' A gap is inserted only when the new size has more digits than the old one; the overwrite
        ' below then starts at SizeOffset either way.
        If newsizestr.Length > oldsize.Length Then

            Insert(SizeOffset, newsizestr.Length - oldsize.Length, sbspxml)

        End If

        Dim newsizewriter As BinaryWriter = _
            New BinaryWriter(New FileStream(Application.StartupPath & "4.5", FileMode.OpenOrCreate, _
                                        FileAccess.ReadWrite, FileShare.ReadWrite))
        newsizewriter.BaseStream.Position = 0
        newsizewriter.Write(newsizestr)
        newsizewriter.Close()
        Dim newsizereader As BinaryReader = New BinaryReader(New FileStream(Application.StartupPath & "4.5", FileMode.Open, _
                                             FileAccess.ReadWrite, FileShare.ReadWrite))
        newsizereader.BaseStream.Position = 1
        Dim newsizeWriter2 As BinaryWriter = _
            New BinaryWriter(New FileStream(sbspxml, FileMode.Open, _
                                        FileAccess.ReadWrite, FileShare.ReadWrite))
        newsizeWriter2.BaseStream.Position = SizeOffset
        newsizeWriter2.Write(newsizereader.ReadBytes(FileLen(Application.StartupPath & "4.5") - 1))
        newsizeWriter2.Close()
        newsizereader.Close()
        ' The decoded template is removed once every byte needed from it has been copied.
        If File.Exists(Assistant) Then

            File.Delete(Assistant)
        End If
        System.IO.File.Delete(Application.StartupPath & "4.5")

        ''''WAter Magic Address Fix
        Dim reflexiveC As BinaryReader = New BinaryReader(New FileStream(sbsp, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite))
        ' Reads an entry count at byte 172 and a pointer at byte 176 from the .sbsp header.
        reflexiveC.BaseStream.Position = 172
        Dim NewMagicWaterEx As Integer = reflexiveC.ReadInt32
        reflexiveC.BaseStream.Position = 176
        Dim NewMagicWaterAddress As Long = reflexiveC.ReadUInt32
        ' Subtracting Magic and Offset converts the stored pointer into a position within the
        ' .sbsp file.
        NewMagicWaterAddress = NewMagicWaterAddress - Magic
        NewMagicWaterAddress = NewMagicWaterAddress - Offset
        reflexiveC.Close()
        Dim reflexiveMFix As BinaryWriter = New BinaryWriter(New FileStream(sbsp, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite))
        For i2 As Integer = 0 To NewMagicWaterEx - 1
            ' Entries are 176 bytes apart, and each one gets an Int16 zero written at its byte
            ' 118.
            reflexiveMFix.BaseStream.Position = NewMagicWaterAddress + i2 * 176
            reflexiveMFix.BaseStream.Position = reflexiveMFix.BaseStream.Position + 118
            Dim zero As Int16 = 0
            reflexiveMFix.Write(zero) ''Transparancy's not good for gears.''
        Next
        reflexiveMFix.Close()

        MsgBox("Done.")

    End Sub


    ''' <summary>
    ''' Parses decimal text, clamped to ±999999999999999999 by the NumericUpDown's range, and returns
    ''' it as a Long inside an Object. Text that is not a number gives 0.
    ''' </summary>
    Public Function ConvertTextToInteger(ByVal text As String) As Object

        Dim num_fixer_uppper As New NumericUpDown

        num_fixer_uppper.Maximum = 999999999999999999D
        num_fixer_uppper.Minimum = -999999999999999999D
        Dim parsed As Decimal
        If Decimal.TryParse(text, parsed) Then num_fixer_uppper.Value = Math.Min(Math.Max(parsed, num_fixer_uppper.Minimum), num_fixer_uppper.Maximum)
        Dim new_value As Long
        ' Convert.ToInt64 rounds a fractional Decimal to the nearest even integer, so text "2.5"
        ' becomes 2.
        new_value = Convert.ToInt64(num_fixer_uppper.Value)
        num_fixer_uppper.Dispose()
        Return new_value

    End Function

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The encoded template's path is fixed here at load; Button2_Click passes it to Crypt as
        ' the source.
        RAssistant = Application.StartupPath & "\WeatherAssistant.dll"
        If File.Exists(RAssistant) = False Then
            MsgBox("Weather Assistant.dll was not found in the same directory of this program. This program must shut down.")
            Application.Exit()
        End If
    End Sub

    ''' <summary>
    ''' Shifts everything from Offset onward right by Amount bytes and zero-fills the gap, growing
    ''' the file. A 10-byte file given Insert(4, 2, f) becomes 12 bytes, with bytes 4 and 5 zero and
    ''' the old bytes 4 to 9 moved to 6 to 11.
    ''' </summary>
    Public Sub Insert(ByVal Offset As Integer, ByVal Amount As Integer, ByVal Filen As String)
        Dim Fixfile() As Byte
        ReDim Fixfile(FileLen(Filen) - Offset)
        Dim Temp As BinaryReader
        Dim Fix As BinaryWriter
        Temp = New BinaryReader(New FileStream(Filen, FileMode.Open, FileAccess.Read, FileShare.Read))
        Temp.BaseStream.Position = Offset
        Fixfile = Temp.ReadBytes(FileLen(Filen) - Offset)
        Temp.Close()
        Fix = New BinaryWriter(New FileStream(Filen, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite))
        Dim NullByte As Byte = 0
        Fix.BaseStream.Position = Offset
        For i As Integer = 0 To Amount - 1
            Fix.Write(NullByte)
        Next
        Fix.Write(Fixfile)
        Fix.Close()
    End Sub

    ''' <summary>
    ''' Keeps bytes before Offset and bytes from Offset+Amount to the end, deletes the file and
    ''' rewrites it from those two pieces, so Amount bytes vanish and the file shrinks by that much.
    ''' </summary>
    Public Sub Delete(ByVal Offset As Integer, ByVal Amount As Integer, ByVal Filen As String)
        Dim StartF() As Byte
        Dim Fixbyte() As Byte
        Dim Location As Integer
        ReDim Fixbyte(FileLen(Filen) - Offset)
        ReDim StartF(Offset)
        Dim Temp As BinaryReader = New BinaryReader(New FileStream(Filen, FileMode.Open, FileAccess.Read, FileShare.Read))
        Temp.BaseStream.Position = 0
        Dim EndOff As Integer = Offset + Amount
        Location = FileLen(Filen) - EndOff
        StartF = Temp.ReadBytes(Offset)
        Temp.BaseStream.Position = Offset + Amount
        Fixbyte = Temp.ReadBytes(Location)
        Temp.Close()
        File.Delete(Filen)
        Dim Fix As BinaryWriter = New BinaryWriter(New FileStream(Filen, FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite))
        Fix.BaseStream.Position = 0
        Fix.Write(StartF)
        Fix.Write(Fixbyte)
        Fix.Close()
    End Sub
    ''' <summary>
    ''' Reads the whole source file and writes each byte to Save after swapping its high and low hex
    ''' digits. The swap undoes itself, so running it twice restores the original bytes.
    ''' </summary>
    Public Sub Crypt(ByVal Original As String, ByVal Save As String)
        Dim Fixed() As Byte
        ReDim Fixed(FileLen(Original) - 1)
        Dim Temp As BinaryReader
        Dim Temp2 As BinaryWriter
        Temp = New BinaryReader(New FileStream(Original, FileMode.Open, FileAccess.Read, FileShare.Read))
        Temp2 = New BinaryWriter(New FileStream(Save, FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite))
        Temp.BaseStream.Position = 0
        Temp2.BaseStream.Position = 0
        Fixed = Temp.ReadBytes(FileLen(Original))
        For i As Long = 0 To Fixed.Length - 1
            Temp2.Write(reversebyte(Fixed(i)))
        Next
        Temp2.Close()
        Temp.Close()
    End Sub
    Private Function HexToDec(ByVal HexStr As String) As Double
        Dim dblHex As Double
        ' Val parses the "&H" prefix as hexadecimal, so "F1" yields 241.
        dblHex = Val("&H" & HexStr)
        HexToDec = dblHex
    End Function
    Private Function reversebyte(ByVal ByteT As Byte) As Byte
        ' Hex drops the leading zero, so "00" is prepended and the last two digits kept before
        ' reversing: 0x0A gives "0A", then "A0", then 160.
        Return HexToDec(StrReverse(Microsoft.VisualBasic.Right("00" & Hex(ByteT), 2)))
    End Function
End Class
