Partial Friend NotInheritable Class clsDbSpecie

    ''' <summary>
    ''' Returns a filled strongly typed DataSet for the Specie table.
    ''' </summary>
    ''' <returns>clsDsSpecie</returns>
    Friend Shared Function GetRecord(ByVal shtfldSpecieCode As Short) As clsDsSpecie

        ' Opens and closes its own connection from modGlobals.Connection.PcsConnectionString. The
        ' overloads that take scConnection do not. When no code matches, the data set's Specie
        ' table is empty rather than Nothing.
        Try

            '  select sql statement..
            Dim strSql As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie] WHERE [fldSpecieCode] = @fldSpecieCode"

            Using scConnection As New _
                SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)

                    ' The timeout is in seconds. A query running longer raises a SqlException,
                    ' which the Catch below wraps like any other error.
                    cmdSelect.CommandTimeout = 30

                    ' AddWithValue with a Short infers SqlDbType.SmallInt, so fldSpecieCode is
                    ' compared against a smallint parameter.
                    cmdSelect.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)

                        GetRecord = New clsDsSpecie

                        ' The name "Specie" maps the rows into the typed Specie table of
                        ' clsDsSpecie. Without it, Fill would put them in a new table named
                        ' "Table".
                        daAdapter.Fill(GetRecord, "Specie")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch eX As System.Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort is never turned into an ApplicationException.
            Throw

        Catch eX As Exception
            ' Wraps every other exception in one type with the cause kept in InnerException. This
            ' includes the ApplicationExceptions thrown on purpose inside this Try.
            Throw New ApplicationException("clsDbSpecie.GetRecord: Error retrieving data from table ""Specie"": " & eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' Returns a filled strongly typed DataSet for the Specie table using the exact match parameters supplied.
    ''' </summary>
    ''' <param name="aspParams">@paramName required in param.Name</param>
    ''' <returns>clsDsSpecie</returns>
    ''' <remarks>
    ''' in param NAME required in the "aspParams.Add( New SqlClient.SqlParameter( "...." ) constructor
    ''' </remarks>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSpecie

        ' Builds one "[column] = @column" condition per parameter and joins them with AND, so a
        ' row must match every parameter. With no parameters there is no WHERE, and the whole
        ' table is returned. The parameter name without its @ must be a column of Specie. A wrong
        ' name only fails on the server, as a wrapped SqlException.
        Try

            '  Setup the initial WHERE and select statement.
            Dim strWHERE As New List(Of String)
            ' For example, a parameter named "@fldSpecieActive" with value True gives "... FROM
            ' [Specie] WHERE [fldSpecieActive] = @fldSpecieActive". Trim removes every @ at both
            ' ends of the name, while the check only looks at the first character.
            Dim strSql As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"

            '  Add columns to WHERE.
            For Each param As SqlClient.SqlParameter In aspParams
                '  Check that the developer remembered the leading @ in the parameter name.
                If param.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                '  Add the next column
                strWHERE.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            Next

            '  Complete SQL statement.
            If strWHERE.Count > 0 Then strSql &= " WHERE " & Join(strWHERE.ToArray, " AND ")

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)

                    cmdSelect.CommandTimeout = 30
                    ' A SqlParameter can belong to only one parameter collection. Passing an
                    ' instance that was already added to an earlier command throws
                    ' ArgumentException here, and that is wrapped as well.
                    cmdSelect.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)

                        GetRecord = New clsDsSpecie

                        daAdapter.Fill(GetRecord, "Specie")

                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch eX As System.Threading.ThreadAbortException
            Throw

        Catch eX As Exception
            Throw New ApplicationException("clsDbSpecie.GetRecord: Error retrieving data from table ""Specie"": " & eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' Returns a filled strongly typed DataSet for the Specie table using the exact match and like parameters strings supplied.
    ''' </summary>
    ''' <param name="aspParams">@paramName required in param.Name</param>
    ''' <returns>clsDsSpecie</returns>
    ''' <remarks>
    ''' Many times it will make sense to have the String Field searches use LIKE
    ''' rather than = comparisons and % signs have to be added to the search string
    ''' 
    ''' in param NAME required in the "aspParams.Add( New SqlClient.SqlParameter( "...." ) constructor
    ''' </remarks>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSpecie

        ' Same as GetRecord, except that string values are matched with LIKE.
        Try

            '  Setup the initial WHERE and select statement.
            Dim strWHERE As New List(Of String)
            Dim strSql As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"

            '  Add columns to WHERE.
            For Each param As SqlClient.SqlParameter In aspParams
                '  Check that the developer remembered the leading @ in the parameter name.
                If param.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                ' The choice follows the runtime type of Value. A String gets LIKE; anything else,
                ' such as Short, Boolean, Nothing or DBNull.Value, gets "=". No wildcards are
                ' added here, so the caller must put % or _ in the value. For example, "Oak%"
                ' matches descriptions starting with Oak. A "[" in the value is read by LIKE as
                ' the start of a character set. A DBNull.Value parameter yields "= @name", which
                ' matches no rows under ANSI_NULLS ON.
                If TypeOf param.Value Is String Then
                    '  Add the next column
                    strWHERE.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
                Else
                    '  Add the next column
                    strWHERE.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
                End If
            Next

            '  Complete SQL statement.
            If strWHERE.Count > 0 Then strSql &= " WHERE " & Join(strWHERE.ToArray, " AND ")

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)

                    cmdSelect.CommandTimeout = 30
                    ' The same one-collection rule for parameter instances applies as in
                    ' GetRecord.
                    cmdSelect.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)

                        GetRecordLike = New clsDsSpecie

                        daAdapter.Fill(GetRecordLike, "Specie")

                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch eX As System.Threading.ThreadAbortException
            Throw

        Catch eX As Exception
            Throw New ApplicationException("clsDbSpecie.GetRecord: Error retrieving data from table ""Specie"": " & eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' Returns a filled strongly typed DataRow for the Specie table.
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection</param>
    ''' <returns>clsDrSpecie</returns>
    ''' <remarks>
    ''' The connection remains open for other use.
    ''' The first record is returned.
    ''' </remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsDbSpecie.clsDrSpecie

        ' Starting from Nothing means an empty table returns Nothing. Every row of Specie is read
        ' but only the first is kept. With no ORDER BY, the server decides which row comes first.
        GetDataRow = Nothing

        Try

            '  select sql statement..
            Dim strSql As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"

            ' scConnection is never opened or closed here. If it is passed closed, Fill opens it
            ' and closes it again. If it is passed open, it stays open.
            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)

                cmdSelect.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)

                    Using dtSpecie As New clsDtSpecie
                        daAdapter.Fill(dtSpecie)

                        If dtSpecie.Rows.Count > 0 Then
                            ' The cast relies on clsDtSpecie creating its rows as clsDrSpecie. The
                            ' returned row stays attached to dtSpecie after that table is disposed
                            ' at the end of the Using block.
                            GetDataRow = CType(dtSpecie.Rows(0), clsDrSpecie)
                        End If

                    End Using

                End Using

            End Using

        Catch eX As System.Threading.ThreadAbortException
            Throw

        Catch eX As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataRow: Error retrieving data from table ""Specie"": " & eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' Returns one record from the Specie table as a DataRow.
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection</param>
    ''' <param name="aspParams">@paramName required in param.Name</param>
    ''' <returns>clsDrSpecie</returns>
    ''' <remarks>
    ''' The connection remains open for other use.
    ''' 
    ''' in param NAME required in the "aspParams.Add( New SqlClient.SqlParameter( "...." ) constructor
    ''' </remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbSpecie.clsDrSpecie

        ' Uses the same "=" matching as GetRecord, but on the caller's connection. It returns only
        ' the first matching row, or Nothing when none match.
        GetDataRow = Nothing

        Try

            '  Setup the initial WHERE and select statement.
            Dim strWHERE As New List(Of String)
            Dim strSql As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"

            '  Add columns to WHERE.
            For Each param As SqlClient.SqlParameter In aspParams
                '  Check that the developer remembered the leading @ in the parameter name.
                If param.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                '  Add the next column
                strWHERE.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            Next

            '  Complete SQL statement.
            If strWHERE.Count > 0 Then strSql &= " WHERE " & Join(strWHERE.ToArray, " AND ")

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30
                ' A parameter instance already used by another command throws here, as in
                ' GetRecord.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    Using dtSpecie As New clsDtSpecie
                        daAdapter.Fill(dtSpecie)

                        If dtSpecie.Rows.Count > 0 Then
                            GetDataRow = CType(dtSpecie.Rows(0), clsDrSpecie)
                        End If

                    End Using

                End Using
            End Using

        Catch eX As System.Threading.ThreadAbortException
            Throw

        Catch eX As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataRow: Error retrieving data from table ""Specie"": " & eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' Returns one record from the Specie table as a DataRow.
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection</param>
    ''' <param name="aspParams">@paramName required in param.Name</param>
    ''' <returns>clsDrSpecie</returns>
    ''' <remarks>
    ''' The connection remains open for other use.
    ''' 
    ''' in param NAME required in the "aspParams.Add( New SqlClient.SqlParameter( "...." ) constructor
    ''' </remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbSpecie.clsDrSpecie

        ' Uses the same LIKE rules as GetRecordLike. It returns the first matching row or Nothing,
        ' and which row is first is not defined.
        GetDataRowLike = Nothing

        Try

            '  Setup the initial WHERE and select statement.
            Dim strWHERE As New List(Of String)
            Dim strSql As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"

            '  Add columns to WHERE.
            For Each param As SqlClient.SqlParameter In aspParams
                '  Check that the developer remembered the leading @ in the parameter name.
                If param.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                ' String values get LIKE and other values get "=", so % or _ must already be in a
                ' string value.
                If TypeOf param.Value Is String Then
                    '  Add the next column
                    strWHERE.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
                Else
                    '  Add the next column
                    strWHERE.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
                End If
            Next

            '  Complete SQL statement.
            If strWHERE.Count > 0 Then strSql &= " WHERE " & Join(strWHERE.ToArray, " AND ")

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    Using dtSpecie As New clsDtSpecie
                        daAdapter.Fill(dtSpecie)

                        If dtSpecie.Rows.Count > 0 Then
                            GetDataRowLike = CType(dtSpecie.Rows(0), clsDrSpecie)
                        End If

                    End Using

                End Using
            End Using

        Catch eX As System.Threading.ThreadAbortException
            Throw

        Catch eX As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataRow: Error retrieving data from table ""Specie"": " & eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' Returns one record from the Specie table as a DataRow.
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection</param>
    ''' <param name="shtfldSpecieCode">@fldSpecieCode Matching Parameter</param>
    ''' <returns>clsDrSpecie</returns>
    ''' <remarks>
    ''' The connection remains open for other use.
    ''' </remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal shtfldSpecieCode As Short) As clsDbSpecie.clsDrSpecie

        ' Returns the row whose fldSpecieCode matches, or Nothing when the code does not exist.
        GetDataRow = Nothing

        Try

            '  select sql statement..
            Dim strSql As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie] WHERE [fldSpecieCode] = @fldSpecieCode"

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)

                    Using dtSpecie As New clsDtSpecie
                        daAdapter.Fill(dtSpecie)

                        If dtSpecie.Rows.Count > 0 Then
                            GetDataRow = CType(dtSpecie.Rows(0), clsDrSpecie)
                        End If

                    End Using

                End Using

            End Using

        Catch eX As System.Threading.ThreadAbortException
            Throw

        Catch eX As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataRow: Error retrieving data from table ""Specie"": " & eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' Returns a filled strongly typed DataTable for the Specie table.
    ''' </summary>
    ''' <returns>clsDtSpecie</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsDbSpecie.clsDtSpecie

        ' Returns all rows in no defined order. An empty Specie table gives an empty clsDtSpecie,
        ' not Nothing.
        Try

            '  select sql statement..
            Dim strSql As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)

                cmdSelect.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)

                    GetDataTable = New clsDtSpecie

                    daAdapter.Fill(GetDataTable)

                End Using

            End Using

        Catch eX As System.Threading.ThreadAbortException
            Throw

        Catch eX As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " & eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' Returns a filled strongly typed and sorted DataTable for the Specie table.
    ''' </summary>
    ''' <param name="strOrderBy">Column Name(s) to order the datatable by</param>
    ''' <returns>clsDtSpecie</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDbSpecie.clsDtSpecie

        Try

            ' strOrderBy is pasted into the SQL text, so it may only contain column names,
            ' each with an optional ASC or DESC. "fldSpecieDescription DESC, [fldSpecieCode]"
            ' passes. Quotes, semicolons, dashes and parentheses fail. The exception thrown
            ' here is caught below and wrapped a second time.
            If Not System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            '  select sql statement..
            Dim strSql As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie] ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)

                cmdSelect.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)

                    GetDataTableSort = New clsDtSpecie

                    daAdapter.Fill(GetDataTableSort)

                End Using

            End Using

        Catch eX As System.Threading.ThreadAbortException
            Throw

        Catch eX As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " & eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' Returns a filled strongly typed DataTable for the Specie table.
    ''' </summary>
    ''' <param name="aspParams">@paramName required in param.Name</param>
    ''' <returns>clsDtSpecie</returns>
    ''' <remarks>
    ''' in param NAME required in the "aspParams.Add( New SqlClient.SqlParameter( "...." ) constructor
    ''' </remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbSpecie.clsDtSpecie

        ' Uses the same "=" matching as GetRecord on the caller's connection. No matches gives an
        ' empty table.
        Try

            '  Setup the initial WHERE and select statement.
            Dim strWHERE As New List(Of String)
            Dim strSql As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"

            '  Add columns to WHERE.
            For Each param As SqlClient.SqlParameter In aspParams
                '  Check that the developer remembered the leading @ in the parameter name.
                If param.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                '  Add the next column
                strWHERE.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            Next

            '  Complete SQL statement.
            If strWHERE.Count > 0 Then strSql &= " WHERE " & Join(strWHERE.ToArray, " AND ")

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)

                    GetDataTable = New clsDtSpecie

                    daAdapter.Fill(GetDataTable)

                End Using

            End Using

        Catch eX As System.Threading.ThreadAbortException
            Throw

        Catch eX As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " & eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' Returns a filled strongly typed DataTable for the Specie table.
    ''' </summary>
    ''' <param name="strOrderBy">Column Name(s) to order the datatable by</param>
    ''' <param name="aspParams">@paramName required in param.Name</param>
    ''' <returns>clsDtSpecie</returns>
    ''' <remarks>
    ''' in param NAME required in the "aspParams.Add( New SqlClient.SqlParameter( "...." ) constructor
    ''' </remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbSpecie.clsDtSpecie

        Try

            '  Setup the initial WHERE and select statement.
            Dim strWHERE As New List(Of String)
            Dim strSql As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"

            '  Add columns to WHERE.
            For Each param As SqlClient.SqlParameter In aspParams
                '  Check that the developer remembered the leading @ in the parameter name.
                If param.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                '  Add the next column
                strWHERE.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            Next

            '  Complete SQL statement.
            If strWHERE.Count > 0 Then strSql &= " WHERE " & Join(strWHERE.ToArray, " AND ")
            ' The sort check runs after the WHERE is built but before any command exists, so a
            ' rejected sort never reaches the server. The rules are the same as in the other
            ' GetDataTableSort overload.
            If Not System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            ' ORDER BY must come after WHERE, so this is appended only once the conditions are
            ' complete.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)

                    GetDataTableSort = New clsDtSpecie

                    daAdapter.Fill(GetDataTableSort)

                End Using

            End Using

        Catch eX As System.Threading.ThreadAbortException
            Throw

        Catch eX As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " & eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' Returns a filled strongly typed DataTable for the Specie table using the exact match and like parameters supplied.
    ''' </summary>
    ''' <param name="aspParams">@paramName required in param.Name</param>
    ''' <returns>clsDtSpecie</returns>
    ''' <remarks>
    ''' in param NAME required in the "aspParams.Add( New SqlClient.SqlParameter( "...." ) constructor
    ''' </remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbSpecie.clsDtSpecie

        ' Uses the same LIKE rules as GetRecordLike, on the caller's connection.
        Try

            '  Setup the initial WHERE and select statement.
            Dim strWHERE As New List(Of String)
            Dim strSql As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"

            '  Add columns to WHERE.
            For Each param As SqlClient.SqlParameter In aspParams
                '  Check that the developer remembered the leading @ in the parameter name.
                If param.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                ' The runtime type of Value decides LIKE or "=", as in GetRecordLike.
                If TypeOf param.Value Is String Then
                    '  Add the next column
                    strWHERE.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
                Else
                    '  Add the next column
                    strWHERE.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
                End If
            Next

            '  Complete SQL statement.
            If strWHERE.Count > 0 Then strSql &= " WHERE " & Join(strWHERE.ToArray, " AND ")

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)

                    GetDataTableLike = New clsDtSpecie

                    daAdapter.Fill(GetDataTableLike)

                End Using

            End Using

        Catch eX As System.Threading.ThreadAbortException
            Throw

        Catch eX As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " & eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' Returns a filled strongly typed DataTable for the Specie table.
    ''' </summary>
    ''' <param name="strOrderBy">Column Name(s) to order the datatable by</param>
    ''' <param name="aspParams">@paramName required in param.Name</param>
    ''' <returns>clsDtSpecie</returns>
    ''' <remarks>
    ''' in param NAME required in the "aspParams.Add( New SqlClient.SqlParameter( "...." ) constructor
    ''' </remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbSpecie.clsDtSpecie

        ' Combines LIKE matching for strings with a caller-supplied sort.
        Try

            '  Setup the initial WHERE and select statement.
            Dim strWHERE As New List(Of String)
            Dim strSql As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"

            '  Add columns to WHERE.
            For Each param As SqlClient.SqlParameter In aspParams
                '  Check that the developer remembered the leading @ in the parameter name.
                If param.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                If TypeOf param.Value Is String Then
                    '  Add the next column
                    strWHERE.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
                Else
                    '  Add the next column
                    strWHERE.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
                End If
            Next

            '  Complete SQL statement.
            If strWHERE.Count > 0 Then strSql &= " WHERE " & Join(strWHERE.ToArray, " AND ")
            ' Only column names, each with an optional ASC or DESC, may appear.
            If Not System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)

                    GetDataTableLikeSort = New clsDtSpecie

                    daAdapter.Fill(GetDataTableLikeSort)

                End Using

            End Using

        Catch eX As System.Threading.ThreadAbortException
            Throw

        Catch eX As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " & eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' Returns a filled strongly typed DataTable for the Specie table.
    ''' </summary>
    ''' <param name="shtfldSpecieCode">@fldSpecieCode Matching Parameter</param>
    ''' <returns>clsDtSpecie</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal shtfldSpecieCode As Short) As clsDbSpecie.clsDtSpecie

        ' Returns zero or more rows with the given fldSpecieCode, in a typed table rather than a
        ' data set.
        Try

            '  select sql statement..
            Dim strSql As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie] WHERE [fldSpecieCode] = @fldSpecieCode"

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)

                    GetDataTable = New clsDtSpecie

                    daAdapter.Fill(GetDataTable)

                End Using

            End Using

        Catch eX As System.Threading.ThreadAbortException
            Throw

        Catch eX As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " & eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' Returns a filled strongly typed DataTable for the Specie table.
    ''' </summary>
    ''' <param name="strOrderBy">Column Name(s) to order the datatable by</param>
    ''' <param name="shtfldSpecieCode">@fldSpecieCode Matching Parameter</param>
    ''' <returns>clsDtSpecie</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal shtfldSpecieCode As Short) As clsDbSpecie.clsDtSpecie

        Try

            ' The same sort rules apply as in the other GetDataTableSort overloads. The check runs
            ' before the SQL text is built.
            If Not System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            '  select sql statement..
            Dim strSql As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie] WHERE [fldSpecieCode] = @fldSpecieCode ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)

                    GetDataTableSort = New clsDtSpecie

                    daAdapter.Fill(GetDataTableSort)

                End Using

            End Using

        Catch eX As System.Threading.ThreadAbortException
            Throw

        Catch eX As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " & eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' Returns a filled strongly typed DataSet for the Specie table.
    ''' </summary>
    ''' <returns>clsDsSpecie</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsSpecie

        ' Same result as the unfiltered data set from GetRecord, but using the caller's
        ' connection, whose open or closed state Fill restores.
        Try

            '  select sql statement..
            Dim strSql As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)

                cmdSelect.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)

                    GetDataSet = New clsDsSpecie

                    ' The name "Specie" is needed so the rows land in the typed table instead of a
                    ' new "Table".
                    daAdapter.Fill(GetDataSet, "Specie")

                End Using

            End Using

        Catch eX As System.Threading.ThreadAbortException
            Throw

        Catch eX As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataSet: Error retrieving data from table ""Specie"": " & eX.Message, eX)
        End Try

    End Function

  End Class
