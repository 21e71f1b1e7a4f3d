<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.btnStart = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.tbArtist = New System.Windows.Forms.TextBox()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.tbAlbum = New System.Windows.Forms.TextBox()
        Me.tbSong = New System.Windows.Forms.TextBox()
        Me.cbArtist = New System.Windows.Forms.CheckBox()
        Me.cbAlbum = New System.Windows.Forms.CheckBox()
        Me.cbSong = New System.Windows.Forms.CheckBox()
        Me.tbFolder = New System.Windows.Forms.TextBox()
        Me.cbPicFolder = New System.Windows.Forms.CheckBox()
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.btnSelect = New System.Windows.Forms.Button()
        Me.listPlayList = New System.Windows.Forms.ListBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.cbDelete = New System.Windows.Forms.CheckBox()
        Me.tbxStart = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbKeyword = New System.Windows.Forms.CheckBox()
        Me.tbKeyword = New System.Windows.Forms.TextBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.cbTurbo = New System.Windows.Forms.CheckBox()
        Me.cbMisettei = New System.Windows.Forms.CheckBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnStart
        '
        Me.btnStart.Enabled = False
        Me.btnStart.Location = New System.Drawing.Point(367, 61)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(129, 61)
        Me.btnStart.TabIndex = 0
        Me.btnStart.Text = "開始"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Black
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.ErrorImage = CType(resources.GetObject("PictureBox1.ErrorImage"), System.Drawing.Image)
        Me.PictureBox1.InitialImage = CType(resources.GetObject("PictureBox1.InitialImage"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(295, 195)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(207, 157)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'Timer1
        '
        '
        'tbArtist
        '
        Me.tbArtist.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbArtist.Enabled = False
        Me.tbArtist.Location = New System.Drawing.Point(134, 42)
        Me.tbArtist.Name = "tbArtist"
        Me.tbArtist.ReadOnly = True
        Me.tbArtist.Size = New System.Drawing.Size(231, 19)
        Me.tbArtist.TabIndex = 2
        '
        'btnExit
        '
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnExit.Location = New System.Drawing.Point(498, 60)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(63, 62)
        Me.btnExit.TabIndex = 12
        Me.btnExit.Text = "終了"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'tbAlbum
        '
        Me.tbAlbum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbAlbum.Enabled = False
        Me.tbAlbum.Location = New System.Drawing.Point(134, 62)
        Me.tbAlbum.Name = "tbAlbum"
        Me.tbAlbum.ReadOnly = True
        Me.tbAlbum.Size = New System.Drawing.Size(231, 19)
        Me.tbAlbum.TabIndex = 4
        '
        'tbSong
        '
        Me.tbSong.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbSong.Enabled = False
        Me.tbSong.Location = New System.Drawing.Point(134, 82)
        Me.tbSong.Name = "tbSong"
        Me.tbSong.ReadOnly = True
        Me.tbSong.Size = New System.Drawing.Size(231, 19)
        Me.tbSong.TabIndex = 5
        '
        'cbArtist
        '
        Me.cbArtist.AutoSize = True
        Me.cbArtist.Checked = True
        Me.cbArtist.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbArtist.Location = New System.Drawing.Point(0, 42)
        Me.cbArtist.Name = "cbArtist"
        Me.cbArtist.Size = New System.Drawing.Size(65, 16)
        Me.cbArtist.TabIndex = 2
        Me.cbArtist.Text = "ｱｰﾃｨｽﾄ"
        Me.cbArtist.UseVisualStyleBackColor = True
        '
        'cbAlbum
        '
        Me.cbAlbum.AutoSize = True
        Me.cbAlbum.Checked = True
        Me.cbAlbum.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbAlbum.Location = New System.Drawing.Point(0, 62)
        Me.cbAlbum.Name = "cbAlbum"
        Me.cbAlbum.Size = New System.Drawing.Size(58, 16)
        Me.cbAlbum.TabIndex = 3
        Me.cbAlbum.Text = "ｱﾙﾊﾞﾑ"
        Me.cbAlbum.UseVisualStyleBackColor = True
        '
        'cbSong
        '
        Me.cbSong.AutoSize = True
        Me.cbSong.Location = New System.Drawing.Point(0, 82)
        Me.cbSong.Name = "cbSong"
        Me.cbSong.Size = New System.Drawing.Size(48, 16)
        Me.cbSong.TabIndex = 4
        Me.cbSong.Text = "曲名"
        Me.cbSong.UseVisualStyleBackColor = True
        '
        'tbFolder
        '
        Me.tbFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbFolder.Enabled = False
        Me.tbFolder.Location = New System.Drawing.Point(134, 122)
        Me.tbFolder.Name = "tbFolder"
        Me.tbFolder.Size = New System.Drawing.Size(361, 19)
        Me.tbFolder.TabIndex = 8
        '
        'cbPicFolder
        '
        Me.cbPicFolder.AutoSize = True
        Me.cbPicFolder.Location = New System.Drawing.Point(0, 122)
        Me.cbPicFolder.Name = "cbPicFolder"
        Me.cbPicFolder.Size = New System.Drawing.Size(133, 16)
        Me.cbPicFolder.TabIndex = 7
        Me.cbPicFolder.Text = "ﾗﾝﾀﾞﾑ設定画像ﾌｫﾙﾀﾞ"
        Me.cbPicFolder.UseVisualStyleBackColor = True
        '
        'btnSelect
        '
        Me.btnSelect.Location = New System.Drawing.Point(498, 121)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(63, 21)
        Me.btnSelect.TabIndex = 9
        Me.btnSelect.Text = "参照"
        Me.btnSelect.UseVisualStyleBackColor = True
        '
        'listPlayList
        '
        Me.listPlayList.BackColor = System.Drawing.Color.LightBlue
        Me.listPlayList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.listPlayList.FormattingEnabled = True
        Me.listPlayList.ItemHeight = 12
        Me.listPlayList.Location = New System.Drawing.Point(0, 160)
        Me.listPlayList.Name = "listPlayList"
        Me.listPlayList.Size = New System.Drawing.Size(236, 266)
        Me.listPlayList.TabIndex = 0
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 426)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(560, 22)
        Me.StatusStrip1.TabIndex = 15
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbDelete
        '
        Me.cbDelete.AutoSize = True
        Me.cbDelete.Location = New System.Drawing.Point(306, 5)
        Me.cbDelete.Name = "cbDelete"
        Me.cbDelete.Size = New System.Drawing.Size(90, 16)
        Me.cbDelete.TabIndex = 10
        Me.cbDelete.Text = "ｱｰﾄﾜｰｸ削除"
        Me.cbDelete.UseVisualStyleBackColor = True
        '
        'tbxStart
        '
        Me.tbxStart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbxStart.Location = New System.Drawing.Point(464, 41)
        Me.tbxStart.Name = "tbxStart"
        Me.tbxStart.Size = New System.Drawing.Size(96, 19)
        Me.tbxStart.TabIndex = 11
        Me.tbxStart.Text = "1"
        Me.tbxStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(382, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 12)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "開始ﾌｧｲﾙ番号"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 146)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 12)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "ﾌﾟﾚｲﾘｽﾄ選択"
        '
        'cbKeyword
        '
        Me.cbKeyword.AutoSize = True
        Me.cbKeyword.Location = New System.Drawing.Point(0, 102)
        Me.cbKeyword.Name = "cbKeyword"
        Me.cbKeyword.Size = New System.Drawing.Size(112, 16)
        Me.cbKeyword.TabIndex = 5
        Me.cbKeyword.Text = "画像設定ｷｰﾜｰﾄﾞ"
        Me.cbKeyword.UseVisualStyleBackColor = True
        '
        'tbKeyword
        '
        Me.tbKeyword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbKeyword.Location = New System.Drawing.Point(134, 102)
        Me.tbKeyword.Name = "tbKeyword"
        Me.tbKeyword.Size = New System.Drawing.Size(231, 19)
        Me.tbKeyword.TabIndex = 6
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(272, 173)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(256, 248)
        Me.PictureBox2.TabIndex = 22
        Me.PictureBox2.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Black
        Me.PictureBox3.Location = New System.Drawing.Point(237, 143)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(323, 283)
        Me.PictureBox3.TabIndex = 23
        Me.PictureBox3.TabStop = False
        '
        'cbTurbo
        '
        Me.cbTurbo.AutoSize = True
        Me.cbTurbo.Location = New System.Drawing.Point(133, 5)
        Me.cbTurbo.Name = "cbTurbo"
        Me.cbTurbo.Size = New System.Drawing.Size(167, 16)
        Me.cbTurbo.TabIndex = 24
        Me.cbTurbo.Text = "同名ｱﾙﾊﾞﾑには画像1枚設定"
        Me.cbTurbo.UseVisualStyleBackColor = True
        '
        'cbMisettei
        '
        Me.cbMisettei.AutoSize = True
        Me.cbMisettei.Location = New System.Drawing.Point(133, 24)
        Me.cbMisettei.Name = "cbMisettei"
        Me.cbMisettei.Size = New System.Drawing.Size(163, 16)
        Me.cbMisettei.TabIndex = 25
        Me.cbMisettei.Text = "画像未設定ファイルのみ対象"
        Me.cbMisettei.UseVisualStyleBackColor = True
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.Silver
        Me.CancelButton = Me.btnExit
        Me.ClientSize = New System.Drawing.Size(560, 448)
        Me.Controls.Add(Me.cbMisettei)
        Me.Controls.Add(Me.cbTurbo)
        Me.Controls.Add(Me.tbFolder)
        Me.Controls.Add(Me.tbKeyword)
        Me.Controls.Add(Me.cbKeyword)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tbxStart)
        Me.Controls.Add(Me.cbDelete)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.listPlayList)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.cbPicFolder)
        Me.Controls.Add(Me.cbSong)
        Me.Controls.Add(Me.cbAlbum)
        Me.Controls.Add(Me.cbArtist)
        Me.Controls.Add(Me.tbSong)
        Me.Controls.Add(Me.tbAlbum)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.tbArtist)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FormMain"
        Me.Text = "FavPicsArtWork - Version1.00 -"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents tbArtist As System.Windows.Forms.TextBox
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents tbAlbum As System.Windows.Forms.TextBox
    Friend WithEvents tbSong As System.Windows.Forms.TextBox
    Friend WithEvents cbArtist As System.Windows.Forms.CheckBox
    Friend WithEvents cbAlbum As System.Windows.Forms.CheckBox
    Friend WithEvents cbSong As System.Windows.Forms.CheckBox
    Friend WithEvents tbFolder As System.Windows.Forms.TextBox
    Friend WithEvents cbPicFolder As System.Windows.Forms.CheckBox
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents listPlayList As System.Windows.Forms.ListBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cbDelete As System.Windows.Forms.CheckBox
    Friend WithEvents tbxStart As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbKeyword As System.Windows.Forms.CheckBox
    Friend WithEvents tbKeyword As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents cbTurbo As System.Windows.Forms.CheckBox
    Friend WithEvents cbMisettei As System.Windows.Forms.CheckBox

End Class
