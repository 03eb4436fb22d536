' Stand-in for two members of My.Computer.FileSystem. Under Mono, FileExists and DirectoryExists
' answer False for a path such as C:\FolderDaemon\pattern.txt even with MONO_IOMAP=all, while the
' file itself opens; these two ask the file's attributes instead. Every other member is the
' Microsoft.VisualBasic one.
Namespace My
    Partial Friend Class MyComputer
        Public Shadows ReadOnly Property FileSystem() As MonoFileSystem
            Get
                Return New MonoFileSystem()
            End Get
        End Property
    End Class
End Namespace

Friend Class MonoFileSystem
    Inherits Microsoft.VisualBasic.FileIO.FileSystem

    Public Shadows Shared Function FileExists(ByVal file As String) As Boolean
        Try
            Return (System.IO.File.GetAttributes(file) And System.IO.FileAttributes.Directory) = 0
        Catch
            Return False
        End Try
    End Function

    Public Shadows Shared Function DirectoryExists(ByVal directory As String) As Boolean
        Try
            Return (System.IO.File.GetAttributes(directory) And System.IO.FileAttributes.Directory) <> 0
        Catch
            Return False
        End Try
    End Function
End Class
