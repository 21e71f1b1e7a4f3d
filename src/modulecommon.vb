Imports System.IO
Imports System.Security.Cryptography



Module modulecommon
    Public filelist() As String


    ''' <summary>
    ''' Files in a folder come before those of its subfolders. An unreadable folder makes GetFiles
    ''' or GetDirectories throw, ending the whole search.
    ''' </summary>
    Public Function GetFilesMostDeep(ByVal stRootPath As String, ByVal stPattern As String) As String()
        ' run through the files and directories at this level... 
        Dim objFilesInCurDir As String()
        Dim stFileinCurDir As String

        Dim objFileCollection As Collections.Specialized.StringCollection
        Dim fileReturns() As String
        Dim dirPath As String

        'create file collection 
        objFileCollection = New Collections.Specialized.StringCollection()

        ' get the files in this folder... 
        objFilesInCurDir = IO.Directory.GetFiles(stRootPath, stPattern)

        ' files 
        For Each stFileinCurDir In objFilesInCurDir
            objFileCollection.Add(stFileinCurDir)
            FormMain.ToolStripStatusLabel1.Text = stFileinCurDir

            ' DoEvents lets the window repaint so the status label shows each path, but it also
            ' lets user input run mid-search.
            My.Application.DoEvents()
        Next

        ' directories 
        For Each dirPath In IO.Directory.GetDirectories(stRootPath)

            ' get each file in the directory 
            fileReturns = GetFilesMostDeep(dirPath, stPattern)
            If Not (fileReturns Is Nothing) Then
                objFileCollection.AddRange(fileReturns)
            End If
        Next

        'create file list in outer level code 
        Dim objFiles(objFileCollection.Count - 1) As String
        ' With no matches, Count - 1 is -1, so an empty array is returned, never Nothing.
        objFileCollection.CopyTo(objFiles, 0)

        Return objFiles
    End Function

    Public Sub makeFileList(ByVal path As String)
        Dim files() As String = GetFilesMostDeep(path, "*.jpg")
        Dim k As Long = 0
        ' The list holds this folder's pictures alone, none of an earlier folder's.
        Erase filelist
        For Each itm As String In files
            ReDim Preserve filelist(CInt(k))
            filelist(CInt(k)) = itm
            k += 1
            My.Application.DoEvents()
        Next
    End Sub

End Module
