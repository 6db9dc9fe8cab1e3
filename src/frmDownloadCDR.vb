' Downloads a phone system's call-detail log through the embedded browser, turns the page text
' into list rows, and saves chosen rows into tblCDR_IN. Refresh runs GoToCDRPage, which navigates,
' waits for the page and then calls FormatPhoneDataToImport to fill ListView1. Save reads
' ListView1 back by ListCol index, builds a Call_Structure for each row and passes it to
' InsertUpdateCdrIn. The Navigating and DocumentCompleted handlers share the browser Tag and the
' scroll timer: Tag is emptied and the timer started when a load begins, and Tag gets the URL and
' the timer stops when the load completes.
Imports System.Data.OleDb

Public Class frmDownloadCDR
    ''' <summary>
    ''' Passed as the module argument to every WriteToErrorLog call in this form.
    ''' </summary>
    Private msModuleName As String = "frmDownloadCDR"
    ''' <summary>
    ''' Subitem indexes of ListView1. Their order must match the order of the SubItems.Add calls in
    ''' FormatPhoneDataToImport, because cmdSave_Click reads columns back by these values. Date_e
    ''' holds the combined date and time.
    ''' </summary>
    Private Enum ListCol
        Type_e = 0
        Log_Number = 1
        Event_e = 2
        Date_e = 3
        Duration = 4
        Conn_e = 5
        PhoneNumber = 6
        CallerID = 7
        Line_e = 8
    End Enum
    ''' <summary>
    ''' Returns True only when the label text and color were set and the form repainted. Me.Refresh
    ''' forces the repaint because callers update the status in the middle of long synchronous work.
    ''' </summary>
    Public Function SetStatus(ByVal sText As String, Optional ByVal cBackColor As System.Drawing.Color = Nothing) As Boolean
        Dim bResults As Boolean = False
        Try
            lblStatus.Text = sText
            ' An omitted color arrives as the default Color value, so passing Color.Empty also
            ' gives the ButtonFace background.
            If cBackColor = Nothing Then
                lblStatus.BackColor = System.Drawing.SystemColors.ButtonFace
            Else
                lblStatus.BackColor = cBackColor
            End If
            lblStatus.Invalidate()
            Me.Refresh()
            bResults = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "SetStatus", ex.Message, Erl())
        End Try
        Return bResults
    End Function

    Private Sub frmDownloadCDR_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The address box starts with the selected site's IP address and can be edited before
        ' Refresh.
        txtAddress.Text = SelectedSite.IpAddress
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        Try
            ' A non-empty Tag marks a finished load. Navigating sets it back to an empty string.
            WebBrowser1.Tag = WebBrowser1.Url.ToString()
            ' Stops the scrolling that Navigating started while the page loaded.
            TimerScroll.Enabled = False
            SetStatus("Done")
            MouseGo(Me)
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "WebBrowser1_DocumentCompleted", ex.Message, Erl())
        End Try
    End Sub

    Private Sub cmdRefresh_Click(sender As Object, e As EventArgs) Handles cmdRefresh.Click
        GoToCDRPage()
    End Sub

    ''' <summary>
    ''' The cursor set by MouseWait is restored by MouseGo in DocumentCompleted and in
    ''' FormatPhoneDataToImport's Finally. Save is enabled only on the path where the wait succeeds.
    ''' </summary>
    Private Sub GoToCDRPage()
        Try
            MouseWait(Me)
            SetStatus("Downloading...", Color.Yellow)
            ' The host part of the URL comes from txtAddress, so an edited address is what gets
            ' contacted.
            WebBrowser1.Navigate("http://mysystem:YOUR_PASSWORD@" & txtAddress.Text & ":8484/download_cdr/cdr_log")
            ' The page is scrolled, parsed and offered for import only when this wait returns
            ' True. Otherwise the status stays at "Downloading...".
            If WaitForPageToComplete(WebBrowser1, "cdr_log", False, 120, "YGFRE#@WSFG*IKH&&") Then
                ScrollWebPageToBottom(WebBrowser1)
                SetStatus("Formating Data...", Color.Yellow)
                FormatPhoneDataToImport()
                SetStatus("Ready To Import")
                cmdSave.Enabled = True
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "GoToCDRPage", ex.Message, Erl())
        End Try
    End Sub

    Private Sub WebBrowser1_Navigating(sender As Object, e As WebBrowserNavigatingEventArgs) Handles WebBrowser1.Navigating
        ' An empty Tag plus the running timer mark the page as still loading. The timer keeps
        ' scrolling it to the bottom during the load.
        WebBrowser1.Tag = ""
        TimerScroll.Enabled = True
    End Sub

    ''' <summary>
    ''' Reads the page's visible text, splits it into lines on carriage returns, skips the first
    ''' four lines and splits each remaining line on tabs into ten fields. Any exception, such as a
    ''' line with fewer than ten fields, ends the loop in the Catch. Rows already added stay, but
    ''' the count label and Save button are not updated and the result is False.
    ''' </summary>
    Private Function FormatPhoneDataToImport() As Boolean
        Dim bResults As Boolean = False
        Try
            MouseWait(Me)
            TabControl1.SelectedTab = FormatToImport
            Dim sText As String = WebBrowser1.Document.Body.OuterText
            ListView1.Items.Clear()
            ListView1.Visible = True
            Dim x As Integer = 0
            ' Splitting on CR alone leaves each following line starting with LF. Trim on each
            ' field removes it.
            Dim textLines() As String = sText.Split(vbCr)
            For Each textrow As String In textLines
                x += 1
                If x >= 5 Then
                    Dim linevars() As String = textrow.Split(vbTab)
                    Dim sType_c As String = linevars(0).Trim
                    Dim sLog_c As String = linevars(1).Trim
                    Dim sEvent_c As String = linevars(2).Trim
                    Dim sDate_c As String = linevars(3).Trim
                    Dim sTime_c As String = linevars(4).Trim
                    Dim sDuration_c As String = linevars(5).Trim
                    Dim sConnection_c As String = linevars(6).Trim
                    Dim sPhoneNumber_c As String = linevars(7).Trim
                    Dim sCaller_ID_c As String = linevars(8).Trim
                    Dim sLine_c As String = linevars(9).Trim
                    ' The date field is read by position: characters 0–1 month, 3–4 day, 6–9 year.
                    Dim iYear As Integer = MakeZeroIfNull(sDate_c.Substring(6, 4), "")
                    Dim iMonth As Integer = MakeZeroIfNull(sDate_c.Substring(0, 2), "")
                    Dim iDay As Integer = MakeZeroIfNull(sDate_c.Substring(3, 2), "")

                    ' The time field is hh:mm, so "14:05" gives hour 14 and minute 5. Seconds are
                    ' always written as 00.
                    Dim iHour As Integer = MakeZeroIfNull(sTime_c.Substring(0, 2), "")
                    Dim iMin As Integer = MakeZeroIfNull(sTime_c.Substring(3, 2), "")

                    ' The string is built year first and converted to Date implicitly, then shown
                    ' as yyyy-MM-dd HH:mm:ss.
                    Dim dCallTime As Date = iYear & "/" & iMonth & "/" & iDay & " " & iHour & ":" & iMin & ":00"
                    Dim newItemX As New ListViewItem
                    newItemX.Text = sType_c
                    newItemX.SubItems.Add(sLog_c)
                    newItemX.SubItems.Add(sEvent_c)
                    ' Date and time from two page columns are merged into the one Date_e column.
                    ' cmdSave_Click splits them apart again.
                    newItemX.SubItems.Add(Format(dCallTime, "yyyy-MM-dd HH:mm:ss"))
                    newItemX.SubItems.Add(sDuration_c)
                    newItemX.SubItems.Add(sConnection_c)
                    newItemX.SubItems.Add(sPhoneNumber_c)
                    newItemX.SubItems.Add(sCaller_ID_c)
                    newItemX.SubItems.Add(sLine_c)
                    ListView1.Items.Add(newItemX)
                End If
            Next
            lblListCount.Text = ListView1.Items.Count
            cmdSave.Enabled = (ListView1.Items.Count > 0)
            bResults = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "cmdDownload_Click", ex.Message, Erl())
        Finally
            MouseGo(Me)
        End Try
        Return bResults
    End Function
    ''' <summary>
    ''' One tblCDR_IN row. ID 0 makes InsertUpdateCdrIn insert, and any other value makes it update
    ''' that ID.
    ''' </summary>
    Public Structure Call_Structure
        Public ID As Long
        Public tblSites_ID As Long
        Public Call_Duration As String
        Public Caller_ID As String
        Public Connection_Code As String
        Public ExtensionNumber As String
        Public Date_In As String
        Public Event_c As String
        Public Line As String
        Public Log_Number As String
        Public Phone_Number As String
        Public Time_In As String
        Public Type As String
    End Structure
    ''' <summary>
    ''' Hides ListView1 while rows are inserted; Finally shows it again. Rows dated before the
    ''' chosen start date are skipped.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Try
            Dim iCount As Integer = 0
            Dim sfDate As String
            ListView1.Visible = False
            sfDate = Now
            ' Get date from user
            If gbImportAllDaysByDefault Then
                ' The default start date is the first row's date. An empty list raises here, and
                ' the Catch ends the save.
                sfDate = Format(CDate(ListView1.Items(0).SubItems(ListCol.Date_e).Text), "yyyy-MM-dd")
            Else
                ' make date x number of days ago
                Dim iNumNegative As Integer = -giNumberOfDaysToImportByDefault
                sfDate = Format(DateAdd(DateInterval.Day, iNumNegative, Now.Date), "yyyy-MM-dd")
            End If
            ' Rows are saved only when the date picker returns True.
            If frmDatePicker.LoadTheForm(sfDate, Me, Date.MinValue, True, "Import From") Then
                For Each lItem As ListViewItem In ListView1.Items
                    iCount += 1
                    Dim myStructure As New Call_Structure
                    With myStructure
                        .tblSites_ID = SelectedSite.ID
                        .Caller_ID = lItem.SubItems(ListCol.CallerID).Text
                        .Call_Duration = lItem.SubItems(ListCol.Duration).Text
                        ' The first character of the Conn column becomes the connection code and
                        ' the rest the extension; empty text gives both empty.
                        .Connection_Code = Strings.Left(lItem.SubItems(ListCol.Conn_e).Text, 1)
                        .ExtensionNumber = Mid(lItem.SubItems(ListCol.Conn_e).Text, 2)
                        ' From the combined value "yyyy-MM-dd 14:05:00", Date_In gets "yyyy/MM/dd"
                        ' and Time_In gets "14:05".
                        .Date_In = Format(CDate(lItem.SubItems(ListCol.Date_e).Text), "yyyy/MM/dd")
                        .Time_In = Format(CDate(lItem.SubItems(ListCol.Date_e).Text), "HH:mm")
                        .Event_c = lItem.SubItems(ListCol.Event_e).Text
                        .Line = lItem.SubItems(ListCol.Line_e).Text
                        .Log_Number = lItem.SubItems(ListCol.Log_Number).Text
                        .Phone_Number = lItem.SubItems(ListCol.PhoneNumber).Text
                        .Type = lItem.SubItems(ListCol.Type_e).Text
                    End With
                    ' Both sides are dates at midnight, so rows on the start date itself are
                    ' included.
                    If CDate(myStructure.Date_In) >= CDate(sfDate) Then

                        ' Save it
                        SetStatus("Inserting " & iCount & " of " & ListView1.Items.Count)
                        ' Each row uses a new structure whose ID is 0, so every row is inserted.
                        ' InsertUpdateCdrIn writes the new ID back into myStructure through ByRef.
                        If InsertUpdateCdrIn(myStructure) Then


                        End If
                    End If


                Next
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "cmdSave_Click", ex.Message, Erl())
        Finally
            ListView1.Visible = True
        End Try
    End Sub
    ''' <summary>
    ''' Builds an INSERT or UPDATE depending on ID, runs it and returns True when ID ends up above
    ''' zero. For an update, ID was already non-zero. The command is created up front so Finally can
    ''' dispose it even if building the SQL fails.
    ''' </summary>
    Public Function InsertUpdateCdrIn(ByRef MyStructure As Call_Structure) As Boolean
        Dim bResults As Boolean = False
        Dim command As New OleDbCommand
        Try

            Dim doAdd As Boolean = MyStructure.ID = 0
            Dim sql As String = ""
            If doAdd Then
                sql &= " INSERT INTO tblCDR_IN "
                sql &= " ( [Call_Duration], [Caller_ID], [Connection_Code], [Date_In], [Event], [ExtensionNumber], [Line], [Log_Number], [Phone_Number], [Time_In], [Type], [tblSites_ID] ) "
                sql &= " VALUES ( @Call_Duration, @Caller_ID, @Connection_Code, @Date_In, @Event, @ExtensionNumber, @Line, @Log_Number, @Phone_Number, @Time_In, @Type, @tblSites_ID ) "
            Else
                sql &= " UPDATE tblCDR_IN SET "
                sql &= " [Call_Duration] = @Call_Duration, [Caller_ID] = @Caller_ID, [Connection_Code] = @Connection_Code, [Date_In] = @Date_In, [Event] = @Event, [ExtensionNumber] = @ExtensionNumber, [Line] = @Line, [Log_Number] = @Log_Number, [Phone_Number] = @Phone_Number, [Time_In] = @Time_In, [Type] = @Type, [tblSites_ID] = @tblSites_ID "
                sql &= " WHERE [ID] = " & MyStructure.ID & "  "
            End If
            command = New OleDbCommand(sql, db)

            ' OleDb binds parameters by position, not by name. These AddWithValue calls must stay
            ' in the same order as the placeholders in both SQL statements.
            command.Parameters.AddWithValue("@Call_Duration", MyStructure.Call_Duration)
            command.Parameters.AddWithValue("@Caller_ID", MyStructure.Caller_ID)
            command.Parameters.AddWithValue("@Connection_Code", MyStructure.Connection_Code)
            command.Parameters.AddWithValue("@Date_In", MyStructure.Date_In)
            command.Parameters.AddWithValue("@Event", MyStructure.Event_c)
            command.Parameters.AddWithValue("@ExtensionNumber", MyStructure.ExtensionNumber)
            command.Parameters.AddWithValue("@Line", MyStructure.Line)
            command.Parameters.AddWithValue("@Log_Number", MyStructure.Log_Number)
            command.Parameters.AddWithValue("@Phone_Number", MyStructure.Phone_Number)
            command.Parameters.AddWithValue("@Time_In", MyStructure.Time_In)
            command.Parameters.AddWithValue("@Type", MyStructure.Type)
            command.Parameters.AddWithValue("@tblSites_ID", MyStructure.tblSites_ID)
            command.ExecuteNonQuery()
            ' Get the autonumber id ONLY if inserting new record
            If doAdd Then
                ' Only an insert needs the new autonumber. ByRef passes it back to the caller's
                ' structure.
                MyStructure.ID = GetIdFromCommand(command)
            End If
            If MyStructure.ID > 0 Then
                bResults = True
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "OleDBInsert", ex.Message, Erl())
        Finally
            command.Dispose()
            command = Nothing
        End Try
        Return bResults
    End Function
    ''' <summary>
    ''' Loads all of tblCDR_IN into a DataTable and walks the rows in table order. It keeps the
    ''' previous row's Log_Number and Date_In, so each row can be compared with the one before it.
    ''' </summary>
    Private Function CdrToCalls() As Boolean
        Dim bResults As Boolean = False
        Dim dt As New DataTable
        Try
            Dim sDate As String = ""
            Dim sLog_Number As String = ""
            If DatabaseTableToDataTable(dt, "tblCDR_IN", -1) Then

                If dt.Rows.Count > 0 Then
                    For Each oRow As DataRow In dt.Rows
                        ' On the first row sLog_Number is an empty string, so the comparison is
                        ' against the empty value.
                        If sLog_Number = oRow("Log_Number") Then

                        Else

                        End If
                        sDate = oRow("Date_In")
                        sLog_Number = oRow("Log_Number")
                    Next
                End If
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "CdrToCalls", ex.Message, Erl())
        Finally
            dt = Nothing
        End Try

        Return bResults
    End Function

    ''' <summary>
    ''' Runs only while a page is loading, between Navigating and DocumentCompleted.
    ''' </summary>
    Private Sub TimerScroll_Tick(sender As Object, e As EventArgs) Handles TimerScroll.Tick
        ScrollWebPageToBottom(WebBrowser1)
    End Sub
    ''' <summary>
    ''' Scrolls to the body's scroll height, then reads it again. It repeats until the height
    ''' matches the position last scrolled to, so a page whose height grows between reads is
    ''' followed to its end. Exceptions, such as no document being loaded yet, are ignored.
    ''' </summary>
    Private Sub ScrollWebPageToBottom(ByRef MyWebBrowser As WebBrowser)
        Try
            Dim doc As HtmlDocument = MyWebBrowser.Document
            Dim iScrollPos As Integer = 0
            While iScrollPos <> doc.Body.ScrollRectangle.Height
                iScrollPos = doc.Body.ScrollRectangle.Height
                doc.Window.ScrollTo(0, iScrollPos)
            End While
            doc = Nothing
        Catch xi As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clears the rows and blanks the browser page before the form is disposed.
    ''' </summary>
    Private Sub frmDownloadCDR_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ListView1.Items.Clear()
        WebBrowser1.Navigate("about:blank")
        MyBase.Dispose()
    End Sub
End Class
