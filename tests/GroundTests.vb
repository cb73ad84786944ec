Imports System.IO.Compression

Public Class GroundTests
    Public Sub New()
        Start()
    End Sub

    <Fact>
    Public Sub StoredFormMapsEachCharacterAndKeepsCommas()
        ' The sample mixes Chinese characters, a full-width comma at index 4 and ",abc" from index
        ' 9. The commas and the Latin letters must come out unchanged, while the whole string must
        ' still differ.
        Dim s As String = "一心一意，三心二意,abc"
        Dim jm As String = ModFunction.DcJmJmZf(s, 1, YSMM)
        Assert.Equal(s.Length, jm.Length)
        Assert.NotEqual(s, jm)
        Assert.Equal(jm(0), jm(2))                       '同一字同样替换
        Assert.Equal("，", jm.Substring(4, 1))
        Assert.Equal(",abc", jm.Substring(9))
        ' Mode 2 reverses mode 1 under the same key. A Nothing input gives an empty string instead
        ' of an exception.
        Assert.Equal(s, ModFunction.DcJmJmZf(jm, 2, YSMM))
        Assert.Equal("", ModFunction.DcJmJmZf(Nothing, 1, YSMM))
    End Sub

    <Fact>
    Public Sub FileCipherWritesMeAndMiBesideTheInput()
        ' The output names follow from the input name. Mode "in" turns t.db into tmi.mdb in the
        ' same folder, and mode "out" turns tmi.mdb into tmime.db. Decoding the ciphered copy must
        ' give back the original bytes.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "jmjm")
        Directory.CreateDirectory(dir)
        Dim src As String = Path.Combine(dir, "t.db")
        File.WriteAllBytes(src, New Byte() {0, 1, 2, 250, 0})
        Assert.True(JmjmFile(src, YSMM, "in"))
        Dim mi As String = Path.Combine(dir, "tmi.mdb")
        Assert.NotEqual(File.ReadAllBytes(src), File.ReadAllBytes(mi))
        Assert.True(JmjmFile(mi, YSMM, "out"))
        Assert.Equal(File.ReadAllBytes(src), File.ReadAllBytes(Path.Combine(dir, "tmime.db")))
        ' A source file that does not exist makes JmjmFile return False rather than throw.
        Assert.False(JmjmFile(Path.Combine(dir, "none.db"), YSMM, "out"))
    End Sub

    <Fact>
    Public Sub DataSeekDecryptsOnDemandAndRunsJetSql()
        Dim mdb As String = DirPath & "data\hzck.mdb"
        ' The database must be absent at the start, so the first DataSeek has to produce it.
        ' Afterwards, no hzckme.db may remain beside it.
        Assert.False(File.Exists(mdb))
        Dim jm As String = ModFunction.DcJmJmZf("心", 1, YSMM)
        ' CM is stored ciphered, so the second character is compared with the ciphered 心. The
        ' other terms keep four-character values whose first and third characters match and whose
        ' last is not x. Exactly one row must match, and it decodes to 一心一意.
        Assert.True(DataSeek(mdb, "hzck", "select CM from hzck where (len(CM)=4 and mid(CM,1,1)= mid(CM,3,1) and right(CM,1)<>'x' and instr(CM,'" & jm & "') = 2)"))
        Assert.Equal(1, MdbTable.Rows.Count)
        Assert.Equal("一心一意", ModFunction.DcJmJmZf(MdbRow(0), 2, YSMM))
        Assert.False(File.Exists(DirPath & "data\hzckme.db"))
        Assert.True(DataSeek(mdb, "hzck", "select ID from hzck where (YM like 'YXYY%')"))
        ' A query that finds no rows returns False and leaves MdbTable empty, so False does not
        ' only mean an error. A Nothing query, an unknown table and a missing database file also
        ' return False.
        Assert.False(DataSeek(mdb, "hzck", "select ID from hzck where (ID = 99999)"))
        Assert.Equal(0, MdbTable.Rows.Count)
        Assert.False(DataSeek(mdb, "hzck", Nothing))
        Assert.False(DataSeek(mdb, "hzck", "select * from nosuch"))
        Assert.False(DataSeek(DirPath & "data\none.mdb", "none", "select 1"))
    End Sub

    <Fact>
    Public Sub ConfigKeysAreReadChangedAndAdded()
        Dim cfg As String = Path.Combine(Path.GetTempPath(), "config.xml")
        ' Working on a temp copy keeps the shipped config.xml unchanged by ModifyXml and
        ' AddNodeXml.
        File.Copy(DirPath & "data\config.xml", cfg, True)
        Assert.Equal("全部词句", ReadXml(cfg, "词库范围", "title"))
        ' The Boolean value is stored and reads back as the string "False".
        Assert.True(ModifyXml(cfg, "图片自动保存", "title", False))
        Assert.Equal("False", ReadXml(cfg, "图片自动保存", "title"))
        ' For an absent node, ReadXml gives Nothing and ModifyXml returns False without creating
        ' it. Only AddNodeXml creates the node, and its value then reads back through title.
        Assert.Null(ReadXml(cfg, "没有", "title"))
        Assert.False(ModifyXml(cfg, "没有", "title", "1"))
        Assert.False(NodeHaveXml(cfg, "没有"))
        Assert.True(AddNodeXml(cfg, "没有", "True"))
        Assert.True(NodeHaveXml(cfg, "没有"))
        Assert.Equal("True", ReadXml(cfg, "没有", "title"))
    End Sub

    <Fact>
    Public Sub ZipFileHoldsTheFile()
        Dim src As String = Path.Combine(Path.GetTempPath(), "12.xml")
        File.WriteAllText(src, "<pic/>")
        Dim zip As String = Path.Combine(Path.GetTempPath(), "12.tif")
        ' The output carries a .tif extension but is a zip archive whose first entry keeps the
        ' source file name and content.
        Assert.True(ClsZip.ZipFile(src, zip))
        Using z As New ZipArchive(File.OpenRead(zip))
            Assert.Equal("12.xml", z.Entries(0).Name)
            Assert.Equal("<pic/>", New StreamReader(z.Entries(0).Open()).ReadToEnd())
        End Using
    End Sub

    <Fact>
    Public Sub LicenceCheckRefusesAndGivesMachineCode()
        RegCheck()
        Assert.False(RegYN)
        ' Although the check refuses, Jqm is still set to exactly twelve uppercase hex digits.
        Assert.Matches("^[0-9A-F]{12}$", Jqm)
    End Sub

    <Fact>
    Public Sub RandomOrderIsAPermutation()
        Dim arr() As Short = Nothing
        ' Sorting must give exactly 0 to 9, so the order holds each value once with none missing.
        Assert.True(GetSjs(0, 9, arr))
        Dim l As New List(Of Short)(arr)
        l.Sort()
        Assert.Equal(New Short() {0, 1, 2, 3, 4, 5, 6, 7, 8, 9}, l.ToArray())
        Dim arr2() As Short = Nothing
        Rnd(-1) : Randomize(1) : GetSjs(0, 29, arr)  '两次启动时随机数发生器相同
        Threading.Thread.Sleep(50)
        ' Both runs reset the generator with Rnd(-1) and Randomize(1), and the two 30-item orders
        ' must still differ, so the order cannot be fixed by that seed alone. The 50 ms pause puts
        ' time between the two calls.
        Rnd(-1) : Randomize(1) : GetSjs(0, 29, arr2)
        Assert.NotEqual(arr, arr2)
        ' The string is read as decimal red, green and blue, giving R 30, G 144, B 255.
        Assert.Equal(Color.FromArgb(30, 144, 255), ColorStringToColor("30,144,255", False))
    End Sub
End Class
