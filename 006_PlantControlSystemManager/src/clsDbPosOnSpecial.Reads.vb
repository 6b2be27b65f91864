' Reads rows of the PosOnSpecial table into typed row, table and DataSet objects. Every method
' builds a SELECT of the same seven columns. Some add a WHERE clause, either from an ID or from
' caller-supplied SqlParameters whose names give the column names. The Sort variants append an
' ORDER BY that CheckOrderBy has validated first. Each call opens its own connection from the
' shared connection string, fills a new result object and closes the connection, so no state
' carries from one call to the next. Any failure except a thread abort comes back as an
' ApplicationException that wraps the original error.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosOnSpecial

    ''' <summary>
    ''' Returns the first row whose ID equals intID, or Nothing when no row matches, so callers must
    ''' test for Nothing before reading fields.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal intID As Integer) As clsDrPosOnSpecial

        Dim drRow As clsDrPosOnSpecial = Nothing

        Try
            Dim strSql As String
            ' The same column list appears in every method and in CheckOrderBy's allowed names, so
            ' adding or renaming a column means changing all of them. Fill matches result columns
            ' to the typed table's columns by name.
            strSql = "SELECT " _
                    + "[ID], " _
                    + "[ProductCode], " _
                    + "[DateStart], " _
                    + "[DateEnd], " _
                    + "[PriceIncTax], " _
                    + "[Enabled], " _
                    + "[IsDeleted] " _
                + "FROM [PosOnSpecial] " _
                + "WHERE [ID] = @ID"

            ' A new connection is opened on every call and closed before the method returns, so
            ' nothing is held open between calls.
            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSql, sqlConn)
                    ' After thirty seconds a slow query raises a SqlException, which the catch
                    ' below wraps like any other failure.
                    sqlCmd.CommandTimeout = 30
                    ' intID goes to the server as a parameter value and never becomes part of the
                    ' SQL text.
                    sqlCmd.Parameters.AddWithValue("@ID", intID)
                    Using sqlAdapter As New SqlDataAdapter(sqlCmd)
                        Using dtPosOnSpecial As New clsDtPosOnSpecial
                            sqlAdapter.Fill(dtPosOnSpecial)
                            ' Only the first row is kept. If more than one row had this ID, the
                            ' others are dropped.
                            If dtPosOnSpecial.Rows.Count > 0 Then drRow = DirectCast(dtPosOnSpecial.Rows(0), clsDrPosOnSpecial)
                        End Using
                    End Using
                End Using
                ' Close runs on the normal path. When an exception escapes, the Using block still
                ' disposes the connection, which also closes it.
                sqlConn.Close()
            End Using

        Catch ex1 As System.Threading.ThreadAbortException
            ' A thread abort is passed on unchanged so that it is not turned into an
            ' ApplicationException by the general catch below.
            Throw
        Catch ex As Exception
            ' Connection, timeout and SQL errors become an ApplicationException that keeps the
            ' original as InnerException. Its message reads "clsDbPosOnSpecial.GetDataRow: Error
            ' retrieving data from table "PosOnSpecial": " followed by the original message.
            Throw New ApplicationException(String.Concat("clsDbPosOnSpecial.GetDataRow: Error retrieving data from table ""PosOnSpecial"": ", ex.Message), ex)
        End Try

        ' Reached only when no exception was thrown. drRow is still Nothing if the query returned
        ' no rows.
        Return drRow
    End Function

    ''' <summary>
    ''' Returns every row in the table with no filter, so rows with Enabled off or IsDeleted set are
    ''' included.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtPosOnSpecial
        Dim dtPosOnSpecial As clsDtPosOnSpecial
        Try
            Dim strSql As String
            strSql = "SELECT " _
                    + "[ID], " _
                    + "[ProductCode], " _
                    + "[DateStart], " _
                    + "[DateEnd], " _
                    + "[PriceIncTax], " _
                    + "[Enabled], " _
                    + "[IsDeleted] " _
                + "FROM [PosOnSpecial]"


            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSql, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    Using sqlAdapter As New SqlDataAdapter(sqlCmd)
                        ' A new table is created for each call, so rows from earlier calls are
                        ' never merged in.
                        dtPosOnSpecial = New clsDtPosOnSpecial
                        sqlAdapter.Fill(dtPosOnSpecial)
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Same wrapping as in GetDataRow, with this method's name as the message prefix.
            Throw New ApplicationException(String.Concat("clsDbPosOnSpecial.GetDataTable: Error retrieving data from table ""PosOnSpecial"": ", ex.Message), ex)
        End Try

        Return dtPosOnSpecial
    End Function

    ''' <summary>
    ''' Returns all rows sorted by strOrderBy. For example, "DateStart DESC, ProductCode" produces
    ''' "ORDER BY DateStart DESC, ProductCode".
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtPosOnSpecial
        Dim dtPosOnSpecial As clsDtPosOnSpecial
        Try
            Dim strSql As String
            ' CheckOrderBy runs inside the Try. A rejected sort string therefore reaches the
            ' caller wrapped, as in "clsDbPosOnSpecial.GetDataTable: Error retrieving data from
            ' table "PosOnSpecial": Invalid sort order: Price".
            strSql = "SELECT " _
                    + "[ID], " _
                    + "[ProductCode], " _
                    + "[DateStart], " _
                    + "[DateEnd], " _
                    + "[PriceIncTax], " _
                    + "[Enabled], " _
                    + "[IsDeleted] " _
                + "FROM [PosOnSpecial] " _
                + "ORDER BY " & CheckOrderBy(strOrderBy)


            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSql, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    Using sqlAdapter As New SqlDataAdapter(sqlCmd)
                        dtPosOnSpecial = New clsDtPosOnSpecial
                        sqlAdapter.Fill(dtPosOnSpecial)
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message prefix reads GetDataTable here, as it does in every table-returning
            ' variant except GetDataRow, so the prefix alone does not tell these methods apart.
            Throw New ApplicationException(String.Concat("clsDbPosOnSpecial.GetDataTable: Error retrieving data from table ""PosOnSpecial"": ", ex.Message), ex)
        End Try

        Return dtPosOnSpecial
    End Function

    ''' <summary>
    ''' Filters by equality on each parameter. The parameter name without its '@' becomes the column
    ''' name, so each parameter must be named after one of the seven columns for SQL Server to
    ''' accept the query.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtPosOnSpecial
        Dim dtPosOnSpecial As clsDtPosOnSpecial
        Try
            Dim strSql As String
            Dim pParam As SqlParameter
            Dim liParams As New List(Of String)
            strSql = "SELECT " _
                    + "[ID], " _
                    + "[ProductCode], " _
                    + "[DateStart], " _
                    + "[DateEnd], " _
                    + "[PriceIncTax], " _
                    + "[Enabled], " _
                    + "[IsDeleted] " _
                + "FROM [PosOnSpecial]"
            ' For example, parameters @ProductCode and @Enabled produce " WHERE [ProductCode] =
            ' @ProductCode AND [Enabled] = @Enabled".
            For Each pParam In aspParams
                ' This check runs before any connection is opened. Its ApplicationException is
                ' itself caught and wrapped by the general catch below.
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                End If
                ' Trim removes every '@' at either end of the name, so "@ID" becomes "[ID]". A
                ' parameter whose Value is DBNull still gets "=", which matches no NULL column
                ' values under SQL Server's default ANSI_NULLS setting.
                liParams.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
            Next
            ' With no parameters, the WHERE clause is left out and the whole table is returned.
            If liParams.Count > 0 Then strSql = strSql & " WHERE " & Join(liParams.ToArray, " AND ")

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSql, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached to the command. Their
                    ' names must match the placeholders built above for the query to bind.
                    sqlCmd.Parameters.AddRange(aspParams)
                    Using sqlAdapter As New SqlDataAdapter(sqlCmd)
                        dtPosOnSpecial = New clsDtPosOnSpecial
                        sqlAdapter.Fill(dtPosOnSpecial)
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(String.Concat("clsDbPosOnSpecial.GetDataTable: Error retrieving data from table ""PosOnSpecial"": ", ex.Message), ex)
        End Try

        Return dtPosOnSpecial
    End Function

    ''' <summary>
    ''' Builds the same equality filter as the unsorted version, then appends the ORDER BY after the
    ''' WHERE clause, the order SQL requires.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosOnSpecial
        Dim dtPosOnSpecial As clsDtPosOnSpecial
        Try
            Dim strSql As String
            Dim pParam As SqlParameter
            Dim liParams As New List(Of String)
            strSql = "SELECT " _
                    + "[ID], " _
                    + "[ProductCode], " _
                    + "[DateStart], " _
                    + "[DateEnd], " _
                    + "[PriceIncTax], " _
                    + "[Enabled], " _
                    + "[IsDeleted] " _
                + "FROM [PosOnSpecial]"
            For Each pParam In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                End If
                liParams.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
            Next
            If liParams.Count > 0 Then strSql = strSql & " WHERE " & Join(liParams.ToArray, " AND ")
            ' This must come after the WHERE clause. An empty strOrderBy yields "ORDER BY (SELECT
            ' NULL)", so the rows come back in no defined order.
            strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSql, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    sqlCmd.Parameters.AddRange(aspParams)
                    Using sqlAdapter As New SqlDataAdapter(sqlCmd)
                        dtPosOnSpecial = New clsDtPosOnSpecial
                        sqlAdapter.Fill(dtPosOnSpecial)
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(String.Concat("clsDbPosOnSpecial.GetDataTable: Error retrieving data from table ""PosOnSpecial"": ", ex.Message), ex)
        End Try

        Return dtPosOnSpecial
    End Function

    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtPosOnSpecial
        Dim dtPosOnSpecial As clsDtPosOnSpecial
        Try
            Dim strSql As String
            Dim pParam As SqlParameter
            Dim liParams As New List(Of String)
            strSql = "SELECT " _
                    + "[ID], " _
                    + "[ProductCode], " _
                    + "[DateStart], " _
                    + "[DateEnd], " _
                    + "[PriceIncTax], " _
                    + "[Enabled], " _
                    + "[IsDeleted] " _
                + "FROM [PosOnSpecial]"
            For Each pParam In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value. Integer, Boolean, Date and
                ' DBNull values use "=". A string containing %, _ or [ is read as a pattern, and a
                ' string without them acts much like equality.
                If TypeOf pParam.Value Is String Then
                    liParams.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
                Else
                    liParams.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
                End If
            Next
            If liParams.Count > 0 Then strSql = strSql & " WHERE " & Join(liParams.ToArray, " AND ")

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSql, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    sqlCmd.Parameters.AddRange(aspParams)
                    Using sqlAdapter As New SqlDataAdapter(sqlCmd)
                        dtPosOnSpecial = New clsDtPosOnSpecial
                        sqlAdapter.Fill(dtPosOnSpecial)
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(String.Concat("clsDbPosOnSpecial.GetDataTable: Error retrieving data from table ""PosOnSpecial"": ", ex.Message), ex)
        End Try

        Return dtPosOnSpecial
    End Function

    ''' <summary>
    ''' Applies the LIKE filter described above and then appends the validated ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosOnSpecial
        Dim dtPosOnSpecial As clsDtPosOnSpecial
        Try
            Dim strSql As String
            Dim pParam As SqlParameter
            Dim liParams As New List(Of String)
            strSql = "SELECT " _
                    + "[ID], " _
                    + "[ProductCode], " _
                    + "[DateStart], " _
                    + "[DateEnd], " _
                    + "[PriceIncTax], " _
                    + "[Enabled], " _
                    + "[IsDeleted] " _
                + "FROM [PosOnSpecial]"
            For Each pParam In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                End If
                If TypeOf pParam.Value Is String Then
                    liParams.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
                Else
                    liParams.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
                End If
            Next
            If liParams.Count > 0 Then strSql = strSql & " WHERE " & Join(liParams.ToArray, " AND ")
            ' Placed after the WHERE clause. An empty strOrderBy gives "(SELECT NULL)" and rows in
            ' no defined order.
            strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSql, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    sqlCmd.Parameters.AddRange(aspParams)
                    Using sqlAdapter As New SqlDataAdapter(sqlCmd)
                        dtPosOnSpecial = New clsDtPosOnSpecial
                        sqlAdapter.Fill(dtPosOnSpecial)
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(String.Concat("clsDbPosOnSpecial.GetDataTable: Error retrieving data from table ""PosOnSpecial"": ", ex.Message), ex)
        End Try

        Return dtPosOnSpecial
    End Function

    ''' <summary>
    ''' Returns a table rather than a single row: empty when no row has this ID, otherwise every row
    ''' that has it.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal intID As Integer) As clsDtPosOnSpecial

        Dim dtPosOnSpecial As clsDtPosOnSpecial
        Try
            Dim strSql As String
            strSql = "SELECT " _
                    + "[ID], " _
                    + "[ProductCode], " _
                    + "[DateStart], " _
                    + "[DateEnd], " _
                    + "[PriceIncTax], " _
                    + "[Enabled], " _
                    + "[IsDeleted] " _
                + "FROM [PosOnSpecial] " _
                + "WHERE [ID] = @ID"


            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSql, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    ' Bound as a parameter, exactly as in GetDataRow.
                    sqlCmd.Parameters.AddWithValue("@ID", intID)
                    Using sqlAdapter As New SqlDataAdapter(sqlCmd)
                        dtPosOnSpecial = New clsDtPosOnSpecial
                        sqlAdapter.Fill(dtPosOnSpecial)
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(String.Concat("clsDbPosOnSpecial.GetDataTable: Error retrieving data from table ""PosOnSpecial"": ", ex.Message), ex)
        End Try

        Return dtPosOnSpecial
    End Function

    ''' <summary>
    ''' Filters by ID, then sorts by strOrderBy. The sort only affects the result when more than one
    ''' row shares the ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intID As Integer) As clsDtPosOnSpecial

        Dim dtPosOnSpecial As clsDtPosOnSpecial
        Try
            Dim strSql As String
            strSql = "SELECT " _
                    + "[ID], " _
                    + "[ProductCode], " _
                    + "[DateStart], " _
                    + "[DateEnd], " _
                    + "[PriceIncTax], " _
                    + "[Enabled], " _
                    + "[IsDeleted] " _
                + "FROM [PosOnSpecial] " _
                + "WHERE [ID] = @ID " _
                + "ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSql, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    sqlCmd.Parameters.AddWithValue("@ID", intID)
                    Using sqlAdapter As New SqlDataAdapter(sqlCmd)
                        dtPosOnSpecial = New clsDtPosOnSpecial
                        sqlAdapter.Fill(dtPosOnSpecial)
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(String.Concat("clsDbPosOnSpecial.GetDataTable: Error retrieving data from table ""PosOnSpecial"": ", ex.Message), ex)
        End Try

        Return dtPosOnSpecial
    End Function

    ''' <summary>
    ''' Loads every row into a typed DataSet under the table name "PosOnSpecial", for callers that
    ''' need a DataSet instead of a table.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsPosOnSpecial
        Dim dsPosOnSpecial As clsDsPosOnSpecial
        Try
            Dim strSql As String
            strSql = "SELECT " _
                    + "[ID], " _
                    + "[ProductCode], " _
                    + "[DateStart], " _
                    + "[DateEnd], " _
                    + "[PriceIncTax], " _
                    + "[Enabled], " _
                    + "[IsDeleted] " _
                + "FROM [PosOnSpecial]"

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSql, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    Using sqlAdapter As New SqlDataAdapter(sqlCmd)
                        dsPosOnSpecial = New clsDsPosOnSpecial
                        ' The name given to Fill selects which table in the set receives the rows.
                        ' If the typed set already defines a table by that name, that table is
                        ' filled; otherwise Fill adds a new one.
                        sqlAdapter.Fill(dsPosOnSpecial, "PosOnSpecial")
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Every DataSet variant uses GetDataSet as its message prefix.
            Throw New ApplicationException(String.Concat("clsDbPosOnSpecial.GetDataSet: Error retrieving data from table ""PosOnSpecial"": ", ex.Message), ex)
        End Try

        Return dsPosOnSpecial
    End Function

    ''' <summary>
    ''' Unfiltered and sorted, with strOrderBy validated by CheckOrderBy inside the Try, as in
    ''' GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsPosOnSpecial
        Dim dsPosOnSpecial As clsDsPosOnSpecial
        Try
            Dim strSql As String
            strSql = "SELECT " _
                    + "[ID], " _
                    + "[ProductCode], " _
                    + "[DateStart], " _
                    + "[DateEnd], " _
                    + "[PriceIncTax], " _
                    + "[Enabled], " _
                    + "[IsDeleted] " _
                + "FROM [PosOnSpecial] " _
                + "ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSql, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    Using sqlAdapter As New SqlDataAdapter(sqlCmd)
                        dsPosOnSpecial = New clsDsPosOnSpecial
                        sqlAdapter.Fill(dsPosOnSpecial, "PosOnSpecial")
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(String.Concat("clsDbPosOnSpecial.GetDataSet: Error retrieving data from table ""PosOnSpecial"": ", ex.Message), ex)
        End Try

        Return dsPosOnSpecial
    End Function

    ''' <summary>
    ''' The DataSet counterpart of the equality-filtered GetDataTable, with the same rules for
    ''' parameter names.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsPosOnSpecial
        Dim dsPosOnSpecial As clsDsPosOnSpecial
        Try
            Dim strSql As String
            Dim pParam As SqlParameter
            Dim liParams As New List(Of String)
            strSql = "SELECT " _
                    + "[ID], " _
                    + "[ProductCode], " _
                    + "[DateStart], " _
                    + "[DateEnd], " _
                    + "[PriceIncTax], " _
                    + "[Enabled], " _
                    + "[IsDeleted] " _
                + "FROM [PosOnSpecial]"
            For Each pParam In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                End If
                liParams.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
            Next
            ' No parameters means no WHERE clause, and every row is loaded.
            If liParams.Count > 0 Then strSql = strSql & " WHERE " & Join(liParams.ToArray, " AND ")

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSql, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    sqlCmd.Parameters.AddRange(aspParams)
                    Using sqlAdapter As New SqlDataAdapter(sqlCmd)
                        dsPosOnSpecial = New clsDsPosOnSpecial
                        sqlAdapter.Fill(dsPosOnSpecial, "PosOnSpecial")
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(String.Concat("clsDbPosOnSpecial.GetDataSet: Error retrieving data from table ""PosOnSpecial"": ", ex.Message), ex)
        End Try

        Return dsPosOnSpecial
    End Function

    ''' <summary>
    ''' Applies the equality filter and the validated sort, then fills the "PosOnSpecial" table of a
    ''' new DataSet.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosOnSpecial
        Dim dsPosOnSpecial As clsDsPosOnSpecial
        Try
            Dim strSql As String
            Dim pParam As SqlParameter
            Dim liParams As New List(Of String)
            strSql = "SELECT " _
                    + "[ID], " _
                    + "[ProductCode], " _
                    + "[DateStart], " _
                    + "[DateEnd], " _
                    + "[PriceIncTax], " _
                    + "[Enabled], " _
                    + "[IsDeleted] " _
                + "FROM [PosOnSpecial]"
            For Each pParam In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                End If
                liParams.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
            Next
            ' The WHERE clause is built before the ORDER BY, so the two clauses are appended in
            ' the order SQL requires.
            If liParams.Count > 0 Then strSql = strSql & " WHERE " & Join(liParams.ToArray, " AND ")
            strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSql, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    sqlCmd.Parameters.AddRange(aspParams)
                    Using sqlAdapter As New SqlDataAdapter(sqlCmd)
                        dsPosOnSpecial = New clsDsPosOnSpecial
                        sqlAdapter.Fill(dsPosOnSpecial, "PosOnSpecial")
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(String.Concat("clsDbPosOnSpecial.GetDataSet: Error retrieving data from table ""PosOnSpecial"": ", ex.Message), ex)
        End Try

        Return dsPosOnSpecial
    End Function

    ''' <summary>
    ''' The DataSet counterpart of GetDataTableLike: string values use LIKE and all other values use
    ''' "=".
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsPosOnSpecial
        Dim dsPosOnSpecial As clsDsPosOnSpecial
        Try
            Dim strSql As String
            Dim pParam As SqlParameter
            Dim liParams As New List(Of String)
            strSql = "SELECT " _
                    + "[ID], " _
                    + "[ProductCode], " _
                    + "[DateStart], " _
                    + "[DateEnd], " _
                    + "[PriceIncTax], " _
                    + "[Enabled], " _
                    + "[IsDeleted] " _
                + "FROM [PosOnSpecial]"
            For Each pParam In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                End If
                ' For example, @ProductCode with the value "X_1" matches X01 and XA1, because _
                ' stands for any single character.
                If TypeOf pParam.Value Is String Then
                    liParams.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
                Else
                    liParams.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
                End If
            Next
            If liParams.Count > 0 Then strSql = strSql & " WHERE " & Join(liParams.ToArray, " AND ")

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSql, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    sqlCmd.Parameters.AddRange(aspParams)
                    Using sqlAdapter As New SqlDataAdapter(sqlCmd)
                        dsPosOnSpecial = New clsDsPosOnSpecial
                        sqlAdapter.Fill(dsPosOnSpecial, "PosOnSpecial")
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(String.Concat("clsDbPosOnSpecial.GetDataSet: Error retrieving data from table ""PosOnSpecial"": ", ex.Message), ex)
        End Try

        Return dsPosOnSpecial
    End Function

    ''' <summary>
    ''' Applies the LIKE filter and the validated sort, then fills the "PosOnSpecial" table of a new
    ''' DataSet.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosOnSpecial
        Dim dsPosOnSpecial As clsDsPosOnSpecial
        Try
            Dim strSql As String
            Dim pParam As SqlParameter
            Dim liParams As New List(Of String)
            strSql = "SELECT " _
                    + "[ID], " _
                    + "[ProductCode], " _
                    + "[DateStart], " _
                    + "[DateEnd], " _
                    + "[PriceIncTax], " _
                    + "[Enabled], " _
                    + "[IsDeleted] " _
                + "FROM [PosOnSpecial]"
            For Each pParam In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                End If
                If TypeOf pParam.Value Is String Then
                    liParams.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
                Else
                    liParams.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
                End If
            Next
            If liParams.Count > 0 Then strSql = strSql & " WHERE " & Join(liParams.ToArray, " AND ")
            ' Appended after the WHERE clause. Validation failures surface wrapped under the
            ' GetDataSet prefix.
            strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSql, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    sqlCmd.Parameters.AddRange(aspParams)
                    Using sqlAdapter As New SqlDataAdapter(sqlCmd)
                        dsPosOnSpecial = New clsDsPosOnSpecial
                        sqlAdapter.Fill(dsPosOnSpecial, "PosOnSpecial")
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(String.Concat("clsDbPosOnSpecial.GetDataSet: Error retrieving data from table ""PosOnSpecial"": ", ex.Message), ex)
        End Try

        Return dsPosOnSpecial
    End Function

    ' Accepts only a list of this table's columns, each optionally followed by ASC or DESC.
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Null or empty input skips the checks and leaves the rows unsorted.
        If String.IsNullOrEmpty(strOrderBy) Then Return "(SELECT NULL)"
        ' These are the same seven columns that the SELECT statements read. The match ignores
        ' case, so "productcode" passes and is sent to the server as written.
        Dim astrColumns() As String = {"ID", "ProductCode", "DateStart", "DateEnd", "PriceIncTax", "Enabled", "IsDeleted"}
        ' Each comma-separated term is checked on its own. A trailing comma, as in "ID,", leaves
        ' an empty term with no words, and that term fails.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Splits on spaces, tabs and line breaks with empty entries removed, so "DateEnd
            ' desc" becomes {"DateEnd", "desc"}.
            Dim astrWords() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' A term must have one or two words. "ID DESC NULLS" has three and fails, so
            ' functions, COLLATE clauses and extra keywords cannot pass.
            Dim blnValid As Boolean = astrWords.Length >= 1 AndAlso astrWords.Length <= 2
            If blnValid Then
                Dim strColumn As String = astrWords(0)
                ' Brackets are stripped only for the lookup. "[DateStart]" is checked as
                ' DateStart, while "[]" is left as it is and fails.
                If strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") AndAlso strColumn.Length > 2 Then
                    strColumn = strColumn.Substring(1, strColumn.Length - 2)
                End If
                blnValid = astrColumns.Any(Function(strName) String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase))
            End If
            ' When a second word is present, only ASC or DESC in any case is allowed. "ID DOWN"
            ' fails.
            If blnValid AndAlso astrWords.Length = 2 Then
                blnValid = String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) _
                    OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)
            End If
            If Not blnValid Then
                ' The message quotes the whole input, not just the term that failed, and the
                ' calling method's catch wraps it.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next
        ' Returns the original text unchanged, including brackets, case and spacing, and the
        ' caller appends it directly after ORDER BY.
        Return strOrderBy
    End Function

End Class
