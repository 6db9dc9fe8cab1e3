''' <summary>
''' Edits three program settings in a modal dialog. LoadTheForm copies the globals into the
''' controls, shows the dialog owned by the calling form, and returns mbOK once it closes.
''' cmdSave_Click converts both counts, writes the globals, persists them with SaveProgramSettings
''' and sets mbOK before closing. Cancel or any failed save leaves mbOK False, and LoadTheForm
''' resets it on each call so an earlier save doesn't carry over.
''' </summary>
Public Class frmSettings

    Dim msModuleName As String = "frmSettings"
    Dim mbOK As Boolean = False

    Private Sub frmSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
    Public Function LoadTheForm(ByRef ID As String, ByRef CallingForm As Form) As Boolean
        LoadTheForm = False
        Try
            mbOK = False
            txtNumberOfDaysToDisplayAtStartup.Text = CStr(giNumberOfDaysToDisplayAtStartup)
            chkImportAllDaysByDefault.Checked = gbImportAllDaysByDefault
            txtHowManyDaysToImportByDefault.Text = CStr(giNumberOfDaysToImportByDefault)

            ' ShowDialog blocks until Save or Cancel closes the form, so mbOK is read only after
            ' the user has finished.
            Me.ShowDialog(CallingForm)

            LoadTheForm = mbOK
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "LoadTheForm", ex.Message, Erl())
        End Try
    End Function

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub chkImportAllDaysByDefault_CheckedChanged(sender As Object, e As EventArgs) Handles chkImportAllDaysByDefault.CheckedChanged
        ' The import count only matters when not importing all days, so its panel is disabled
        ' while the box is checked.
        Panel_HowManyDaysToImportByDefault.Enabled = Not chkImportAllDaysByDefault.Checked
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click

        Try
            ' A blank count makes CInt throw: it is logged and the dialog stays open, and both counts
            ' are converted before any global is assigned.
            Dim iDaysToImport As Integer = CInt(txtHowManyDaysToImportByDefault.Text)
            ' The import count is converted even when its panel is disabled, so that box must
            ' still hold a number.
            giNumberOfDaysToDisplayAtStartup = CInt(txtNumberOfDaysToDisplayAtStartup.Text)
            gbImportAllDaysByDefault = chkImportAllDaysByDefault.Checked
            giNumberOfDaysToImportByDefault = iDaysToImport
            SaveProgramSettings()
            mbOK = True
            Me.Close()

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "cmdSave_Click", ex.Message, Erl())
        End Try
    End Sub

End Class
