Imports System.Windows.Forms
Imports Xunit

Public Class StartTests

    ' Job 1: Yes opens the main window, No closes the program.
    <Theory>
    <InlineData(DialogResult.Yes)>
    <InlineData(DialogResult.No)>
    Public Sub DisclaimerAnswerDecidesWhetherTheProgramGoesOn(answer As DialogResult)
        Using session As New Session With {.Answer = answer}
            session.Playlist("Music", "Artist|Album|Song|1")
            session.Picture("\", "one.jpg", 1)
            session.Start()
            Assert.StartsWith("本製品は", session.Messages(0))
            Assert.Equal(answer = DialogResult.Yes, Not session.Form.IsDisposed)
        End Using
    End Sub

    ' Job 2: formload lists every playlist, selects the first and reads the Program Files pictures.
    <Fact>
    Public Sub LoadListsPlaylistsAndPictures()
        Using session As New Session
            session.Playlist("Rock", "Artist|Album|Song|1")
            session.Playlist("Jazz", "Artist|Album|Song|1")
            session.Picture("\", "one.jpg", 1)
            session.Picture("\/deep", "two.jpg", 2)
            session.Start()
            Assert.Equal({"Jazz", "Rock"}, session.Form.listPlayList.Items.Cast(Of String)())
            Assert.Equal(0, session.Form.listPlayList.SelectedIndex)
            Assert.True(session.Form.btnStart.Enabled)
            Assert.Equal("", session.Form.ToolStripStatusLabel1.Text)
            Assert.Equal(2, Global.FavPicsArtWork.modulecommon.filelist.Length)
        End Using
    End Sub
End Class
