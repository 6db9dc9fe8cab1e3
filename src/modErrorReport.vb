''' <summary>
''' Appends timestamped entries to two text files that sit beside the executable and are named after
''' the assembly. Errors are written as a multi-line block and general messages as a single line.
''' Each call opens, writes and closes its file itself, and any failure, such as a locked file,
''' makes the call return False instead of raising. Both routines also echo the entry to the debug
''' output.
''' </summary>
Module modErrorReport

    ''' <summary>
    ''' Both paths are built once, when the module is first used, and reassigning either one
    ''' redirects all later entries.
    ''' </summary>
    Public gsErrorLogFile As String = My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & "_ErrorLog.txt"
    Public gsLogFile As String = My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & "_Log.txt"

    ''' <summary>
    ''' ERL defaults to 0 when the caller has no line number to give.
    ''' </summary>
    Public Function WriteToErrorLog(ByVal sModuleName As String _
                                  , ByVal sRoutine As String _
                                  , ByVal sText As String _
                                  , Optional ByVal ERL As Long = 0) As Boolean
        Dim bRes As Boolean = False
        Try
            Dim sEntry = ""
            sEntry &= "Date/Time: " & Format(Now, "yyyy-MM-dd HH:mm:ss") & vbCrLf
            sEntry &= "Module Name: " & sModuleName & vbCrLf
            sEntry &= "Routine: " & sRoutine & vbCrLf
            sEntry &= "Line Number: " & ERL & vbCrLf
            sEntry &= "Message: " & sText & vbCrLf
            ' Together with the vbCrLf added on write, this separator ends each block with two
            ' blank lines.
            sEntry &= "----------------------------------------------" & vbCrLf & vbCrLf
            Debug.Print(sEntry)

            Dim file As System.IO.StreamWriter
            Dim fiLogFile As IO.FileInfo = New System.IO.FileInfo(gsErrorLogFile)
            ' Either branch yields a writer that adds to the end of the file, creating the file on
            ' the first entry.
            If fiLogFile.Exists Then
                file = IO.File.AppendText(gsErrorLogFile)
            Else
                file = IO.File.CreateText(gsErrorLogFile)
            End If
            file.Write(sEntry & vbCrLf)
            file.Flush()
            file.Close()
            file = Nothing

            bRes = True
        Catch ex As Exception
            bRes = False
        End Try
        Return bRes
    End Function

    Public Function WriteToLog(ByVal sText As String) As Boolean
        Dim bRes As Boolean = False
        Try

            Dim sEntry = ""
            ' Each message becomes one tab-separated line, and the extra vbCrLf added on write
            ' leaves a blank line after it.
            sEntry &= Format(Now, "yyyy-MM-dd HH:mm:ss") & vbTab & sText & vbCrLf
            Debug.Print(sEntry)

            Dim file As System.IO.StreamWriter
            Dim fiLogFile As IO.FileInfo = New System.IO.FileInfo(gsLogFile)
            If fiLogFile.Exists Then
                file = IO.File.AppendText(gsLogFile)
            Else
                file = IO.File.CreateText(gsLogFile)
            End If
            file.Write(sEntry & vbCrLf)
            file.Flush()
            file.Close()
            file = Nothing

            bRes = True
        Catch ex As Exception
            bRes = False
        End Try
        Return bRes
    End Function


End Module
