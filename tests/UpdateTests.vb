Imports System.Diagnostics
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading
Imports App.Authentication
Imports App.Text

''' <summary>
''' The update from the FTP server over TLS, served here by pyftpdlib, and its installation step, which runs
''' through the shell object stand-in compiled into the program.
''' </summary>
Public Class UpdateTests

    ''' <summary>
    ''' The download test writes this path and the install step is expected to copy it, so both
    ''' tests share the same name.
    ''' </summary>
    Private ReadOnly _update As String = Path.Combine(Path.GetTempPath(), ProductName & StringTable.UpdateFileSuffix())

    Private Shared Function Constant(ByVal name As String) As String
        ' Reads a private static field of SoftwareUpdater, so the tests use the program's own
        ' folder, login and password rather than copies.
        Return CStr(GetType(SoftwareUpdater).GetField(name, BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing))
    End Function

    ''' <summary>
    ''' pyftpdlib's TLS handler, which refuses any command before TLS is set up on the control and
    ''' the data connection. Arguments: certificate, key, login, password, folder, port.
    ''' </summary>
    Private Const TlsServer As String = "import sys; from pyftpdlib import authorizers, handlers, servers; h = handlers.TLS_FTPHandler; " &
        "h.certfile, h.keyfile, h.tls_control_required, h.tls_data_required = sys.argv[1], sys.argv[2], True, True; " &
        "h.authorizer = authorizers.DummyAuthorizer(); h.authorizer.add_user(sys.argv[3], sys.argv[4], sys.argv[5]); " &
        "servers.FTPServer(('127.0.0.1', int(sys.argv[6])), h).serve_forever()"

    <Fact>
    Public Sub Download_FetchesTheUpdateOverTlsIntoTheTemporaryFolder()
        ' Only the path of this address is used: it lays out the local folder, and the host and
        ' port are replaced before downloading.
        Dim folder As New Uri(Constant("_strDossierFtp"))
        Dim root As String = Path.Combine(Path.GetTempPath(), "ftp-root")
        ' A folder path such as /a/b/ trims to a/b, so the file is served from root/a/b.
        Dim served As String = Path.Combine(root, folder.AbsolutePath.Trim("/"c))
        Directory.CreateDirectory(served)
        File.WriteAllText(Path.Combine(served, Path.GetFileName(_update)), "new build")
        ' Removing the old file means the read after the download can only see what this download
        ' wrote.
        If File.Exists(_update) Then File.Delete(_update)
        ' A certificate for 127.0.0.1, trusted in Mono's user store (tests/run.sh gives the run a store of its own).
        Dim certificate As String = Path.Combine(Path.GetTempPath(), "ftp.pem")
        Dim key As String = Path.Combine(Path.GetTempPath(), "ftp.key")
        Dim request As String = String.Format("req -x509 -newkey rsa:2048 -nodes -days 1 -subj /CN=127.0.0.1 -addext subjectAltName=IP:127.0.0.1 -keyout ""{0}"" -out ""{1}""", key, certificate)
        Process.Start(New ProcessStartInfo("openssl", request) With {.UseShellExecute = False, .RedirectStandardError = True}).WaitForExit()
        ' WaitForExit makes sure the certificate is in the store before any TLS connection is
        ' tried.
        Process.Start("cert-sync", String.Format("--quiet --user ""{0}""", certificate)).WaitForExit()

        ' The quoted values follow the sys.argv order of TlsServer: certificate, key, login,
        ' password, folder, then port 2121.
        Dim args As String = String.Format("-c ""{0}"" ""{1}"" ""{2}"" ""{3}"" ""{4}"" ""{5}"" 2121", TlsServer, certificate, key, Constant("_strIdentifiant"), Constant("_strPassword"), root)
        Using server As Process = Process.Start(New ProcessStartInfo("/usr/bin/python3", args) With {.UseShellExecute = False, .RedirectStandardError = True})
            Try
                ' Polls until the server accepts a connection, since starting python returns
                ' before it listens.
                Assert.True(WaitFor(Function() Listening(2121)))
                ' Keeps the scheme and path of the program's folder but points host and port at
                ' the local server, then appends the update's file name.
                Dim url As String = New UriBuilder(folder) With {.Host = "127.0.0.1", .Port = 2121}.Uri.AbsoluteUri & Path.GetFileName(_update)
                CallPrivate(New SoftwareUpdater(), "DowloadFileFTP", url, Constant("_strIdentifiant"), Constant("_strPassword"), _update)
                Assert.Equal("new build", File.ReadAllText(_update))
            Finally
                ' In Finally so the server and its folder never outlive a failed assertion.
                server.Kill()
                Directory.Delete(root, True)
            End Try
        End Using
    End Sub

    Private Shared Function Listening(ByVal port As Integer) As Boolean
        Try
            ' A connection that opens means the server is listening; a refused one throws
            ' SocketException and means not yet, while any other exception still propagates.
            Using client As New TcpClient("127.0.0.1", port)
                Return True
            End Using
        Catch ex As SocketException
            Return False
        End Try
    End Function

    <Fact>
    Public Sub InstallStep_WritesTheBatchFileAndHandsItsQuotedPathToTheShellObject()
        ' Built in the temporary folder from a StringTable prefix, the product name and a suffix.
        Dim batch As String = Path.Combine(Path.GetTempPath(), StringTable.BatchFilePrefix() & ProductName & StringTable.BatchFileSuffix())
        Dim output As New StringWriter()
        Dim previous As TextWriter = Console.Out
        Dim failure As Exception = Nothing
        ' The shell object's output is expected on Console.Out, so it is redirected into output
        ' for the last assertion.
        Console.SetOut(output)
        ' On a thread of its own: the step ends by quitting the application on the calling thread.
        Dim worker As New Thread(Sub()
                                     Try
                                         CallPrivate(New SoftwareUpdater(), "InstallMAJfromFTP", _update)
                                     Catch ex As Exception
                                         ' An exception on the worker would not reach the test, so
                                         ' it is kept and checked after Join.
                                         failure = ex
                                     End Try
                                 End Sub)
        worker.Start()
        worker.Join()
        ' Restored only after Join, so every line the step printed has been captured.
        Console.SetOut(previous)

        Assert.Null(failure)
        Assert.Contains(StringTable.CopyCommandStart() & _update & StringTable.CopyCommandTarget(), File.ReadAllText(batch))
        ' One printed line must equal the batch path between quotes; splitting on both LF and CR
        ' with empty entries removed keeps CRLF endings from adding blank lines.
        Assert.Contains(StringTable.Quote() & batch & StringTable.Quote(), output.ToString().Split({vbLf, vbCr}, StringSplitOptions.RemoveEmptyEntries))
    End Sub

End Class
