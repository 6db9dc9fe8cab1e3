' Shows call detail records for one site over a date range in a list view, with totals for
' inbound, outbound and abandoned calls and optional filters. Load checks the expiration, verifies
' the database, sets the range and fills the site combo. Selecting a site then calls LoadTheList,
' which queries the shared db connection and, in its Finally, runs CountCalls, FilterTheList,
' ColorTheList and MarkAbandoned in that order. The range lives as text in lblFrom and lblTo, and
' the filters live in the two check boxes and msTouchedExtensions. Counting and coloring group
' rows by log number, so they rely on the query's sort keeping a call's rows together.
Imports System.Data.OleDb

Public Class frmCallReport

    Private msModuleName As String = "frmCallReport"
    ''' <summary>
    ''' Writes the text to the log and to the status label and returns False only when an exception
    ''' is caught. When the color is left out, Nothing becomes the empty Color, the comparison below
    ''' matches it, and the label falls back to the system button face.
    ''' </summary>
    Public Function SetStatus(sText As String, Optional cBackColor As Color = Nothing) As Boolean
        Dim bResult = False

        Try

            WriteToLog(sText)
            lblStatus.Text = sText
            If cBackColor = Nothing Then
                lblStatus.BackColor = Drawing.SystemColors.ButtonFace
            Else
                lblStatus.BackColor = cBackColor
            End If

            ' Callers keep working on the UI thread without returning to the message loop, as Load
            ' does around VerifyDatabase, so the label is repainted at once.
            lblStatus.Invalidate()
            Refresh()

            bResult = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "SetStatus", ex.Message, Erl())

        End Try

        Return bResult

    End Function

  
    ''' <summary>
    ''' Show runs first so the window is visible while settings load and the database is verified.
    ''' Past the expiration, only the toolbar is disabled and the blinking timer started. cmdUpdate
    ''' is enabled on both paths, so updating stays possible after expiry.
    ''' </summary>
    Private Sub frmCallReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load



        Try
            Show()
            LoadProgramSettings()
            Wait(1)
            ' The string converts implicitly to Date, and Format puts it into the title in
            ' yyyy-MM-dd form.
            Dim dExpiration As Date = "2024-09-01"
            Text = My.Application.Info.AssemblyName & ", v." & My.Application.Info.Version.ToString & ", Trial Ending: " & Format(dExpiration, "yyyy-MM-dd") & ""


            ' A new OleDbConnection starts closed and is stored in the shared db before either
            ' branch runs.
            db = New OleDbConnection

            If Now >= dExpiration Then
                ToolStrip1.Enabled = False
                TimerExpired.Enabled = True

            Else
                SetStatus("Verifying Datatabse...", Color.Yellow)

                VerifyDatabase()


                SetStatus("Datatabse Verified")

                ' With 7 days the start is 6 days before today, so the range covers 7 days
                ' including today.
                Dim iStart As Integer = 1 - giNumberOfDaysToDisplayAtStartup
                ' Both labels hold yyyy-MM-dd text, and the end date is today. LoadTheList sends
                ' these texts as query parameters and ValidateDates parses them back.
                lblFrom.Text = Format(DateAdd(DateInterval.Day, iStart, Now.Date), "yyyy-MM-dd")
                lblTo.Text = Format(DateAdd(DateInterval.Day, 0, Now.Date), "yyyy-MM-dd")

                If PopulateComboBox(cboSite, db, "tblSites", "id", "SiteName") Then
                    If cboSite.Items.Count > 0 Then
                        ' Setting the index raises SelectedIndexChanged, which loads the site and
                        ' fills the list, so Load never calls LoadTheList itself.
                        cboSite.SelectedIndex = 0


                    End If
                End If
            End If

            cmdUpdate.Enabled = True


        Catch ex As Exception
            WriteToErrorLog(msModuleName, "frmCallReport_Load", ex.Message, Erl())

        End Try

    End Sub

    ''' <summary>
    ''' Indexes into each row's SubItems, in the order LoadTheList adds them: ID as the item text at
    ''' index 0, then eleven subitems. Changing that add order means changing this enum.
    ''' </summary>
    Private Enum ListCol
        id
        type_
        Log_
        Event_
        DateIn
        TimeIn
        Duration
        PhoneNumber
        CallerID
        Conn
        Extension
        Line_

    End Enum

    Private Sub cmdDownloadCDR_Click(sender As Object, e As EventArgs) Handles cmdDownloadCDR.Click
        Try

            frmDownloadCDR.ShowDialog(Me)
            ' Reloads after the dialog closes so newly downloaded records appear.
            LoadTheList()

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "cmdDownloadCDR_Click", ex.Message, Erl())
        End Try
    End Sub

    Private Sub TimerTime_Tick(sender As Object, e As EventArgs) Handles TimerTime.Tick
        lblTime.Text = Format(Now(), "yyyy-MM-dd HH:mm:ss")

    End Sub

    Private Sub cmdRefresh_Click(sender As Object, e As EventArgs) Handles cmdRefresh.Click
        LoadTheList()
    End Sub

    ''' <summary>
    ''' The left joins keep records with no matching type or connection, and their descriptions show
    ''' as empty text. The Finally runs after a failed query too, so the labels are recomputed from
    ''' whatever rows remain, possibly none after Clear.
    ''' </summary>
    Private Function LoadTheList() As Boolean
        Dim bResult = False
        Dim olCmd As New OleDbCommand
        Dim olReader As OleDbDataReader = Nothing
        Cursor = Cursors.WaitCursor
        Try

            lstCalls.Items.Clear()

            Dim sSQLQuery As String = ""

            sSQLQuery += " SELECT tblCDR_IN.ID, tblCDR_IN.Date_In, tblCDR_IN.Time_In, tblCDR_IN.Log_Number, tblCDR_IN.Event, "
            sSQLQuery += "        tblTypes.Description AS TypeDescription, tblConnections.Description AS ConnDescription,  "
            sSQLQuery += "        tblCDR_IN.ExtensionNumber, tblCDR_IN.Call_Duration, tblCDR_IN.Phone_Number, tblCDR_IN.Caller_ID, tblCDR_IN.Line "
            sSQLQuery += " FROM (tblCDR_IN LEFT JOIN tblTypes ON tblCDR_IN.Type = tblTypes.Identifier) LEFT JOIN tblConnections ON tblCDR_IN.Connection_Code = tblConnections.Identifier "

            ' The two ? markers are positional, which is why the parameters below must be added
            ' From then To. The site ID is put straight into the text.
            sSQLQuery += " WHERE (((tblCDR_IN.Date_In)>=?) AND ((tblCDR_IN.Date_In)<=?) AND ((tblCDR_IN.tblSites_ID)=" & SelectedSite.ID & ")) "
            sSQLQuery += " ORDER BY tblCDR_IN.Date_In, tblCDR_IN.Log_Number, tblCDR_IN.Event; "

            olCmd = New OleDbCommand(sSQLQuery, db)
            ' OleDb binds by position and ignores these names.
            olCmd.Parameters.AddWithValue("@DateFrom", lblFrom.Text)
            olCmd.Parameters.AddWithValue("@DateTo", lblTo.Text)
            olReader = olCmd.ExecuteReader()


            If olReader.HasRows Then
                Do While olReader.Read()
                    Dim lvi As New ListViewItem
                    With lvi
                        .Text = olReader("ID").ToString
                        .SubItems.Add(olReader("TypeDescription").ToString)
                        .SubItems.Add(olReader("Log_Number").ToString)
                        .SubItems.Add(olReader("Event").ToString)
                        .SubItems.Add(olReader("Date_In").ToString)
                        .SubItems.Add(olReader("Time_In").ToString)
                        .SubItems.Add(olReader("Call_Duration").ToString)
                        .SubItems.Add(olReader("Phone_Number").ToString)
                        .SubItems.Add(olReader("Caller_ID").ToString)
                        .SubItems.Add(olReader("ConnDescription").ToString)
                        .SubItems.Add(olReader("ExtensionNumber").ToString)
                        .SubItems.Add(olReader("Line").ToString)

                        lstCalls.Items.Add(lvi)

                    End With
                Loop
            End If
            ' The Integer count converts implicitly to label text.
            lblListCount.Text = lstCalls.Items.Count

           

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "LoadTheList", ex.Message, Erl())
        Finally
            If olReader IsNot Nothing Then olReader.Close()
            olReader = Nothing
            olCmd.Dispose()
            olCmd = Nothing
            ' CountCalls runs before filtering, so the inbound and outbound totals cover the whole
            ' range. The abandoned total, colors and pink marks follow only the rows left by the
            ' filter.
            CountCalls()
            FilterTheList()
            ColorTheList()
            MarkAbandoned()
            Cursor = Cursors.Default

        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Filters by call, not by row. It gathers the log numbers of rows that match either filter,
    ''' then removes every row whose log number was not gathered. Example: log 12 has rows at
    ''' extensions 151 and 124; with touched extension 151, both rows of log 12 stay.
    ''' </summary>
    Private Sub FilterTheList()
        Try
            Dim sFilter As String
            Dim sFilter1 As String
            If chkShowOnlyAbandonedCalls.Checked Or chkTouchedExtension.Checked Then
                Dim mylist = New List(Of String)()
                If chkShowOnlyAbandonedCalls.Checked Then
                    sFilter = "Abandoned"

                End If
                If chkTouchedExtension.Checked Then
                    Dim sExt = ""
                    For Each s As String In msTouchedExtensions
                        sExt &= s & ", "

                    Next
                    ' Drops the trailing separator, for example "151, 124, " becomes "151, 124".
                    If sExt.Length >= 2 Then sExt = sExt.Substring(0, sExt.Length - 2)
                    sFilter1 = IIf(chkShowOnlyAbandonedCalls.Checked, " Or ", "") & "Touched Ext: " & sExt
                End If
                If (sFilter & sFilter1).Trim = "" Then
                    lblFilters.Text = "None"

                Else
                    lblFilters.Text = sFilter & sFilter1
                End If


                For Each lvi As ListViewItem In lstCalls.Items
                    ' A log number can be added once per matching row. The list only serves
                    ' membership tests, so duplicates do no harm.
                    If lvi.SubItems(ListCol.type_).Text = "Abandoned" And chkShowOnlyAbandonedCalls.Checked Then
                        mylist.Add(lvi.SubItems(ListCol.Log_).Text)

                    End If
                    If chkTouchedExtension.Checked Then
                        ' Leaves only the extension test for this row; the abandoned test above
                        ' has already run.
                        If msTouchedExtensions Is Nothing Then
                            Continue For

                        End If

                        For Each s As String In msTouchedExtensions

                            ' Exact text match, so "0151" does not match "151".
                            If lvi.SubItems(ListCol.Extension).Text = s Then
                                mylist.Add(lvi.SubItems(ListCol.Log_).Text)
                                Exit For
                            End If

                        Next
                    End If
                Next

                ' Runs over a copy: removing rows while running over the list itself skips the row after each one removed.
                For Each lvi1 As ListViewItem In lstCalls.Items.Cast(Of ListViewItem).ToArray()
                    Dim sCall As String = lvi1.SubItems(ListCol.Log_).Text
                    If IsItInMyList(sCall, mylist) Then
                        ' Do nothing
                    Else
                        lvi1.Remove()
                    End If

                Next

            Else
                lblFilters.Text = "None"

            End If


        Catch ex As Exception
            WriteToErrorLog(msModuleName, "FilterAbandoned", ex.Message, Erl())
        End Try

    End Sub

    ''' <summary>
    ''' Linear search that returns False for an empty list. Filtering costs rows times gathered log
    ''' numbers.
    ''' </summary>
    Private Function IsItInMyList(LookFor As String, ByRef CallNumbers As List(Of String)) As Boolean
        Dim bResult = False
        Try
            For Each s As String In CallNumbers
                If s = LookFor Then
                    bResult = True
                    Exit For
                End If

            Next

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "IsItInMyList", ex.Message, Erl())
        End Try

        Return bResult
    End Function

    ''' <summary>
    ''' Counts calls rather than rows: only the first row of each run of equal log numbers is
    ''' counted, by that row's type. Example: log 5 with rows Inbound, Inbound gives one inbound. A
    ''' call whose first row is neither Inbound nor Outbound is not counted.
    ''' </summary>
    Private Sub CountCalls()
        Try
            Dim iInCalls As Integer
            Dim iOutCalls As Integer
            Dim sLastID As String
            iInCalls = 0
            iOutCalls = 0
            sLastID = ""
            For Each rw As ListViewItem In lstCalls.Items
                If sLastID = rw.SubItems(ListCol.Log_).Text Then
                    ' dont count so we do not duplicate
                Else
                    If rw.SubItems(ListCol.type_).Text = "Inbound" Then iInCalls += 1
                    If rw.SubItems(ListCol.type_).Text = "Outbound" Then iOutCalls += 1
                End If

                ' The next row is compared with this row's log number.
                sLastID = rw.SubItems(ListCol.Log_).Text
            Next

            lblInBoundCallCount.Text = iInCalls
            lblOutBoundCallCount.Text = iOutCalls

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "CountCalls", ex.Message, Erl())

        End Try

    End Sub

    ''' <summary>
    ''' Alternates the background per call group. It starts at White and toggles on the first row,
    ''' so the first group is LemonChiffon. Example: logs 7, 7, 8 give LemonChiffon, LemonChiffon,
    ''' White.
    ''' </summary>
    Private Sub ColorTheList()
        Try
            Dim clrAlternate As Color = Color.White
            Dim sLastID As String = ""

            For Each rw As ListViewItem In lstCalls.Items
                ' With item style on, the row's BackColor covers every cell. MarkAbandoned reads
                ' the color back from the first subitem.
                rw.UseItemStyleForSubItems = True
                If sLastID = rw.SubItems(ListCol.Log_).Text Then
                    ' dont count so we do not duplicate
                Else
                    If clrAlternate = Color.White Then
                        clrAlternate = Color.LemonChiffon
                    Else
                        clrAlternate = Color.White

                    End If
                End If

                rw.BackColor = clrAlternate

                sLastID = rw.SubItems(ListCol.Log_).Text
            Next

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "ColorTheList", ex.Message, Erl())
        End Try

    End Sub
    ''' <summary>
    ''' Must run after ColorTheList. It copies the row color into every cell before turning item
    ''' style off, so the row keeps its group color while the type cell alone can turn pink. The
    ''' total counts abandoned rows, not calls.
    ''' </summary>
    Private Sub MarkAbandoned()
        Try
            Dim iAbandonedCalls = 0

            For Each rw As ListViewItem In lstCalls.Items
                Dim clrOriginalBackColor As Color = rw.SubItems(0).BackColor
                rw.UseItemStyleForSubItems = False

                ' Each row has twelve subitems, so this loop needs the list to have no more
                ' columns than that.
                For i As Integer = 0 To lstCalls.Columns.Count - 1

                    rw.SubItems(i).BackColor = clrOriginalBackColor
                Next
                If rw.SubItems(ListCol.type_).Text = "Abandoned" Then
                    iAbandonedCalls += 1
                    rw.SubItems(ListCol.type_).BackColor = Color.LightPink
                Else
                    rw.SubItems(ListCol.type_).BackColor = rw.SubItems(0).BackColor
                End If

            Next
            lblAbandonedCallCount.Text = iAbandonedCalls

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "cmdMarkAbandoned_Click", ex.Message, Erl())

        End Try

    End Sub
    ''' <summary>
    ''' Differs from cmdTo_Click only in passing True, not False, as the fourth argument.
    ''' ValidateDates runs whatever the picker returns, so the highlight matches the current label
    ''' text.
    ''' </summary>
    Private Sub cmdFrom_Click(sender As Object, e As EventArgs) Handles cmdFrom.Click


        If frmDatePicker.LoadTheForm(lblFrom.Text, Me, lblTo.Text, True, "") Then
            LoadTheList()
        End If

        ValidateDates()
    End Sub

    Private Sub cmdTo_Click(sender As Object, e As EventArgs) Handles cmdTo.Click


        If frmDatePicker.LoadTheForm(lblFrom.Text, Me, lblTo.Text, False, "") Then
            LoadTheList()
        End If
        ValidateDates()
    End Sub

    ''' <summary>
    ''' An equal start and end counts as valid, a one-day range. Text that does not parse as a date
    ''' throws, which is caught, and the result is False with the colors unchanged.
    ''' </summary>
    Private Function ValidateDates() As Boolean
        Dim bResult = False

        Try
            Dim dStartDate As Date = lblFrom.Text
            Dim dEndDate As Date = lblTo.Text

            If dEndDate >= dStartDate Then

                bResult = True
                lblFrom.BackColor = SystemColors.Control
                lblTo.BackColor = SystemColors.Control

            Else
                lblFrom.BackColor = Color.LightPink
                lblTo.BackColor = Color.LightPink

            End If

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "ValidateDates", ex.Message, Erl())
        End Try
        Return bResult
    End Function

    Private Sub cboSite_Click(sender As Object, e As EventArgs) Handles cboSite.Click

    End Sub

    ''' <summary>
    ''' Also fires when the index is set in code, as in Load and after cmdSites repopulates the
    ''' combo. SelectedItem is late-bound through its value member, and a Nothing selection ends in
    ''' the catch.
    ''' </summary>
    Private Sub cboSite_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSite.SelectedIndexChanged
        Try
            SelectedSite.ID = cboSite.SelectedItem.value
            If LoadSite(SelectedSite) Then
                LoadTheList()
            End If

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "cboSite_SelectedIndexChanged", ex.Message, Erl())

        End Try

    End Sub

    Private Sub cmdSites_Click(sender As Object, e As EventArgs) Handles cmdSites.Click
        ' Stays 0 when no site is selected, and that 0 is what the site form and the reselection
        ' receive.
        Dim lID As Long = 0
        If cboSite.SelectedIndex >= 0 Then lID = cboSite.SelectedItem.value
        If frmSite.LoadTheForm(lID, Me) Then
            LoadTheList()
        End If

        ' Refills the combo after the dialog so added or renamed sites appear, then reselects the
        ' site chosen before.
        If PopulateComboBox(cboSite, db, "tblSites", "id", "SiteName") Then
            If cboSite.Items.Count > 0 Then
                SelectComboItemByValue(cboSite, lID)
            End If
        End If
    End Sub


    Private Sub lblFrom_Click(sender As Object, e As EventArgs) Handles lblFrom.Click
        ' The button handler ignores its arguments, so Nothing is passed.
        cmdFrom_Click(Nothing, Nothing)
    End Sub

    Private Sub lblTo_Click(sender As Object, e As EventArgs) Handles lblTo.Click
        cmdTo_Click(Nothing, Nothing)
    End Sub

    Private Sub cmdSettings_Click(sender As Object, e As EventArgs) Handles cmdSettings.Click
        frmSettings.LoadTheForm(0, Me)
    End Sub

    ''' <summary>
    ''' Toggling on every tick makes the expired label blink.
    ''' </summary>
    Private Sub TimerExpired_Tick(sender As Object, e As EventArgs) Handles TimerExpired.Tick
        If lblExpired.Visible Then
            lblExpired.Visible = False
        Else
            lblExpired.Visible = True
        End If
    End Sub

    Private Sub cmdCopyLinesToClipboard_Click(sender As Object, e As EventArgs) Handles cmdCopyLinesToClipboard.Click
        CopyListViewToClipBoard(lstCalls, True)
    End Sub

    Private Sub CopyAllLinesToClipboardToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyAllLinesToClipboardToolStripMenuItem.Click
        CopyListViewToClipBoard(lstCalls, False)
    End Sub

    Private Sub cmdUpdate_Click(sender As Object, e As EventArgs) Handles cmdUpdate.Click

        Try
            Cursor = Cursors.WaitCursor
            ' Only the constructor is called. The reference is dropped right after and the form
            ' closes.
            Dim myDownloader As New Downloader_class("https://updates.example/zips/FortiVoice/FortiCallReport/FortiCallReport_Install.exe", My.Computer.FileSystem.SpecialDirectories.Temp & "\FortiCallReport_Install.exe", ProgressBar1, lblStatus, True, True, False)
            myDownloader = Nothing
            Close()

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "cmdUpdate_Click", ex.Message, Erl())
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' The handler flips Checked itself, then reloads. A fresh query is needed because filtering
    ''' removes rows, and unchecking must bring them back.
    ''' </summary>
    Private Sub chkShowOnlyAbandonedCalls_Click(sender As Object, e As EventArgs) Handles chkShowOnlyAbandonedCalls.Click
        If chkShowOnlyAbandonedCalls.Checked Then
            chkShowOnlyAbandonedCalls.Checked = False
        Else
            chkShowOnlyAbandonedCalls.Checked = True
        End If

        LoadTheList()
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SelectAllToolStripMenuItem.Click
        SelectUnselectAllInListView(lstCalls, True)
    End Sub

    Private Sub SelectNoneToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SelectNoneToolStripMenuItem.Click
        SelectUnselectAllInListView(lstCalls, False)

    End Sub

    ''' <summary>
    ''' Nothing while the extension filter is off. Set by chkTouchedExtension_Click and read by
    ''' FilterTheList.
    ''' </summary>
    Private msTouchedExtensions As String() = Nothing

    ''' <summary>
    ''' When checked, it clears the list and unchecks; when unchecked, it asks for extensions. The
    ''' list reloads in every case so the change takes effect.
    ''' </summary>
    Private Sub chkTouchedExtension_Click(sender As Object, e As EventArgs) Handles chkTouchedExtension.Click
        Dim ans As String
        If chkTouchedExtension.Checked Then
            msTouchedExtensions = Nothing
            chkTouchedExtension.Checked = False
        Else
            ans = InputBox("Example: 151, 124, 221", "Extension Number")
            ' Spaces are removed so "151, 124" yields "151" and "124". Cancel returns an empty
            ' string, which leaves the filter off.
            If ans.Trim <> "" Then
                ' "151, 124, 221" yields three entries. A trailing comma adds an empty entry,
                ' which matches rows whose extension is empty.
                msTouchedExtensions = ans.Replace(" ", "").Split(","c)
                chkTouchedExtension.Checked = True
            End If

        End If

        LoadTheList()

    End Sub

End Class
