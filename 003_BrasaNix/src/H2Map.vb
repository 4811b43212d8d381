''' <summary>
''' Reads a H2 map file's header, tag index and path table into the Halo2Map structure, then feeds
''' the loaded tags to list controls and to Form1. LoadH2Map must run first, because it fills H2Tag
''' (used 1-based, with slot 0 left at its defaults) and mapMagic, which every other member reads.
''' The tree, list and combo loaders and the Find lookups only walk H2Tag.
''' ScanDependancysLoneIDsAndReflexives reopens the file to scan one tag's meta and fills the
''' dependency, lone-ID and reflexive arrays. LoadDepLoneIDAndReflexIntoListView then turns those
''' reflexives into offsets stored on Form1 and enables or disables Form1's controls.
''' </summary>
Public Class H2Map
    ''' <summary>
    ''' Holds the state for one opened map; MapLocation must be set before any member that opens the
    ''' file.
    ''' </summary>
    Public Structure Halo2Map
        'Place Holder Information
        Public MapLocation As String
        'Standard Map Information
        Public MapLoaded As Boolean
        Public H2Tag() As H2Tag
        Public mapMagic As Long
        Public mapSecondaryMagic As Long
        Public mapName As String
        Public indexOffset As Long
        Public indexSize As Long
        Public metaSize As Long
        Public fileTableOffset As Long
        Public primaryMagicConstantMagic As Long
        Public objectIndexOffset As Long
        Public objectCount As Long
        Public H2Dependancy() As H2Dependancy
        Public H2DependancyCount As Integer
        Public H2LoneID() As H2LoneID
        Public H2LoneIDCount As Integer
        Public H2Reflexive() As H2Reflexive
        Public H2ReflexiveCount As Integer
#Region "Re-Worked Functions"
        Public Sub LoadH2Map()
            ' Opens a read-only stream that still lets other readers open the file; Finally closes
            ' it even when a read throws, and MapLoaded is set only if every read succeeds.
            Dim mReader As New System.IO.BinaryReader(New System.IO.FileStream(MapLocation, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read))
            Try
                ' Header fields sit at fixed positions: three consecutive Int32 values from 0x10,
                ' the file table offset at 0x2C4, and a null-terminated name at 0x198.
                mReader.BaseStream.Position = &H10
                indexOffset = mReader.ReadInt32 : indexSize = mReader.ReadInt32
                metaSize = mReader.ReadInt32 : mReader.BaseStream.Position = &H2C4
                fileTableOffset = mReader.ReadInt32 : mReader.BaseStream.Position = &H198
                ' mapName is appended to and never cleared here, so it builds on whatever text the
                ' structure already holds.
                Dim c2 As Long, CC As Char = " "
                'Loadup the map name
                While CC <> vbNullChar
                    CC = mReader.ReadChar
                    If CC <> vbNullChar Then mapName &= CC
                End While
                mReader.BaseStream.Position = indexOffset
                ' The index header gives the primary magic, then after 4 skipped bytes the object
                ' index pointer, then after 12 more the tag count.
                primaryMagicConstantMagic = mReader.ReadInt32 : mReader.BaseStream.Position += 4
                objectIndexOffset = mReader.ReadInt32 : mReader.BaseStream.Position += 12
                objectCount = mReader.ReadInt32
                ' Converts the index pointer into a file offset; e.g. indexOffset 0x1000, primary
                ' magic 0x5000 and pointer 0x5010 give 0x1000 + 0x20 + 0x10 = 0x1030.
                c2 = indexOffset + &H20 + (objectIndexOffset - primaryMagicConstantMagic)
                ' Tags are stored from index 1 to objectCount, so slot 0 and the extra top slot
                ' keep default values.
                ReDim H2Tag(0 To objectCount + 1)
                mReader.BaseStream.Position = c2
                For i As Integer = 1 To objectCount
                    ' Each index record is 16 bytes: a four-character class stored reversed, which
                    ' StrReverse puts back in reading order, then ID, meta offset and meta size as
                    ' Int32.
                    H2Tag(i).TagClass = StrReverse(mReader.ReadChars(4)) : H2Tag(i).TagID = mReader.ReadInt32
                    H2Tag(i).MetaOffset = mReader.ReadInt32 : H2Tag(i).MetaSize = mReader.ReadInt32
                Next
                ' Assumes tag 1's meta starts right after the index; e.g. MetaOffset 0x9000,
                ' indexOffset 0x1000 and indexSize 0x2000 give mapMagic 0x6000, and tag 1 then
                ' maps to file offset 0x3000.
                mapMagic = H2Tag(1).MetaOffset - (indexOffset + indexSize)
                mapSecondaryMagic = primaryMagicConstantMagic - indexOffset - &H20
                For i As Integer = 1 To objectCount
                    ' After this loop every MetaOffset is a file offset, which
                    ' ScanDependancysLoneIDsAndReflexives seeks to directly.
                    H2Tag(i).MetaOffset -= mapMagic
                Next
                mReader.BaseStream.Position = fileTableOffset
                For i As Integer = 1 To objectCount
                    CC = " "
                    While CC <> vbNullChar
                        ' Paths are read in tag order, and the terminating null is appended before
                        ' the loop test, so each stored TagPath ends with a null character;
                        ' lookups by path only match strings taken from these stored paths.
                        CC = mReader.ReadChar : H2Tag(i).TagPath &= CC
                    End While
                Next
            Finally
                mReader.Close()
            End Try
            MapLoaded = True
        End Sub
        Public Sub LoadIntoTreeView(TreeView1 As System.Windows.Forms.TreeView, ProgressBar1 As ProgressBar)
            ' Expects TreeView1 to start empty, since the new root is then reached as Nodes(0)
            ' below.
            TreeView1.Nodes.Add("Map(" & mapName & ")") 'Add the name of the map at the root
            TreeView1.Sorted = True
            ' The bar advances once per tag and is reset to 0 at the end.
            ProgressBar1.Maximum = objectCount + 1
            ProgressBar1.Minimum = 0
            ProgressBar1.Value = 0
            ' An unshown ListBox serves only as a set of classes already given a node, so each
            ' class gets one child node.
            Dim FoundClass As New ListBox
            For i As Integer = 1 To objectCount
                If FoundClass.Items.Contains(H2Tag(i).TagClass) = False Then
                    FoundClass.Items.Add(H2Tag(i).TagClass)
                    TreeView1.Nodes(0).Nodes.Add(BuildClassNode(H2Tag(i).TagClass))
                    ' Lets the UI repaint between classes, as BuildClassNode rescans every tag for
                    ' each new class.
                    System.Windows.Forms.Application.DoEvents()
                End If
                ProgressBar1.Value += 1
            Next
            FoundClass.Dispose()
            TreeView1.Nodes(0).Expand()
            ProgressBar1.Value = 0
        End Sub
        ''' <summary>
        ''' Returns a node labelled with the class in brackets, holding one child per tag of that
        ''' class in index order.
        ''' </summary>
        Private Function BuildClassNode(ByVal tagClass As String)
            Dim TmpTreeNode As New System.Windows.Forms.TreeNode
            TmpTreeNode.Text = "[" & tagClass & "]"
            For i As Integer = 1 To objectCount
                If H2Tag(i).TagClass = tagClass Then
                    TmpTreeNode.Nodes.Add(H2Tag(i).TagPath)
                End If
            Next
            Return TmpTreeNode
        End Function
        Public Sub LoadIntoListBox(ByVal Listbox1 As ListBox, Optional ByVal TagClass As String = "")
            ' An empty TagClass lists every tag path; otherwise only paths of tags whose class
            ' matches exactly.
            If TagClass = "" Then
                For i As Integer = 1 To objectCount
                    Listbox1.Items.Add(H2Tag(i).TagPath)
                Next
            Else
                For i As Integer = 1 To objectCount
                    If H2Tag(i).TagClass = TagClass Then
                        Listbox1.Items.Add(H2Tag(i).TagPath)
                    End If
                Next
            End If
        End Sub
        Public Sub LoadIntoComboBox(ByVal Listbox1 As ComboBox, Optional ByVal TagClass As String = "")
            If TagClass = "bitm" Then
                ' For class "bitm", Form1.AllIDs is rebuilt with the tag IDs in the same order as
                ' the paths added in this call, so the two lists line up item for item when the
                ' combo also starts empty.
                Form1.AllIDs.Items.Clear()
            End If
            If TagClass = "" Then
                For i As Integer = 1 To objectCount
                    Listbox1.Items.Add(H2Tag(i).TagPath)
                Next
            Else
                For i As Integer = 1 To objectCount
                    If H2Tag(i).TagClass = TagClass Then
                        Listbox1.Items.Add(H2Tag(i).TagPath)
                        If TagClass = "bitm" Then
                            Form1.AllIDs.Items.Add(H2Tag(i).TagID)
                        End If
                    End If
                Next
            End If
        End Sub
        'data lookups
        Public Function FindTagIndexByPath(ByVal TagClass As String, ByVal TagPath As String) As Integer
            ' Returns the first 1-based index whose path and class both match, or 0 when none
            ' does.
            FindTagIndexByPath = 0
            For I32 As Integer = 1 To objectCount
                If H2Tag(I32).TagPath = TagPath AndAlso H2Tag(I32).TagClass = TagClass Then
                    FindTagIndexByPath = I32 : Exit For
                End If
            Next
        End Function
        Public Function FindDepIndexByPath(ByVal TagClass As String, ByVal TagPath As String) As Integer
            ' Same search as FindTagIndexByPath, returning the first matching index or 0.
            FindDepIndexByPath = 0
            For I32 As Integer = 1 To objectCount
                If H2Tag(I32).TagPath = TagPath AndAlso H2Tag(I32).TagClass = TagClass Then
                    FindDepIndexByPath = I32 : Exit For
                End If
            Next
        End Function
        Public Function FindTagIndexByID(ByVal ID As Integer) As Integer
            ' Returns the first tag index with this ID, or 0 when none matches.
            FindTagIndexByID = 0
            For I32 As Integer = 1 To objectCount
                If H2Tag(I32).TagID = ID Then FindTagIndexByID = I32 : Exit For
            Next
        End Function
        Public Sub ScanDependancysLoneIDsAndReflexives(ByVal TagIndex As Integer)
            Dim LSReadIn As String
            Dim TagID As Integer
            Dim metaOffset As Long = H2Tag(TagIndex).MetaOffset, metaSize As Long = H2Tag(TagIndex).MetaSize
            ' Arrays are sized for up to 1,000,000 entries and filled from index 1; the counts are
            ' brought back to real totals and the arrays trimmed at the end.
            ReDim H2Dependancy(0 To 1000000), H2LoneID(0 To 1000000), H2Reflexive(0 To 1000000)
            H2DependancyCount = 1 : H2LoneIDCount = 1 : H2ReflexiveCount = 1
            Dim mReader As New System.IO.BinaryReader(New System.IO.FileStream(MapLocation, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read))
            Try
                mReader.BaseStream.Position = metaOffset
                ' Slides an 8-byte window in 4-byte steps over the tag's meta, reading a reversed
                ' four-character class and an Int32 ID, so consecutive windows overlap by 4 bytes.
                For I32 As Integer = 0 To metaSize - 4 Step 4
                    mReader.BaseStream.Position = metaOffset + I32
                    LSReadIn = System.Text.Encoding.ASCII.GetString(mReader.ReadBytes(4))
                    LSReadIn = StrReverse(LSReadIn)
                    TagID = mReader.ReadInt32()
                    ' The inner loop also checks slot 0, and the first tag hitting any case ends
                    ' the search for this window.
                    For I2 As Integer = 0 To objectCount
                        If TagID = H2Tag(I2).TagID And LSReadIn = H2Tag(I2).TagClass Then
                            ' Position - 8 is the window start, metaOffset + I32, recorded as the
                            ' reference's file offset.
                            H2Dependancy(H2DependancyCount).OffsetFound = mReader.BaseStream.Position - 8
                            H2Dependancy(H2DependancyCount).TagClass = LSReadIn
                            H2Dependancy(H2DependancyCount).TagID = TagID
                            H2Dependancy(H2DependancyCount).TagPath = H2Tag(I2).TagPath
                            H2DependancyCount += 1 : Exit For
                        ElseIf TagID = &HFFFFFFFF And LSReadIn = H2Tag(I2).TagClass Then
                            H2Dependancy(H2DependancyCount).OffsetFound = mReader.BaseStream.Position - 8
                            H2Dependancy(H2DependancyCount).TagClass = LSReadIn
                            H2Dependancy(H2DependancyCount).TagID = &HFFFFFFFF
                            H2Dependancy(H2DependancyCount).TagPath = "Null"
                            H2DependancyCount += 1 : Exit For
                        ElseIf TagID = H2Tag(I2).TagID And LSReadIn <> H2Tag(I2).TagClass Then
                            If H2Tag(I2).TagPath = "" Then Exit For
                            H2LoneID(H2LoneIDCount).OffsetFound = mReader.BaseStream.Position - 8
                            H2LoneID(H2LoneIDCount).TagID = TagID
                            H2LoneID(H2LoneIDCount).TagClass = H2Tag(I2).TagClass
                            H2LoneID(H2LoneIDCount).TagPath = H2Tag(I2).TagPath
                            H2LoneIDCount += 1 : Exit For
                        End If
                    Next
                Next

                mReader.BaseStream.Position = metaOffset
                Dim PointerCheck As Long 'Used to check if the pointer in a chunk is for the meta of the tag
                'Find out if any of the chunks point to a location in the meta
                For i32 As Integer = 0 To metaSize - 4 Step 4
                    mReader.BaseStream.Position = metaOffset + i32
                    ' A value that, after subtracting mapMagic, lands inside this tag's meta
                    ' counts as a reflexive pointer; the 4 bytes before it are read as its chunk
                    ' count.
                    PointerCheck = mReader.ReadInt32 - mapMagic
                    If PointerCheck >= metaOffset And PointerCheck <= metaOffset + metaSize Then
                        mReader.BaseStream.Position = metaOffset + i32 - 4
                        Dim chunkCount As Integer = mReader.ReadInt32
                        ' E.g. metaOffset 0x3000, metaSize 0x400, mapMagic 0x6000 and value 0x9100
                        ' at i32 0x20 give Translation 0x3100 and Location 0x301C; at i32 0 the
                        ' count is read from just before the meta.
                        H2Reflexive(H2ReflexiveCount).Location = metaOffset + i32 - 4
                        H2Reflexive(H2ReflexiveCount).ChunkCount = chunkCount
                        H2Reflexive(H2ReflexiveCount).Translation = PointerCheck : H2ReflexiveCount += 1
                    End If
                Next

                ' Undoes the starting value of 1 so each count equals the entries stored at
                ' indexes 1 to count.
                H2DependancyCount -= 1 : H2LoneIDCount -= 1 : H2ReflexiveCount -= 1
                ReDim Preserve H2Dependancy(0 To H2DependancyCount)
                ReDim Preserve H2LoneID(0 To H2LoneIDCount)
                ReDim Preserve H2Reflexive(0 To H2ReflexiveCount)
            Finally
                mReader.Close()
            End Try
        End Sub
        Public Sub LoadDepLoneIDAndReflexIntoListView(ByVal ListView1 As ListBox, ByVal ListType As Integer)
            ListView1.Items.Clear()
            Dim Loc As Integer
            Dim Tra As Integer
            Dim TmpReader As System.IO.BinaryReader
            ' Needs ScanDependancysLoneIDsAndReflexives to have filled H2Reflexive first; each
            ' reflexive's Location is taken relative to Form1.ms and its value picks which Form1
            ' offset is set.
            For I32 As Integer = 1 To H2ReflexiveCount
                Loc = H2Reflexive(I32).Location - Form1.ms
                Tra = CInt(H2Reflexive(I32).Translation)
                If Loc = 440 Then
                    ' Shows the three bytes from Tra + 4 relative to Form1.ms and loads them from
                    ' the file into NumericUpDown3, 2 and 1, in that order.
                    Form1.ColorOffset = Tra + 4
                    Form1.TextBox5.Text = Form1.ColorOffset - Form1.ms
                    Form1.TextBox3.Text = Form1.ColorOffset - Form1.ms
                    Form1.TextBox2.Text = (Form1.ColorOffset - Form1.ms) + 1
                    Form1.TextBox1.Text = (Form1.ColorOffset - Form1.ms) + 2
                    TmpReader = New System.IO.BinaryReader(New System.IO.FileStream(MapLocation, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read))
                    TmpReader.BaseStream.Position = Form1.ColorOffset
                    Form1.NumericUpDown3.Value = CInt(TmpReader.ReadByte)
                    TmpReader.BaseStream.Position = Form1.ColorOffset + 1
                    Form1.NumericUpDown2.Value = CInt(TmpReader.ReadByte)
                    TmpReader.BaseStream.Position = Form1.ColorOffset + 2
                    Form1.NumericUpDown1.Value = CInt(TmpReader.ReadByte)
                    TmpReader.Close()
                End If
                If Loc = 464 Then
                    ' Location 464 sets both Curveoffset (Tra + 8) and BallOffset (Tra).
                    Form1.Curveoffset = Tra + 8
                End If
                If Loc = 432 Then
                    Form1.ResizeOffset = Tra + 7
                End If
                If Loc = 440 Then
                    Form1.OnlyWhite = Tra + 47
                    Form1.CheckBox2.Enabled = True
                End If
                If Loc = 164 Then
                    Form1.ArcOffset1 = Tra
                End If
                If Loc = 172 Then
                    Form1.ArcOffset2 = Tra
                End If
                If Loc = 104 Then
                    Form1.ArcOptions = Tra
                End If
                If Loc = 464 Then
                    Form1.BallOffset = Tra
                End If
                If Loc = 520 Then
                    Form1.WhiteBall = Tra
                End If
                If Loc = 488 Then
                    Form1.ResizeOffset2 = Tra + 6
                End If
            Next
            ' Offsets below 1000 disable the controls that depend on them.
            If Form1.Curveoffset < 1000 Then
                Form1.CheckBox1.Enabled = False
            End If
            If Form1.ResizeOffset < 1000 Then
                Form1.Textbox4.Enabled = False
                Form1.NumericUpDown4.Enabled = False
            End If
        End Sub

#End Region
    End Structure
    Public Structure H2Dependancy
        Public OffsetFound As Long
        Public TagID As Long
        Public TagClass As String
        Public TagPath As String
    End Structure
    Public Structure H2LoneID
        Public OffsetFound As Long
        Public TagID As Long
        Public TagClass As String
        Public TagPath As String
    End Structure
    Public Structure H2Reflexive
        Public Location As Long
        Public ChunkCount As Integer
        Public Translation As Long
    End Structure
    Public Structure H2Tag
        Public TagID As Long
        Public TagClass As String
        Public MetaOffset As Long
        Public MetaSize As Long
        Public TagPath As String
    End Structure
End Class
