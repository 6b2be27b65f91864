Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBoningEntry

#Region " Field Name Constants "

#End Region

#Region " Update "

    ''' <summary>
    ''' Writes every column of drRow back to the row with the same fldBoningEntryID, on the caller's
    ''' connection and inside the caller's transaction. The caller opens the connection and commits
    ''' or rolls back. When a transaction is open on scConnection, stTransaction must be that
    ''' transaction, or SqlCommand refuses to run. Values go over as they are in the row, so a
    ''' DBNull field is written as NULL.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
                                       ByVal stTransaction As SqlTransaction, _
                                       ByVal drRow As clsDrBoningEntry)

        ' Parameters are typed explicitly: the ID and status as BigInt (Long), the operator code
        ' as SmallInt, and weight and size as Money, which holds four decimal places.
        Try

            'create string with sql statement to update data
            Dim strSQL As String = "UPDATE [BoningEntry] SET " & _
                "[fldBoningEntryDate] = @fldBoningEntryDate, " & _
                "[fldOperatorCode] = @fldOperatorCode, " & _
                "[fldBoningEntryWeight] = @fldBoningEntryWeight, " & _
                "[fldBoningEntryBodyNumber] = @fldBoningEntryBodyNumber, " & _
                "[fldBoningEntryStatusID] = @fldBoningEntryStatusID, " & _
                "[fldBoningEntrySize] = @fldBoningEntrySize " & _
                "WHERE [fldBoningEntryID] = @fldBoningEntryID"

            'start using the sql connection
            Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                'setup command timeout
                sqlCmd.CommandTimeout = 30

                'pass the primary key
                sqlCmd.Parameters.Add("@fldBoningEntryID", SqlDbType.BigInt).Value = drRow(FieldNamefldBoningEntryID)

                'pass parameter value
                sqlCmd.Parameters.Add("@fldBoningEntryDate", SqlDbType.DateTime).Value = drRow(FieldNamefldBoningEntryDate)

                'pass parameter value
                sqlCmd.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)

                'pass parameter value
                sqlCmd.Parameters.Add("@fldBoningEntryWeight", SqlDbType.Money).Value = drRow(FieldNamefldBoningEntryWeight)

                'pass parameter value
                sqlCmd.Parameters.Add("@fldBoningEntryBodyNumber", SqlDbType.VarChar).Value = drRow(FieldNamefldBoningEntryBodyNumber)

                'pass parameter value
                sqlCmd.Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = drRow(FieldNamefldBoningEntryStatusID)

                'pass parameter value
                sqlCmd.Parameters.Add("@fldBoningEntrySize", SqlDbType.Money).Value = drRow(FieldNamefldBoningEntrySize)

                ' The affected row count is not read. An ID with no matching row updates nothing
                ' and returns normally.
                sqlCmd.ExecuteNonQuery()
            End Using

        Catch excpError As System.Threading.ThreadAbortException
            ' Rethrown as is so that a thread abort is not wrapped below. The runtime would raise
            ' it again at the end of the catch in any case.
            Throw

        Catch excpError As Exception
            ' Every other failure, including SqlException and timeouts, reaches the caller as
            ' ApplicationException with the original kept as InnerException.
            Throw New System.ApplicationException("clsDbBoningEntry.Update: Error updating record in table ""BoningEntry"": " & excpError.Message, excpError)

        End Try

    End Sub

    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
                                       ByVal stTransaction As SqlTransaction, _
                                       ByVal lngfldBoningEntryID As Long, _
                                       ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQL As String
        Dim lstSetDetails As New List(Of String)

        Try
            'convert parameters into set detail statements
            For Each spParam As SqlParameter In aspParams
                ' A name without "@" would give a column reference with no matching variable, so
                ' it is rejected before any SQL is sent.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Example: a parameter "@fldOperatorCode" becomes "[fldOperatorCode] =
                ' @fldOperatorCode", and two parameters are joined as "... = @a, [b] = @b".
                lstSetDetails.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            'create sql command string
            strSQL = "UPDATE [BoningEntry] SET " & String.Join(", ", lstSetDetails.ToArray) & _
                     " WHERE [fldBoningEntryID] = @fldBoningEntryID"

            'start using sql command
            Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                'setup command timeout
                sqlCmd.CommandTimeout = 30

                'pass primary key
                sqlCmd.Parameters.Add("@fldBoningEntryID", SqlDbType.BigInt).Value = lngfldBoningEntryID

                'setup parameters
                sqlCmd.Parameters.AddRange(aspParams)

                'update record
                sqlCmd.ExecuteNonQuery()

            End Using

        Catch excpError As System.Threading.ThreadAbortException
            Throw

        Catch excpError As Exception
            Throw New System.ApplicationException("clsDbBoningEntry.Update: Error updating record in table ""BoningEntry"": " & excpError.Message, excpError)

        End Try

    End Sub

#End Region

#Region " Get Data Row "

    ''' <summary>
    ''' Returns the first row the server sends from the whole table, or Nothing when the table is
    ''' empty. There is no ORDER BY, so which row comes first is not fixed.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow() As clsDrBoningEntry

        ' Stays Nothing when no row comes back. Callers must test for Nothing rather than expect
        ' an exception.
        Dim drData As clsDrBoningEntry = Nothing

        Try

            'create string with sql statement to select data
            Dim strSQL As String = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry]"

            'start using sql connection
            Using sqlCon As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'open connection
                sqlCon.Open()

                'start using sql command object
                Using sqlCmd As New SqlClient.SqlCommand(strSQL, sqlCon)

                    'setup command timeout
                    sqlCmd.CommandTimeout = 30

                    'start using data adapter
                    Using daData As New SqlClient.SqlDataAdapter(sqlCmd)

                        'start using data table
                        Using dtData As New clsDtBoningEntry

                            'fill table
                            daData.Fill(dtData)

                            'check for a row
                            If dtData.Rows.Count > 0 Then

                                'get data row
                                drData = CType(dtData.Rows(0), clsDrBoningEntry)
                            End If

                        End Using

                    End Using

                End Using

                'close connection (not really necessary)
                sqlCon.Close()

            End Using

        Catch excpError As System.Threading.ThreadAbortException
            Throw

        Catch excpError As Exception
            Throw New System.ApplicationException("clsDbBoningEntry.GetDataRow: Error retrieving data from table ""BoningEntry"": " & excpError.Message, excpError)

        End Try

        'return data row
        Return drData

    End Function

    ''' <summary>
    ''' Returns the first row where every given column equals its parameter value (AND of all), or
    ''' Nothing if none match. With no parameters there is no WHERE, and this behaves like the
    ''' parameterless overload. Matching several rows still returns only one, in no fixed order.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrBoningEntry

        Dim drData As clsDrBoningEntry = Nothing

        Try
            Dim strSQL As String
            Dim lstWhereDetails As New List(Of String)


            'create string with sql statement to select data
            strSQL = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry]"

            'convert parameters into where detail statements
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes "@" from both ends of the name, so "@fldBoningEntrySize" gives
                ' "[fldBoningEntrySize] = @fldBoningEntrySize".
                lstWhereDetails.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            'add where statement to sql statement
            If lstWhereDetails.Count > 0 Then
                ' Example with two parameters: " WHERE [fldOperatorCode] = @fldOperatorCode AND
                ' [fldBoningEntryStatusID] = @fldBoningEntryStatusID".
                strSQL &= " WHERE " & Join(lstWhereDetails.ToArray, " AND ")
            End If

            'start using sql connection
            Using sqlCon As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'open the database connection
                sqlCon.Open()

                'start using the sql command object
                Using sqlCmd As New SqlClient.SqlCommand(strSQL, sqlCon)

                    'setup command timeout
                    sqlCmd.CommandTimeout = 30

                    'setup parameters
                    sqlCmd.Parameters.AddRange(aspParams)

                    'start using the data adapter
                    Using daData As New SqlClient.SqlDataAdapter(sqlCmd)


                        'start using data table
                        Using dtData As New clsDtBoningEntry

                            'fill table
                            daData.Fill(dtData)

                            'check for a row
                            If dtData.Rows.Count > 0 Then

                                'get data row
                                drData = CType(dtData.Rows(0), clsDrBoningEntry)

                            End If

                        End Using

                    End Using
                End Using

                'close the connection (not really necessary)
                sqlCon.Close()

            End Using

        Catch excpError As System.Threading.ThreadAbortException
            Throw

        Catch excpError As Exception
            Throw New System.ApplicationException("clsDbBoningEntry.GetDataRow: Error retrieving data from table ""BoningEntry"": " & excpError.Message, excpError)

        End Try

        'return data row
        Return drData

    End Function

    ''' <summary>
    ''' Same as GetDataRow(ParamArray), except that parameters whose value is a String are matched
    ''' with LIKE. The caller supplies any % or _ wildcards in the value itself. Without them, LIKE
    ''' compares the whole text.
    ''' </summary>
    Friend Overloads Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrBoningEntry

        Dim drData As clsDrBoningEntry = Nothing

        Try
            Dim strSQL As String
            Dim lstWhereDetails As New List(Of String)


            'create string with sql statement to select data
            strSQL = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry]"

            'convert parameters into where detail statements
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The test looks at the runtime type of Value, not at SqlDbType. A VarChar
                ' parameter whose value is DBNull therefore gets "=", and a string value on a
                ' numeric column gets LIKE.
                If TypeOf spParam.Value Is String Then
                    ' Example: "@fldBoningEntryBodyNumber" with value "12%" gives
                    ' "[fldBoningEntryBodyNumber] LIKE @fldBoningEntryBodyNumber", which matches
                    ' every body number that starts with 12.
                    lstWhereDetails.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereDetails.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            'add where statement to sql statement
            If lstWhereDetails.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereDetails.ToArray, " AND ")
            End If

            'start using sql connection
            Using sqlCon As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'open the database connection
                sqlCon.Open()

                'start using the sql command object
                Using sqlCmd As New SqlClient.SqlCommand(strSQL, sqlCon)

                    'setup command timeout
                    sqlCmd.CommandTimeout = 30

                    'setup parameters
                    sqlCmd.Parameters.AddRange(aspParams)

                    'start using the data adapter
                    Using daData As New SqlClient.SqlDataAdapter(sqlCmd)


                        'start using data table
                        Using dtData As New clsDtBoningEntry

                            'fill table
                            daData.Fill(dtData)

                            'check for a row
                            If dtData.Rows.Count > 0 Then

                                'get data row
                                drData = CType(dtData.Rows(0), clsDrBoningEntry)

                            End If

                        End Using

                    End Using
                End Using

                'close the connection (not really necessary)
                sqlCon.Close()

            End Using

        Catch excpError As System.Threading.ThreadAbortException
            Throw

        Catch excpError As Exception
            Throw New System.ApplicationException("clsDbBoningEntry.GetDataRow: Error retrieving data from table ""BoningEntry"": " & excpError.Message, excpError)

        End Try

        'return data row
        Return drData

    End Function

    ''' <summary>
    ''' Returns the row with the given ID, or Nothing when no row has it.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal lngfldBoningEntryID As Long) As clsDrBoningEntry

        Dim drData As clsDrBoningEntry = Nothing

        Try


            'create string with sql statement to select data
            Dim strSQL As String = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry] WHERE [fldBoningEntryID] = @fldBoningEntryID"

            'start using sql connection
            Using sqlCon As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'open the database connection
                sqlCon.Open()

                'start using the sql command object
                Using sqlCmd As New SqlClient.SqlCommand(strSQL, sqlCon)

                    'setup command timeout
                    sqlCmd.CommandTimeout = 30

                    'pass parameter value
                    sqlCmd.Parameters.AddWithValue("@fldBoningEntryID", lngfldBoningEntryID)

                    'start using the data adapter
                    Using daData As New SqlClient.SqlDataAdapter(sqlCmd)

                        'start using data table
                        Using dtData As New clsDtBoningEntry

                            'fill table
                            daData.Fill(dtData)

                            'check for a row
                            If dtData.Rows.Count > 0 Then

                                'get data row
                                drData = CType(dtData.Rows(0), clsDrBoningEntry)

                            End If

                        End Using

                    End Using

                End Using

                'close the connection (not really necessary)
                sqlCon.Close()

            End Using

        Catch excpError As System.Threading.ThreadAbortException
            Throw

        Catch excpError As Exception
            Throw New System.ApplicationException("clsDbBoningEntry.GetDataRow: Error retrieving data from table ""BoningEntry"": " & excpError.Message, excpError)

        End Try

        'return data row
        Return drData

    End Function

#End Region

#Region " Get Data Table "

    ''' <summary>
    ''' Returns every row of BoningEntry in no fixed order. When the table has no rows, the result
    ''' is an empty table, never Nothing.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable() As clsDtBoningEntry

        ' It is assigned inside the Using blocks. Every path that skips the assignment throws, so
        ' Return only ever sees a created table.
        Dim dtData As clsDtBoningEntry

        Try

            'create string with sql statement to select data
            Dim strSQL As String = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry]"

            'start using sql connection
            Using sqlCon As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'open the database connection
                sqlCon.Open()

                'start using the sql command object
                Using sqlCmd As New SqlClient.SqlCommand(strSQL, sqlCon)

                    'setup command timeout
                    sqlCmd.CommandTimeout = 30

                    'start using the data adapter
                    Using daData As New SqlClient.SqlDataAdapter(sqlCmd)

                        'create new table
                        dtData = New clsDtBoningEntry

                        'fill table
                        daData.Fill(dtData)

                    End Using

                End Using

                'close the connection (not really necessary)
                sqlCon.Close()

            End Using

        Catch excpError As System.Threading.ThreadAbortException
            Throw

        Catch excpError As Exception
            Throw New System.ApplicationException("clsDbBoningEntry.GetDataTable: Error retrieving data from table ""BoningEntry"": " & excpError.Message, excpError)

        End Try

        'return data table
        Return dtData

    End Function

    ''' <summary>
    ''' Returns all rows sorted by strOrderBy, which is put into the SQL text as written, for
    ''' example "fldBoningEntryDate DESC, [fldBoningEntryID]".
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtBoningEntry

        Dim dtData As clsDtBoningEntry

        Try

            'allow only column names, brackets, commas and sort keywords in the order by clause
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ArgumentException("Invalid order by clause: " & strOrderBy)

            'create string with sql statement to select data
            Dim strSQL As String = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry] ORDER BY " & OrderByTerm(strOrderBy)

            'start using sql connection
            Using sqlCon As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'open the database connection
                sqlCon.Open()

                'start using the sql command object
                Using sqlCmd As New SqlClient.SqlCommand(strSQL, sqlCon)

                    'setup command timeout
                    sqlCmd.CommandTimeout = 30

                    'start using the data adapter
                    Using daData As New SqlClient.SqlDataAdapter(sqlCmd)

                        'create new table
                        dtData = New clsDtBoningEntry

                        'fill table
                        daData.Fill(dtData)

                    End Using

                End Using

                'close the connection (not really necessary)
                sqlCon.Close()

            End Using

        Catch excpError As System.Threading.ThreadAbortException
            Throw

        Catch excpError As Exception
            Throw New System.ApplicationException("clsDbBoningEntry.GetDataTable: Error retrieving data from table ""BoningEntry"": " & excpError.Message, excpError)

        End Try

        'return data table
        Return dtData

    End Function

    ''' <summary>
    ''' Returns all rows where every given column equals its parameter value. With no parameters it
    ''' returns the whole table. When nothing matches, the result is an empty table. The parameter
    ''' objects are attached to this command and cannot be reused in another call.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtBoningEntry

        Dim dtData As clsDtBoningEntry

        Try
            Dim strSQL As String
            Dim lstWhereDetails As New List(Of String)


            'create string with sql statement to select data
            strSQL = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry]"

            'convert parameters into where detail statements
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Builds one equality per parameter, in the order the parameters were given.
                ' Example: "@fldOperatorCode" gives "[fldOperatorCode] = @fldOperatorCode".
                lstWhereDetails.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            'add where statement to sql statement
            If lstWhereDetails.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereDetails.ToArray, " AND ")
            End If

            'start using sql connection
            Using sqlCon As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'open the database connection
                sqlCon.Open()

                'start using the sql command object
                Using sqlCmd As New SqlClient.SqlCommand(strSQL, sqlCon)

                    'setup command timeout
                    sqlCmd.CommandTimeout = 30

                    'setup parameters
                    sqlCmd.Parameters.AddRange(aspParams)

                    'start using the data adapter
                    Using daData As New SqlClient.SqlDataAdapter(sqlCmd)

                        'create new table
                        dtData = New clsDtBoningEntry

                        'fill table
                        daData.Fill(dtData)

                    End Using

                End Using

                'close the connection (not really necessary)
                sqlCon.Close()

            End Using

        Catch excpError As System.Threading.ThreadAbortException
            Throw

        Catch excpError As Exception
            Throw New System.ApplicationException("clsDbBoningEntry.GetDataTable: Error retrieving data from table ""BoningEntry"": " & excpError.Message, excpError)

        End Try

        'return data table
        Return dtData

    End Function
    ''' <summary>
    ''' Combines equality filtering with sorting. WHERE is built first and ORDER BY is appended
    ''' after it, because SQL requires that order. The same rules for strOrderBy apply: the allowed
    ''' characters, and an empty value or Nothing leaves the rows unsorted.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtBoningEntry

        Dim dtData As clsDtBoningEntry

        Try
            Dim strSQL As String
            Dim lstWhereDetails As New List(Of String)


            'create string with sql statement to select data
            strSQL = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry]"

            'convert parameters into where detail statements
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhereDetails.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            'add where statement to sql statement
            If lstWhereDetails.Count > 0 Then
                ' Example: " WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID", followed
                ' later by " ORDER BY fldBoningEntryDate".
                strSQL &= " WHERE " & Join(lstWhereDetails.ToArray, " AND ")
            End If

            'allow only column names, brackets, commas and sort keywords in the order by clause
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ArgumentException("Invalid order by clause: " & strOrderBy)

            'add order by statement to sql statement.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'start using sql connection
            Using sqlCon As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'open the database connection
                sqlCon.Open()

                'start using the sql command object
                Using sqlCmd As New SqlClient.SqlCommand(strSQL, sqlCon)

                    'setup command timeout
                    sqlCmd.CommandTimeout = 30

                    'setup parameters
                    sqlCmd.Parameters.AddRange(aspParams)

                    'start using the data adapter
                    Using daData As New SqlClient.SqlDataAdapter(sqlCmd)

                        'create new table
                        dtData = New clsDtBoningEntry

                        'fill table
                        daData.Fill(dtData)

                    End Using

                End Using

                'close the connection (not really necessary)
                sqlCon.Close()

            End Using

        Catch excpError As System.Threading.ThreadAbortException
            Throw

        Catch excpError As Exception
            Throw New System.ApplicationException("clsDbBoningEntry.GetDataTable: Error retrieving data from table ""BoningEntry"": " & excpError.Message, excpError)

        End Try

        'return data table
        Return dtData

    End Function

    ''' <summary>
    ''' Like GetDataTable(ParamArray), except that String values are matched with LIKE, so wildcards
    ''' in the value are honored. Non-string values still use "=".
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtBoningEntry

        Dim dtData As clsDtBoningEntry

        Try
            Dim strSQL As String
            Dim lstWhereDetails As New List(Of String)


            'create string with sql statement to select data
            strSQL = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry]"

            'convert parameters into where detail statements
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Chosen by the runtime type of Value. DBNull, numbers and dates get "=", and any
                ' String gets LIKE, whatever the column type.
                If TypeOf spParam.Value Is String Then
                    lstWhereDetails.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereDetails.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            'add where statement to sql statement
            If lstWhereDetails.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereDetails.ToArray, " AND ")
            End If

            'start using sql connection
            Using sqlCon As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'open the database connection
                sqlCon.Open()

                'start using the sql command object
                Using sqlCmd As New SqlClient.SqlCommand(strSQL, sqlCon)

                    'setup command timeout
                    sqlCmd.CommandTimeout = 30

                    'setup parameters
                    sqlCmd.Parameters.AddRange(aspParams)

                    'start using the data adapter
                    Using daData As New SqlClient.SqlDataAdapter(sqlCmd)

                        'create new table
                        dtData = New clsDtBoningEntry

                        'fill table
                        daData.Fill(dtData)

                    End Using

                End Using

                'close the connection (not really necessary)
                sqlCon.Close()

            End Using

        Catch excpError As System.Threading.ThreadAbortException
            Throw

        Catch excpError As Exception
            Throw New System.ApplicationException("clsDbBoningEntry.GetDataTable: Error retrieving data from table ""BoningEntry"": " & excpError.Message, excpError)

        End Try

        'return data table
        Return dtData

    End Function

    ''' <summary>
    ''' LIKE filtering plus sorting. The WHERE clause comes before ORDER BY, and strOrderBy must
    ''' pass the same character check as the other Sort methods.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtBoningEntry

        Dim dtData As clsDtBoningEntry

        Try
            Dim strSQL As String
            Dim lstWhereDetails As New List(Of String)


            'create string with sql statement to select data
            strSQL = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry]"

            'convert parameters into where detail statements
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Example: "@fldBoningEntryBodyNumber" = "A_1" matches "A01", "AB1" and so on,
                ' because "_" stands for any single character.
                If TypeOf spParam.Value Is String Then
                    lstWhereDetails.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereDetails.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            'add where statement to sql statement
            If lstWhereDetails.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereDetails.ToArray, " AND ")
            End If

            'allow only column names, brackets, commas and sort keywords in the order by clause
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ArgumentException("Invalid order by clause: " & strOrderBy)

            'add order by statement to sql statement.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'start using sql connection
            Using sqlCon As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'open the database connection
                sqlCon.Open()

                'start using the sql command object
                Using sqlCmd As New SqlClient.SqlCommand(strSQL, sqlCon)

                    'setup command timeout
                    sqlCmd.CommandTimeout = 30

                    'setup parameters
                    sqlCmd.Parameters.AddRange(aspParams)

                    'start using the data adapter
                    Using daData As New SqlClient.SqlDataAdapter(sqlCmd)

                        'create new table
                        dtData = New clsDtBoningEntry

                        'fill table
                        daData.Fill(dtData)

                    End Using

                End Using

                'close the connection (not really necessary)
                sqlCon.Close()

            End Using

        Catch excpError As System.Threading.ThreadAbortException
            Throw

        Catch excpError As Exception
            Throw New System.ApplicationException("clsDbBoningEntry.GetDataTable: Error retrieving data from table ""BoningEntry"": " & excpError.Message, excpError)

        End Try

        'return data table
        Return dtData

    End Function

    ''' <summary>
    ''' Returns a table holding the rows with this ID. When no row has it, the table is empty rather
    ''' than Nothing.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal lngfldBoningEntryID As Long) As clsDtBoningEntry

        Dim dtData As clsDtBoningEntry

        Try
            'create string with sql statement to select data
            Dim strSQL As String = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry] WHERE [fldBoningEntryID] = @fldBoningEntryID"

            'start using sql connection
            Using sqlCon As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'open the database connection
                sqlCon.Open()

                'start using the sql command object
                Using sqlCmd As New SqlClient.SqlCommand(strSQL, sqlCon)

                    'setup command timeout
                    sqlCmd.CommandTimeout = 30

                    'pass parameter value
                    sqlCmd.Parameters.AddWithValue("@fldBoningEntryID", lngfldBoningEntryID)

                    'start using the data adapter
                    Using daData As New SqlClient.SqlDataAdapter(sqlCmd)

                        'create new table
                        dtData = New clsDtBoningEntry

                        'fill table
                        daData.Fill(dtData)

                    End Using
                End Using

                'close the database connection (not really necessary)
                sqlCon.Close()

            End Using

        Catch excpError As System.Threading.ThreadAbortException
            Throw

        Catch excpError As Exception
            Throw New System.ApplicationException("clsDbBoningEntry.GetDataTable: Error retrieving data from table ""BoningEntry"": " & excpError.Message, excpError)

        End Try

        'return data table
        Return dtData

    End Function

    ''' <summary>
    ''' The same lookup by ID, with strOrderBy appended after the WHERE clause. This overload is
    ''' chosen when the second argument is a Long rather than SqlParameter objects.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldBoningEntryID As Long) As clsDtBoningEntry

        Dim dtData As clsDtBoningEntry

        Try
            'allow only column names, brackets, commas and sort keywords in the order by clause
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ArgumentException("Invalid order by clause: " & strOrderBy)

            'create string with sql statement to select data
            Dim strSQL As String = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry] WHERE [fldBoningEntryID] = @fldBoningEntryID ORDER BY " & OrderByTerm(strOrderBy)

            'start using sql connection
            Using sqlCon As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'open the database connection
                sqlCon.Open()

                'start using the sql command object
                Using sqlCmd As New SqlClient.SqlCommand(strSQL, sqlCon)

                    'setup command timeout
                    sqlCmd.CommandTimeout = 30

                    'pass parameter value
                    sqlCmd.Parameters.AddWithValue("@fldBoningEntryID", lngfldBoningEntryID)

                    'start using the data adapter
                    Using daData As New SqlClient.SqlDataAdapter(sqlCmd)

                        'create new table
                        dtData = New clsDtBoningEntry

                        'fill table
                        daData.Fill(dtData)

                    End Using
                End Using

                'close the database connection (not really necessary)
                sqlCon.Close()

            End Using

        Catch excpError As System.Threading.ThreadAbortException
            Throw

        Catch excpError As Exception
            Throw New System.ApplicationException("clsDbBoningEntry.GetDataTable: Error retrieving data from table ""BoningEntry"": " & excpError.Message, excpError)

        End Try

        'return data table
        Return dtData

    End Function

#End Region

End Class
