Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Debian's pyftpdlib on 127.0.0.1 with a free port, a user, a password and a folder tree:
''' pub/a.txt and pub/sub/c.log (text), pub/b.bin (binary).
''' </summary>
Public Class FtpServer
    Implements IDisposable

    Public Const User As String = "backup"
    Public Const Password As String = "secret"
    ''' <summary>
    ''' A new GUID per instance gives each server its own folder under the temp path.
    ''' </summary>
    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "fdftp-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Address As String
    Private ReadOnly Server As Process

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Root, "pub", "sub"))
        File.WriteAllText(Path.Combine(Root, "pub", "a.txt"), "line1" & vbLf & "line2" & vbLf)
        ' b.bin holds each byte value 0 to 255 exactly once, in order.
        File.WriteAllBytes(Path.Combine(Root, "pub", "b.bin"), Enumerable.Range(0, 256).Select(Function(i) CByte(i)).ToArray())
        File.WriteAllText(Path.Combine(Root, "pub", "sub", "c.log"), "log" & vbLf)
        ' Binding to port 0 lets the OS choose a free port; the listener is then stopped so
        ' pyftpdlib can bind that same port.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Address = "127.0.0.1:" & port
        Server = Process.Start(New ProcessStartInfo("/usr/bin/python3", "-m pyftpdlib -i 127.0.0.1 -p " & port & " -u " & User & " -P " & Password & " -d " & Root) With {.UseShellExecute = False, .RedirectStandardError = True})
        ' Stderr is read asynchronously and discarded, so the server's output is drained from the
        ' pipe.
        AddHandler Server.ErrorDataReceived, Sub(s, e) Return
        Server.BeginErrorReadLine()
        ' Tries a TCP connect up to 100 times, 100 ms apart (about 10 seconds), and returns on the
        ' first success; if no attempt succeeds, the constructor still returns normally.
        For i As Integer = 1 To 100
            Try
                Using c As New TcpClient("127.0.0.1", port)
                    Return
                End Using
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    ''' <summary>The ini section that registers this host, its password encrypted as the program does.</summary>
    Public Function HostIni(Optional ByVal pw As String = Password) As String
        ' FTP_WordCounts(0) holds the plain password's length, for example 6 for "secret", while
        ' FTP_Password(0) holds it encrypted with myPassWord.
        Return "[Network]" & vbLf & "FTPcounts=1" & vbLf & "FTP_RootAddress(0)=" & Address & vbLf & "FTP_UserName(0)=" & User & vbLf &
               "FTP_Password(0)=" & FTPModule.EncryptString(pw, myPassWord) & vbLf & "FTP_WordCounts(0)=" & pw.Length & vbLf
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' WaitForExit after Kill makes sure the process has ended before Dispose returns.
        Server.Kill()
        Server.WaitForExit()
    End Sub

End Class
