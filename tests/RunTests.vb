Imports System.IO
Imports Xunit

' Runs started with 開始, each on a library, a picture folder and a search that the test writes.
Public Class RunTests

    ' Job 5: each file track's first artwork is replaced by the first search hit; the track that
    ' isn't a file and the one with no artist are skipped.
    <Fact>
    Public Sub RunByArtistAndAlbumSetsTheFoundPicture()
        Using session As New Session
            session.Playlist("Music", "Blue|Sky|One|1", "Radio|Talk|Show|2", "|Sky|Nameless|1", "Red|Sun|Three|1")
            session.SetArtwork("Blue|Sky|One", 1)
            session.Start()
            session.Run()
            Assert.Equal({CByte(10)}, session.Artwork("Blue|Sky|One"))
            Assert.Empty(session.Artwork("Radio|Talk|Show"))
            Assert.Empty(session.Artwork("|Sky|Nameless"))
            Assert.Equal({CByte(20)}, session.Artwork("Red|Sun|Three"))
            Assert.Equal("c:\google.jpg", session.Form.PictureBox1.ImageLocation)
            Assert.Equal({"Red", "Sun", "Three"}, {session.Form.tbArtist.Text, session.Form.tbAlbum.Text, session.Form.tbSong.Text})
            Assert.Equal("4 / 4", session.Form.ToolStripStatusLabel1.Text)
            Assert.Equal("完了しました！", session.Messages.Last())
        End Using
    End Sub

    ' Job 6: no .jpg link, or a download that is no JPEG, falls back to the picture folder.
    <Fact>
    Public Sub NoHitOrNoJpegFallsBackToThePictureFolder()
        Using session As New Session
            session.Playlist("Music", "Green|Hill|A|1", "Yellow|Band|B|1", "Green|Hill|C|1")
            File.WriteAllText(Path.Combine(session.Folder, "search", "yellow.jpg"), "no picture")
            session.Start()
            session.Run()
            For Each track As String In {"Green|Hill|A", "Yellow|Band|B", "Green|Hill|C"}
                Assert.Equal({CByte(5)}, session.Artwork(track))
            Next
        End Using
    End Sub

    ' Job 7: keyword mode searches the keyword for every track.
    <Fact>
    Public Sub KeywordModeSearchesTheKeyword()
        Using session As New Session
            session.Playlist("Music", "Blue|Sky|One|1", "Red|Sun|Two|1")
            session.Picture("search", "piano.jpg", 30)
            session.Start()
            session.Form.tbKeyword.Text = "Piano"
            session.Tick(session.Form.cbKeyword)
            session.Run()
            Assert.Equal({CByte(30)}, session.Artwork("Blue|Sky|One"))
            Assert.Equal({CByte(30)}, session.Artwork("Red|Sun|Two"))
        End Using
    End Sub

    ' Job 8: folder mode gives every track a random picture of the folder, and each can come up.
    <Fact>
    Public Sub FolderModeUsesEveryPictureOfTheFolder()
        Using session As New Session
            Dim tracks As String() = Enumerable.Range(1, 12).Select(Function(n) "Blue|Sky|" & n).ToArray()
            session.Playlist("Music", tracks.Select(Function(t) t & "|1").ToArray())
            session.Picture("chosen", "first.jpg", 1)
            session.Picture("chosen", "second.jpg", 2)
            session.Start()
            session.Form.tbFolder.Text = Path.Combine(session.Folder, "chosen")
            Global.FavPicsArtWork.modulecommon.makeFileList(session.Form.tbFolder.Text)
            session.Tick(session.Form.cbPicFolder)
            session.Run()
            Dim ids As Byte() = tracks.SelectMany(Function(t) session.Artwork(t)).ToArray()
            Assert.Equal(12, ids.Length)
            Assert.Equal({CByte(1), CByte(2)}, ids.Distinct().OrderBy(Function(id) id))
        End Using
    End Sub

    ' Job 9: delete mode deletes the first artwork and adds none.
    <Fact>
    Public Sub DeleteModeDeletesTheFirstArtwork()
        Using session As New Session
            session.Playlist("Music", "Blue|Sky|One|1", "Red|Sun|Two|1")
            session.SetArtwork("Blue|Sky|One", 1)
            session.Picture(Path.Combine("library", "artwork", "Blue - Sky - One"), "002.jpg", 2)
            session.Start()
            session.Tick(session.Form.cbDelete)
            session.Run()
            Assert.Equal({CByte(2)}, session.Artwork("Blue|Sky|One"))
            Assert.Empty(session.Artwork("Red|Sun|Two"))
        End Using
    End Sub

    ' Job 10: consecutive tracks of the same album (case ignored) after the first are left alone.
    <Fact>
    Public Sub OnePicturePerAlbum()
        Using session As New Session
            session.Playlist("Music", "Blue|Sky|One|1", "Blue|SKY|Two|1", "Red|Sun|Three|1")
            session.Start()
            session.Tick(session.Form.cbTurbo)
            session.Run()
            Assert.Equal({CByte(10)}, session.Artwork("Blue|Sky|One"))
            Assert.Empty(session.Artwork("Blue|SKY|Two"))
            Assert.Equal({CByte(20)}, session.Artwork("Red|Sun|Three"))
        End Using
    End Sub

    ' Job 11: with 画像未設定ファイルのみ対象, a track that has artwork keeps it.
    <Fact>
    Public Sub OnlyTracksWithoutArtwork()
        Using session As New Session
            session.Playlist("Music", "Blue|Sky|One|1", "Red|Sun|Two|1")
            session.SetArtwork("Blue|Sky|One", 1)
            session.Start()
            session.Tick(session.Form.cbMisettei)
            session.Run()
            Assert.Equal({CByte(1)}, session.Artwork("Blue|Sky|One"))
            Assert.Equal({CByte(20)}, session.Artwork("Red|Sun|Two"))
        End Using
    End Sub

    ' Job 12: a run starts at the number given; one that isn't a number becomes 1.
    <Fact>
    Public Sub RunStartsAtTheStartNumber()
        Using session As New Session
            session.Playlist("Music", "Blue|Sky|One|1", "Red|Sun|Two|1")
            session.Start()
            session.Run("2")
            Assert.Empty(session.Artwork("Blue|Sky|One"))
            Assert.Equal({CByte(20)}, session.Artwork("Red|Sun|Two"))
            session.Run("first")
            Assert.Equal({CByte(10)}, session.Artwork("Blue|Sky|One"))
        End Using
    End Sub

    ' Job 12: 停止 during a run ends it after the current track, and the start number box shows
    ' the next track, where to resume.
    <Fact>
    Public Sub StopEndsTheRunAfterTheCurrentTrack()
        Using session As New Session
            session.Playlist("Music", "Blue|Sky|One|1", "Blue|Sky|Two|1", "Blue|Sky|Three|1", "Blue|Sky|Four|1")
            session.Start()
            session.OnTick = Sub()
                                 If session.Form.ToolStripStatusLabel1.Text = "1 / 4" AndAlso session.Form.btnStart.Text = "停止" Then session.Form.btnStart.PerformClick()
                             End Sub
            session.Run()
            Assert.Equal("中断しました！", session.Messages.Last())
            Assert.Equal("3", session.Form.tbxStart.Text)
            Assert.Equal("開始", session.Form.btnStart.Text)
            Assert.NotEmpty(session.Artwork("Blue|Sky|Two"))
            Assert.Empty(session.Artwork("Blue|Sky|Three"))
        End Using
    End Sub
End Class
