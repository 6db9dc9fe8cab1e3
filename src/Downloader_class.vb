Imports System.Net

Public Class Downloader_class
    ''' <summary>
    ''' Passed as the module name to WriteToErrorLog from every Catch in this class.
    ''' </summary>
    Dim msModuleName As String = "Downloader_class"

    ''' <summary>
    ''' WithEvents binds the two Handles methods below. The completed handler disposes this client,
    ''' so each instance serves one download.
    ''' </summary>
    Private WithEvents wc As New WebClient
    ''' <summary>
    ''' Late-bound. At run time it must expose Visible and Value.
    ''' </summary>
    Dim moProgressbar
    ''' <summary>
    ''' Late-bound. At run time it must expose Text, BackColor and Invalidate.
    ''' </summary>
    Dim moStatusLabel
    ''' <summary>
    ''' Only the completed handler sets this. The constructor polls it until it is no longer
    ''' Nothing.
    ''' </summary>
    Dim moCompleted As System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' Returns True only when every step succeeds. Any exception, such as a label without a Text
    ''' member, is logged and False is returned.
    ''' </summary>
    Private Function SetStatus(ByVal sText As String,
                      Optional ByVal cBackColor As System.Drawing.Color = Nothing) As Boolean
        SetStatus = False

        Try
            moStatusLabel.Text = sText
            ' An omitted color is the default Color, which equals Nothing, so the label goes back
            ' to SystemColors.Control.
            If cBackColor = Nothing Then
                moStatusLabel.BackColor = SystemColors.Control
            Else
                moStatusLabel.BackColor = cBackColor
            End If

            moStatusLabel.Invalidate()

            Wait(1)

            SetStatus = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "SetStatus", ex.Message, Erl())

        End Try


    End Function


    ''' <summary>
    ''' The whole job runs inside the constructor, in this order: delete the old target, probe the
    ''' URL, start the async download, poll until the completion handler stores its result, then
    ''' optionally launch the file.
    ''' </summary>
    Sub New(sSourceURL As String, sTarget As String, ByRef oProgressBar As Object, ByRef oStatusLabel As Object, Optional DeleteTargetBefore As Boolean = True, Optional RunTargetAfter As Boolean = False, Optional WaitForRun As Boolean = False)
        Try
            moProgressbar = oProgressBar
            moStatusLabel = oStatusLabel
            If DeleteTargetBefore Then
                If IO.File.Exists(sTarget) Then
                    SetStatus("Deleting " & sTarget & "...", Drawing.Color.Yellow)
                    IO.File.Delete(sTarget)
                End If

            End If

            SetStatus("Downloading...", Drawing.Color.Yellow)

            Dim uri = New Uri(sSourceURL)

            ' If the probe fails, the download never starts and the method returns without setting
            ' moCompleted, so the wait loop is skipped.
            If URLExists(sSourceURL) = True Then
10:             wc.DownloadFileAsync(uri, sTarget)
            Else
                SetStatus("Cannot Reach URL.", Drawing.Color.LightPink)
                Return
            End If

            While moCompleted Is Nothing
11:             Wait(1)
            End While
            ' On an error or a cancel, the completion handler has already shown "Download
            ' Failed.", so the method only returns and the file is not launched.
            If moCompleted.Error IsNot Nothing Or moCompleted.Cancelled Then Return

12:         If RunTargetAfter Then
                SetStatus("Running Download...", Drawing.Color.Yellow)
                ' A drive-qualified path such as "C:\tmp\setup.exe" goes through RunMyProcess,
                ' which can wait for exit. Any other target is started directly without waiting.
                If sTarget.Contains(":\") Then
                    RunMyProcess(sTarget, "", WaitForRun)

                Else
                    Process.Start(sTarget)
                End If

            End If
            SetStatus("Download Done.")
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "New", ex.Message, Erl())

        Finally

        End Try

    End Sub
    ''' <summary>
    ''' Returns True once the process starts, and when bWait is set, only after it exits. A missing
    ''' file shows a message box, but the start is still attempted and any exception is logged,
    ''' giving False.
    ''' </summary>
    Function RunMyProcess(ByVal sProgramPath As String, ByVal sArguments As String, Optional ByVal bWait As Boolean = False, Optional ByVal sWorkingFolder As String = "") As Boolean
        Dim bResult As Boolean = False

        Try
            Dim psi As New ProcessStartInfo

            If IO.File.Exists(sProgramPath) Then
                ' fine
            Else
                MsgBox(sProgramPath & " does not exist or is not accessible.")
            End If
            psi.UseShellExecute = True
            psi.FileName = sProgramPath
            If sArguments.Trim <> "" Then
                psi.Arguments = sArguments
            End If

            psi.WindowStyle = ProcessWindowStyle.Normal
            psi.WorkingDirectory = sWorkingFolder

            Using oProcess As Process = Process.Start(psi)
                If bWait Then
                    oProcess.WaitForExit()
                End If
            End Using

            bResult = True


        Catch ex As Exception
            WriteToErrorLog(msModuleName, "RunMyProcess", ex.Message, Erl())

        Finally

        End Try

        Return bResult

    End Function

    Private Sub wc_DownloadProgressChanged(sender As Object, e As System.Net.DownloadProgressChangedEventArgs) Handles wc.DownloadProgressChanged

        Try
            ' Update UI to show the progress
            If e.ProgressPercentage > 0 And e.ProgressPercentage < 100 Then
                moProgressbar.Visible = True
                moProgressbar.Value = e.ProgressPercentage
            Else
                moProgressbar.Visible = False
                moProgressbar.Value = 0
            End If

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "wc_DownloadProgressChanged", ex.Message, Erl())

        End Try

    End Sub

    Private Sub wc_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles wc.DownloadFileCompleted
        Try

            ' Update UI when operation completed
            moProgressbar.Visible = False
            moProgressbar.Value = 0
            ' Storing the args is what lets the constructor's wait loop exit.
            moCompleted = e
            If e.Error IsNot Nothing Or e.Cancelled Then
                SetStatus("Download Failed.", Drawing.Color.LightPink)
            Else
                SetStatus("Download Complete.")
            End If

            wc.Dispose()
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "wc_DownloadFileCompleted", ex.Message, Erl())
        End Try

    End Sub
    ''' <summary>
    ''' A HEAD request fetches headers only. The result is True only for status OK (200). Any
    ''' exception, including the WebException GetResponse raises for error statuses, yields False.
    ''' </summary>
    Private Function URLExists(ByVal url As String) As Boolean
        Dim request As WebRequest = WebRequest.Create(url)
        request.Method = "HEAD"

        Try
            Using response As HttpWebResponse = request.GetResponse()
                If response.StatusCode.ToString = "OK" Then
                    Return True
                Else
                    Return False
                End If
            End Using
        Catch
            Return False
        End Try
    End Function
End Class
