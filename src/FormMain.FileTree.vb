' Walks a directory tree recursively and appends one entry per file and subdirectory to the shared
' Folder array, using SourceFileCounts as the next free index. Within each directory, files are
' recorded first. Each subdirectory is then recorded and descended into at once, so the array ends
' up in depth-first pre-order. DoEvents after each entry lets the UI run, which is how SuspendFlag
' can become set and stop the walk early.
Option Strict Off
Option Explicit On

Imports vb = Microsoft.VisualBasic
Imports System.IO
Imports System.Xml.Serialization
Imports Microsoft.Win32
Imports FolderDaemon.CommonModule

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

#Region "変数定義"

    Private Sub GetFileTree(ByVal dName As String, ByVal Layer As Integer)

        Dim FileList As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
        Dim FileCnt As Integer
        Dim FileName As String
        Dim x As Integer
        Dim fi As System.IO.FileInfo
        Dim e As Exception
        Dim dList As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
        Dim dCnt As Integer

        If SuspendFlag Then
            Return
        End If

        ' A bare drive such as "D:" means the current directory on that drive, so a backslash is
        ' added to make it list the root.
        If Microsoft.VisualBasic.Strings.Right(dName, 1) = ":" Then
            dName = dName & "\"
        End If
        ' If the folder is missing or can't be read, it counts as holding no files and the walk
        ' carries on.
        Try
            'ディレクトリが見つかった時の処理
            FileList = My.Computer.FileSystem.GetFiles(dName)
            FileCnt = FileList.Count
        Catch e
            'エラーが発生した場合は、何もしない
            FileCnt = 0
        End Try

        If FileCnt > 0 Then
            'ファイルを見つけたときの処理
            For x = 0 To FileCnt - 1
                FileName = commonModule.GetFileName(FileList.Item(x))
                ' Precondition: Folder must already have a slot at index SourceFileCounts.
                Folder(SourceFileCounts).Name = FileName
                Folder(SourceFileCounts).Folder = commonModule.GetFolderName(FileList.Item(x))
                fi = My.Computer.FileSystem.GetFileInfo(FileList.Item(x))
                Folder(SourceFileCounts).Size = fi.Length
                Folder(SourceFileCounts).LastAccess = fi.LastAccessTime
                Folder(SourceFileCounts).Attribute = ""
                Folder(SourceFileCounts).LayerDepth = Layer
                DispForm.Label1.Text = FileName
                DispForm.Label2.Text = "バックアップ元情報収集  " & Format(SourceFileCounts, "")
                Application.DoEvents()

                SourceFileCounts = SourceFileCounts + 1
                ' Growing the array by one after each write keeps an empty slot at the end for the
                ' next entry. For example, after 3 entries the upper bound is 3.
                ReDim Preserve Folder(SourceFileCounts)
                If SuspendFlag Then
                    Return
                End If
            Next
        End If

        Try
            'ディレクトリが見つかった時の処理
            dList = My.Computer.FileSystem.GetDirectories(dName, FileIO.SearchOption.SearchTopLevelOnly, "*")
            dCnt = dList.Count
        Catch e
            'エラーが発生した場合は、何もしない
            dCnt = 0
        End Try

        If dCnt > 0 Then
            'ディレクトリを見つけたときの処理
            Layer = Layer + 1
            For x = 0 To dCnt - 1
                Folder(SourceFileCounts).Name = commonModule.GetFileName(dList.Item(x))
                Folder(SourceFileCounts).Folder = commonModule.GetFolderName(dList.Item(x))
                fi = My.Computer.FileSystem.GetFileInfo(dList.Item(x))
                ' A size of -1 marks the entry as a directory.
                Folder(SourceFileCounts).Size = -1
                Folder(SourceFileCounts).LastAccess = fi.LastAccessTime
                Folder(SourceFileCounts).Attribute = ""
                Folder(SourceFileCounts).LayerDepth = Layer
                DispForm.Label3.Text = Folder(SourceFileCounts).Folder & "\" & Folder(SourceFileCounts).Name
                Application.DoEvents()

                SourceFileCounts = SourceFileCounts + 1
                ReDim Preserve Folder(SourceFileCounts)
                If SuspendFlag Then
                    Return
                End If
                ' Recursing right after recording the subdirectory places its contents directly
                ' after its own entry.
                GetFileTree(dList.Item(x), Layer)
            Next
            Layer = Layer + 1
        End If
    End Sub

#End Region

End Class
