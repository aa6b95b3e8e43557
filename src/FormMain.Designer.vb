<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.btnBrowOrg = New System.Windows.Forms.Button
        Me.tbDicName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.tbDicIfo = New System.Windows.Forms.TextBox
        Me.tbOrg = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnStart = New System.Windows.Forms.Button
        Me.tbInfo = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnBrowseRes = New System.Windows.Forms.Button
        Me.tbRes = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnBrowDest = New System.Windows.Forms.Button
        Me.tbDest = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnAbout = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.cbValXml = New System.Windows.Forms.CheckBox
        Me.tbCategory = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnBrowOrg
        '
        Me.btnBrowOrg.Location = New System.Drawing.Point(458, 38)
        Me.btnBrowOrg.Name = "btnBrowOrg"
        Me.btnBrowOrg.Size = New System.Drawing.Size(94, 23)
        Me.btnBrowOrg.TabIndex = 0
        Me.btnBrowOrg.Text = "浏览..."
        Me.btnBrowOrg.UseVisualStyleBackColor = True
        '
        'tbDicName
        '
        Me.tbDicName.Location = New System.Drawing.Point(10, 188)
        Me.tbDicName.Name = "tbDicName"
        Me.tbDicName.Size = New System.Drawing.Size(542, 20)
        Me.tbDicName.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 170)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "词库名称:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 271)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(226, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "词库信息（词库介绍、作者版权信息等）:"
        '
        'tbDicIfo
        '
        Me.tbDicIfo.Location = New System.Drawing.Point(10, 287)
        Me.tbDicIfo.Multiline = True
        Me.tbDicIfo.Name = "tbDicIfo"
        Me.tbDicIfo.Size = New System.Drawing.Size(542, 107)
        Me.tbDicIfo.TabIndex = 4
        '
        'tbOrg
        '
        Me.tbOrg.Location = New System.Drawing.Point(10, 41)
        Me.tbOrg.Name = "tbOrg"
        Me.tbOrg.Size = New System.Drawing.Size(442, 20)
        Me.tbOrg.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "词典源文件:"
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(18, 657)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(163, 37)
        Me.btnStart.TabIndex = 7
        Me.btnStart.Text = "开始压缩"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'tbInfo
        '
        Me.tbInfo.Location = New System.Drawing.Point(6, 19)
        Me.tbInfo.Multiline = True
        Me.tbInfo.Name = "tbInfo"
        Me.tbInfo.ReadOnly = True
        Me.tbInfo.Size = New System.Drawing.Size(546, 157)
        Me.tbInfo.TabIndex = 9
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.tbCategory)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.btnBrowseRes)
        Me.GroupBox1.Controls.Add(Me.tbRes)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.btnBrowDest)
        Me.GroupBox1.Controls.Add(Me.tbDest)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.tbDicName)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.btnBrowOrg)
        Me.GroupBox1.Controls.Add(Me.tbDicIfo)
        Me.GroupBox1.Controls.Add(Me.tbOrg)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(583, 422)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "基本信息"
        '
        'btnBrowseRes
        '
        Me.btnBrowseRes.Location = New System.Drawing.Point(458, 88)
        Me.btnBrowseRes.Name = "btnBrowseRes"
        Me.btnBrowseRes.Size = New System.Drawing.Size(94, 23)
        Me.btnBrowseRes.TabIndex = 12
        Me.btnBrowseRes.Text = "浏览..."
        Me.btnBrowseRes.UseVisualStyleBackColor = True
        '
        'tbRes
        '
        Me.tbRes.Location = New System.Drawing.Point(10, 90)
        Me.tbRes.Name = "tbRes"
        Me.tbRes.Size = New System.Drawing.Size(442, 20)
        Me.tbRes.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 71)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(247, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "词典资源目录（图片、声音等），没有可留空"
        '
        'btnBrowDest
        '
        Me.btnBrowDest.Location = New System.Drawing.Point(458, 139)
        Me.btnBrowDest.Name = "btnBrowDest"
        Me.btnBrowDest.Size = New System.Drawing.Size(94, 23)
        Me.btnBrowDest.TabIndex = 9
        Me.btnBrowDest.Text = "浏览..."
        Me.btnBrowDest.UseVisualStyleBackColor = True
        '
        'tbDest
        '
        Me.tbDest.Location = New System.Drawing.Point(10, 142)
        Me.tbDest.Name = "tbDest"
        Me.tbDest.Size = New System.Drawing.Size(442, 20)
        Me.tbDest.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 122)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "目标文件保存到:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.tbInfo)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 467)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(583, 182)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "压缩状态"
        '
        'btnAbout
        '
        Me.btnAbout.Location = New System.Drawing.Point(187, 657)
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.Size = New System.Drawing.Size(169, 37)
        Me.btnAbout.TabIndex = 12
        Me.btnAbout.Text = "说明..."
        Me.btnAbout.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.CheckFileExists = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(386, 669)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(178, 13)
        Me.LinkLabel1.TabIndex = 13
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "访问词库交流论坛 下载分享词库"
        '
        'cbValXml
        '
        Me.cbValXml.AutoSize = True
        Me.cbValXml.Location = New System.Drawing.Point(13, 440)
        Me.cbValXml.Name = "cbValXml"
        Me.cbValXml.Size = New System.Drawing.Size(386, 17)
        Me.cbValXml.TabIndex = 14
        Me.cbValXml.Text = "逐一验证并修复解释排版（较费时，仅建议在解释排版混乱时使用）"
        Me.cbValXml.UseVisualStyleBackColor = True
        '
        'tbCategory
        '
        Me.tbCategory.Location = New System.Drawing.Point(10, 233)
        Me.tbCategory.Name = "tbCategory"
        Me.tbCategory.Size = New System.Drawing.Size(542, 20)
        Me.tbCategory.TabIndex = 13
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 215)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(208, 13)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "词库分类 (可填写多个，用逗号隔开）:"
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(615, 702)
        Me.Controls.Add(Me.cbValXml)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.btnAbout)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnStart)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormMain"
        Me.Text = "欧路词库生成器 3.0"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnBrowOrg As System.Windows.Forms.Button
    Friend WithEvents tbDicName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbDicIfo As System.Windows.Forms.TextBox
    Friend WithEvents tbOrg As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents tbInfo As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tbDest As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnBrowDest As System.Windows.Forms.Button
    Friend WithEvents btnAbout As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents cbValXml As System.Windows.Forms.CheckBox
    Friend WithEvents btnBrowseRes As System.Windows.Forms.Button
    Friend WithEvents tbRes As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tbCategory As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label

End Class
