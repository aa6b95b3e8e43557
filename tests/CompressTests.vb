''' <summary>
''' Exercises DataInput end to end, each test in its own temporary folder. Compress drives DataInput
''' directly, blocks on a ManualResetEvent until "finish", and records every event as "ifo:detail".
''' The form test instead clicks the start button and pumps messages until the button is enabled
''' again. ReadEudic reads the output back field for field in the writer's order, so the tests can
''' check headers, entries and resources. Other cases cover XML repair results, skipped-line
''' messages, cleanup after a failure, and character replacement in the category box.
''' </summary>
Public Class CompressTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets a fresh folder.
    ''' </summary>
    Private ReadOnly dir As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))

    Public Sub New()
        IO.Directory.CreateDirectory(dir)
    End Sub

    ' Reads a .eudic file back: the header, then the deflated entries and resources.
    Private Shared Function ReadEudic(ByVal path As String, ByVal entries As List(Of String()), ByVal resources As Dictionary(Of String, Byte())) As FrDataBase.DBHeader
        Dim header As New FrDataBase.DBHeader
        Using fs As IO.FileStream = IO.File.OpenRead(path), r As New IO.BinaryReader(fs, Text.Encoding.UTF8)
            header.DICT_ID = r.ReadString()
            header.DICT_CARA = r.ReadInt32()
            header.PRODUCT_ID = r.ReadInt32()
            header.DICT_TYPE = r.ReadInt32()
            header.DICT_VERSION = r.ReadUInt32()
            header.DICT_DESCREPTION = r.ReadString()
            header.XML_META = r.ReadString()
            ' The deflate stream starts at the position just after the header, where the writer
            ' began compressing.
            Using zr As New IO.BinaryReader(New IO.Compression.DeflateStream(fs, IO.Compression.CompressionMode.Decompress), Text.Encoding.UTF8)
                ' The loop bound is read once before iterating, so a count of zero reads nothing
                ' further.
                For i As Integer = 1 To zr.ReadInt32()
                    entries.Add(New String() {zr.ReadString(), zr.ReadString()})
                Next
                For i As Integer = 1 To zr.ReadInt32()
                    Dim name As String = zr.ReadString()
                    ' ReadInt32 runs as the argument before ReadBytes, matching the writer's
                    ' length-then-bytes order.
                    resources.Add(name, zr.ReadBytes(zr.ReadInt32()))
                Next
            End Using
        End Using
        Return header
    End Function

    ' Runs DataInput as FormMain does and waits for "finish"; returns the events as "ifo:detail".
    Private Shared Function Compress(ByVal src As String, ByVal dest As String, ByVal validateXml As Boolean, ByVal resDir As String) As List(Of String)
        Dim events As New List(Of String)
        ' Needed because events arrive on DataInput's worker thread while the test thread waits.
        Dim finished As New Threading.ManualResetEvent(False)
        Dim t As New FrDataBase.DataInput
        AddHandler t.OnCompressInfo, Sub(ifo As String, detail As String)
                                         ' Locks the list because the handler runs on the worker
                                         ' thread.
                                         SyncLock events
                                             events.Add(ifo & ":" & detail)
                                         End SyncLock
                                         If ifo = "finish" Then finished.Set()
                                     End Sub
        t.StartCompressCusDic(src, dest, New FrDataBase.DBHeader With {.DICT_ID = "id", .DICT_DESCREPTION = "d", .XML_META = "m"}, validateXml, resDir)
        ' Fails the test after 30 seconds instead of hanging if "finish" never comes.
        Assert.True(finished.WaitOne(30000))
        Return events
    End Function

    <Fact>
    Public Sub StartCompressFromFormWritesDictionary()
        Dim src As String = IO.Path.Combine(dir, "words.txt")
        IO.File.WriteAllText(src, "apple@<b>苹果" & vbCrLf & "no separator" & vbCrLf & " banana @香蕉@黄色" & vbCrLf, New Text.UTF8Encoding(True))
        IO.Directory.CreateDirectory(IO.Path.Combine(dir, "res", "img"))
        IO.File.WriteAllBytes(IO.Path.Combine(dir, "res", "img", "a.png"), {1, 2, 3})

        Using form As New FormMain
            Dim box = Function(name As String) form.Controls.Find(name, True)(0)
            form.Show()
            box("tbOrg").Text = src
            box("tbRes").Text = IO.Path.Combine(dir, "res")
            box("tbDest").Text = IO.Path.Combine(dir, "out")
            box("tbDicName").Text = "测试词典"
            box("tbDicIfo").Text = "作者"
            box("tbCategory").Text = "语言，英语-词汇"
            CType(box("btnStart"), Button).PerformClick()
            Dim until As Date = Now.AddSeconds(30)
            Do
                ' Pumps messages so the form can process the worker's events. The re-enabled start
                ' button is taken as completion.
                Application.DoEvents()
            Loop Until box("btnStart").Enabled OrElse Now > until
            Assert.True(box("btnStart").Enabled)
            Assert.Contains("第 2 行", box("tbInfo").Text)
        End Using

        Dim entries As New List(Of String())
        Dim resources As New Dictionary(Of String, Byte())
        Dim header As FrDataBase.DBHeader = ReadEudic(IO.Path.Combine(dir, "out.eudic"), entries, resources)
        Assert.Equal("6a2f40c1a497e7ba00f362a17f043c3a", header.DICT_ID)
        ' DICT_VERSION holds the current date's yyyyMMdd digits as an unsigned integer.
        Assert.Equal(CUInt(Now.ToString("yyyyMMdd")), header.DICT_VERSION)
        Assert.Equal("测试词典@作者", header.DICT_DESCREPTION)
        ' The fullwidth comma becomes "," and "-" becomes "⇒", wrapped in CDATA.
        Assert.Contains("<![CDATA[语言,英语⇒词汇]]>", header.XML_META)
        ' The validation box is off, so the unclosed <b> stays.
        Assert.Equal({"apple", "<b>苹果", "banana", "香蕉@黄色"}, entries.SelectMany(Function(e) e))
        Assert.Equal({"img/a.png"}, resources.Keys)
        Assert.Equal({CByte(1), CByte(2), CByte(3)}, resources("img/a.png"))
    End Sub

    <Fact>
    Public Sub ValidateXmlRepairsOnlyMalformedExplanations()
        ' Each pair is input then expected output. Only the last input parses, so the repair count
        ' is 5.
        Dim cases As String()() = {
            New String() {"<b>bold", "<b>bold</b>"},
            New String() {"a</i>b", "ab"},
            New String() {"<b><i>x</b>", "<b><i>x</i></b>"},
            New String() {"1 < 2 & 3<br>", "1 &lt; 2 &amp; 3<br/>"},
            New String() {"<img src=""a.png""><hr >&amp;", "<img src=""a.png""/><hr/>&amp;"},
            New String() {"<p class='x'>ok<br/></p>", "<p class='x'>ok<br/></p>"}}
        Dim src As String = IO.Path.Combine(dir, "words.txt")
        IO.File.WriteAllLines(src, cases.Select(Function(c, i) "w" & i & "@" & c(0)).Concat({"", " @no headword"}))

        ' A resource directory of a single space counts as blank, so no resources are packed.
        Dim events As List(Of String) = Compress(src, IO.Path.Combine(dir, "out.eudic"), True, " ")

        Assert.Contains("msg:第 8 行没有词头或 ""@""，已跳过。" & vbCrLf, events)
        Assert.Contains("msg:已修复解释排版 5 条。" & vbCrLf, events)
        Dim entries As New List(Of String())
        Dim resources As New Dictionary(Of String, Byte())
        ReadEudic(IO.Path.Combine(dir, "out.eudic"), entries, resources)
        Assert.Equal(cases.Select(Function(c) c(1)), entries.Select(Function(e) e(1)))
        Assert.Empty(resources)
    End Sub

    <Fact>
    Public Sub MissingResourceFolderRaisesErrThenFinishAndLeavesNoFile()
        Dim src As String = IO.Path.Combine(dir, "words.txt")
        IO.File.WriteAllText(src, "a@b")
        Dim dest As String = IO.Path.Combine(dir, "out.eudic")

        ' The missing folder is detected after parsing but before the output file is opened.
        Dim events As List(Of String) = Compress(src, dest, False, IO.Path.Combine(dir, "nowhere"))

        ' "err" is the next-to-last event, directly before "finish".
        Assert.StartsWith("err:", events(events.Count - 2))
        Assert.Equal("finish:", events.Last)
        Assert.False(IO.File.Exists(dest))
    End Sub

    <Fact>
    Public Sub CategoryBoxKeepsCaretWhileReplacing()
        Using form As New FormMain
            Dim box As TextBox = form.Controls.Find("tbCategory", True)(0)
            box.Text = "语言"
            box.SelectionStart = 2
            ' Assigning SelectedText inserts at the caret like typing. The result shows each key
            ' was replaced as it arrived and that the caret stayed after the inserted text.
            For Each key As String In {"，", "英", "-", "词"}
                box.SelectedText = key
            Next
            Assert.Equal("语言,英⇒词", box.Text)
        End Using
    End Sub
End Class
