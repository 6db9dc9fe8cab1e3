Option Explicit On

Module modProgram
    Dim msModuleName As String = "modProgram"


    ''' <summary>
    ''' An ID of 0 marks a site that has not been saved yet, and InsertOrUpdateSite inserts it.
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
    ''' These values stand until LoadProgramSettings replaces them. This one starts at 1, while the
    ''' INI fallback is 2.
    ''' </summary>
    Public giNumberOfDaysToDisplayAtStartup As Integer = 1
    Public gbImportAllDaysByDefault As Boolean = True
    Public giNumberOfDaysToImportByDefault As Integer = 2

    ''' <summary>
    ''' Commas and spaces are removed before the numeric test, so "1, 234" gives 1234. Nothing gives
    ''' 0. Non-numeric text gives ValueIfNull as a Double when it is not empty, otherwise 0. A
    ''' failed conversion is logged and returns 0.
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
    ''' Matches on the Value of each item, ignoring case, so the items must expose Value, as
    ''' ComboBoxItem does. Returns False when nothing matches.
    ''' </summary>
    Public Function SelectComboItemByValue(ByVal MyComboBox As Object, ByVal sValue As String) As Boolean
        Dim bRes As Boolean = False
        Try
            For i As Integer = 0 To MyComboBox.Items.Count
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

    Public Sub MouseWait(ByRef MyForm As Form)
        MyForm.Cursor = Cursors.WaitCursor
    End Sub
    Public Sub MouseGo(ByRef MyForm As Form)
        MyForm.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns True only when the user picks Yes.
    ''' </summary>
    Public Function ConfirmDeletion(Optional ByVal sMessage As String = "Are you sure you want to delete?") As Boolean
        Dim bRes As Boolean = False
        Try
            If MsgBox(sMessage, vbYesNo) = vbYes Then bRes = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "ConfirmDeletion", ex.Message, Erl)
        End Try
        Return bRes
    End Function

    Public Function LoadProgramSettings() As Boolean
        Dim bRes As Boolean = False
        Try

            Dim sGroup As String = "Settings"
            ' A missing key falls back to 2, and non-numeric text becomes 0. If CBool fails on the
            ' next line, the remaining setting keeps its previous value and False is returned.
            giNumberOfDaysToDisplayAtStartup = CInt(MakeZeroIfNull(ReadIni(sGroup, "NumberOfDaysToDisplayAtStartup", CStr(2))))
            gbImportAllDaysByDefault = CBool(ReadIni(sGroup, "ImportAllDaysByDefault", CStr(True)))
            giNumberOfDaysToImportByDefault = CInt(MakeZeroIfNull(ReadIni(sGroup, "NumberOfDaysToImportByDefault", CStr(2))))

            bRes = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "LoadProgramSettings", ex.Message, Erl)
        End Try
        Return bRes
    End Function

    Public Function SaveProgramSettings() As Boolean
        Dim bRes As Boolean = False


        Try
            Dim sGroup As String = "Settings"
            ' CStr writes Booleans as True or False, which CBool reads back.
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
    ''' Builds tab-separated text: a header row, a row of "=" matching each header's length, then
    ''' one row per item. Each item needs at least as many subitems as there are columns. Clipboard
    ''' access must happen on the UI thread.
    ''' </summary>
    Public Function CopyListViewToClipBoard(ByRef MyList As ListView, Optional ByVal OnlySelected As Boolean = True) As Boolean
        Dim bRes As Boolean = False
        Dim sClip As String = ""
        Try
            Dim ColCount = MyList.Columns.Count
            Dim itemCnt As Integer = 0
            For i = 0 To ColCount - 1
                sClip &= MyList.Columns(i).Text & vbTab
            Next
            sClip &= vbCrLf

            For i = 0 To ColCount - 1
                ' This gives one "=" per header character; for example, "Name" becomes "====".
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

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "CopyListViewToClipBoard", ex.Message, Erl)
        End Try
        Return bRes
    End Function

    ''' <summary>
    ''' Sets Selected on every item, whether it was already selected or not.
    ''' </summary>
    Public Sub SelectUnselectAllInListView(ByRef MyList As ListView, ByVal bDoSelect As Boolean)
        Try
            Dim itemCnt As Integer = 0
            For Each item As ListViewItem In MyList.Items
                item.Selected = bDoSelect
            Next
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try
    End Sub

End Module
