''' <summary>
''' Reads and writes rows of tblSites through OleDb commands, and fills combo boxes with ID and text
''' pairs. LoadSite and InsertOrUpdateSite take a Site_Structure by reference, so the caller's copy
''' receives the loaded fields or the new ID. Both run against db, which must be open before either
''' is called. PopulateComboBox wraps each row in a ComboBoxItem whose Value holds the ID, so
''' SelectComboItemByValue in modProgram can later find an entry by that ID.
''' </summary>
Module modDataInAndOut
    Dim msModuleName As String = "modDataInAndOut"

    ''' <summary>
    ''' Pairs a hidden key with the text a combo box shows. Both are kept as strings, so numeric IDs
    ''' are later compared as text.
    ''' </summary>
    Public Class ComboBoxItem

        'Instance member variables
        Private mText As String
        Private mValue As String

        Public Sub New(ByVal pValue As String, ByVal pText As String)
            mText = pText
            mValue = pValue
        End Sub

        'Declaring properties will allow them to be accessed
        'as public members of the class even though the
        'underlying data members are private.
        Public ReadOnly Property Text() As String
            Get
                Return mText
            End Get
        End Property

        Public ReadOnly Property Value() As String
            Get
                Return mValue
            End Get
        End Property

        'ToString method is overridden so that the default
        'display value is returned when the control is added
        'to the ComboBox
        Public Overrides Function ToString() As String
            ' A ComboBox draws each item by calling ToString, so returning the text keeps the key
            ' out of sight.
            Return mText
        End Function

    End Class

#Region "Structures / Load / Save"
    ''' <summary>
    ''' Fills IpAddress and SiteName for the ID already set in MyStructure, and returns True only
    ''' when a matching row exists. UserName and Password are left as they were.
    ''' </summary>
    Public Function LoadSite(ByRef MyStructure As Site_Structure) As Boolean
        Dim bRes As Boolean = False
        Dim sSql As String = ""
        Dim cmd As New OleDb.OleDbCommand
        Dim reader As OleDb.OleDbDataReader = Nothing
        Try
            sSql = ""
            sSql &= " SELECT *  "
            sSql &= " FROM tblSites   "
            sSql &= " WHERE (((tblSites.ID)=" & MyStructure.ID & ")); "

            cmd = New OleDb.OleDbCommand(sSql, db)
            reader = cmd.ExecuteReader()

            ' If several rows match, each Read overwrites the fields, so the last row wins. With
            ' no row, the structure is left untouched and False is returned.
            If reader.HasRows Then
                Do While reader.Read()
                    MyStructure.IpAddress = reader("IpAddress").ToString
                    MyStructure.SiteName = reader("SiteName").ToString
                Loop
                bRes = True
            End If
        Catch ex As Exception
            Debug.Print(ex.Message)
        Finally
            cmd.Dispose()
            cmd = Nothing
            ' The reader is still Nothing when the command fails before ExecuteReader returns,
            ' hence the check before Close.
            If reader IsNot Nothing Then reader.Close()
            reader = Nothing
        End Try
        Return bRes
    End Function

    ''' <summary>
    ''' The control is taken as Object, so any control whose Items collection has Clear and Add
    ''' works here through late binding. Any error returns False and can leave the list cleared or
    ''' only partly filled.
    ''' </summary>
    Public Function PopulateComboBox(ByRef MyComboBox As Object _
                                 , ByVal db As OleDb.OleDbConnection _
                                 , ByVal sTable As String _
                                 , ByVal sIDField As String _
                                 , ByVal sTextField As String) As Boolean
        Try
            Dim sSql As String = ""
            sSql = ""
            sSql &= "SELECT     [" & sIDField & "], [" & sTextField & "] "
            sSql &= "FROM       " & sTable & " "
            ' Rows with a null text are skipped, so no blank entries appear in the list.
            sSql &= "WHERE       [" & sTextField & "] is not null "


            Using cmd As New OleDb.OleDbCommand(sSql, db)
                Using reader As OleDb.OleDbDataReader = cmd.ExecuteReader()
                    ' Old items are cleared only after the reader opens, so a query that fails to
                    ' run leaves the previous list in place.
                    MyComboBox.Items.Clear()
                    If reader.HasRows Then
                        Do While reader.Read()
                            MyComboBox.Items.Add(New ComboBoxItem(reader.Item(sIDField).ToString, reader.Item(sTextField).ToString))
                        Loop
                    End If
                End Using
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' An ID of 0 means a new site: the row is inserted and its ID is filled in from
    ''' GetIdFromCommand. Any other ID updates that row. Success is judged by the ID ending up above
    ''' zero.
    ''' </summary>
    Public Function InsertOrUpdateSite(ByRef MyStructure As Site_Structure) As Boolean
        Dim bRes As Boolean = False
        Dim cmd As New OleDb.OleDbCommand
        Try
            Dim bAddNew As Boolean = False
            If MyStructure.ID = 0 Then bAddNew = True
            Dim sSql As String = ""

            If bAddNew Then
                sSql &= " INSERT INTO tblSites "
                sSql &= " ( [IpAddress], [SiteName] ) "
                sSql &= " VALUES ( @IpAddress, @SiteName ) "
            Else
                sSql &= " UPDATE tblSites SET "
                sSql &= " [IpAddress] = @IpAddress, [SiteName] = @SiteName "
                sSql &= " WHERE [ID] = " & MyStructure.ID & "  "
            End If

            cmd = New OleDb.OleDbCommand(sSql, db)
            ' OleDb binds parameters by position, not by name, so they must be added in the order
            ' their placeholders appear, which is the same in both statements.
            cmd.Parameters.AddWithValue("@IpAddress", MyStructure.IpAddress)
            cmd.Parameters.AddWithValue("@SiteName", MyStructure.SiteName)

            cmd.ExecuteNonQuery()

            If bAddNew Then
                MyStructure.ID = GetIdFromCommand(cmd)
            End If
            If MyStructure.ID > 0 Then bRes = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "SaveMyCompany", ex.Message, Erl)
            bRes = False
        Finally
            cmd.Dispose()
            cmd = Nothing
        End Try
        Return bRes
    End Function

#End Region


End Module
