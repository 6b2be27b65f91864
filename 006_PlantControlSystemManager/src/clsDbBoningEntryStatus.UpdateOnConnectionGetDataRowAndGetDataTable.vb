Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbBoningEntryStatus

#Region "Field Name Constants"

#End Region

#Region "Update a table in the database."

    ''' <summary>
    ''' Modifies one row in the database, based on the provided data row object.
    ''' </summary>
    ''' <param name="scConnection">SQL connection to use in updating the database. Must be already open.</param>
    ''' <param name="drRow">Data row containing the values to used to update the database.</param>
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal drRow As clsDrBoningEntryStatus)

        ' The connection is neither opened nor closed here; the caller owns it. The row count from
        ' ExecuteNonQuery is not checked, so an ID with no matching row changes nothing and raises
        ' no error. While scConnection has a pending transaction, ADO.NET rejects a command that
        ' has no Transaction set, so use the transaction overloads in that case.
        Try

            'build sql statement
            Dim strSql As String = "UPDATE [BoningEntryStatus] " & _
                                    "SET [fldBoningEntryStatusDescription] = @fldBoningEntryStatusDescription, " & _
                                    "[fldBoningEntryStatusActive] = @fldBoningEntryStatusActive " & _
                                    "WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID"

            'create database command object
            Using cmCommand As New SqlCommand(strSql, scConnection)

                'set command query timeout
                cmCommand.CommandTimeout = 30

                'input field parameters
                cmCommand.Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = drRow(FieldNamefldBoningEntryStatusID)
                ' The description parameter has no size, so its length is taken from the value. A
                ' DBNull in the row is sent as SQL NULL.
                cmCommand.Parameters.Add("@fldBoningEntryStatusDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldBoningEntryStatusDescription)
                cmCommand.Parameters.Add("@fldBoningEntryStatusActive", SqlDbType.Bit).Value = drRow(FieldNamefldBoningEntryStatusActive)

                'update record in the database
                cmCommand.ExecuteNonQuery()

            End Using
            'cmCommand

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            ' Every other failure is wrapped in an ApplicationException. The message carries the
            ' method and table name, and the original exception is kept as InnerException, so
            ' callers catch ApplicationException rather than SqlException.
            Throw New ApplicationException("clsDbBoningEntryStatus.Update: Error updating record in table ""BoningEntryStatus"": " & ex.Message, ex)
        End Try
        'exception

    End Sub
    'Update

    ''' <summary>
    ''' Modifies one row in the database based on the provided update parameters.
    ''' </summary>
    ''' <param name="scConnection">SQL connection to use in updating the database. Must be already open.</param>
    ''' <param name="lngfldBoningEntryStatusID">Value for the <see cref="fldBoningEntryStatusID">fldBoningEntryStatusID</see> field.</param>
    ''' <param name="aspParams">Parameter array containing the SqlParameter objects used to set the data values.</param>
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal lngfldBoningEntryStatusID As Long, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try

            'build sql statement
            Dim aList As New List(Of String)
            ' Each parameter name, minus its leading @, is used as the column name, so names must
            ' match column names exactly. For example "@fldBoningEntryStatusActive" yields
            ' "[fldBoningEntryStatusActive] = @fldBoningEntryStatusActive". A name without @
            ' throws before any SQL is sent.
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                aList.Add("[" & p.ParameterName.TrimStart("@"c) & "] = " & p.ParameterName)
            Next

            ' With no parameters the SET list is empty, and the statement fails when executed,
            ' reaching the caller as an ApplicationException. Passing @fldBoningEntryStatusID in
            ' aspParams would put the key into the SET list and also add a second parameter of
            ' that name next to the one added below.
            Dim strSql As String = "UPDATE [BoningEntryStatus] " & _
                                    "SET " & String.Join(", ", aList.ToArray) & " " & _
                                    "WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID"

            'create database command object
            Using cmCommand As New SqlCommand(strSql, scConnection)

                'set command query timeout
                cmCommand.CommandTimeout = 30

                'input field parameters
                cmCommand.Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = lngfldBoningEntryStatusID
                ' A SqlParameter can belong to only one parameter collection. The caller's
                ' parameter objects are taken over by this command and should not be reused with
                ' another command.
                cmCommand.Parameters.AddRange(aspParams)

                'update record in the database
                cmCommand.ExecuteNonQuery()

            End Using
            'cmCommand

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New ApplicationException("clsDbBoningEntryStatus.Update: Error updating record in table ""BoningEntryStatus"": " & ex.Message, ex)
        End Try
        'exception

    End Sub
    'Update

    ''' <summary>
    ''' Modifies one row in the database, based on the provided update parameters.
    ''' </summary>
    ''' <param name="scConnection">SQL connection to use in updating the database. Must be already open.</param>
    ''' <param name="stTransaction">SQL transaction to use in updating the database.</param>
    ''' <param name="lngfldBoningEntryStatusID">Value for the <see cref="fldBoningEntryStatusID">fldBoningEntryStatusID</see> field.</param>
    ''' <param name="strfldBoningEntryStatusDescription">Value for the <see cref="fldBoningEntryStatusDescription">fldBoningEntryStatusDescription</see> field.</param>
    ''' <param name="blnfldBoningEntryStatusActive">Value for the <see cref="fldBoningEntryStatusActive">fldBoningEntryStatusActive</see> field.</param>
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal lngfldBoningEntryStatusID As Long, _
        ByVal strfldBoningEntryStatusDescription As String, _
        ByVal blnfldBoningEntryStatusActive As Boolean)

        ' stTransaction must belong to scConnection. This method neither commits nor rolls back;
        ' if it throws, the caller decides what happens to the transaction.
        Try

            'build sql statement
            Dim strSql As String = "UPDATE [BoningEntryStatus] " & _
                                    "SET [fldBoningEntryStatusDescription] = @fldBoningEntryStatusDescription, " & _
                                    "[fldBoningEntryStatusActive] = @fldBoningEntryStatusActive " & _
                                    "WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID"

            'create database command object
            Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)

                'set command query timeout
                cmCommand.CommandTimeout = 30

                'input field parameters
                cmCommand.Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = lngfldBoningEntryStatusID
                cmCommand.Parameters.Add("@fldBoningEntryStatusDescription", SqlDbType.VarChar).Value = strfldBoningEntryStatusDescription
                cmCommand.Parameters.Add("@fldBoningEntryStatusActive", SqlDbType.Bit).Value = blnfldBoningEntryStatusActive

                'update record in the database
                cmCommand.ExecuteNonQuery()

            End Using
            'cmCommand

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New ApplicationException("clsDbBoningEntryStatus.Update: Error updating record in table ""BoningEntryStatus"": " & ex.Message, ex)
        End Try
        'exception

    End Sub
    'Update

    ''' <summary>
    ''' Modifies one row in the database, based on the provided data row object.
    ''' </summary>
    ''' <param name="scConnection">SQL connection to use in updating the database. Must be already open.</param>
    ''' <param name="stTransaction">SQL transaction to use in updating the database.</param>
    ''' <param name="drRow">Data row containing the values to used to update the database.</param>
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal drRow As clsDrBoningEntryStatus)

        ' Same as the row-based overload without a transaction. Here the command joins
        ' stTransaction, so the update commits or rolls back together with the caller's other
        ' work.
        Try

            'build sql statement
            Dim strSql As String = "UPDATE [BoningEntryStatus] " & _
                                    "SET [fldBoningEntryStatusDescription] = @fldBoningEntryStatusDescription, " & _
                                    "[fldBoningEntryStatusActive] = @fldBoningEntryStatusActive " & _
                                    "WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID"

            'create database command object
            Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)

                'set command query timeout
                cmCommand.CommandTimeout = 30

                'input field parameters
                cmCommand.Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = drRow(FieldNamefldBoningEntryStatusID)
                cmCommand.Parameters.Add("@fldBoningEntryStatusDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldBoningEntryStatusDescription)
                cmCommand.Parameters.Add("@fldBoningEntryStatusActive", SqlDbType.Bit).Value = drRow(FieldNamefldBoningEntryStatusActive)

                'update record in the database
                cmCommand.ExecuteNonQuery()

            End Using
            'cmCommand

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New ApplicationException("clsDbBoningEntryStatus.Update: Error updating record in table ""BoningEntryStatus"": " & ex.Message, ex)
        End Try
        'exception

    End Sub
    'Update

    ''' <summary>
    ''' Modifies one row in the database based on the provided update parameters.
    ''' </summary>
    ''' <param name="scConnection">SQL connection to use in updating the database. Must be already open.</param>
    ''' <param name="stTransaction">SQL transaction to use in updating the database.</param>
    ''' <param name="lngfldBoningEntryStatusID">Value for the <see cref="fldBoningEntryStatusID">fldBoningEntryStatusID</see> field.</param>
    ''' <param name="aspParams">Parameter array containing the SqlParameter objects used to set the data values.</param>
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal lngfldBoningEntryStatusID As Long, _
        ByVal ParamArray aspParams() As SqlParameter)

        ' Works like the parameter overload without a transaction. stTransaction must belong to
        ' scConnection, and committing or rolling back is left to the caller.
        Try

            'build sql statement
            Dim aList As New List(Of String)
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                ' The same rule applies: the name after @ is the column, and a name without @
                ' throws before anything is executed.
                aList.Add("[" & p.ParameterName.TrimStart("@"c) & "] = " & p.ParameterName)
            Next

            Dim strSql As String = "UPDATE [BoningEntryStatus] " & _
                                    "SET " & String.Join(", ", aList.ToArray) & " " & _
                                    "WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID"

            'create database command object
            Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)

                'set command query timeout
                cmCommand.CommandTimeout = 30

                'input field parameters
                cmCommand.Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = lngfldBoningEntryStatusID
                ' These parameter objects become part of this command's collection, so fresh
                ' instances are needed for any later command.
                cmCommand.Parameters.AddRange(aspParams)

                'update record in the database
                cmCommand.ExecuteNonQuery()

            End Using
            'cmCommand

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New ApplicationException("clsDbBoningEntryStatus.Update: Error updating record in table ""BoningEntryStatus"": " & ex.Message, ex)
        End Try
        'exception

    End Sub
    'Update

#End Region

#Region "Get one row from the database."

    ''' <summary>
    ''' Returns the first row of data found in the table BoningEntryStatus.
    ''' </summary>
    ''' <returns>A <see cref="clsDrBoningEntryStatus">clsDrBoningEntryStatus</see> object containing the row's data. 
    ''' If there are no rows in the 
    ''' table, then the return value is null.</returns>
    Friend Shared Function GetDataRow() As clsDrBoningEntryStatus

        ' The query has no ORDER BY, so SQL Server decides which row comes first, and that row is
        ' not guaranteed to be the same between calls. An empty table returns Nothing.
        Dim drData As clsDrBoningEntryStatus = Nothing

        Try

            'build sql statement
            Dim strSql As String = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] " & _
                                    "FROM [BoningEntryStatus]"

            'create database connection
            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)

                'open database connection
                cnConnection.Open()

                'create database command object
                Using cmCommand As New SqlCommand(strSql, cnConnection)

                    'set command query timeout
                    cmCommand.CommandTimeout = 30

                    'create data adapter object to produce data table from database
                    Using daAdapter As New SqlDataAdapter(cmCommand)

                        'create data table to hold data from data adapater
                        Using dtData As New clsDtBoningEntryStatus

                            'populate data table from data adapater
                            daAdapter.Fill(dtData)
                            'check if any rows in data table
                            If dtData.Rows.Count > 0 Then
                                drData = dtData.Rows(0)
                            End If
                        End Using
                        'datatable
                    End Using
                    'dataadapater
                End Using
                'sqlcommand

                'close database connection
                cnConnection.Close()

            End Using
            'cnConnection

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataRow: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
        End Try
        'exception

        Return drData

    End Function
    'GetDataRow

    ''' <summary>
    ''' Returns the first row of data found from the table BoningEntryStatus that matches the 
    ''' provided filtering parameters.
    ''' </summary>
    ''' <param name="aspParams">Parameter array containing the SqlParameter objects used to filter the current data.</param>
    ''' <returns>A <see cref="clsDrBoningEntryStatus">clsDrBoningEntryStatus</see> object containing the row's data. 
    ''' If there are no rows in the 
    ''' table, then the return value is null.</returns>
    Friend Shared Function GetDataRow( _
        ByVal ParamArray aspParams() As SqlParameter) As clsDrBoningEntryStatus

        Dim drData As clsDrBoningEntryStatus = Nothing

        Try

            'build sql statement
            Dim strSql As String = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] " & _
                                    "FROM [BoningEntryStatus]"

            Dim aList As New List(Of String)
            ' Filters are joined with AND, so each parameter narrows the match. With no parameters
            ' there is no WHERE, and the first row of the whole table is returned.
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                aList.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
            Next

            If aList.Count > 0 Then
                ' Two parameters, for example, give " WHERE [fldBoningEntryStatusID] =
                ' @fldBoningEntryStatusID AND [fldBoningEntryStatusActive] =
                ' @fldBoningEntryStatusActive".
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            'create database connection
            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)

                'open database connection
                cnConnection.Open()

                'create database command object
                Using cmCommand As New SqlCommand(strSql, cnConnection)

                    'set command query timeout
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)

                    'create data adapter object to produce data table from database
                    Using daAdapter As New SqlDataAdapter(cmCommand)

                        'create data table to hold data from data adapater
                        Using dtData As New clsDtBoningEntryStatus

                            'populate data table from data adapater
                            daAdapter.Fill(dtData)
                            'check if any rows in data table
                            If dtData.Rows.Count > 0 Then
                                drData = dtData.Rows(0)
                            End If
                        End Using
                        'datatable
                    End Using
                    'dataadapater
                End Using
                'sqlcommand

                'close database connection
                cnConnection.Close()

            End Using
            'cnConnection

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataRow: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
        End Try
        'exception

        Return drData

    End Function
    'GetDataRow

    ''' <summary>
    ''' Returns the first row of data found from the table BoningEntryStatus that matches the 
    ''' provided filtering parameters. STRING VALUES ARE CHECKED FOR "LIKE".
    ''' </summary>
    ''' <param name="aspParams">Parameter array containing the SqlParameter objects used to filter the current data.</param>
    ''' <returns>A <see cref="clsDrBoningEntryStatus">clsDrBoningEntryStatus</see> object containing the row's data. 
    ''' If there are no rows in the 
    ''' table, then the return value is null.</returns>
    Friend Shared Function GetDataRowLike( _
        ByVal ParamArray aspParams() As SqlParameter) As clsDrBoningEntryStatus

        ' As in GetDataRow, there is no ORDER BY, so the first of several matches is not a defined
        ' row. A broad LIKE pattern can match many rows.
        Dim drData As clsDrBoningEntryStatus = Nothing

        Try

            'build sql statement
            Dim strSql As String = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] " & _
                                    "FROM [BoningEntryStatus]"

            Dim aList As New List(Of String)
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                ' The runtime type of each value chooses between LIKE and =. A String gets LIKE,
                ' with any % or _ wildcards supplied by the caller, so "Bon%" matches descriptions
                ' beginning with "Bon". A Long, a Boolean or DBNull gets =.
                If TypeOf p.Value Is String Then
                    aList.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
                Else
                    aList.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
                End If
            Next

            If aList.Count > 0 Then
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            'create database connection
            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)

                'open database connection
                cnConnection.Open()

                'create database command object
                Using cmCommand As New SqlCommand(strSql, cnConnection)

                    'set command query timeout
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)

                    'create data adapter object to produce data table from database
                    Using daAdapter As New SqlDataAdapter(cmCommand)

                        'create data table to hold data from data adapater
                        Using dtData As New clsDtBoningEntryStatus

                            'populate data table from data adapater
                            daAdapter.Fill(dtData)
                            'check if any rows in data table
                            If dtData.Rows.Count > 0 Then
                                drData = dtData.Rows(0)
                            End If
                        End Using
                        'datatable
                    End Using
                    'dataadapater
                End Using
                'sqlcommand

                'close database connection
                cnConnection.Close()

            End Using
            'cnConnection

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataRow: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
        End Try
        'exception

        Return drData

    End Function
    'GetDataRowLike

    ''' <summary>
    ''' Returns the first row of data found from the table BoningEntryStatus that matches the 
    ''' provided filtering parameters.
    ''' </summary>
    ''' <param name="lngfldBoningEntryStatusID">Value to use in filtering the current data.</param>
    ''' <returns>A <see cref="clsDrBoningEntryStatus">clsDrBoningEntryStatus</see> object containing the row's data. 
    ''' If there are no rows in the 
    ''' table, then the return value is null.</returns>
    Friend Shared Function GetDataRow( _
        ByVal lngfldBoningEntryStatusID As Long) As clsDrBoningEntryStatus

        ' If no row has this ID, Nothing is returned rather than an exception being raised.
        Dim drData As clsDrBoningEntryStatus = Nothing

        Try

            'build sql statement
            Dim strSql As String = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] " & _
                                    "FROM [BoningEntryStatus] " & _
                                    "WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID"

            'create database connection
            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)

                'open database connection
                cnConnection.Open()

                'create database command object
                Using cmCommand As New SqlCommand(strSql, cnConnection)

                    'set command query timeout
                    cmCommand.CommandTimeout = 30
                    ' AddWithValue infers BigInt from the Long argument, matching the explicit
                    ' BigInt type used for the ID in the update methods.
                    cmCommand.Parameters.AddWithValue("@fldBoningEntryStatusID", lngfldBoningEntryStatusID)

                    'create data adapter object to produce data table from database
                    Using daAdapter As New SqlDataAdapter(cmCommand)

                        'create data table to hold data from data adapater
                        Using dtData As New clsDtBoningEntryStatus

                            'populate data table from data adapater
                            daAdapter.Fill(dtData)
                            'check if any rows in data table
                            If dtData.Rows.Count > 0 Then
                                drData = dtData.Rows(0)
                            End If
                        End Using
                        'datatable
                    End Using
                    'dataadapater
                End Using
                'sqlcommand

                'close database connection
                cnConnection.Close()

            End Using
            'cnConnection

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataRow: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
        End Try
        'exception

        Return drData

    End Function
    'GetDataRow

#End Region

#Region "Get data from the database into a datatable."

    ''' <summary>
    ''' Returns a data table of all the data found in the table BoningEntryStatus.
    ''' </summary>
    ''' <returns>A <see cref="clsDtBoningEntryStatus">clsDtBoningEntryStatus</see> object containing the found data.</returns>
    Friend Shared Function GetDataTable() As clsDtBoningEntryStatus

        ' The table is not wrapped in Using because it is returned, so disposing it is left to the
        ' caller. An empty result gives an empty table, not Nothing.
        Dim dtData As clsDtBoningEntryStatus

        Try

            'build sql statement
            Dim strSql As String = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] " & _
                                    "FROM [BoningEntryStatus]"

            'create database connection
            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)

                'open database connection
                cnConnection.Open()

                'create database command object
                Using cmCommand As New SqlCommand(strSql, cnConnection)

                    'set command query timeout
                    cmCommand.CommandTimeout = 30

                    'create data adapter object to produce data table from database
                    Using daAdapter As New SqlDataAdapter(cmCommand)

                        'create data table to hold data from data adapater
                        dtData = New clsDtBoningEntryStatus

                        'populate data table from data adapater
                        daAdapter.Fill(dtData)
                    End Using
                    'daAdapter
                End Using
                'cmCommand

                'close database connection
                cnConnection.Close()

            End Using
            'cnConnection

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataTable: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
        End Try
        'exception

        Return dtData

    End Function
    'GetDataTable

    ''' <summary>
    ''' Returns a data table of all the data found in the table BoningEntryStatus.
    ''' </summary>
    ''' <param name="strOrderBy">SQL ORDER BY clause to use in sorting output.</param>
    ''' <returns>A <see cref="clsDtBoningEntryStatus">clsDtBoningEntryStatus</see> object containing the found data.</returns>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String) As clsDtBoningEntryStatus

        ' The table is returned, so the caller disposes it. CheckOrderBy rejects the sort text
        ' before any connection is opened.
        Dim dtData As clsDtBoningEntryStatus

        ' A Nothing strOrderBy fails inside CheckOrderBy, and a rejected clause throws there too.
        ' Both happen within this Try, so either reaches the caller wrapped in this method's own
        ' ApplicationException.
        Try

            'build sql statement
            Dim strSql As String = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] " & _
                                    "FROM [BoningEntryStatus] " & _
                                    "ORDER BY " & CheckOrderBy(strOrderBy)

            'create database connection
            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)

                'open database connection
                cnConnection.Open()

                'create database command object
                Using cmCommand As New SqlCommand(strSql, cnConnection)

                    'set command query timeout
                    cmCommand.CommandTimeout = 30

                    'create data adapter object to produce data table from database
                    Using daAdapter As New SqlDataAdapter(cmCommand)

                        'create data table to hold data from data adapater
                        dtData = New clsDtBoningEntryStatus

                        'populate data table from data adapater
                        daAdapter.Fill(dtData)
                    End Using
                    'daAdapter
                End Using
                'cmCommand

                'close database connection
                cnConnection.Close()

            End Using
            'cnConnection

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataTable: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
        End Try
        'exception

        Return dtData

    End Function
    'GetDataTableSort

    ''' <summary>
    ''' Returns a data table of the found data from the table BoningEntryStatus that matches the 
    ''' provided filtering parameters.
    ''' </summary>
    ''' <param name="aspParams">Parameter array containing the SqlParameter objects used to filter the current data.</param>
    ''' <returns>A <see cref="clsDtBoningEntryStatus">clsDtBoningEntryStatus</see> object containing the found data.</returns>
    Friend Shared Function GetDataTable( _
        ByVal ParamArray aspParams() As SqlParameter) As clsDtBoningEntryStatus

        ' With no parameters there is no WHERE, and every row is returned.
        Dim dtData As clsDtBoningEntryStatus

        Try

            'build sql statement
            Dim strSql As String = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] " & _
                                    "FROM [BoningEntryStatus]"

            Dim aList As New List(Of String)
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                ' Under SQL Server's default NULL handling "= NULL" is never true, so a filter
                ' whose value is DBNull matches no rows.
                aList.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
            Next

            If aList.Count > 0 Then
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            'create database connection
            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)

                'open database connection
                cnConnection.Open()

                'create database command object
                Using cmCommand As New SqlCommand(strSql, cnConnection)

                    'set command query timeout
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)

                    'create data adapter object to produce data table from database
                    Using daAdapter As New SqlDataAdapter(cmCommand)

                        'create data table to hold data from data adapater
                        dtData = New clsDtBoningEntryStatus

                        'populate data table from data adapater
                        daAdapter.Fill(dtData)
                    End Using
                    'daAdapter
                End Using
                'cmCommand

                'close database connection
                cnConnection.Close()

            End Using
            'cnConnection

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataTable: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
        End Try
        'exception

        Return dtData

    End Function
    'GetDataTable

    ''' <summary>
    ''' Returns a data table of the found data from the table BoningEntryStatus that matches the 
    ''' provided filtering parameters.
    ''' </summary>
    ''' <param name="strOrderBy">SQL ORDER BY clause to use in sorting output.</param>
    ''' <param name="aspParams">Parameter array containing the SqlParameter objects used to filter the current data.</param>
    ''' <returns>A <see cref="clsDtBoningEntryStatus">clsDtBoningEntryStatus</see> object containing the found data.</returns>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDtBoningEntryStatus

        Dim dtData As clsDtBoningEntryStatus

        Try

            'build sql statement
            Dim strSql As String = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] " & _
                                    "FROM [BoningEntryStatus]"

            Dim aList As New List(Of String)
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                aList.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
            Next

            If aList.Count > 0 Then
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' ORDER BY is appended after the WHERE clause, as SQL requires. The sort text is
            ' checked by CheckOrderBy and never passed as a parameter.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            'create database connection
            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)

                'open database connection
                cnConnection.Open()

                'create database command object
                Using cmCommand As New SqlCommand(strSql, cnConnection)

                    'set command query timeout
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)

                    'create data adapter object to produce data table from database
                    Using daAdapter As New SqlDataAdapter(cmCommand)

                        'create data table to hold data from data adapater
                        dtData = New clsDtBoningEntryStatus

                        'populate data table from data adapater
                        daAdapter.Fill(dtData)
                    End Using
                    'daAdapter
                End Using
                'cmCommand

                'close database connection
                cnConnection.Close()

            End Using
            'cnConnection

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataTable: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
        End Try
        'exception

        Return dtData

    End Function
    'GetDataTableSort

    ''' <summary>
    ''' Returns a data table of the found data from the table BoningEntryStatus that matches the 
    ''' provided filtering parameters. STRING VALUES ARE CHECKED FOR "LIKE".
    ''' </summary>
    ''' <param name="aspParams">Parameter array containing the SqlParameter objects used to filter the current data.</param>
    ''' <returns>A <see cref="clsDtBoningEntryStatus">clsDtBoningEntryStatus</see> object containing the found data.</returns>
    Friend Shared Function GetDataTableLike( _
        ByVal ParamArray aspParams() As SqlParameter) As clsDtBoningEntryStatus

        ' With no parameters every row is returned. String filters use LIKE; all other values use
        ' =.
        Dim dtData As clsDtBoningEntryStatus

        Try

            'build sql statement
            Dim strSql As String = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] " & _
                                    "FROM [BoningEntryStatus]"

            Dim aList As New List(Of String)
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                ' As in GetDataRowLike, only String values are compared with LIKE and the caller
                ' supplies the wildcards. Every other value type is compared with =.
                If TypeOf p.Value Is String Then
                    aList.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
                Else
                    aList.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
                End If
            Next

            If aList.Count > 0 Then
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            'create database connection
            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)

                'open database connection
                cnConnection.Open()

                'create database command object
                Using cmCommand As New SqlCommand(strSql, cnConnection)

                    'set command query timeout
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)

                    'create data adapter object to produce data table from database
                    Using daAdapter As New SqlDataAdapter(cmCommand)

                        'create data table to hold data from data adapater
                        dtData = New clsDtBoningEntryStatus

                        'populate data table from data adapater
                        daAdapter.Fill(dtData)
                    End Using
                    'daAdapter
                End Using
                'cmCommand

                'close database connection
                cnConnection.Close()

            End Using
            'cnConnection

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataTable: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
        End Try
        'exception

        Return dtData

    End Function
    'GetDataTableLike

    ''' <summary>
    ''' Checks that an ORDER BY clause only names the table's fields, each optionally followed by ASC or DESC.
    ''' </summary>
    ''' <param name="strOrderBy">SQL ORDER BY clause to check.</param>
    ''' <returns>The checked ORDER BY clause.</returns>
    Private Shared Function CheckOrderBy( _
        ByVal strOrderBy As String) As String

        ' Each comma-separated item must be one field name, optionally in square brackets and
        ' matched without regard to case, followed by nothing or by ASC or DESC. Any other item
        ' throws before the text reaches SQL. For example "[fldBoningEntryStatusDescription] desc,
        ' fldBoningEntryStatusID" passes, while "fldBoningEntryStatusID DESC, 1" throws because 1
        ' is not a field name.
        For Each strPart As String In strOrderBy.Split(","c)
            ' Only spaces separate words here. A tab between a field and DESC therefore leaves a
            ' single word that matches no field, and the clause is rejected.
            Dim astrWords() As String = strPart.Trim.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' An empty item splits into zero words and fails this check. That covers an empty
            ' string, a doubled comma and a trailing comma, so the ORDER BY clause can never be
            ' empty.
            Dim blnValid As Boolean = astrWords.Length >= 1 AndAlso astrWords.Length <= 2
            If blnValid Then
                ' The brackets are removed only for the comparison; the clause that goes into the
                ' SQL keeps them.
                Dim strColumn As String = astrWords(0).Trim("["c, "]"c)
                blnValid = strColumn.Equals(FieldNamefldBoningEntryStatusID, StringComparison.OrdinalIgnoreCase) OrElse _
                           strColumn.Equals(FieldNamefldBoningEntryStatusDescription, StringComparison.OrdinalIgnoreCase) OrElse _
                           strColumn.Equals(FieldNamefldBoningEntryStatusActive, StringComparison.OrdinalIgnoreCase)
            End If
            If blnValid AndAlso astrWords.Length = 2 Then
                blnValid = astrWords(1).Equals("ASC", StringComparison.OrdinalIgnoreCase) OrElse _
                           astrWords(1).Equals("DESC", StringComparison.OrdinalIgnoreCase)
            End If
            If Not blnValid Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
        Next

        ' The caller's text is returned unchanged rather than rebuilt, so the checked text is
        ' exactly what is appended to the SQL.
        Return strOrderBy

    End Function
    'CheckOrderBy

#End Region

End Class
'clsDbBoningEntryStatus
