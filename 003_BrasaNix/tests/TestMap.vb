Imports System.IO
Imports System.Text

''' <summary>
''' Writes a small map in the layout that H2Map reads: the header, the tag index at IndexOffset
''' with its entries Gap bytes past 0x20, the paths at 0x400, then each tag's meta in tag order,
''' stored at its file offset plus Magic.
''' </summary>
Public Class TestMap
    Public Const Magic As Integer = &H10000000
    Public Const IndexOffset As Integer = &H1000
    Public Const Gap As Integer = &H10
    Public Const PrimaryMagic As Integer = &H80001000
    Private ReadOnly tags As New List(Of Tuple(Of String, String, Integer, Byte()))

    ''' <summary>Adds a tag and returns its meta, to be filled before Write.</summary>
    Public Function Add(ByVal tagClass As String, ByVal path As String, ByVal id As Integer, ByVal size As Integer) As Byte()
        Dim meta(size - 1) As Byte
        tags.Add(Tuple.Create(tagClass, path, id, meta))
        Return meta
    End Function

    Public ReadOnly Property IndexSize As Integer
        Get
            Return &H20 + Gap + 16 * tags.Count
        End Get
    End Property

    ''' <summary>The file offset of the meta of tag n, counted from 1 as H2Map counts.</summary>
    Public Function MetaOffset(ByVal n As Integer) As Integer
        MetaOffset = IndexOffset + IndexSize
        For i As Integer = 0 To n - 2
            MetaOffset += tags(i).Item4.Length
        Next
    End Function

    Public Shared Sub Put(ByVal meta As Byte(), ByVal position As Integer, ByVal ParamArray words As Integer())
        For i As Integer = 0 To words.Length - 1
            BitConverter.GetBytes(words(i)).CopyTo(meta, position + 4 * i)
        Next
    End Sub

    ''' <summary>The class as it is stored: its four characters reversed, read as one word.</summary>
    Public Shared Function ClassWord(ByVal tagClass As String) As Integer
        Return BitConverter.ToInt32(Encoding.ASCII.GetBytes(StrReverse(tagClass)), 0)
    End Function

    Public Function Write() As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".map")
        Using w As New BinaryWriter(File.Create(path))
            w.Seek(&H10, SeekOrigin.Begin) : w.Write(IndexOffset) : w.Write(IndexSize) : w.Write(0)
            w.Seek(&H198, SeekOrigin.Begin) : w.Write(Encoding.ASCII.GetBytes("testmap" & vbNullChar))
            w.Seek(&H2C4, SeekOrigin.Begin) : w.Write(&H400)
            w.Seek(&H400, SeekOrigin.Begin)
            For Each t In tags
                w.Write(Encoding.ASCII.GetBytes(t.Item2 & vbNullChar))
            Next
            w.Seek(IndexOffset, SeekOrigin.Begin)
            w.Write(PrimaryMagic) : w.Write(0) : w.Write(PrimaryMagic + Gap) : w.Write(New Byte(11) {}) : w.Write(tags.Count)
            w.Seek(IndexOffset + &H20 + Gap, SeekOrigin.Begin)
            For i As Integer = 0 To tags.Count - 1
                w.Write(ClassWord(tags(i).Item1)) : w.Write(tags(i).Item3)
                w.Write(MetaOffset(i + 1) + Magic) : w.Write(tags(i).Item4.Length)
            Next
            For Each t In tags
                w.Write(t.Item4)
            Next
            ' The scan reads 8 bytes at each word, so the last meta needs bytes after it.
            w.Write(New Byte(15) {})
        End Using
        Return path
    End Function
End Class
