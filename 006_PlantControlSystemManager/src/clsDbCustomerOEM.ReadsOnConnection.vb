' Reads rows of the CustomerOEM table through a caller-supplied SqlConnection and returns them as
' a single typed row, a typed table or a typed DataSet. Each public method builds a SELECT of the
' same three columns. It may add a WHERE clause built from caller parameters and an ORDER BY built
' from a sort string, then lets a SqlDataAdapter fill a fresh result container. Caller column
' names are never pasted into the SQL directly: GetColumnName maps them onto a fixed list of three
' columns, and GetOrderBy checks every sort term through it. Failures other than a thread abort
' are rethrown as ApplicationException, with the original as inner exception.
Partial Friend NotInheritable Class clsDbCustomerOEM
#Region " Methods "

    ''' <summary>
    ''' Returns the first matching row, or Nothing when the query yields none. String-valued
    ''' parameters are matched with LIKE, so a value such as "Press%" matches any description
    ''' starting with that text; other values are matched with equality. There is no ORDER BY here,
    ''' so when several rows match, the server decides which one comes first.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrCustomerOEM
        Dim drCustomerOEM As clsDrCustomerOEM = Nothing

        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            ' Collects one predicate per parameter; they are joined with AND, so a row must meet
            ' every condition to be returned.
            Dim lstWhere As New List(Of String)()

            strSql = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"

            For Each spParam In aspParams
                ' The parameter name serves both as the SQL placeholder and, without its '@', as
                ' the column name, so a name like "@fldCustomerOEMActive" is required. A bare "@"
                ' leaves an empty column name, which GetColumnName rejects.
                If Not (spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The column text placed in the SQL comes from GetColumnName's fixed list, not
                ' from the caller's string, so any name outside the three columns throws before a
                ' command is built.
                Dim strColumn As String = GetColumnName(spParam.ParameterName.Substring(1))
                ' The test looks at the runtime type of Value: a String gets LIKE, while a Long, a
                ' Boolean or any other type gets '='. For example, @fldCustomerOEMDescription =
                ' "Ac%" plus @fldCustomerOEMActive = True give "[fldCustomerOEMDescription] LIKE
                ' @fldCustomerOEMDescription AND [fldCustomerOEMActive] = @fldCustomerOEMActive".
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & strColumn & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & strColumn & "] = " & spParam.ParameterName)
                End If
            Next

            ' With an empty parameter array no WHERE is appended, and the query returns the whole
            ' table.
            If lstWhere.Count > 0 Then strSql += " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using sqlComm As New SqlClient.SqlCommand(strSql, scConnection)
                ' The timeout is in seconds and covers the single SELECT this command runs.
                sqlComm.CommandTimeout = 30

                ' The same parameter objects named in the WHERE text are attached to the command,
                ' so each placeholder gets its value. ADO.NET rejects a parameter object that
                ' already belongs to another command's collection, so callers need new parameter
                ' objects for each call.
                sqlComm.Parameters.AddRange(aspParams)

                Using sqlDa As New SqlClient.SqlDataAdapter(sqlComm)
                    Using dtCustomerOEM As New clsDtCustomerOEM
                        ' Fill opens the connection if it is closed and closes it again
                        ' afterwards. An already open connection is left open, so the caller keeps
                        ' control of its lifetime.
                        sqlDa.Fill(dtCustomerOEM)

                        If dtCustomerOEM.Rows.Count > 0 Then
                            ' The typed table creates rows of its own row class, which is why the
                            ' cast from DataRow to clsDrCustomerOEM holds.
                            drCustomerOEM = CType(dtCustomerOEM.Rows(0), clsDrCustomerOEM)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so it is not wrapped in the
            ' ApplicationException below.
            Throw
        Catch ex As Exception
            ' Every other failure, including the ApplicationException thrown for a bad parameter
            ' name or column, is wrapped with the table name and the original message, and the
            ' original is kept as InnerException.
            Throw New ApplicationException("clsDbCustomerOEM.GetDataRow: Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

        Return drCustomerOEM
    End Function

    ''' <summary>
    ''' Looks up one row by its fldCustomerOEMID value and returns it, or Nothing when no row has
    ''' that value.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldCustomerOEMID As Long) As clsDrCustomerOEM
        Dim drCustomerOEM As clsDrCustomerOEM = Nothing

        Try
            Dim strSql As String

            strSql = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]" & _
                        " WHERE [fldCustomerOEMID] = @fldCustomerOEMID"

            Using sqlComm As New SqlClient.SqlCommand(strSql, scConnection)
                sqlComm.CommandTimeout = 30

                ' AddWithValue infers the SQL type from the Long argument, so the parameter is
                ' sent as a 64-bit integer.
                sqlComm.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)

                Using sqlDa As New SqlClient.SqlDataAdapter(sqlComm)
                    Using dtCustomerOEM As New clsDtCustomerOEM
                        sqlDa.Fill(dtCustomerOEM)

                        ' Rows.Count is zero when the ID is not present, which leaves
                        ' drCustomerOEM as Nothing for the caller to test.
                        If dtCustomerOEM.Rows.Count > 0 Then
                            drCustomerOEM = CType(dtCustomerOEM.Rows(0), clsDrCustomerOEM)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataRow: Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

        Return drCustomerOEM
    End Function

    ''' <summary>
    ''' Returns every row of the table, unfiltered and in whatever order the server produces. An
    ''' empty table yields an empty typed table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsDtCustomerOEM
        Dim dtCustomerOEM As clsDtCustomerOEM

        Try
            Dim strSql As String

            strSql = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"

            Using sqlComm As New SqlClient.SqlCommand(strSql, scConnection)
                sqlComm.CommandTimeout = 30

                Using sqlDa As New SqlClient.SqlDataAdapter(sqlComm)
                    ' dtCustomerOEM is assigned only inside the Try. On any failure the method
                    ' throws instead of reaching Return, so callers never receive an unassigned
                    ' table.
                    dtCustomerOEM = New clsDtCustomerOEM
                    sqlDa.Fill(dtCustomerOEM)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataTable: Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

        Return dtCustomerOEM
    End Function

    ''' <summary>
    ''' Like the unfiltered GetDataTable, but sorted. strOrderBy is a comma-separated list of column
    ''' names, each optionally followed by ASC or DESC, and GetOrderBy rebuilds it before it goes
    ''' into the SQL.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDtCustomerOEM
        Dim dtCustomerOEM As clsDtCustomerOEM

        Try
            Dim strSql As String

            ' An invalid sort string makes GetOrderBy throw here, before any command is created,
            ' and the Catch below then wraps that error.
            strSql = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]" & _
                    " ORDER BY " & GetOrderBy(strOrderBy)

            Using sqlComm As New SqlClient.SqlCommand(strSql, scConnection)
                sqlComm.CommandTimeout = 30

                Using sqlDa As New SqlClient.SqlDataAdapter(sqlComm)
                    dtCustomerOEM = New clsDtCustomerOEM
                    sqlDa.Fill(dtCustomerOEM)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataTable: Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

        Return dtCustomerOEM
    End Function


    ''' <summary>
    ''' Filters by equality for every parameter, strings included. When the only argument after the
    ''' connection is a Long value, overload resolution picks the Long overload further down instead
    ''' of this one.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtCustomerOEM
        Dim dtCustomerOEM As clsDtCustomerOEM

        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)()

            strSql = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"

            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Dim strColumn As String = GetColumnName(spParam.ParameterName.Substring(1))
                ' Every predicate here is '=', so SQL wildcard characters inside a string value
                ' are compared as literal text: "Ac%" matches only a description that is exactly
                ' "Ac%".
                lstWhere.Add("[" & strColumn & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then strSql += " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using sqlComm As New SqlClient.SqlCommand(strSql, scConnection)
                sqlComm.CommandTimeout = 30

                sqlComm.Parameters.AddRange(aspParams)

                Using sqlDa As New SqlClient.SqlDataAdapter(sqlComm)
                    dtCustomerOEM = New clsDtCustomerOEM
                    sqlDa.Fill(dtCustomerOEM)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataTable: Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

        Return dtCustomerOEM
    End Function

    ''' <summary>
    ''' Combines the equality filter of the parameter GetDataTable with the checked sort of
    ''' GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtCustomerOEM
        Dim dtCustomerOEM As clsDtCustomerOEM

        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)()

            strSql = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"

            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Dim strColumn As String = GetColumnName(spParam.ParameterName.Substring(1))
                lstWhere.Add("[" & strColumn & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then strSql += " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' ORDER BY is appended after WHERE because SQL requires that order. With no
            ' parameters, the result is the whole table, sorted.
            strSql += " ORDER BY " & GetOrderBy(strOrderBy)

            Using sqlComm As New SqlClient.SqlCommand(strSql, scConnection)
                sqlComm.CommandTimeout = 30

                sqlComm.Parameters.AddRange(aspParams)

                Using sqlDa As New SqlClient.SqlDataAdapter(sqlComm)
                    dtCustomerOEM = New clsDtCustomerOEM
                    sqlDa.Fill(dtCustomerOEM)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataTable: Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

        Return dtCustomerOEM
    End Function

    ''' <summary>
    ''' Returns all matching rows, using the same rule as GetDataRowLike: LIKE for strings, equals
    ''' for everything else.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtCustomerOEM
        Dim dtCustomerOEM As clsDtCustomerOEM

        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)()

            strSql = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"

            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Dim strColumn As String = GetColumnName(spParam.ParameterName.Substring(1))
                ' Only a String Value is matched with LIKE; a numeric or Boolean Value falls
                ' through to '=', so LIKE is applied only to text values.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & strColumn & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & strColumn & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then strSql += " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using sqlComm As New SqlClient.SqlCommand(strSql, scConnection)
                sqlComm.CommandTimeout = 30

                sqlComm.Parameters.AddRange(aspParams)

                Using sqlDa As New SqlClient.SqlDataAdapter(sqlComm)
                    dtCustomerOEM = New clsDtCustomerOEM
                    sqlDa.Fill(dtCustomerOEM)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataTable: Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

        Return dtCustomerOEM
    End Function

    ''' <summary>
    ''' Like GetDataTableLike, with the rows sorted by the checked strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtCustomerOEM
        Dim dtCustomerOEM As clsDtCustomerOEM

        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)()

            strSql = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"

            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Dim strColumn As String = GetColumnName(spParam.ParameterName.Substring(1))
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & strColumn & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & strColumn & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then strSql += " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' The sort is appended last, after any LIKE or '=' predicates, so the filter applies
            ' first and the ordering covers only the rows that pass it.
            strSql += " ORDER BY " & GetOrderBy(strOrderBy)

            Using sqlComm As New SqlClient.SqlCommand(strSql, scConnection)
                sqlComm.CommandTimeout = 30

                sqlComm.Parameters.AddRange(aspParams)

                Using sqlDa As New SqlClient.SqlDataAdapter(sqlComm)
                    dtCustomerOEM = New clsDtCustomerOEM
                    sqlDa.Fill(dtCustomerOEM)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataTable: Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

        Return dtCustomerOEM
    End Function

    ''' <summary>
    ''' Returns a table of the rows whose fldCustomerOEMID equals the given value. Unlike
    ''' GetDataRow, it returns an empty table rather than Nothing when nothing matches.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldCustomerOEMID As Long) As clsDtCustomerOEM
        Dim dtCustomerOEM As clsDtCustomerOEM

        Try
            Dim strSql As String

            strSql = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]" & _
                        " WHERE [fldCustomerOEMID] = @fldCustomerOEMID"

            Using sqlComm As New SqlClient.SqlCommand(strSql, scConnection)
                sqlComm.CommandTimeout = 30

                sqlComm.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)

                Using sqlDa As New SqlClient.SqlDataAdapter(sqlComm)
                    dtCustomerOEM = New clsDtCustomerOEM
                    sqlDa.Fill(dtCustomerOEM)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataTable: Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

        Return dtCustomerOEM
    End Function

    ''' <summary>
    ''' Filters by fldCustomerOEMID and sorts the result; the sort only matters when more than one
    ''' row carries that value.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldCustomerOEMID As Long) As clsDtCustomerOEM
        Dim dtCustomerOEM As clsDtCustomerOEM

        Try
            Dim strSql As String

            ' The WHERE text is fixed around one placeholder; only the sort portion varies, and it
            ' comes from GetOrderBy.
            strSql = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]" & _
                        " WHERE [fldCustomerOEMID] = @fldCustomerOEMID" & _
                        " ORDER BY " & GetOrderBy(strOrderBy)

            Using sqlComm As New SqlClient.SqlCommand(strSql, scConnection)
                sqlComm.CommandTimeout = 30

                sqlComm.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)

                Using sqlDa As New SqlClient.SqlDataAdapter(sqlComm)
                    dtCustomerOEM = New clsDtCustomerOEM
                    sqlDa.Fill(dtCustomerOEM)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataTable: Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

        Return dtCustomerOEM
    End Function


    ''' <summary>
    ''' Returns a typed DataSet filled with every row of the table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsCustomerOEM
        Dim dsCustomerOEM As clsDsCustomerOEM

        Try
            Dim strSql As String

            strSql = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"

            Using sqlComm As New SqlClient.SqlCommand(strSql, scConnection)
                sqlComm.CommandTimeout = 30

                Using sqlDa As New SqlClient.SqlDataAdapter(sqlComm)
                    dsCustomerOEM = New clsDsCustomerOEM()
                    ' The source table name maps the result into the DataSet table called
                    ' "CustomerOEM", so the rows land there instead of in a default table named
                    ' "Table".
                    sqlDa.Fill(dsCustomerOEM, "CustomerOEM")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataSet: Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

        Return dsCustomerOEM
    End Function

    ''' <summary>
    ''' DataSet counterpart of the unfiltered GetDataTableSort; the sort string is checked by
    ''' GetOrderBy before the query runs.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDsCustomerOEM
        Dim dsCustomerOEM As clsDsCustomerOEM

        Try
            Dim strSql As String

            strSql = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]" & _
                    " ORDER BY " & GetOrderBy(strOrderBy)


            Using sqlComm As New SqlClient.SqlCommand(strSql, scConnection)
                sqlComm.CommandTimeout = 30

                Using sqlDa As New SqlClient.SqlDataAdapter(sqlComm)
                    dsCustomerOEM = New clsDsCustomerOEM()
                    sqlDa.Fill(dsCustomerOEM, "CustomerOEM")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataSet: Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

        Return dsCustomerOEM
    End Function


    ''' <summary>
    ''' DataSet counterpart of the equality-filtered GetDataTable: every parameter, string or not,
    ''' is compared with '='.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsCustomerOEM
        Dim dsCustomerOEM As clsDsCustomerOEM

        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)()

            strSql = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"

            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Dim strColumn As String = GetColumnName(spParam.ParameterName.Substring(1))
                lstWhere.Add("[" & strColumn & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then strSql += " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using sqlComm As New SqlClient.SqlCommand(strSql, scConnection)
                sqlComm.CommandTimeout = 30

                sqlComm.Parameters.AddRange(aspParams)

                Using sqlDa As New SqlClient.SqlDataAdapter(sqlComm)
                    dsCustomerOEM = New clsDsCustomerOEM()
                    sqlDa.Fill(dsCustomerOEM, "CustomerOEM")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataSet: Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

        Return dsCustomerOEM
    End Function

    ''' <summary>
    ''' DataSet counterpart of the equality-filtered GetDataTableSort; the WHERE comes first, then
    ''' ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsCustomerOEM
        Dim dsCustomerOEM As clsDsCustomerOEM

        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)()

            strSql = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"

            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Dim strColumn As String = GetColumnName(spParam.ParameterName.Substring(1))
                lstWhere.Add("[" & strColumn & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then strSql += " WHERE " & Join(lstWhere.ToArray, " AND ")

            strSql += " ORDER BY " & GetOrderBy(strOrderBy)

            Using sqlComm As New SqlClient.SqlCommand(strSql, scConnection)
                sqlComm.CommandTimeout = 30

                sqlComm.Parameters.AddRange(aspParams)

                Using sqlDa As New SqlClient.SqlDataAdapter(sqlComm)
                    dsCustomerOEM = New clsDsCustomerOEM()
                    sqlDa.Fill(dsCustomerOEM, "CustomerOEM")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataSet: Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

        Return dsCustomerOEM
    End Function

    ''' <summary>
    ''' DataSet counterpart of GetDataTableLike: strings use LIKE, other values use '='.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsCustomerOEM
        Dim dsCustomerOEM As clsDsCustomerOEM

        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)()

            strSql = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"

            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Dim strColumn As String = GetColumnName(spParam.ParameterName.Substring(1))
                ' Value is checked per parameter, so one call can mix LIKE and '=' predicates for
                ' different columns.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & strColumn & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & strColumn & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then strSql += " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using sqlComm As New SqlClient.SqlCommand(strSql, scConnection)
                sqlComm.CommandTimeout = 30

                sqlComm.Parameters.AddRange(aspParams)

                Using sqlDa As New SqlClient.SqlDataAdapter(sqlComm)
                    dsCustomerOEM = New clsDsCustomerOEM()
                    sqlDa.Fill(dsCustomerOEM, "CustomerOEM")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataSet: Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

        Return dsCustomerOEM
    End Function

    ''' <summary>
    ''' DataSet counterpart of GetDataTableLikeSort. The SQL is built as WHERE, then ORDER BY, and
    ''' the result is filled into the "CustomerOEM" table.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsCustomerOEM
        Dim dsCustomerOEM As clsDsCustomerOEM

        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)()

            strSql = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"

            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Dim strColumn As String = GetColumnName(spParam.ParameterName.Substring(1))
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & strColumn & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & strColumn & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then strSql += " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' A sort string that fails validation throws here, after the WHERE text is built but
            ' before any command exists.
            strSql += " ORDER BY " & GetOrderBy(strOrderBy)

            Using sqlComm As New SqlClient.SqlCommand(strSql, scConnection)
                sqlComm.CommandTimeout = 30

                sqlComm.Parameters.AddRange(aspParams)

                Using sqlDa As New SqlClient.SqlDataAdapter(sqlComm)
                    dsCustomerOEM = New clsDsCustomerOEM()
                    sqlDa.Fill(dsCustomerOEM, "CustomerOEM")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataSet: Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

        Return dsCustomerOEM
    End Function

    ''' <summary>
    ''' Maps a caller-supplied column name onto one of the table's three column names, ignoring
    ''' case, and returns the name in its stored spelling; for example, "FLDCUSTOMEROEMID" returns
    ''' "fldCustomerOEMID". Because only these fixed strings are returned, every bracketed
    ''' identifier that reaches the SQL is one of them.
    ''' </summary>
    Private Shared Function GetColumnName(ByVal strName As String) As String
        For Each strColumn As String In New String() {"fldCustomerOEMID", "fldCustomerOEMDescription", "fldCustomerOEMActive"}
            ' OrdinalIgnoreCase compares characters without culture rules, so the match does not
            ' depend on the thread's culture.
            If String.Equals(strColumn, strName, StringComparison.OrdinalIgnoreCase) Then Return strColumn
        Next
        ' Any other name, including an empty string, stops the query with this exception.
        Throw New ApplicationException("Unknown column name: " & strName)
    End Function

    ''' <summary>
    ''' Rebuilds a sort string into a checked ORDER BY list. Each comma-separated term must be a
    ''' column name, optionally in square brackets, followed either by nothing or by ASC or DESC in
    ''' any case. For example, "fldcustomeroemdescription desc, [fldCustomerOEMID]" becomes
    ''' "[fldCustomerOEMDescription] DESC, [fldCustomerOEMID]".
    ''' </summary>
    Private Shared Function GetOrderBy(ByVal strOrderBy As String) As String
        Dim lstOrder As New List(Of String)()

        ' Splitting on commas keeps empty terms, so an empty string, a lone "," or a trailing
        ' comma produces a term with no parts, which fails the length check below.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Spaces and tabs separate the column from the direction; RemoveEmptyEntries lets
            ' several blanks in a row count as one.
            Dim astrParts() As String = strItem.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' A term with more than two parts, such as "col ASC extra" or a column name containing
            ' a space, is also rejected.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)

            Dim strColumn As String = astrParts(0)
            ' One enclosing pair of brackets is removed, so "[fldCustomerOEMID]" and
            ' "fldCustomerOEMID" are treated alike. A lone "[" is left as it is and then fails the
            ' column lookup, and "[]" becomes an empty name that fails the same way.
            If strColumn.Length > 1 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then strColumn = strColumn.Substring(1, strColumn.Length - 2)
            ' The brackets are added back around the canonical name that GetColumnName returns.
            strColumn = "[" & GetColumnName(strColumn) & "]"

            If astrParts.Length = 2 Then
                ' The direction is written out in upper case, and anything other than ASC or DESC
                ' throws. Without a direction, the server's default ascending order applies.
                If astrParts(1).Equals("ASC", StringComparison.OrdinalIgnoreCase) OrElse astrParts(1).Equals("DESC", StringComparison.OrdinalIgnoreCase) Then
                    strColumn &= " " & astrParts(1).ToUpperInvariant()
                Else
                    Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
                End If
            End If

            lstOrder.Add(strColumn)
        Next

        ' Terms keep the caller's order, so the first term is the primary sort key and later terms
        ' only break ties.
        Return Join(lstOrder.ToArray, ", ")
    End Function


#End Region 'Methods

End Class
