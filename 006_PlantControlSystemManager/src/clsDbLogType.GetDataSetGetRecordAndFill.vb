Option Strict On

Imports System.Data.SqlClient
Imports PlantControlSystemManager.clsHelper

Partial Friend NotInheritable Class clsDbLogType

#Region " Public Methods "

    ''' <summary>
    ''' Returns a LogType DataSet filtered upon the specified values.
    ''' </summary>  
    ''' <returns>dsLogType</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsLogType
        ' Runs on the caller's connection and transaction and never commits, rolls back or
        ' closes them. SqlDataAdapter.Fill opens a closed connection for the call and closes
        ' it afterwards; an open connection is left open. stTransaction must be the
        ' connection's pending transaction, or Nothing when there is none, because SqlCommand
        ' refuses to run otherwise.
        Try
            ' Holds one predicate per parameter, in the order the parameters were passed.
            Dim astrWhere As New System.Collections.Generic.List(Of String)
            Dim strSql As String

            strSql = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive]" & _
             " FROM [LogType]"

            ' The parameters are added to the command further down. ADO.NET lets a
            ' SqlParameter sit in only one parameter collection, so passing objects that
            ' already belong to another command makes that step throw.
            For Each sp As SqlParameter In aspParams
                ' The parameter name doubles as the column name: the leading '@' is checked
                ' here and stripped below to build the bracketed column. This exception is
                ' raised inside the Try, so callers receive it wrapped in a second
                ' ApplicationException by the general catch. A Nothing entry in aspParams
                ' fails on this line with a NullReferenceException, which is wrapped the same
                ' way.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " & _
                     sp.ParameterName)
                End If

                ' If the AsParamArray parameters contain "strings" then we need to use the 
                ' LIKE comparator rather than the equality comparator (=) for these parameters.
                If TypeOf (sp.Value) Is String Then
                    ' Trim removes '@' from both ends, so "@fldLogTypeDescription" gives
                    ' "[fldLogTypeDescription] LIKE @fldLogTypeDescription". The % and _
                    ' characters in the value act as wildcards. A value with no wildcard has
                    ' to match the whole column text.
                    astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                     sp.ParameterName)
                Else
                    ' Any value that is not a String takes "=", and that includes Nothing and
                    ' DBNull. Under the default ANSI_NULLS setting, a DBNull compared with "="
                    ' matches no row, because NULL = NULL is not true in SQL.
                    astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                     sp.ParameterName)
                End If
            Next

            ' If we have added any "search fields" to the SELECT statement
            ' then we had better add the appropriate WHERE clause information...
            If astrWhere.Count > 0 Then
                ' The criteria are joined with AND, so a row must satisfy every one. For
                ' example, two parameters give "WHERE [fldLogTypeActive] = @fldLogTypeActive
                ' AND [fldLogTypeDescription] LIKE @fldLogTypeDescription". With no parameters
                ' no WHERE is added and every row is returned.
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' Create a new SqlCommand object...
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' Set the sql statement execution timeout - this value is in seconds.
                scCommand.CommandTimeout = 30

                ' Add all of the search parameters to the SqlCommand
                scCommand.Parameters.AddRange(aspParams)

                ' Create a new SqlDataAdapter and pass in the SqlCommand object...
                Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    ' Create a new "emtpy" strongly typed DataSet
                    GetDataSetLike = New clsDsLogType

                    ' Call the "Fill" method of the SqlDataAdapter passing in the DataSet & DataTable
                    ' objects as arguments.
                    sdaDataAdapter.Fill(GetDataSetLike, "LogType")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' This handler has to stay above the general Catch, because VB takes the first
            ' Catch that matches. Keeping it there stops a thread abort from being wrapped as
            ' an ApplicationException.
            Throw

        Catch ex As Exception
            ' Every other failure reaches callers as an ApplicationException. The original
            ' exception is kept as InnerException, and its message is appended to this one.
            Throw New System.ApplicationException( _
             "clsDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & _
             ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns a LogType DataSet filtered upon the specified values.
    ''' </summary>
    ''' <param name="aspParams">Variable list of SqlParameter objects</param>
    ''' <returns>dsLogType</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsLogType
        ' Applies the same filter rules as GetDataSetLike (strings use LIKE, everything else
        ' uses "="), then sorts by strOrderBy. The caller's connection and transaction are
        ' used as they are.
        Try
            Dim astrWhere As New System.Collections.Generic.List(Of String)
            Dim strSql As String

            ' strOrderBy is written into the SQL text exactly as given, after any WHERE
            ' clause. It must therefore be a T-SQL sort list such as "[fldLogTypeDescription]
            ' DESC".
            strSql = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive]" & _
             " FROM [LogType]"

            ' Every parameter name must start with '@', because the column name is taken from
            ' it. With no parameters only the ORDER BY is added.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " & _
                     sp.ParameterName)
                End If

                ' If the AsParamArray parameters contain "strings" then we need to use the 
                ' LIKE comparator rather than the equality comparator (=) for these parameters.
                If TypeOf (sp.Value) Is String Then
                    astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                     sp.ParameterName)
                Else
                    astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                     sp.ParameterName)
                End If
            Next

            ' If we have added any "search fields" to the SELECT statement
            ' then we had better add the appropriate WHERE clause information...
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' Sort based on the specified column and sort order.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create a new SqlCommand object...
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' Set the sql statement execution timeout - this value is in seconds.
                scCommand.CommandTimeout = 30

                ' Add all of the search parameters to the SqlCommand
                scCommand.Parameters.AddRange(aspParams)

                ' Create a new SqlDataAdapter and pass in the SqlCommand object...
                Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    ' Create a new "emtpy" strongly typed DataSet
                    GetDataSetLikeSort = New clsDsLogType

                    ' Call the "Fill" method of the SqlDataAdapter passing in the DataSet & DataTable
                    ' objects as arguments.
                    sdaDataAdapter.Fill(GetDataSetLikeSort, "LogType")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The error path mirrors GetDataSetLike, so the message prefix reads the same for
            ' both methods.
            Throw New System.ApplicationException( _
             "clsDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & _
             ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns a strongly typed DataSet containing records in the LogType table based
    ''' on the specified primary key values.  If no records are found in the database
    ''' then an empty DataSet is returned.
    ''' </summary>
    ''' <param name="lngfldLogTypeID">Key field of type System.Int64</param>
    ''' <returns>strongly typed clsDsLogType DataSet</returns>
    ''' <remarks>Retrieves records from the database using the
    ''' Primary Key values as search criteria. Could return more than
    ''' one record if the full primary key is not provided.</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal lngfldLogTypeID As System.Int64) As clsDsLogType
        ' AddWithValue infers SqlDbType.BigInt from the Int64 argument. When no row has this
        ' key, the result holds an empty LogType table rather than Nothing.
        Try
            ' Define the SELECT statement used to fetch records from the database.
            Dim strSql As String
            strSql = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive]" & _
             " FROM [LogType]" & _
             " WHERE [fldLogTypeID] = @fldLogTypeID"

            ' Create a new SqlCommand object...
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' Set the sql statement execution timeout - this value is in seconds.
                scCommand.CommandTimeout = 30

                ' Add each of the parameters for the primary key to the
                ' sql statement.
                scCommand.Parameters.AddWithValue("@fldLogTypeID", lngfldLogTypeID)

                ' Create a new SqlDataAdapter and pass in the SqlCommand object...
                Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    ' Create a new "emtpy" strongly typed DataSet
                    GetDataSet = New clsDsLogType

                    ' Call the "Fill" method of the SqlDataAdapter passing in the DataSet & DataTable
                    ' objects as arguments.
                    sdaDataAdapter.Fill(GetDataSet, "LogType")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
             "clsDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & _
             ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Runs the same query on the same connection and transaction as GetDataSet with a key.
    ''' Only the prefix of the error message differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal lngfldLogTypeID As System.Int64) As clsDsLogType
        Try
            ' Define the SELECT statement used to fetch records from the database.
            Dim strSql As String
            strSql = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive]" & _
             " FROM [LogType]" & _
             " WHERE [fldLogTypeID] = @fldLogTypeID"

            ' Create a new SqlCommand object...
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' Set the sql statement execution timeout - this value is in seconds.
                scCommand.CommandTimeout = 30

                ' Add each of the parameters for the primary key to the 
                ' sql statement.
                scCommand.Parameters.AddWithValue("@fldLogTypeID", lngfldLogTypeID)

                ' Create a new SqlDataAdapter and pass in the SqlCommand object...
                Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    ' Create a new "emtpy" strongly typed DataSet
                    GetRecord = New clsDsLogType

                    ' Call the "Fill" method of the SqlDataAdapter passing in the DataSet & DataTable
                    ' objects as arguments.
                    sdaDataAdapter.Fill(GetRecord, "LogType")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
             "clsDbLogType.GetRecord: Error retrieving data from table ""LogType"": " & _
             ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns a strongly typed DataSet based on the specified search criteria.  If
    ''' no records are found that match the search criteria then an empty DataSet
    ''' is returned.
    ''' </summary>
    ''' <returns>clsDsLogType DataSet</returns>
    ''' <remarks>Retrieves records based on the specified search criteria</remarks>
    Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsLogType
        ' Unlike GetRecordLike, this method compares every parameter with "=", strings
        ' included. In that case % and _ in a value are matched as plain characters, not as
        ' wildcards.
        Try
            Dim astrWhere As New System.Collections.Generic.List(Of String)
            Dim strSql As String

            strSql = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive]" & _
             " FROM [LogType]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " & _
                     sp.ParameterName)
                End If

                ' Trim takes '@' off both ends, so "@fldLogTypeActive" gives
                ' "[fldLogTypeActive] = @fldLogTypeActive".
                astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                 sp.ParameterName)
            Next

            ' If we have added any "search fields" to the SELECT statement
            ' then we had better add the appropriate WHERE clause information...
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' Create a new SqlCommand object...
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' Set the sql statement execution timeout - this value is in seconds.
                scCommand.CommandTimeout = 30

                ' Add all of the search parameters to the SqlCommand
                scCommand.Parameters.AddRange(aspParams)

                ' Create a new SqlDataAdapter and pass in the SqlCommand object...
                Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    ' Create a new "emtpy" strongly typed DataSet
                    GetRecord = New clsDsLogType

                    ' Call the "Fill" method of the SqlDataAdapter passing in the DataSet & DataTable
                    ' objects as arguments.
                    sdaDataAdapter.Fill(GetRecord, "LogType")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
             "clsDbLogType.GetRecord: Error retrieving data from table ""LogType"": " & _
             ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Strings are compared with LIKE and all other values with "=", exactly as in
    ''' GetDataSetLike. With no parameters every row is returned.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsLogType
        Try
            Dim astrWhere As New System.Collections.Generic.List(Of String)
            Dim strSql As String

            strSql = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive]" & _
             " FROM [LogType]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " & _
                     sp.ParameterName)
                End If

                ' If the AsParamArray parameters contain "strings" then we need to use the 
                ' LIKE comparator rather than the equality comparator (=) for these parameters.
                If TypeOf (sp.Value) Is String Then
                    astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                     sp.ParameterName)
                Else
                    astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                     sp.ParameterName)
                End If
            Next

            ' If we have added any "search fields" to the SELECT statement
            ' then we had better add the appropriate WHERE clause information...
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' Create a new SqlCommand object...
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' Set the sql statement execution timeout - this value is in seconds.
                scCommand.CommandTimeout = 30

                ' Add all of the search parameters to the SqlCommand
                scCommand.Parameters.AddRange(aspParams)

                ' Create a new SqlDataAdapter and pass in the SqlCommand object...
                Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    ' Create a new "emtpy" strongly typed DataSet
                    GetRecordLike = New clsDsLogType

                    ' Call the "Fill" method of the SqlDataAdapter passing in the DataSet & DataTable
                    ' objects as arguments.
                    sdaDataAdapter.Fill(GetRecordLike, "LogType")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
             "clsDbLogType.GetRecord: Error retrieving data from table ""LogType"": " & _
             ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Fills the specified DataSet with ALL of the records from the LogType table in the RDBMS.
    ''' </summary>
    ''' <param name="dsDataSet">Strongly Typed clsDsLogType DataSet</param>
    ''' <remarks></remarks>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet)
        ' Opens its own connection from Connection.PcsConnectionString, so it never takes part
        ' in a caller's transaction. dsDataSet is typed as DataSet, so any DataSet is
        ' accepted. If it has no "LogType" table, Fill creates one from the result columns.
        Try
            Dim strSql As String
            strSql = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive]" & _
             " FROM [LogType]"

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                ' The connection stays open for the single Fill call and is returned to the
                ' pool when the Using block ends.
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)
                    ' Thirty seconds is the same as SqlCommand's default. When a query runs
                    ' longer, the timeout reaches callers as an ApplicationException.
                    sqlCommand.CommandTimeout = 30

                    ' Rows go into dsDataSet's "LogType" table on top of any rows already
                    ' there. If that table has a primary key, rows with matching keys are
                    ' refreshed; without a key, repeated calls append duplicates.
                    Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)
                        ' Call the SqlDataAdapter's "Fill" method passing in the DataSet & DataTable
                        ' objects as arguments.
                        sdaDataAdapter.Fill(dsDataSet, "LogType")
                    End Using
                End Using

                ' Close is skipped when Fill throws. In that case End Using still closes the
                ' connection before the catch wraps the error.
                sqlConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
             "clsDbLogType.Fill: Error retrieving data from table ""LogType"": " & _
             ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Reads every row on a new connection and sorts it by strOrderBy. That value is placed
    ''' into the SQL text as given, so it must be valid T-SQL sort syntax.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String)
        Try
            Dim strSql As String
            strSql = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive]" & _
             " FROM [LogType]" & _
             " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 30

                    Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)
                        ' Call the SqlDataAdapter's "Fill" method passing in the DataSet & DataTable
                        ' objects as arguments.
                        sdaDataAdapter.Fill(dsDataSet, "LogType")
                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
             "clsDbLogType.Fill: Error retrieving data from table ""LogType"": " & _
             ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the specified DataSet with records from the LogType table in the RDBMS based on
    ''' the specified search criteria.
    ''' </summary>
    ''' <param name="dsDataSet">Strongly Typed clsDsLogType DataSet</param>
    ''' <param name="aspParams">Variable list of SqlParameter objects</param>
    ''' <remarks>Fills the DataSet with records based on the specified search criteria.
    ''' If no records are found to fill then the DataSet will be empty - zero records.</remarks>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
     ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        ' Uses exact matching only: every parameter, strings included, is compared with "=".
        ' Use FillLike when you need wildcard matching on strings. No parameters means every
        ' row is read.
        Try
            Dim astrWhere As New System.Collections.Generic.List(Of String)
            Dim strSql As String

            strSql = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive]" & _
             " FROM [LogType]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " & _
                     sp.ParameterName)
                End If

                astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                 sp.ParameterName)
            Next

            ' If we have added any "search fields" to the SELECT statement
            ' then we had better add the appropriate WHERE clause information...
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()

                ' AddRange below attaches the caller's SqlParameter objects to this command.
                ' Objects already held by another command's collection make that call throw.
                Using sqlCommand As New SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 30

                    ' Add all of the search parameters to the SqlCommand
                    sqlCommand.Parameters.AddRange(aspParams)
                    ' Create a new SqlDataAdapter object and pass in the SqlCommand object...
                    Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)
                        ' Call the SqlDataAdapter's "Fill" method passing in the DataSet & DataTable
                        ' objects as arguments.
                        sdaDataAdapter.Fill(dsDataSet, "LogType")
                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
             "clsDbLogType.Fill: Error retrieving data from table ""LogType"": " & _
             ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Exact matching on every parameter, then ORDER BY strOrderBy. The WHERE clause must be
    ''' built before the ORDER BY is appended, or the SQL text is invalid.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        Try
            Dim astrWhere As New System.Collections.Generic.List(Of String)
            Dim strSql As String

            strSql = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive]" & _
             " FROM [LogType]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " & _
                     sp.ParameterName)
                End If

                astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                 sp.ParameterName)
            Next

            ' If we have added any "search fields" to the SELECT statement
            ' then we had better add the appropriate WHERE clause information...
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' Sort based on the specified column and sort order.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 30

                    ' Add all of the search parameters to the SqlCommand
                    sqlCommand.Parameters.AddRange(aspParams)
                    ' Create a new SqlDataAdapter object and pass in the SqlCommand object...
                    Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)
                        ' Call the SqlDataAdapter's "Fill" method passing in the DataSet & DataTable
                        ' objects as arguments.
                        sdaDataAdapter.Fill(dsDataSet, "LogType")
                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
             "clsDbLogType.Fill: Error retrieving data from table ""LogType"": " & _
             ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the specified DataSet with records from the LogType table in the RDBMS
    ''' based on the specified search criteria.  If no records are found to fill then the 
    ''' DataSet will be empty - zero records.
    ''' </summary>
    ''' <param name="dsDataSet">Strongly Typed clsDsLogType DataSet</param>
    ''' <param name="aspParams">Variable list of SqlParameter objects</param>
    ''' <remarks>Retrieves records from the database using the
    ''' search criteria provided. Could return more than
    ''' one record.</remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, _
     ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        ' String values are compared with LIKE, so % and _ act as wildcards, and all other
        ' values are compared with "=". Runs on a new connection with no transaction.
        Try
            Dim astrWhere As New System.Collections.Generic.List(Of String)
            Dim strSql As String

            strSql = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive]" & _
             " FROM [LogType]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " & _
                     sp.ParameterName)
                End If

                ' If the AsParamArray parameters contain "strings" then we need to use the 
                ' LIKE comparator rather than the equality comparator (=) for these parameters.
                If TypeOf (sp.Value) Is String Then
                    astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                     sp.ParameterName)
                Else
                    astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                     sp.ParameterName)
                End If
            Next

            ' If we have added any "search fields" to the SELECT statement
            ' then we had better add the appropriate WHERE clause information...
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 30

                    ' Add all of the search parameters to the SqlCommand
                    sqlCommand.Parameters.AddRange(aspParams)
                    ' Create a new SqlDataAdapter object and pass in the SqlCommand object...
                    Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)
                        ' Call the SqlDataAdapter's "Fill" method passing in the DataSet & DataTable
                        ' objects as arguments.
                        sdaDataAdapter.Fill(dsDataSet, "LogType")
                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
             "clsDbLogType.Fill: Error retrieving data from table ""LogType"": " & _
             ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same filters as FillLike, then ORDER BY strOrderBy, which is appended after the WHERE
    ''' clause as given.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        Try
            Dim astrWhere As New System.Collections.Generic.List(Of String)
            Dim strSql As String

            strSql = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive]" & _
             " FROM [LogType]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " & _
                     sp.ParameterName)
                End If

                ' If the AsParamArray parameters contain "strings" then we need to use the 
                ' LIKE comparator rather than the equality comparator (=) for these parameters.
                If TypeOf (sp.Value) Is String Then
                    astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                     sp.ParameterName)
                Else
                    astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                     sp.ParameterName)
                End If
            Next

            ' If we have added any "search fields" to the SELECT statement
            ' then we had better add the appropriate WHERE clause information...
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' Sort based on the specified column and sort order.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 30

                    ' Add all of the search parameters to the SqlCommand
                    sqlCommand.Parameters.AddRange(aspParams)
                    ' Create a new SqlDataAdapter object and pass in the SqlCommand object...
                    Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)
                        ' Call the SqlDataAdapter's "Fill" method passing in the DataSet & DataTable
                        ' objects as arguments.
                        sdaDataAdapter.Fill(dsDataSet, "LogType")
                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
             "clsDbLogType.Fill: Error retrieving data from table ""LogType"": " & _
             ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the provided DataSet with records from the LogType table in the RDBMS
    ''' that match the specified primary key values.  If no records are found
    ''' then the DataSet will be empty - zero records.
    ''' </summary>
    ''' <param name="dsDataSet">Strongly Typed clsDsLogType DataSet</param>
    ''' <param name="lngfldLogTypeID">Key field of type System.Int64</param>
    ''' <remarks>Retrieves records from the database using the
    ''' Primary Key values as search criteria. Could return more than
    ''' one record if the full primary key is not provided.</remarks>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
     ByVal lngfldLogTypeID As System.Int64)
        ' Reads the rows whose fldLogTypeID equals the key on a new connection. When no row
        ' matches, the table is left as it was. AddWithValue sends the key as BigInt.
        Try
            Dim strSql As String
            strSql = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive]" & _
             " FROM [LogType]" & _
             " WHERE [fldLogTypeID] = @fldLogTypeID"

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' The parameter name must match "@fldLogTypeID" in the WHERE clause above,
                    ' or SQL Server reports that the variable is not declared.
                    sqlCommand.Parameters.AddWithValue("@fldLogTypeID", lngfldLogTypeID)

                    Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)
                        ' Call the SqlDataAdapter's "Fill" method passing in the DataSet & DataTable
                        ' objects as arguments.
                        sdaDataAdapter.Fill(dsDataSet, "LogType")
                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
             "clsDbLogType.Fill: Error retrieving data from table ""LogType"": " & _
             ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Filters by key, then orders by strOrderBy. The order only matters when more than one row
    ''' shares the key.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, _
        ByVal lngfldLogTypeID As System.Int64)
        Try
            Dim strSql As String
            strSql = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive]" & _
             " FROM [LogType]" & _
             " WHERE [fldLogTypeID] = @fldLogTypeID" & _
             " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddWithValue("@fldLogTypeID", lngfldLogTypeID)

                    Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)
                        ' Call the SqlDataAdapter's "Fill" method passing in the DataSet & DataTable
                        ' objects as arguments.
                        sdaDataAdapter.Fill(dsDataSet, "LogType")
                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
             "clsDbLogType.Fill: Error retrieving data from table ""LogType"": " & _
             ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the specified DataSet with ALL of the records from the LogType
    ''' table in the RDBMS.
    ''' </summary>
    ''' <param name="dsDataSet">Strongly Typed clsDsLogType DataSet</param>
    ''' <param name="scConnection">Active SqlConnection object</param>
    ''' <remarks> </remarks>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
     ByVal scConnection As System.Data.SqlClient.SqlConnection)
        ' Uses the caller's connection but passes no transaction. SqlCommand will not run on a
        ' connection that has a pending local transaction unless one is assigned, so call this
        ' only when no transaction is open. A closed connection is opened and closed again by
        ' Fill.
        Try
            Dim strSql As String
            strSql = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive]" & _
             " FROM [LogType]"

            Using sqlCommand As New SqlCommand(strSql, scConnection)
                sqlCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)
                    ' Call the SqlDataAdapter's "Fill" method passing in the DataSet & DataTable
                    ' objects as arguments.
                    sdaDataAdapter.Fill(dsDataSet, "LogType")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
             "clsDbLogType.Fill: Error retrieving data from table ""LogType"": " & _
             ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Reads every row on the caller's connection, with no transaction, sorted by strOrderBy as
    ''' given. The same rule about a pending transaction applies as in Fill with a connection.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As System.Data.SqlClient.SqlConnection)
        Try
            Dim strSql As String
            strSql = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive]" & _
             " FROM [LogType]" & _
             " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlCommand As New SqlCommand(strSql, scConnection)
                sqlCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)
                    ' Call the SqlDataAdapter's "Fill" method passing in the DataSet & DataTable
                    ' objects as arguments.
                    sdaDataAdapter.Fill(dsDataSet, "LogType")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
             "clsDbLogType.Fill: Error retrieving data from table ""LogType"": " & _
             ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the specified DataSet with records from the LogType table in the RDBMS based on
    ''' the specified search criteria.
    ''' </summary>
    ''' <param name="dsDataSet">Strongly Typed clsDsLogType DataSet</param>
    ''' <param name="scConnection">Active SqlConnection object</param>
    ''' <param name="aspParams">Variable list of SqlParameter objects</param>
    ''' <remarks>Fills the DataSet with records based on the specified search criteria.
    ''' If no records are found to fill then the DataSet will be empty - zero records.</remarks>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
     ByVal scConnection As System.Data.SqlClient.SqlConnection, _
     ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        ' Exact matching on every parameter, run on the caller's connection with no
        ' transaction. The connection is left open or closed, however it was passed in.
        Try
            Dim astrWhere As New System.Collections.Generic.List(Of String)
            Dim strSql As String

            strSql = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive]" & _
             " FROM [LogType]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " & _
                     sp.ParameterName)
                End If

                ' Trim strips '@' from both ends of the name to give the column, so
                ' "@fldLogTypeID" becomes "[fldLogTypeID] = @fldLogTypeID".
                astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                 sp.ParameterName)
            Next

            ' If we have added any "search fields" to the SELECT statement
            ' then we had better add the appropriate WHERE clause information...
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' No transaction is assigned here, so the caller's connection must have no open
            ' local transaction.
            Using sqlCommand As New SqlCommand(strSql, scConnection)
                sqlCommand.CommandTimeout = 30

                ' Add all of the search parameters to the SqlCommand
                sqlCommand.Parameters.AddRange(aspParams)
                ' Create a new SqlDataAdapter object and pass in the SqlCommand object...
                Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)
                    ' Call the SqlDataAdapter's "Fill" method passing in the DataSet & DataTable
                    ' objects as arguments.
                    sdaDataAdapter.Fill(dsDataSet, "LogType")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
             "clsDbLogType.Fill: Error retrieving data from table ""LogType"": " & _
             ex.Message, ex)
        End Try
    End Sub

#End Region

End Class 
