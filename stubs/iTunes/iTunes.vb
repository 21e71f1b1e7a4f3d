' Stand-in for iTunes, the host program that FavPicsArtWork drives over COM; not iTunes itself.
' It holds only the members the program calls, and CreateObject("iTunes.Application") finds it by
' its ProgId when iTunes.dll sits beside the program. Its library is a folder named by the
' environment variable ITUNES_LIBRARY: one tab-separated file a playlist, <name>.tsv, one track a
' line (artist, album, name, kind). A track's artwork is the picture files in the folder
' artwork/<artist> - <album> - <name> under the library folder.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace iTunes

    <ProgId("iTunes.Application")>
    Public Class Application
        Public ReadOnly Property LibrarySource As New Source(Environment.GetEnvironmentVariable("ITUNES_LIBRARY"))
    End Class

    Public Class Source
        Public ReadOnly Property Playlists As Playlists

        Public Sub New(folder As String)
            Playlists = New Playlists(folder)
        End Sub
    End Class

    Public Class Playlists
        Private ReadOnly folder As String
        Private ReadOnly files As String()

        Public Sub New(folder As String)
            Me.folder = folder
            files = Directory.GetFiles(folder, "*.tsv")
            Array.Sort(files, StringComparer.Ordinal)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return files.Length
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Playlist
            Get
                Return New Playlist(files(index - 1))
            End Get
        End Property

        Public Function ItemByName(name As String) As Playlist
            Return New Playlist(Path.Combine(folder, name & ".tsv"))
        End Function
    End Class

    Public Class Playlist
        Public ReadOnly Property Name As String
        Public ReadOnly Property Tracks As Tracks

        Public Sub New(file As String)
            Name = Path.GetFileNameWithoutExtension(file)
            Tracks = New Tracks(file)
        End Sub
    End Class

    Public Class Tracks
        Private ReadOnly artworkFolder As String
        Private ReadOnly lines As String()

        Public Sub New(file As String)
            artworkFolder = Path.Combine(Path.GetDirectoryName(file), "artwork")
            lines = IO.File.ReadAllLines(file).Where(Function(line) line <> "").ToArray()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return lines.Length
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Track
            Get
                Return New Track(lines(index - 1).Split(ControlChars.Tab), artworkFolder)
            End Get
        End Property
    End Class

    Public Class Track
        Public ReadOnly Property Artist As String
        Public ReadOnly Property Album As String
        Public ReadOnly Property Name As String
        Public ReadOnly Property Kind As Integer
        Private ReadOnly folder As String

        Public Sub New(fields As String(), artworkFolder As String)
            Artist = fields(0)
            Album = fields(1)
            Name = fields(2)
            Kind = CInt(fields(3))
            folder = Path.Combine(artworkFolder, Artist & " - " & Album & " - " & Name)
        End Sub

        Public ReadOnly Property Artwork As Artworks
            Get
                Return New Artworks(folder)
            End Get
        End Property

        ''' <summary>Copies the picture into the track's folder, after the pictures already there.</summary>
        Public Sub AddArtworkFromFile(file As String)
            Directory.CreateDirectory(folder)
            Dim number As Integer = Artwork.Count + 1
            Do While IO.File.Exists(Path.Combine(folder, number.ToString("D3") & ".jpg"))
                number += 1
            Loop
            IO.File.Copy(file, Path.Combine(folder, number.ToString("D3") & ".jpg"))
        End Sub
    End Class

    Public Class Artworks
        Private ReadOnly files As String() = {}

        Public Sub New(folder As String)
            If Directory.Exists(folder) Then files = Directory.GetFiles(folder)
            Array.Sort(files, StringComparer.Ordinal)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return files.Length
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Artwork
            Get
                Return New Artwork(files(index - 1))
            End Get
        End Property
    End Class

    Public Class Artwork
        Private ReadOnly file As String

        Public Sub New(file As String)
            Me.file = file
        End Sub

        Public Sub Delete()
            IO.File.Delete(file)
        End Sub
    End Class

End Namespace
