''' <summary>
''' Tests the update checks. read_update_page compares the page's program and database versions with
''' the running ones, and download_database fetches a database file over HTTP from a local server.
''' The server class below picks a free loopback port, starts python3's http.server over the stubs
''' folder, and waits until it accepts connections. Its process is killed on Dispose.
''' </summary>
Public Class UpdateTests
    <Fact>
    Public Sub NewerVersionAndDatabaseGiveFlagsMessagesAndButtons()
        Dim f = NewDataFolder()
        chk_PGnow = True
        chk_DBnow = True
        AC_updateAvailableProgram = False
        AC_updateAvailableDatabase = False
        ' ProductVersion may carry a + suffix, so only the part before it is compared.
        Dim current = Split(Application.ProductVersion, "+")(0)
        ' A page with the current version and database=1 is expected to set no flag, enable no
        ' button and write no message.
        f.read_update_page("program=" & current & vbCrLf & "database=1" & vbCrLf)
        Assert.False(AC_updateAvailableProgram Or AC_updateAvailableDatabase Or f.PictureBox_S2.Enabled Or f.PictureBox_S3.Enabled)
        Assert.False(File.Exists(BGW_tempfile))

        ' Appending .1 makes the program version newer, and database=2 is expected to count as
        ' newer too. Each update writes one numbered message.
        f.read_update_page("program=" & current & ".1" & vbCrLf & "database=2" & vbCrLf)
        Assert.True(AC_updateAvailableProgram And AC_updateAvailableDatabase)
        Assert.Equal({"1>A New PROGRAM Version " & current & ".1 Is Available.", "2>A New DATABASE Is Available To Download [2]"}, File.ReadAllLines(BGW_tempfile))
        Assert.True(f.PictureBox_S2.Enabled And f.PictureBox_S3.Enabled)
    End Sub

    <Fact>
    Public Sub DatabaseDownloadInstallsTheDatabaseOrReportsAMissingId()
        NewDataFolder()
        Dim shipped = File.ReadAllText(acdb_database)
        Using server = StartStandIn()
            ' The address has no scheme and points at the local server's port.
            AC_URL_UpdateDatabase = "127.0.0.1:" & server.Port & "/ac3dbcodes.htm"
            ' Tag holds the database id. Id 9 has no file on the server, so the download fails and
            ' the installed database stays unchanged.
            Dim download As New Form3 With {.Tag = "9"}
            download.download_database()
            Assert.Contains("Unable To Download Database 9", download.Label1.Text)
            Assert.Equal(shipped, File.ReadAllText(acdb_database))

            download.Tag = "2"
            download.download_database()
            Assert.Equal(File.ReadAllText(Path.Combine(StubsFolder, "ACDB2.cdb")), File.ReadAllText(acdb_database))
            Assert.True(File.Exists(UpdateDatabaseSaveLocation & "ACDB2.cdb"))
            ' The previous database is kept as the backup file.
            Assert.Equal(shipped, File.ReadAllText(acdb_database_bak))
        End Using
    End Sub
End Class

''' <summary>The vendor's server stand-in, stubs/ served by python3 -m http.server on 127.0.0.1.</summary>
Public Class StandInServer
    Implements IDisposable
    Public ReadOnly Port As Integer
    Private ReadOnly server As Process

    Public Sub New()
        ' Port 0 lets the system pick a free port. The probe is stopped so python3 can bind that
        ' port.
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Port = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        server = Process.Start(New ProcessStartInfo("python3", "-m http.server " & Port & " --bind 127.0.0.1 --directory """ & StubsFolder & """") With {.UseShellExecute = False, .RedirectStandardError = True})
        ' Polls every 200 ms until a connection succeeds. After 20 seconds the exception filter no
        ' longer matches, and the failure propagates.
        Dim until = Now.AddSeconds(20)
        Do
            Try
                Using c As New Net.Sockets.TcpClient("127.0.0.1", Port)
                End Using
                Exit Do
            Catch ex As Exception When Now < until
                Threading.Thread.Sleep(200)
            End Try
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Kill()
    End Sub
End Class
