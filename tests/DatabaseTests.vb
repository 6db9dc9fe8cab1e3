''' <summary>
''' Checks the program's database layer by reading data.db straight from SQLite through Query. It
''' covers three things. VerifyDatabase must build the six tables with their columns and seed the
''' type and connection lookups only once. The site dialog must save, reload and edit a site. A call
''' event repeated with the same log number, event and day must be refused. Each test starts from
''' the empty folder and fresh connection object that ProgramTest sets up, so VerifyDatabase runs
''' first to create the database.
''' </summary>
Public Class DatabaseTests
    Inherits ProgramTest

    <Fact>
    Public Sub VerifyDatabaseMakesEveryTableWithItsLookupRowsOnce()
        ' Starting with no connection object, VerifyDatabase is still expected to succeed and
        ' create data.db in the test folder; gsDatabasePath names it with a backslash, which the
        ' connection's Data Source handling turns into /.
        db = Nothing
        Assert.True(VerifyDatabase())
        Assert.True(IO.File.Exists(Folder & "/data.db"))
        Dim expected As New Dictionary(Of String, String) From {
            {"tblSites", "ID|SiteName|IpAddress"},
            {"tblCDR_IN", "ID|tblSites_ID|Type|Log_Number|Event|ExtensionNumber|Date_In|Time_In|Call_Duration|Connection_Code|Phone_Number|Caller_ID|Line"},
            {"tblTypes", "ID|Identifier|Description"},
            {"tblConnections", "ID|Identifier|Description"},
            {"tblCalls", "ID|Log_Number|Date_In|Phone_Number|Caller_ID"},
            {"tblCall_Detail", "ID|tblTypes_ID|tblConnections_ID|tblCalls_ID|Event|Date_Time|Duration|Line"}}
        For Each table In expected
            Assert.Equal(table.Value, String.Join("|", Query("PRAGMA table_info(" & table.Key & ")").Select(Function(r) r.Split("|"c)(1))))
        Next
        ' A second run on the existing database must also succeed, and the six-row lookups below
        ' show its seed rows were not added again.
        Assert.True(VerifyDatabase())
        Assert.Equal({"I|Inbound", "O|Outbound", "A|Abandoned", "T|Transfer", "B|Bridged", "X|Blocked"}, Query("SELECT Identifier, Description FROM tblTypes ORDER BY ID"))
        Assert.Equal({"E|Extension", "A|Auto Attendant", "R|Ringing", "Q|Queued", "M|Voicemail", "C|Forwarded Out"}, Query("SELECT Identifier, Description FROM tblConnections ORDER BY ID"))
    End Sub

    <Fact>
    Public Sub SiteIsSavedThenEditedAndListed()
        VerifyDatabase()
        Using dialog As New frmSite
            WhenShown(Of frmSite)(Sub(f)
                                      f.txtSiteName.Text = "Head Office"
                                      f.txtIpAddress.Text = "10.1.1.1"
                                      f.cmdSave.PerformClick()
                                  End Sub)
            Assert.True(dialog.LoadTheForm(0, Nothing))
        End Using
        Dim combo As New ComboBox
        Assert.True(PopulateComboBox(combo, db, "tblSites", "id", "SiteName"))
        ' The combo item's Value holds the row id as text, as the later comparison with
        ' lID.ToString shows, so it is converted back to Long to reopen the site.
        Dim lID As Long = CLng(combo.Items(0).Value)
        Assert.True(lID > 0)

        Dim sShownName As String = ""
        Using dialog As New frmSite
            WhenShown(Of frmSite)(Sub(f)
                                      ' Captured before the answer overwrites it, to prove the
                                      ' dialog opened with the stored name.
                                      sShownName = f.txtSiteName.Text
                                      f.txtSiteName.Text = "Branch"
                                      f.txtIpAddress.Text = "127.0.0.1"
                                      f.cmdSave.PerformClick()
                                  End Sub)
            Assert.True(dialog.LoadTheForm(lID, Nothing))
        End Using
        Assert.Equal("Head Office", sShownName)

        Dim site As New Site_Structure With {.ID = lID}
        Assert.True(LoadSite(site))
        Assert.Equal("Branch", site.SiteName)
        Assert.Equal("127.0.0.1", site.IpAddress)
        Assert.True(PopulateComboBox(combo, db, "tblSites", "id", "SiteName"))
        Assert.Equal({"Branch"}, combo.Items.Cast(Of Object).Select(Function(i) i.ToString))
        Assert.Equal(lID.ToString, combo.Items(0).Value)

        ' A site that can't be read is not offered for editing, so a save can't blank it.
        db = Nothing
        Using dialog As New frmSite
            Dim pending = WhenShown(Of frmSite)(Sub(f)
                                                    ConnectToDatabase(db)
                                                    f.cmdSave.PerformClick()
                                                End Sub)
            Assert.False(dialog.LoadTheForm(lID, Nothing))
            ' If no dialog shows, the timer would keep ticking and could answer a frmSite in a
            ' later test, so it is disposed here.
            pending.Dispose()
        End Using
        Assert.Equal({"Branch|127.0.0.1"}, Query("SELECT SiteName, IpAddress FROM tblSites"))
    End Sub

    <Fact>
    Public Sub SameCallRecordIsRefusedTwice()
        VerifyDatabase()
        Dim lSite As Long = NewSite("Head Office", "127.0.0.1")
        Assert.True(NewCall(lSite, "I", "100", "1", Today, "E151"))
        ' Same site, type, log number, event and day as the first call, so it is expected to be
        ' refused even though its connection differs.
        Assert.False(NewCall(lSite, "I", "100", "1", Today, "E152"))
        Assert.True(NewCall(lSite, "I", "100", "2", Today, "E152"))
        Assert.True(NewCall(lSite, "I", "100", "1", Today.AddDays(-1), "E151"))
        ' Only the refused duplicate is missing from the four inserts.
        Assert.Equal({"3"}, Query("SELECT COUNT(*) FROM tblCDR_IN"))
    End Sub
End Class
