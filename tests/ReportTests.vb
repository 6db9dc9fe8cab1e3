''' <summary>
''' Drives the main report window over call events of two sites. It sets the window's date labels
''' and site list as its Load would, then reads the call list back one column at a time through
''' Column. Events go in through NewCall, the same insert the import uses. The range runs from two
''' days ago to today, which leaves out the five-day-old event and every event of the second site
''' until that site is chosen. Tests cover site switching, counts and colour shading, date picking,
''' the two filters, unknown codes and clipboard copying.
''' </summary>
Public Class ReportTests
    Inherits ProgramTest

    Private ReadOnly Main As New frmCallReport
    Private ReadOnly SiteA As Long
    Private ReadOnly SiteB As Long

    ''' <summary>
    ''' Two sites with call records of several days, and the main window open behind its trial check
    ''' with the sites listed and a range from two days ago to today, as its Load would set them.
    ''' </summary>
    Public Sub New()
        Main.Show()
        VerifyDatabase()
        SiteA = NewSite("Head Office", "127.0.0.1")
        SiteB = NewSite("Branch", "127.0.0.2")
        ' Five days ago lies before the range, so log 9 never shows; logs 10 and 12 have two
        ' events each, and log 13's extension 124 is what the extension filter later matches.
        NewCall(SiteA, "I", "9", "1", Today.AddDays(-5), "E151")
        NewCall(SiteA, "I", "10", "2", Today.AddDays(-2), "E152")
        NewCall(SiteA, "I", "10", "1", Today.AddDays(-2), "E151")
        NewCall(SiteA, "O", "11", "1", Today.AddDays(-1), "E151")
        NewCall(SiteA, "I", "12", "1", Today.AddDays(-1), "Q200")
        NewCall(SiteA, "A", "12", "2", Today.AddDays(-1), "M200")
        NewCall(SiteA, "I", "13", "1", Today, "E124")
        ' This single event is in range but belongs to the second site, so it shows only when that
        ' site is chosen.
        NewCall(SiteB, "I", "50", "1", Today.AddDays(-1), "E151")
        Main.lblFrom.Text = Format(Today.AddDays(-2), "yyyy-MM-dd")
        Main.lblTo.Text = Format(Today, "yyyy-MM-dd")
        PopulateComboBox(Main.cboSite, db, "tblSites", "id", "SiteName")
        ' Choosing index 0 loads the first site and lists its calls, so every test starts with the
        ' list already filled.
        Main.cboSite.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Column 1 holds the type description, 2 the log number, 3 the event, 4 the date, 9 the
    ''' connection description and 10 the extension, as the tests read them.
    ''' </summary>
    Private Function Column(ByVal iColumn As Integer) As String()
        Return Main.lstCalls.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(iColumn).Text).ToArray()
    End Function

    <Fact>
    Public Sub ChoosingASiteLoadsItAndListsItsCallsOnly()
        ' Changing the selection alone, with no Refresh, is expected to load the site into
        ' SelectedSite and relist its calls.
        Main.cboSite.SelectedIndex = 1
        Assert.Equal(SiteB, SelectedSite.ID)
        Assert.Equal("Branch", SelectedSite.SiteName)
        Assert.Equal("127.0.0.2", SelectedSite.IpAddress)
        Assert.Equal({"50"}, Column(2))
        Main.cboSite.SelectedIndex = 0
        Assert.Equal("Head Office", SelectedSite.SiteName)
        Assert.Equal({"10", "10", "11", "12", "12", "13"}, Column(2))
    End Sub

    <Fact>
    Public Sub ReportListsCountsBandsAndMarksTheRange()
        Click(Main, "cmdRefresh_Click")
        Assert.Equal({"10", "10", "11", "12", "12", "13"}, Column(2))
        ' Log 10's events were inserted as 2 then 1 but are listed as 1 then 2, so events are
        ' ordered within a call.
        Assert.Equal({"1", "2", "1", "1", "2", "1"}, Column(3))
        Assert.Equal({"Inbound", "Inbound", "Outbound", "Inbound", "Abandoned", "Inbound"}, Column(1))
        Assert.Equal({"Extension", "Extension", "Extension", "Queued", "Voicemail", "Extension"}, Column(9))
        Assert.Equal(Format(Today.AddDays(-2), "yyyy-MM-dd"), Column(4)(0))
        Assert.Equal("6", Main.lblListCount.Text)
        ' The counts are per call, not per event: log 12 has an Inbound and an Abandoned event,
        ' giving 3 inbound (logs 10, 12, 13), 1 outbound and 1 abandoned.
        Assert.Equal("3", Main.lblInBoundCallCount.Text)
        Assert.Equal("1", Main.lblOutBoundCallCount.Text)
        Assert.Equal("1", Main.lblAbandonedCallCount.Text)
        Dim band = Main.lstCalls.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(3).BackColor).ToArray()
        ' Event cells are shaded per call, with every event of a call sharing one colour: logs 10
        ' and 12 LemonChiffon, 11 and 13 White.
        Assert.Equal({Color.LemonChiffon, Color.LemonChiffon, Color.White, Color.LemonChiffon, Color.LemonChiffon, Color.White}, band)
        ' The abandoned event's type cell is LightPink, while the queued inbound event of the same
        ' call is LemonChiffon.
        Assert.Equal(Color.LightPink, Main.lstCalls.Items(4).SubItems(1).BackColor)
        Assert.Equal(Color.LemonChiffon, Main.lstCalls.Items(3).SubItems(1).BackColor)
    End Sub

    ''' <summary>
    ''' The answer is queued before the click because the picker is modal and Click returns only
    ''' after it closes; the timer sets the day and presses Select.
    ''' </summary>
    Private Shared Sub PickDay(ByVal dDay As Date)
        WhenShown(Of frmDatePicker)(Sub(f)
                                        f.MonthCalendar1.SetDate(dDay)
                                        f.cmdSelect.PerformClick()
                                    End Sub)
    End Sub

    <Fact>
    Public Sub PickedDatesReloadTheListAndABackwardRangeTurnsPink()
        PickDay(Today.AddDays(-1))
        Click(Main, "cmdFrom_Click")
        Assert.Equal(Format(Today.AddDays(-1), "yyyy-MM-dd"), Main.lblFrom.Text)
        ' Moving From to yesterday drops log 10, and the label keeps its normal colour.
        Assert.Equal({"11", "12", "12", "13"}, Column(2))
        Assert.Equal(SystemColors.Control, Main.lblFrom.BackColor)

        PickDay(Today.AddDays(-3))
        Click(Main, "lblTo_Click")
        Assert.Equal(Format(Today.AddDays(-3), "yyyy-MM-dd"), Main.lblTo.Text)
        ' To now lies before From, a backward range, so nothing is listed and both labels turn
        ' LightPink.
        Assert.Empty(Column(2))
        Assert.Equal(Color.LightPink, Main.lblFrom.BackColor)
        Assert.Equal(Color.LightPink, Main.lblTo.BackColor)
    End Sub

    <Fact>
    Public Sub FiltersKeepWholeCallsAndEitherMatchKeepsACall()
        Click(Main, "chkShowOnlyAbandonedCalls_Click")
        ' The Abandoned filter keeps both events of log 12, not only the abandoned one, so filters
        ' select whole calls.
        Assert.Equal({"12", "12"}, Column(2))
        Assert.Equal("Abandoned", Main.lblFilters.Text)

        ' The extension prompt is a plain Form; the answer types the list and presses its
        ' AcceptButton.
        WhenShown(Of Form)(Sub(f)
                               f.Controls.OfType(Of TextBox).First().Text = "124, 999"
                               f.AcceptButton.PerformClick()
                           End Sub)
        Click(Main, "chkTouchedExtension_Click")
        ' With both filters on, a call matching either one stays: log 12 for abandonment, log 13
        ' for extension 124, while 999 matches nothing.
        Assert.Equal({"12", "12", "13"}, Column(2))
        Assert.Equal("Abandoned Or Touched Ext: 124, 999", Main.lblFilters.Text)

        Click(Main, "chkShowOnlyAbandonedCalls_Click")
        Assert.Equal({"13"}, Column(2))
        Click(Main, "chkTouchedExtension_Click")
        Assert.Equal(6, Column(2).Length)
        Assert.Equal("None", Main.lblFilters.Text)

        ' Cancelling the extension prompt leaves the box unchecked and the list whole.
        WhenShown(Of Form)(Sub(f) f.CancelButton.PerformClick())
        Click(Main, "chkTouchedExtension_Click")
        Assert.False(Main.chkTouchedExtension.Checked)
        Assert.Equal(6, Column(2).Length)
    End Sub

    <Fact>
    Public Sub CallWithCodesMissingFromTheLookupsIsListed()
        ' Type Z and connection Z appear in neither lookup table.
        NewCall(SiteA, "Z", "14", "1", Today, "Z124")
        Click(Main, "cmdRefresh_Click")
        Assert.Equal({"10", "10", "11", "12", "12", "13", "14"}, Column(2))
        ' The call is still listed, with blank type and connection descriptions and its extension
        ' 124 kept.
        Assert.Equal({"", "", "124"}, {Column(1)(6), Column(9)(6), Column(10)(6)})
    End Sub

    <Fact>
    Public Sub CopiesSelectedOrAllLinesAndSelectsAllOrNone()
        ' The expected header is the column titles, then a line of = signs as long as each title;
        ' every cell ends with a tab and every line with CR LF.
        Dim header As String = String.Join("", Main.lstCalls.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text & vbTab)) & vbCrLf &
                               String.Join("", Main.lstCalls.Columns.Cast(Of ColumnHeader).Select(Function(c) New String("="c, c.Text.Length) & vbTab)) & vbCrLf
        Dim rows = Main.lstCalls.Items.Cast(Of ListViewItem).Select(Function(i) String.Join("", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text & vbTab)) & vbCrLf).ToArray()
        ' Row 5 is log 13, event 1, which confirms the list came from the constructor's site
        ' selection.
        Assert.Contains(vbTab & "13" & vbTab & "1" & vbTab, rows(5))

        Click(Main, "SelectAllToolStripMenuItem_Click")
        Assert.Equal(6, Main.lstCalls.SelectedItems.Count)
        Click(Main, "SelectNoneToolStripMenuItem_Click")
        Assert.Equal(0, Main.lstCalls.SelectedItems.Count)

        Main.lstCalls.Items(1).Selected = True
        Main.lstCalls.Items(4).Selected = True
        Click(Main, "cmdCopyLinesToClipboard_Click")
        ' Only the selected rows, in list order, follow the header.
        Assert.Equal(header & rows(1) & rows(4), Clipboard.GetText())
        Click(Main, "CopyAllLinesToClipboardToolStripMenuItem_Click")
        Assert.Equal(header & String.Join("", rows), Clipboard.GetText())
    End Sub
End Class
