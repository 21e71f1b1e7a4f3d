Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports FavPicsArtWork
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's main form as My.Application does, in a working folder of its own: a library
''' for the iTunes stand-in (library/), the folder named \ that formload reads as Program Files, and
''' an image-search stand-in serving search/, with a picture folder.jpg (5) in \ and the search
''' pictures blue.jpg (10) and red.jpg (20). Every message box is answered and its text kept.
''' </summary>
Public NotInheritable Class Session
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Public ReadOnly Messages As New List(Of String)
    Public Form As FormMain
    Public Answer As DialogResult = DialogResult.Yes
    ''' <summary>Runs at each tick of the answering timer, for a click in the middle of a run.</summary>
    Public OnTick As Action = Sub()
                              End Sub
    Private ReadOnly answered As New HashSet(Of Form)
    Private WithEvents answerer As New Timer With {.Interval = 50}

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Folder, "library"))
        Environment.CurrentDirectory = Folder
        Environment.SetEnvironmentVariable("ITUNES_LIBRARY", Path.Combine(Folder, "library"))
        Picture("\", "folder.jpg", 5)
        Picture("search", "blue.jpg", 10)
        Picture("search", "red.jpg", 20)
    End Sub

    ''' <summary>Writes a playlist; each track is "artist|album|name|kind".</summary>
    Public Sub Playlist(name As String, ParamArray tracks As String())
        File.WriteAllLines(Path.Combine(Folder, "library", name & ".tsv"), tracks.Select(Function(t) t.Replace("|", vbTab)))
    End Sub

    ''' <summary>Writes a JPEG-looking file whose third byte tells it apart.</summary>
    Public Sub Picture(folder As String, name As String, id As Byte)
        Directory.CreateDirectory(Path.Combine(Me.Folder, folder))
        IO.File.WriteAllBytes(Path.Combine(Me.Folder, folder, name), {&HFF, &HD8, id})
    End Sub

    Private Function ArtworkFolder(track As String) As String
        Return Path.Combine(Folder, "library", "artwork", track.Replace("|", " - "))
    End Function

    ''' <summary>The ids of a track's artwork pictures, in order; the track is "artist|album|name".</summary>
    Public Function Artwork(track As String) As Byte()
        If Not Directory.Exists(ArtworkFolder(track)) Then Return {}
        Return Directory.GetFiles(ArtworkFolder(track)).OrderBy(Function(f) f, StringComparer.Ordinal).Select(Function(f) IO.File.ReadAllBytes(f)(2)).ToArray()
    End Function

    Public Sub SetArtwork(track As String, id As Byte)
        Picture(ArtworkFolder(track), "001.jpg", id)
    End Sub

    ''' <summary>Opens the main form, answers the disclaimer and waits for formload.</summary>
    Public Sub Start()
        Form = Global.FavPicsArtWork.My.MyProject.Forms.FormMain
        Dim search As New ImageSearch(Path.Combine(Folder, "search"), 0)
        Form.wc.Proxy = New Net.WebProxy("127.0.0.1", search.Port)
        answerer.Start()
        Form.Show()
        Dim deadline As Date = Now.AddSeconds(20)
        Do While Not Form.IsDisposed AndAlso Form.Timer1.Enabled AndAlso Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>Clicks 開始 with the given start number; returns when the run's closing message is answered.</summary>
    Public Sub Run(Optional start As String = "1")
        Form.tbxStart.Text = start
        Form.btnStart.PerformClick()
    End Sub

    ''' <summary>Ticks a check box as a user's click does, which fires its Click handler.</summary>
    Public Sub Tick(box As CheckBox)
        GetType(CheckBox).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {EventArgs.Empty})
    End Sub

    Private Sub answerer_Tick(sender As Object, e As EventArgs) Handles answerer.Tick
        For Each open As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If open IsNot Form AndAlso open.Visible AndAlso answered.Add(open) Then
                Dim text As FieldInfo = open.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Messages.Add(If(text Is Nothing, open.Text, CStr(text.GetValue(open))))
                open.DialogResult = Answer
            End If
        Next
        OnTick()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        answerer.Stop()
        If Form IsNot Nothing AndAlso Not Form.IsDisposed Then Form.Close()
        Environment.CurrentDirectory = Path.GetTempPath()
        Directory.Delete(Folder, True)
    End Sub
End Class
