' Holds the program's shared state and small helpers: the selected site, three settings with
' defaults, and routines for combo boxes, list views, cursors, waiting and confirmation. Settings
' live in an INI file beside the executable. LoadProgramSettings reads them through ReadIni and
' MakeZeroIfNull, and SaveProgramSettings writes them back through writeIni, which rewrites the
' whole file on each call. The waiting routines call Application.DoEvents in a loop, so events,
' including browser events that set a Tag, can still fire while the caller is blocked.
Option Explicit On

Module modProgram
    Dim msModuleName As String = "modProgram"


    ''' <summary>
    ''' Of these fields, the load and save routines only read or write ID, SiteName and IpAddress.
    ''' An ID of 0 marks a site not yet stored.
    ''' </summary>
    Public Structure Site_Structure
        Public ID As Long
        Public SiteName As String
        Public IpAddress As String
        Public UserName As String
        Public Password As String
    End Structure

    Public SelectedSite As Site_Structure
    ''' <summary>
    ''' These defaults hold only until LoadProgramSettings runs, and its fallbacks differ: a missing
    ''' key gives 2 days at startup, not 1.
    ''' </summary>
    Public giNumberOfDaysToDisplayAtStartup As Integer = 1
    Public gbImportAllDaysByDefault As Boolean = True
    Public giNumberOfDaysToImportByDefault As Integer = 2

    ''' <summary>
    ''' Strips commas and spaces before converting, so "1,234" gives 1234. Nothing gives 0. Text
    ''' that is still not numeric gives ValueIfNull as a Double when ValueIfNull is not empty, and 0
    ''' otherwise. If ValueIfNull itself cannot be converted, the error is logged and 0 is returned.
    ''' </summary>
    Public Function MakeZeroIfNull(ByVal oValue As Object, Optional ByVal ValueIfNull As Object = "") As Double
        Dim dRes As Double = 0
        Try
            If IsNothing(oValue) Then
            Else
                oValue = oValue.ToString.Replace(",", "").Replace(" ", "")
                If IsNumeric(oValue) Then
                    Return CType(oValue, Double)
                Else
                    If ValueIfNull <> "" Then Return CType(ValueIfNull, Double)
                End If

            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "MakeZeroIfNull", ex.Message, Erl)
        End Try
        Return dRes
    End Function

    ''' <summary>
    ''' Compares each item's Value without regard to case and selects the first match. With no
    ''' match, the selection is left unchanged. An item without a Value member throws under late
    ''' binding, which is swallowed, so the method returns False.
    ''' </summary>
    Public Function SelectComboItemByValue(ByVal MyComboBox As Object, ByVal sValue As String) As Boolean
        Dim bRes As Boolean = False
        Try
            For i As Integer = 0 To MyComboBox.Items.Count - 1
                Dim obj As Object = MyComboBox.Items(i)
                If (obj.Value.ToString.ToUpper = sValue.ToUpper) Then
                    MyComboBox.SelectedIndex = i
                    bRes = True
                    Exit For
                End If
            Next
        Catch ex As Exception

        End Try
        Return bRes
    End Function

    ''' <summary>
    ''' Spins on a Stopwatch while pumping messages, so the form keeps painting and handling input.
    ''' Event handlers can therefore run during the wait. A value of 0 or less returns at once.
    ''' </summary>
    Public Sub Wait(WaitInSeconds As Integer)
        Try
            Dim startTime = New Stopwatch
            startTime.Start()
            While startTime.ElapsedMilliseconds < WaitInSeconds * 1000
                Application.DoEvents()
            End While
            startTime.Stop()

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' MouseWait and MouseGo bracket long work: the wait cursor stays until MouseGo is called on
    ''' the same form.
    ''' </summary>
    Public Sub MouseWait(ByRef MyForm As Form)
        MyForm.Cursor = Cursors.WaitCursor
    End Sub
    Public Sub MouseGo(ByRef MyForm As Form)
        MyForm.Cursor = Cursors.Default
    End Sub

    Public Function ConfirmDeletion(Optional ByVal sMessage As String = "Are you sure you want to delete?") As Boolean
        Dim bRes As Boolean = False
        Try
            ' Only Yes returns True. Choosing No returns False.
            If MsgBox(sMessage, vbYesNo) = vbYes Then bRes = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "ConfirmDeletion", ex.Message, Erl)
        End Try
        Return bRes
    End Function

    ''' <summary>
    ''' The settings file sits beside the executable and is named after the assembly, as the logs are.
    ''' </summary>
    Public gsIniFile As String = My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & ".ini"

    ''' <summary>
    ''' Reads sKey from [sGroup], ignoring case. A missing file, group or key gives sDefault.
    ''' </summary>
    Public Function ReadIni(ByVal sGroup As String, ByVal sKey As String, ByVal sDefault As String) As String
        If Not IO.File.Exists(gsIniFile) Then Return sDefault
        Dim sSection As String = ""
        For Each sLine As String In IO.File.ReadAllLines(gsIniFile)
            ' The current section is tracked as each header is passed, so a key only matches under
            ' the group opened most recently, and the first match wins.
            If sLine.Trim.StartsWith("[") Then
                sSection = sLine.Trim.Trim("["c, "]"c)
            ElseIf IniSame(sSection, sGroup) And IniSame(IniKey(sLine), sKey) Then
                ' Everything after the first "=" is the value, trimmed, so "Days = 3" gives "3"
                ' and a value may itself contain "=".
                Return sLine.Substring(sLine.IndexOf("=") + 1).Trim
            End If
        Next
        Return sDefault
    End Function

    ''' <summary>
    ''' Sets sKey in [sGroup] to sValue, adding the group or the key when missing.
    ''' </summary>
    Public Sub writeIni(ByVal sGroup As String, ByVal sKey As String, ByVal sValue As String)
        Dim lines As New List(Of String)
        If IO.File.Exists(gsIniFile) Then lines.AddRange(IO.File.ReadAllLines(gsIniFile))
        ' FindIndex returns -1 when the header is missing, making i 0, which signals that a new
        ' header must be appended. Otherwise i is the line after the header; a header at index 3
        ' gives 4.
        Dim i As Integer = lines.FindIndex(Function(s) IniSame(s.Trim, "[" & sGroup & "]")) + 1
        If i = 0 Then
            lines.Add("[" & sGroup & "]")
            i = lines.Count
        End If
        ' Scans forward until the next header, the end of the list or a line with a matching key,
        ' so a new key lands at the end of its own group rather than at the end of the file.
        While i < lines.Count AndAlso Not lines(i).Trim.StartsWith("[") AndAlso Not IniSame(IniKey(lines(i)), sKey)
            i += 1
        End While
        If i < lines.Count AndAlso IniSame(IniKey(lines(i)), sKey) Then
            ' The line is rebuilt as key=value, so any spacing or different casing in the old key
            ' is replaced by sKey.
            lines(i) = sKey & "=" & sValue
        Else
            lines.Insert(i, sKey & "=" & sValue)
        End If
        ' The whole file is rewritten on every call, so saving three settings means three full
        ' reads and writes.
        IO.File.WriteAllLines(gsIniFile, lines)
    End Sub

    Private Function IniKey(ByVal sLine As String) As String
        If sLine.Contains("=") Then Return sLine.Substring(0, sLine.IndexOf("=")).Trim
        Return Nothing
    End Function

    ''' <summary>
    ''' Two Nothing values count as equal. With a real key, a line lacking "=" gives Nothing from
    ''' IniKey and never matches.
    ''' </summary>
    Private Function IniSame(ByVal sA As String, ByVal sB As String) As Boolean
        Return String.Equals(sA, sB, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Keeps the window alive until the browser's DocumentCompleted has set its Tag to a URL holding
    ''' sUrlPart, and returns True then. Returns False once iSeconds have passed, showing
    ''' sTimeoutMessage first when bShowTimeoutMessage is True.
    ''' </summary>
    Public Function WaitForPageToComplete(ByVal MyBrowser As WebBrowser, ByVal sUrlPart As String, ByVal bShowTimeoutMessage As Boolean, ByVal iSeconds As Integer, ByVal sTimeoutMessage As String) As Boolean
        Dim startTime = Stopwatch.StartNew
        While startTime.ElapsedMilliseconds < iSeconds * 1000
            ' Appending "" turns a Tag of Nothing into an empty string, so Contains can run before
            ' any page has loaded. The match is case-sensitive.
            If (MyBrowser.Tag & "").Contains(sUrlPart) Then Return True
            Application.DoEvents()
        End While
        If bShowTimeoutMessage Then MsgBox(sTimeoutMessage)
        Return False
    End Function

    ''' <summary>
    ''' The integer settings pass through MakeZeroIfNull, so a non-numeric entry becomes 0 rather
    ''' than failing. CInt rounds to even, so "2.5" gives 2 and "3.5" gives 4. CBool has no such
    ''' guard: a value like "maybe" throws and is logged, the method returns False, and the last
    ''' setting keeps its previous value.
    ''' </summary>
    Public Function LoadProgramSettings() As Boolean
        Dim bRes As Boolean = False
        Try

            Dim sGroup As String = "Settings"
            giNumberOfDaysToDisplayAtStartup = CInt(MakeZeroIfNull(ReadIni(sGroup, "NumberOfDaysToDisplayAtStartup", "2")))
            gbImportAllDaysByDefault = CBool(ReadIni(sGroup, "ImportAllDaysByDefault", "True"))
            giNumberOfDaysToImportByDefault = CInt(MakeZeroIfNull(ReadIni(sGroup, "NumberOfDaysToImportByDefault", "2")))

            bRes = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "LoadProgramSettings", ex.Message, Erl)
        End Try
        Return bRes
    End Function

    ''' <summary>
    ''' CStr stores the Boolean as "True" or "False", which CBool reads back when the settings are
    ''' loaded.
    ''' </summary>
    Public Function SaveProgramSettings() As Boolean
        Dim bRes As Boolean = False


        Try
            Dim sGroup As String = "Settings"
            writeIni(sGroup, "NumberOfDaysToDisplayAtStartup", CStr(giNumberOfDaysToDisplayAtStartup))
            writeIni(sGroup, "ImportAllDaysByDefault", CStr(gbImportAllDaysByDefault))
            writeIni(sGroup, "NumberOfDaysToImportByDefault", CStr(giNumberOfDaysToImportByDefault))

            bRes = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "LoadProgramSettings", ex.Message, Erl)
        End Try
        Return bRes
    End Function


    ''' <summary>
    ''' Builds tab-separated text: a row of column titles, then a row of "=" matching each title's
    ''' length (a "Name" column gets "===="), then one row per item, or per selected item when
    ''' OnlySelected is True. Every row ends with a tab. An item with fewer subitems than columns
    ''' makes SubItems(i) throw; the error is logged and nothing is copied.
    ''' </summary>
    Public Function CopyListViewToClipBoard(ByRef MyList As ListView, Optional ByVal OnlySelected As Boolean = True) As Boolean
        Dim bRes As Boolean = False
        Dim sClip As String = ""
        Try
            Dim ColCount = MyList.Columns.Count
            For i = 0 To ColCount - 1
                sClip &= MyList.Columns(i).Text & vbTab
            Next
            sClip &= vbCrLf

            For i = 0 To ColCount - 1
                sClip &= Space(MyList.Columns(i).Text.Length).Replace(" ", "=") & vbTab
            Next
            sClip &= vbCrLf

            For Each item As ListViewItem In MyList.Items

                If OnlySelected Then
                    If item.Selected Then
                        For i = 0 To ColCount - 1
                            sClip &= item.SubItems(i).Text & vbTab
                        Next
                        sClip &= vbCrLf
                    End If
                Else
                    For i = 0 To ColCount - 1
                        sClip &= item.SubItems(i).Text & vbTab
                    Next
                    sClip &= vbCrLf
                End If

            Next
            Clipboard.SetText(sClip)
            bRes = True

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "CopyListViewToClipBoard", ex.Message, Erl)
        End Try
        Return bRes
    End Function

    ''' <summary>
    ''' Errors only go to the debug output, and items handled before an error keep their new state.
    ''' </summary>
    Public Sub SelectUnselectAllInListView(ByRef MyList As ListView, ByVal bDoSelect As Boolean)
        Try
            For Each item As ListViewItem In MyList.Items
                item.Selected = bDoSelect
            Next
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try
    End Sub

End Module
