' Keeps the application's Jet database file in line with the schema the code expects, and supplies
' small helpers that read, write and format values against it. VerifyApplicationVersion compares
' the running assembly version with the one stored in tblVersion. When they differ, it runs
' VerifyDatabase, which creates the file if it is absent and then tries to create each table,
' column, index and relationship. Each of those helpers catches its own error, so objects that
' already exist are skipped. Most helpers share the module-level connection db, which
' ConnectToDatabase creates and opens against gsDatabasePath on first use. Values go through
' converters such as StringToDB, DateToDB, FormToDatabase and ObjectToDatabase before they reach
' SQL text or parameters.
Imports System.Data.OleDb
Imports ADOX
Module modDatabases

    Private msModuleName As String = "modDatabases"

    ''' <summary>
    ''' The file sits beside the executable. ConnectToDatabase and CreateDatabase fall back to this
    ''' path whenever they are given an empty path.
    ''' </summary>
    Public gsDatabasePath As String = My.Application.Info.DirectoryPath & "\data.db"
    ''' <summary>
    ''' Nothing in this module opens this file on its own. It is reached only by passing it, with
    ''' dbTranslation, to ConnectToDatabase.
    ''' </summary>
    Public gsTranslationDatabasePath As String = My.Application.Info.DirectoryPath & "\translation.db"
    ''' <summary>
    ''' Shared by nearly every helper here. It starts as Nothing, and ConnectToDatabase creates and
    ''' opens it because it takes the connection ByRef. AddLookupRow, AddColumnToTable,
    ''' GetApplicationVersion and the query helpers use it without connecting first, so it must
    ''' already be open when they run.
    ''' </summary>
    Public db As OleDbConnection
    Public dbTranslation As OleDbConnection

    Structure Track_struc
        Dim ID As Long
        Dim tblAlbums_ID As Long
        Dim Track_Position As String
        Dim Track_Title As String
        Dim Track_Duration As String
    End Structure
    ''' <summary>
    ''' DataTypeName maps each member to a Jet SQL type word. AUTONUMBER_e also makes the column the
    ''' table's primary key.
    ''' </summary>
    Enum AccessDataType_e
        AUTONUMBER_e
        BYTE_e
        CURRENCY_e
        DATETIME_e
        INTEGER_e
        LONG_e
        MEMO_e
        SINGLE_e
        TEXT_e
        YESNO_e
    End Enum
    ''' <summary>
    ''' Runs every schema step each time it is called, and it can be run again on an existing file.
    ''' CreateAccessTable, AddColumnToTable, AddRelationshipToDatabase and AddIndexToTable each
    ''' catch the error Jet raises for an existing object and return False, so only missing pieces
    ''' are added. Because every helper handles its own errors, the result is True unless something
    ''' outside them throws.
    ''' </summary>
    Public Function VerifyDatabase() As Boolean
        VerifyDatabase = False
        Try

            'Database Created
            CreateDatabase()
            ' CreateDatabase must run first. It builds an empty file only when none exists at
            ' gsDatabasePath, and every later step works on db opened against that path.
            Dim sTableName As String = ""

            '-------------------------- tblSites
            sTableName = "tblSites"
            ' Each table starts with only an ID COUNTER PRIMARY KEY column. This call also opens
            ' db, which the AddColumnToTable calls below need, since they do not connect
            ' themselves.
            CreateAccessTable(sTableName)

            ' The extra text is appended after the type word, giving TEXT (150), which is the
            ' column's maximum length in characters.
            AddColumnToTable(sTableName, "SiteName", AccessDataType_e.TEXT_e, "(150)")
            AddColumnToTable(sTableName, "IpAddress", AccessDataType_e.TEXT_e, "(50)")

            '-------------------------- tblCDR_IN
            sTableName = "tblCDR_IN"
            CreateAccessTable(sTableName)

            ' This is a plain LONG column so it can hold a tblSites ID; the relationship below
            ' ties the two together.
            AddColumnToTable(sTableName, "tblSites_ID", AccessDataType_e.LONG_e)
            AddColumnToTable(sTableName, "Type", AccessDataType_e.TEXT_e, "(50)")
            AddColumnToTable(sTableName, "Log_Number", AccessDataType_e.TEXT_e, "(50)")
            AddColumnToTable(sTableName, "Event", AccessDataType_e.TEXT_e, "(50)")
            AddColumnToTable(sTableName, "ExtensionNumber", AccessDataType_e.TEXT_e, "(50)")
            AddColumnToTable(sTableName, "Date_In", AccessDataType_e.TEXT_e, "(50)")
            AddColumnToTable(sTableName, "Time_In", AccessDataType_e.TEXT_e, "(50)")
            AddColumnToTable(sTableName, "Call_Duration", AccessDataType_e.TEXT_e, "(50)")
            AddColumnToTable(sTableName, "Connection_Code", AccessDataType_e.TEXT_e, "(50)")
            AddColumnToTable(sTableName, "Phone_Number", AccessDataType_e.TEXT_e, "(50)")
            AddColumnToTable(sTableName, "Caller_ID", AccessDataType_e.TEXT_e, "(50)")
            AddColumnToTable(sTableName, "Line", AccessDataType_e.TEXT_e, "(50)")

            ' The column list is passed as a single comma-separated string, which makes this a
            ' composite unique index. Two rows may share any one or two of Log_Number, Event and
            ' Date_In, but not all three, so inserting the same record twice fails in the
            ' database.
            AddIndexToTable(sTableName, "Log_Number, Event, Date_In", True, "Unique_Cdr_In")
            ' Both tables must exist before this runs. With both cascades on, deleting a site
            ' removes its tblCDR_IN rows, and a changed site ID is carried into tblSites_ID.
            AddRelationshipToDatabase("tblCDR_IN", "tblSites", "Sites_To_CDR", "tblSites_ID", "ID", True, True)

            '-------------------------- tblTypes
            sTableName = "tblTypes"
            ' CreateAccessTable returns True only when the table was made on this run. That result
            ' is what keeps the lookup rows below from being inserted again on a later run.
            Dim bNewTypes As Boolean = CreateAccessTable(sTableName)

            AddColumnToTable(sTableName, "Identifier", AccessDataType_e.TEXT_e, "(50)")
            AddColumnToTable(sTableName, "Description", AccessDataType_e.TEXT_e, "(50)")
            ' Filled once, when the table is made. LoadTheList shows these descriptions beside each call.
            If bNewTypes Then
                ' Identifier holds the one-letter code and has no unique index, so the bNewTypes
                ' check is the only thing that stops duplicate codes.
                AddLookupRow(sTableName, "I", "Inbound")
                AddLookupRow(sTableName, "O", "Outbound")
                AddLookupRow(sTableName, "A", "Abandoned")
                AddLookupRow(sTableName, "T", "Transfer")
                AddLookupRow(sTableName, "B", "Bridged")
                AddLookupRow(sTableName, "X", "Blocked")
            End If

            '-------------------------- tblConnections
            sTableName = "tblConnections"
            ' Follows the same pattern as tblTypes: the Boolean from table creation gates the
            ' one-time seed rows.
            Dim bNewConnections As Boolean = CreateAccessTable(sTableName)

            AddColumnToTable(sTableName, "Identifier", AccessDataType_e.TEXT_e, "(50)")
            AddColumnToTable(sTableName, "Description", AccessDataType_e.TEXT_e, "(50)")
            ' Filled once, when the table is made. LoadTheList shows these descriptions beside each call.
            If bNewConnections Then
                AddLookupRow(sTableName, "E", "Extension")
                AddLookupRow(sTableName, "A", "Auto Attendant")
                AddLookupRow(sTableName, "R", "Ringing")
                AddLookupRow(sTableName, "Q", "Queued")
                AddLookupRow(sTableName, "M", "Voicemail")
                AddLookupRow(sTableName, "C", "Forwarded Out")
            End If

            '-------------------------- tblCalls
            sTableName = "tblCalls"
            CreateAccessTable(sTableName)

            ' Here Log_Number is limited to 10 characters, against 50 in tblCDR_IN.
            AddColumnToTable(sTableName, "Log_Number", AccessDataType_e.TEXT_e, "(10)")
            ' The empty extra leaves the type bare as DATETIME, which takes no length.
            AddColumnToTable(sTableName, "Date_In", AccessDataType_e.DATETIME_e, "")
            AddColumnToTable(sTableName, "Phone_Number", AccessDataType_e.TEXT_e, "(50)")
            AddColumnToTable(sTableName, "Caller_ID", AccessDataType_e.TEXT_e, "(50)")
            ' Unique on Log_Number alone, so each log number has one tblCalls row. Its detail rows
            ' point back to it through tblCall_Detail.tblCalls_ID.
            AddIndexToTable(sTableName, "Log_Number", True, "Unique_LogNumber")

            '-------------------------- Detail
            sTableName = "tblCall_Detail"
            CreateAccessTable(sTableName)

            ' These three LONG columns hold IDs from tblTypes, tblConnections and tblCalls. The
            ' relationships below tie them to those tables.
            AddColumnToTable(sTableName, "tblTypes_ID", AccessDataType_e.LONG_e)
            AddColumnToTable(sTableName, "tblConnections_ID", AccessDataType_e.LONG_e)
            AddColumnToTable(sTableName, "tblCalls_ID", AccessDataType_e.LONG_e)
            AddColumnToTable(sTableName, "Event", AccessDataType_e.TEXT_e, "(5)")
            AddColumnToTable(sTableName, "Date_Time", AccessDataType_e.DATETIME_e)
            AddColumnToTable(sTableName, "Duration", AccessDataType_e.TEXT_e, "(10)")
            AddColumnToTable(sTableName, "Line", AccessDataType_e.TEXT_e, "(5)")

            ' Constraint names must be unique across the database. The two lookup relationships
            ' reuse their table names as constraint names. With cascade delete, removing a type,
            ' connection or call also removes its detail rows.
            AddRelationshipToDatabase("tblCall_Detail", "tblTypes", "tblTypes", "tblTypes_ID", "ID", True, True)
            AddRelationshipToDatabase("tblCall_Detail", "tblConnections", "tblConnections", "tblConnections_ID", "ID", True, True)
            AddRelationshipToDatabase("tblCall_Detail", "tblCalls", "CallsToDetails", "tblCalls_ID", "ID", True, True)

            ' Reached once every schema call has returned, whether or not each object was newly
            ' created.
            VerifyDatabase = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "VerifyDatabase", ex.Message, Erl())
        End Try


    End Function
    ''' <summary>
    ''' Adds a phone system code and its description to a lookup table, tblTypes or tblConnections.
    ''' </summary>
    Public Function AddLookupRow(sTableName As String, sIdentifier As String, sDescription As String) As Boolean
        AddLookupRow = False
        Try
            ' The table name is joined into the SQL text, while the values go in as parameters.
            ' OleDb binds parameters by position rather than by name, so the AddWithValue order
            ' must match the VALUES list. The command uses db without connecting, so db must
            ' already be open.
            Using MyCommand As New OleDbCommand(" INSERT INTO " & sTableName & " ([Identifier], [Description]) VALUES (@Identifier, @Description) ", db)
                MyCommand.Parameters.AddWithValue("@Identifier", sIdentifier)
                MyCommand.Parameters.AddWithValue("@Description", sDescription)
                MyCommand.ExecuteNonQuery()
                AddLookupRow = True
            End Using
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "AddLookupRow", ex.Message, Erl())
        End Try
    End Function
    ''' <summary>
    ''' Renames a column by copying it: add the new column, copy every row's value, then drop the
    ''' old column. The steps are not undone on failure. If the UPDATE throws, for example, the new
    ''' column stays while the old still holds the data. Errors only go to Debug output and the
    ''' result stays False.
    ''' </summary>
    Public Function RenameFieldInTable(TableName As String, OldFieldName As String, NewFieldName As String, MyDataType As AccessDataType_e, Optional sExtra As String = "")
        RenameFieldInTable = False
        Try

            Using myCommand As New OleDbCommand()
                myCommand.Connection = db

                ' The new column takes MyDataType and sExtra; for example, TEXT_e with "(50)"
                ' gives ADD COLUMN name TEXT (50).
                myCommand.CommandText = "ALTER TABLE [" & TableName & "] ADD COLUMN " & NewFieldName & " " & DataTypeName(MyDataType) & " " & sExtra
                myCommand.ExecuteNonQuery()

                ' The UPDATE has no WHERE, so every row's old value is copied into the new column.
                myCommand.CommandText = "UPDATE [" & TableName & "] SET [" & TableName & "].[" & NewFieldName & "] = [" & TableName & "].[" & OldFieldName & "]"
                myCommand.ExecuteNonQuery()

                ' The drop comes last so the data is already in the new column before the old one
                ' disappears.
                myCommand.CommandText = "ALTER TABLE [" & TableName & "] DROP COLUMN [" & OldFieldName & "]"
                myCommand.ExecuteNonQuery()

                RenameFieldInTable = True
            End Using
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Returns "" for a value outside the enum. The caller's ALTER statement then carries no type.
    ''' AUTONUMBER_e yields COUNTER PRIMARY KEY, and a table can hold only one primary key.
    ''' </summary>
    Public Function DataTypeName(MyType As AccessDataType_e) As String
        DataTypeName = ""

        Try
            Select Case MyType
                Case AccessDataType_e.AUTONUMBER_e
                    DataTypeName = "COUNTER PRIMARY KEY"
                Case AccessDataType_e.BYTE_e
                    DataTypeName = "BYTE"
                Case AccessDataType_e.CURRENCY_e
                    DataTypeName = "CURRENCY"
                Case AccessDataType_e.DATETIME_e
                    DataTypeName = "DATETIME"
                Case AccessDataType_e.INTEGER_e
                    DataTypeName = "INTEGER"
                Case AccessDataType_e.LONG_e
                    DataTypeName = "LONG"
                Case AccessDataType_e.MEMO_e
                    DataTypeName = "MEMO"
                Case AccessDataType_e.SINGLE_e
                    DataTypeName = "SINGLE"
                Case AccessDataType_e.TEXT_e
                    DataTypeName = "TEXT"
                Case AccessDataType_e.YESNO_e
                    DataTypeName = "YESNO"
            End Select
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "DataTypeName", ex.Message, Erl())
        End Try

    End Function
    Public Function ReturnFullSQLFromCommand(MyCommand As OleDbCommand) As String
        ReturnFullSQLFromCommand = ""


        Try
            Dim sSQL As String = MyCommand.CommandText
            Dim sParams As String = ""

            ' Replacement is plain substring replacement, applied in the order of the Parameters
            ' collection.
            For Each myParam As OleDbParameter In MyCommand.Parameters

                ' Nothing and empty values become the two-character text ''. ObjectToDatabase
                ' treats that as non-empty text, doubles each single quote and wraps the result in
                ' double quotes, giving four single quotes inside double quotes.
                If myParam.Value Is Nothing Then
                    sParams = "''"
                Else
                    sParams = myParam.Value.ToString
                    ' The empty numeric branch keeps the value's own text. ObjectToDatabase
                    ' returns numeric text unquoted, so 42 appears as 42.
                    If IsNumeric(myParam.Value) Then
                    ElseIf sParams = "" Then
                        sParams = "''"
                    End If
                End If

                ' sParams is always a String at this point, so numbers, dates and text are all
                ' recognised from their text by ObjectToDatabase's IsNumeric and IsDate tests.
                sSQL = sSQL.Replace(myParam.ParameterName, ObjectToDatabase(sParams, False, True))


            Next

            ' Collapses each pair of double-quote characters into one.
            ReturnFullSQLFromCommand = sSQL.Replace("""""", """")
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "ReturnFullSQLFromCommand", ex.Message, Erl())
        End Try

    End Function
    ''' <summary>
    ''' The order of tests decides the result: Nothing, then numeric, then blank, then date, then
    ''' text. Numeric-looking text such as "007" is returned unchanged before the date test is
    ''' reached. DBNull.Value is not numeric and its ToString is "", so it takes the blank branch.
    ''' Blanks become "" unless DoubleQuoteBlanks is set, in which case they become a run of
    ''' double-quote characters. Errors return Nothing.
    ''' </summary>
    Public Function ObjectToDatabase(oValue As Object, Optional AddSingleQuotesIfString As Boolean = False, Optional DoubleQuoteStrings As Boolean = False, Optional DoubleQuoteBlanks As Boolean = False) As Object
        ObjectToDatabase = Nothing

        Try
            If oValue Is Nothing Then
                If DoubleQuoteBlanks Then
                    ObjectToDatabase = """"""""
                Else
                    ObjectToDatabase = ""
                End If

            ElseIf IsNumeric(oValue) Then
                ObjectToDatabase = oValue
            ElseIf oValue.ToString = "" Then

                If DoubleQuoteBlanks Then
                    ObjectToDatabase = """"""""
                Else
                    ObjectToDatabase = ""
                End If
            ElseIf IsDate(oValue) Then
                ' Dates come back as text in year-month-day hour:minute:second order, whatever the
                ' current culture.
                ObjectToDatabase = Format(oValue, "yyyy-MM-dd HH:mm:ss")
            Else

                ' AddSingleQuotesIfString takes priority over DoubleQuoteStrings. Every text
                ' branch doubles embedded single quotes, so it's becomes it''s.
                If AddSingleQuotesIfString Then
                    ObjectToDatabase = "'" & oValue.ToString.Replace("'", "''") & "'"
                Else
                    If DoubleQuoteStrings Then
                        ObjectToDatabase = """" & oValue.ToString.Replace("'", "''") & """"
                    Else
                        ObjectToDatabase = oValue.ToString.Replace("'", "''")
                    End If
                End If

            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "AddSingleQuotesIfString", ex.Message, Erl())
        End Try

    End Function


    ''' <summary>
    ''' Returns the Credit_Account of the tblCompanies row whose Company_Name equals sName. If
    ''' several rows match, the loop keeps the last one read. No match, or any error, gives "". The
    ''' query runs on db without connecting it first.
    ''' </summary>
    Public Function AccountNumberFromName(sName As String) As String
        AccountNumberFromName = ""
        Dim MyCommand As New OleDbCommand
        Dim MyReader As OleDbDataReader = Nothing
        Try
            Dim sSql As String = ""

            sSql &= " SELECT tblCompanies.*  "
            sSql &= " FROM tblCompanies  "
            sSql &= " WHERE (((tblCompanies.Company_Name)=@Company_Name )) "

            MyCommand = New OleDbCommand(sSql, db)
            MyCommand.Parameters.AddWithValue("@Company_Name", sName)
            MyReader = MyCommand.ExecuteReader

            If MyReader.HasRows Then
                While MyReader.Read
                    AccountNumberFromName = MyReader.Item("Credit_Account").ToString
                End While
            End If

        Catch ex As Exception
            Debug.Print(ex.Message)
        Finally
            ' The Finally block runs on both success and failure, so the reader is always closed
            ' and the command disposed.
            MyCommand.Dispose()
            MyCommand = Nothing
            If MyReader IsNot Nothing Then MyReader.Close()
            MyReader = Nothing
        End Try

    End Function


    ''' <summary>
    ''' Turns text into a parameter value. Blank text, whitespace-only text, and the word NULL after
    ''' trimming (case-sensitive) all become DBNull.Value. Any other text is passed through
    ''' untrimmed.
    ''' </summary>
    Public Function StringToDB(sString As String) As Object
        StringToDB = DBNull.Value
        Try
            ' Or evaluates both sides, and Trim on Nothing throws. Nothing therefore falls into
            ' the Catch and returns the DBNull.Value set above.
            If sString.Trim = "" Or sString.Trim = "NULL" Then
                StringToDB = DBNull.Value
            Else
                StringToDB = sString
            End If
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try
    End Function


    ''' <summary>
    ''' Anything IsDate accepts is converted with CDate under the current culture. Everything else,
    ''' including Nothing, becomes DBNull.Value.
    ''' </summary>
    Public Function DateToDB(oDate As Object) As Object
        DateToDB = DBNull.Value
        Try
            If IsDate(oDate) Then
                DateToDB = CDate(oDate)
            Else
                DateToDB = DBNull.Value
            End If
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' MyDB is ByRef so that a Nothing connection can be created here and handed back into the
    ''' caller's variable; this is how db is first set. Returns True when the connection is already
    ''' open, or when the file exists and Open succeeds. A missing file returns False without being
    ''' created, because CreateDatabase does that. The Jet 4.0 provider is available only to 32-bit
    ''' processes.
    ''' </summary>
    Public Function ConnectToDatabase(ByRef MyDB As OleDb.OleDbConnection, Optional ByVal MyDatabasePath As String = "") As Boolean
        ConnectToDatabase = False

        Try

            If MyDB Is Nothing Then
                MyDB = New OleDb.OleDbConnection
            End If

            ' An open connection is reused as it is, even if MyDatabasePath names a different
            ' file.
            If MyDB.State = Data.ConnectionState.Open Then
                ConnectToDatabase = True
            Else

                Dim sLocalDatabasePath As String

                If MyDatabasePath = "" Then
                    sLocalDatabasePath = gsDatabasePath
                Else
                    sLocalDatabasePath = MyDatabasePath
                End If


                If IO.File.Exists(sLocalDatabasePath) Then
                    ' The connection string is set only on this not-open path, since
                    ' OleDbConnection refuses changes to it while open.
                    MyDB.ConnectionString = "PROVIDER=Microsoft.Jet.OLEDB.4.0;Data Source=" & sLocalDatabasePath
                    MyDB.Open()
                    ConnectToDatabase = True
                End If
            End If



        Catch ex As Exception

            WriteToErrorLog(msModuleName, "ConnectToDatabase", ex.Message, Erl())

        End Try


    End Function
    ''' <summary>
    ''' Returns text to splice into SQL. Blank input gives the unquoted keyword NULL. Anything else
    ''' is trimmed, has its single quotes doubled and, by default, is wrapped in single quotes, so "
    ''' it's " becomes 'it''s'. Input whose text is literally NULL also comes out unquoted, because
    ''' the check below cannot tell it from the blank case. Nothing makes ToString throw, and the
    ''' function returns DBNull.Value.
    ''' </summary>
    Public Function FormToDatabase(oValueToPass As Object, Optional ByVal bEncloseInSingleQuotes As Boolean = True) As Object
        FormToDatabase = DBNull.Value
        Try
            If oValueToPass.ToString.Trim = "" Then
                FormToDatabase = "NULL"
            Else
                FormToDatabase = oValueToPass.ToString.Replace("'", "''").Trim
            End If

            If FormToDatabase = "NULL" Then
            Else
                If bEncloseInSingleQuotes Then
                    FormToDatabase = "'" & FormToDatabase & "'"
                End If
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "FormToDatabase", ex.Message, Erl())
        End Try


    End Function
    ''' <summary>
    ''' ID is joined into the WHERE clause unquoted, which suits numeric keys. Text keys need their
    ''' quotes already in ID, for example from FormToDatabase. The result is True even when no row
    ''' matched. Relationships created with cascade delete also remove child rows of the deleted
    ''' row.
    ''' </summary>
    Public Function DeleteMyRow(sTableName As String,
                               ID As String,
                               Optional IdFieldName As String = "ID") As Boolean
        Dim MyCommand As New OleDbCommand
        DeleteMyRow = False


        Try

            Dim sSql As String


            sSql = ""
            ' Delete * From is the Jet form of DELETE. The table and field names are joined in as
            ' given.
            sSql &= " Delete * From " & sTableName & "  "
            sSql &= " WHERE " & IdFieldName & " = " & ID & "  "


            MyCommand = New OleDbCommand(sSql, db)
            MyCommand.ExecuteNonQuery()

            DeleteMyRow = True


        Catch ex As Exception
            WriteToErrorLog(msModuleName, "DeleteMyRow", ex.Message, Erl())
        Finally
            MyCommand.Dispose()
            MyCommand = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Commas and spaces are stripped first, so "1,234.50" becomes 1234.5. Nothing, DBNull text
    ''' ("") and other non-numeric values give 0, or ValueIfNull when that is a non-empty value.
    ''' </summary>
    Private Function MakeZeroIfNull(oValue As Object, Optional ValueIfNull As Object = "") As Double
        'Takes anything that will Convert to a double. ie currencies or percentages
        MakeZeroIfNull = 0
        Try

            If oValue Is Nothing Then
            Else
                oValue = oValue.ToString.Replace(",", "").Replace(" ", "")

                If IsNumeric(oValue) Then
                    MakeZeroIfNull = CDbl(oValue)
                ElseIf ValueIfNull <> "" Then
                    MakeZeroIfNull = ValueIfNull
                End If
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "MakeZeroIfNull", ex.Message, Erl())
        End Try
    End Function
    ''' <summary>
    ''' Returns the ID of the tblAccountingSummary row for the company on dDate, or 0 when there is
    ''' none. If several rows match, the last one read wins. CompanyID is joined into the SQL text,
    ''' while the date goes in as a parameter. The date is compared for equality, so its time part
    ''' must match as well.
    ''' </summary>
    Public Function GetIDOfEntry(CompanyID As Long, dDate As Date) As Long
        GetIDOfEntry = 0
        Dim MyCommand As New OleDbCommand
        Dim MyReader As OleDbDataReader = Nothing
        Try
            Dim sSql As String = ""
            sSql &= " SELECT * "
            sSql &= " FROM " & "tblAccountingSummary" & "  "
            sSql &= " WHERE (((tblAccountingSummary.tblCompanies_ID) = " & CompanyID & ") AND ((tblAccountingSummary.Entry_Date) = @Entry_Date)) "

            MyCommand = New OleDbCommand(sSql, db)
            MyCommand.Parameters.AddWithValue("@Entry_Date", dDate)
            MyReader = MyCommand.ExecuteReader

            If MyReader.HasRows Then
                While MyReader.Read
                    ' ID is read as text, converted to Double by MakeZeroIfNull, then narrowed
                    ' into the Long result.
                    GetIDOfEntry = MakeZeroIfNull(MyReader.Item("ID").ToString)

                End While
            End If
        Catch ex As Exception
            Debug.Print(ex.Message)
        Finally
            MyCommand.Dispose()
            MyCommand = Nothing
            If MyReader IsNot Nothing Then MyReader.Close()
            MyReader = Nothing
        End Try
    End Function
    ''' <summary>
    ''' The schema check runs only when the stored version differs from the running assembly's
    ''' version. This includes the case where tblVersion yields "", either because it holds no row
    ''' or because the read failed. The version is recorded whatever VerifyDatabase returns. The
    ''' result is True when the versions matched or the new version was saved.
    ''' </summary>
    Public Function VerifyApplicationVersion() As Boolean
        VerifyApplicationVersion = False
        Try

            If My.Application.Info.Version.ToString = modDatabases.GetApplicationVersion Then
                VerifyApplicationVersion = True

            Else

                VerifyDatabase()

                If RecordMyApplicationVersion() Then
                    VerifyApplicationVersion = True
                End If
            End If


        Catch ex As Exception
            WriteToErrorLog(msModuleName, "VerifyApplicationVersion", ex.Message, Erl())
        End Try

    End Function
    ''' <summary>
    ''' Nothing and DBNull.Value give "", and anything else is converted to String. The callers in
    ''' this module pass .ToString results, so DBNull has already become "" by the time it arrives.
    ''' </summary>
    Public Function MakeBlankIfNull(oValue As Object, Optional ValueIfNull As Object = "") As String
        MakeBlankIfNull = ""
        Try
            If oValue Is Nothing Then

            ElseIf IsDBNull(oValue) Then
            Else
                MakeBlankIfNull = oValue
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "MakeBlankIfNull", ex.Message, Erl())
        End Try

    End Function
    ''' <summary>
    ''' Reads every tblVersion row and keeps the ID and MyVersion of the last one. The ByRef ID
    ''' hands that row back so RecordMyApplicationVersion can update it. An empty table or an error
    ''' returns "" and leaves ID unchanged.
    ''' </summary>
    Public Function GetApplicationVersion(Optional ByRef ID As Long = 0) As String
        GetApplicationVersion = ""
        Dim MyCommand As New OleDbCommand
        Dim MyReader As OleDbDataReader = Nothing
        Try

            Dim sSql As String = ""
            sSql &= " SELECT * "
            sSql &= " FROM " & "tblVersion" & "  "

            MyCommand = New OleDbCommand(sSql, db)
            MyReader = MyCommand.ExecuteReader

            If MyReader.HasRows Then
                While MyReader.Read
                    ID = MakeZeroIfNull(MyReader.Item("ID").ToString)
                    GetApplicationVersion = MakeBlankIfNull(MyReader.Item("MyVersion").ToString)
                End While
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "GetApplicationVersion", ex.Message, Erl())
        Finally
            MyCommand.Dispose()
            MyCommand = Nothing
            If MyReader IsNot Nothing Then MyReader.Close()
            MyReader = Nothing
        End Try
    End Function
    Public Function RecordMyApplicationVersion() As Boolean
        RecordMyApplicationVersion = False
        Dim MyCommand As New OleDbCommand
        Try
            Dim ID As Long = 0
            Dim bAdd As Boolean = (modDatabases.GetApplicationVersion(ID) = "")

            Dim sSql As String = ""
            If bAdd Then
                sSql &= " INSERT INTO tblVersion "
                sSql &= "  ([MyVersion] )"
                sSql &= " VALUES (@MyVersion) "
            Else
                sSql &= " UPDATE tblVersion SET "
                sSql &= " [MyVersion] = @MyVersion "
                sSql &= " WHERE [ID]  =  " & ID & "  "
            End If

            MyCommand = New OleDbCommand(sSql, db)
            MyCommand.Parameters.AddWithValue("@MyVersion", My.Application.Info.Version.ToString)

            MyCommand.ExecuteNonQuery()
            If bAdd Then
                ' @@IDENTITY is scoped to the connection, so the query must run on the same
                ' connection straight after the insert. GetIdFromCommand reuses this command for
                ' that.
                ID = GetIdFromCommand(MyCommand)
            End If

            If ID > 0 Then
                RecordMyApplicationVersion = True
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "SaveMyCompany", ex.Message, Erl())
            RecordMyApplicationVersion = False
        Finally
            MyCommand.Dispose()
            MyCommand = Nothing
        End Try
    End Function
    Public Function GetIdFromCommand(ByRef MyCommand As Object) As Long
        Dim ID As String = 0
        Try

            Dim sSql As String = "Select @@Identity"
            MyCommand.CommandText = sSql
            ID = MakeZeroIfNull(MyCommand.ExecuteScalar)
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try

        Return ID
    End Function
    ''' <summary>
    ''' Clears the rows of dt, but not its columns, and then fills it from tblCompanies. An ID of 0
    ''' or less loads every company. Returns False when the connection cannot be opened. Both log
    ''' lines are always written, because the second one sits in Finally.
    ''' </summary>
    Public Function CompaniesToDataTable(ByRef dt As DataTable, Optional ID As Long = 0) As Boolean
        CompaniesToDataTable = False
        Dim MyCommand As New OleDbCommand
        Try
            WriteToLog("Fetching Companies")
            If ConnectToDatabase(db) Then
                ' Clearing first makes a repeat call replace the rows rather than add to them.
                dt.Rows.Clear()
                Dim sSql As String = ""

                sSql &= " SELECT tblCompanies.*  "
                sSql &= " FROM tblCompanies  "


                If ID > 0 Then
                    sSql &= " WHERE ID = " & ID

                End If
                MyCommand = New OleDbCommand(sSql, db)

                Using MyAdapter As New OleDbDataAdapter(MyCommand)
                    MyAdapter.Fill(dt)
                End Using

                CompaniesToDataTable = True

            End If
        Catch ex As Exception
            Debug.Print(ex.Message)
            WriteToErrorLog(msModuleName, "AAAAAAAAAAA", ex.Message, Erl())
        Finally
            MyCommand.Dispose()
            MyCommand = Nothing

            WriteToLog("Finished Fetching Companies")

        End Try
    End Function
    ''' <summary>
    ''' Fills dt from any table. The default ID of -1 loads every row, and any ID of 0 or more
    ''' filters on the ID column, so 0 is a real filter here, unlike in CompaniesToDataTable. The
    ''' table name is joined into the SQL as given.
    ''' </summary>
    Public Function DatabaseTableToDataTable(ByRef dt As DataTable, sTableName As String, Optional ID As Long = -1) As Boolean
        DatabaseTableToDataTable = False
        Dim MyCommand As New OleDbCommand
        Try
            WriteToLog(msModuleName & "\DatabaseTableToDataTable")
            If ConnectToDatabase(db) Then
                WriteToLog("Connected to Database")
                dt.Rows.Clear()
                Dim sSql As String = ""


                sSql &= " SELECT " & sTableName & ".*  "
                sSql &= " FROM " & sTableName & "  "

                If Not ID < 0 Then
                    sSql &= " WHERE ID = " & ID

                End If
                WriteToLog("Opening Database")
                MyCommand = New OleDbCommand(sSql, db)

                WriteToLog("Writing to DataTable")

                Using MyAdapter As New OleDbDataAdapter(MyCommand)
                    MyAdapter.Fill(dt)
                End Using

                WriteToLog("Writing to DataTable Completed")

                DatabaseTableToDataTable = True

                WriteToLog(msModuleName & "\EntriesToDataTable Finished")

            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "DatabaseTableToDataTable", ex.Message, Erl())
        Finally
            MyCommand.Dispose()
            MyCommand = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Returns True only when CREATE TABLE succeeds. An existing table, or any other failure,
    ''' throws, is printed to Debug output and returns False. VerifyDatabase relies on that result
    ''' to know whether a table is new.
    ''' </summary>
    Public Function CreateAccessTable(sTableName As String, Optional MyDatabase As OleDbConnection = Nothing) As Boolean
        CreateAccessTable = False

        Try
            ' With no connection passed in, db is opened and used, and that also leaves db open
            ' for later helpers.
            If MyDatabase Is Nothing Then
                ConnectToDatabase(db)
                MyDatabase = db
            End If

            If ConnectToDatabase(MyDatabase) Then
                Using MyCommand As New OleDbCommand
                    MyCommand.Connection = MyDatabase

                    Dim CreateSQL As String = ""
                    CreateSQL &= " CREATE TABLE " & sTableName & " "
                    CreateSQL &= " ( "
                    CreateSQL &= " ID COUNTER PRIMARY KEY "
                    CreateSQL &= " ) "


                    MyCommand.CommandText = CreateSQL


                    MyCommand.ExecuteNonQuery()
                    CreateAccessTable = True

                End Using
            End If
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try
    End Function


    ''' <summary>
    ''' Does not open the connection, so MyDatabase, or db by default, must already be open. An
    ''' existing column makes Jet throw, which is printed and returns False.
    ''' </summary>
    Public Function AddColumnToTable(sTable As String,
                                     sFieldName As String,
                                     DataType As AccessDataType_e,
                                     Optional ByVal sExtra As String = "",
                                     Optional ByVal MyDatabase As OleDbConnection = Nothing) As Boolean
        AddColumnToTable = False
        Try

            If MyDatabase Is Nothing Then
                MyDatabase = db
            End If

            Using MyCommand As New OleDbCommand
                MyCommand.Connection = MyDatabase
                Dim AlterSQl As String = ""
                ' For example, ("tblCalls", "Log_Number", TEXT_e, "(10)") gives ALTER TABLE
                ' tblCalls ADD COLUMN Log_Number TEXT (10).
                AlterSQl &= " ALTER TABLE " & sTable & " ADD COLUMN " & sFieldName & " " & DataTypeName(DataType) & " " & sExtra
                MyCommand.CommandText = AlterSQl
                MyCommand.ExecuteNonQuery()
                AddColumnToTable = True
            End Using

        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Opens db and always runs against it. Both tables and both key columns must already exist. A
    ''' constraint name that is already in use throws, is printed, and returns False.
    ''' </summary>
    Public Function AddRelationshipToDatabase(ByVal ForeignTable As String,
                                              ByVal ReferenceTable As String,
                                              sRelationshipName As String,
                                              ByVal ForeignKeyField As String,
                                              ByVal ReferenceField As String,
                                              Optional ByVal CascadeDelete As Boolean = False,
                                              Optional ByVal CascadeUpdate As Boolean = False,
                                              Optional ByVal MyDatabase As OleDbConnection = Nothing) As Boolean
        AddRelationshipToDatabase = False
        Try

            If ConnectToDatabase(db) Then
                Using myCommand As New OleDbCommand
                    myCommand.Connection = db
                    Dim AlterSQl As String = ""
                    AlterSQl &= " ALTER TABLE " & ForeignTable & " "
                    AlterSQl &= " ADD CONSTRAINT " & sRelationshipName & " "
                    ' For the tblCDR_IN call this gives ALTER TABLE tblCDR_IN ADD CONSTRAINT
                    ' Sites_To_CDR FOREIGN KEY (tblSites_ID) REFERENCES tblSites (ID), followed by
                    ' the cascade clauses.
                    AlterSQl &= " FOREIGN KEY (" & ForeignKeyField & ") REFERENCES " & ReferenceTable & " (" & ReferenceField & ") "

                    If CascadeDelete Then
                        AlterSQl &= " ON DELETE CASCADE "
                    End If

                    If CascadeUpdate Then
                        AlterSQl &= " ON UPDATE CASCADE "

                    End If
                    AlterSQl &= ";"

                    myCommand.CommandText = AlterSQl
                    myCommand.ExecuteNonQuery()
                    AddRelationshipToDatabase = True
                End Using
            End If
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' sFieldName can be a comma-separated list, which gives a multi-column index, as tblCDR_IN
    ''' uses. Failures, such as an existing index name or duplicate rows under a unique index, go to
    ''' the error log rather than to Debug output.
    ''' </summary>
    Private Function AddIndexToTable(sTable As String,
                                     sFieldName As String,
                                     bUnique As Boolean,
                                     sIndexName As String,
                                     Optional ByVal MyDatabase As OleDbConnection = Nothing) As Boolean
        AddIndexToTable = False

        Try

            If MyDatabase Is Nothing Then
                MyDatabase = db
            End If

            If ConnectToDatabase(MyDatabase) Then
                Using MyCommand As New OleDbCommand

                    MyCommand.Connection = MyDatabase
                    Dim AlterSQl As String = ""
                    ' When bUnique is False, IIf yields "" and the statement becomes a plain
                    ' CREATE INDEX.
                    AlterSQl &= " CREATE " & IIf(bUnique, "UNIQUE", "") & " INDEX " & sIndexName & " ON " & sTable & " (" & sFieldName & ") "
                    AlterSQl &= "  "
                    MyCommand.CommandText = AlterSQl

                    MyCommand.ExecuteNonQuery()
                    AddIndexToTable = True
                End Using
            End If


        Catch ex As Exception
            WriteToErrorLog(msModuleName, "AddIndexToTable", ex.Message, Erl())
        End Try
    End Function
    ''' <summary>
    ''' Builds the same statement as AddIndexToTable. The columns go in sFieldName separated by
    ''' commas.
    ''' </summary>
    Private Function AddMultiFieldIndexToTable(sTable As String,
                                     sFieldName As String,
                                     bUnique As Boolean,
                                     sIndexName As String,
                                     Optional ByVal MyDatabase As OleDbConnection = Nothing) As Boolean
        AddMultiFieldIndexToTable = False

        Try

            If MyDatabase Is Nothing Then
                MyDatabase = db
            End If

            If ConnectToDatabase(MyDatabase) Then
                Using MyCommand As New OleDbCommand

                    MyCommand.Connection = MyDatabase
                    Dim AlterSQl As String = ""
                    AlterSQl &= " CREATE " & IIf(bUnique, "UNIQUE", "") & " INDEX " & sIndexName & " ON " & sTable & " (" & sFieldName & ") "
                    AlterSQl &= "  "
                    MyCommand.CommandText = AlterSQl

                    MyCommand.ExecuteNonQuery()
                    AddMultiFieldIndexToTable = True
                End Using
            End If


        Catch ex As Exception
            WriteToErrorLog(msModuleName, "AddIndexToTable", ex.Message, Erl())
        End Try
    End Function
    ''' <summary>
    ''' An existing file counts as success and is left untouched, so this step never checks the
    ''' schema; VerifyDatabase does that. Otherwise ADOX creates an empty database file at the path.
    ''' </summary>
    Public Function CreateDatabase(Optional ByVal MyDatabasePath As String = "") As Boolean
        CreateDatabase = False

        Try
            Dim sLocalDatabasePath As String

            If MyDatabasePath = "" Then
                sLocalDatabasePath = gsDatabasePath
            Else
                sLocalDatabasePath = MyDatabasePath
            End If

            If IO.File.Exists(sLocalDatabasePath) Then
                CreateDatabase = True
                Exit Function
            End If


            Dim oNewDB As Catalog
            oNewDB = New Catalog
            oNewDB.Create("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sLocalDatabasePath & ";Jet OLEDB:Engine Type=5")
            ' Drops the reference to the COM catalog. The file itself was written by Create.
            oNewDB = Nothing
            CreateDatabase = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "CreateDatabase", ex.Message, Erl())
        End Try
    End Function



    ''' <summary>
    ''' Inserts one tblFieldSelector row per call, each with Selected True. A failed insert is
    ''' logged inside AddTotblFieldSelector and the remaining calls still run. Running it again
    ''' inserts the rows again, because nothing here checks for existing rows.
    ''' </summary>
    Public Function PopulatetblFieldSelector() As Boolean
        PopulatetblFieldSelector = False

        Try
            AddTotblFieldSelector("Entry_Date", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("Sales_Total", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("Sales_Interac", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("Sales_Visa", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("Sales_Visa_Mobile", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("Sales_MasterCard", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("Sales_MasterCard_Mobile", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("Sales_Amex", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("Sales_Amex_Mobile", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("Sales_Gift_Card", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("Sales_Gift_Card_Other", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("HST", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("GST", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("TVQ", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("Sales_Net", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("Sales_Product", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("Sales_Non_Product", "AAAAA", "AAAAA", True)

            AddTotblFieldSelector("AAAAAA", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("AAAAAA", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("AAAAAA", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("AAAAAA", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("AAAAAA", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("AAAAAA", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("AAAAAA", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("AAAAAA", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("AAAAAA", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("AAAAAA", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("AAAAAA", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("AAAAAA", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("AAAAAA", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("AAAAAA", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("AAAAAA", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("AAAAAA", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("AAAAAA", "AAAAA", "AAAAA", True)
            AddTotblFieldSelector("AAAAAA", "AAAAA", "AAAAA", True)


        Catch ex As Exception
            WriteToErrorLog(msModuleName, "PopulatetblFieldSelector", ex.Message, Erl())
        End Try

    End Function
    Public Function AddTotblFieldSelector(Field_Name As String,
                             English_Description As String,
                             French_Description As String,
                             Selected As Boolean) As Boolean
        AddTotblFieldSelector = False
        Dim MyCommand As New OleDbCommand

        Try

            Dim sSql As String

            sSql = ""

            sSql &= " INSERT INTO tblFieldSelector "
            sSql &= "  ([Field_Name], [English_Description], [French_Description], [Selected] )"
            sSql &= " VALUES (@Field_Name, @English_Description, @French_Description, @Selected) "

            MyCommand = New OleDbCommand(sSql, db)
            MyCommand.Parameters.AddWithValue("@Field_Name", Field_Name)
            MyCommand.Parameters.AddWithValue("@English_Description", English_Description)
            MyCommand.Parameters.AddWithValue("@French_Description", French_Description)
            MyCommand.Parameters.AddWithValue("@Selected", Selected)

            MyCommand.ExecuteNonQuery()

            ' GetIdFromCommand overwrites CommandText, so MyCommand no longer holds the INSERT
            ' after this call.
            Dim ID As Long = GetIdFromCommand(MyCommand)
            If ID > 0 Then
                AddTotblFieldSelector = True
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "AddTotblFieldSelector", ex.Message, Erl())
            AddTotblFieldSelector = False
        Finally
            MyCommand.Dispose()
            MyCommand = Nothing
        End Try
    End Function



End Module
