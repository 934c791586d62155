Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' Starts the SQL Server stand-in with its sample data and a real FTP server (pyftpdlib), both
''' on loopback ports, with the folders ShopriteInvoices/ and Invoices/ on the FTP server.
''' </summary>
Public Class Servers
    Implements IDisposable

    Public ReadOnly SqlPort As Integer = FreePort()
    Public ReadOnly FtpPort As Integer = FreePort()
    ''' <summary>
    ''' FtpRoot is a new empty temp folder that the FTP server serves as its root, so the tests
    ''' check uploads by reading files straight from disk.
    ''' </summary>
    Public ReadOnly FtpRoot As String = NewFolder()
    Private ReadOnly FtpServer As Process

    Public Sub New()
        Dim dataFolder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")
        ' Main accepts clients in an endless loop, so it runs on a background thread that ends
        ' with the test process instead of blocking the fixture.
        Call New Thread(Sub() SqlServer.SqlServerStandIn.Main({SqlPort.ToString(), dataFolder})) With {.IsBackground = True}.Start()
        ' The tests later list the files in these two folders, so both are made before the FTP
        ' server starts.
        Directory.CreateDirectory(Path.Combine(FtpRoot, "ShopriteInvoices"))
        Directory.CreateDirectory(Path.Combine(FtpRoot, "Invoices"))
        ' -d roots the server at FtpRoot, -w allows uploads, and -u/-P give the one login that
        ' StartAgainstServers saves into the settings.
        FtpServer = Process.Start(New ProcessStartInfo("/usr/bin/python3", $"-m pyftpdlib -i 127.0.0.1 -p {FtpPort} -u export -P s3cret -d {FtpRoot} -w") With {.UseShellExecute = False})
        ' Neither server reports when it is ready, so the constructor blocks until each port
        ' accepts a connection; only then can the tests run.
        WaitForPort(SqlPort)
        WaitForPort(FtpPort)
    End Sub

    Public Shared Function FreePort() As Integer
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        ' Port 0 makes the listener bind any free port; assigning to the function name sets the
        ' result before Stop frees the port.
        FreePort = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
    End Function

    Public Shared Function NewFolder() As String
        ' GetRandomFileName gives a new name on each call, so every call yields its own empty
        ' folder; CreateDirectory returns a DirectoryInfo whose FullName is the absolute path.
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    End Function

    Private Shared Sub WaitForPort(port As Integer)
        ' At most 100 tries, 100 ms apart, so about ten seconds pass before the TimeoutException.
        For attempt = 1 To 100
            Try
                Using New TcpClient("127.0.0.1", port)
                End Using
                Return
            Catch ex As SocketException
                ' Only a refused connect, a SocketException, is retried; any other exception ends
                ' the wait at once.
                Thread.Sleep(100)
            End Try
        Next
        Throw New TimeoutException("Nothing listens on port " & port)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        FtpServer.Kill()
    End Sub

End Class

''' <summary>
''' With IClassFixture, xUnit makes one Servers for all tests in this class and disposes it after
''' them, so every test uploads into the same FTP root.
''' </summary>
Public Class ProcessJob
    Implements IClassFixture(Of Servers)

    Private ReadOnly Servers As Servers
    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own export folder; NewFolder
    ''' is Shared, so it works even though the Servers field is still unset here.
    ''' </summary>
    Private ReadOnly ExportFolder As String = Servers.NewFolder()

    Public Sub New(servers As Servers)
        Me.Servers = servers
    End Sub

    ''' <summary>Saves the settings that point the program at the servers, then starts it.</summary>
    Private Function StartAgainstServers(ftpPort As Integer) As Sage2GS1Xml.frmMain
        ' The settings are saved before StartProgram, which reloads them, so the form reads these
        ' values as a fresh start would.
        With Sage2GS1Xml.My.MySettings.Default
            ' The SQL setting puts a comma between host and port, the FTP setting a colon.
            .SQLServer = "127.0.0.1," & Servers.SqlPort
            .FTPServer = "127.0.0.1:" & ftpPort
            .FTPUsername = "export"
            .FTPPassword = "s3cret"
            .XMLPath = ExportFolder
            .Save()
        End With
        Return StartProgram()
    End Function

    Private Shared Sub Process(form As Sage2GS1Xml.frmMain, dateFrom As Date, dateTo As Date)
        form.dpDateFrom.Value = dateFrom
        form.dpDateTo.Value = dateTo
        form.cmdProcess.PerformClick()
    End Sub

    <Fact>
    Public Sub ExportsTheInvoicesInTheRangeToTheirCustomersFtpFolders()
        OnUiThread(Sub()
                       Dim form = StartAgainstServers(Servers.FtpPort)
                       Process(form, #6/20/2018#, #6/22/2018 11:00:00 PM#)
                       Dim log = form.txtLog.Text
                       form.Close()

                       Dim NL = Environment.NewLine
                       ' Each invoice line becomes one pipe-separated row, and the file ends with
                       ' a lone "|" after the last newline.
                       Dim expected = "INV1001|2018-06-20|PO7701|1|600123|FENNEL BULB|FB500|Fennel bulb 500g|Fresh|12|20|8.50|170.00|1|15|25.50|0|||0|SO9002|||" & NL &
                                      "INV1001|2018-06-20|PO7701|2|600124|FENNEL SEED|FS100|Fennel seed, 100g|Dried|24|5|12.00|60.00|1|15|9.00|0|P12|Winter promo|3.00|SO9002||Keep dry|" & NL & "|"
                       ' The upload is compared byte for byte, UTF-8 preamble included, so both
                       ' encoding and BOM are checked.
                       Assert.Equal(Text.Encoding.UTF8.GetPreamble().Concat(Text.Encoding.UTF8.GetBytes(expected)),
                                    File.ReadAllBytes(Path.Combine(Servers.FtpRoot, "ShopriteInvoices", "INV1001.csv")))
                       ' Directory.GetFiles gives no set order, so the names are sorted before
                       ' comparing.
                       Assert.Equal({"INV1001.csv", "INV1003.csv"}, Directory.GetFiles(Path.Combine(Servers.FtpRoot, "ShopriteInvoices")).Select(AddressOf Path.GetFileName).OrderBy(Function(name) name))
                       Assert.Equal({"INV1002.csv"}, Directory.GetFiles(Path.Combine(Servers.FtpRoot, "Invoices")).Select(AddressOf Path.GetFileName))
                       ' An empty export folder shows that each local file was deleted after its
                       ' upload.
                       Assert.Empty(Directory.GetFiles(ExportFolder, "*", SearchOption.AllDirectories))
                       Assert.Contains("Found 3 object/s", log)
                       Assert.Contains("Creating Files 3 of 3", log)
                       Assert.Contains("Upload Done...", log)
                       Assert.Contains("File deleted...", log)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ReplacesALeftoverFileAndSkipsOtherAccountLinks()
        OnUiThread(Sub()
                       Directory.CreateDirectory(Path.Combine(ExportFolder, "SHOPRITE"))
                       ' A file of the same name already waits in the export folder; the assertion
                       ' below shows the upload carries the new contents.
                       File.WriteAllText(Path.Combine(ExportFolder, "SHOPRITE", "INV1003.csv"), "Left by a failed upload" & Environment.NewLine)
                       Dim form = StartAgainstServers(Servers.FtpPort)
                       Process(form, #6/22/2018#, #6/23/2018#)
                       Dim log = form.txtLog.Text
                       form.Close()

                       Dim expected = "INV1003|2018-06-22|PO7702|1|600123|FENNEL BULB|FB500|Fennel bulb 500g|Fresh|12|3|8.50|25.50|1|15|3.83|0|||0|SO9004|||" & Environment.NewLine & "|"
                       Assert.Equal(Text.Encoding.UTF8.GetPreamble().Concat(Text.Encoding.UTF8.GetBytes(expected)),
                                    File.ReadAllBytes(Path.Combine(Servers.FtpRoot, "ShopriteInvoices", "INV1003.csv")))
                       Assert.Contains("Creating Files 2 of 2", log)
                       Assert.Empty(Directory.GetFiles(ExportFolder, "*", SearchOption.AllDirectories))
                   End Sub)
    End Sub

    <Fact>
    Public Sub ProcessClickedAgainWhileTheLinesAreFetchedIsRefused()
        OnUiThread(Sub()
                       Dim form = StartAgainstServers(Servers.FtpPort)
                       Dim shown As String = Nothing
                       ' The second click comes while the program waits for the first invoice's lines.
                       AddHandler form.txtLog.TextChanged, Sub()
                                                               ' TextChanged fires on every log append; shown
                                                               ' doubles as a once-only flag, set to "" before
                                                               ' posting so later appends post nothing more.
                                                               If shown Is Nothing AndAlso form.txtLog.Text.EndsWith("Creating Files 1 of 3") Then
                                                                   shown = ""
                                                                   ' BeginInvoke queues the second click to run after
                                                                   ' this handler returns, while the first run still
                                                                   ' waits for its lines query.
                                                                   form.BeginInvoke(Sub()
                                                                                        form.dpDateFrom.Value = #6/19/2018#
                                                                                        form.dpDateTo.Value = #6/19/2018#
                                                                                        ' The refusal is a modal message box, which
                                                                                        ' AcceptDialog's timer closes and whose text it
                                                                                        ' returns.
                                                                                        shown = AcceptDialog(AddressOf form.cmdProcess.PerformClick)
                                                                                    End Sub)
                                                               End If
                                                           End Sub
                       Process(form, #6/20/2018#, #6/22/2018 11:00:00 PM#)
                       Dim log = form.txtLog.Text
                       form.Close()

                       Assert.Equal("A SQL request is still open. please wait or restart the application.", shown)
                       Assert.Contains("Creating Files 3 of 3", log)
                       ' Its absence shows the second click started no query of its own.
                       Assert.DoesNotContain("Found 1 object/s", log)
                   End Sub)
    End Sub

    <Fact>
    Public Sub RefusesWithoutAFileLocationOrWithUploadOnly()
        OnUiThread(Sub()
                       Dim form = StartAgainstServers(Servers.FtpPort)
                       form.chkUploadOnly.Checked = True
                       ' With upload-only checked, the test expects the same text as for an open
                       ' query.
                       Assert.Equal("A SQL request is still open. please wait or restart the application.", AcceptDialog(AddressOf form.cmdProcess.PerformClick))
                       form.Close()

                       ' Clearing and saving XMLPath before the restart makes the new form load an
                       ' empty file location.
                       Sage2GS1Xml.My.MySettings.Default.XMLPath = ""
                       Sage2GS1Xml.My.MySettings.Default.Save()
                       form = StartProgram()
                       Assert.Equal("Please set a directory in settings where XML archives and conversion can be done first.", AcceptDialog(AddressOf form.cmdProcess.PerformClick))
                       Assert.DoesNotContain("PROCESS STARTED", form.txtLog.Text)
                       form.Close()
                   End Sub)
    End Sub

    <Fact>
    Public Sub ServersOutOfReachAreLoggedAndTheFileIsKept()
        OnUiThread(Sub()
                       ' Nothing listens on a freshly freed port, so the upload fails while SQL
                       ' still works and the exported file stays in the export folder.
                       Dim form = StartAgainstServers(Servers.FreePort())
                       Process(form, #6/20/2018#, #6/20/2018#)
                       Assert.Contains("Upload Failed...", form.txtLog.Text)
                       Assert.True(File.Exists(Path.Combine(ExportFolder, "SHOPRITE", "INV1001.csv")))
                       form.Close()

                       ' Now the SQL port is the unreachable one: SQLConnector logs the failure
                       ' and leaves an empty table, so the program finds 0 objects.
                       Sage2GS1Xml.My.MySettings.Default.SQLServer = "127.0.0.1," & Servers.FreePort()
                       Sage2GS1Xml.My.MySettings.Default.Save()
                       form = StartProgram()
                       Process(form, #6/20/2018#, #6/20/2018#)
                       Assert.Contains("SQL query failed...", form.txtLog.Text)
                       Assert.Contains("Found 0 object/s", form.txtLog.Text)
                       form.Close()
                   End Sub)
    End Sub

End Class
