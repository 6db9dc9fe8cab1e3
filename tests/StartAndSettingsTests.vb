''' <summary>
''' Checks the main window's start and the settings dialog against the empty test folder. On start
''' the window must show the program's name, version and trial end in its title, with the toolbar
''' disabled, the expiry timer running and no database created. The settings tests save through
''' frmSettings and read back through LoadProgramSettings into the global settings. They also check
''' the defaults when no settings file exists and the rejection of a blank day count.
''' </summary>
Public Class StartAndSettingsTests
    Inherits ProgramTest

    <Fact>
    Public Sub StartOpensTheMainWindowExpired()
        Using main As New frmCallReport
            main.Show()
            Assert.EndsWith(", Trial Ending: 2024-09-01", main.Text)
            Assert.StartsWith("FortiCallReport, v.", main.Text)
            Assert.False(main.ToolStrip1.Enabled)
            Assert.True(main.TimerExpired.Enabled)
            ' The expired start is expected never to reach the database, so data.db must not
            ' exist.
            Assert.False(IO.File.Exists(gsDatabasePath))
        End Using
    End Sub

    <Fact>
    Public Sub SettingsSaveStoresThemAndLoadReadsThemBack()
        ' Saving 3 and then 7 shows that a second save replaces the value: 7 reads back, and the
        ' file holds a single NumberOfDaysToDisplayAtStartup line.
        For Each sDays As String In {"3", "7"}
            Using dialog As New frmSettings
                WhenShown(Of frmSettings)(Sub(f)
                                              f.txtNumberOfDaysToDisplayAtStartup.Text = sDays
                                              f.chkImportAllDaysByDefault.Checked = False
                                              f.txtHowManyDaysToImportByDefault.Text = "5"
                                              f.cmdSave.PerformClick()
                                          End Sub)
                Assert.True(dialog.LoadTheForm(0, Nothing))
            End Using
        Next
        ' The globals are first set away from the saved values, so the asserts prove the values
        ' were read from the file.
        giNumberOfDaysToDisplayAtStartup = 0 : gbImportAllDaysByDefault = True : giNumberOfDaysToImportByDefault = 0
        Assert.True(LoadProgramSettings())
        Assert.Equal(7, giNumberOfDaysToDisplayAtStartup)
        Assert.False(gbImportAllDaysByDefault)
        Assert.Equal(5, giNumberOfDaysToImportByDefault)
        Assert.Equal(1, IO.File.ReadAllLines(gsIniFile).Count(Function(l) l.StartsWith("NumberOfDaysToDisplayAtStartup=")))
    End Sub

    <Fact>
    Public Sub MissingSettingsFileGivesTheDefaults()
        ' Non-default values are set first, so the asserts show that a load with no settings file
        ' still succeeds and gives 2 days shown, import-all on and 2 days to import.
        giNumberOfDaysToDisplayAtStartup = 9 : gbImportAllDaysByDefault = False : giNumberOfDaysToImportByDefault = 9
        Assert.True(LoadProgramSettings())
        Assert.Equal(2, giNumberOfDaysToDisplayAtStartup)
        Assert.True(gbImportAllDaysByDefault)
        Assert.Equal(2, giNumberOfDaysToImportByDefault)
    End Sub

    <Fact>
    Public Sub BlankDayCountIsLoggedAndTheDialogStaysOpen()
        Dim bStayedOpen As Boolean = False
        Using dialog As New frmSettings
            WhenShown(Of frmSettings)(Sub(f)
                                          f.txtNumberOfDaysToDisplayAtStartup.Text = ""
                                          f.cmdSave.PerformClick()
                                          ' Read before Cancel closes the dialog: a blank count
                                          ' must leave it open after Save.
                                          bStayedOpen = f.Visible
                                          f.cmdCancel.PerformClick()
                                      End Sub)
            Assert.False(dialog.LoadTheForm(0, Nothing))
        End Using
        Assert.True(bStayedOpen)
        Assert.Contains("cmdSave_Click", ErrorLog)
        ' The rejected save logs an error naming cmdSave_Click, LoadTheForm returns False, and no
        ' settings file is written.
        Assert.False(IO.File.Exists(gsIniFile))
    End Sub
End Class
