Imports System.Text

''' <summary>
''' The types, variables and helpers that the forms share.
''' </summary>
Public Module CommonModule

    ''' <summary>
    ''' One backup job. DoLower writes the first eleven fields in this order as one comma-separated
    ''' line of the pattern file, and ExecPattern reads SourceFolder, TargetFolder and PatternName
    ''' from it.
    ''' </summary>
    Public Structure PatternDataType
        Public PatternName As String
        ' "local" or "net"
        Public Type As String
        Public SourceFolder As String
        Public TargetFolder As String
        Public DayOfWeek As Integer
        ' -1 when the pattern has no automatic run
        Public Hour As Integer
        Public Minute As Integer
        Public DoneFlag As Boolean
        Public RootAddress As String
        Public UserName As String
        Public LogOutut As Boolean
    End Structure

    ''' <summary>
    ''' One scanned entry. GetFileTree and SetNetFolderList fill it. LayerDepth counts folder levels
    ''' below the scan root, and Folder holds the parent path without a trailing separator.
    ''' </summary>
    Public Structure FolderType
        Public Name As String
        Public Folder As String
        ' -1 for a folder
        Public Size As Long
        Public LastAccess As Date
        Public Attribute As String
        Public LayerDepth As Integer
    End Structure

    Public Structure FTPaddress
        Public RootAddress As String
        Public UserName As String
        Public PassWord As String
        Public CryptedPW As String
        Public WordCount As Integer
    End Structure

    '----< 曜日ビット >----
    Public Const Sunday As Integer = 1
    Public Const Monday As Integer = 2
    Public Const Tuesday As Integer = 4
    Public Const Wednesday As Integer = 8
    Public Const Thursday As Integer = 16
    Public Const Friday As Integer = 32
    Public Const Saturday As Integer = 64

    ' パスワード暗号化キー
    Public Const myPassWord As String = "FolderDaemon"

    '----< パターン >----
    Public PatternData() As PatternDataType
    Public PatternDefine As PatternDataType
    ''' <summary>
    ''' BackupNo is the number of jobs in use in PatternData. DoLower only touches indexes 0 to
    ''' BackupNo - 1.
    ''' </summary>
    Public BackupNo As Integer
    ''' <summary>
    ''' SelNo is the selected job's index. DoLower ignores negative values.
    ''' </summary>
    Public SelNo As Integer

    '----< 実行 >----
    Public Folder() As FolderType
    Public NetFolders() As FolderType
    Public NetFolderCount As Integer
    ''' <summary>
    ''' SourceFileCounts is the number of filled records in Folder. GetFileTree keeps the array one
    ''' element longer, so the slot at this index is the spare one.
    ''' </summary>
    Public SourceFileCounts As Integer
    ''' <summary>
    ''' CurrentCounts counts the entries ExecPattern has finished. The progress bar shows its share
    ''' of SourceFileCounts.
    ''' </summary>
    Public CurrentCounts As Integer
    Public ProgVal As Integer
    Public FolderNo As Integer
    Public UpDateNo As Integer
    Public SkipNo As Integer
    Public CopyNo As Integer
    Public IgnoreNo As Integer
    ''' <summary>
    ''' Filled only with DebugOut. It must then hold at least IgnoreNo + 1 elements, because each
    ''' write fills slot IgnoreNo before the array grows.
    ''' </summary>
    Public IgnoredFile() As String
    Public RetryCount As Integer
    ''' <summary>
    ''' The stop button sets this flag. ExecPattern clears it at the start of a run, and GetFileTree
    ''' and the copy loop stop when they see it.
    ''' </summary>
    Public SuspendFlag As Boolean
    Public StartTime As String
    Public ErrMsg As String
    Public HostResponce As String
    Public Action As String

    '----< ログ >----
    Public LogLines As Integer
    ''' <summary>
    ''' LogLines is the next free index in LogText. Each writer grows the array to that index before
    ''' storing a line.
    ''' </summary>
    Public LogText() As String
    Public LogTimer As Boolean
    Public LogDisplayTimer As Integer

    '----< FTP >----
    Public FTP_Info() As FTPaddress
    Public FTPcounts As Integer
    Public FTP_RootAddress As String
    Public FTP_UserName As String
    ''' <summary>
    ''' NewRequest builds the credentials of every FTP request from FTP_UserName and this value, so
    ''' it must hold the plain password first.
    ''' </summary>
    Public FTP_Password As String
    Public FTP_CryptedPW As String
    Public FTP_Address As String
    Public Decryption As Boolean

    '----< ヴァージョン >----
    Public Version As String
    Public MajorVersion As String
    Public MinorVersion As String
    Public EditionNo As String
    Public RevisionNo As String

    '----< ファイル >----
    Public IniFileName As String
    Public PatternFileName As String
    Public LogFileName As String
    Public IgnoredFileName As String
    Public ErrorLogFileName As String
    Public LastLogFileName As String
    Public AutoBackupFileName As String
    Public Extension() As String

    '----< オプション >----
    Public NoDispForm As Boolean
    Public LogAppendFlag As Boolean
    Public SkipErrorFlag As Boolean
    Public DebugOut As Boolean
    Public LogAll As Boolean
    Public NoLogsFlag As Boolean
    Public StartMode As Boolean

    '----< パターン一覧の表示 >----
    Public LineHeight As Integer
    Public DispLines As Integer
    Public DispTop As Integer
    Public myFont As New Font("MS UI Gothic", 11.25!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))

    ''' <summary>最初の c より前。c がなければ全体。</summary>
    Public Function GetBefore(ByVal s As String, ByVal c As String) As String
        Dim p As Integer = s.IndexOf(c)
        If p < 0 Then Return s
        Return s.Substring(0, p)
    End Function

    ''' <summary>最初の c より後。c がなければ ""。</summary>
    Public Function GetFollow(ByVal s As String, ByVal c As String) As String
        ' Only one character after the match is skipped. Example: GetFollow("C:\Data\Sub", "\")
        ' gives "Data\Sub", which ExecPattern uses to test the first name below the drive.
        Dim p As Integer = s.IndexOf(c)
        If p < 0 Then Return ""
        Return s.Substring(p + 1)
    End Function

    ''' <summary>最後の c より後。c がなければ全体。</summary>
    Public Function GetFollowLast(ByVal s As String, ByVal c As String) As String
        ' A missing c gives LastIndexOf -1, and -1 + 1 = 0 returns the whole string. Example:
        ' "a\b\c" with "\" gives "c".
        Return s.Substring(s.LastIndexOf(c) + 1)
    End Function

    ''' <summary>最後の c より前。c がなければ全体。</summary>
    Public Function GetBeforeLast(ByVal s As String, ByVal c As String) As String
        Dim p As Integer = s.LastIndexOf(c)
        If p < 0 Then Return s
        Return s.Substring(0, p)
    End Function

    Public Function GetFileExt(ByVal name As String) As String
        ' Only the part after the last dot counts. "a.tar.gz" gives "gz", and "README" gives "".
        Dim p As Integer = name.LastIndexOf("."c)
        If p < 0 Then Return ""
        Return name.Substring(p + 1)
    End Function

    ''' <summary>末尾の c を取り除く ("C:\" → "C:")。</summary>
    Public Function TrimLast(ByVal s As String, ByVal c As String) As String
        ' At most one trailing c is removed, so "C:\\" becomes "C:\".
        If s.EndsWith(c) Then Return s.Substring(0, s.Length - c.Length)
        Return s
    End Function

    ''' <summary>
    ''' AllSpace が False ならカンマ区切りの各項目の前後の空白だけを取り、項目の中の空白は残す。
    ''' True なら空白をすべて取る。
    ''' </summary>
    Public Function DelSpace(ByVal line As String, ByVal AllSpace As Boolean) As String
        If AllSpace Then Return line.Replace(" ", "").Replace(vbTab, "")
        ' Split keeps empty fields, so the comma count stays the same. Example: " a , b c ,x"
        ' becomes "a,b c,x".
        Dim fields() As String = line.Split(","c)
        For i As Integer = 0 To fields.Length - 1
            fields(i) = fields(i).Trim(" "c, CChar(vbTab))
        Next
        Return String.Join(",", fields)
    End Function

    Public Function DelCRLF(ByVal s As String) As String
        ' Every CR and LF is removed, inside the text as well as at its end.
        Return s.Replace(vbCr, "").Replace(vbLf, "")
    End Function

    ''' <summary>パスの最後の部分。区切りは "\" と "/" のどちらでもよい。</summary>
    Public Function GetFileName(ByVal path As String) As String
        ' With no separator the whole path is returned, and a trailing separator gives "".
        Return path.Substring(path.LastIndexOfAny(New Char() {"\"c, "/"c}) + 1)
    End Function

    ''' <summary>パスの最後の部分より前。</summary>
    Public Function GetFolderName(ByVal path As String) As String
        ' "C:\Data" gives "C:" with no backslash. GetFileTree therefore adds "\" to a bare drive
        ' before listing it.
        Dim p As Integer = path.LastIndexOfAny(New Char() {"\"c, "/"c})
        If p < 0 Then Return ""
        Return path.Substring(0, p)
    End Function

End Module
