''' <summary>
''' Gathers settings for turning a source file into a ".eudic" file, checks them, builds a
''' dictionary header and hands the work to a DataInput instance. Progress returns through the
''' OnCompressInfo event. Its handler stores a kind and a detail in two fields and marshals to the
''' UI thread, where showCompressDetail shows an error, appends log text or re-enables the buttons.
''' Start and both browse-source/destination buttons are disabled on start and come back only with a
''' "finish" message.
''' </summary>
Public Class FormMain
    Private compress_ifo As String
    Private compress_detail As String
    Private xmlbase As String = "<?xml version=""1.0"" encoding=""UTF-8""?><EuDic><DicCategory><![CDATA[@diccat]]></DicCategory></EuDic>"

    Private Sub btnAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbout.Click
        MsgBox(My.Resources.About, MsgBoxStyle.Information)
    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        tbInfo.Clear()
        If CheckSetting() = False Then
            Return
        End If

        Dim header As New FrDataBase.DBHeader
        With header
            .DICT_CARA = FrDataBase.DBEnums.DIC_CARAS.百科
            .DICT_ID = FrDataBase.DataInput.GetUniqDICID(tbDicName.Text.Trim)
            .PRODUCT_ID = FrDataBase.DBEnums.TalnoViaProducts.Normal
            .DICT_TYPE = FrDataBase.DBEnums.DICTYPES.DicZh
            .DICT_DESCREPTION = tbDicName.Text + "@" + tbDicIfo.Text
            ' The yyyyMMdd string is an eight-digit number, which fits in a UInteger.
            .DICT_VERSION = CUInt(Now.ToString("yyyyMMdd"))
            ' Full-width commas become ASCII commas, matching what tbCategory_TextChanged already
            ' does while typing.
            .XML_META = xmlbase.Replace("@diccat", tbCategory.Text.Trim.Replace("，", ","))

        End With
        ' These stay disabled until a "finish" message arrives, so a second run can't start during
        ' compression.
        btnStart.Enabled = False
        btnBrowOrg.Enabled = False
        btnBrowDest.Enabled = False
        Dim t As New FrDataBase.DataInput
        AddHandler t.OnCompressInfo, AddressOf OnCompressIfo
        t.StartCompressCusDic(tbOrg.Text, tbDest.Text, header, cbValXml.Checked, tbRes.Text)


    End Sub

    Private Sub OnCompressIfo(ByVal ifo As String, ByVal detail As String)
        compress_detail = detail
        compress_ifo = ifo

        ' Invoke waits for showCompressDetail to finish, so a later event raised from the same
        ' thread can't overwrite the two fields before they are read.
        Me.Invoke(New EventHandler(AddressOf showCompressDetail))

    End Sub

    Private Sub showCompressDetail()
        ' Any kind other than these three is ignored.
        Select Case compress_ifo

            Case "err"
                MsgBox(compress_detail, MsgBoxStyle.Critical)

            Case "msg"
                tbInfo.AppendText(compress_detail)
                tbInfo.ScrollToCaret()

            Case "finish"
                btnStart.Enabled = True
                btnBrowOrg.Enabled = True
                btnBrowDest.Enabled = True

        End Select
    End Sub

    Private Function CheckSetting() As Boolean
        If Not IO.File.Exists(tbOrg.Text) Then
            MsgBox("源文件位置错误。", MsgBoxStyle.Exclamation)
            Return False
        End If

        ' The extension is appended before the later checks, so tbDest keeps it even if validation
        ' then fails.
        If IO.Path.GetExtension(tbDest.Text) <> ".eudic" Then
            tbDest.Text &= ".eudic"
        End If

        If IO.File.Exists(tbDest.Text) Then
            If MsgBox("目标文件已经存在，是否替换？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then

                Return False
            End If
        End If
        ' In VB, an empty string equals Nothing, so an empty name or info box fails here.
        If tbDicName.Text = Nothing OrElse tbDicIfo.Text = Nothing Then
            MsgBox("词库信息填写不完整。", MsgBoxStyle.Exclamation)
            Return False

        End If

        Return True
    End Function

    Private Sub btnBrowOrg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowOrg.Click
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            tbOrg.Text = OpenFileDialog1.FileName
            ' The source extension is swapped for ".eudic", e.g. C:\d\words.txt gives
            ' C:\d\words.eudic.
            tbDest.Text = tbOrg.Text.Remove(tbOrg.Text.Length - IO.Path.GetExtension(tbOrg.Text).Length) + ".eudic"
        End If



    End Sub

    Private Sub btnBrowDest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowDest.Click
        Select Case OpenFileDialog1.ShowDialog

            Case DialogResult.OK
                tbDest.Text = OpenFileDialog1.FileName
        End Select


    End Sub


    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("http://www.dicthub.example/exword.htm")
    End Sub

    Private Sub btnBrowseRes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseRes.Click

        Dim openf As New OpenFileDialog()
        If openf.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Only the folder of the picked file is kept, as the resource path.
            tbRes.Text = IO.Path.GetDirectoryName(openf.FileName)
        End If
    End Sub

    Private Sub tbCategory_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbCategory.TextChanged
        ' Assigning the same text again raises no further TextChanged, so this stops after one
        ' pass.
        ' Both replacements keep the length, so the caret goes back where it was.
        Dim caret As Integer = tbCategory.SelectionStart
        tbCategory.Text = tbCategory.Text.Replace("，", ",").Replace("-", "⇒")
        tbCategory.SelectionStart = caret
    End Sub
End Class
