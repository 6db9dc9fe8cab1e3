Public Class DownloadTests
    Inherits ProgramTest

    Private ReadOnly PhoneSystem As Process
    Private ReadOnly Download As New frmDownloadCDR

    ''' <summary>
    ''' A site at 127.0.0.1, where the phone system's stand-in serves a call log of four calls.
    ''' </summary>
    Public Sub New()
        Dim sLog As String = Folder & "/cdr_log.txt"
        ' The log opens with a title, a blank line, a header and a dashes line before the
        ' tab-separated calls; log 200 has two events three days ago, log 201 one yesterday and
        ' log 202 one today.
        IO.File.WriteAllText(sLog, "Call Detail Records" & vbLf & vbLf & "Type" & vbTab & "Log" & vbLf & "----" & vbLf &
            LogLine("I", "200", "1", Today.AddDays(-3), "09:05", "E151", "ALICE") &
            LogLine("I", "200", "2", Today.AddDays(-3), "09:06", "E152", "ALICE") &
            LogLine("O", "201", "1", Today.AddDays(-1), "14:30", "E124", "BOB") &
            LogLine("A", "202", "1", Today, "08:00", "Q300", "CAROL"))
        Dim sServer As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PhoneSystem.exe")
        ' Both paths are quoted so a folder with spaces still reaches the server as one argument.
        PhoneSystem = Process.Start(New ProcessStartInfo("mono", """" & sServer & """ """ & sLog & """") With {.UseShellExecute = False})
        ' Polls up to 100 times, 100 ms apart (about ten seconds), because the server process
        ' needs time to start listening; the first successful connect ends the wait, and if none
        ' succeeds the constructor carries on anyway.
        For i As Integer = 1 To 100
            Try
                Using client As New Net.Sockets.TcpClient("127.0.0.1", 8484)
                End Using
                Exit For
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        VerifyDatabase()
        SelectedSite.ID = NewSite("Head Office", "127.0.0.1")
        LoadSite(SelectedSite)
        Download.Show()
    End Sub

    Private Shared Function LogLine(ByVal sType As String, ByVal sLog As String, ByVal sEvent As String, ByVal dDay As Date, ByVal sTime As String, ByVal sConnection As String, ByVal sName As String) As String
        ' The slashes are escaped so the culture's date separator cannot replace them; duration,
        ' phone number and line are the same for every call.
        Return String.Join(vbTab, {sType, sLog, sEvent, dDay.ToString("MM\/dd\/yyyy"), sTime, "00:01:10", sConnection, "5145550100", sName, "1"}) & vbLf
    End Function

    Public Overrides Sub Dispose()
        ' The server reads the log on every request and holds port 8484, so it must exit before
        ' the folder is deleted and before the next test's server starts on the same port.
        PhoneSystem.Kill()
        PhoneSystem.WaitForExit()
        MyBase.Dispose()
    End Sub

    <Fact>
    Public Sub RefreshFillsTheListFromThePhoneSystem()
        Assert.Equal("127.0.0.1", Download.txtAddress.Text)
        ' The expected rows show the date rewritten as yyyy-MM-dd with seconds added to the time,
        ' and once rows are listed the count reads 4 and Save is enabled.
        Click(Download, "cmdRefresh_Click")
        Dim rows = Download.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))).ToArray()
        Assert.Equal({
            "I|200|1|" & Format(Today.AddDays(-3), "yyyy-MM-dd") & " 09:05:00|00:01:10|E151|5145550100|ALICE|1",
            "I|200|2|" & Format(Today.AddDays(-3), "yyyy-MM-dd") & " 09:06:00|00:01:10|E152|5145550100|ALICE|1",
            "O|201|1|" & Format(Today.AddDays(-1), "yyyy-MM-dd") & " 14:30:00|00:01:10|E124|5145550100|BOB|1",
            "A|202|1|" & Format(Today, "yyyy-MM-dd") & " 08:00:00|00:01:10|Q300|5145550100|CAROL|1"}, rows)
        Assert.Equal("4", Download.lblListCount.Text)
        Assert.True(Download.cmdSave.Enabled)
    End Sub

    <Fact>
    Public Sub SaveImportsFromTheOfferedDayOnAndOnlyOnce()
        Dim offered As New List(Of Date)
        Click(Download, "cmdRefresh_Click")
        ' With import-all off and one default day, the picker is expected to offer yesterday, so
        ' only logs 201 and 202 are stored, each connection split into its code letter and
        ' extension.
        gbImportAllDaysByDefault = False
        giNumberOfDaysToImportByDefault = 1
        WhenShown(Of frmDatePicker)(Sub(f)
                                        offered.Add(f.MonthCalendar1.SelectionStart)
                                        f.cmdSelect.PerformClick()
                                    End Sub)
        Click(Download, "cmdSave_Click")
        Assert.Equal({"201|1|" & Format(Today.AddDays(-1), "yyyy-MM-dd") & "|14:30|E|124", "202|1|" & Format(Today, "yyyy-MM-dd") & "|08:00|Q|300"},
                     Query("SELECT Log_Number, Event, Date_In, Time_In, Connection_Code, ExtensionNumber FROM tblCDR_IN ORDER BY ID"))

        gbImportAllDaysByDefault = True
        ' With import-all on, cancelling the picker must store nothing more.
        WhenShown(Of frmDatePicker)(Sub(f) f.cmdCancel.PerformClick())
        Click(Download, "cmdSave_Click")
        Assert.Equal({"2"}, Query("SELECT COUNT(*) FROM tblCDR_IN"))
        ' Two more saves each accept the offered day: both offer three days ago, the first adds
        ' log 200's two events and the second adds nothing, since the count stays at 4.
        For i As Integer = 1 To 2
            WhenShown(Of frmDatePicker)(Sub(f)
                                            offered.Add(f.MonthCalendar1.SelectionStart)
                                            f.cmdSelect.PerformClick()
                                        End Sub)
            Click(Download, "cmdSave_Click")
        Next
        Assert.Equal({Today.AddDays(-1), Today.AddDays(-3), Today.AddDays(-3)}, offered)
        Assert.Equal({"I|200|1|" & SelectedSite.ID & "|00:01:10|5145550100|ALICE|1", "I|200|2|" & SelectedSite.ID & "|00:01:10|5145550100|ALICE|1"},
                     Query("SELECT Type, Log_Number, Event, tblSites_ID, Call_Duration, Phone_Number, Caller_ID, Line FROM tblCDR_IN WHERE Log_Number = '200' ORDER BY Event"))
        Assert.Equal({"4"}, Query("SELECT COUNT(*) FROM tblCDR_IN"))
    End Sub

    <Fact>
    Public Sub SaveGoesOnPastARowWithNoConnection()
        ' Four header lines, then a call whose connection field is empty, followed by a normal
        ' call.
        IO.File.WriteAllText(Folder & "/cdr_log.txt", "1" & vbLf & "2" & vbLf & "3" & vbLf & "4" & vbLf &
            LogLine("A", "300", "1", Today, "10:00", "", "DAN") & LogLine("I", "301", "1", Today, "10:05", "E151", "EVE"))
        Click(Download, "cmdRefresh_Click")
        gbImportAllDaysByDefault = True
        WhenShown(Of frmDatePicker)(Sub(f) f.cmdSelect.PerformClick())
        Click(Download, "cmdSave_Click")
        Assert.True(Download.ListView1.Visible)
        ' The empty connection is stored with blank code and extension, and the save goes on to
        ' the next call while the list stays shown.
        Assert.Equal({"300||", "301|E|151"}, Query("SELECT Log_Number, Connection_Code, ExtensionNumber FROM tblCDR_IN ORDER BY ID"))
    End Sub

    <Fact>
    Public Sub UpdateDownloadsTheInstallerOrCannotReachIt()
        Using main As New frmCallReport
            main.Show()
            Dim sTarget As String = Folder & "\FortiCallReport_Install.exe"
            ' The server's call log serves as the file to fetch; the constructor is expected to
            ' finish the download before returning, leaving an exact copy at the target and the
            ' status "Download Done.".
            Dim downloader As New Downloader_class("http://127.0.0.1:8484/download_cdr/cdr_log", sTarget, main.ProgressBar1, main.lblStatus, True, False, False)
            Assert.Equal(IO.File.ReadAllText(Folder & "/cdr_log.txt"), IO.File.ReadAllText(sTarget))
            Assert.Equal("Download Done.", main.lblStatus.Text)

            ' Nothing is expected to listen on loopback port 1, so the status should be "Cannot
            ' Reach URL." with no file left behind.
            downloader = New Downloader_class("http://127.0.0.1:1/FortiCallReport_Install.exe", sTarget, main.ProgressBar1, main.lblStatus, True, False, False)
            Assert.Equal("Cannot Reach URL.", main.lblStatus.Text)
            Assert.False(IO.File.Exists(sTarget))

            ' A reachable URL but a target in a folder that does not exist expects "Download
            ' Failed." instead.
            downloader = New Downloader_class("http://127.0.0.1:8484/download_cdr/cdr_log", Folder & "\missing\FortiCallReport_Install.exe", main.ProgressBar1, main.lblStatus, True, False, False)
            Assert.Equal("Download Failed.", main.lblStatus.Text)
        End Using
    End Sub
End Class
