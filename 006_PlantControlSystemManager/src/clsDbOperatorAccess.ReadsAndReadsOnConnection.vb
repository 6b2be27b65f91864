Option Strict On
Option Explicit On
Option Infer Off

Partial Friend NotInheritable Class clsDbOperatorAccess

#Region "Table Access Functions: OperatorAccess"

#Region "Public Functions"

    ''' <summary>
    ''' Returns all rows from the OperatorAccess table matching the provided SqlParameters.
    '''  The SqlParameter ParameterName must match a column name and must start with a @
    '''  All column values are compared as equal to the provided parameter value except 
    '''  string values which must use LIKE
    ''' </summary>
    ''' <returns>clsDsOperatorAccess</returns>
    ''' <remarks>
    ''' Create Date: 2/26/2013
    ''' </remarks>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsOperatorAccess

        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)

            ' Build SQL Select Statement
            strSql = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
                      "FROM [OperatorAccess]"

            ' Build Where Clause
            For Each spParam In aspParams
                ' Each name is checked before any connection is opened, so a bad name fails
                ' without touching the database.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The branch depends on the .NET type of Value, not on the column type. A String
                ' value is always compared with LIKE, even with no wildcard in it, so % and _
                ' inside it act as wildcards. Any other type, including DBNull.Value or an unset
                ' Value, is compared with =. Example: "@fldAccessID" holding the Long 7 gives
                ' "[fldAccessID] = @fldAccessID", while the String "7%" gives "[fldAccessID] LIKE
                ' @fldAccessID".
                If TypeOf spParam.Value Is String Then
                    ' The column name is the parameter name with '@' trimmed and wrapped in
                    ' brackets, so the name must spell an OperatorAccess column exactly. Otherwise
                    ' the server rejects the statement and the catch below wraps that error.
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' With no parameters, no WHERE is added and every row is returned. With several
            ' parameters, all of them must match, for example "... WHERE [fldOperatorCode] =
            ' @fldOperatorCode AND [fldAccessID] LIKE @fldAccessID".
            If strWhere.Count > 0 Then
                strSql &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If

            ' Each call opens its own connection from Connection.PcsConnectionString. The Using
            ' blocks close and dispose it even when Fill throws, so nothing is left open on
            ' failure.
            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                ' Open database connection
                cnConnection.Open()

                Using cmCommand As New SqlClient.SqlCommand(strSql, cnConnection)
                    ' Thirty seconds is the same as the SqlCommand default. A slower query raises
                    ' a timeout, which the catch below wraps like any other error.
                    cmCommand.CommandTimeout = 30

                    ' AddRange attaches the caller's own SqlParameter objects to this command.
                    ' ADO.NET lets a parameter belong to only one collection at a time, so the
                    ' same instances cannot be passed to a second call; callers need new parameter
                    ' objects each time.
                    cmCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        ' Fill data set
                        GetDataSetLike = New clsDsOperatorAccess
                        ' Fill loads rows into the data set table named "OperatorAccess". If
                        ' clsDsOperatorAccess holds no table of that name, Fill adds a new untyped
                        ' table instead of filling the typed one.
                        daAdapter.Fill(CType(GetDataSetLike, DataSet), "OperatorAccess")
                    End Using
                End Using

                ' Close database connection
                cnConnection.Close()
            End Using

        Catch eEx As Threading.ThreadAbortException
            ' This Catch must stay above the general one, because VB uses the first Catch that
            ' matches. That lets a thread abort pass up as itself instead of being wrapped in an
            ' ApplicationException.
            Throw
        Catch eEx As Exception
            ' Every other failure reaches the caller as an ApplicationException, with the original
            ' message appended and the original kept as InnerException. This includes the
            ' parameter-name and ORDER BY checks thrown inside the Try.
            Throw New ApplicationException("clsDbOperatorAccess.GetDataSet: Error retrieving data from table ""OperatorAccess"": " & eEx.Message, eEx)
        End Try

    End Function

    ''' <summary>
    ''' Returns all rows from the OperatorAccess table matching the provided SqlParameters and sorted by an order by clause.
    '''  The SqlParameter ParameterName must match a column name and must start with a @
    '''  All column values are compared as equal to the provided parameter value except 
    '''  string values which must use LIKE
    ''' </summary>
    ''' <returns>clsDsOperatorAccess</returns>
    ''' <remarks>
    ''' Create Date: 2/26/2013
    ''' </remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsOperatorAccess

        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)

            ' Only column names, brackets, commas and sort directions are allowed in the order by clause
            If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' Reached when strOrderBy is anything but a comma-separated list of column names,
                ' each optionally followed by ASC or DESC. "[fldAccessID] DESC, fldOperatorCode"
                ' passes, but a semicolon, quote, dash, parenthesis or further word fails.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' Build SQL Select Statement
            strSql = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
                      "FROM [OperatorAccess]"

            ' Build Where Clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If strWhere.Count > 0 Then
                strSql &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If

            ' Build Order By Clause
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                ' Open database connection
                cnConnection.Open()

                Using cmCommand As New SqlClient.SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30

                    cmCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        ' Fill data set
                        GetDataSetLikeSort = New clsDsOperatorAccess
                        daAdapter.Fill(CType(GetDataSetLikeSort, DataSet), "OperatorAccess")
                    End Using
                End Using

                ' Close database connection
                cnConnection.Close()
            End Using

        Catch eEx As Threading.ThreadAbortException
            Throw
        Catch eEx As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataSet: Error retrieving data from table ""OperatorAccess"": " & eEx.Message, eEx)
        End Try

    End Function

    ''' <summary>
    ''' Returns all rows from the OperatorAccess table. The rows are identified by a combination of the primary key fields.
    '''  If a row is not identified by the specified primary key, an empty DataSet is returned.
    ''' </summary>
    ''' <returns>clsDsOperatorAccess</returns>
    ''' <remarks>
    ''' Create Date: 2/26/2013
    '''  11/06/2013 Changed data type of fldOperatorCode to Short 
    ''' </remarks>
    Friend Shared Function GetDataSet(ByVal shtfldOperatorCode As Short, ByVal lngfldAccessID As Long) As clsDsOperatorAccess

        ' Both key columns are matched with =. The result is a data set whose table holds the
        ' matching rows, or no rows when nothing matches; it is not Nothing.
        Try

            Dim strSql As String

            ' Build SQL Select Statement
            strSql = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
                     "FROM [OperatorAccess] " & _
                     "WHERE [fldOperatorCode] = @fldOperatorCode AND [fldAccessID] = @fldAccessID"

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                ' Open database connection
                cnConnection.Open()

                Using cmCommand As New SqlClient.SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30

                    ' AddWithValue infers the SQL type from the .NET type: Short becomes smallint
                    ' and Long becomes bigint. Operator codes are therefore limited to -32768
                    ' through 32767 by the signature itself.
                    cmCommand.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
                    cmCommand.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        ' Fill data set
                        GetDataSet = New clsDsOperatorAccess
                        daAdapter.Fill(CType(GetDataSet, DataSet), "OperatorAccess")
                    End Using
                End Using

                ' Close database connection
                cnConnection.Close()
            End Using

        Catch eEx As Threading.ThreadAbortException
            Throw
        Catch eEx As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataSet: Error retrieving data from table ""OperatorAccess"": " & eEx.Message, eEx)
        End Try

    End Function

    ''' <summary>
    ''' Returns all rows from the OperatorAccess table sorted by an order by clause. The rows are identified by a combination of the primary key fields.
    '''  If a row is not identified by the specified primary key, an empty DataSet is returned.
    ''' </summary>
    ''' <returns>clsDsOperatorAccess</returns>
    ''' <remarks>
    ''' Create Date: 2/26/2013
    '''  11/06/2013 Changed data type of fldOperatorCode to Short 
    ''' </remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal shtfldOperatorCode As Short, ByVal lngfldAccessID As Long) As clsDsOperatorAccess

        ' This is the same key lookup as GetDataSet, with the caller's ORDER BY text appended
        ' after the WHERE clause.
        Try
            Dim strSql As String

            ' Only column names, brackets, commas and sort directions are allowed in the order by clause
            If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' Build SQL Select Statement
            strSql = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
                     "FROM [OperatorAccess] " & _
                     "WHERE [fldOperatorCode] = @fldOperatorCode AND [fldAccessID] = @fldAccessID " & _
                     "ORDER BY " & OrderByTerm(strOrderBy)

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                ' Open database connection
                cnConnection.Open()

                Using cmCommand As New SqlClient.SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30

                    cmCommand.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
                    cmCommand.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        ' Fill data set
                        GetDataSetSort = New clsDsOperatorAccess
                        daAdapter.Fill(CType(GetDataSetSort, DataSet), "OperatorAccess")
                    End Using
                End Using

                ' Close database connection
                cnConnection.Close()
            End Using

        Catch eEx As Threading.ThreadAbortException
            Throw
        Catch eEx As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataSet: Error retrieving data from table ""OperatorAccess"": " & eEx.Message, eEx)
        End Try

    End Function

    ''' <summary>
    ''' Returns the row from the OperatorAccess table. The row to return is identified by a combination of the primary key fields
    '''  If no row is identified by the specified primary key, an empty DataSet is returned.
    ''' </summary>
    ''' <returns>clsDsOperatorAccess</returns>
    ''' <remarks>
    ''' Create Date: 2/26/2013
    '''  11/06/2013 Changed data type of fldOperatorCode to Short 
    ''' </remarks>
    Friend Shared Function GetRecord(ByVal shtfldOperatorCode As Short, ByVal lngfldAccessID As Long) As clsDsOperatorAccess

        ' This is the same query and result as GetDataSet for the same key: an empty table when
        ' nothing matches, never Nothing.
        Try
            Dim strSql As String

            ' Build SQL Select Statement
            strSql = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
                     "FROM [OperatorAccess] " & _
                     "WHERE [fldOperatorCode] = @fldOperatorCode AND [fldAccessID] = @fldAccessID"

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                ' Open database connection
                cnConnection.Open()

                Using cmCommand As New SqlClient.SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30

                    cmCommand.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
                    cmCommand.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        ' Fill data set
                        GetRecord = New clsDsOperatorAccess
                        daAdapter.Fill(CType(GetRecord, DataSet), "OperatorAccess")
                    End Using
                End Using

                ' Close database connection
                cnConnection.Close()
            End Using

        Catch eEx As Threading.ThreadAbortException
            Throw
        Catch eEx As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetRecord: Error retrieving data from table ""OperatorAccess"": " & eEx.Message, eEx)
        End Try

    End Function

    ''' <summary>
    ''' Returns the rows from the OperatorAccess table that match the given parameters.
    ''' The SqlParameter ParameterName must match a column name and must start with a @
    ''' All column values are compared as equal to the provided parameter value
    ''' </summary>
    ''' <returns>clsDsOperatorAccess</returns>
    ''' <remarks>
    ''' Create Date: 2/26/2013
    ''' </remarks>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsOperatorAccess

        ' This builds an equality-only filter from the caller's parameters, so it always returns a
        ' data set, empty when no row matches.
        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)

            ' Build SQL Select Statement
            strSql = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
                      "FROM [OperatorAccess]"

            ' Build Where Clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Unlike the Like variants, every parameter here uses =, even when the value is a
                ' String, so % and _ are matched literally rather than as wildcards.
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If strWhere.Count > 0 Then
                strSql &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                ' Open database connection
                cnConnection.Open()

                Using cmCommand As New SqlClient.SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30

                    cmCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        ' Fill data set
                        GetRecord = New clsDsOperatorAccess
                        daAdapter.Fill(CType(GetRecord, DataSet), "OperatorAccess")
                    End Using
                End Using

                ' Close database connection
                cnConnection.Close()
            End Using

        Catch eEx As Threading.ThreadAbortException
            Throw
        Catch eEx As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetRecord: Error retrieving data from table ""OperatorAccess"": " & eEx.Message, eEx)
        End Try

    End Function

    ''' <summary>
    ''' Returns the rows from the OperatorAccess table that match the given parameters.
    ''' The SqlParameter ParameterName must match a column name and must start with a @
    ''' All column values are compared as equal to the provided parameter value except 
    ''' string values which must use LIKE
    ''' </summary>
    ''' <returns>clsDsOperatorAccess</returns>
    ''' <remarks>
    ''' Create Date: 2/26/2013
    ''' </remarks>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsOperatorAccess

        ' This behaves like GetDataSetLike: String values use LIKE, all others use =, and no
        ' parameters means every row.
        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)

            ' Build SQL Select Statement
            strSql = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
                      "FROM [OperatorAccess]"

            ' Build Where Clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' As in GetDataSetLike, a String Value switches this condition to LIKE, so
                ' wildcards in the value widen the match.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If strWhere.Count > 0 Then
                strSql &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                ' Open database connection
                cnConnection.Open()

                Using cmCommand As New SqlClient.SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30

                    cmCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        ' Fill data set
                        GetRecordLike = New clsDsOperatorAccess
                        daAdapter.Fill(CType(GetRecordLike, DataSet), "OperatorAccess")
                    End Using
                End Using

                ' Close database connection
                cnConnection.Close()
            End Using

        Catch eEx As Threading.ThreadAbortException
            Throw
        Catch eEx As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetRecord: Error retrieving data from table ""OperatorAccess"": " & eEx.Message, eEx)
        End Try

    End Function

#End Region

#End Region

#Region "DataRow & DataTable Functions"

#Region "DataRow Functions"

#Region "Public Functions"

    ''' <summary>
    ''' Returns the first row if available from the OperatorAccess table. If no rows exist, then returns Nothing.
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection: Connection to the database</param>
    ''' <returns>clsDbOperatorAccess.clsDrOperatorAccess</returns>
    ''' <remarks>
    ''' Create Date: 2/26/2013
    ''' </remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsDrOperatorAccess

        ' The result stays Nothing only when no row is found, because every error throws instead.
        ' Callers must therefore check for Nothing before using the row.
        GetDataRow = Nothing

        Try
            Dim strSql As String

            ' Build SQL Select Statement
            strSql = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
                      "FROM [OperatorAccess]"

            ' The caller owns scConnection, and this method neither opens, closes nor disposes it.
            ' Fill opens a closed connection for the duration of the call and leaves an already
            ' open one open, so either state works.
            Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    Using dtTable As New clsDtOperatorAccess
                        ' Fill data table
                        daAdapter.Fill(CType(dtTable, DataTable))

                        ' If data then return the first row
                        If dtTable.Rows.Count > 0 Then
                            ' There is no WHERE and no ORDER BY here, so the whole table is read
                            ' just to keep row 0. Which row that is depends on the order the
                            ' server returns, which SQL does not fix.
                            GetDataRow = CType(dtTable.Rows(0), clsDrOperatorAccess)
                        End If
                    End Using
                End Using
            End Using

        Catch eEx As Threading.ThreadAbortException
            Throw
        Catch eEx As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataRow: Error retrieving data from table ""OperatorAccess"": " & eEx.Message, eEx)
        End Try

    End Function

    ''' <summary>
    ''' Returns the first row if available from the OperatorAccess table. If no rows exist, then returns Nothing.
    ''' All column values are compared as equal to the provided parameter value
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection: Connection to the database</param>
    ''' <returns>clsDbOperatorAccess.clsDrOperatorAccess</returns>
    ''' <remarks>
    ''' Create Date: 2/26/2013
    ''' </remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDrOperatorAccess

        ' Stays Nothing when the filter matches no row.
        GetDataRow = Nothing

        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)

            ' Build SQL Select Statement
            strSql = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
                      "FROM [OperatorAccess]"

            ' Build Where Clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Every condition here is =, whatever the value type.
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If strWhere.Count > 0 Then
                strSql &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If

            Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    Using dtTable As New clsDtOperatorAccess
                        ' Fill data table
                        daAdapter.Fill(CType(dtTable, DataTable))

                        ' If data is available then return first row
                        If dtTable.Rows.Count > 0 Then
                            ' Only the first matching row is returned and any further matches are
                            ' dropped. Without ORDER BY, which match comes first is not fixed.
                            GetDataRow = CType(dtTable.Rows(0), clsDrOperatorAccess)
                        End If
                    End Using
                End Using
            End Using

        Catch eEx As Threading.ThreadAbortException
            Throw
        Catch eEx As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataRow: Error retrieving data from table ""OperatorAccess"": " & eEx.Message, eEx)
        End Try

    End Function

    ''' <summary>
    ''' Returns the first row if available from the OperatorAccess table. If no rows exist, then returns Nothing.
    ''' All column values are compared as equal to the provided parameter value except
    ''' string values which must use LIKE
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection: Connection to the database</param>
    ''' <returns>clsDbOperatorAccess.clsDrOperatorAccess</returns>
    ''' <remarks>
    ''' Create Date: 2/26/2013
    ''' </remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDrOperatorAccess

        ' Stays Nothing when the filter matches no row; errors throw instead.
        GetDataRowLike = Nothing

        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)

            ' Build SQL Select Statement
            strSql = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
                      "FROM [OperatorAccess]"

            ' Build Where Clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' String values use LIKE, so "%" alone matches any non-null value in that column.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If strWhere.Count > 0 Then
                strSql &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If

            Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    Using dtTable As New clsDtOperatorAccess
                        ' Fill data table
                        daAdapter.Fill(CType(dtTable, DataTable))

                        ' If data is available then return the first row
                        If dtTable.Rows.Count > 0 Then
                            ' Only the first match is kept, and its choice is not ordered.
                            GetDataRowLike = CType(dtTable.Rows(0), clsDrOperatorAccess)
                        End If
                    End Using
                End Using
            End Using

        Catch eEx As Threading.ThreadAbortException
            Throw
        Catch eEx As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataRow: Error retrieving data from table ""OperatorAccess"": " & eEx.Message, eEx)
        End Try

    End Function

    ''' <summary>
    ''' Returns one row from the OperatorAccess table using the provided primary key. If no rows are identified by the specified primary key, then the oDataRow is nothing.
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection: Connection to the database</param>
    ''' <param name="shtfldOperatorCode">Short: primary key field</param>
    ''' <param name="lngfldAccessID">Long: primary key field</param>
    ''' <returns>clsDbOperatorAccess.clsDrOperatorAccess</returns>
    ''' <remarks>
    ''' Create Date: 2/26/2013
    '''  11/06/2013 Changed data type of fldOperatorCode to Short 
    ''' </remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal shtfldOperatorCode As Short, ByVal lngfldAccessID As Long) As clsDrOperatorAccess

        GetDataRow = Nothing

        Try

            Dim strSql As String

            ' Build SQL Select Statement
            strSql = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
                     "FROM [OperatorAccess] " & _
                     "WHERE [fldOperatorCode] = @fldOperatorCode AND [fldAccessID] = @fldAccessID"

            Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30

                ' As above, Short maps to smallint and Long to bigint.
                cmCommand.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
                cmCommand.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    Using dtTable As New clsDtOperatorAccess
                        ' Fill data table
                        daAdapter.Fill(CType(dtTable, DataTable))

                        ' If data is available then return the first row
                        If dtTable.Rows.Count > 0 Then

                            ' Return single row
                            GetDataRow = CType(dtTable.Rows(0), clsDrOperatorAccess)
                        End If
                    End Using
                End Using
            End Using

        Catch eEx As Threading.ThreadAbortException
            Throw
        Catch eEx As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataRow: Error retrieving data from table ""OperatorAccess"": " & eEx.Message, eEx)
        End Try

    End Function

#End Region

#End Region

#Region "DataTable Functions"

#Region "Public Functions"

    ''' <summary>
    ''' All rows are returned from the OperatorAccess table as a data table. If no rows exist, then an empty table is returned. 
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection: Connection to the database</param>
    ''' <returns>clsDbOperatorAccess.clsDtOperatorAccess</returns>
    ''' <remarks>
    ''' Create Date: 2/26/2013
    ''' </remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsDtOperatorAccess

        ' Returns a typed table that is empty when the table has no rows. A failure throws rather
        ' than returning Nothing.
        Try
            Dim strSql As String

            ' Build SQL Select Statement
            strSql = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
                      "FROM [OperatorAccess]"

            Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    ' Fill data set
                    GetDataTable = New clsDtOperatorAccess
                    daAdapter.Fill(CType(GetDataTable, DataTable))
                End Using
            End Using

        Catch eEx As Threading.ThreadAbortException
            Throw
        Catch eEx As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataTable: Error retrieving data from table ""OperatorAccess"": " & eEx.Message, eEx)
        End Try

    End Function

    ''' <summary>
    ''' All rows are returned from the OperatorAccess table sorted by an Order By clause as a data table. If no rows exist, then an empty table is returned.
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection: Connection to the database</param>
    ''' <returns>clsDbOperatorAccess.clsDtOperatorAccess</returns>
    ''' <remarks>
    ''' Create Date: 2/26/2013
    ''' </remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDtOperatorAccess

        Try
            Dim strSql As String

            ' Only column names, brackets, commas and sort directions are allowed in the order by clause
            If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' The same rule applies as in GetDataSetLikeSort. Nothing or empty passes here
                ' and leaves the rows unsorted.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' Build SQL Select Statement
            strSql = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
                      "FROM [OperatorAccess] " & _
                      "ORDER BY " & OrderByTerm(strOrderBy)

            Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    ' Fill data set
                    GetDataTableSort = New clsDtOperatorAccess
                    daAdapter.Fill(CType(GetDataTableSort, DataTable))
                End Using
            End Using

        Catch eEx As Threading.ThreadAbortException
            Throw
        Catch eEx As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataTable: Error retrieving data from table ""OperatorAccess"": " & eEx.Message, eEx)
        End Try

    End Function

    ''' <summary>
    ''' All rows from the OperatorAccess table matching the given parameters are returned as a data table. If no rows are found, then an empty table is returned.
    ''' The SqlParameter ParameterName must match a column name and must start with a @
    ''' All column values are compared as equal to the provided parameter value 
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection: Connection to the database</param>
    ''' <returns>clsDbOperatorAccess.clsDtOperatorAccess</returns>
    ''' <remarks>
    ''' Create Date: 2/26/2013
    ''' </remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDtOperatorAccess

        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)

            ' Build SQL Select Statement
            strSql = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
                      "FROM [OperatorAccess]"

            ' Build Where Clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Equality only; String values are not matched with LIKE in this overload.
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If strWhere.Count > 0 Then
                strSql &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If

            Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    ' Fill data set
                    GetDataTable = New clsDtOperatorAccess
                    daAdapter.Fill(CType(GetDataTable, DataTable))
                End Using
            End Using

        Catch eEx As Threading.ThreadAbortException
            Throw
        Catch eEx As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataTable: Error retrieving data from table ""OperatorAccess"": " & eEx.Message, eEx)
        End Try

    End Function

    ''' <summary>
    ''' All rows from the OperatorAccess table matching the given parameters and sorted by an Order By clause are returned as a data table. If no rows are found, then an empty table is returned.
    ''' The SqlParameter ParameterName must match a column name and must start with a @
    ''' All column values are compared as equal to the provided parameter value 
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection: Connection to the database</param>
    ''' <returns>clsDbOperatorAccess.clsDtOperatorAccess</returns>
    ''' <remarks>
    ''' Create Date: 2/26/2013
    ''' </remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDtOperatorAccess

        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)

            ' Only column names, brackets, commas and sort directions are allowed in the order by clause
            If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' The ORDER BY text is checked before the WHERE clause is built, so a rejected
                ' sort fails before any parameter name is examined.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' Build SQL Select Statement
            strSql = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
                      "FROM [OperatorAccess]"

            ' Build Where Clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If strWhere.Count > 0 Then
                strSql &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If

            ' Build Order By Clause
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    ' Fill data set
                    GetDataTableSort = New clsDtOperatorAccess
                    daAdapter.Fill(CType(GetDataTableSort, DataTable))
                End Using
            End Using

        Catch eEx As Threading.ThreadAbortException
            Throw
        Catch eEx As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataTable: Error retrieving data from table ""OperatorAccess"": " & eEx.Message, eEx)
        End Try

    End Function

    ''' <summary>
    ''' All rows from the OperatorAccess table matching the given parameters are returned as a data table. If no rows are found, then an empty table is returned.
    ''' The SqlParameter ParameterName must match a column name and must start with a @
    ''' All column values are compared as equal to the provided parameter value except 
    ''' string values which must use LIKE
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection: Connection to the database</param>
    ''' <returns>clsDbOperatorAccess.clsDtOperatorAccess</returns>
    ''' <remarks>
    ''' Create Date: 2/26/2013
    ''' </remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDtOperatorAccess

        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)

            ' Build SQL Select Statement
            strSql = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
                      "FROM [OperatorAccess]"

            ' Build Where Clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' String values switch the condition to LIKE, so the same parameter set can return
                ' more rows here than from GetDataTable.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If strWhere.Count > 0 Then
                strSql &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If

            Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30

                ' The parameters become attached to this command, so callers must supply new
                ' SqlParameter objects for each call.
                cmCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    ' Fill data set
                    GetDataTableLike = New clsDtOperatorAccess
                    daAdapter.Fill(CType(GetDataTableLike, DataTable))
                End Using
            End Using

        Catch eEx As Threading.ThreadAbortException
            Throw
        Catch eEx As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataTable: Error retrieving data from table ""OperatorAccess"": " & eEx.Message, eEx)
        End Try

    End Function

#End Region

#End Region

#End Region


End Class
