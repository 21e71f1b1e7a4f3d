' Walks the tracks of a chosen iTunes playlist through late-bound COM and, for each one, removes
' its first artwork or replaces it with an image from a web image search, or with a random file
' from a picture folder. Load shows a disclaimer and starts Timer1, whose first tick runs formload
' to connect to iTunes, fill the playlist list and build the picture file list. Start runs main
' synchronously inside the click; Application.DoEvents in readArtWork lets a second click set
' appexit and stop the loop after the current track. Every image passes through the single file
' c:\google.jpg, which dlGoogleImage, getImageUrl and exception write and readArtWork hands to
' AddArtworkFromFile.
Imports System.Net
Imports System.IO
Imports System.Text

Public Class FormMain


    ''' <summary>
    ''' Shared by the search page request in dlGoogleImage and the image download in getImageUrl;
    ''' btnExit_Click disposes it and the Disposed handler disposes it again.
    ''' </summary>
    Public wc As New WebClient
    Private timerend As Boolean = False
    ''' <summary>
    ''' Has two roles: at startup it records that the disclaimer was declined, and during a run it
    ''' is the stop flag set by setButton(1) and checked after each track in main.
    ''' </summary>
    Private appexit As Boolean = False

    ''' <summary>
    ''' Start is disabled only when all six mode boxes are unchecked; cbTurbo and cbMisettei are not
    ''' part of the test.
    ''' </summary>
    Public Sub checkCbox()
        Try
            If cbKeyword.Checked = False And
                cbArtist.Checked = False And
                cbAlbum.Checked = False And
                cbSong.Checked = False And
                cbPicFolder.Checked = False And
                cbDelete.Checked = False Then
                btnStart.Enabled = False
            Else
                btnStart.Enabled = True
            End If
        Catch ex As Exception
            Debug.Print("checkCbox " & Err.Description)
        End Try
    End Sub

    Private Sub FormMain_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        wc.Dispose()
    End Sub


    ''' <summary>
    ''' Timer1 is turned off first so this runs only once, after Load has returned. Any failure
    ''' here, including an empty playlist list making SelectedIndex = 0 throw, ends in the Catch,
    ''' which closes the form.
    ''' </summary>
    Public Sub formload()
        Try
            Timer1.Enabled = False
            If appexit = True Then
                Me.Close()
                Exit Sub
            End If

            ' The whole form stays disabled while the COM server starts and the lists are filled,
            ' so no mode or button can be used half-initialised.
            Me.Enabled = False
            ToolStripStatusLabel1.Text = "初期化中ですお待ちください"

            tbFolder.Text = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
            ' Late-bound, so every iTunes member used below is resolved only at run time and a
            ' wrong name surfaces as an exception.
            iTunesApp = CreateObject("iTunes.Application")

            ' iTunes collections are 1-based, hence i + 1; with three playlists the items read are
            ' 1, 2 and 3.
            For i As Integer = 0 To iTunesApp.LibrarySource.Playlists.count - 1
                Dim pl As Object = iTunesApp.LibrarySource.Playlists(i + 1)
                listPlayList.Items.Add(pl.name)
            Next

            '画像ファイル名リストを作成
            makeFileList(tbFolder.Text & "\")

            listPlayList.SelectedIndex = 0
            ToolStripStatusLabel1.Text = ""
            Me.Enabled = True
        Catch ex As Exception
            MsgBox(Err.Description)
            Me.Close()

        End Try
    End Sub


    Private Sub FormMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            '注意書き
            Dim ret As Long = MsgBox("本製品はiTunesﾃﾞｰﾀﾍﾞｰｽﾌｧｲﾙ及び音楽ﾌｧｲﾙに変更を加えます" & vbCr &
                vbCr &
                "ご使用の前にiTunesﾃﾞｰﾀﾍﾞｰｽﾌｧｲﾙ及び音楽ﾌｧｲﾙをバックアップすることをお勧めします　　　　　" & vbCr &
                vbCr &
                "本製品の使用により生じたいかなる損害及び金銭的損失にも作者は責任を負いません　　　　　" & vbCr &
                vbCr &
                "上記に了承して使用を開始する",
                MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question)

            ' Any answer other than Yes sets appexit, and formload then closes the form on the
            ' first tick.
            If ret = MsgBoxResult.Yes Then
                appexit = False
            Else
                appexit = True
            End If

            ' Heavy initialisation is deferred to the tick rather than done inside Load.
            Timer1.Enabled = True
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Try
            ' Disabled only for the click itself; setButton(0) re-enables it before main starts,
            ' so the same button can act as Stop while main is running.
            Me.btnStart.Enabled = False

            'ボタン制御
            If btnStart.Text = "開始" Then
                ' A non-numeric start position falls back to track 1; numeric text is passed
                ' unchanged to the For loop in main.
                If IsNumeric(tbxStart.Text) = False Then
                    tbxStart.Text = 1
                End If
                ' The label "開始" means idle, so this starts a run; main executes inside this call,
                ' and the Else branch is reached by a re-entrant click during DoEvents.
                setButton(0)        '画面制御
            Else
                setButton(1)
            End If

            btnStart.Enabled = True

        Catch ex As Exception
            Me.btnStart.Enabled = True

            Debug.Print("btnStart_Click " & Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' 0 starts a run; any other value restores the idle controls and raises appexit so a running
    ''' main leaves its loop.
    ''' </summary>
    Public Sub setButton(ByVal func As Integer)
        Try
            '開始ボタン押下後制御
            If func = 0 Then
                listPlayList.Enabled = False
                btnStart.Text = "停止"
                btnStart.Enabled = True
                btnExit.Enabled = False
                btnSelect.Enabled = False
                appexit = False
                main()
            Else
                '終了ボタン押下後制御
                listPlayList.Enabled = True
                btnStart.Text = "開始"
                btnExit.Enabled = True
                btnSelect.Enabled = True
                appexit = True
            End If
        Catch ex As Exception
            Debug.Print("setButton " & Err.Description)
        End Try
    End Sub

    Public Sub main()
        Try
            ' The playlist is found again by the name shown in the list.
            Dim Playlist As Object = iTunesApp.LibrarySource.Playlists.ItemByName(listPlayList.Items(listPlayList.SelectedIndex))

            ' ii is the class-level field, and the text is converted to a number; with start 5 and
            ' 20 tracks, tracks 5 to 20 are processed, and a start above the count skips the loop
            ' and still reports completion.
            For ii = tbxStart.Text To Playlist.Tracks.count
                Dim ret = readArtWork(ii, Playlist.tracks)
                ' readArtWork returns 0 or the Err.Number of a caught failure. Only the second
                ' code ends the run early, through setButton(1) and Exit Sub, skipping the
                ' completion message and the lastAlbum reset; the others are logged and the loop
                ' continues.
                If ret = &H8000FFFF Then  'トラックが存在しません
                    Debug.Print("")
                ElseIf ret = &H80010001 Then 'iTunesがbusyですよ
                    MsgBox("iTunesが操作中です、iTunesの操作完了後に再開してください", MsgBoxStyle.Information)
                    setButton(1)
                    Exit Sub
                ElseIf ret = &H80004005 Then
                    Debug.Print("")
                End If

                System.Threading.Thread.Sleep(300)

                ' tbxStart shows the next track, so the next Start resumes after the last one done.
                tbxStart.Text = ii + 1
                ToolStripStatusLabel1.Text = CStr(ii) + " / " & Playlist.Tracks.count
                ' Checked after tbxStart is advanced, so a stopped run can be resumed from the
                ' next track.
                If appexit = True Then
                    Exit For
                End If

            Next
            ' Cleared so the next run does not skip its first track just because its album matches
            ' the last album of this run.
            lastAlbum = ""
            If appexit = True Then
                MsgBox("中断しました！")
            Else
                MsgBox("完了しました！")
            End If
            ' Also sets appexit to True; the next Start clears it through setButton(0).
            setButton(1)
        Catch ex As Exception
            Debug.Print("main " & Err.Description)
        End Try
    End Sub


    Private Const ITTrackKindFile As Integer = 1
    Private iTunesApp As Object
    Private tracks As Object
    Private ii As Long
    ''' <summary>
    ''' Album of the last track that passed the kind and artist checks in turbo mode; compared
    ''' case-insensitively to skip further tracks of the same album.
    ''' </summary>
    Private lastAlbum As String = ""

    ''' <summary>
    ''' Handles one track: returns 0 when it finishes or skips, or the caught Err.Number. pos
    ''' records the last step reached, so the debug line shows where a failure happened.
    ''' </summary>
    Function readArtWork(ByVal trackNumber As Object, ByVal tracks As Object) As Long
        Dim pos As Integer = 0
        Try
            Dim track As Object = tracks.Item(trackNumber)
            Dim msg As String = trackNumber & " : " & track.Artist + " " + track.Album + " " + track.Name
            readArtWork = 0

            If track.album = "Betty" Then Debug.Print("")
            '今回の処理がアートワーク削除でなく、アルバム名が""でない
            If cbDelete.Checked = False Then
                If track.album <> "" Then
                    If cbTurbo.Checked Then
                        If StrConv(lastAlbum, VbStrConv.Lowercase) = StrConv(track.album, VbStrConv.Lowercase) Then
                            Exit Function
                        End If
                    End If
                End If
            End If

            '検索キーワードを作成
            Dim keyword As String = ""
            ' Artist starts the keyword, album and song append with a leading space, and keyword
            ' mode replaces everything; artist plus song gives "Artist Title", and album alone
            ' gives " Album".
            If cbArtist.Checked Then keyword = track.Artist
            If cbAlbum.Checked Then keyword &= " " & track.Album
            If cbSong.Checked Then keyword &= " " & track.name
            If cbKeyword.Checked Then keyword = tbKeyword.Text

            ' Pumps the message queue, so a Stop click and status updates are handled here,
            ' re-entrantly, in the middle of the loop.
            Application.DoEvents()

            pos = 1
            'タイプは音楽ではない場合
            If track.Kind <> ITTrackKindFile Then
                Exit Function
            End If

            'アーティスト名がない場合
            If track.artist = "" Then
                Exit Function
            End If
            ' Set only after the kind and artist checks, so a skipped track doesn't count as the
            ' album's one picture.
            If cbTurbo.Checked And track.album <> "" Then lastAlbum = track.album

            'アートワークの検索結果
            Dim Artwork As Object = track.Artwork
            pos = 2
            ' A missing collection is skipped, an empty one gets a new image unless in delete
            ' mode, and a non-empty one is handled below.
            If IsNothing(Artwork) = True Then
                Exit Function
            ElseIf Artwork.Count = 0 Then
                pos = 3
                'アートワークがない場合

                'アートワークを削除するモードでない
                If cbDelete.Checked = False Then
                    pos = 4
                    'WEB検索
                    dlGoogleImage(keyword)
                    pos = 5
                    track.AddArtworkFromFile("c:\google.jpg")
                End If
            Else
                ' When cbMisettei is checked, tracks that already have artwork are left alone;
                ' otherwise the first artwork is deleted and, outside delete mode, replaced, while
                ' any further artworks stay.
                If cbMisettei.Checked = False Then
                    Application.DoEvents()
                    'iTunesに登録されている先頭のアートワークを読み込む
                    Dim picture As Object = Artwork.item(1)
                    pos = 6
                    picture.delete()

                    'アートワークを削除するモードでない
                    If cbDelete.Checked = False Then
                        pos = 7
                        'WEB検索
                        dlGoogleImage(keyword)
                        pos = 8
                        track.AddArtworkFromFile("c:\google.jpg")
                    End If
                End If
            End If
            pos = 9
            ' The text boxes show the last track that reached the end of this method.
            tbArtist.Text = track.artist
            tbAlbum.Text = track.album
            tbSong.Text = track.name
        Catch ex As Exception
            Debug.Print("readArtWork pos:" & pos & Err.Description)
            readArtWork = Err.Number
        End Try

    End Function


    Sub dlGoogleImage(ByVal sname As String)
        Try

            ' The search page is fetched before the mode check, so in folder mode a failed request
            ' still goes to the Catch, which falls back to a random folder picture.
            Dim st As IO.Stream = wc.OpenRead("http://images.google.co.jp/images?gbv=2&hl=ja&q=" & Uri.EscapeDataString(sname))
            Dim srsr As New StreamReader(st, Encoding.GetEncoding(51932))
            Dim buf As String = srsr.ReadToEnd()
            st.Close()
            Dim ret As Boolean

            If cbPicFolder.Checked Then
                Dim rnd As New Random
                ' Random.Next excludes its upper bound, hence + 1; with five files UBound is 4 and
                ' the index is 0 to 4.
                Dim kari As Integer = rnd.Next(0, UBound(filelist) + 1)
                Dim filename As String = filelist(kari)
                FileCopy(filename, "c:\google.jpg")
            Else
                ' Index 1 asks for the first ".jpg" reference in the page; if none is found or the
                ' download is not a JPEG, a random folder picture is copied over c:\google.jpg
                ' instead.
                ret = getImageUrl(buf, 1)   'WEBページから取得した画像ファイル名をコピーする
                If ret = False Then
                    Dim rnd As New Random
                    Dim kari As Integer = rnd.Next(0, UBound(filelist) + 1)    'ダウンロードに失敗した場合に備え、あらかじめ用意しておいた画像を
                    Dim filename As String = filelist(kari)                'c:\google.jpgにコピーしておく
                    FileCopy(filename, "c:\google.jpg")
                End If

            End If

            'ブラウザの画像確認フォームへ反映
            PictureBox1.ImageLocation = "c:\google.jpg"
            PictureBox1.Refresh()

            '負荷を下げる為に遅延を入れる
            System.Threading.Thread.Sleep(300)

        Catch ex As Exception
            Debug.Print("dlGoogleImage " & Err.Description)
            ' Falls back to a random folder picture so AddArtworkFromFile still has a file to
            ' load.
            exception()
        End Try
    End Sub

    Function getImageUrl(ByVal buf As String, ByVal index As Integer) As Boolean
        Dim endp As Integer
        Dim startp As Long
        Dim ret As Boolean

        Try
            'WEBページから指定中の画像ファイル名及びディレクトリを取得する
            endp = 1
            For i = 1 To index
                ' Searches from offset 1, so a ".jpg" at the very start of the page is not found.
                endp = buf.IndexOf(".jpg", endp)
            Next

            If endp = -1 Then
                getImageUrl = False
                Exit Function
            End If

            startp = InStrRev(buf, "http://", endp)
            If startp = 0 Then
                getImageUrl = False
                Exit Function
            End If

            buf = buf.Substring(startp - 1, endp - startp + 4 + 1)
            wc.DownloadFile(buf, "c:\google.jpg")
            'jpgファイルかチェックを行う
            ret = checkJpg("c:\google.jpg")
            If ret = False Then
                'WEB上の画像ファイルが途中で更新され壊れている可能性があるので、
                'その場合は次の検索画像を取得する
                getImageUrl = False
                Exit Function
            End If

            getImageUrl = True
        Catch ex As Exception
            ' Any failure, including one thrown by checkJpg, leaves a random folder picture in
            ' c:\google.jpg and returns False.
            exception()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the whole file and accepts it only if the first two bytes are the JPEG start-of-image
    ''' marker FF D8. An empty file makes buf(0) throw, which reaches the caller's Catch.
    ''' </summary>
    Function checkJpg(ByVal f As String) As Boolean
        Dim buf As Byte()
        '念の為1秒ウェイト
        System.Threading.Thread.Sleep(1000)
        Dim inputFileStream As New FileStream(f, FileMode.Open)
        ReDim buf(inputFileStream.Length - 1)
        inputFileStream.Read(buf, 0, inputFileStream.Length) '見つかった画像ﾌｧｲﾙを読み込む
        inputFileStream.Close()
        'JPGﾌｧｲﾙでﾘﾀｰﾝ
        If buf(0) = &HFF And buf(1) = &HD8 Then
            Return True
        Else
            Return False
        End If
    End Function
    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            wc.Dispose()
            '終了
            Me.Close()
        Catch ex As Exception
            Debug.Print("btnExit_Click " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The form stays disabled while the dialog is open and is re-enabled on both the normal and
    ''' the error path; a chosen folder replaces the picture file list.
    ''' </summary>
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        Try

            Me.Enabled = False
            Dim folderdlg As New FolderBrowserDialog
            folderdlg.Description = "写真ﾌｫﾙﾀﾞを選択してください"
            folderdlg.RootFolder = Environment.SpecialFolder.Desktop
            folderdlg.SelectedPath = "C:\Windows"
            folderdlg.ShowNewFolderButton = False
            If folderdlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                tbFolder.Text = folderdlg.SelectedPath
                makeFileList(tbFolder.Text)

            End If
            Me.Enabled = True
        Catch ex As Exception
            Me.Enabled = True
            Debug.Print("btnSelect_Click " & Err.Description)
        End Try

    End Sub


    ''' <summary>
    ''' Click fires after the check state has toggled: with no folder set the toggle is undone,
    ''' otherwise the other modes are cleared whether the box is now on or off.
    ''' </summary>
    Private Sub cbPicFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbPicFolder.Click
        Try
            'フォルダー設定中にチェックを外した場合
            If tbFolder.Text = "" Then
                cbPicFolder.Checked = Not (cbPicFolder.Checked)
            Else
                'フォルダー名を設定した場合、モードをすべてフォルダーモードに変更
                cbArtist.Checked = False
                cbAlbum.Checked = False
                cbSong.Checked = False
                cbDelete.Checked = False
                cbKeyword.Checked = False
            End If
            checkCbox()
        Catch ex As Exception
            Debug.Print("cbPicFolder_Click " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Artist, album and song can be combined with each other, but checking any of them clears
    ''' folder, delete and keyword modes.
    ''' </summary>
    Private Sub cbArtist_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbArtist.CheckedChanged
        Try
            '検索モードをアーティスト名で検索に設定した場合
            'フォルダーモードとアートワーク削除モードを無効にする
            If cbArtist.Checked = True Then
                cbPicFolder.Checked = False
                cbDelete.Checked = False
                cbKeyword.Checked = False
            End If
            checkCbox()
        Catch ex As Exception
            Debug.Print("cbArtist_CheckedChanged " & Err.Description)
        End Try
    End Sub

    Private Sub cbAlbum_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAlbum.CheckedChanged
        Try
            '検索モードをアルバム名で検索に設定した場合
            'フォルダーモードとアートワーク削除モードを無効にする
            If cbAlbum.Checked = True Then
                cbPicFolder.Checked = False
                cbDelete.Checked = False
                cbKeyword.Checked = False
            End If
            checkCbox()
        Catch ex As Exception
            Debug.Print("cbAlbum_CheckedChanged " & Err.Description)
        End Try
    End Sub

    Private Sub cbSong_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSong.CheckedChanged
        Try
            '検索モードを曲名で検索に設定した場合
            'フォルダーモードとアートワーク削除モードを無効にする
            If cbSong.Checked = True Then
                cbPicFolder.Checked = False
                cbDelete.Checked = False
                cbKeyword.Checked = False
            End If
            checkCbox()
        Catch ex As Exception
            Debug.Print("cbSong_CheckedChanged " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Delete mode excludes every other mode, since readArtWork only removes artwork in this mode.
    ''' </summary>
    Private Sub cbDelete_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDelete.CheckedChanged
        Try
            '検索モードをアートワーク削除で設定した場合
            'すべてのチェックを解除する
            If cbDelete.Checked = True Then
                cbArtist.Checked = False
                cbAlbum.Checked = False
                cbSong.Checked = False
                cbPicFolder.Checked = False
                cbKeyword.Checked = False
            End If
            checkCbox()
        Catch ex As Exception
            Debug.Print("cbDelete_CheckedChanged " & Err.Description)
        End Try
    End Sub


    Private Sub listPlayList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listPlayList.SelectedIndexChanged
        checkCbox()
    End Sub

    ''' <summary>
    ''' Copies a random picture from the folder list to c:\google.jpg; an empty list makes this
    ''' throw out of the caller's Catch block.
    ''' </summary>
    Public Sub exception()
        Dim rnd As New Random
        Dim kari As Integer = rnd.Next(0, UBound(filelist) + 1)
        Dim filename As String = filelist(kari)
        FileCopy(filename, "c:\google.jpg")
    End Sub

    Private Sub FormMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize


    End Sub

    Private Sub cbPicFolder_CheckedChanged(sender As Object, e As EventArgs) Handles cbPicFolder.CheckedChanged
    End Sub

    Private Sub cbKeyword_CheckedChanged(sender As Object, e As EventArgs) Handles cbKeyword.CheckedChanged
    End Sub

    ''' <summary>
    ''' Same pattern as cbPicFolder_Click: with no keyword typed, the toggle is undone; otherwise
    ''' every other mode is cleared.
    ''' </summary>
    Private Sub cbKeyword_Click(sender As Object, e As EventArgs) Handles cbKeyword.Click
        Try
            'キーワード未設定中にチェックを付けた場合
            If tbKeyword.Text = "" Then
                cbKeyword.Checked = Not (cbKeyword.Checked)
            Else
                'キーワードを設定した場合、モードをすべてキーワードモードに変更
                cbArtist.Checked = False
                cbAlbum.Checked = False
                cbSong.Checked = False
                cbDelete.Checked = False
                cbPicFolder.Checked = False
            End If
            checkCbox()
        Catch ex As Exception
            Debug.Print("cbKeyword_Click " & Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Fires once in practice, because formload disables Timer1 before doing anything else.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        formload()
    End Sub

    Private Sub cbTurbo_CheckedChanged(sender As Object, e As EventArgs) Handles cbTurbo.CheckedChanged

    End Sub
End Class
