Imports System.IO
Imports System.Windows.Forms
Imports Xunit

Public Class StartTests

    ' Job 1: Yes opens the main window, No closes the program.
    <Theory>
    <InlineData(DialogResult.Yes)>
    <InlineData(DialogResult.No)>
    Public Sub DisclaimerAnswerDecidesWhetherTheProgramGoesOn(answer As DialogResult)
        ' Session answers every message box with this value, so the disclaimer gets it too; with
        ' No, Start's wait loop ends once the form is disposed.
        Using session As New Session With {.Answer = answer}
            session.Playlist("Music", "Artist|Album|Song|1")
            session.Start()
            ' The disclaimer is the first box answered, so its text is kept as the first message.
            Assert.StartsWith("本製品は", session.Messages(0))
            ' The form should stay open only after Yes; No has to dispose it.
            Assert.Equal(answer = DialogResult.Yes, Not session.Form.IsDisposed)
        End Using
    End Sub

    ' Job 2: formload lists every playlist, selects the first and reads the Program Files pictures.
    <Fact>
    Public Sub LoadListsPlaylistsAndPictures()
        Using session As New Session
            session.Playlist("Rock", "Artist|Album|Song|1")
            session.Playlist("Jazz", "Artist|Album|Song|1")
            ' This puts a picture in the subfolder deep of the folder named \, which already holds
            ' folder.jpg from Session, so the list counts 2.
            session.Picture("\/deep", "two.jpg", 2)
            session.Start()
            Assert.Equal({"Jazz", "Rock"}, session.Form.listPlayList.Items.Cast(Of String)())
            Assert.Equal(0, session.Form.listPlayList.SelectedIndex)
            Assert.True(session.Form.btnStart.Enabled)
            ' After load the status label is empty.
            Assert.Equal("", session.Form.ToolStripStatusLabel1.Text)
            Assert.Equal(2, Global.FavPicsArtWork.modulecommon.filelist.Length)
        End Using
    End Sub

    ' Job 3: the chosen folder's .jpg files, subfolders too, make the picture list; a folder with none
    ' leaves it empty.
    <Fact>
    Public Sub ChosenFolderMakesThePictureList()
        Using session As New Session
            session.Playlist("Music", "Artist|Album|Song|1")
            ' A picture in a subfolder must be found along with the top-level one.
            session.Picture(Path.Combine("chosen", "deep"), "two.jpg", 2)
            session.Picture("chosen", "three.jpg", 3)
            ' A file other than .jpg must be left out of the list.
            File.WriteAllText(Path.Combine(session.Folder, "chosen", "notes.txt"), "")
            session.Start()
            Dim chosen As String = Path.Combine(session.Folder, "chosen")
            Global.FavPicsArtWork.modulecommon.makeFileList(chosen)
            ' The expected order puts the top-level picture before the one in the subfolder.
            Assert.Equal({Path.Combine(chosen, "three.jpg"), Path.Combine(chosen, "deep", "two.jpg")}, Global.FavPicsArtWork.modulecommon.filelist)
            ' The library folder holds only .tsv files, so no pictures are found.
            Global.FavPicsArtWork.modulecommon.makeFileList(Path.Combine(session.Folder, "library"))
            ' With no pictures, filelist is expected to be Nothing rather than an empty array.
            Assert.Null(Global.FavPicsArtWork.modulecommon.filelist)
        End Using
    End Sub

    ' Job 4: the mode rules.
    <Fact>
    Public Sub ModeRules()
        Using session As New Session
            session.Playlist("Music", "Artist|Album|Song|1")
            session.Start()
            Dim form As FormMain = session.Form
            ' Mode flags, in order: artist, album, song, keyword, folder, delete.
            Dim modes As Func(Of Boolean()) = Function() {form.cbArtist.Checked, form.cbAlbum.Checked, form.cbSong.Checked, form.cbKeyword.Checked, form.cbPicFolder.Checked, form.cbDelete.Checked}
            session.Tick(form.cbKeyword)
            session.Tick(form.cbPicFolder)
            session.Tick(form.cbSong)
            ' With the keyword and folder boxes empty, those modes must not stay ticked, and the
            ' artist, album and song boxes should all end up checked.
            Assert.Equal({True, True, True, False, False, False}, modes())
            form.tbKeyword.Text = "word"
            session.Tick(form.cbKeyword)
            ' Once there is a keyword, ticking keyword mode selects it and clears every other
            ' mode.
            Assert.Equal({False, False, False, True, False, False}, modes())
            form.tbFolder.Text = session.Folder
            session.Tick(form.cbPicFolder)
            Assert.Equal({False, False, False, False, True, False}, modes())
            session.Tick(form.cbDelete)
            Assert.Equal({False, False, False, False, False, True}, modes())
            ' Delete mode on its own is enough to keep 開始 enabled.
            Assert.True(form.btnStart.Enabled)
            session.Tick(form.cbDelete)
            ' Unticking delete leaves no mode selected, so 開始 must be disabled.
            Assert.False(form.btnStart.Enabled)
        End Using
    End Sub

    ' Job 13: 終了 closes the program.
    <Fact>
    Public Sub ExitCloses()
        Using session As New Session
            session.Playlist("Music", "Artist|Album|Song|1")
            session.Start()
            session.Form.btnExit.PerformClick()
            ' Clicking 終了 should dispose the form, so Session.Dispose does not close it again.
            Assert.True(session.Form.IsDisposed)
        End Using
    End Sub
End Class
