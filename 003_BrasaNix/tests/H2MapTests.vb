Imports BrasaNix.My.MyProject

''' <summary>
''' The rules of H2Map that Form1's jobs rest on, on small maps of four tags: two bitmaps, a
''' tdtl and a sound.
''' </summary>
Public Class H2MapTests
    Private Const BitmOne As Integer = &HE0000001, Tdtl As Integer = &HE0010002, BitmTwo As Integer = &HE0020003, Sound As Integer = &HE0030004
    Private map As New TestMap
    Private meta As Byte()

    Public Sub New()
        map.Add("bitm", "bitmaps\one", BitmOne, 16)
        meta = map.Add("tdtl", "effects\ixretec", Tdtl, 1200)
        map.Add("bitm", "bitmaps\two", BitmTwo, 16)
        map.Add("snd!", "sound\hum", Sound, 16)
    End Sub

    Private Function Loaded() As H2Map.Halo2Map
        Dim m As New H2Map.Halo2Map With {.MapLocation = map.Write()}
        m.LoadH2Map()
        Return m
    End Function

    <Fact>
    Public Sub LoadH2Map_ReadsTheHeaderAndTheIndexThroughTheMagic()
        Dim m = Loaded()
        Assert.Equal({CLng(TestMap.IndexOffset), map.IndexSize, &H400, 4}, {m.indexOffset, m.indexSize, m.fileTableOffset, m.objectCount})
        Assert.Equal("testmap", m.mapName)
        Assert.Equal(TestMap.Magic, m.mapMagic)
        Assert.Equal(CLng(TestMap.PrimaryMagic) - TestMap.IndexOffset - &H20, m.mapSecondaryMagic)
        Assert.Equal({"tdtl", "snd!"}, {m.H2Tag(2).TagClass, m.H2Tag(4).TagClass})
        Assert.Equal({CLng(Tdtl), map.MetaOffset(2), 1200}, {m.H2Tag(2).TagID, m.H2Tag(2).MetaOffset, m.H2Tag(2).MetaSize})
        Assert.Equal("sound\hum" & vbNullChar, m.H2Tag(4).TagPath)
    End Sub

    <Fact>
    Public Sub Lookups_NeedClassAndPathWithItsNull_AndGiveZeroWhenAbsent()
        Dim m = Loaded()
        Assert.Equal(3, m.FindTagIndexByPath("bitm", "bitmaps\two" & vbNullChar))
        Assert.Equal(0, m.FindTagIndexByPath("bitm", "bitmaps\two"))
        Assert.Equal(0, m.FindTagIndexByPath("tdtl", "bitmaps\two" & vbNullChar))
        Assert.Equal(4, m.FindTagIndexByID(Sound))
        Assert.Equal(0, m.FindTagIndexByID(12345))
    End Sub

    <Fact>
    Public Sub Scan_FindsDependenciesNullDependenciesLoneIDsAndReflexives()
        Dim ms As Long = map.MetaOffset(2)
        TestMap.Put(meta, 0, TestMap.ClassWord("bitm"), BitmTwo)
        TestMap.Put(meta, 16, TestMap.ClassWord("bitm"), -1)
        TestMap.Put(meta, 36, Sound)
        ' Pointers into the meta, its end included, are reflexives; one past the end is not.
        TestMap.Put(meta, 64, 3, CInt(ms) + 800 + TestMap.Magic)
        TestMap.Put(meta, 80, 1, CInt(ms) + 1200 + TestMap.Magic)
        TestMap.Put(meta, 96, 1, CInt(ms) + 1201 + TestMap.Magic)
        Dim m = Loaded()
        m.ScanDependancysLoneIDsAndReflexives(2)

        Assert.Equal(2, m.H2DependancyCount)
        With m.H2Dependancy(1)
            Assert.Equal({ms, CLng(BitmTwo), "bitm", "bitmaps\two" & vbNullChar}, {.OffsetFound, .TagID, .TagClass, .TagPath})
        End With
        With m.H2Dependancy(2)
            Assert.Equal({ms + 16, -1L, "bitm", "Null"}, {.OffsetFound, .TagID, .TagClass, .TagPath})
        End With
        Assert.Equal(1, m.H2LoneIDCount)
        With m.H2LoneID(1)
            Assert.Equal({ms + 32, CLng(Sound), "snd!", "sound\hum" & vbNullChar}, {.OffsetFound, .TagID, .TagClass, .TagPath})
        End With
        Assert.Equal(2, m.H2ReflexiveCount)
        Assert.Equal({ms + 64, 3L, ms + 800}, {m.H2Reflexive(1).Location, CLng(m.H2Reflexive(1).ChunkCount), m.H2Reflexive(1).Translation})
        Assert.Equal(ms + 1200, m.H2Reflexive(2).Translation)
    End Sub

    <Fact>
    Public Sub Reflexives_SetForm1sOffsetsByTheirPlace_AndControlsAreDisabledWithout()
        Dim ms = map.MetaOffset(2)
        Dim target = Function(place As Integer) ms + 600 + place
        For Each place In {104, 164, 172, 432, 440, 464, 488, 520}
            TestMap.Put(meta, place, 1, target(place) + TestMap.Magic)
        Next
        meta(1044) = 7 : meta(1045) = 8 : meta(1046) = 9
        Dim m = Loaded()
        Forms.Form1 = Nothing
        Dim f = Forms.Form1
        f.ms = ms
        m.ScanDependancysLoneIDsAndReflexives(2)
        m.LoadDepLoneIDAndReflexIntoListView(f.ListBox1, 0)
        Assert.Equal({target(440) + 4, target(464) + 8, target(432) + 7, target(440) + 47, target(164), target(172), target(104), target(464), target(520), target(488) + 6},
                     {f.ColorOffset, f.Curveoffset, f.ResizeOffset, f.OnlyWhite, f.ArcOffset1, f.ArcOffset2, f.ArcOptions, f.BallOffset, f.WhiteBall, f.ResizeOffset2})
        Assert.Equal({"1046", "1045", "1044", "1044"}, {f.TextBox1.Text, f.TextBox2.Text, f.TextBox3.Text, f.TextBox5.Text})
        Assert.Equal({9D, 8D, 7D}, {f.NumericUpDown1.Value, f.NumericUpDown2.Value, f.NumericUpDown3.Value})
        Assert.True(f.CheckBox1.Enabled And f.CheckBox2.Enabled And f.Textbox4.Enabled And f.NumericUpDown4.Enabled)

        ' A tdtl without them leaves the offsets at 0, under 1000.
        Forms.Form1 = Nothing
        f = Forms.Form1
        f.ms = map.MetaOffset(4)
        m.ScanDependancysLoneIDsAndReflexives(4)
        m.LoadDepLoneIDAndReflexIntoListView(f.ListBox1, 0)
        Assert.False(f.CheckBox1.Enabled Or f.CheckBox2.Enabled Or f.Textbox4.Enabled Or f.NumericUpDown4.Enabled)
        Forms.Form1 = Nothing
    End Sub

    <Fact>
    Public Sub LoadIntoComboBox_KeepsTheBitmapIDsInLineWithItsItems()
        Dim m = Loaded()
        Forms.Form1 = Nothing
        Forms.Form1.AllIDs.Items.Add("stale")
        Dim bitmaps As New ComboBox
        m.LoadIntoComboBox(bitmaps, "bitm")
        Assert.Equal({"bitmaps\one" & vbNullChar, "bitmaps\two" & vbNullChar}, bitmaps.Items.Cast(Of String))
        Assert.Equal({CLng(BitmOne), BitmTwo}, Forms.Form1.AllIDs.Items.Cast(Of Long))

        ' Any other class, or all of them, leaves AllIDs alone.
        Dim all As New ComboBox
        m.LoadIntoComboBox(all)
        Assert.Equal(4, all.Items.Count)
        Assert.Equal(2, Forms.Form1.AllIDs.Items.Count)
        Forms.Form1 = Nothing
    End Sub
End Class
