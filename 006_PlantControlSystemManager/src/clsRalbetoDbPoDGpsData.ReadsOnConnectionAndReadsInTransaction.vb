Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbPoDGpsData
#Region "Member Functions"
#Region "Get Functions"
    ''' <summary>
    ''' Gets a strongly-typed DataSet containing one or more records from the PoDGpsData table
    ''' where database field values match those passed in the parameters array.
    ''' Wildcards allowed for string values.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="aspParams">Array of SqlParameter objects, built by calling clsRalbetoSqlParameterHelper.BuildSqlParameter() for each parameter to be passed.</param>
    ''' <returns>A PoDGpsData DataSet or throws an exception on error.</returns>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPoDGpsData
        Try
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"

            ' Loop through parameters (we allow for any number to be passed via the ParamArray specifier) and add
            ' to an array to be used to create the WHERE SQL string.
            For Each spParam As SqlParameter In aspParams
                ' The column name comes from the parameter name, so each parameter must be
                ' named after a PoDGpsData column with an "@" in front. For example,
                ' "@DeviceID" filters the [DeviceID] column. A name without the "@" is
                ' rejected here, before any SQL is sent.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only String values are compared with LIKE, so "%" and "_" inside them act as
                ' wildcards. Every other value type, including numbers and dates, is compared
                ' for equality.
                If TypeOf spParam.Value Is String Then
                    ' Trim removes "@" from both ends of the name, and the result is wrapped
                    ' in square brackets to form the column name.
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' With no parameters there is no WHERE clause, and the whole table is returned.
            ' With several parameters, every condition must hold, because they are joined with
            ' AND.
            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using cmdSql As New SqlCommand(strSql, scConnection)
                ' The timeout is 15 seconds. If the query runs longer, SqlClient throws, and
                ' the Catch below wraps that in an ApplicationException.
                cmdSql.CommandTimeout = 15
                ' The caller's SqlParameter objects are added to this command's collection. A
                ' SqlParameter can belong to only one command at a time, so build new
                ' parameters for each call.
                cmdSql.Parameters.AddRange(aspParams)

                Using sdaSql As New SqlDataAdapter(cmdSql)
                    Dim dsData As New clsRalbetoDsPoDGpsData
                    ' Fill opens the connection if it is closed and closes it again
                    ' afterwards. If the connection is already open, Fill leaves it open. The
                    ' table name "PoDGpsData" sends the rows into the typed table of that name
                    ' in the DataSet.
                    sdaSql.Fill(dsData, "PoDGpsData")
                    ' When nothing matches, the DataSet comes back with an empty table, not
                    ' Nothing.
                    Return dsData
                End Using
            End Using
        Catch xcp As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so it is not hidden inside an
            ' ApplicationException.
            Throw
        Catch xcp As Exception
            ' Every other failure is wrapped, and the original exception is kept as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataSet: Error retrieving data from table ""PoDGpsData"": " & xcp.Message, xcp)
        End Try
    End Function
    ''' <summary>
    ''' Gets a strongly-typed DataSet containing one or more records from the PoDGpsData table
    ''' where database field values match those passed in the parameters array.
    ''' Wildcards allowed for string values.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="strOrderBy">SQL ORDER BY string (minus the words 'ORDER BY')</param>
    ''' <param name="aspParams">Array of SqlParameter objects, built by calling clsRalbetoSqlParameterHelper.BuildSqlParameter() for each parameter to be passed.</param>
    ''' <returns>A PoDGpsData DataSet or throws an exception on error.</returns>
    ''' <remarks>Example #1: clsRalbetoDbPoDGpsData.GetDataSetLikeSort("GpsDataID", cn)</remarks>
    ''' <remarks>Example #2: clsRalbetoDbPoDGpsData.GetDataSetLikeSort("GpsDataID DESC", cn)</remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPoDGpsData
        Try
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"

            ' Loop through parameters (we allow for any number to be passed via the ParamArray specifier) and add
            ' to an array to be used to create the WHERE SQL string.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            ' ORDER BY text cannot be passed as a SQL parameter, so it is checked before it is
            ' added to the query. CheckOrderBy throws when given Nothing or an invalid list.
            ' Because it runs inside the Try, that error reaches the caller wrapped in the
            ' ApplicationException below.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdSql As New SqlCommand(strSql, scConnection)
                cmdSql.CommandTimeout = 15
                ' The WHERE clause was built from these same parameter names, so the names and
                ' the placeholders always match.
                cmdSql.Parameters.AddRange(aspParams)

                Using sdaSql As New SqlDataAdapter(cmdSql)
                    Dim dsData As New clsRalbetoDsPoDGpsData
                    sdaSql.Fill(dsData, "PoDGpsData")
                    Return dsData
                End Using
            End Using
        Catch xcp As System.Threading.ThreadAbortException
            Throw
        Catch xcp As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataSet: Error retrieving data from table ""PoDGpsData"": " & xcp.Message, xcp)
        End Try
    End Function
    ''' <summary>
    ''' Gets a strongly-typed DataSet containing one PoDGpsData record matching the passed record ID
    ''' or multiple records if requesting from the record from a view.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="intGpsDataID">GpsDataID of the record.</param>
    ''' <returns>A PoDGpsData DataSet or throws an exception on error.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal intGpsDataID As Integer) As clsRalbetoDsPoDGpsData
        Try
            ' This is an exact match on the record number. No match gives an empty table, not
            ' an exception.
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData] WHERE [GpsDataID] = @GpsDataID"
            Using cmdSql As New SqlCommand(strSql, scConnection)
                cmdSql.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Integer argument, so the parameter
                ' is sent as an int.
                cmdSql.Parameters.AddWithValue("@GpsDataID", intGpsDataID)

                Using sdaSql As New SqlDataAdapter(cmdSql)
                    Dim dsData As New clsRalbetoDsPoDGpsData
                    sdaSql.Fill(dsData, "PoDGpsData")
                    Return dsData
                End Using
            End Using
        Catch xcp As System.Threading.ThreadAbortException
            Throw
        Catch xcp As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataSet: Error retrieving data from table ""PoDGpsData"": " & xcp.Message, xcp)
        End Try
    End Function
    ''' <summary>
    ''' Gets a strongly-typed DataSet containing one PoDGpsData record matching the passed record ID
    ''' or multiple records if requesting from the record from a view.
    ''' </summary>
    ''' <param name="strOrderBy">SQL ORDER BY string (minus the words 'ORDER BY')</param>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="intGpsDataID">GpsDataID of the record.</param>
    ''' <returns>A PoDGpsData DataSet or throws an exception on error.</returns>
    ''' <remarks>Example #1: clsRalbetoDbPoDGpsData.GetDataSetSort("GpsDataID", cn, 1)</remarks>
    ''' <remarks>Example #2: clsRalbetoDbPoDGpsData.GetDataSetSort("GpsDataID DESC", cn, 1)</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intGpsDataID As Integer) As clsRalbetoDsPoDGpsData
        Try
            ' CheckOrderBy runs while the query string is built, inside the Try. An invalid
            ' sort string is therefore reported as a wrapped ApplicationException.
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData] WHERE [GpsDataID] = @GpsDataID ORDER BY " & CheckOrderBy(strOrderBy)
            Using cmdSql As New SqlCommand(strSql, scConnection)
                cmdSql.CommandTimeout = 15
                cmdSql.Parameters.AddWithValue("@GpsDataID", intGpsDataID)

                Using sdaSql As New SqlDataAdapter(cmdSql)
                    Dim dsData As New clsRalbetoDsPoDGpsData
                    sdaSql.Fill(dsData, "PoDGpsData")
                    Return dsData
                End Using
            End Using
        Catch xcp As System.Threading.ThreadAbortException
            Throw
        Catch xcp As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataSet: Error retrieving data from table ""PoDGpsData"": " & xcp.Message, xcp)
        End Try
    End Function
    ''' <summary>
    ''' Gets a strongly-typed DataSet containing one PoDGpsData record matching the passed record ID.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="intGpsDataID">GpsDataID of the record.</param>
    ''' <returns>A PoDGpsData DataSet or throws an exception on error.</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal intGpsDataID As Integer) As clsRalbetoDsPoDGpsData
        Try
            ' This runs the same query as GetDataSet with a record number.
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData] WHERE [GpsDataID] = @GpsDataID"
            Using cmdSql As New SqlCommand(strSql, scConnection)
                cmdSql.CommandTimeout = 15
                cmdSql.Parameters.AddWithValue("@GpsDataID", intGpsDataID)

                Using sdaSql As New SqlDataAdapter(cmdSql)
                    Dim dsData As New clsRalbetoDsPoDGpsData
                    sdaSql.Fill(dsData, "PoDGpsData")
                    Return dsData
                End Using
            End Using
        Catch xcp As System.Threading.ThreadAbortException
            Throw
        Catch xcp As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetRecord: Error retrieving data from table ""PoDGpsData"": " & xcp.Message, xcp)
        End Try
    End Function
    ''' <summary>
    ''' Gets a strongly-typed DataSet containing the PoDGpsData records whose field values
    ''' equal those of the passed parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="aspParams">Array of SqlParameter objects, built by calling clsRalbetoSqlParameterHelper.BuildSqlParameter() for each parameter to be passed.</param>
    ''' <returns>A PoDGpsData DataSet or throws an exception on error.</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPoDGpsData
        Try
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"

            ' Loop through parameters (we allow for any number to be passed via the ParamArray specifier) and add
            ' to an array to be used to create the WHERE SQL string.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' This overload always compares with "=", even for String values. Here "%" and
                ' "_" are matched as literal characters, unlike in GetRecordLike and
                ' GetDataSetLike.
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using cmdSql As New SqlCommand(strSql, scConnection)
                cmdSql.CommandTimeout = 15
                cmdSql.Parameters.AddRange(aspParams)

                Using sdaSql As New SqlDataAdapter(cmdSql)
                    Dim dsData As New clsRalbetoDsPoDGpsData
                    sdaSql.Fill(dsData, "PoDGpsData")
                    Return dsData
                End Using
            End Using
        Catch xcp As System.Threading.ThreadAbortException
            Throw
        Catch xcp As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetRecord: Error retrieving data from table ""PoDGpsData"": " & xcp.Message, xcp)
        End Try
    End Function
    ''' <summary>
    ''' Gets a strongly-typed DataSet containing the PoDGpsData records matching the passed whereclause
    ''' criteria. String values are matched with LIKE, so they may contain wildcards.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="aspParams">Array of SqlParameter objects, built by calling clsRalbetoSqlParameterHelper.BuildSqlParameter() for each parameter to be passed.</param>
    ''' <returns>A PoDGpsData DataSet or throws an exception on error.</returns>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPoDGpsData
        Try
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"

            ' Loop through parameters (we allow for any number to be passed via the ParamArray specifier) and add
            ' to an array to be used to create the WHERE SQL string.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' String values use LIKE, so a value with no wildcard still matches only
                    ' the exact text, following the column's collation.
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using cmdSql As New SqlCommand(strSql, scConnection)
                cmdSql.CommandTimeout = 15
                cmdSql.Parameters.AddRange(aspParams)

                Using sdaSql As New SqlDataAdapter(cmdSql)
                    Dim dsData As New clsRalbetoDsPoDGpsData
                    sdaSql.Fill(dsData, "PoDGpsData")
                    Return dsData
                End Using
            End Using
        Catch xcp As System.Threading.ThreadAbortException
            Throw
        Catch xcp As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetRecord: Error retrieving data from table ""PoDGpsData"": " & xcp.Message, xcp)
        End Try
    End Function
#End Region

#Region "GetDatarow"
    ''' <summary>
    ''' Gets the first PoDGpsData datarow of the table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object</param>
    ''' <returns>clsRalbetoDrPoDGpsData object or throws an exception on error.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDrPoDGpsData
        ' The result stays Nothing when no row is found. Callers must check for Nothing
        ' instead of expecting an exception.
        Dim drPoDGpsData As clsRalbetoDrPoDGpsData = Nothing
        Try
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
            ' If the connection has a transaction open, SqlClient requires the command to be
            ' enlisted in it. Pass Nothing when there is no transaction.
            Using cmdSql As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSql.CommandTimeout = 15

                Using sdaSql As New SqlDataAdapter(cmdSql)
                    Using dt As New clsRalbetoDtPoDGpsData
                        sdaSql.Fill(dt)
                        ' Only the first row is kept. The query has no ORDER BY, so SQL Server
                        ' does not guarantee which row comes first.
                        If dt.Rows.Count > 0 Then drPoDGpsData = dt.Rows(0)
                    End Using
                End Using
            End Using
        Catch xcp As System.Threading.ThreadAbortException
            Throw
        Catch xcp As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataRow: Error retrieving data from table ""PoDGpsData"": " & xcp.Message, xcp)
        End Try

        ' The return happens after the Try, so the same path covers both the found case and
        ' the not-found case.
        Return drPoDGpsData
    End Function
    ''' <summary>
    ''' Gets PoDGpsData datarow using parameters in aspParams array.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object</param>
    ''' <param name="aspParams">Array of SqlParameter objects, built by calling clsRalbetoSqlParameterHelper.BuildSqlParameter() for each parameter to be passed.</param>
    ''' <returns>clsRalbetoDrPoDGpsData object or throws an exception on error.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrPoDGpsData
        Dim drPoDGpsData As clsRalbetoDrPoDGpsData = Nothing
        Try
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"

            ' Loop through parameters (we allow for any number to be passed via the ParamArray specifier) and add
            ' to an array to be used to create the WHERE SQL string.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Every value is matched with "=", so string wildcards are not expanded here.
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using cmdSql As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSql.CommandTimeout = 15
                cmdSql.Parameters.AddRange(aspParams)

                Using sdaSql As New SqlDataAdapter(cmdSql)
                    Using dt As New clsRalbetoDtPoDGpsData
                        sdaSql.Fill(dt)
                        ' If several rows match the parameters, only the first one returned is
                        ' kept. The others are dropped without any error.
                        If dt.Rows.Count > 0 Then drPoDGpsData = dt.Rows(0)
                    End Using
                End Using
            End Using
        Catch xcp As System.Threading.ThreadAbortException
            Throw
        Catch xcp As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataRow: Error retrieving data from table ""PoDGpsData"": " & xcp.Message, xcp)
        End Try

        Return drPoDGpsData
    End Function
    ''' <summary>
    ''' Gets PoDGpsData datarow using parameters in aspParams array. String values are matched with LIKE.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object</param>
    ''' <param name="aspParams">Array of SqlParameter objects, built by calling clsRalbetoSqlParameterHelper.BuildSqlParameter() for each parameter to be passed.</param>
    ''' <returns>clsRalbetoDrPoDGpsData object or throws an exception on error.</returns>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrPoDGpsData
        Dim drPoDGpsData As clsRalbetoDrPoDGpsData = Nothing
        Try
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"

            ' Loop through parameters (we allow for any number to be passed via the ParamArray specifier) and add
            ' to an array to be used to create the WHERE SQL string.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String values use LIKE, and the first matching row is returned. Which row
                ' that is can change between calls, because no sort order is applied.
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using cmdSql As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSql.CommandTimeout = 15
                cmdSql.Parameters.AddRange(aspParams)

                Using sdaSql As New SqlDataAdapter(cmdSql)
                    Using dt As New clsRalbetoDtPoDGpsData
                        sdaSql.Fill(dt)
                        ' Nothing is returned when no row matches the pattern.
                        If dt.Rows.Count > 0 Then drPoDGpsData = dt.Rows(0)
                    End Using
                End Using
            End Using
        Catch xcp As System.Threading.ThreadAbortException
            Throw
        Catch xcp As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataRow: Error retrieving data from table ""PoDGpsData"": " & xcp.Message, xcp)
        End Try

        Return drPoDGpsData
    End Function
    ''' <summary>
    ''' Gets PoDGpsData datarow using passed Id values.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object</param>
    ''' <param name="intGpsDataID">GpsDataID of the record.</param>
    ''' <returns>clsRalbetoDrPoDGpsData object or throws an exception on error.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intGpsDataID As Integer) As clsRalbetoDrPoDGpsData
        Dim drPoDGpsData As clsRalbetoDrPoDGpsData = Nothing
        Try
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData] WHERE [GpsDataID] = @GpsDataID"
            Using cmdSql As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSql.CommandTimeout = 15
                ' GpsDataID is used as a key here, so at most the one matching row is
                ' expected.
                cmdSql.Parameters.AddWithValue("@GpsDataID", intGpsDataID)

                Using sdaSql As New SqlDataAdapter(cmdSql)
                    Using dt As New clsRalbetoDtPoDGpsData
                        sdaSql.Fill(dt)
                        If dt.Rows.Count > 0 Then drPoDGpsData = dt.Rows(0)
                    End Using
                End Using
            End Using
        Catch xcp As System.Threading.ThreadAbortException
            Throw
        Catch xcp As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataRow: Error retrieving data from table ""PoDGpsData"": " & xcp.Message, xcp)
        End Try

        Return drPoDGpsData
    End Function
#End Region

#Region "GetDataTable"
    ''' <summary>
    ''' Gets a strongly-typed DataTable containing all PoDGpsData records from the table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object. Pass value of Nothing/null if this sql is not being called in the context of a sql transaction.</param>
    ''' <returns>A PoDGpsData DataTable or throws an exception on error.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtPoDGpsData
        Try
            ' With no WHERE clause, every row in the table is loaded into memory.
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
            Using cmdSql As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSql.CommandTimeout = 15

                Using sdaSql As New SqlDataAdapter(cmdSql)
                    ' The DataTable is handed to the caller, who owns it and is responsible
                    ' for disposing it.
                    Dim dt As New clsRalbetoDtPoDGpsData
                    sdaSql.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch xcp As System.Threading.ThreadAbortException
            Throw
        Catch xcp As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataTable: Error retrieving data from table ""PoDGpsData"": " & xcp.Message, xcp)
        End Try
    End Function
    ''' <summary>
    ''' Gets a strongly-typed DataTable containing all PoDGpsData records from the table.
    ''' </summary>
    ''' <param name="strOrderBy">SQL ORDER BY string (minus the words 'ORDER BY')</param>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object. Pass value of Nothing/null if this sql is not being called in the context of a sql transaction.</param>
    ''' <returns>A PoDGpsData DataTable or throws an exception on error.</returns>
    ''' <remarks>Example #1: clsRalbetoDbPoDGpsData.GetDataTableSort("GpsDataID", cn, Nothing)</remarks>
    ''' <remarks>Example #2: clsRalbetoDbPoDGpsData.GetDataTableSort("GpsDataID DESC", cn, Nothing)</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtPoDGpsData
        Try
            ' The ORDER BY text is checked before it is appended. An invalid sort string fails
            ' before the command is created.
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData] ORDER BY " & CheckOrderBy(strOrderBy)
            Using cmdSql As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSql.CommandTimeout = 15

                Using sdaSql As New SqlDataAdapter(cmdSql)
                    Dim dt As New clsRalbetoDtPoDGpsData
                    sdaSql.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch xcp As System.Threading.ThreadAbortException
            Throw
        Catch xcp As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataTable: Error retrieving data from table ""PoDGpsData"": " & xcp.Message, xcp)
        End Try
    End Function
    ''' <summary>
    ''' Gets a PoDGpsData DataTable based on matching of whereclause field values using passed in database parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object. Pass value of Nothing/null if this sql is not being called in the context of a sql transaction.</param>
    ''' <param name="aspParams">Array of SqlParameter objects, built by calling clsRalbetoSqlParameterHelper.BuildSqlParameter() for each parameter to be passed.</param>
    ''' <returns>A PoDGpsData DataTable or throws an exception on error.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPoDGpsData
        Try
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"

            ' Loop through parameters (we allow for any number to be passed via the ParamArray specifier) and add
            ' to an array to be used to create the WHERE SQL string.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Each parameter becomes an equality test on its column, and all the tests are
                ' joined with AND.
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using cmdSql As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSql.CommandTimeout = 15
                cmdSql.Parameters.AddRange(aspParams)

                Using sdaSql As New SqlDataAdapter(cmdSql)
                    Dim dt As New clsRalbetoDtPoDGpsData
                    sdaSql.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch xcp As System.Threading.ThreadAbortException
            Throw
        Catch xcp As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataTable: Error retrieving data from table ""PoDGpsData"": " & xcp.Message, xcp)
        End Try
    End Function
    ''' <summary>
    ''' Gets a PoDGpsData DataTable based on matching of whereclause field values using passed in database parameters.
    ''' </summary>
    ''' <param name="strOrderBy">SQL ORDER BY string (minus the words 'ORDER BY')</param>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object. Pass value of Nothing/null if this sql is not being called in the context of a sql transaction.</param>
    ''' <param name="aspParams">Array of SqlParameter objects, built by calling clsRalbetoSqlParameterHelper.BuildSqlParameter() for each parameter to be passed.</param>
    ''' <returns>A PoDGpsData DataTable or throws an exception on error.</returns>
    ''' <remarks>Example #1: clsRalbetoDbPoDGpsData.GetDataTableSort("GpsDataID", cn, Nothing, sp)</remarks>
    ''' <remarks>Example #2: clsRalbetoDbPoDGpsData.GetDataTableSort("GpsDataID DESC", cn, Nothing, sp)</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPoDGpsData
        Try
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"

            ' Loop through parameters (we allow for any number to be passed via the ParamArray specifier) and add
            ' to an array to be used to create the WHERE SQL string.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            ' ORDER BY has to follow the WHERE clause in SQL, so it is appended only after the
            ' filters.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdSql As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSql.CommandTimeout = 15
                cmdSql.Parameters.AddRange(aspParams)

                Using sdaSql As New SqlDataAdapter(cmdSql)
                    Dim dt As New clsRalbetoDtPoDGpsData
                    sdaSql.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch xcp As System.Threading.ThreadAbortException
            Throw
        Catch xcp As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataTable: Error retrieving data from table ""PoDGpsData"": " & xcp.Message, xcp)
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Accepts an ORDER BY list made only of column names, each optionally followed by ASC or DESC.
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' The pattern allows one column name, with or without brackets and with an optional
        ' one-part prefix such as "t.Col". It may be followed by ASC or DESC. \w allows only
        ' letters, digits and underscore, so bracketed names that contain spaces are rejected.
        ' For example, "GpsDataID DESC, [TimestampUTC]" passes, but "GpsDataID; SELECT 1" and
        ' "LEN(DeviceID)" do not.
        Const strColumn As String = "\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?"
        ' The Nothing check must come first, because Regex.IsMatch throws on a null input.
        ' OrElse skips the regex in that case. The whole string must match, from ^ to $, and
        ' an empty or blank string fails because each column needs at least one word
        ' character. IgnoreCase also accepts "asc" and "desc".
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*" & strColumn & "(\s*,\s*" & strColumn & ")*\s*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' The accepted text is returned unchanged, including any surrounding whitespace.
        Return strOrderBy
    End Function

#End Region

End Class
