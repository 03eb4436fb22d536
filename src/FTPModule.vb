Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Collections.Generic
Imports System.Security.Cryptography

''' <summary>
''' FTP access for network patterns, and the encryption of the stored FTP passwords.
''' Addresses carry no scheme: "host", "host:port" or "host:port/folder/sub".
''' </summary>
Public Module FTPModule

    Private Function NewRequest(ByVal Address As String, ByVal Method As String) As FtpWebRequest
        Dim req As FtpWebRequest = CType(WebRequest.Create("ftp://" & Address), FtpWebRequest)
        req.Method = Method
        req.Credentials = New NetworkCredential(FTP_UserName, FTP_Password)
        req.KeepAlive = False
        Return req
    End Function

    ''' <summary>
    ''' The host's detailed listing (LIST) of the folder; on failure ErrMsg gets the reason and
    ''' the result is "".
    ''' </summary>
    Public Function HostFolderDownload(ByVal Address As String) As String
        Try
            Using res As WebResponse = NewRequest(Address, WebRequestMethods.Ftp.ListDirectoryDetails).GetResponse()
                Using reader As New StreamReader(res.GetResponseStream(), Encoding.Default)
                    Return reader.ReadToEnd()
                End Using
            End Using
        Catch ex As Exception
            ErrMsg = ex.Message
            Return ""
        End Try
    End Function

    ' Unix "ls -l": type and permissions, links, owner, group, size, month, day, time or year, name
    Private ReadOnly ListLine As New Regex("^([-dlbcps][^\s]*)\s+\d+\s+\S+\s+\S+\s+(\d+)\s+([A-Za-z]{3})\s+(\d{1,2})\s+(\d{1,2}:\d{2}|\d{4})\s(.+)$")

    ''' <summary>
    ''' One entry per listing line, "." and ".." left out; Size is -1 for a folder. With
    ''' FoldersOnly only the folders are kept.
    ''' </summary>
    Public Function SetNetFolderList(ByVal Address As String, ByVal Listing As String, ByVal FoldersOnly As Boolean, ByVal Layer As Integer) As FolderType()
        Dim list As New List(Of FolderType)
        For Each line As String In Listing.Split(New Char() {vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim m As Match = ListLine.Match(line)
            If Not m.Success Then Continue For
            Dim entry As FolderType
            entry.Name = m.Groups(6).Value.TrimStart(" "c)
            If entry.Name = "." Or entry.Name = ".." Then Continue For
            entry.Attribute = m.Groups(1).Value
            If entry.Attribute.StartsWith("d") Then
                entry.Size = -1
            ElseIf FoldersOnly Then
                Continue For
            Else
                entry.Size = CLng(m.Groups(2).Value)
            End If
            entry.LastAccess = ListDate(m.Groups(3).Value, m.Groups(4).Value, m.Groups(5).Value)
            entry.Folder = Address
            entry.LayerDepth = Layer
            list.Add(entry)
        Next
        Return list.ToArray()
    End Function

    ' A time instead of a year means the last twelve months.
    Private Function ListDate(ByVal Month As String, ByVal Day As String, ByVal TimeOrYear As String) As Date
        Dim culture As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        If TimeOrYear.Contains(":") Then
            Dim d As Date = Date.ParseExact(Month & " " & Day & " " & Date.Now.Year & " " & TimeOrYear, "MMM d yyyy H:mm", culture)
            If d > Date.Now.AddDays(1) Then d = d.AddYears(-1)
            Return d
        End If
        Return Date.ParseExact(Month & " " & Day & " " & TimeOrYear, "MMM d yyyy", culture)
    End Function

    ''' <summary>
    ''' Downloads the host's file into Dest, in ASCII mode for "text" and binary otherwise.
    ''' </summary>
    Public Sub HostFileDownload(ByVal Src As String, ByVal Dest As String, ByVal Mode As String)
        Dim req As FtpWebRequest = NewRequest(Src, WebRequestMethods.Ftp.DownloadFile)
        req.UseBinary = (Mode <> "text")
        Using res As WebResponse = req.GetResponse()
            Using input As Stream = res.GetResponseStream(), output As New FileStream(Dest, FileMode.Create)
                input.CopyTo(output)
            End Using
        End Using
    End Sub

    ''' <summary>The file's modification time on the host (MDTM), as date text.</summary>
    Public Function GetTimeStump(ByVal Src As String) As String
        Using res As FtpWebResponse = CType(NewRequest(Src, WebRequestMethods.Ftp.GetDateTimestamp).GetResponse(), FtpWebResponse)
            Return res.LastModified.ToString()
        End Using
    End Function

    Private Function NewCipher(ByVal Key As String) As Aes
        Dim cipher As Aes = Aes.Create()
        Using sha As SHA256 = SHA256.Create()
            cipher.Key = sha.ComputeHash(Encoding.UTF8.GetBytes(Key))
        End Using
        Return cipher
    End Function

    ''' <summary>AES with a key made from Key; Base64 of the IV and the cipher text.</summary>
    Public Function EncryptString(ByVal Plain As String, ByVal Key As String) As String
        Using cipher As Aes = NewCipher(Key)
            cipher.GenerateIV()
            Dim data() As Byte = Encoding.UTF8.GetBytes(Plain)
            Dim crypted() As Byte = cipher.CreateEncryptor().TransformFinalBlock(data, 0, data.Length)
            Dim result(cipher.IV.Length + crypted.Length - 1) As Byte
            cipher.IV.CopyTo(result, 0)
            crypted.CopyTo(result, cipher.IV.Length)
            Return Convert.ToBase64String(result)
        End Using
    End Function

    ''' <summary>The first Count characters of the text that EncryptString encrypted.</summary>
    Public Function DecryptString(ByVal Crypted As String, ByVal Key As String, ByVal Count As Integer) As String
        Dim data() As Byte = Convert.FromBase64String(Crypted)
        Using cipher As Aes = NewCipher(Key)
            Dim iv(15) As Byte
            Array.Copy(data, iv, 16)
            cipher.IV = iv
            Dim plain As String = Encoding.UTF8.GetString(cipher.CreateDecryptor().TransformFinalBlock(data, 16, data.Length - 16))
            Return Strings.Left(plain, Count)
        End Using
    End Function

End Module
