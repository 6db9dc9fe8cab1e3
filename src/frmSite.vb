' Edits one row of tblSites in a modal dialog. LoadTheForm keeps the ID in lblID, clears the
' fields and calls LoadTheRecord to fill them through the shared connection db. It shows the
' dialog only if that read succeeded, then returns mbOK. Save builds a Site_Structure from lblID
' and the text boxes and passes it to InsertOrUpdateSite. Only a successful call sets mbOK and
' closes the form.
Imports System.Data.OleDb
Public Class frmSite

    Dim msModuleName As String = "frmSite"
    Dim mbOK As Boolean = False

    ''' <summary>
    ''' Open the Edit or Insert Form
    ''' </summary>
    Public Function LoadTheForm(ByRef ID As String, ByRef CallingForm As Form) As Boolean
        LoadTheForm = False
        Try
            lblID.Text = ID
            txtIpAddress.Text = ""
            txtSiteName.Text = ""

            ' A record that can't be read is not offered for editing, so a save can't blank it.
            If LoadTheRecord(CLng(ID)) Then
                Me.ShowDialog(CallingForm)
            End If

            LoadTheForm = mbOK
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "LoadTheForm", ex.Message, Erl())
        End Try
    End Function
    Private Sub frmSite_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Load the data into the controls
    ''' </summary>
    Public Function LoadTheRecord(ByVal ID As Long) As Boolean
        LoadTheRecord = False

        Dim oleDbCmd As New OleDbCommand
        Dim oleDbResults As OleDbDataReader = Nothing

        Try

            Dim sql = ""
            sql += " SELECT *  "
            sql += " FROM tblSites   "
            ' ID is a Long, so only a number is spliced into the SQL text.
            sql += " WHERE ID = " & ID & "; "

            oleDbCmd = New OleDbCommand(sql, db)
            oleDbResults = oleDbCmd.ExecuteReader

            If oleDbResults.HasRows Then
                ' If several rows matched, the last one read fills the boxes.
                While oleDbResults.Read
                    txtSiteName.Text = oleDbResults("SiteName").ToString
                    txtIpAddress.Text = oleDbResults("IpAddress").ToString
                End While
            End If
            ' True also when no row matched, leaving the cleared fields, so an unknown ID still
            ' opens an empty dialog.
            LoadTheRecord = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "LoadTheRecord", ex.Message, Erl())

        Finally
            oleDbCmd.Dispose()
            oleDbCmd = Nothing
            ' The reader is closed here, after the command has already been disposed.
            If oleDbResults IsNot Nothing Then oleDbResults.Close()
            oleDbResults = Nothing
        End Try

    End Function

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click

        Try

            Dim o As Site_Structure
            o = New Site_Structure
            ' lblID carries the ID given to LoadTheForm through to the save.
            o.ID = CLng(lblID.Text)
            o.SiteName = txtSiteName.Text
            o.IpAddress = txtIpAddress.Text

            ' On a False result the dialog stays open and mbOK stays False, so the user can
            ' correct the fields and retry.
            If InsertOrUpdateSite(o) Then
                mbOK = True
                Me.Close()
            End If

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "cmdSave_Click", ex.Message, Erl())
        End Try
    End Sub


End Class
