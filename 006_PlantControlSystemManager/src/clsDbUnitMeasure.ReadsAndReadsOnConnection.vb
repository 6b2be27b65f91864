' Reads rows of the UnitMeasure table (fldUnitMeasure, fldUnitMeasureActive) into typed DataSet,
' DataTable and DataRow objects. GetDataSet, GetDataSetSort and the GetRecord methods open and
' close their own connection from Connection.PcsConnectionString. The others run on an
' SqlConnection supplied by the caller and never dispose it. Filters come either from a single
' value bound to @fldUnitMeasure or from SqlParameter arrays. The names of those parameters, minus
' '@', become column conditions joined by AND, and the Like variants compare string values with
' LIKE. Sort variants check caller text with IsValidOrderBy before appending ORDER BY, and every
' failure except a thread abort is rethrown wrapped in ApplicationException.
Imports System.Data.SqlClient
Imports PlantControlSystemManager.clsDbUnitMeasure

Partial Friend NotInheritable Class clsDbUnitMeasure

#Region "Typed Data Access Methods"
    ''' <summary>Checks that a sort expression holds only column names and sort directions</summary>
    Private Shared Function IsValidOrderBy(ByVal strOrderBy As String) As Boolean
        ' Regex.IsMatch throws ArgumentNullException on Nothing, so a missing sort expression is
        ' reported as invalid here instead, and callers get the "Invalid sort expression" error.
        If strOrderBy Is Nothing Then Return False
        ' Accepts one or more comma-separated items. Each item is a name made of word characters,
        ' optionally in square brackets, optionally followed by ASC or DESC in any case. For
        ' example "fldUnitMeasure DESC, [fldUnitMeasureActive]" matches. An empty string fails
        ' because the name needs at least one character, "dbo.fldUnitMeasure" fails on the dot,
        ' and any text with a semicolon, quote or parenthesis fails. Only text of this shape
        ' reaches an ORDER BY clause.
        Return System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, _
                "^\s*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", _
                System.Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function

    ''' <summary>Retrieve list of values from table "UnitMeasure"</summary>
    ''' <returns>DataSet</returns>
    Friend Shared Function GetDataSet( _
            ByVal strfldUnitMeasure As String) As clsDsUnitMeasure
        Try
            ' Returns every row whose fldUnitMeasure equals the argument, or an empty table when
            ' none match; the query text is the same as in GetRecord(String).
            Const strSQL As String = "SELECT " & _
                "[fldUnitMeasure], " & _
                "[fldUnitMeasureActive] " & _
                "FROM [UnitMeasure] " & _
                "WHERE [fldUnitMeasure] = @fldUnitMeasure"

            ' The connection is created and owned by this call, and the Using block disposes it
            ' even when Open or Fill throws, so it is released on failure too.
            Using cnMain As New SqlConnection(Connection.PcsConnectionString)
                cnMain.Open()

                Using cmSelect As New SqlCommand(strSQL, cnMain)
                    ' Thirty seconds per query; a query that runs longer raises an SqlException,
                    ' which the catch below wraps like any other error.
                    cmSelect.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the String argument. A Nothing
                    ' argument leaves the parameter without a value, and SQL Server rejects the
                    ' command for the missing @fldUnitMeasure, which also surfaces as the wrapped
                    ' ApplicationException.
                    cmSelect.Parameters.AddWithValue("@fldUnitMeasure", strfldUnitMeasure)

                    Using adTemp As New SqlDataAdapter(cmSelect)
                        ' Assigning to the function name sets the return value before Fill runs;
                        ' if Fill throws, the catch rethrows, so callers never receive a partly
                        ' filled DataSet.
                        GetDataSet = New clsDsUnitMeasure()
                        ' Rows go into the DataSet table named UnitMeasure; the adapter creates
                        ' that table in the DataSet if it is not already present.
                        adTemp.Fill(GetDataSet, "UnitMeasure")
                    End Using
                End Using

                ' Explicit close before leaving the Using block. Disposal would close the
                ' connection anyway, and on an exception this line is skipped while disposal still
                ' runs.
                cnMain.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so it keeps its own type instead of being
            ' wrapped into the ApplicationException below.
            Throw
        Catch ex As Exception
            ' Every other error becomes a new ApplicationException, including the
            ' ApplicationExceptions thrown inside this Try. Its message is prefixed with the
            ' class, a method name and the table, and its InnerException keeps the original error
            ' and stack.
            Throw New ApplicationException("clsDbUnitMeasure.GetDataSet: " & _
                    "Error retrieving data from table ""UnitMeasure"": " & _
                    ex.Message, ex)
        End Try
    End Function

    ''' <summary>Retrieve list of values from table "UnitMeasure"</summary>
    ''' <returns>DataSet</returns>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal strfldUnitMeasure As String) As clsDsUnitMeasure
        Try
            ' Validation happens inside the Try, so a rejected expression reaches the caller
            ' wrapped in a second ApplicationException whose message repeats the "Invalid sort
            ' expression" text after the standard prefix.
            If Not IsValidOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' Built with Dim rather than Const because the ORDER BY text is appended at run time.
            ' With strOrderBy "fldUnitMeasureActive DESC" the command ends in "WHERE
            ' [fldUnitMeasure] = @fldUnitMeasure ORDER BY fldUnitMeasureActive DESC".
            Dim strSQL As String = "SELECT " & _
                "[fldUnitMeasure], " & _
                "[fldUnitMeasureActive] " & _
                "FROM [UnitMeasure] " & _
                "WHERE [fldUnitMeasure] = @fldUnitMeasure" & _
                " ORDER BY " & strOrderBy

            ' Same connection handling as GetDataSet: opened and disposed within this call.
            Using cnMain As New SqlConnection(Connection.PcsConnectionString)
                cnMain.Open()

                Using cmSelect As New SqlCommand(strSQL, cnMain)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddWithValue("@fldUnitMeasure", strfldUnitMeasure)

                    Using adTemp As New SqlDataAdapter(cmSelect)
                        GetDataSetSort = New clsDsUnitMeasure()
                        adTemp.Fill(GetDataSetSort, "UnitMeasure")
                    End Using
                End Using

                cnMain.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataSet: " & _
                    "Error retrieving data from table ""UnitMeasure"": " & _
                    ex.Message, ex)
        End Try
    End Function

    ''' <summary>Retrieve a single record in DataSet object</summary>
    Friend Shared Function GetRecord( _
            ByVal strfldUnitMeasure As String) As clsDsUnitMeasure
        Try
            ' Same query as GetDataSet. Fill keeps every matching row, so the DataSet holds a
            ' single row only when fldUnitMeasure values are unique in the table.
            Const strSQL As String = "SELECT " & _
                "[fldUnitMeasure], " & _
                "[fldUnitMeasureActive] " & _
                "FROM [UnitMeasure] " & _
                "WHERE [fldUnitMeasure] = @fldUnitMeasure"

            Using cnMain As New SqlConnection(Connection.PcsConnectionString)
                cnMain.Open()

                Using cmSelect As New SqlCommand(strSQL, cnMain)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddWithValue("@fldUnitMeasure", strfldUnitMeasure)

                    Using adTemp As New SqlDataAdapter(cmSelect)
                        GetRecord = New clsDsUnitMeasure()
                        adTemp.Fill(GetRecord, "UnitMeasure")
                    End Using
                End Using

                cnMain.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetRecord: " & _
                    "Error retrieving data from table ""UnitMeasure"": " & _
                    ex.Message, ex)
        End Try
    End Function

    ''' <summary>Retrieve a single record in DataSet object using supplied parameters</summary>
    Friend Shared Function GetRecord( _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsUnitMeasure
        Try
            Dim strSQL As String
            Dim spTemp As SqlParameter
            Dim alParams As New List(Of String)

            ' Base query without WHERE; conditions built from the parameters are appended below.
            strSQL = "SELECT " & _
                "[fldUnitMeasure], " & _
                "[fldUnitMeasureActive] " & _
                "FROM [UnitMeasure]"

            For Each spTemp In aspParams
                ' Every name must start with '@' because the same name is written both as the
                ' column reference and as the placeholder. An offending parameter stops the call
                ' before any connection is opened.
                If Not spTemp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing " & _
                            "leading '@'. Parameter: " & _
                            spTemp.ParameterName)
                Else
                    ' Trim removes '@' from both ends of the name to form the column. A parameter
                    ' named "@fldUnitMeasureActive" yields "[fldUnitMeasureActive] =
                    ' @fldUnitMeasureActive", so each parameter name has to equal a column name.
                    alParams.Add("[" & spTemp.ParameterName.Trim(New Char() _
                            {"@"c}) & "] = " & spTemp.ParameterName)
                End If
            Next
            ' With no parameters the WHERE clause is omitted and every row is returned. Two
            ' parameters, @fldUnitMeasure and @fldUnitMeasureActive, give "WHERE [fldUnitMeasure]
            ' = @fldUnitMeasure AND [fldUnitMeasureActive] = @fldUnitMeasureActive".
            If alParams.Count > 0 Then
                strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            End If

            Using cnMain As New SqlConnection(Connection.PcsConnectionString)
                cnMain.Open()

                Using cmSelect As New SqlCommand(strSQL, cnMain)
                    cmSelect.CommandTimeout = 30
                    ' The caller's SqlParameter objects themselves are attached to the command so
                    ' that the placeholders written into the WHERE text find their values.
                    cmSelect.Parameters.AddRange(aspParams)

                    Using adTemp As New SqlDataAdapter(cmSelect)
                        GetRecord = New clsDsUnitMeasure()
                        adTemp.Fill(GetRecord, "UnitMeasure")
                    End Using
                End Using

                cnMain.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetRecord: " & _
                    "Error retrieving data from table ""UnitMeasure"": " & _
                    ex.Message, ex)
        End Try
    End Function

    ''' <summary>Retrieve a single record in DataSet object using supplied parameters</summary>
    Friend Shared Function GetRecordLike( _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsUnitMeasure
        Try
            Dim strSQL As String
            Dim spTemp As SqlParameter
            Dim alParams As New List(Of String)

            strSQL = "SELECT " & _
                "[fldUnitMeasure], " & _
                "[fldUnitMeasureActive] " & _
                "FROM [UnitMeasure]"

            For Each spTemp In aspParams
                If Not spTemp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing " & _
                            "leading '@'. Parameter: " & _
                            spTemp.ParameterName)
                Else
                    ' A parameter whose Value is a String is compared with LIKE, so the caller
                    ' supplies any wildcards. A value of "m%" matches every fldUnitMeasure
                    ' starting with m, and a value without % or _ behaves like equality. Any other
                    ' type, including DBNull and Boolean, falls through to "=".
                    If TypeOf spTemp.Value Is String Then
                        alParams.Add("[" & spTemp.ParameterName.Trim(New Char() _
                                {"@"c}) & "] LIKE " & spTemp.ParameterName)
                    Else
                        alParams.Add("[" & spTemp.ParameterName.Trim(New Char() _
                                {"@"c}) & "] = " & spTemp.ParameterName)
                    End If
                End If
            Next
            If alParams.Count > 0 Then
                strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            End If

            Using cnMain As New SqlConnection(Connection.PcsConnectionString)
                cnMain.Open()

                Using cmSelect As New SqlCommand(strSQL, cnMain)
                    cmSelect.CommandTimeout = 30
                    ' Attached only after the WHERE text is complete; SqlClient binds parameters
                    ' by name, so their order in the array does not matter.
                    cmSelect.Parameters.AddRange(aspParams)

                    Using adTemp As New SqlDataAdapter(cmSelect)
                        GetRecordLike = New clsDsUnitMeasure()
                        adTemp.Fill(GetRecordLike, "UnitMeasure")
                    End Using
                End Using

                cnMain.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetRecord: " & _
                    "Error retrieving data from table ""UnitMeasure"": " & _
                    ex.Message, ex)
        End Try
    End Function

    ''' <summary>Retrieve a single record in clsDrUnitMeasure object</summary>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection) As clsDrUnitMeasure
        ' Nothing is the result when the query returns no rows; the assignment makes that explicit
        ' before the Try.
        GetDataRow = Nothing

        Try
            ' No WHERE and no ORDER BY: the whole table is read, and the first row the server
            ' happens to return is handed back.
            Const strSQL As String = "SELECT " & _
                "[fldUnitMeasure], " & _
                "[fldUnitMeasureActive] " & _
                "FROM [UnitMeasure]"

            ' Runs on the caller's connection. If the connection arrives closed, the adapter opens
            ' it for the Fill and closes it again; if it arrives open, it stays open. This method
            ' never disposes it.
            Using cmSelect As New SqlCommand(strSQL, scConnection)
                cmSelect.CommandTimeout = 30

                Using adTemp As New SqlDataAdapter(cmSelect)
                    ' A fresh typed table receives the rows; it is disposed when the block ends,
                    ' but the row taken from it stays referenced by the result.
                    Using drTemp As New clsDtUnitMeasure()
                        adTemp.Fill(drTemp)

                        ' Only the first row is kept: three matching rows return Rows(0), and zero
                        ' rows leave the result as Nothing.
                        If drTemp.Rows.Count > 0 Then
                            ' DirectCast relies on clsDtUnitMeasure creating clsDrUnitMeasure
                            ' rows; a row of another type would throw InvalidCastException, which
                            ' the catch wraps.
                            GetDataRow = DirectCast(drTemp.Rows(0), _
                                    clsDrUnitMeasure)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataRow: " & _
                    "Error retrieving data from table ""UnitMeasure"": " & _
                    ex.Message, ex)
        End Try
    End Function

    ''' <summary>Retrieve a single record in clsDrUnitMeasure object</summary>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDrUnitMeasure
        GetDataRow = Nothing

        Try
            Dim strSQL As String
            Dim spTemp As SqlParameter
            Dim alParams As New List(Of String)

            strSQL = "SELECT " & _
                "[fldUnitMeasure], " & _
                "[fldUnitMeasureActive] " & _
                "FROM [UnitMeasure]"

            For Each spTemp In aspParams
                If Not spTemp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing " & _
                            "leading '@'. Parameter: " & _
                            spTemp.ParameterName)
                Else
                    alParams.Add("[" & spTemp.ParameterName.Trim(New Char() _
                            {"@"c}) & "] = " & spTemp.ParameterName)
                End If
            Next
            If alParams.Count > 0 Then
                ' An empty parameter array leaves the query unfiltered, so the first row of the
                ' whole table comes back, as in GetDataRow(SqlConnection).
                strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            End If

            Using cmSelect As New SqlCommand(strSQL, scConnection)
                cmSelect.CommandTimeout = 30

                ' Added after the WHERE text is built; binding is by name, so array order does not
                ' matter.
                cmSelect.Parameters.AddRange(aspParams)

                Using adTemp As New SqlDataAdapter(cmSelect)
                    Using drTemp As New clsDtUnitMeasure()
                        adTemp.Fill(drTemp)

                        If drTemp.Rows.Count > 0 Then
                            GetDataRow = DirectCast(drTemp.Rows(0), _
                                    clsDrUnitMeasure)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataRow: " & _
                    "Error retrieving data from table ""UnitMeasure"": " & _
                    ex.Message, ex)
        End Try
    End Function

    ''' <summary>Retrieve a single record in clsDrUnitMeasure object</summary>
    Friend Shared Function GetDataRowLike( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDrUnitMeasure
        GetDataRowLike = Nothing

        Try
            Dim strSQL As String
            Dim spTemp As SqlParameter
            Dim alParams As New List(Of String)

            strSQL = "SELECT " & _
                "[fldUnitMeasure], " & _
                "[fldUnitMeasureActive] " & _
                "FROM [UnitMeasure]"

            For Each spTemp In aspParams
                If Not spTemp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing " & _
                            "leading '@'. Parameter: " & _
                            spTemp.ParameterName)
                Else
                    ' String values use LIKE and other values use "=", as in GetRecordLike. The
                    ' result is still only the first match, so a broad pattern such as "%" gives
                    ' back a single row chosen by the server.
                    If TypeOf spTemp.Value Is String Then
                        alParams.Add("[" & spTemp.ParameterName.Trim(New Char() _
                                {"@"c}) & "] LIKE " & spTemp.ParameterName)
                    Else
                        alParams.Add("[" & spTemp.ParameterName.Trim(New Char() _
                                {"@"c}) & "] = " & spTemp.ParameterName)
                    End If
                End If
            Next
            If alParams.Count > 0 Then
                strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            End If

            Using cmSelect As New SqlCommand(strSQL, scConnection)
                cmSelect.CommandTimeout = 30

                cmSelect.Parameters.AddRange(aspParams)

                Using adTemp As New SqlDataAdapter(cmSelect)
                    Using drTemp As New clsDtUnitMeasure()
                        adTemp.Fill(drTemp)

                        If drTemp.Rows.Count > 0 Then
                            GetDataRowLike = DirectCast(drTemp.Rows(0), _
                                    clsDrUnitMeasure)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataRow: " & _
                    "Error retrieving data from table ""UnitMeasure"": " & _
                    ex.Message, ex)
        End Try
    End Function

    ''' <summary>Retrieve a single record in clsDrUnitMeasure object</summary>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection, _
            ByVal strfldUnitMeasure As String) As clsDrUnitMeasure
        GetDataRow = Nothing

        Try
            Const strSQL As String = "SELECT " & _
                "[fldUnitMeasure], " & _
                "[fldUnitMeasureActive] " & _
                "FROM [UnitMeasure] " & _
                "WHERE [fldUnitMeasure] = @fldUnitMeasure"

            Using cmSelect As New SqlCommand(strSQL, scConnection)
                cmSelect.CommandTimeout = 30
                ' The filter value travels as a parameter, so its text is never spliced into the
                ' SQL string.
                cmSelect.Parameters.AddWithValue("@fldUnitMeasure", strfldUnitMeasure)

                Using adTemp As New SqlDataAdapter(cmSelect)
                    Using drTemp As New clsDtUnitMeasure()
                        adTemp.Fill(drTemp)

                        If drTemp.Rows.Count > 0 Then
                            ' With unique fldUnitMeasure values this is the single matching row;
                            ' with no match the result stays Nothing.
                            GetDataRow = DirectCast(drTemp.Rows(0), _
                                    clsDrUnitMeasure)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataRow: " & _
                    "Error retrieving data from table ""UnitMeasure"": " & _
                    ex.Message, ex)
        End Try
    End Function

    ''' <summary>Retrieve records in clsDtUnitMeasure object</summary>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection) As clsDtUnitMeasure
        Try
            ' Reads the whole table with no filter or ordering; the row order is whatever the
            ' server returns.
            Const strSQL As String = "SELECT " & _
                "[fldUnitMeasure], " & _
                "[fldUnitMeasureActive] " & _
                "FROM [UnitMeasure]"

            Using cmSelect As New SqlCommand(strSQL, scConnection)
                cmSelect.CommandTimeout = 30

                Using adTemp As New SqlDataAdapter(cmSelect)
                    GetDataTable = New clsDtUnitMeasure()
                    ' Fill adds every row to the new typed table; an empty UnitMeasure table
                    ' yields an empty but non-null table.
                    adTemp.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataTable: " & _
                    "Error retrieving data from table ""UnitMeasure"": " & _
                    ex.Message, ex)
        End Try
    End Function

    ''' <summary>Retrieve records in clsDtUnitMeasure object with custom sort</summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection) As clsDtUnitMeasure
        Try
            ' Checked before the SQL is built, so a rejected expression never reaches the server;
            ' the exception is wrapped by the catch below.
            If Not IsValidOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' With strOrderBy "[fldUnitMeasure] ASC" the command text ends in "FROM [UnitMeasure]
            ' ORDER BY [fldUnitMeasure] ASC".
            Dim strSQL As String = "SELECT " & _
                    "[fldUnitMeasure], " & _
                    "[fldUnitMeasureActive] " & _
                    "FROM [UnitMeasure]" & _
                    " ORDER BY " & strOrderBy

            Using cmSelect As New SqlCommand(strSQL, scConnection)
                cmSelect.CommandTimeout = 30

                Using adTemp As New SqlDataAdapter(cmSelect)
                    GetDataTableSort = New clsDtUnitMeasure()
                    adTemp.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataTable: " & _
                    "Error retrieving data from table ""UnitMeasure"": " & _
                    ex.Message, ex)
        End Try
    End Function

    ''' <summary>Retrieve records in clsDtUnitMeasure object using supplied parameters</summary>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtUnitMeasure
        Try
            Dim strSQL As String
            Dim spTemp As SqlParameter
            Dim alParams As New List(Of String)

            strSQL = "SELECT " & _
                "[fldUnitMeasure], " & _
                "[fldUnitMeasureActive] " & _
                "FROM [UnitMeasure]"

            For Each spTemp In aspParams
                If Not spTemp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing " & _
                            "leading '@'. Parameter: " & _
                            spTemp.ParameterName)
                Else
                    alParams.Add("[" & spTemp.ParameterName.Trim(New Char() _
                            {"@"c}) & "] = " & spTemp.ParameterName)
                End If
            Next
            If alParams.Count > 0 Then
                ' Conditions are equality only here; GetDataTableLike is the variant that switches
                ' string values to LIKE.
                strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            End If

            Using cmSelect As New SqlCommand(strSQL, scConnection)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)

                Using adTemp As New SqlDataAdapter(cmSelect)
                    GetDataTable = New clsDtUnitMeasure()
                    adTemp.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataTable: " & _
                    "Error retrieving data from table ""UnitMeasure"": " & _
                    ex.Message, ex)
        End Try
    End Function

    ''' <summary>Retrieve records in clsDtUnitMeasure object using supplied parameters with custom sort</summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtUnitMeasure
        Try
            Dim strSQL As String
            Dim spTemp As SqlParameter
            Dim alParams As New List(Of String)

            strSQL = "SELECT " & _
                "[fldUnitMeasure], " & _
                "[fldUnitMeasureActive] " & _
                "FROM [UnitMeasure]"

            For Each spTemp In aspParams
                If Not spTemp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing " & _
                            "leading '@'. Parameter: " & _
                            spTemp.ParameterName)
                Else
                    alParams.Add("[" & spTemp.ParameterName.Trim(New Char() _
                            {"@"c}) & "] = " & spTemp.ParameterName)
                End If
            Next
            If alParams.Count > 0 Then
                strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            End If

            ' The sort check runs after the WHERE loop, so a parameter name lacking '@' is
            ' reported before an invalid sort expression; neither case creates a command.
            If Not IsValidOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' ORDER BY must follow the WHERE clause in T-SQL, so it is appended last. One
            ' parameter @fldUnitMeasureActive with strOrderBy "fldUnitMeasure" gives "WHERE
            ' [fldUnitMeasureActive] = @fldUnitMeasureActive ORDER BY fldUnitMeasure".
            strSQL &= " ORDER BY " & strOrderBy

            Using cmSelect As New SqlCommand(strSQL, scConnection)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)

                Using adTemp As New SqlDataAdapter(cmSelect)
                    GetDataTableSort = New clsDtUnitMeasure()
                    adTemp.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataTable: " & _
                    "Error retrieving data from table ""UnitMeasure"": " & _
                    ex.Message, ex)
        End Try
    End Function

    ''' <summary>Retrieve records in clsDtUnitMeasure object using supplied parameters</summary>
    Friend Shared Function GetDataTableLike( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtUnitMeasure
        Try
            Dim strSQL As String
            Dim spTemp As SqlParameter
            Dim alParams As New List(Of String)

            strSQL = "SELECT " & _
                "[fldUnitMeasure], " & _
                "[fldUnitMeasureActive] " & _
                "FROM [UnitMeasure]"

            For Each spTemp In aspParams
                If Not spTemp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing " & _
                            "leading '@'. Parameter: " & _
                            spTemp.ParameterName)
                Else
                    ' Unlike GetDataRowLike, every matching row is returned, so a pattern of "%"
                    ' on @fldUnitMeasure returns every row with a non-null fldUnitMeasure.
                    If TypeOf spTemp.Value Is String Then
                        alParams.Add("[" & spTemp.ParameterName.Trim(New Char() _
                                {"@"c}) & "] LIKE " & spTemp.ParameterName)
                    Else
                        alParams.Add("[" & spTemp.ParameterName.Trim(New Char() _
                                {"@"c}) & "] = " & spTemp.ParameterName)
                    End If
                End If
            Next
            If alParams.Count > 0 Then
                strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            End If

            Using cmSelect As New SqlCommand(strSQL, scConnection)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)

                Using adTemp As New SqlDataAdapter(cmSelect)
                    GetDataTableLike = New clsDtUnitMeasure()
                    adTemp.Fill(GetDataTableLike)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataTable: " & _
                    "Error retrieving data from table ""UnitMeasure"": " & _
                    ex.Message, ex)
        End Try
    End Function

    ''' <summary>Retrieve records in clsDtUnitMeasure object using supplied parameters with custom sort</summary>
    Friend Shared Function GetDataTableLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtUnitMeasure
        Try
            Dim strSQL As String
            Dim spTemp As SqlParameter
            Dim alParams As New List(Of String)

            strSQL = "SELECT " & _
                "[fldUnitMeasure], " & _
                "[fldUnitMeasureActive] " & _
                "FROM [UnitMeasure]"

            For Each spTemp In aspParams
                If Not spTemp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing " & _
                            "leading '@'. Parameter: " & _
                            spTemp.ParameterName)
                Else
                    If TypeOf spTemp.Value Is String Then
                        alParams.Add("[" & spTemp.ParameterName.Trim(New Char() _
                                {"@"c}) & "] LIKE " & spTemp.ParameterName)
                    Else
                        alParams.Add("[" & spTemp.ParameterName.Trim(New Char() _
                                {"@"c}) & "] = " & spTemp.ParameterName)
                    End If
                End If
            Next
            If alParams.Count > 0 Then
                strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            End If

            ' Validated after the conditions are built, in the same order as the parameterised
            ' GetDataTableSort.
            If Not IsValidOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' A String parameter @fldUnitMeasure with value "m%" and strOrderBy "fldUnitMeasure
            ' DESC" give "WHERE [fldUnitMeasure] LIKE @fldUnitMeasure ORDER BY fldUnitMeasure
            ' DESC".
            strSQL &= " ORDER BY " & strOrderBy

            Using cmSelect As New SqlCommand(strSQL, scConnection)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)

                Using adTemp As New SqlDataAdapter(cmSelect)
                    GetDataTableLikeSort = New clsDtUnitMeasure()
                    adTemp.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataTable: " & _
                    "Error retrieving data from table ""UnitMeasure"": " & _
                    ex.Message, ex)
        End Try
    End Function

    ''' <summary>Retrieve records in clsDtUnitMeasure object</summary>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection, _
            ByVal strfldUnitMeasure As String) As clsDtUnitMeasure
        Try
            Const strSQL As String = "SELECT " & _
                "[fldUnitMeasure], " & _
                "[fldUnitMeasureActive] " & _
                "FROM [UnitMeasure] " & _
                "WHERE [fldUnitMeasure] = @fldUnitMeasure"

            Using cmSelect As New SqlCommand(strSQL, scConnection)
                cmSelect.CommandTimeout = 30
                ' Same single-value filter as GetDataRow(SqlConnection, String), but every
                ' matching row is kept in the returned table instead of only the first.
                cmSelect.Parameters.AddWithValue("@fldUnitMeasure", strfldUnitMeasure)

                Using adTemp As New SqlDataAdapter(cmSelect)
                    GetDataTable = New clsDtUnitMeasure()
                    ' No match returns an empty table rather than Nothing, unlike the GetDataRow
                    ' overloads.
                    adTemp.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataTable: " & _
                    "Error retrieving data from table ""UnitMeasure"": " & _
                    ex.Message, ex)
        End Try
    End Function

#End Region

End Class
