Namespace FrDataBase
    ''' <summary>
    ''' Turns a text file of "headword@explanation" lines into an uncompressed header followed by a
    ''' deflated body of entries and resource files.
    ''' </summary>
    Public Class DataInput
        ' ifo is "msg", "err" or "finish"; "finish" is always the last event of a compression.
        Public Event OnCompressInfo(ByVal ifo As String, ByVal detail As String)

        ' A tag with its name, attributes and self-closing slash, an entity, or a bare "<" or "&".
        Private Shared ReadOnly xmlToken As New Text.RegularExpressions.Regex("<(/?)([A-Za-z][\w:.-]*)((?:[^<>""']|""[^""]*""|'[^']*')*?)(/?)>|&(?:#\d+|#x[0-9A-Fa-f]+|[A-Za-z]\w*);|[<&]")

        ' The same name gives the same id on every build, so a rebuilt dictionary keeps its id.
        Public Shared Function GetUniqDICID(ByVal name As String) As String
            Using md5 As Security.Cryptography.MD5 = Security.Cryptography.MD5.Create()
                ' Gives the MD5 of the UTF-8 bytes as 32 lowercase hex digits, with BitConverter's
                ' dashes removed.
                Return BitConverter.ToString(md5.ComputeHash(Text.Encoding.UTF8.GetBytes(name))).Replace("-", "").ToLower()
            End Using
        End Function

        ''' <summary>
        ''' Returns at once. OnCompressInfo is then raised on the worker thread, not on the caller's
        ''' thread.
        ''' </summary>
        Public Sub StartCompressCusDic(ByVal srcFile As String, ByVal destFile As String, ByVal header As DBHeader, ByVal validateXml As Boolean, ByVal resDir As String)
            Dim t As New Threading.Thread(Sub() CompressCusDic(srcFile, destFile, header, validateXml, resDir))
            ' As a background thread it does not keep the process alive, so a compression still
            ' running at exit is cut off.
            t.IsBackground = True
            t.Start()
        End Sub

        Private Sub CompressCusDic(ByVal srcFile As String, ByVal destFile As String, ByVal header As DBHeader, ByVal validateXml As Boolean, ByVal resDir As String)
            Try
                Dim entries As New List(Of String())
                Dim lines() As String = IO.File.ReadAllLines(srcFile, Text.Encoding.UTF8)
                For i As Integer = 0 To lines.Length - 1
                    ' Only the first "@" splits the line. For " banana @香蕉@黄色" the headword is
                    ' "banana" and the explanation is "香蕉@黄色", which is left untrimmed.
                    Dim at As Integer = lines(i).IndexOf("@")
                    ' Blank lines are skipped without a message, but they still count toward the
                    ' 1-based line numbers reported below.
                    If lines(i).Trim = "" Then
                        Continue For
                    ElseIf at < 0 OrElse lines(i).Substring(0, at).Trim = "" Then
                        RaiseEvent OnCompressInfo("msg", "第 " & (i + 1) & " 行没有词头或 ""@""，已跳过。" & vbCrLf)
                    Else
                        ' Entries keep file order, and duplicate headwords are all kept.
                        entries.Add(New String() {lines(i).Substring(0, at).Trim, lines(i).Substring(at + 1)})
                    End If
                Next
                RaiseEvent OnCompressInfo("msg", "共读取词条 " & entries.Count & " 条。" & vbCrLf)

                If validateXml Then
                    Dim repaired As Integer = 0
                    For Each entry As String() In entries
                        If Not IsWellFormed(entry(1)) Then
                            ' Each entry is an array, so this assignment changes the stored entry
                            ' in place even inside For Each.
                            entry(1) = RepairXml(entry(1))
                            repaired += 1
                        End If
                    Next
                    RaiseEvent OnCompressInfo("msg", "已修复解释排版 " & repaired & " 条。" & vbCrLf)
                End If

                ' Trailing separators are trimmed so that Substring(resRoot.Length + 1) removes
                ' the root and exactly one separator. For example, "C:\res\" becomes "C:\res", and
                ' "C:\res\img\a.png" becomes "img/a.png". A blank or all-space resDir means no
                ' resources.
                Dim resRoot As String = resDir.Trim.TrimEnd("\"c, "/"c)
                Dim resFiles() As String = {}
                If resDir.Trim <> "" Then
                    If Not IO.Directory.Exists(resRoot) Then
                        Throw New IO.DirectoryNotFoundException("资源目录不存在：" & resDir)
                    End If
                    resFiles = IO.Directory.GetFiles(resRoot, "*", IO.SearchOption.AllDirectories)
                End If

                ' FileMode.Create overwrites an existing file. It is reached only after parsing
                ' and the resource-folder check have succeeded.
                Using fs As New IO.FileStream(destFile, IO.FileMode.Create), w As New IO.BinaryWriter(fs, Text.Encoding.UTF8)
                    ' BinaryWriter writes strings with a length prefix in UTF-8, and Integer and
                    ' UInteger as four little-endian bytes. ReadEudic in the tests reads them back
                    ' in this order.
                    w.Write(header.DICT_ID)
                    w.Write(CInt(header.DICT_CARA))
                    w.Write(CInt(header.PRODUCT_ID))
                    w.Write(CInt(header.DICT_TYPE))
                    w.Write(header.DICT_VERSION)
                    w.Write(header.DICT_DESCREPTION)
                    w.Write(header.XML_META)
                    ' Sends the header bytes out before the deflated body is appended to the same
                    ' FileStream.
                    w.Flush()
                    ' The deflate stream is nested, so it is disposed (writing its final block)
                    ' before the outer FileStream is.
                    Using z As New IO.Compression.DeflateStream(fs, IO.Compression.CompressionMode.Compress), zw As New IO.BinaryWriter(z, Text.Encoding.UTF8)
                        ' Count prefixes let a reader know how many entry pairs and resource
                        ' records follow.
                        zw.Write(entries.Count)
                        For Each entry As String() In entries
                            zw.Write(entry(0))
                            zw.Write(entry(1))
                        Next
                        zw.Write(resFiles.Length)
                        For Each f As String In resFiles
                            Dim data() As Byte = IO.File.ReadAllBytes(f)
                            zw.Write(f.Substring(resRoot.Length + 1).Replace(IO.Path.DirectorySeparatorChar, "/"c))
                            ' Each resource is stored as a relative "/" path, a byte length, then
                            ' the raw bytes.
                            zw.Write(data.Length)
                            zw.Write(data)
                        Next
                    End Using
                End Using
                RaiseEvent OnCompressInfo("msg", "已打包资源文件 " & resFiles.Length & " 个。" & vbCrLf & "词库已保存到：" & destFile & vbCrLf)
            Catch ex As Exception
                ' Removes a partly written file. If the failure came before the file was created,
                ' there is nothing to delete and the call does nothing.
                IO.File.Delete(destFile)
                RaiseEvent OnCompressInfo("err", ex.Message)
            End Try
            ' Raised on both the success and the error path, so waiters can rely on it to end.
            RaiseEvent OnCompressInfo("finish", "")
        End Sub

        Private Shared Function IsWellFormed(ByVal explanation As String) As Boolean
            Try
                ' Fragment conformance accepts several top-level elements and bare text. Reading
                ' every node reports a malformed part anywhere in the string.
                Using r As Xml.XmlReader = Xml.XmlReader.Create(New IO.StringReader(explanation), New Xml.XmlReaderSettings With {.ConformanceLevel = Xml.ConformanceLevel.Fragment})
                    While r.Read()
                    End While
                End Using
                Return True
            Catch ex As Xml.XmlException
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Works in one pass over xmlToken matches. Text between matches is copied unchanged, and
        ''' "open" is a stack of start-tag names still awaiting their end tags.
        ''' </summary>
        Private Shared Function RepairXml(ByVal explanation As String) As String
            Dim sb As New Text.StringBuilder
            Dim open As New List(Of String)
            Dim last As Integer = 0
            For Each m As Text.RegularExpressions.Match In xmlToken.Matches(explanation)
                sb.Append(explanation, last, m.Index - last)
                last = m.Index + m.Length
                Dim name As String = m.Groups(2).Value
                ' A bare "<" or "&" is escaped, so "1 < 2 & 3<br>" becomes "1 &lt; 2 &amp;
                ' 3<br/>".
                If m.Value = "<" Then
                    sb.Append("&lt;")
                ElseIf m.Value = "&" Then
                    sb.Append("&amp;")
                ElseIf name = "" Then
                    ' A well-formed entity reference is kept as it is.
                    sb.Append(m.Value)
                ElseIf m.Groups(1).Value = "/" Then
                    ' Closes every tag opened after its own start tag; with no open start tag it is dropped.
                    Dim i As Integer = open.LastIndexOf(name)
                    ' The name search is case-sensitive. For "<b><i>x</b>", i is 1, and CloseTags
                    ' writes "</i></b>". A stray "</i>" in "a</i>b" leaves "ab".
                    If i >= 0 Then
                        CloseTags(sb, open, i)
                    End If
                ElseIf m.Groups(4).Value = "/" OrElse {"br", "hr", "img"}.Contains(name.ToLower) Then
                    sb.Append("<" & name & m.Groups(3).Value.TrimEnd & "/>")
                Else
                    sb.Append(m.Value)
                    open.Add(name)
                End If
            Next
            ' Copies the text after the last match. Then any tags still open are closed at the
            ' end.
            sb.Append(explanation, last, explanation.Length - last)
            CloseTags(sb, open, 0)
            Return sb.ToString
        End Function

        ' Writes the end tags of open(from) and all after it, innermost first, and forgets them.
        Private Shared Sub CloseTags(ByVal sb As Text.StringBuilder, ByVal open As List(Of String), ByVal from As Integer)
            ' Walks backward so the innermost tag is closed first.
            For j As Integer = open.Count - 1 To from Step -1
                sb.Append("</" & open(j) & ">")
            Next
            open.RemoveRange(from, open.Count - from)
        End Sub
    End Class
End Namespace
