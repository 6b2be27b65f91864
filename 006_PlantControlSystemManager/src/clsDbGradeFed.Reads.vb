Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbGradeFed

#Region "Methods"

    ''' <summary>
    ''' Checks that a sort clause only holds column names, brackets, dots, commas and sort keywords.
    ''' </summary>
    ''' <param name="strOrderBy">Name of the column(s) used to sort the data table</param>
    ''' <returns>The unchanged sort clause</returns>
    ''' <exception cref="ArgumentException">Sort clause holds characters that are not allowed</exception>
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
        ' The pattern allows column names, each with an optional ASC or DESC, and needs at least
        ' one of them. "[fldGradeFedDescription] DESC, fldGradeFedCode" passes. A semicolon,
        ' quote, dash or parenthesis fails, and so does an empty string.
        If strOrderBy Is Nothing OrElse Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
            ' Every caller runs this inside its Try block. This exception therefore reaches the
            ' caller wrapped in an ApplicationException, with this one as InnerException. When
            ' strOrderBy is Nothing, the message ends right after the colon.
            Throw New ArgumentException("Invalid sort order: " & strOrderBy)
        End If
        ' The clause is returned as given and concatenated after ORDER BY, so SQL Server sees
        ' exactly what passed the pattern.
        Return strOrderBy
    End Function

    ''' <summary>
    ''' Returns a strongly-typed data row from the "GradeFed" database table. The search criteria are combined
    ''' by 'AND'ing them together. If a provided search value is of type "String", then the LIKE operator is
    ''' used; otherwise, the search is done with the equals operator. Normally, this method would not be used
    ''' directly, but would be called by custom methods. The search parameters must be manually built and passed
    ''' in. See the code in this method for an example. Manual building of the search parameters must be done
    ''' in this manner:
    ''' <code>
    ''' Dim al As New List(Of SqlParameter)
    ''' If txtValue.Text.Length > 0 Then al.Add(New SqlParameter("@ValueName", "%" &amp; NameRemoveWildcards(txtValue.Text) &amp; "%"))
    ''' If txtValue.Text.Length > 0 Then al.Add(New SqlParameter("@ValueName", txtValue.Text))
    ''' Return (GetDataRowLike(al.ToArray))
    ''' </code>
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameter objects used to specify the search criteria</param>
    ''' <returns>Strongly-typed DrGradeFed data row with first match, otherwise "Nothing"</returns>
    ''' <exception cref="ApplicationException">General database exception occurred</exception>
    ''' <exception cref="ArgumentException">Invalid parameter name; bad prefix or has reserved characters</exception>
    ''' <exception cref="ArgumentNullException">aspParams value is "Nothing"</exception>
    Friend Overloads Shared Function GetDataRowLike(ParamArray aspParams As SqlParameter()) As clsDrGradeFed

        ' Initialize
        Dim dr As clsDrGradeFed = Nothing ' No Row Yet

        Try

            ' Build SQL SELECT Statement
            Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"
            Dim asFilters As New List(Of String)
            ' ParamArray with no arguments gives an empty array. An explicit Nothing array fails
            ' in this loop with NullReferenceException, which the general handler wraps as
            ' ApplicationException.
            For Each sp As SqlParameter In aspParams
                ' This check runs inside the Try. The general handler catches this
                ' ApplicationException and throws a second one that wraps it. Only the leading "@"
                ' is checked; the rest of the name becomes the column name.
                If Not (sp.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' The operator is chosen from the runtime type of Value, not from SqlDbType. A
                ' String value uses LIKE, so the caller must add any "%" or "_" wildcards itself;
                ' without them LIKE matches the whole value. Nothing, DBNull.Value, numbers and
                ' Booleans use "=".
                If TypeOf (sp.Value) Is String Then
                    ' Trim("@") strips "@" from both ends. For example, "@fldGradeFedDescription"
                    ' with value "%A%" gives "[fldGradeFedDescription] LIKE
                    ' @fldGradeFedDescription". The part after "@" must name a column of GradeFed,
                    ' or SQL Server rejects the statement.
                    asFilters.Add("[" & sp.ParameterName.Trim("@") & "] LIKE " & sp.ParameterName)
                Else
                    ' With DBNull.Value, "=" compares against NULL and, under SQL Server's default
                    ' ANSI_NULLS setting, matches no row.
                    asFilters.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
                End If
            Next
            ' Filters are joined with AND in the order passed. With no parameters there is no
            ' WHERE clause and every row is read.
            If asFilters.Count > 0 Then strSQL &= " WHERE " & Join(asFilters.ToArray, " AND ")

            ' Connection and Command Objects
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                ' ADO.NET lets a SqlParameter belong to only one parameter collection. The
                ' instances added to this command below therefore cannot be passed to another call
                ' as they are. A timeout after the 30 seconds set below raises SqlException, which
                ' arrives as ApplicationException.
                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set Command Timeout
                    scCommand.CommandTimeout = 30

                    ' Add Parameters
                    scCommand.Parameters.AddRange(aspParams)

                    ' Data Adapter
                    Using daAdapter As New SqlDataAdapter(scCommand)

                        ' Load Data Table
                        Using dt As New clsDtGradeFed
                            ' Fill matches result columns to the typed table by name. A column
                            ' name it does not find is added as an extra column, so the SELECT
                            ' list must keep the names clsDtGradeFed defines.
                            daAdapter.Fill(dt)
                            ' Only the first row is kept. Without ORDER BY, SQL Server does not
                            ' define which of several matches comes first. Assigning Rows(0)
                            ' relies on the typed table producing clsDrGradeFed rows.
                            If dt.Rows.Count > 0 Then dr = dt.Rows(0)
                        End Using ' Dispose: DataTable

                    End Using ' Dispose: SqlDataAdapter

                End Using ' Dispose: SqlCommand
                scConnection.Close()
            End Using ' Dispose: SqlConnection

        Catch exThread As System.Threading.ThreadAbortException
            ' Rethrown as is, so a thread abort keeps its type instead of being wrapped by the
            ' general handler below.
            Throw
        Catch ex As Exception
            ' Every other failure (opening the connection, a timeout, SQL errors, a bad parameter
            ' name) becomes an ApplicationException. Its message carries the original message, and
            ' the original exception is kept as InnerException.
            Throw New ApplicationException("clsDbGradeFed.GetDataRow: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try

        ' Reached only when no exception occurred. Nothing means no row matched.
        Return (dr)

    End Function

    ''' <summary>
    ''' Returns a strongly-typed data row from the "GradeFed" database table based on the primary key(s).
    ''' </summary>
    ''' <param name="strfldGradeFedCode">Primary key value</param>
    ''' <returns>Strongly-typed DrGradeFed data row, or Nothing if not found</returns>
    ''' <exception cref="ApplicationException">General database exception occurred</exception>
    ''' <exception cref="ArgumentException">Invalid parameter name; bad prefix or has reserved characters</exception>
    ''' <exception cref="ArgumentNullException">Passed in string value is Nothing</exception>
    Friend Overloads Shared Function GetDataRow(ByVal strfldGradeFedCode As String) As clsDrGradeFed

        ' Initialize
        Dim dr As clsDrGradeFed = Nothing ' No Row Yet

        ' The only filter is on the key column and it always uses "=", so "%" or "_" in the code
        ' are compared literally.
        Try

            ' SQL SELECT
            Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed] WHERE [fldGradeFedCode] = @fldGradeFedCode"

            ' Connection and Command Objects
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                ' AddWithValue below infers NVarChar from the String. If strfldGradeFedCode is
                ' Nothing, the parameter carries no value and SQL Server reports it as not
                ' supplied; that arrives as ApplicationException.
                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set Command Timeout
                    scCommand.CommandTimeout = 30

                    ' Add Parameters
                    scCommand.Parameters.AddWithValue("@fldGradeFedCode", strfldGradeFedCode)

                    ' Data Adapter
                    Using daAdapter As New SqlDataAdapter(scCommand)

                        ' Load Data Table
                        Using dt As New clsDtGradeFed
                            daAdapter.Fill(dt)
                            ' Only the first match is kept; Nothing is returned when the code is
                            ' absent.
                            If dt.Rows.Count > 0 Then dr = dt.Rows(0)
                        End Using ' Dispose: DataTable

                    End Using ' Dispose: SqlDataAdapter

                End Using ' Dispose: SqlCommand
                scConnection.Close()
            End Using ' Dispose: SqlConnection

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataRow: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try

        ' Nothing here means the code was not found.
        Return (dr)

    End Function

    ''' <summary>
    ''' Returns an un-ordered and un-filtered strongly-typed data table containing the entire "GradeFed" database table. The
    ''' DataTable returned can be modified and passed to the Update method to effect changes in the database.
    ''' </summary>
    ''' <returns>Strongly-typed DtGradeFed data table of all data rows</returns>
    ''' <exception cref="ApplicationException">General database exception occurred</exception>
    ''' <exception cref="ArgumentException">Invalid parameter name; bad prefix or has reserved characters</exception>
    ''' <exception cref="ArgumentNullException">Passed in string value is Nothing</exception>
    Friend Overloads Shared Function GetDataTable() As clsDtGradeFed

        ' Initialize
        Dim dt As clsDtGradeFed

        ' Reads every row, with no WHERE or ORDER BY, so row order is whatever SQL Server returns.
        Try

            ' SQL SELECT
            Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

            ' Connection and Command Objects
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set Command Timeout
                    scCommand.CommandTimeout = 30

                    ' Data Adapter
                    Using daAdapter As New SqlDataAdapter(scCommand)

                        ' Load Data Table
                        dt = New clsDtGradeFed
                        ' An empty GradeFed table gives an empty table, not Nothing.
                        daAdapter.Fill(dt)

                    End Using ' Dispose: SqlDataAdapter

                End Using ' Dispose: SqlCommand
                scConnection.Close()
            End Using ' Dispose: SqlConnection

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataTable: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try

        ' dt is assigned before Fill, and every failure leaves through a throw, so only a filled
        ' table is returned.
        Return (dt)

    End Function

    ''' <summary>
    ''' Returns an supplied sort order and un-filtered strongly-typed data table containing the entire "GradeFed" database table. 
    '''	The DataTable returned can be modified and passed to the Update method to effect changes in the database.
    ''' </summary>
    ''' <param name="strOrderBy">Name of the column(s) used to sort the data table</param>
    ''' <returns>Strongly-typed DtGradeFed data table of all sorted data rows</returns>
    ''' <exception cref="ApplicationException">General database exception occurred</exception>
    ''' <exception cref="ArgumentException">Invalid parameter name; bad prefix or has reserved characters</exception>
    ''' <exception cref="ArgumentNullException">Passed in string value is Nothing</exception>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtGradeFed

        ' Initialize
        Dim dt As clsDtGradeFed

        ' ValidateOrderBy runs while the SQL string is built, before the connection is opened, so
        ' a rejected sort clause never reaches the database.
        Try

            ' SQL SELECT
            Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed] ORDER BY " & ValidateOrderBy(strOrderBy)

            ' Connection and Command Objects
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set Command Timeout
                    scCommand.CommandTimeout = 30

                    ' Data Adapter
                    Using daAdapter As New SqlDataAdapter(scCommand)

                        ' Load Data Table
                        dt = New clsDtGradeFed
                        ' Rows arrive in the ORDER BY order and Fill appends them in that order.
                        daAdapter.Fill(dt)

                    End Using ' Dispose: SqlDataAdapter

                End Using ' Dispose: SqlCommand
                scConnection.Close()
            End Using ' Dispose: SqlConnection

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataTable: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try

        Return (dt)

    End Function

    ''' <summary>
    ''' Returns a un-ordered and un-filtered strongly-typed data table containing the entire "GradeFed" database table. The
    ''' This method is convenient in Master-Detail scenarios when the DataTable is used to populate a child DataTable,
    ''' in other words when the method is called, the SqlParameters collection is populated with the WHERE clause parameters
    ''' to filter by (usually a primary key). Passing no parameters is the same as calling the un-filtered version of this method.
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameter objects used to specify the filter criteria.</param>
    ''' <returns>Strongly-typed DtGradeFed data table of all filtered data rows</returns>
    ''' <exception cref="ApplicationException">General database exception occurred</exception>
    ''' <exception cref="ArgumentException">Invalid parameter name; bad prefix or has reserved characters</exception>
    ''' <exception cref="ArgumentNullException">Passed in string value is Nothing</exception>
    Friend Overloads Shared Function GetDataTable(ParamArray aspParams As SqlParameter()) As clsDtGradeFed

        ' Initialize
        Dim dt As clsDtGradeFed

        Try

            ' Build SQL SELECT Statement
            Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"
            Dim asFilters As New List(Of String)
            ' An explicit Nothing array fails here and is wrapped as ApplicationException. No
            ' arguments gives an empty array and no WHERE clause.
            For Each sp As SqlParameter In aspParams
                ' This ApplicationException is caught by the general handler below and wrapped in
                ' a second one.
                If Not (sp.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Every filter here uses "=", even for String values, so "%" and "_" are matched
                ' literally. For example, "@fldGradeFedCode" gives "[fldGradeFedCode] =
                ' @fldGradeFedCode".
                asFilters.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
            Next
            ' With no parameters this returns the same rows as GetDataTable().
            If asFilters.Count > 0 Then strSQL &= " WHERE " & Join(asFilters.ToArray, " AND ")

            ' Connection and Command Objects
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                ' The SqlParameter instances added below stay with this command's collection and
                ' cannot be added to another command as they are.
                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set Command Timeout
                    scCommand.CommandTimeout = 30

                    ' Add Parameters
                    scCommand.Parameters.AddRange(aspParams)

                    ' Data Adapter
                    Using daAdapter As New SqlDataAdapter(scCommand)

                        ' Load Data Table
                        dt = New clsDtGradeFed
                        daAdapter.Fill(dt)

                    End Using ' Dispose: SqlDataAdapter

                End Using ' Dispose: SqlCommand
                scConnection.Close()
            End Using ' Dispose: SqlConnection

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataTable: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try

        Return (dt)

    End Function

    ''' <summary>
    ''' Returns a supplied sort order and un-filtered strongly-typed data table containing the entire "GradeFed" database table. 
    ''' This method is convenient in Master-Detail scenarios when the DataTable is used to populate a child DataTable,
    ''' in other words when the method is called, the SqlParameters collection is populated with the WHERE clause parameters
    ''' to filter by (usually a primary key). Passing no parameters is the same as calling the un-filtered version of this method.
    ''' </summary>
    ''' <param name="strOrderBy">Name of the column(s) used to sort the data table</param>
    ''' <param name="aspParams">Array of SqlParameter objects used to specify the filter criteria</param>
    ''' <returns>Strongly-typed DtGradeFed data table of all sorted and filtered data rows</returns>
    ''' <exception cref="ApplicationException">General database exception occurred</exception>
    ''' <exception cref="ArgumentException">Invalid parameter name; bad prefix or has reserved characters</exception>
    ''' <exception cref="ArgumentNullException">Passed in string value is Nothing</exception>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ParamArray aspParams As SqlParameter()) As clsDtGradeFed

        ' Initialize
        Dim dt As clsDtGradeFed

        Try

            ' Build SQL SELECT Statement
            Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"
            Dim asFilters As New List(Of String)
            For Each sp As SqlParameter In aspParams
                ' The name check comes before ValidateOrderBy, so a bad parameter name is reported
                ' before a bad sort clause.
                If Not (sp.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Exact match only: String values use "=" here, not LIKE.
                asFilters.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
            Next
            If asFilters.Count > 0 Then strSQL &= " WHERE " & Join(asFilters.ToArray, " AND ")
            ' T-SQL requires ORDER BY after WHERE, so the sort clause is appended last.
            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            ' Connection and Command Objects
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set Command Timeout
                    scCommand.CommandTimeout = 30

                    ' Add Parameters
                    scCommand.Parameters.AddRange(aspParams)

                    ' Data Adapter
                    Using daAdapter As New SqlDataAdapter(scCommand)

                        ' Load Data Table
                        dt = New clsDtGradeFed
                        daAdapter.Fill(dt)

                    End Using ' Dispose: SqlDataAdapter

                End Using ' Dispose: SqlCommand
                scConnection.Close()
            End Using ' Dispose: SqlConnection

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataTable: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try

        Return (dt)

    End Function

    ''' <summary>
    ''' Returns a un-ordered and un-filtered strongly-typed data table containing the entire "GradeFed" database table. The
    ''' This method is convenient in Master-Detail scenarios when the DataTable is used to populate a child DataTable,
    ''' in other words when the method is called, the SqlParameters collection is populated with the WHERE clause parameters
    ''' to filter by (usually a primary key). The search criteria are combined
    ''' by 'AND'ing them together. If a provided search value is of type "String", then the LIKE operator is
    ''' used; otherwise, the search is done with the equals operator. Passing no parameters is the same as calling the 
    ''' un-filtered version of this method.
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameter objects used to specify the filter criteria.</param>
    ''' <returns>Strongly-typed DtGradeFed data table of all filtered data rows</returns>
    ''' <exception cref="ApplicationException">General database exception occurred</exception>
    ''' <exception cref="ArgumentException">Invalid parameter name; bad prefix or has reserved characters</exception>
    ''' <exception cref="ArgumentNullException">Passed in string value is Nothing</exception>
    Friend Overloads Shared Function GetDataTableLike(ParamArray aspParams As SqlParameter()) As clsDtGradeFed

        ' Initialize
        Dim dt As clsDtGradeFed

        Try

            ' Build SQL SELECT Statement
            Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"
            Dim asFilters As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not (sp.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' LIKE is chosen only for String values; wildcards must already be part of the
                ' value, such as "%A%".
                If TypeOf (sp.Value) Is String Then
                    asFilters.Add("[" & sp.ParameterName.Trim("@") & "] LIKE " & sp.ParameterName)
                Else
                    asFilters.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
                End If
            Next
            ' With no parameters this returns the same rows as GetDataTable().
            If asFilters.Count > 0 Then strSQL &= " WHERE " & Join(asFilters.ToArray, " AND ")

            ' Connection and Command Objects
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set Command Timeout
                    scCommand.CommandTimeout = 30

                    ' Add Parameters
                    scCommand.Parameters.AddRange(aspParams)

                    ' Data Adapter
                    Using daAdapter As New SqlDataAdapter(scCommand)

                        ' Load Data Table
                        dt = New clsDtGradeFed
                        daAdapter.Fill(dt)

                    End Using ' Dispose: SqlDataAdapter

                End Using ' Dispose: SqlCommand
                scConnection.Close()
            End Using ' Dispose: SqlConnection

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataTable: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try

        Return (dt)

    End Function

    ''' <summary>
    ''' Returns a un-ordered and un-filtered strongly-typed data table containing the entire "GradeFed" database table. The
    ''' This method is convenient in Master-Detail scenarios when the DataTable is used to populate a child DataTable,
    ''' in other words when the method is called, the SqlParameters collection is populated with the WHERE clause parameters
    ''' to filter by (usually a primary key). The search criteria are combined
    ''' by 'AND'ing them together. If a provided search value is of type "String", then the LIKE operator is
    ''' used; otherwise, the search is done with the equals operator. Passing no parameters is the same as calling the 
    ''' un-filtered version of this method.
    ''' </summary>
    ''' <param name="strOrderBy">Name of the column(s) used to sort the data table</param>
    ''' <param name="aspParams">Array of SqlParameter objects used to specify the filter criteria.</param>
    ''' <returns>Strongly-typed DtGradeFed data table of all filtered data rows</returns>
    ''' <exception cref="ApplicationException">General database exception occurred</exception>
    ''' <exception cref="ArgumentException">Invalid parameter name; bad prefix or has reserved characters</exception>
    ''' <exception cref="ArgumentNullException">Passed in string value is Nothing</exception>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ParamArray aspParams As SqlParameter()) As clsDtGradeFed

        ' Initialize
        Dim dt As clsDtGradeFed

        Try

            ' Build SQL SELECT Statement
            Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"
            Dim asFilters As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not (sp.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' A String value selects LIKE, and any other value selects "=". A value of "A%"
                ' matches codes or descriptions that start with A.
                If TypeOf (sp.Value) Is String Then
                    asFilters.Add("[" & sp.ParameterName.Trim("@") & "] LIKE " & sp.ParameterName)
                Else
                    asFilters.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
                End If
            Next
            If asFilters.Count > 0 Then strSQL &= " WHERE " & Join(asFilters.ToArray, " AND ")
            ' Appended after the WHERE clause because T-SQL requires ORDER BY last. Validation
            ' runs after the filter loop, so a bad parameter name is reported first.
            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            ' Connection and Command Objects
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set Command Timeout
                    scCommand.CommandTimeout = 30

                    ' Add Parameters
                    scCommand.Parameters.AddRange(aspParams)

                    ' Data Adapter
                    Using daAdapter As New SqlDataAdapter(scCommand)

                        ' Load Data Table
                        dt = New clsDtGradeFed
                        daAdapter.Fill(dt)

                    End Using ' Dispose: SqlDataAdapter

                End Using ' Dispose: SqlCommand
                scConnection.Close()
            End Using ' Dispose: SqlConnection

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataTable: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try

        Return (dt)

    End Function

    ''' <summary>
    ''' Returns a un-ordered and un-filtered strongly-typed data table containing the entire "GradeFed" database table. The
    ''' primary key arguments are used to filter the data. They can be passed a value or Nothing to ignore.
    ''' </summary>
    ''' <param name="strfldGradeFedCode">Filter by field: "fldGradeFedCode" [String]</param>
    ''' <returns>Strongly-typed DtGradeFed data table of all filtered data rows</returns>
    ''' <exception cref="ApplicationException">General database exception occurred</exception>
    ''' <exception cref="ArgumentException">Invalid parameter name; bad prefix or has reserved characters</exception>
    ''' <exception cref="ArgumentNullException">Passed in string value is Nothing</exception>
    Friend Overloads Shared Function GetDataTable(ByVal strfldGradeFedCode As String) As clsDtGradeFed

        ' Initialize
        Dim dt As clsDtGradeFed

        ' The key filter is always present. A Nothing code is sent without a value and SQL Server
        ' rejects the command, which arrives as ApplicationException. A valid code gives at most
        ' the rows with that exact code.
        Try

            ' SQL SELECT
            Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed] WHERE [fldGradeFedCode] = @fldGradeFedCode"

            ' Connection and Command Objects
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set Command Timeout
                    scCommand.CommandTimeout = 30

                    ' Add Parameters
                    scCommand.Parameters.AddWithValue("@fldGradeFedCode", strfldGradeFedCode)

                    ' Data Adapter
                    Using daAdapter As New SqlDataAdapter(scCommand)

                        ' Load Data Table
                        dt = New clsDtGradeFed
                        daAdapter.Fill(dt)

                    End Using ' Dispose: SqlDataAdapter

                End Using ' Dispose: SqlCommand
                scConnection.Close()
            End Using ' Dispose: SqlConnection

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataTable: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try

        Return (dt)

    End Function

    ''' <summary>
    ''' Returns a supplied sort order and un-filtered strongly-typed data table containing the entire "GradeFed" database table. 
    ''' The primary key arguments are used to filter the data. They can be passed a value or Nothing to ignore.
    ''' </summary>
    ''' <param name="strOrderBy">Name of the column(s) used to sort the data table</param>
    ''' <param name="strfldGradeFedCode">Filter by field: "fldGradeFedCode" [String]</param>
    ''' <returns>Strongly-typed DtGradeFed data table of all sorted and filtered data rows</returns>
    ''' <exception cref="ApplicationException">General database exception occurred</exception>
    ''' <exception cref="ArgumentException">Invalid parameter name; bad prefix or has reserved characters</exception>
    ''' <exception cref="ArgumentNullException">Passed in string value is Nothing</exception>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal strfldGradeFedCode As String) As clsDtGradeFed

        ' Initialize
        Dim dt As clsDtGradeFed

        ' ValidateOrderBy runs while the string is built, before the connection opens. Both a
        ' Nothing code and a rejected sort clause arrive as ApplicationException.
        Try

            ' SQL SELECT
            Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed] WHERE [fldGradeFedCode] = @fldGradeFedCode ORDER BY " & ValidateOrderBy(strOrderBy)

            ' Connection and Command Objects
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set Command Timeout
                    scCommand.CommandTimeout = 30

                    ' Add Parameters
                    scCommand.Parameters.AddWithValue("@fldGradeFedCode", strfldGradeFedCode)

                    ' Data Adapter
                    Using daAdapter As New SqlDataAdapter(scCommand)

                        ' Load Data Table
                        dt = New clsDtGradeFed
                        daAdapter.Fill(dt)

                    End Using ' Dispose: SqlDataAdapter

                End Using ' Dispose: SqlCommand
                scConnection.Close()
            End Using ' Dispose: SqlConnection

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataTable: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try

        Return (dt)

    End Function

    ''' <summary>
    ''' Returns a un-ordered and un-filtered strongly-typed data set containing the entire "GradeFed" database table. The
    ''' DataSet returned has a RowChanged Event that can be used to further effect changes to the database based
    ''' on how the client interacts with the DataSet. The DataSet does not allow row deletions.
    ''' </summary>
    ''' <returns>Strongly-typed DsGradeFed data set of all data rows with row changed events</returns>
    ''' <exception cref="ApplicationException">General database exception occurred</exception>
    ''' <exception cref="ArgumentException">Invalid parameter name; bad prefix or has reserved characters</exception>
    ''' <exception cref="ArgumentNullException">Passed in string value is Nothing</exception>
    Friend Shared Function GetDataSet() As clsDsGradeFed

        ' Initialize
        Dim ds As clsDsGradeFed

        ' Reads every row into the typed data set, with no WHERE or ORDER BY.
        Try

            ' SQL SELECT
            Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

            ' Connection and Command Objects
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set Command Timeout
                    scCommand.CommandTimeout = 30

                    ' Data Adapter
                    Using daAdapter As New SqlDataAdapter(scCommand)

                        ' Load Data Set
                        ds = New clsDsGradeFed
                        ' "GradeFed" is the source table name used for table mapping. If
                        ' clsDsGradeFed already holds a table with that name, Fill loads it;
                        ' otherwise Fill adds a new table with that name.
                        daAdapter.Fill(ds, "GradeFed")

                    End Using ' Dispose: SqlDataAdapter

                End Using ' Dispose: SqlCommand
                scConnection.Close()
            End Using ' Dispose: SqlConnection

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataSet: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try

        Return (ds)

    End Function

    ''' <summary>
    ''' Returns a supplied sort order and un-filtered strongly-typed data set containing the entire "GradeFed" database table.
    ''' The DataSet returned has a RowChanged Event that can be used to further effect changes to the database based
    ''' on how the client interacts with the DataSet. The DataSet does not allow row deletions.
    ''' </summary>
    ''' <param name="strOrderBy">Name of the column(s) used to sort the data table</param>
    ''' <returns>Strongly-typed DsGradeFed data set of all sorted data rows with row changed events</returns>
    ''' <exception cref="ApplicationException">General database exception occurred</exception>
    ''' <exception cref="ArgumentException">Invalid parameter name; bad prefix or has reserved characters</exception>
    ''' <exception cref="ArgumentNullException">Passed in string value is Nothing</exception>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsGradeFed

        ' Initialize
        Dim ds As clsDsGradeFed

        ' A rejected sort clause is wrapped as ApplicationException before any connection is
        ' opened.
        Try

            ' SQL SELECT
            Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed] ORDER BY " & ValidateOrderBy(strOrderBy)

            ' Connection and Command Objects
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set Command Timeout
                    scCommand.CommandTimeout = 30

                    ' Data Adapter
                    Using daAdapter As New SqlDataAdapter(scCommand)

                        ' Load Data Set
                        ds = New clsDsGradeFed
                        ' The rows go to the data set table named "GradeFed", in ORDER BY order.
                        daAdapter.Fill(ds, "GradeFed")

                    End Using ' Dispose: SqlDataAdapter

                End Using ' Dispose: SqlCommand
                scConnection.Close()
            End Using ' Dispose: SqlConnection

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataSet: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try

        Return (ds)

    End Function

    ''' <summary>
    ''' Returns a un-ordered and filtered strongly-typed data set containing the entire "GradeFed" database table.
    ''' This method is convenient in Master-Detail scenarios when the "DataSet" is used to populate a child "DataSet",
    ''' in other words when the method is called, the SqlParameters collection is populated with the WHERE clause parameters
    ''' to filter by (usually a primary key). Passing no parameters is the same as calling the un-filtered version of this method.
    ''' The DataSet returned has a RowChanged Event that can be used to further effect changes to the database based
    ''' on how the client interacts with the DataSet. The DataSet does not allow row deletions.
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameter objects used to specify the filter criteria</param>
    ''' <returns>Strongly-typed DsGradeFed data set of all filtered data rows with row changed events</returns>
    ''' <exception cref="ApplicationException">General database exception occurred</exception>
    ''' <exception cref="ArgumentException">Invalid parameter name; bad prefix or has reserved characters</exception>
    ''' <exception cref="ArgumentNullException">Passed in string value is Nothing</exception>
    Friend Shared Function GetDataSet(ParamArray aspParams As SqlParameter()) As clsDsGradeFed

        ' Initialize
        Dim ds As clsDsGradeFed

        Try

            ' Build SQL SELECT Statement
            Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"
            Dim asFilters As New List(Of String)
            For Each sp As SqlParameter In aspParams
                ' This ApplicationException is wrapped again by the general handler below.
                If Not (sp.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Exact match only: String values use "=", so wildcards are compared literally.
                asFilters.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
            Next
            If asFilters.Count > 0 Then strSQL &= " WHERE " & Join(asFilters.ToArray, " AND ")

            ' Connection and Command Objects
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set Command Timeout
                    scCommand.CommandTimeout = 30

                    ' Add Parameters
                    scCommand.Parameters.AddRange(aspParams)

                    ' Data Adapter
                    Using daAdapter As New SqlDataAdapter(scCommand)

                        ' Load Data Set
                        ds = New clsDsGradeFed
                        ' The data set table named "GradeFed" receives the filtered rows. With no
                        ' parameters, it receives every row.
                        daAdapter.Fill(ds, "GradeFed")

                    End Using ' Dispose: SqlDataAdapter

                End Using ' Dispose: SqlCommand
                scConnection.Close()
            End Using ' Dispose: SqlConnection

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataSet: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try

        Return (ds)

    End Function

    ''' <summary>
    ''' Returns a supplied sort order and filtered strongly-typed data set containing the entire "GradeFed" database table.
    ''' This method is convenient in Master-Detail scenarios when the "DataSet" is used to populate a child "DataSet",
    ''' in other words when the method is called, the SqlParameters collection is populated with the WHERE clause parameters
    ''' to filter by (usually a primary key). Passing no parameters is the same as calling the unfiltered version of this method.
    ''' The DataSet returned has a RowChanged Event that can be used to further effect changes to the database based
    ''' on how the client interacts with the DataSet. The DataSet does not allow row deletions.
    ''' </summary>
    ''' <param name="strOrderBy">Name of the column(s) used to sort the data table</param>
    ''' <param name="aspParams">Array of SqlParameter objects used to specify the filter criteria</param>
    ''' <returns>Strongly-typed DsGradeFed data set of all filtered data rows with row changed events</returns>
    ''' <exception cref="ApplicationException">General database exception occurred</exception>
    ''' <exception cref="ArgumentException">Invalid parameter name; bad prefix or has reserved characters</exception>
    ''' <exception cref="ArgumentNullException">Passed in string value is Nothing</exception>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ParamArray aspParams As SqlParameter()) As clsDsGradeFed

        ' Initialize
        Dim ds As clsDsGradeFed

        Try

            ' Build SQL SELECT Statement
            Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"
            Dim asFilters As New List(Of String)
            For Each sp As SqlParameter In aspParams
                ' The name check runs before ValidateOrderBy, so parameter-name errors are
                ' reported first.
                If Not (sp.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                asFilters.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
            Next
            If asFilters.Count > 0 Then strSQL &= " WHERE " & Join(asFilters.ToArray, " AND ")
            ' ORDER BY is appended after the optional WHERE clause, as T-SQL requires.
            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            ' Connection and Command Objects
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set Command Timeout
                    scCommand.CommandTimeout = 30

                    ' Add Parameters
                    scCommand.Parameters.AddRange(aspParams)

                    ' Data Adapter
                    Using daAdapter As New SqlDataAdapter(scCommand)

                        ' Load Data Set
                        ds = New clsDsGradeFed
                        daAdapter.Fill(ds, "GradeFed")

                    End Using ' Dispose: SqlDataAdapter

                End Using ' Dispose: SqlCommand
                scConnection.Close()
            End Using ' Dispose: SqlConnection

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataSet: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try

        Return (ds)

    End Function

    ''' <summary>
    ''' Returns a un-ordered and filtered strongly-typed data set containing the entire "GradeFed" database table.
    ''' This method is convenient in Master-Detail scenarios when the "DataSet" is used to populate a child "DataSet",
    ''' in other words when the method is called, the SqlParameters collection is populated with the WHERE clause parameters
    ''' to filter by (usually a primary key). The search criteria are combined
    ''' by 'AND'ing them together. If a provided search value is of type "String", then the LIKE operator is
    ''' used; otherwise, the search is done with the equals operator. Passing no parameters is the same as calling the 
    ''' un-filtered version of this method.
    ''' The DataSet returned has a RowChanged Event that can be used to further effect changes to the database based
    ''' on how the client interacts with the DataSet. The DataSet does not allow row deletions.
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameter objects used to specify the filter criteria</param>
    ''' <returns>Strongly-typed DsGradeFed data set of all filtered data rows with row changed events</returns>
    ''' <exception cref="ApplicationException">General database exception occurred</exception>
    ''' <exception cref="ArgumentException">Invalid parameter name; bad prefix or has reserved characters</exception>
    ''' <exception cref="ArgumentNullException">Passed in string value is Nothing</exception>
    Friend Shared Function GetDataSetLike(ParamArray aspParams As SqlParameter()) As clsDsGradeFed

        ' Initialize
        Dim ds As clsDsGradeFed

        Try

            ' Build SQL SELECT Statement
            Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"
            Dim asFilters As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not (sp.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' LIKE is used only for String values, and the caller supplies the wildcards.
                ' Nothing, DBNull.Value and non-string values use "=".
                If TypeOf (sp.Value) Is String Then
                    asFilters.Add("[" & sp.ParameterName.Trim("@") & "] LIKE " & sp.ParameterName)
                Else
                    asFilters.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
                End If
            Next
            ' Filters are joined with AND. With no parameters the whole table is loaded.
            If asFilters.Count > 0 Then strSQL &= " WHERE " & Join(asFilters.ToArray, " AND ")

            ' Connection and Command Objects
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set Command Timeout
                    scCommand.CommandTimeout = 30

                    ' Add Parameters
                    scCommand.Parameters.AddRange(aspParams)

                    ' Data Adapter
                    Using daAdapter As New SqlDataAdapter(scCommand)

                        ' Load Data Set
                        ds = New clsDsGradeFed
                        ' The filtered rows go to the data set table named "GradeFed"; no match
                        ' leaves it empty.
                        daAdapter.Fill(ds, "GradeFed")

                    End Using ' Dispose: SqlDataAdapter

                End Using ' Dispose: SqlCommand
                scConnection.Close()
            End Using ' Dispose: SqlConnection

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataSet: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try

        Return (ds)

    End Function

#End Region

End Class
