''' <summary>
''' A modal date picker. LoadTheForm seeds the calendar, shows the form over the calling form, and
''' copies the chosen dates back through its ByRef arguments only when Select or a double-click
''' closed it. Cancel or closing the window leaves the dates untouched and returns False.
''' </summary>
Public Class frmDatePicker
    Dim msModuleName As String = "frmDatePicker"
    Dim mbOK As Boolean = False

    Private Sub frmDatePicker_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Public Function LoadTheForm(ByRef FromDate As Date,
                                ByRef CallingForm As Form,
                       Optional ByRef ToDate As Date = Nothing, Optional DoingFrom As Boolean = True, Optional sCaption As String = "") As Boolean
        Dim bReturn As Boolean = False

        Try
            ' The form is reused, so an earlier Select must not count for this showing.
            mbOK = False
            Me.MonthCalendar1.SelectionStart = FromDate.Date

            If sCaption <> "" Then Me.Text = sCaption

            ' An omitted ToDate is Nothing, which is Date.MinValue. In that case SelectionEnd is
            ' left as it was after SelectionStart was set.
            If ToDate = Nothing Then
            Else
                Me.MonthCalendar1.SelectionEnd = ToDate.Date
            End If

            Me.ShowDialog(CallingForm)

            If mbOK Then
                ' A single-day pick goes into FromDate or ToDate according to DoingFrom. A range
                ' overrides both: picking the 3rd to the 5th gives From = 3rd and To = 5th
                ' whatever DoingFrom is.
                If DoingFrom Then
                    FromDate = Me.MonthCalendar1.SelectionStart.Date
                Else
                    ToDate = Me.MonthCalendar1.SelectionStart.Date
                End If
                If Me.MonthCalendar1.SelectionStart.Date = Me.MonthCalendar1.SelectionEnd.Date Then
                Else
                    FromDate = Me.MonthCalendar1.SelectionStart.Date
                    ToDate = Me.MonthCalendar1.SelectionEnd.Date

                End If

            End If

            bReturn = mbOK

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "LoadTheForm", ex.Message, Erl())

        End Try
        Return bReturn

    End Function

    ''' <summary>
    ''' mbOK stays False, so LoadTheForm returns False and the dates are not changed.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdSelect_Click(sender As Object, e As EventArgs) Handles cmdSelect.Click
        mbOK = True
        Me.Close()

    End Sub
    Private Sub MonthCalendar1_DateChanged(sender As Object, e As DateRangeEventArgs) Handles MonthCalendar1.DateChanged

    End Sub

    Private Sub MonthCalendar1_DoubleClick(sender As Object, e As EventArgs) Handles MonthCalendar1.DoubleClick
        ' A double-click acts exactly like pressing Select.
        Call cmdSelect_Click(Nothing, Nothing)
    End Sub
End Class
