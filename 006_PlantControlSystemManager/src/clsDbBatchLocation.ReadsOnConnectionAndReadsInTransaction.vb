' Reads the BatchLocation table into typed data objects: a dataset (clsDsBatchLocation), a table
' (clsDtBatchLocation) or a single row (clsDrBatchLocation). The GetRecord methods run the command
' on the bare connection, while the GetDataRow, GetDataTable and GetDataSet methods enlist it in
' the caller's transaction. Filtered overloads build their WHERE clause from the names of the
' SqlParameter objects passed in, and the Like variants use LIKE for string values. Sort variants
' pass the caller's order text through GetOrderByClause, which accepts only the three known
' columns. Every method rethrows ThreadAbortException unchanged and wraps any other failure in an
' ApplicationException that keeps the original as its inner exception.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBatchLocation


#Region " Public Methods "

#Region " GetRecord "

    ''' <summary>
    ''' Returns a clsDsBatchLocation object of all the related records.
    ''' </summary>
    ''' <param name="scConnection">The connection object.</param>
    Friend Shared Function GetRecord( _
        ByVal scConnection As SqlConnection, _
        ByVal lngfldBatchLocationID As Long) As clsDsBatchLocation

        ' Takes no transaction, so it fits a connection with no pending local transaction;
        ' SqlClient refuses to run a command on a connection whose local transaction is not set on
        ' that command.
        Try
            Dim strSQL As String = _
"SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
"FROM [BatchLocation] WHERE [fldBatchLocationID] = @fldBatchLocationID"
            ' The Using blocks dispose the command and adapter even on the early Return, but the
            ' returned dataset is not disposed and belongs to the caller.
            Using cmd As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)

                cmd.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long argument. For example, 42 yields
                ' WHERE [fldBatchLocationID] = @fldBatchLocationID with @fldBatchLocationID = 42.
                cmd.Parameters.AddWithValue("@fldBatchLocationID", lngfldBatchLocationID)

                Using da As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmd)

                    Dim ds As New clsDsBatchLocation()
                    ' Rows land in the dataset table named "BatchLocation". If no row matches, the
                    ' dataset still comes back, with that table empty rather than Nothing.
                    da.Fill(ds, "BatchLocation")
                    Return ds
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort passes through as is, so it is not wrapped like the other errors
            ' below.
            Throw
        Catch ex As Exception
            ' The method name and table are prefixed to the message, and the original exception is
            ' kept as InnerException for callers that need the SqlException details.
            Throw New System.ApplicationException("clsDbBatchLocation.GetRecord: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a clsDsBatchLocation object of all the related records.
    ''' </summary>
    ''' <param name="scConnection">The connection object.</param>
    Friend Shared Function GetRecord( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsBatchLocation

        Try
            ' Each parameter contributes one "[column] = @name" filter, and the column name is the
            ' parameter name without its "@".
            Dim lstFilters As New List(Of String)
            Dim strSQL As String = _
"SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
"FROM [BatchLocation]"
            ' For example, @fldBatchLocationActive = True and @fldBatchLocationDescription =
            ' "Silo" give WHERE [fldBatchLocationActive] = @fldBatchLocationActive AND
            ' [fldBatchLocationDescription] = @fldBatchLocationDescription.
            For Each sp As SqlParameter In aspParams
                ' The "@" is required because the same name is used both as the SQL placeholder
                ' and, stripped, as the column. This throw happens inside the Try, so the caller
                ' receives it wrapped in a second ApplicationException by the catch below.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Trim removes "@" from both ends of the name. The resulting text goes into the
                ' SQL between brackets, so it must spell an existing column, or the server rejects
                ' the query.
                lstFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            ' With no parameters, the query has no WHERE and returns the whole table. Filters are
            ' joined with AND, so a row must satisfy all of them.
            If lstFilters.Count > 0 Then strSQL &= " WHERE " & Microsoft.VisualBasic.Strings.Join(lstFilters.ToArray, " AND ")
            Using cmd As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)

                cmd.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached to this command. ADO.NET
                ' allows a SqlParameter in only one parameter collection at a time, so each call
                ' needs parameter objects not already added elsewhere.
                cmd.Parameters.AddRange(aspParams)

                Using da As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmd)

                    Dim ds As New clsDsBatchLocation()
                    da.Fill(ds, "BatchLocation")
                    Return ds
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBatchLocation.GetRecord: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a clsDsBatchLocation object of all the related records.
    ''' </summary>
    ''' <param name="scConnection">The connection object.</param>
    Friend Shared Function GetRecordLike( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsBatchLocation

        ' Same query building as the filtered GetRecord, except that string values are compared
        ' with LIKE instead of =.
        Try
            Dim lstFilters As New List(Of String)
            Dim strSQL As String = _
"SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
"FROM [BatchLocation]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Only values of type String get LIKE, so the caller supplies any wildcards.
                ' "Silo%" matches "Silo 1", while "Silo" without a wildcard matches only that
                ' text. Booleans, numbers and DBNull fall to the = branch. Under SQL Server's
                ' default ANSI_NULLS behaviour, "= NULL" matches no rows.
                If TypeOf sp.Value Is String Then
                    lstFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lstFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If lstFilters.Count > 0 Then strSQL &= " WHERE " & Microsoft.VisualBasic.Strings.Join(lstFilters.ToArray, " AND ")
            Using cmd As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)

                cmd.CommandTimeout = 30
                cmd.Parameters.AddRange(aspParams)

                Using da As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmd)

                    Dim ds As New clsDsBatchLocation()
                    da.Fill(ds, "BatchLocation")
                    Return ds
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBatchLocation.GetRecord: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " GetDataRow "


    ''' <summary>
    ''' Returns a clsDrBatchLocation object of a single record.
    ''' </summary>
    ''' <param name="scConnection">The connection object.</param>
    ''' <param name="stTransaction">The transaction object.</param>
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction) As clsDrBatchLocation

        ' Starts as Nothing, so a query that finds no rows returns Nothing rather than throwing.
        Dim dr As clsDrBatchLocation = Nothing

        Try
            Dim strSQL As String = _
"SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
"FROM [BatchLocation]"

            ' The transaction must belong to scConnection; SqlClient rejects a command whose
            ' transaction is tied to a different connection.
            Using cmd As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmd.CommandTimeout = 30

                Using da As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmd)

                    ' The table exists only to receive the rows. Without ORDER BY or WHERE, the
                    ' row returned is whichever row the server sends first, and any further rows
                    ' are discarded.
                    Using dt As New clsDtBatchLocation()

                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' The cast relies on clsDtBatchLocation producing clsDrBatchLocation
                            ' rows. If it does not, the InvalidCastException is wrapped by the
                            ' catch below.
                            dr = DirectCast(dt.Rows(0), clsDrBatchLocation)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBatchLocation.GetDataRow: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

        ' The return sits after the Try so that both the found-row and the Nothing outcomes leave
        ' through one exit.
        Return dr

    End Function


    ''' <summary>
    ''' Returns a clsDrBatchLocation object of a single record.
    ''' </summary>
    ''' <param name="scConnection">The connection object.</param>
    ''' <param name="stTransaction">The transaction object.</param>
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDrBatchLocation

        ' Returns the first row that matches all the equality filters built from aspParams, or
        ' Nothing if none match.
        Dim dr As clsDrBatchLocation = Nothing

        Try
            Dim lstFilters As New List(Of String)
            Dim strSQL As String = _
"SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
"FROM [BatchLocation]"
            ' Builds the same "[column] = @name" AND-joined filters as the filtered GetRecord,
            ' under the same "@" rule.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                lstFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            ' With an empty aspParams, there is no WHERE, and the result is the first row of the
            ' whole table.
            If lstFilters.Count > 0 Then strSQL &= " WHERE " & Microsoft.VisualBasic.Strings.Join(lstFilters.ToArray, " AND ")
            Using cmd As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmd.CommandTimeout = 30
                ' The same parameter objects become the command's values, so the placeholders in
                ' the WHERE text and the values always match one to one.
                cmd.Parameters.AddRange(aspParams)

                Using da As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmd)

                    Using dt As New clsDtBatchLocation()

                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' Only the first matching row is kept. When several rows match, which
                            ' one comes first depends on the server, since no order is given.
                            dr = DirectCast(dt.Rows(0), clsDrBatchLocation)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBatchLocation.GetDataRow: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

        Return dr

    End Function

    ''' <summary>
    ''' Returns a clsDrBatchLocation object of a single record.
    ''' </summary>
    ''' <param name="scConnection">The connection object.</param>
    ''' <param name="stTransaction">The transaction object.</param>
    Friend Shared Function GetDataRowLike( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDrBatchLocation

        ' Single-row counterpart of the Like queries: string values compare with LIKE and
        ' everything else with =.
        Dim dr As clsDrBatchLocation = Nothing

        Try
            Dim lstFilters As New List(Of String)
            Dim strSQL As String = _
"SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
"FROM [BatchLocation]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' A string such as "A%" matches every description starting with "A", and only the
                ' first such row returned is kept.
                If TypeOf sp.Value Is String Then
                    lstFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lstFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If lstFilters.Count > 0 Then strSQL &= " WHERE " & Microsoft.VisualBasic.Strings.Join(lstFilters.ToArray, " AND ")
            Using cmd As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmd.CommandTimeout = 30
                cmd.Parameters.AddRange(aspParams)

                Using da As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmd)

                    Using dt As New clsDtBatchLocation()

                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' The result is Nothing when nothing matches, so callers must check
                            ' before using the row.
                            dr = DirectCast(dt.Rows(0), clsDrBatchLocation)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBatchLocation.GetDataRow: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

        Return dr

    End Function

    ''' <summary>
    ''' Returns a clsDrBatchLocation object of a single record.
    ''' </summary>
    ''' <param name="scConnection">The connection object.</param>
    ''' <param name="stTransaction">The transaction object.</param>
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal lngfldBatchLocationID As Long) As clsDrBatchLocation

        ' Looks up by ID within the caller's transaction and returns the first row with that ID,
        ' or Nothing.
        Dim dr As clsDrBatchLocation = Nothing

        Try
            Dim strSQL As String = _
"SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
"FROM [BatchLocation] " & _
"WHERE [fldBatchLocationID] = @fldBatchLocationID"

            Using cmd As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmd.CommandTimeout = 30
                ' The Long ID is bound as a parameter, so it never appears in the SQL text.
                cmd.Parameters.AddWithValue("@fldBatchLocationID", lngfldBatchLocationID)

                Using da As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmd)

                    Using dt As New clsDtBatchLocation()

                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' If the ID exists, the row comes back typed. An unknown ID, such as 0
                            ' when no row has ID 0, leaves dr as Nothing.
                            dr = DirectCast(dt.Rows(0), clsDrBatchLocation)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBatchLocation.GetDataRow: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

        Return dr

    End Function

#End Region

#Region " GetDataTable "

    ''' <summary>
    ''' Returns a clsDtBatchLocation object of all the related records.
    ''' </summary>
    ''' <param name="scConnection">The connection object.</param>
    ''' <param name="stTransaction">The transaction object.</param>
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction) As clsDtBatchLocation

        ' Loads every row of the table, in server order, within the caller's transaction.
        Try
            Dim strSQL As String = _
"SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
"FROM [BatchLocation]"

            Using cmd As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmd.CommandTimeout = 30

                Using da As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmd)

                    ' Not wrapped in Using, because the filled table is handed to the caller, who
                    ' owns it from here.
                    Dim dt As New clsDtBatchLocation()
                    da.Fill(dt)
                    Return dt
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBatchLocation.GetDataTable: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a clsDtBatchLocation object of all the related records.
    ''' </summary>
    ''' <param name="scConnection">The connection object.</param>
    ''' <param name="stTransaction">The transaction object.</param>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction) As clsDtBatchLocation

        Try
            ' GetOrderByClause runs while the SQL string is built, inside the Try. A rejected sort
            ' text or a Nothing strOrderBy therefore surfaces as an ApplicationException wrapping
            ' the original error. For example, "fldBatchLocationDescription desc" gives ORDER BY
            ' [fldBatchLocationDescription] DESC.
            Dim strSQL As String = _
"SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
"FROM [BatchLocation] " & _
"ORDER BY " & GetOrderByClause(strOrderBy)

            Using cmd As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmd.CommandTimeout = 30

                Using da As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmd)

                    Dim dt As New clsDtBatchLocation()
                    da.Fill(dt)
                    Return dt
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBatchLocation.GetDataTable: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a clsDtBatchLocation object of all the related records.
    ''' </summary>
    ''' <param name="scConnection">The connection object.</param>
    ''' <param name="stTransaction">The transaction object.</param>
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtBatchLocation

        ' Returns all rows matching every equality filter built from the parameter names, or an
        ' empty table when none match.
        Try
            Dim lstFilters As New List(Of String)
            Dim strSQL As String = _
"SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
"FROM [BatchLocation]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' The column name comes from the parameter name, so @fldBatchLocationActive
                ' filters on [fldBatchLocationActive].
                lstFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            If lstFilters.Count > 0 Then strSQL &= " WHERE " & Microsoft.VisualBasic.Strings.Join(lstFilters.ToArray, " AND ")
            Using cmd As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmd.CommandTimeout = 30
                cmd.Parameters.AddRange(aspParams)

                Using da As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmd)

                    Dim dt As New clsDtBatchLocation()
                    da.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBatchLocation.GetDataTable: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Returns a clsDtBatchLocation object of all the related records.
    ''' </summary>
    ''' <param name="scConnection">The connection object.</param>
    ''' <param name="stTransaction">The transaction object.</param>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtBatchLocation

        ' Combines the equality filters with a checked sort order.
        Try
            Dim lstFilters As New List(Of String)
            Dim strSQL As String = _
"SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
"FROM [BatchLocation]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                lstFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            ' WHERE has to be appended before ORDER BY, because SQL requires that order of
            ' clauses.
            If lstFilters.Count > 0 Then strSQL &= " WHERE " & Microsoft.VisualBasic.Strings.Join(lstFilters.ToArray, " AND ")
            ' For example, @fldBatchLocationActive with "fldBatchLocationID DESC" gives WHERE
            ' [fldBatchLocationActive] = @fldBatchLocationActive ORDER BY [fldBatchLocationID]
            ' DESC.
            strSQL &= " ORDER BY " & GetOrderByClause(strOrderBy)
            Using cmd As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmd.CommandTimeout = 30
                cmd.Parameters.AddRange(aspParams)

                Using da As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmd)

                    Dim dt As New clsDtBatchLocation()
                    da.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBatchLocation.GetDataTable: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Returns a clsDtBatchLocation object of all the related records.
    ''' </summary>
    ''' <param name="scConnection">The connection object.</param>
    ''' <param name="stTransaction">The transaction object.</param>
    Friend Shared Function GetDataTableLike( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtBatchLocation

        ' String parameters filter with LIKE and others with =, returning every matching row in
        ' server order.
        Try
            Dim lstFilters As New List(Of String)
            Dim strSQL As String = _
"SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
"FROM [BatchLocation]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' For example, @fldBatchLocationDescription = "%Tank%" and @fldBatchLocationActive
                ' = True give [fldBatchLocationDescription] LIKE @fldBatchLocationDescription AND
                ' [fldBatchLocationActive] = @fldBatchLocationActive.
                If TypeOf sp.Value Is String Then
                    lstFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lstFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If lstFilters.Count > 0 Then strSQL &= " WHERE " & Microsoft.VisualBasic.Strings.Join(lstFilters.ToArray, " AND ")
            Using cmd As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmd.CommandTimeout = 30
                cmd.Parameters.AddRange(aspParams)

                Using da As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmd)

                    Dim dt As New clsDtBatchLocation()
                    da.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBatchLocation.GetDataTable: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a clsDtBatchLocation object of all the related records.
    ''' </summary>
    ''' <param name="scConnection">The connection object.</param>
    ''' <param name="stTransaction">The transaction object.</param>
    Friend Shared Function GetDataTableLikeSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtBatchLocation

        ' Like filters followed by a sort order checked by GetOrderByClause.
        Try
            Dim lstFilters As New List(Of String)
            Dim strSQL As String = _
"SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
"FROM [BatchLocation]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                If TypeOf sp.Value Is String Then
                    lstFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lstFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If lstFilters.Count > 0 Then strSQL &= " WHERE " & Microsoft.VisualBasic.Strings.Join(lstFilters.ToArray, " AND ")
            ' The sort clause is checked after the filter parameters. A bad parameter name
            ' therefore throws before the order text is examined.
            strSQL &= " ORDER BY " & GetOrderByClause(strOrderBy)
            Using cmd As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmd.CommandTimeout = 30
                cmd.Parameters.AddRange(aspParams)

                Using da As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmd)

                    Dim dt As New clsDtBatchLocation()
                    da.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBatchLocation.GetDataTable: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a clsDtBatchLocation object of all the related records.
    ''' </summary>
    ''' <param name="scConnection">The connection object.</param>
    ''' <param name="stTransaction">The transaction object.</param>
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal lngfldBatchLocationID As Long) As clsDtBatchLocation

        ' Returns a table holding the rows with the given ID, which is empty when the ID is not
        ' found.
        Try
            Dim strSQL As String = _
"SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
"FROM [BatchLocation] " & _
"WHERE [fldBatchLocationID] = @fldBatchLocationID"

            Using cmd As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmd.CommandTimeout = 30
                ' A Long is bound, so the comparison runs against the ID column without string
                ' conversion.
                cmd.Parameters.AddWithValue("@fldBatchLocationID", lngfldBatchLocationID)

                Using da As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmd)

                    Dim dt As New clsDtBatchLocation()
                    da.Fill(dt)
                    Return dt
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBatchLocation.GetDataTable: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a clsDtBatchLocation object of all the related records.
    ''' </summary>
    ''' <param name="scConnection">The connection object.</param>
    ''' <param name="stTransaction">The transaction object.</param>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal lngfldBatchLocationID As Long) As clsDtBatchLocation

        Try
            ' The ORDER BY text comes from GetOrderByClause, and the ID filter stays a bound
            ' parameter. Both must be valid before the command is created.
            Dim strSQL As String = _
"SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
"FROM [BatchLocation] " & _
"WHERE [fldBatchLocationID] = @fldBatchLocationID " & _
"ORDER BY " & GetOrderByClause(strOrderBy)

            Using cmd As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmd.CommandTimeout = 30
                cmd.Parameters.AddWithValue("@fldBatchLocationID", lngfldBatchLocationID)

                Using da As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmd)

                    Dim dt As New clsDtBatchLocation()
                    da.Fill(dt)
                    Return dt
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBatchLocation.GetDataTable: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " GetDataSet "

    ''' <summary>
    ''' Returns a clsDsBatchLocation object of all the related records.
    ''' </summary>
    ''' <param name="scConnection">The connection object.</param>
    ''' <param name="stTransaction">The transaction object.</param>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction) As clsDsBatchLocation

        ' Fills a typed dataset with every row of the table, under the caller's transaction.
        Try
            Dim strSQL As String = _
"SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
"FROM [BatchLocation]"

            Using cmd As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmd.CommandTimeout = 30

                Using da As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmd)

                    Dim ds As New clsDsBatchLocation()
                    ' The table name "BatchLocation" matches the one used by GetRecord, so both
                    ' kinds of dataset are read the same way by callers.
                    da.Fill(ds, "BatchLocation")
                    Return ds
                End Using

            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBatchLocation.GetDataSet: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#End Region

    ''' <summary>
    ''' Turns caller text such as "fldBatchLocationDescription DESC, fldBatchLocationID" into a safe
    ''' ORDER BY list. Any item that is not a known column with an optional ASC or DESC causes an
    ''' ArgumentException.
    ''' </summary>
    Private Shared Function GetOrderByClause(ByVal strOrderBy As String) As String
        ' Only these three column names may appear in the output, and they are always written in
        ' this spelling.
        Dim astrColumns() As String = {"fldBatchLocationID", "fldBatchLocationDescription", "fldBatchLocationActive"}
        Dim lstItems As New List(Of String)
        ' Items are separated by commas. An empty strOrderBy or a trailing comma yields an item
        ' with no words, which is rejected below.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Splitting on spaces, tabs and line breaks, with empty entries removed, tolerates
            ' extra whitespace. An item must have one word (a column) or two words (a column and a
            ' direction).
            Dim astrParts() As String = strItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            If astrParts.Length = 0 OrElse astrParts.Length > 2 Then
                Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            End If
            ' Brackets are removed wherever they appear, so "[fldBatchLocationID]" and
            ' "fldBatchLocationID" are treated alike.
            Dim strColumn As String = astrParts(0).Replace("[", "").Replace("]", "")
            ' An optional table prefix is accepted in any letter case.
            ' "batchlocation.fldBatchLocationActive" reduces to "fldBatchLocationActive".
            If strColumn.StartsWith("BatchLocation.", StringComparison.OrdinalIgnoreCase) Then
                strColumn = strColumn.Substring("BatchLocation.".Length)
            End If
            ' The match is case-insensitive, and the spelling from astrColumns is what gets
            ' emitted, so "FLDBATCHLOCATIONID" becomes "[fldBatchLocationID]".
            Dim strMatch As String = Array.Find(astrColumns, Function(s As String) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
            If strMatch Is Nothing Then
                Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            End If
            ' With no direction word, nothing is appended, and SQL Server sorts that column
            ' ascending by default.
            Dim strDirection As String = ""
            If astrParts.Length = 2 Then
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " ASC"
                ElseIf String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " DESC"
                Else
                    Throw New ArgumentException("Invalid sort order: " & strOrderBy)
                End If
            End If
            ' The column is rebuilt from the known name rather than the caller's text, with the
            ' direction normalised to upper case.
            lstItems.Add("[" & strMatch & "]" & strDirection)
        Next
        ' For example, " batchlocation.[fldBatchLocationActive] desc , fldBatchLocationID" becomes
        ' "[fldBatchLocationActive] DESC, [fldBatchLocationID]".
        Return String.Join(", ", lstItems.ToArray())
    End Function

End Class
