''' <summary>
''' Lets a caller take a snapshot of the selected rows of a ListView and restore that selection
''' after the list is reloaded. The constructor records the Text of every selected row.
''' ReSetSelectedRows later selects each row whose Text equals any saved value. Matching is by Text
''' only, so every row sharing a saved text is selected.
''' </summary>
Public Class RememberSelectListItem
    Dim msModuleName As String = "RememberSelectListItem"
    Dim moMyList As ListView
    ''' <summary>
    ''' Stays Nothing when no row was selected, which makes ReSetSelectedRows do nothing. Otherwise
    ''' it holds one entry per selected row, in list order.
    ''' </summary>
    Dim oSelected() = Nothing


    Sub New(ByRef MyListView As ListView)
        Try
            moMyList = MyListView
            SaveSelectedRow()
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "New", ex.Message, Erl())

        End Try
    End Sub

    ''' <summary>
    ''' Exceptions here are ignored rather than logged, so a failure leaves only the rows saved so
    ''' far.
    ''' </summary>
    Private Sub SaveSelectedRow()
        Try
            If moMyList.SelectedItems.Count > 0 Then
                For Each item As ListViewItem In moMyList.Items
                    If item.Selected = True Then
                        Dim i As Integer
                        'Increase the Size by 1
                        If oSelected Is Nothing Then
                            i = 0
                        Else
                            i = oSelected.Length
                        End If
                        ' Grows the array by one slot for each selected row while keeping earlier
                        ' entries. For example, three selected rows give lengths 1, 2 and then 3.
                        ReDim Preserve oSelected(i)

                        oSelected(i) = item.Text

                    End If
                Next

            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' The item count is checked on the ListView given to the constructor, but the loop walks
    ''' MyList. Existing selections are not cleared, so matching rows are added to whatever is
    ''' already selected.
    ''' </summary>
    Public Sub ReSetSelectedRows(ByRef MyList As ListView)
        Try
            If oSelected Is Nothing Then Return
            If moMyList.Items.Count > 0 Then
                For Each MyListItem As ListViewItem In MyList.Items
                    For Each sMyValue In oSelected
                        ' Each saved value goes through ToString because the array is untyped
                        ' Object.
                        If MyListItem.Text = sMyValue.ToString Then
                            MyListItem.Selected = True
                            MyListItem.EnsureVisible()

                        End If
                    Next

                Next

            End If
        Catch ex As Exception

        End Try

    End Sub

End Class
