Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbProductLevels

#Region "Field Name Constants"

#End Region

#Region "Database Update Methods"

    'This subroutine updates a record in the ProductLevels table based on the
    'supplied SqlConnection, SqlTransaction, data row, and the table's primary key(s).
    '
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
                                ByVal stTransaction As SqlTransaction, _
                                    ByVal drRow As clsDrProductLevels)

        'Build the command string, which will specify a parameterized
        'update command for the primary key(s).
        '
        Dim strCommand As String = "UPDATE [ProductLevels] SET " & _
             "[fldProductLevelsQty] = @fldProductLevelsQty, " & _
             "[fldProductLevelsWeight] = @fldProductLevelsWeight, " & _
             "[fldProductValue] = @fldProductValue " & _
             "WHERE [fldProductLevelsDate] = @fldProductLevelsDate AND " & _
             "[fldProductCode] = @fldProductCode"
        ' Runs on the caller's connection, which must already be open, and inside stTransaction.
        ' Committing, rolling back and closing stay with the caller. stTransaction may be Nothing
        ' only when the connection has no open transaction.
        Try

            'Create and execute the SqlCommand.
            '
            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                ' Value is in seconds. A command that runs longer fails and reaches the caller
                ' wrapped as ApplicationException.
                scCommand.CommandTimeout = 30

                'Set the parameters' names, types, values.
                '
                scCommand.Parameters.Add("@fldProductLevelsDate", SqlDbType.DateTime).Value = drRow(FieldNamefldProductLevelsDate)
                ' The two key columns only locate the record and are never changed here. The other
                ' three columns are overwritten with the row's current values, and a DBNull value
                ' is sent as NULL.
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                ' Quantity and weight are sent as Money, which holds four decimal places, and the
                ' value as Decimal. These types should follow the column types if those change.
                scCommand.Parameters.Add("@fldProductLevelsQty", SqlDbType.Money).Value = drRow(FieldNamefldProductLevelsQty)
                scCommand.Parameters.Add("@fldProductLevelsWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductLevelsWeight)
                scCommand.Parameters.Add("@fldProductValue", SqlDbType.Decimal).Value = drRow(FieldNamefldProductValue)
                ' The affected-row count is discarded, so a row whose key matches no record
                ' updates nothing and raises no error.
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As ThreadAbortException
            ' Caught ahead of the general handler so a thread abort propagates as itself instead
            ' of being wrapped in ApplicationException.
            Throw

        Catch Exp As Exception

            'Re-throw an ApplicationException that contains the original error.
            '
            Throw New ApplicationException("clsDbProductLevels.Update: " & _
                "Error updating record in table ""ProductLevels"": " & Exp.Message, Exp)

        End Try

    End Sub

    'This subroutine updates record(s) in the ProductLevels table based on the
    'supplied SqlConnection and key value(s).  In addition, each of the optional dynamic
    'SqlParameters is used to set the columns updated.
    '
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
                                       ByVal stTransaction As SqlTransaction, _
                                       ByVal dtfldProductLevelsDate As Date, _
                                       ByVal strfldProductCode As String, _
                                       ByVal ParamArray aspParams() As SqlParameter)

        'Declare variables.
        Dim strCommand As String
        ' At least one parameter is required. With none, the SET list is empty, the statement is
        ' not valid SQL, and the execute fails as an ApplicationException.
        Dim lstrColumns As List(Of String) = _
             New List(Of String)
        Try

            'Add the supplied parameters to the column assignment list,
            'making sure that they all have a name starting with '@'.
            '
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then

                    ' This is raised inside the Try, so the general Catch wraps it again. Callers
                    ' see it as the InnerException of the "Error updating record"
                    ' ApplicationException.
                    Throw New ApplicationException("Parameter name missing " & _
                        "leading '@'. Parameter: " & spParam.ParameterName)

                End If
                ' The parameter name without its leading '@' becomes the column name, so
                ' "@fldProductValue" gives "[fldProductValue] = @fldProductValue". The name must
                ' therefore spell an existing column, and each name may appear only once.
                lstrColumns.Add("[" & _
                    spParam.ParameterName.TrimStart(New Char() {"@"c}) & _
                    "] = " & spParam.ParameterName)
            Next

            'Build the command string, which will specify a parameterized
            'update command for the supplied parameters.
            '
            strCommand = "UPDATE [ProductLevels] SET " & _
                String.Join(", ", lstrColumns.ToArray) & " WHERE " & _
                "[fldProductLevelsDate] = @fldProductLevelsDate AND " & _
                "[fldProductCode] = @fldProductCode"

            'Create and execute the SqlCommand.
            '
            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                ' Uses the caller's open connection and transaction, as in the row-based Update.
                scCommand.CommandTimeout = 30

                'Set the parameters' names, types, values for the primary key(s).
                '
                scCommand.Parameters.Add("@fldProductLevelsDate", SqlDbType.DateTime).Value = dtfldProductLevelsDate
                ' The key parameter names are fixed, so aspParams must not contain
                ' "@fldProductLevelsDate" or "@fldProductCode". A duplicate name makes the command
                ' fail, which also means the key columns cannot be changed through this overload.
                ' A Nothing product code leaves the parameter unsupplied and the command fails.
                ' The Date must match the stored value exactly, time of day included.
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode

                'Add parameters to the SqlCommand based on the dynamic
                'SqlParameter array.
                '
                scCommand.Parameters.AddRange(aspParams)
                ' AddRange has attached aspParams to this command's parameter collection. ADO.NET
                ' refuses a SqlParameter already held by another collection, so each call needs
                ' newly created parameter objects.
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception

            'Re-throw an ApplicationException that contains the original error.
            '
            Throw New ApplicationException("clsDbProductLevels.Update: " & _
                "Error updating record in table ""ProductLevels"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Database Get Data Row Methods"

    'This function retrieves the first record in the table with no WHERE clause.
    '
    Friend Overloads Shared Function GetDataRow() As clsDrProductLevels

        'Initialize the return value to Nothing.
        '
        Dim drData As clsDrProductLevels = Nothing

        'Build the command string, which will specify
        'a query to return all records from the table.
        '
        Dim strCommand As String = "SELECT " & _
             "[fldProductLevelsDate], " & _
             "[fldProductCode], " & _
             "[fldProductLevelsQty], " & _
             "[fldProductLevelsWeight], " & _
             "[fldProductValue] " & _
             "FROM [ProductLevels]"

        ' Every failure here, including a failed Open, reaches the caller as ApplicationException
        ' with the caught exception as InnerException.
        Try

            'Create and open a SqlConnection.
            '
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                'Create a SqlCommand.
                '
                Using scCommand As New SqlCommand(strCommand, scConnection)
                    scCommand.CommandTimeout = 30

                    'Create a SqlDataAdapter.
                    '
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        'Create and fill a DataTable.
                        '
                        Using dtData As New clsDtProductLevels()
                            sdaAdapter.Fill(dtData)

                            'Set the function's return to point to
                            'the DataRow that was returned, if any.
                            '
                            If dtData.Rows.Count > 0 Then
                                ' Without ORDER BY, which row comes first is not defined. Nothing
                                ' is returned on an empty table.
                                drData = dtData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception

            'Re-throw an ApplicationException that contains the original error.
            '
            Throw New ApplicationException("clsDbProductLevels.GetDataRow: " & _
                "Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)

        End Try

        'Return the DataRow.
        '
        Return drData

    End Function

    'This function retrieves the first record in the table based on the
    'WHERE clause parameters that are columns to test for equality.
    'The records are in no particular order.
    '
    Friend Overloads Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrProductLevels

        'Initialize the return value to Nothing.
        '
        Dim drData As clsDrProductLevels = Nothing

        Try

            'Declare variables.
            '
            Dim strCommand As String
            Dim lstrColumns As List(Of String) = _
                 New List(Of String)
            Dim spParam As SqlParameter

            'Build the command string, which will specify
            'a query to return all records from the table.
            '
            strCommand = "SELECT " & _
                  "[fldProductLevelsDate], " & _
                  "[fldProductCode], " & _
                  "[fldProductLevelsQty], " & _
                  "[fldProductLevelsWeight], " & _
                  "[fldProductValue] " & _
                  "FROM [ProductLevels]"

            'Add the supplied parameters to the column comparison list,
            'making sure that they all have a name starting with '@'.
            '
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then

                    ' Raised inside the Try, so it arrives wrapped in the general "Error
                    ' retrieving data" ApplicationException.
                    Throw New ApplicationException("Parameter name missing " & _
                        "leading '@'. Parameter: " & spParam.ParameterName)

                End If
                ' Trim strips '@' from both ends of the name, so "@fldProductCode" gives
                ' "[fldProductCode] = @fldProductCode".
                lstrColumns.Add("[" & _
                     spParam.ParameterName.Trim(New Char() {"@"c}) & _
                     "] = " & spParam.ParameterName)
            Next
            ' With no parameters there is no WHERE clause, and the first row of the whole table is
            ' returned.
            If lstrColumns.Count > 0 Then

                'Build the WHERE clause by separating the conditions
                'with an " AND ".
                '
                strCommand &= " WHERE " & Join(lstrColumns.ToArray(), " AND ")
            End If

            'Create and open a SqlConnection.
            '
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                'Create a SqlCommand.
                '
                Using scCommand As New SqlCommand(strCommand, scConnection)
                    ' aspParams are attached to this command below. A SqlParameter already held by
                    ' another collection is refused, so parameter objects cannot be reused for a
                    ' second call.
                    scCommand.CommandTimeout = 30

                    'Add the supplied parameters to the SqlCommand.
                    '
                    scCommand.Parameters.AddRange(aspParams)

                    'Create a SqlDataAdapter.
                    '
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        'Create and fill a DataTable.
                        '
                        Using dtData As New clsDtProductLevels()
                            sdaAdapter.Fill(dtData)

                            'Set the function's return to point to
                            'the DataRow that was returned, if any.
                            '
                            If dtData.Rows.Count > 0 Then
                                ' Only the first row is kept, and with no ORDER BY which matching
                                ' row comes first is not defined. Nothing is returned when no row
                                ' matches.
                                drData = dtData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception

            'Re-throw an ApplicationException that contains the original error.
            '
            Throw New ApplicationException("clsDbProductLevels.GetDataRow: " & _
                "Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)

        End Try

        'Return the DataRow.
        '
        Return drData

    End Function

    'This function retrieves the first record in the table based on the
    'WHERE clause parameters that are columns to test for equality or
    'for LIKE in the case of strings.  The records are in no particular order.
    '
    Friend Overloads Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrProductLevels

        'Initialize the return value to Nothing.
        '
        Dim drData As clsDrProductLevels = Nothing

        Try

            'Declare variables.
            '
            Dim strCommand As String
            Dim lstrColumns As List(Of String) = _
                 New List(Of String)
            Dim spParam As SqlParameter

            'Build the command string, which will specify
            'a query to return any records in the table.
            strCommand = "SELECT " & _
                  "[fldProductLevelsDate], " & _
                  "[fldProductCode], " & _
                  "[fldProductLevelsQty], " & _
                  "[fldProductLevelsWeight], " & _
                  "[fldProductValue] " & _
                  "FROM [ProductLevels]"

            'Add the supplied parameters to the column comparison list,
            'making sure that they all have a name starting with '@'.  String
            'values will be compared to the column using LIKE.  All others
            'will be compared for equality.
            '
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then

                    Throw New ApplicationException("Parameter name missing " & _
                        "leading '@'. Parameter: " & spParam.ParameterName)

                End If

                'If the parameter's value is a string, the WHERE clause condition will
                'be constructed using LIKE.  Otherwise, the condition will be constructed
                'to test for equality.
                '
                If TypeOf spParam.Value Is String Then
                    ' The string is used as a LIKE pattern, so the caller supplies any wildcards.
                    ' "AB%" matches every code starting with AB, and a literal %, _ or [ must be
                    ' bracketed, as in "[%]".
                    lstrColumns.Add("[" & _
                         spParam.ParameterName.Trim(New Char() {"@"c}) & _
                         "] LIKE " & spParam.ParameterName)
                Else
                    ' Values that are not strings, such as dates and numbers, are compared with
                    ' "=".
                    lstrColumns.Add("[" & _
                         spParam.ParameterName.Trim(New Char() {"@"c}) & _
                         "] = " & spParam.ParameterName)
                End If
            Next
            If lstrColumns.Count > 0 Then

                'Build the WHERE clause by separating the conditions
                'with an " AND ".
                '
                strCommand &= " WHERE " & Join(lstrColumns.ToArray(), " AND ")
            End If

            'Create and open a SqlConnection.
            '
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                'Create a SqlCommand.
                '
                Using scCommand As New SqlCommand(strCommand, scConnection)
                    scCommand.CommandTimeout = 30

                    'Add the supplied parameters to the SqlCommand.
                    '
                    scCommand.Parameters.AddRange(aspParams)

                    'Create a SqlDataAdapter.
                    '
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        'Create and fill a DataTable.
                        '
                        Using dtData As New clsDtProductLevels()
                            sdaAdapter.Fill(dtData)

                            'Set the function's return to point to
                            'the DataRow that was returned, if any.
                            '
                            If dtData.Rows.Count > 0 Then
                                drData = dtData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception

            'Re-throw an ApplicationException that contains the original error.
            '
            Throw New ApplicationException("clsDbProductLevels.GetDataRow: " & _
                "Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)

        End Try

        'Return the DataRow.
        '
        Return drData

    End Function

    'This function retrieves a single record from the table based on the
    'supplied key value(s).
    '
    Friend Overloads Shared Function GetDataRow(ByVal dtfldProductLevelsDate As Date, _
                                                ByVal strfldProductCode As String) As clsDrProductLevels

        'Initialize the return value to Nothing.
        '
        Dim drData As clsDrProductLevels = Nothing

        'Build the command string, which will specify a parameterized
        'query to select a specific record from the table by the
        'primary key(s).
        '
        Dim strCommand As String = "SELECT " & _
             "[fldProductLevelsDate], " & _
             "[fldProductCode], " & _
             "[fldProductLevelsQty], " & _
             "[fldProductLevelsWeight], " & _
             "[fldProductValue] " & _
             "FROM [ProductLevels] WHERE " & _
             "[fldProductLevelsDate] = @fldProductLevelsDate AND " & _
             "[fldProductCode] = @fldProductCode"
        Try

            'Create and open a SqlConnection.
            '
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                'Create a SqlCommand.
                '
                Using scCommand As New SqlCommand(strCommand, scConnection)
                    scCommand.CommandTimeout = 30

                    'Set the parameters' names and values.
                    '
                    With scCommand.Parameters

                        ' AddWithValue infers the SQL type from the .NET value: Date as datetime
                        ' and String as nvarchar. Matching is exact, so the Date must carry the
                        ' stored time of day.
                        .AddWithValue("@fldProductLevelsDate", dtfldProductLevelsDate)
                        ' strfldProductCode must not be Nothing. A parameter with no value counts
                        ' as not supplied and the query fails.
                        .AddWithValue("@fldProductCode", strfldProductCode)

                    End With

                    'Create a SqlDataAdapter.
                    '
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        'Create and fill a DataTable with one or zero records.
                        '
                        Using dtData As New clsDtProductLevels()
                            sdaAdapter.Fill(dtData)

                            'Set the function's return to point to
                            'the DataRow that was returned, if any.
                            '
                            If dtData.Rows.Count > 0 Then
                                ' Stays Nothing when no record has this key.
                                drData = dtData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception

            'Re-throw an ApplicationException that contains the original error.
            '
            Throw New ApplicationException("clsDbProductLevels.GetDataRow: " & _
                "Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)

        End Try

        'Return the DataRow.
        '
        Return drData

    End Function

#End Region

#Region "Database Get Data Table Methods"

    'This function retrieves all the records in the table, or none if
    'the table is empty.  The records are in no particular order.
    '
    Friend Overloads Shared Function GetDataTable() As clsDtProductLevels

        ' Assigned only inside the Try. Every failure path throws, so the Return never sees it
        ' unset.
        Dim dtData As clsDtProductLevels

        'Build the command string, which will specify
        'a query to return all records from the table.
        '
        Dim strCommand As String = "SELECT " & _
             "[fldProductLevelsDate], " & _
             "[fldProductCode], " & _
             "[fldProductLevelsQty], " & _
             "[fldProductLevelsWeight], " & _
             "[fldProductValue] " & _
             "FROM [ProductLevels]"

        Try

            'Create and open a SqlConnection.
            '
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                'Create a SqlCommand.
                '
                Using scCommand As New SqlCommand(strCommand, scConnection)
                    scCommand.CommandTimeout = 30

                    'Create a SqlDataAdapter.
                    '
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        'Create and fill a DataTable.
                        '
                        dtData = New clsDtProductLevels()
                        ' An empty table yields an empty DataTable, never Nothing.
                        sdaAdapter.Fill(dtData)

                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception

            'Re-throw an ApplicationException that contains the original error.
            '
            Throw New ApplicationException("clsDbProductLevels.GetDataTable: " & _
                "Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)

        End Try

        'Return the DataTable.
        '
        Return dtData

    End Function

    'This function retrieves the records in the table, or none if
    'the table is empty.  The records are sorted according to the
    'strOrderBy parameter.
    '
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtProductLevels

        Dim dtData As clsDtProductLevels

        ' CheckOrderBy runs inside the Try, so an invalid sort string reaches the caller wrapped
        ' in the "Error retrieving data" ApplicationException.
        Try

            'Build the command string, which will specify
            'a query to return all records from the table.
            '
            Dim strCommand As String = "SELECT " & _
                 "[fldProductLevelsDate], " & _
                 "[fldProductCode], " & _
                 "[fldProductLevelsQty], " & _
                 "[fldProductLevelsWeight], " & _
                 "[fldProductValue] " & _
                 "FROM [ProductLevels] ORDER BY " & CheckOrderBy(strOrderBy)

            'Create and open a SqlConnection.
            '
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                'Create a SqlCommand.
                '
                Using scCommand As New SqlCommand(strCommand, scConnection)
                    scCommand.CommandTimeout = 30

                    'Create a SqlDataAdapter.
                    '
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        'Create and fill a DataTable.
                        '
                        dtData = New clsDtProductLevels()
                        sdaAdapter.Fill(dtData)

                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception

            'Re-throw an ApplicationException that contains the original error.
            '
            Throw New ApplicationException("clsDbProductLevels.GetDataTable: " & _
                "Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)

        End Try

        'Return the DataTable.
        '
        Return dtData

    End Function

    'This function retrieves the records in the table, or none if
    'the table is empty, based on the WHERE clause parameters that are
    'columns to test for equality.  The records are in no particular order.
    '
    Friend Overloads Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtProductLevels

        Dim dtData As clsDtProductLevels

        Try

            'Declare variables.
            '
            Dim strCommand As String
            Dim lstrColumns As List(Of String) = _
                 New List(Of String)
            Dim spParam As SqlParameter

            'Build the command string, which will specify
            'a query to return all records from the table.
            '
            strCommand = "SELECT " & _
                 "[fldProductLevelsDate], " & _
                 "[fldProductCode], " & _
                 "[fldProductLevelsQty], " & _
                 "[fldProductLevelsWeight], " & _
                 "[fldProductValue] " & _
                 "FROM [ProductLevels]"

            'Add the supplied parameters to the column comparison list,
            'making sure that they all have a name starting with '@'.
            '
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then

                    Throw New ApplicationException("Parameter name missing " & _
                                           "leading '@'. Parameter: " & _
                                           spParam.ParameterName)

                End If
                lstrColumns.Add("[" & _
                    spParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & spParam.ParameterName)
            Next
            ' With no parameters there is no WHERE clause and the whole table is returned.
            If lstrColumns.Count > 0 Then

                'Build the WHERE clause by separating the conditions
                'with an " AND ".
                '
                strCommand &= " WHERE " & _
                    Join(lstrColumns.ToArray(), " AND ")
            End If

            'Create and open a SqlConnection.
            '
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                'Create a SqlCommand.
                '
                Using scCommand As New SqlCommand(strCommand, _
                                                  scConnection)
                    scCommand.CommandTimeout = 30

                    'Add the supplied parameters to the SqlCommand.
                    '
                    scCommand.Parameters.AddRange(aspParams)

                    'Create a SqlDataAdapter.
                    '
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        'Create and fill a DataTable.
                        '
                        dtData = New clsDtProductLevels()
                        sdaAdapter.Fill(dtData)
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception

            'Re-throw an ApplicationException that contains the original error.
            '
            Throw New ApplicationException("clsDbProductLevels.GetDataTable: " & _
                "Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)

        End Try

        'Return the DataTable.
        '
        Return dtData

    End Function

    'This function retrieves the records in the table, or none if
    'the table is empty, based on the WHERE clause parameters that are
    'columns to test for equality.  The records are ordered by the
    'strOrderBy parameter.
    '
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                      ByVal ParamArray aspParams() As SqlParameter) As clsDtProductLevels

        Dim dtData As clsDtProductLevels

        Try

            'Declare variables.
            '
            Dim strCommand As String
            Dim lstrColumns As List(Of String) = _
                 New List(Of String)
            Dim spParam As SqlParameter

            'Build the command string, which will specify
            'a query to return all records from the table.
            '
            strCommand = "SELECT " & _
                 "[fldProductLevelsDate], " & _
                 "[fldProductCode], " & _
                 "[fldProductLevelsQty], " & _
                 "[fldProductLevelsWeight], " & _
                 "[fldProductValue] " & _
                 "FROM [ProductLevels]"

            'Add the supplied parameters to the column comparison list,
            'making sure that they all have a name starting with '@'.
            '
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then

                    Throw New ApplicationException("Parameter name missing " & _
                        "leading '@'. Parameter: " & spParam.ParameterName)

                End If
                lstrColumns.Add("[" & _
                     spParam.ParameterName.Trim(New Char() {"@"c}) & _
                     "] = " & spParam.ParameterName)
            Next
            ' The WHERE clause is appended before ORDER BY, which has to end the statement.
            If lstrColumns.Count > 0 Then

                'Build the WHERE clause by separating the conditions
                'with an " AND ".
                '
                strCommand &= " WHERE " & _
                    Join(lstrColumns.ToArray(), " AND ")
            End If

            'Add the ordering criteria to the SELECT command string.
            '
            strCommand &= " ORDER BY " & CheckOrderBy(strOrderBy)

            'Create and open a SqlConnection.
            '
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                'Create a SqlCommand.
                '
                Using scCommand As New SqlCommand(strCommand, _
                                                  scConnection)
                    scCommand.CommandTimeout = 30

                    'Add the supplied parameters to the SqlCommand.
                    '
                    scCommand.Parameters.AddRange(aspParams)

                    'Create a SqlDataAdapter.
                    '
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        'Create and fill a DataTable.
                        '
                        dtData = New clsDtProductLevels()
                        sdaAdapter.Fill(dtData)
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception

            'Re-throw an ApplicationException that contains the original error.
            '
            Throw New ApplicationException("clsDbProductLevels.GetDataTable: " & _
                "Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)

        End Try

        'Return the DataTable.
        '
        Return dtData

    End Function

    'This function retrieves the records in the table, or none if
    'the table is empty, based on the WHERE clause parameters that are
    'columns to test for equality or for LIKE in the case of strings.
    'The records are in no particular order.
    '
    Friend Overloads Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtProductLevels

        Dim dtData As clsDtProductLevels

        Try

            'Declare variables.
            '
            Dim strCommand As String
            Dim lstrColumns As List(Of String) = _
                 New List(Of String)
            Dim spParam As SqlParameter

            'Build the command string, which will specify
            'a query to return all records from the table.
            '
            strCommand = "SELECT " & _
                 "[fldProductLevelsDate], " & _
                 "[fldProductCode], " & _
                 "[fldProductLevelsQty], " & _
                 "[fldProductLevelsWeight], " & _
                 "[fldProductValue] " & _
                 "FROM [ProductLevels]"

            'Add the supplied parameters to the column comparison list,
            'making sure that they all have a name starting with '@'.  String
            'values will be compared to the column using LIKE.  All others
            'will be compared for equality.
            '
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then

                    Throw New ApplicationException("Parameter name missing " & _
                        "leading '@'. Parameter: " & spParam.ParameterName)
                End If

                'If the parameter's value is a string, the WHERE clause condition will
                'be constructed using LIKE.  Otherwise, the condition will be constructed
                'to test for equality.
                '
                If TypeOf spParam.Value Is String Then
                    ' Same rule as in GetDataRowLike: a string value is the LIKE pattern,
                    ' wildcards included.
                    lstrColumns.Add("[" & _
                         spParam.ParameterName.Trim(New Char() {"@"c}) & _
                         "] LIKE " & spParam.ParameterName)
                Else
                    lstrColumns.Add("[" & _
                         spParam.ParameterName.Trim(New Char() {"@"c}) & _
                         "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters there is no WHERE clause and the whole table is returned.
            If lstrColumns.Count > 0 Then

                'Build the WHERE clause by separating the conditions
                'with an " AND ".
                '
                strCommand &= " WHERE " & _
                    Join(lstrColumns.ToArray(), " AND ")
            End If

            'Create and open a SqlConnection.
            '
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                'Create a SqlCommand.
                '
                Using scCommand As New SqlCommand(strCommand, _
                                                  scConnection)
                    scCommand.CommandTimeout = 30

                    'Add the supplied parameters to the SqlCommand.
                    '
                    scCommand.Parameters.AddRange(aspParams)

                    'Create a SqlDataAdapter.
                    '
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        'Create and fill a DataTable.
                        '
                        dtData = New clsDtProductLevels()
                        sdaAdapter.Fill(dtData)
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception

            'Re-throw an ApplicationException that contains the original error.
            '
            Throw New ApplicationException("clsDbProductLevels.GetDataTable: " & _
                "Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)

        End Try

        'Return the DataTable.
        '
        Return dtData

    End Function


    'This function retrieves the records in the table, or none if
    'the table is empty, based on the WHERE clause parameters that are
    'columns to test for equality or for LIKE in the case of strings.
    'The records are in the order of strOrderBy.
    '
    Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                                          ByVal ParamArray aspParams() As SqlParameter) As clsDtProductLevels

        Dim dtData As clsDtProductLevels

        Try

            'Declare variables.
            '
            Dim strCommand As String
            Dim lstrColumns As List(Of String) = _
                 New List(Of String)
            Dim spParam As SqlParameter

            'Build the command string, which will specify
            'a query to return all records from the table.
            '
            strCommand = "SELECT " & _
                 "[fldProductLevelsDate], " & _
                 "[fldProductCode], " & _
                 "[fldProductLevelsQty], " & _
                 "[fldProductLevelsWeight], " & _
                 "[fldProductValue] " & _
                 "FROM [ProductLevels]"

            'Add the supplied parameters to the column comparison list,
            'making sure that they all have a name starting with '@'.  String
            'values will be compared to the column using LIKE.  All others
            'will be compared for equality.
            '
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then

                    Throw New ApplicationException("Parameter name missing " & _
                        "leading '@'. Parameter: " & spParam.ParameterName)

                End If

                'If the parameter's value is a string, the WHERE clause condition will
                'be constructed using LIKE.  Otherwise, the condition will be constructed
                'to test for equality.
                '
                If TypeOf spParam.Value Is String Then
                    ' Same rule as in GetDataRowLike: a string value is the LIKE pattern,
                    ' wildcards included.
                    lstrColumns.Add("[" & _
                         spParam.ParameterName.Trim(New Char() {"@"c}) & _
                         "] LIKE " & spParam.ParameterName)
                Else
                    lstrColumns.Add("[" & _
                         spParam.ParameterName.Trim(New Char() {"@"c}) & _
                         "] = " & spParam.ParameterName)
                End If
            Next
            If lstrColumns.Count > 0 Then

                'Build the WHERE clause by separating the conditions
                'with an " AND ".
                '
                strCommand &= " WHERE " & _
                                           Join(lstrColumns.ToArray(), " AND ")
            End If
            ' Appended after the WHERE clause so ORDER BY ends the statement. An invalid sort
            ' string throws from CheckOrderBy and is wrapped by the Catch below.
            strCommand &= " ORDER BY " & CheckOrderBy(strOrderBy)

            'Create and open a SqlConnection.
            '
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                'Create a SqlCommand.
                '
                Using scCommand As New SqlCommand(strCommand, _
                                                  scConnection)
                    scCommand.CommandTimeout = 30

                    'Add the supplied parameters to the SqlCommand.
                    '
                    scCommand.Parameters.AddRange(aspParams)

                    'Create a SqlDataAdapter.
                    '
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        'Create and fill a DataTable.
                        '
                        dtData = New clsDtProductLevels()
                        sdaAdapter.Fill(dtData)
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception

            'Re-throw an ApplicationException that contains the original error.
            '
            Throw New ApplicationException("clsDbProductLevels.GetDataTable: " & _
                "Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)

        End Try

        'Return the DataTable.
        '
        Return dtData

    End Function

    'This function retrieves the records in the table, or none if
    'the table is empty, based on the supplied key value(s).
    '
    Friend Overloads Shared Function GetDataTable(ByVal dtfldProductLevelsDate As Date, _
                                         ByVal strfldProductCode As String) As clsDtProductLevels

        ' Assigned only inside the Try. Every failure path throws, so the Return never sees it
        ' unset.
        Dim dtData As clsDtProductLevels

        'Build the command string, which will specify a parameterized
        'query to select any records from the table with the specified
        'primary key values.
        '
        Dim strCommand As String = "SELECT " & _
             "[fldProductLevelsDate], " & _
             "[fldProductCode], " & _
             "[fldProductLevelsQty], " & _
             "[fldProductLevelsWeight], " & _
             "[fldProductValue] " & _
             "FROM [ProductLevels] WHERE " & _
             "[fldProductLevelsDate] = @fldProductLevelsDate AND " & _
             "[fldProductCode] = @fldProductCode"
        Try

            'Create and open a SqlConnection.
            '
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                'Create a SqlCommand.
                '
                Using scCommand As New SqlCommand(strCommand, scConnection)
                    scCommand.CommandTimeout = 30

                    'Set the parameters' names and values.
                    '
                    With scCommand.Parameters

                        ' The Date is matched exactly, time of day included.
                        .AddWithValue("@fldProductLevelsDate", dtfldProductLevelsDate)
                        ' strfldProductCode must not be Nothing, or the parameter counts as not
                        ' supplied and the query fails.
                        .AddWithValue("@fldProductCode", strfldProductCode)

                    End With

                    'Create a SqlDataAdapter.
                    '
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        'Create and fill a DataTable.
                        '
                        dtData = New clsDtProductLevels()
                        sdaAdapter.Fill(dtData)
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception

            'Re-throw an ApplicationException that contains the original error.
            '
            Throw New ApplicationException("clsDbProductLevels.GetDataTable: " & _
                "Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)

        End Try

        'Return the DataTable.
        '
        Return dtData

    End Function

    'This function retrieves the records in the table, or none if
    'the table is empty, based on the supplied key value(s).
    'The records are sorted according to the strOrderBy parameter.
    '
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                         ByVal dtfldProductLevelsDate As Date, _
                                         ByVal strfldProductCode As String) As clsDtProductLevels

        Dim dtData As clsDtProductLevels

        ' CheckOrderBy runs inside the Try, so an invalid sort string arrives wrapped in
        ' ApplicationException.
        Try

            'Build the command string, which will specify a parameterized
            'query to select any records from the table with the specified
            'primary key values.
            '
            Dim strCommand As String = "SELECT " & _
                 "[fldProductLevelsDate], " & _
                 "[fldProductCode], " & _
                 "[fldProductLevelsQty], " & _
                 "[fldProductLevelsWeight], " & _
                 "[fldProductValue] " & _
                 "FROM [ProductLevels] WHERE " & _
                 "[fldProductLevelsDate] = @fldProductLevelsDate AND " & _
                 "[fldProductCode] = @fldProductCode ORDER BY " & CheckOrderBy(strOrderBy)

            'Create and open a SqlConnection.
            '
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                'Create a SqlCommand.
                '
                Using scCommand As New SqlCommand(strCommand, scConnection)
                    scCommand.CommandTimeout = 30

                    'Set the parameters' names and values.
                    '
                    With scCommand.Parameters

                        .AddWithValue("@fldProductLevelsDate", dtfldProductLevelsDate)
                        .AddWithValue("@fldProductCode", strfldProductCode)

                    End With

                    'Create a SqlDataAdapter.
                    '
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        'Create and fill a DataTable.
                        '
                        dtData = New clsDtProductLevels()
                        sdaAdapter.Fill(dtData)
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception

            'Re-throw an ApplicationException that contains the original error.
            '
            Throw New ApplicationException("clsDbProductLevels.GetDataTable: " & _
                "Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)

        End Try

        'Return the DataTable.
        '
        Return dtData

    End Function

    'This function checks that an ORDER BY clause names only columns of
    'the table, each optionally followed by ASC or DESC, and returns it.
    '
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

        ' This list is the full set of sortable columns and must stay in step with the columns in
        ' the SELECT lists.
        Dim astrColumns() As String = {FieldNamefldProductLevelsDate, _
                                       FieldNamefldProductCode, _
                                       FieldNamefldProductLevelsQty, _
                                       FieldNamefldProductLevelsWeight, _
                                       FieldNamefldProductValue}

        ' Each comma-separated item is checked on its own and must be a column name, optionally
        ' followed by ASC or DESC. Any other item rejects the whole string. For example
        ' "fldProductCode, [fldProductLevelsDate] desc" passes, while "fldProductCode DESC, 2" and
        ' "fldProductCode DESC NULLS" both throw.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Only spaces and tabs separate words. A newline inside an item stays part of a word,
            ' so that item fails the column match.
            Dim astrWords() As String = strItem.Split(New Char() {" "c, ControlChars.Tab}, _
                                                      StringSplitOptions.RemoveEmptyEntries)
            ' An empty or all-blank item has zero words and is invalid, so an empty strOrderBy or
            ' a trailing comma always throws.
            Dim blnValid As Boolean = astrWords.Length = 1 OrElse _
                (astrWords.Length = 2 AndAlso _
                 (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
                  String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)))
            If blnValid Then
                ' Square brackets are stripped from both ends only for the comparison. The
                ' caller's text, with its brackets and casing, is what goes into the SQL.
                Dim strColumn As String = astrWords(0).Trim("["c, "]"c)
                ' Names are compared case-insensitively against the five field-name constants. A
                ' new column can be sorted on only after its constant is added to this list.
                blnValid = Array.Exists(astrColumns, _
                    Function(strName As String) String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase))
            End If
            If Not blnValid Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next

        ' The input is returned unchanged rather than rebuilt, so it is concatenated into the
        ' command text exactly as the caller wrote it.
        Return strOrderBy

    End Function

#End Region

#Region "Database Get Data Set Method"

    'This function retrieves all the records in the table, or none if
    'the table is empty, and places them inside a DataSet.
    '
    Friend Overloads Shared Function GetDataSet() As clsDsProductLevels

        ' Assigned only inside the Try. Every failure path throws, so the Return never sees it
        ' unset.
        Dim dsData As clsDsProductLevels

        'Build the command string, which will specify
        'a query to return all records from the table.
        '
        Dim strCommand As String = "SELECT " & _
             "[fldProductLevelsDate], " & _
             "[fldProductCode], " & _
             "[fldProductLevelsQty], " & _
             "[fldProductLevelsWeight], " & _
             "[fldProductValue] " & _
             "FROM [ProductLevels]"

        Try

            'Create and open a SqlConnection.
            '
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                'Create a SqlCommand.
                '
                Using scCommand As New SqlCommand(strCommand, scConnection)
                    scCommand.CommandTimeout = 30

                    'Create a SqlDataAdapter.
                    '
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        'Create and fill a DataSet.
                        '
                        dsData = New clsDsProductLevels()
                        ' Rows go into the DataSet table named "ProductLevels". If the typed
                        ' DataSet has no table by that name, Fill adds a separate untyped one.
                        sdaAdapter.Fill(dsData, "ProductLevels")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception

            'Re-throw an ApplicationException that contains the original error.
            '
            Throw New ApplicationException("clsDbProductLevels.GetDataSet: " & _
                "Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)

        End Try

        'Return the DataSet.
        '
        Return dsData

    End Function

#End Region

End Class
