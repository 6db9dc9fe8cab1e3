Imports System.Reflection
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Gives each test an empty folder for data.db, the settings file and the logs, and drives the
''' program's forms as a user would: handlers are called as the toolbar would call them, and modal
''' dialogs are answered once they show.
''' </summary>
Public MustInherit Class ProgramTest
    Implements IDisposable

    Protected ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "fcr_" & Guid.NewGuid.ToString("N"))

    Protected Sub New()
        IO.Directory.CreateDirectory(Folder)
        gsDatabasePath = Folder & "\data.db"
        gsIniFile = Folder & "\settings.ini"
        gsErrorLogFile = Folder & "\ErrorLog.txt"
        gsLogFile = Folder & "\Log.txt"
        ' As the main window's Load does; the program's own OleDbConnection, which the framework's shadows.
        db = Activator.CreateInstance(GetType(frmCallReport).Assembly.GetType("System.Data.OleDb.OleDbConnection"))
        SelectedSite = New Site_Structure
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        IO.Directory.Delete(Folder, True)
    End Sub

    Protected ReadOnly Property ErrorLog As String
        Get
            Return If(IO.File.Exists(gsErrorLogFile), IO.File.ReadAllText(gsErrorLogFile), "")
        End Get
    End Property

    ''' <summary>
    ''' Calls a form's private event handler, as a click on its control would.
    ''' </summary>
    Protected Shared Sub Click(ByVal target As Object, ByVal handler As String)
        target.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {Nothing, EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Runs answer on the next modal dialog of type T that shows; dispose the timer returned to stop waiting.
    ''' </summary>
    Protected Shared Function WhenShown(Of T As Form)(ByVal answer As Action(Of T)) As Timer
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim shown = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible AndAlso f.Modal)
                                   If shown IsNot Nothing Then
                                       timer.Dispose()
                                       answer(shown)
                                   End If
                               End Sub
        timer.Start()
        Return timer
    End Function

    ''' <summary>
    ''' Reads data.db straight from SQLite, one row a string with its fields joined by |.
    ''' </summary>
    Protected Shared Function Query(ByVal sSql As String) As List(Of String)
        Dim rows As New List(Of String)
        Using con As New SqliteConnection("Data Source=" & gsDatabasePath.Replace("\", "/")), cmd As New SqliteCommand(sSql, con)
            con.Open()
            Using reader = cmd.ExecuteReader()
                While reader.Read()
                    rows.Add(String.Join("|", Enumerable.Range(0, reader.FieldCount).Select(Function(i) reader.GetValue(i).ToString)))
                End While
            End Using
        End Using
        Return rows
    End Function

    Protected Shared Function NewSite(ByVal sName As String, ByVal sAddress As String) As Long
        Dim site As New Site_Structure With {.SiteName = sName, .IpAddress = sAddress}
        InsertOrUpdateSite(site)
        Return site.ID
    End Function

    ''' <summary>
    ''' Stores one call event as the import does. sConnection is a code letter and an extension.
    ''' </summary>
    Protected Shared Function NewCall(ByVal lSite As Long, ByVal sType As String, ByVal sLog As String, ByVal sEvent As String, ByVal dDay As Date, ByVal sConnection As String) As Boolean
        Dim c As New frmDownloadCDR.Call_Structure With {
            .tblSites_ID = lSite, .Type = sType, .Log_Number = sLog, .Event_c = sEvent,
            .Date_In = Format(dDay, "yyyy-MM-dd"), .Time_In = "09:00", .Call_Duration = "00:01:00",
            .Connection_Code = sConnection.Substring(0, 1), .ExtensionNumber = sConnection.Substring(1),
            .Phone_Number = "5145550100", .Caller_ID = "CALLER", .Line = "1"}
        Return New frmDownloadCDR().InsertUpdateCdrIn(c)
    End Function
End Class
