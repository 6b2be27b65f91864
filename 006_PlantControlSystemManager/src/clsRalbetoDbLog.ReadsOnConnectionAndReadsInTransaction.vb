Option Explicit On
Option Strict On

Imports System.Data.Common
Imports System.Data.Odbc
Imports System.Text.RegularExpressions
Imports VB = Microsoft.VisualBasic

Partial Friend NotInheritable Class clsRalbetoDbLog

#Region " Select by a filter  <Assembly> "


    ''' <summary>
    ''' Get data set filtered by WHERE and ORDERY BY clause.  Expects parameters passed in
    ''' conjunction with the WHERE.
    ''' </summary>
    ''' <param name="strOrderBy">Sorting value (field name).</param>
    ''' <param name="scConnection">Established connection.</param>
    ''' <param name="aspParams">Parameters to be added to the where clause</param>
    ''' <returns>Returned data set.</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                      ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                                      ) As clsRalbetoDsLog
        Try
            ' The sort text is validated before any SQL is built, so a rejected value never
            ' reaches the server. A value of Nothing skips the check entirely.
            CheckOrderBy(strOrderBy)

            ' Build SQL to retrieve all records, and Sorted by setting
            Dim strSql As String = ("SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log]")

            ' A bound of -1 creates a zero-length array. Each loop pass grows it by exactly one
            ' slot and fills that last slot.
            Dim sWhere(-1) As String
            ' Every parameter object is also added to the command's collection below. A
            ' SqlParameter can belong to only one command's collection at a time, so callers must
            ' pass new parameter objects on each call.
            For Each spP As SqlClient.SqlParameter In aspParams
                ' The parameter name serves twice: as the placeholder in the SQL and, with the '@'
                ' stripped, as the column name. A name without the leading '@' would produce a
                ' column reference that has no matching placeholder.
                If Not spP.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                        & "Parameter: " & spP.ParameterName)
                End If
                ' Only String values are compared with LIKE, so the caller must supply any % or _
                ' wildcards inside the value itself. Numbers, dates, Booleans, Nothing and DBNull
                ' all use "=". A DBNull value turns into "= NULL", which matches no row under the
                ' default ANSI_NULLS setting.
                If TypeOf (spP.Value) Is String Then
                    ReDim Preserve sWhere(sWhere.Length)
                    ' Trim removes '@' from both ends of the name. For example, "@fldLogTypeID"
                    ' with value 3 and "@fldLogDescription" with value "Start%" give " WHERE
                    ' [fldLogTypeID] = @fldLogTypeID AND [fldLogDescription] LIKE
                    ' @fldLogDescription".
                    sWhere(sWhere.Length - 1) = "[" & spP.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spP.ParameterName
                Else
                    ReDim Preserve sWhere(sWhere.Length)
                    sWhere(sWhere.Length - 1) = "[" & spP.ParameterName.Trim(New Char() {"@"c}) & "] = " & spP.ParameterName
                End If
            Next
            ' An empty ParamArray leaves out the WHERE clause, so every row in Log is returned.
            If sWhere.Length > 0 Then
                strSql &= (" WHERE " & VB.Join(sWhere, " AND "))
            End If

            ' SQL Server requires ORDER BY to come after WHERE, which is why it is appended last.
            strSql &= (" ORDER BY " & OrderByTerm(strOrderBy))

            ' Create the command
            Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection)
                ' The value is in seconds. A query that runs longer fails with a timeout, and that
                ' timeout reaches the caller wrapped in ApplicationException.
                cmdSql.CommandTimeout = 15

                ' Add the parameters
                cmdSql.Parameters.AddRange(aspParams)

                ' Fill the data set
                Using daTemp As New SqlClient.SqlDataAdapter(cmdSql)

                    ' The result is assigned only inside the Try block. If Fill throws, the caller
                    ' gets an exception and never a partly filled data set.
                    GetDataSetLikeSort = New clsRalbetoDsLog
                    ' Rows go into the data set's table named "Log". Under any other name, Fill
                    ' would add a separate table instead.
                    daTemp.Fill(GetDataSetLikeSort, "Log")

                End Using 'daTemp
            End Using 'cmdSql

        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so that callers see the abort itself, not
            ' an ApplicationException.
            Throw
        Catch ex As Exception
            ' The original exception is kept as the inner exception. This includes the missing-'@'
            ' and sort-order errors raised above.
            Throw New ApplicationException _
                ("clsRalbetoDbLog.GetDataSet: Error retrieving data from table """ & _
                "Log" & """: " & ex.Message, ex)
        End Try
    End Function ' GetDataSetLikeSort

    ''' <summary>
    ''' Get data set filtered by a specific field (primary key).
    ''' </summary>
    ''' <param name="scConnection">Established connection.</param>
    ''' <param name="lngfldLogID">Primary key value.</param>
    ''' <returns>Returned data set.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                            ByVal lngfldLogID As Long _
                            ) As clsRalbetoDsLog
        Try

            ' Build SQL to retrieve the record with the given key
            Dim strSql As String = ("SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log] WHERE [fldLogID] = @fldLogID")

            ' Create the command
            Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSql.CommandTimeout = 15


                ' AddWithValue infers the parameter type from a Long, so the key is sent as
                ' bigint.
                cmdSql.Parameters.AddWithValue("@fldLogID", lngfldLogID)

                ' Fill the data set
                Using daTemp As New SqlClient.SqlDataAdapter(cmdSql)

                    GetDataSet = New clsRalbetoDsLog
                    daTemp.Fill(GetDataSet, "Log")

                End Using 'daTemp
            End Using 'cmdSql

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
                ("clsRalbetoDbLog.GetDataSet: Error retrieving data from table """ & _
                "Log" & """: " & ex.Message, ex)
        End Try
    End Function ' GetDataSet(...fldLogID)

    ''' <summary>
    ''' Get data set filtered by a specific field (primary key) with ordering.
    ''' </summary>
    ''' <param name="scConnection">Established connection.</param>
    ''' <param name="lngfldLogID">Primary key value.</param>
    ''' <returns>Returned data set.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlClient.SqlConnection, _
                                            ByVal lngfldLogID As Long _
                                            ) As clsRalbetoDsLog
        Try
            ' The sort text is checked before it is appended to the key query.
            CheckOrderBy(strOrderBy)

            ' Build SQL to retrieve the record with the given key, and Sorted by setting
            Dim strSql As String = ("SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log] WHERE [fldLogID] = @fldLogID ORDER BY " & OrderByTerm(strOrderBy))

            ' Create the command
            Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSql.CommandTimeout = 15


                cmdSql.Parameters.AddWithValue("@fldLogID", lngfldLogID)

                ' Fill the data set
                Using daTemp As New SqlClient.SqlDataAdapter(cmdSql)

                    GetDataSetSort = New clsRalbetoDsLog
                    daTemp.Fill(GetDataSetSort, "Log")

                End Using 'daTemp
            End Using 'cmdSql

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
                ("clsRalbetoDbLog.GetDataSet: Error retrieving data from table """ & _
                "Log" & """: " & ex.Message, ex)
        End Try
    End Function ' GetDataSetSort(...fldLogID)

    ''' <summary>
    ''' Get record filtered by a specific field (primary key).
    ''' </summary>
    ''' <param name="scConnection">Established connection.</param>
    ''' <returns>Returned data set.</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                            ByVal lngfldLogID As Long _
                            ) As clsRalbetoDsLog
        Try

            ' Build SQL to retrieve the record with the given key
            Dim strSql As String = ("SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log] WHERE [fldLogID] = @fldLogID")

            ' Create the command
            Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSql.CommandTimeout = 15


                cmdSql.Parameters.AddWithValue("@fldLogID", lngfldLogID)

                ' Fill the data set
                Using daTemp As New SqlClient.SqlDataAdapter(cmdSql)

                    ' Despite the method name, this returns the whole data set, not a single row.
                    GetRecord = New clsRalbetoDsLog
                    ' The key query matches at most the rows that carry that fldLogID. When
                    ' nothing matches, the data set's table is empty rather than Nothing.
                    daTemp.Fill(GetRecord, "Log")

                End Using 'daTemp
            End Using 'cmdSql

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
                ("clsRalbetoDbLog.GetRecord: Error retrieving data from table """ & _
                "Log" & """: " & ex.Message, ex)
        End Try
    End Function ' GetRecord ...(fldLogID)

    ''' <summary>
    ''' Get whole record (all fields) with equals comparisons.
    ''' </summary>
    ''' <param name="scConnection">Established connection.</param>
    ''' <param name="aspParams">Return results filtered by the fields provided and if 
    ''' greater than one field it will AND the paramters together.</param>
    ''' <returns>Returned data set.</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                        ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                        ) As clsRalbetoDsLog
        Try

            ' Build SQL to retrieve all records
            Dim strSql As String = ("SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log]")

            Dim sWhere(-1) As String
            For Each spP As SqlClient.SqlParameter In aspParams
                If Not spP.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                        & "Parameter: " & spP.ParameterName)
                End If
                ' This overload always compares with "=", even for strings. A % inside a string
                ' value is therefore matched as a literal character.
                ReDim Preserve sWhere(sWhere.Length)
                sWhere(sWhere.Length - 1) = "[" & spP.ParameterName.Trim(New Char() {"@"c}) & "] = " & spP.ParameterName
            Next
            ' With no parameters, every row in Log is returned.
            If sWhere.Length > 0 Then
                strSql &= (" WHERE " & VB.Join(sWhere, " AND "))
            End If

            ' Create the command
            Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSql.CommandTimeout = 15

                ' Add the parameters
                cmdSql.Parameters.AddRange(aspParams)

                ' Fill the data set
                Using daTemp As New SqlClient.SqlDataAdapter(cmdSql)

                    GetRecord = New clsRalbetoDsLog
                    daTemp.Fill(GetRecord, "Log")

                End Using 'daTemp
            End Using 'cmdSql

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
                ("clsRalbetoDbLog.GetRecord: Error retrieving data from table """ & _
                "Log" & """: " & ex.Message, ex)
        End Try
    End Function ' GetRecord ...

    ''' <summary>
    ''' Get whole record (all fields) with LIKE comparison used for string criteria.
    ''' </summary>
    ''' <param name="scConnection">Established connection.</param>
    ''' <param name="aspParams">Return results filtered by the fields provided and if 
    ''' greater than one field it will AND the paramters together.</param>
    ''' <returns>Returned data set.</returns>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, _
                        ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                        ) As clsRalbetoDsLog
        Try

            ' Build SQL to retrieve all records
            Dim strSql As String = ("SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log]")

            Dim sWhere(-1) As String
            For Each spP As SqlClient.SqlParameter In aspParams
                If Not spP.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                        & "Parameter: " & spP.ParameterName)
                End If
                ' Strings use LIKE here, as in the sorted variant, but no ORDER BY is added, so
                ' row order is whatever SQL Server returns.
                If TypeOf (spP.Value) Is String Then
                    ReDim Preserve sWhere(sWhere.Length)
                    sWhere(sWhere.Length - 1) = "[" & spP.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spP.ParameterName
                Else
                    ReDim Preserve sWhere(sWhere.Length)
                    sWhere(sWhere.Length - 1) = "[" & spP.ParameterName.Trim(New Char() {"@"c}) & "] = " & spP.ParameterName
                End If
            Next
            If sWhere.Length > 0 Then
                strSql &= (" WHERE " & VB.Join(sWhere, " AND "))
            End If

            ' Create the command
            Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSql.CommandTimeout = 15

                ' Add the parameters
                cmdSql.Parameters.AddRange(aspParams)

                ' Fill the data set
                Using daTemp As New SqlClient.SqlDataAdapter(cmdSql)

                    GetRecordLike = New clsRalbetoDsLog
                    daTemp.Fill(GetRecordLike, "Log")

                End Using 'daTemp
            End Using 'cmdSql

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
                ("clsRalbetoDbLog.GetRecord: Error retrieving data from table """ & _
                "Log" & """: " & ex.Message, ex)
        End Try
    End Function ' GetRecordLike ...

#End Region

#Region " Select all rows  <Assembly> "

    ''' <summary>
    ''' Populate a Log data row by doing a SELECT.
    ''' </summary>
    ''' <param name="scConnection">Established connection.</param>
    ''' <param name="stTransaction">Optional transaction object (may be Nothing).</param>
    ''' <returns>Returned data row, or Nothing if not found in database.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction _
            ) As clsRalbetoDbLog.clsRalbetoDrLog
        ' This stays Nothing when the query returns no rows.
        Dim drLog As clsRalbetoDbLog.clsRalbetoDrLog = Nothing

        Try

            ' Build SQL to retrieve all records
            Dim strSql As String
            ' The command is enlisted in stTransaction. SqlClient rejects a command that is not
            ' enlisted while its connection has a pending transaction, so callers inside a
            ' transaction must pass it. Nothing is accepted when no transaction is pending.
            strSql = ("SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log]")
            ' Create the command
            Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdSql.CommandTimeout = 15

                ' Fill the data table
                Using daTemp As New SqlClient.SqlDataAdapter(cmdSql)
                    ' Filling the typed table is what makes its rows castable to clsRalbetoDrLog
                    ' below.
                    Using dtTemp As New clsRalbetoDbLog.clsRalbetoDtLog
                        daTemp.Fill(
                            dtTemp)

                        ' If we got one row, return it
                        If dtTemp.Rows.Count > 0 Then
                            ' Only the first row is kept and any others are dropped. With no WHERE
                            ' or ORDER BY, SQL Server does not guarantee which row comes first.
                            drLog = CType(dtTemp.Rows(0), clsRalbetoDbLog.clsRalbetoDrLog)
                        End If
                    End Using 'dtTemp
                End Using 'daTemp
            End Using 'cmdSql

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
                ("clsRalbetoDbLog.GetDataRow: Error retrieving data from table """ & _
                "Log" & """: " & ex.Message, ex)
        End Try

        Return drLog
    End Function ' GetDataRow(...)

    ''' <summary>
    ''' Populate a Log data row by doing a SELECT with an equals comparison.
    ''' </summary>
    ''' <param name="scConnection">Established connection.</param>
    ''' <param name="stTransaction">Optional transaction object (may be Nothing).</param>
    ''' <param name="aspParams">Parameters to filter.</param>
    ''' <returns>Returned data row, or Nothing if not found in database.</returns>
    ''' <remarks>The ParamArray returns anything passed in order by PARAMETER NAME. For 
    ''' example "@flddtx_date", dateFromValue.</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                        ByVal stTransaction As SqlClient.SqlTransaction, _
                        ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                        ) As clsRalbetoDbLog.clsRalbetoDrLog
        Dim drLog As clsRalbetoDbLog.clsRalbetoDrLog = Nothing

        Try

            ' Build SQL to retrieve all records
            Dim strSql As String
            ' The connection is opened and closed again by Fill if it was closed, and is left as
            ' it was if already open.
            strSql = ("SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log]")

            Dim sWhere(-1) As String
            For Each spP As SqlClient.SqlParameter In aspParams
                If Not spP.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                        & "Parameter: " & spP.ParameterName)
                End If
                ' Equality only, so string values are matched exactly and wildcards are not
                ' expanded.
                ReDim Preserve sWhere(sWhere.Length)
                sWhere(sWhere.Length - 1) = "[" & spP.ParameterName.Trim(New Char() {"@"c}) & "] = " & spP.ParameterName
            Next
            ' With no parameters, this acts like the unfiltered overload and returns an arbitrary
            ' first row.
            If sWhere.Length > 0 Then
                strSql &= (" WHERE " & VB.Join(sWhere, " AND "))
            End If

            ' Create the command
            Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdSql.CommandTimeout = 15

                ' Add the parameters
                cmdSql.Parameters.AddRange(aspParams)

                ' Fill the data table
                Using daTemp As New SqlClient.SqlDataAdapter(cmdSql)
                    Using dtTemp As New clsRalbetoDbLog.clsRalbetoDtLog
                        daTemp.Fill(
                            dtTemp)

                        ' If we got one row, return it
                        If dtTemp.Rows.Count > 0 Then
                            ' When several rows match the filter, only the first is returned and
                            ' the rest are dropped.
                            drLog = CType(dtTemp.Rows(0), clsRalbetoDbLog.clsRalbetoDrLog)
                        End If
                    End Using 'dtTemp
                End Using 'daTemp
            End Using 'cmdSql

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
                ("clsRalbetoDbLog.GetDataRow: Error retrieving data from table """ & _
                "Log" & """: " & ex.Message, ex)
        End Try

        Return drLog

    End Function ' GetDataRow(...)

    ''' <summary>
    ''' Populate a Log data row by doing a SELECT with a Like comparision.  If it is a number
    ''' or boolean then each will be compared to the parameter as "=" instead of as a "LIKE".
    ''' </summary>
    ''' <param name="scConnection">Established connection.</param>
    ''' <param name="stTransaction">Optional transaction object (may be Nothing).</param>
    ''' <param name="aspParams">Parameters to filter.</param>
    ''' <returns>Returned data row, or Nothing if not found in database.</returns>
    ''' <remarks>The ParamArray returns anything passed in order by PARAMETER NAME. For 
    ''' example "@flddtx_date", dateFromValue.</remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, _
                            ByVal stTransaction As SqlClient.SqlTransaction, _
                            ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                        ) As clsRalbetoDbLog.clsRalbetoDrLog
        Dim drLog As clsRalbetoDbLog.clsRalbetoDrLog = Nothing

        Try

            ' Build SQL to retrieve all records
            Dim strSql As String
            strSql = ("SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log]")

            Dim sWhere(-1) As String
            For Each spP As SqlClient.SqlParameter In aspParams
                If Not spP.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                        & "Parameter: " & spP.ParameterName)
                End If
                ' String values become LIKE patterns, and every other value type is matched with
                ' "=".
                If TypeOf (spP.Value) Is String Then
                    ReDim Preserve sWhere(sWhere.Length)
                    sWhere(sWhere.Length - 1) = "[" & spP.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spP.ParameterName
                Else
                    ReDim Preserve sWhere(sWhere.Length)
                    sWhere(sWhere.Length - 1) = "[" & spP.ParameterName.Trim(New Char() {"@"c}) & "] = " & spP.ParameterName
                End If
            Next
            If sWhere.Length > 0 Then
                strSql &= (" WHERE " & VB.Join(sWhere, " AND "))
            End If

            ' Create the command
            Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdSql.CommandTimeout = 15

                ' Add the parameters
                cmdSql.Parameters.AddRange(aspParams)

                ' Fill the data table
                Using daTemp As New SqlClient.SqlDataAdapter(cmdSql)
                    Using dtTemp As New clsRalbetoDbLog.clsRalbetoDtLog
                        daTemp.Fill(
                            dtTemp)

                        ' If we got one row, return it
                        If dtTemp.Rows.Count > 0 Then
                            ' Only the first match is returned. Because this query has no ORDER
                            ' BY, a broad pattern may return a different row from one call to the
                            ' next.
                            drLog = CType(dtTemp.Rows(0), clsRalbetoDbLog.clsRalbetoDrLog)
                        End If
                    End Using 'dtTemp
                End Using 'daTemp
            End Using 'cmdSql

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
                ("clsRalbetoDbLog.GetDataRow: Error retrieving data from table """ & _
                "Log" & """: " & ex.Message, ex)
        End Try

        Return drLog

    End Function ' GetDataRowLike(...)

    ''' <summary>
    ''' Populate a Log data row by doing a SELECT on primary key.
    ''' </summary>
    ''' <param name="scConnection">Established connection.</param>
    ''' <param name="stTransaction">Optional transaction object (may be Nothing).</param>
    ''' <returns>Returned data row, or Nothing if not found in database.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
                            ByVal lngfldLogID As Long _
                            ) As clsRalbetoDbLog.clsRalbetoDrLog
        Dim drLog As clsRalbetoDbLog.clsRalbetoDrLog = Nothing

        Try

            ' Build SQL to retrieve the record with the given key
            Dim strSql As String
            strSql = ("SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log] WHERE [fldLogID] = @fldLogID")
            ' Create the command
            Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdSql.CommandTimeout = 15


                ' The key is sent as bigint, the type AddWithValue infers from a Long.
                cmdSql.Parameters.AddWithValue("@fldLogID", lngfldLogID)

                ' Fill the data table
                Using daTemp As New SqlClient.SqlDataAdapter(cmdSql)
                    Using dtTemp As New clsRalbetoDbLog.clsRalbetoDtLog
                        daTemp.Fill(
                            dtTemp)

                        ' If we got one row, return it
                        If dtTemp.Rows.Count > 0 Then
                            ' A missing key returns Nothing rather than raising an error.
                            drLog = CType(dtTemp.Rows(0), clsRalbetoDbLog.clsRalbetoDrLog)
                        End If
                    End Using 'dtTemp
                End Using 'daTemp
            End Using 'cmdSql

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
                ("clsRalbetoDbLog.GetDataRow: Error retrieving data from table """ & _
                "Log" & """: " & ex.Message, ex)
        End Try

        Return drLog
    End Function ' GetDataRow(...lngfldLogID)

    ''' <summary>
    ''' Populate a Log data table by doing a SELECT.
    ''' </summary>
    ''' <param name="scConnection">Established connection.</param>
    ''' <param name="stTransaction">Optional transaction object (may be Nothing).</param>
    ''' <returns>Returned data table.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction _
        ) As clsRalbetoDbLog.clsRalbetoDtLog
        Try

            ' Build SQL to retrieve all records
            Dim strSql As String
            strSql = ("SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log]")
            ' Create the command
            Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdSql.CommandTimeout = 15

                ' Fill the data table
                Using daTemp As New SqlClient.SqlDataAdapter(cmdSql)

                    GetDataTable = New clsRalbetoDbLog.clsRalbetoDtLog
                    ' With no rows, the result is an empty table, never Nothing.
                    daTemp.Fill(GetDataTable)

                End Using 'daTemp
            End Using 'cmdSql

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
                ("clsRalbetoDbLog.GetDataTable: Error retrieving data from table """ & _
                "Log" & """: " & ex.Message, ex)
        End Try
    End Function ' GetDataTable(...)

    ''' <summary>
    ''' Populate a Log data table by doing a SELECT with sorting.
    ''' </summary>
    ''' <param name="scConnection">Established connection.</param>
    ''' <param name="stTransaction">Optional transaction object (may be Nothing).</param>
    ''' <returns>Returned data table.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction _
                            ) As clsRalbetoDbLog.clsRalbetoDtLog
        Try
            ' The sort text is checked before it is concatenated below.
            CheckOrderBy(strOrderBy)

            ' Build SQL to retrieve all records, and Sorted by setting
            Dim strSql As String
            ' Without a WHERE clause, ORDER BY follows the table name directly.
            strSql = ("SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log]" _
                       & " ORDER BY " & OrderByTerm(strOrderBy))
            ' Create the command
            Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdSql.CommandTimeout = 15

                ' Fill the data table
                Using daTemp As New SqlClient.SqlDataAdapter(cmdSql)

                    GetDataTableSort = New clsRalbetoDbLog.clsRalbetoDtLog
                    daTemp.Fill(GetDataTableSort)

                End Using 'daTemp
            End Using 'cmdSql

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
                ("clsRalbetoDbLog.GetDataTable: Error retrieving data from table """ & _
                "Log" & """: " & ex.Message, ex)
        End Try
    End Function ' GetDataTableSort(...)

    ''' <summary>
    ''' Populate a Log data table by doing a SELECT with an equals comparison.
    ''' </summary>
    ''' <param name="scConnection">Established connection.</param>
    ''' <param name="stTransaction">Optional transaction object (may be Nothing).</param>
    ''' <param name="aspParams">Parameters to filter.</param>
    ''' <returns>Returned data table.</returns>
    ''' <remarks>The ParamArray returns anything passed in order by PARAMETER NAME. For 
    ''' example "@flddtx_date", dateFromValue.</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                        ByVal stTransaction As SqlClient.SqlTransaction, _
                        ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                        ) As clsRalbetoDbLog.clsRalbetoDtLog
        Try

            ' Build SQL to retrieve all records
            Dim strSql As String
            strSql = ("SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log]")

            Dim sWhere(-1) As String
            For Each spP As SqlClient.SqlParameter In aspParams
                If Not spP.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                        & "Parameter: " & spP.ParameterName)
                End If
                ReDim Preserve sWhere(sWhere.Length)
                ' Equality only, so string values are matched exactly.
                sWhere(sWhere.Length - 1) = "[" & spP.ParameterName.Trim(New Char() {"@"c}) & "] = " & spP.ParameterName
            Next
            ' With no parameters, every row is returned.
            If sWhere.Length > 0 Then
                strSql &= (" WHERE " & VB.Join(sWhere, " AND "))
            End If


            ' Create the command
            Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdSql.CommandTimeout = 15

                ' Add the parameters
                cmdSql.Parameters.AddRange(aspParams)

                ' Fill the data table
                Using daTemp As New SqlClient.SqlDataAdapter(cmdSql)

                    GetDataTable = New clsRalbetoDbLog.clsRalbetoDtLog
                    daTemp.Fill(GetDataTable)

                End Using 'daTemp
            End Using 'cmdSql

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
                ("clsRalbetoDbLog.GetDataTable: Error retrieving data from table """ & _
                "Log" & """: " & ex.Message, ex)
        End Try
    End Function ' GetDataTable(...)

    ''' <summary>
    ''' Populate a Log data table by doing a SELECT with an equals comparison and sorting.
    ''' </summary>
    ''' <param name="scConnection">Established connection.</param>
    ''' <param name="stTransaction">Optional transaction object (may be Nothing).</param>
    ''' <param name="aspParams">Parameters to filter.</param>
    ''' <returns>Returned data table.</returns>
    ''' <remarks>The ParamArray returns anything passed in order by PARAMETER NAME. For 
    ''' example "@flddtx_date", dateFromValue.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                    ByVal scConnection As SqlClient.SqlConnection, _
                    ByVal stTransaction As SqlClient.SqlTransaction, _
                    ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                    ) As clsRalbetoDbLog.clsRalbetoDtLog
        Try
            ' The sort text is checked before the WHERE clause is built.
            CheckOrderBy(strOrderBy)

            ' Build SQL to retrieve all records, and Sorted by setting
            Dim strSql As String
            strSql = ("SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log]")

            Dim sWhere(-1) As String
            For Each spP As SqlClient.SqlParameter In aspParams
                If Not spP.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                        & "Parameter: " & spP.ParameterName)
                End If
                ReDim Preserve sWhere(sWhere.Length)
                sWhere(sWhere.Length - 1) = "[" & spP.ParameterName.Trim(New Char() {"@"c}) & "] = " & spP.ParameterName
            Next
            If sWhere.Length > 0 Then
                strSql &= (" WHERE " & VB.Join(sWhere, " AND "))
            End If

            ' ORDER BY must follow the WHERE clause, so it is appended after the filter.
            strSql &= (" ORDER BY " & OrderByTerm(strOrderBy))

            ' Create the command
            Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdSql.CommandTimeout = 15

                ' Add the parameters
                cmdSql.Parameters.AddRange(aspParams)

                ' Fill the data table
                Using daTemp As New SqlClient.SqlDataAdapter(cmdSql)

                    GetDataTableSort = New clsRalbetoDbLog.clsRalbetoDtLog
                    daTemp.Fill(GetDataTableSort)

                End Using 'daTemp
            End Using 'cmdSql

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
                ("clsRalbetoDbLog.GetDataTable: Error retrieving data from table """ & _
                "Log" & """: " & ex.Message, ex)
        End Try
    End Function ' GetDataTableSort(...)

    ''' <summary>
    ''' Populate a Log data table by doing a SELECT with a Like comparison.
    ''' </summary>
    ''' <param name="scConnection">Established connection.</param>
    ''' <param name="stTransaction">Optional transaction object (may be Nothing).</param>
    ''' <param name="aspParams">Parameters to filter.</param>
    ''' <returns>Returned data table.</returns>
    ''' <remarks>The ParamArray returns anything passed in order by PARAMETER NAME. For 
    ''' example "@flddtx_date", dateFromValue.</remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
                    ByVal stTransaction As SqlClient.SqlTransaction, _
                    ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                ) As clsRalbetoDbLog.clsRalbetoDtLog
        Try

            ' Build SQL to retrieve all records
            Dim strSql As String
            strSql = ("SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log]")

            Dim sWhere(-1) As String
            For Each spP As SqlClient.SqlParameter In aspParams
                If Not spP.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                        & "Parameter: " & spP.ParameterName)
                End If
                ' Strings use LIKE, so any wildcards must already be part of the value.
                If TypeOf (spP.Value) Is String Then
                    ReDim Preserve sWhere(sWhere.Length)
                    sWhere(sWhere.Length - 1) = "[" & spP.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spP.ParameterName
                Else
                    ReDim Preserve sWhere(sWhere.Length)
                    sWhere(sWhere.Length - 1) = "[" & spP.ParameterName.Trim(New Char() {"@"c}) & "] = " & spP.ParameterName
                End If
            Next
            If sWhere.Length > 0 Then
                strSql &= (" WHERE " & VB.Join(sWhere, " AND "))
            End If

            ' Create the command
            Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdSql.CommandTimeout = 15

                ' Add the parameters
                cmdSql.Parameters.AddRange(aspParams)

                ' Fill the data table
                Using daTemp As New SqlClient.SqlDataAdapter(cmdSql)

                    GetDataTableLike = New clsRalbetoDbLog.clsRalbetoDtLog
                    ' With no matches, the result is an empty table, never Nothing.
                    daTemp.Fill(GetDataTableLike)

                End Using 'daTemp
            End Using 'cmdSql

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
                ("clsRalbetoDbLog.GetDataTable: Error retrieving data from table """ & _
                "Log" & """: " & ex.Message, ex)
        End Try
    End Function ' GetDataTableLike(...)

    ''' <summary>
    ''' Populate a Log data table by doing a SELECT with a Like comparison and sorting.
    ''' </summary>
    ''' <param name="scConnection">Established connection.</param>
    ''' <param name="stTransaction">Optional transaction object (may be Nothing).</param>
    ''' <param name="aspParams">Parameters to filter.</param>
    ''' <returns>Returned data table.</returns>
    ''' <remarks>The ParamArray returns anything passed in order by PARAMETER NAME. For 
    ''' example "@flddtx_date", dateFromValue.</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
                    ByVal stTransaction As SqlClient.SqlTransaction, _
                    ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                ) As clsRalbetoDbLog.clsRalbetoDtLog
        Try
            ' The sort text is checked before any SQL text is assembled.
            CheckOrderBy(strOrderBy)

            ' Build SQL to retrieve all records, and Sorted by setting
            Dim strSql As String
            strSql = ("SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log]")

            Dim sWhere(-1) As String
            For Each spP As SqlClient.SqlParameter In aspParams
                If Not spP.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                        & "Parameter: " & spP.ParameterName)
                End If
                ' Strings use LIKE, and other values use "=".
                If TypeOf (spP.Value) Is String Then
                    ReDim Preserve sWhere(sWhere.Length)
                    sWhere(sWhere.Length - 1) = "[" & spP.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spP.ParameterName
                Else
                    ReDim Preserve sWhere(sWhere.Length)
                    sWhere(sWhere.Length - 1) = "[" & spP.ParameterName.Trim(New Char() {"@"c}) & "] = " & spP.ParameterName
                End If
            Next
            If sWhere.Length > 0 Then
                strSql &= (" WHERE " & VB.Join(sWhere, " AND "))
            End If

            ' ORDER BY goes last, after WHERE, as SQL Server requires.
            strSql &= (" ORDER BY " & OrderByTerm(strOrderBy))

            ' Create the command
            Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdSql.CommandTimeout = 15

                ' Add the parameters
                cmdSql.Parameters.AddRange(aspParams)

                ' Fill the data table
                Using daTemp As New SqlClient.SqlDataAdapter(cmdSql)

                    GetDataTableLikeSort = New clsRalbetoDbLog.clsRalbetoDtLog
                    ' The sort applies to rows selected by both the LIKE and the "=" conditions.
                    daTemp.Fill(GetDataTableLikeSort)

                End Using 'daTemp
            End Using 'cmdSql

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
                ("clsRalbetoDbLog.GetDataTable: Error retrieving data from table """ & _
                "Log" & """: " & ex.Message, ex)
        End Try
    End Function ' GetDataTableLikeSort(...)

    ''' <summary>
    ''' Reject a sort clause that is not a list of column names with optional ASC/DESC.
    ''' </summary>
    ''' <param name="strOrderBy">Sorting value (field names).</param>
    Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)
        ' The sort text is pasted into the SQL, because SQL Server accepts column names only as
        ' literal text and never as parameters. This pattern is the only check on that text. It
        ' allows comma-separated names made of word characters, square brackets and dots, each
        ' optionally followed by ASC or DESC, in any letter case. For example, "[fldLogDateTime]
        ' DESC, fldLogID" passes. Any other character fails, such as a semicolon, quote,
        ' parenthesis or dash. An empty or all-blank string also fails, because at least one name
        ' character is required.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, _
                "^\s*[\w\[\]\.]+(\s+(ASC|DESC))?(\s*,\s*[\w\[\]\.]+(\s+(ASC|DESC))?)*\s*$", _
                RegexOptions.IgnoreCase) Then
            ' This is raised inside each caller's Try block, so the caller receives it wrapped in
            ' its own "Error retrieving data" ApplicationException, with this one as the inner
            ' exception.
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If
    End Sub ' CheckOrderBy


#End Region


End Class ' clsRalbetoDbLog
