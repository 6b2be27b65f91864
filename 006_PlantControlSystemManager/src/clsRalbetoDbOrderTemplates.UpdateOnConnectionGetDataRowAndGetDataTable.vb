' Reads and updates rows of the OrderTemplates table on SQL Server through shared methods that
' build parameterized SQL text. The Update overloads run on an open connection that the caller
' supplies, optionally inside the caller's transaction. They set the three non-key columns from
' separate values, from a typed row, or only the columns named by the supplied parameters. The
' read methods open their own connection and fill a new clsRalbetoDtOrderTemplates, then return
' either the table or only its first row; filters come from parameter names and are joined by AND,
' using equality, or LIKE for strings in the Like variants. Sort text passes through
' FormatSortExpression before it reaches ORDER BY, and failures other than ThreadAbortException
' are rethrown as ApplicationException with the inner exception kept.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbOrderTemplates
    Inherits Object

    ''' <summary>
    ''' Updates the record whose OrderTemplateID equals intOrderTemplateID and writes all three
    ''' other columns. The connection must already be open, because ExecuteNonQuery needs an open
    ''' connection and this method never opens or closes it. An ID that matches no record updates
    ''' zero rows without an error, since the affected-row count is discarded.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intOrderTemplateID As Integer, ByVal blnOrderTemplateActive As Boolean, ByVal strOrderTemplateDescription As String, ByVal intCompanyID As Integer)
        Try
            Dim srCommand As String = "UPDATE [OrderTemplates]" & " SET [OrderTemplateActive] = @OrderTemplateActive" & ", [OrderTemplateDescription] = @OrderTemplateDescription" & ", [CompanyID] = @CompanyID" & " WHERE [OrderTemplateID] = @OrderTemplateID"
            Using cmdCommand As SqlCommand = New SqlCommand(srCommand, scConnection)
                ' CommandTimeout counts seconds, so a statement still running after 15 seconds
                ' fails and is reported through the catch below.
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.Add("@OrderTemplateID", SqlDbType.Int).Value = intOrderTemplateID
                cmdCommand.Parameters.Add("@OrderTemplateActive", SqlDbType.Bit).Value = blnOrderTemplateActive
                ' No size is given for the VarChar parameter, so SqlClient sizes it from the
                ' length of the description value at execution time.
                cmdCommand.Parameters.Add("@OrderTemplateDescription", SqlDbType.VarChar).Value = strOrderTemplateDescription
                cmdCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
                cmdCommand.ExecuteNonQuery()
            End Using
        Catch excError As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so that an aborting thread is not
            ' presented as a data error by the general handler below.
            Throw
        Catch excError As Exception
            ' Any other failure, such as a timeout or a closed connection, is wrapped with the
            ' method and table name in the message, and the original is kept as InnerException for
            ' callers that need the SqlException details.
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Update: Error updating record in table ""OrderTemplates"": " & excError.Message, excError)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same statement as the value overload, but the values come from the typed row
    ''' through the FieldName constants. The row's current values, its key included, therefore
    ''' decide which record changes, and a DBNull in the row is sent as SQL NULL.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrOrderTemplates)
        Try
            Dim strCommand As String = "UPDATE [OrderTemplates]" & " SET [OrderTemplateActive] = @OrderTemplateActive" & ", [OrderTemplateDescription] = @OrderTemplateDescription" & ", [CompanyID] = @CompanyID" & " WHERE [OrderTemplateID] = @OrderTemplateID"
            Using cmdCommand As SqlCommand = New SqlCommand(strCommand, scConnection)
                cmdCommand.CommandTimeout = 15
                ' The key is read from the row itself, so if the row's ID column was edited, a
                ' different record or none at all is updated.
                cmdCommand.Parameters.Add("@OrderTemplateID", SqlDbType.Int).Value = drRow(FieldNameOrderTemplateID)
                cmdCommand.Parameters.Add("@OrderTemplateActive", SqlDbType.Bit).Value = drRow(FieldNameOrderTemplateActive)
                cmdCommand.Parameters.Add("@OrderTemplateDescription", SqlDbType.VarChar).Value = drRow(FieldNameOrderTemplateDescription)
                cmdCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow(FieldNameCompanyID)
                cmdCommand.ExecuteNonQuery()
            End Using
        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Update: Error updating record in table ""OrderTemplates"": " & excError.Message, excError)
        End Try
    End Sub

    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intOrderTemplateID As Integer, ByVal ParamArray aspParams As SqlParameter())
        Dim listFields As List(Of String) = New List(Of String)

        Try
            For Each spParam As SqlParameter In aspParams
                ' The leading '@' is required because the same name is written into the SQL as the
                ' placeholder; without it the assignment would refer to a bare identifier rather
                ' than a parameter.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Builds one "[Column] = @Column" assignment per parameter, in the order the
                ' arguments were passed.
                listFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "]" & " = " & spParam.ParameterName)
            Next

            ' With no parameters the SET list is empty, so the server rejects the text and the
            ' error surfaces as the ApplicationException below.
            Dim strSQL As String = "UPDATE [OrderTemplates]" & " SET " & String.Join(", ", listFields.ToArray()) & " WHERE [OrderTemplateID] = @OrderTemplateID"

            Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 15
                ' The key is added as its own parameter, so aspParams must not also contain
                ' @OrderTemplateID; the server rejects a parameter name declared twice.
                cmdCommand.Parameters.Add("@OrderTemplateID", SqlDbType.Int).Value = intOrderTemplateID
                ' Adds the caller's own parameter objects, so their declared types and values are
                ' sent exactly as given.
                cmdCommand.Parameters.AddRange(aspParams)
                cmdCommand.ExecuteNonQuery()
            End Using
        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Update: Error updating record in table ""OrderTemplates"": " & excError.Message, excError)
        End Try
    End Sub

    ''' <summary>
    ''' Transaction variant of the value Update. Passing stTransaction to the SqlCommand enlists the
    ''' statement in it, which SqlClient requires whenever the connection has a pending local
    ''' transaction. Commit and rollback stay with the caller, so the change lasts only once the
    ''' caller commits.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,
        ByVal intOrderTemplateID As Integer,
        ByVal blnOrderTemplateActive As Boolean,
        ByVal strOrderTemplateDescription As String,
        ByVal intCompanyID As Integer
    )
        Try
            Dim strCommand As String = "UPDATE [OrderTemplates]" & " SET [OrderTemplateActive] = @OrderTemplateActive" & ", [OrderTemplateDescription] = @OrderTemplateDescription" & ", [CompanyID] = @CompanyID" & " WHERE [OrderTemplateID] = @OrderTemplateID"
            Using cmdCommand As SqlCommand = New SqlCommand(strCommand, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.Add("@OrderTemplateID", SqlDbType.Int).Value = intOrderTemplateID
                cmdCommand.Parameters.Add("@OrderTemplateActive", SqlDbType.Bit).Value = blnOrderTemplateActive
                cmdCommand.Parameters.Add("@OrderTemplateDescription", SqlDbType.VarChar).Value = strOrderTemplateDescription
                cmdCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
                cmdCommand.ExecuteNonQuery()
            End Using
        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Update: Error updating record in table ""OrderTemplates"": " & excError.Message, excError)
        End Try
    End Sub

    ''' <summary>
    ''' Transaction variant of the row-based Update: it uses the same column mapping from the
    ''' FieldName constants, and the command joins stTransaction so that it rolls back together with
    ''' the caller's other work.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrOrderTemplates)
        Try
            Dim strCommand As String = "UPDATE [OrderTemplates]" & " SET [OrderTemplateActive] = @OrderTemplateActive" & ", [OrderTemplateDescription] = @OrderTemplateDescription" & ", [CompanyID] = @CompanyID" & " WHERE [OrderTemplateID] = @OrderTemplateID"
            Using cmdCommand As SqlCommand = New SqlCommand(strCommand, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.Add("@OrderTemplateID", SqlDbType.Int).Value = drRow(FieldNameOrderTemplateID)
                cmdCommand.Parameters.Add("@OrderTemplateActive", SqlDbType.Bit).Value = drRow(FieldNameOrderTemplateActive)
                cmdCommand.Parameters.Add("@OrderTemplateDescription", SqlDbType.VarChar).Value = drRow(FieldNameOrderTemplateDescription)
                cmdCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow(FieldNameCompanyID)
                cmdCommand.ExecuteNonQuery()
            End Using
        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Update: Error updating record in table ""OrderTemplates"": " & excError.Message, excError)
        End Try
    End Sub

    ''' <summary>
    ''' Transaction variant of the parameter-driven Update, with the same '@' check and SET-list
    ''' building and the command enlisted in stTransaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intOrderTemplateID As Integer, ByVal ParamArray aspParams As SqlParameter())
        Dim listFields As List(Of String) = New List(Of String)

        Try
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' A missing '@' throws before any SQL runs, so the caller's transaction receives
                ' no statement from this call.
                listFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "]" & " = " & spParam.ParameterName)
            Next

            Dim strSQL As String = "UPDATE [OrderTemplates]" & " SET " & String.Join(", ", listFields.ToArray()) & " WHERE [OrderTemplateID] = @OrderTemplateID"

            Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.Add("@OrderTemplateID", SqlDbType.Int).Value = intOrderTemplateID
                cmdCommand.Parameters.AddRange(aspParams)
                cmdCommand.ExecuteNonQuery()
            End Using
        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Update: Error updating record in table ""OrderTemplates"": " & excError.Message, excError)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first row of an unfiltered SELECT over the whole table, or Nothing when the
    ''' table is empty. Without ORDER BY the server decides which row comes first, so callers cannot
    ''' rely on getting a particular record.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsRalbetoDrOrderTemplates
        Dim drRow As clsRalbetoDrOrderTemplates = Nothing

        Try
            Dim strCommand As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"
            ' Each read opens and disposes its own connection from Connection.RalbetoConnectionString,
            ' so it runs outside any connection or transaction passed to the Update overloads.
            Using cnConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmdCommand As SqlCommand = New SqlCommand(strCommand, cnConnection)
                    cmdCommand.CommandTimeout = 15
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
                        Using dtTable As clsRalbetoDtOrderTemplates = New clsRalbetoDtOrderTemplates
                            ' Fill loads every returned row into memory, even though only the
                            ' first one is kept.
                            daAdapter.Fill(dtTable)

                            ' The Count check leaves drRow as Nothing for an empty result instead
                            ' of indexing a row that does not exist.
                            If dtTable.Rows.Count > 0 Then
                                drRow = dtTable.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                ' Close is called explicitly, but disposing the connection at End Using also
                ' closes it, including when an exception leaves the block.
                cnConnection.Close()
            End Using
        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataRow: Error retrieving data from table ""OrderTemplates"": " & excError.Message, excError)
        End Try

        Return drRow
    End Function

    ''' <summary>
    ''' Returns the first row that matches all supplied parameters joined by AND, or Nothing when no
    ''' row matches. With no parameters the WHERE clause is left out, and the method behaves like
    ''' the parameterless GetDataRow.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDrOrderTemplates
        Dim drRow As clsRalbetoDrOrderTemplates = Nothing

        Try
            Dim strCommand As String
            Dim listFields As New List(Of String)

            strCommand = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Trim removes '@' from both ends, so "@CompanyID" yields "[CompanyID] =
                ' @CompanyID". Two parameters give "... WHERE [OrderTemplateActive] =
                ' @OrderTemplateActive AND [CompanyID] = @CompanyID".
                listFields.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " = " & spParam.ParameterName)
            Next

            If listFields.Count > 0 Then
                ' Join here is the Visual Basic Strings.Join, which takes the array first and the
                ' separator second.
                strCommand = strCommand & " WHERE " & Join(listFields.ToArray(), " AND ")
            End If

            Using cnConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmdCommand As SqlCommand = New SqlCommand(strCommand, cnConnection)
                    cmdCommand.CommandTimeout = 15
                    ' Every placeholder in the text has a matching parameter, because each
                    ' placeholder was built from that parameter's own name.
                    cmdCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
                        Using dtTable As clsRalbetoDtOrderTemplates = New clsRalbetoDtOrderTemplates
                            daAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                drRow = dtTable.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataRow: Error retrieving data from table ""OrderTemplates"": " & excError.Message, excError)
        End Try

        Return drRow
    End Function

    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDrOrderTemplates
        Dim drRow As clsRalbetoDrOrderTemplates = Nothing

        Try
            Dim strCommand As String
            Dim listFields As New List(Of String)

            strCommand = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The choice depends on the runtime type of Value: a String gives LIKE, while
                ' numbers, booleans, DBNull and Nothing give equality.
                If TypeOf spParam.Value Is String Then
                    listFields.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " LIKE " & spParam.ParameterName)
                Else
                    listFields.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " = " & spParam.ParameterName)
                End If
            Next

            If listFields.Count > 0 Then
                strCommand = strCommand & " WHERE " & Join(listFields.ToArray(), " AND ")
            End If

            Using cnConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmdCommand As SqlCommand = New SqlCommand(strCommand, cnConnection)
                    cmdCommand.CommandTimeout = 15
                    cmdCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
                        Using dtTable As clsRalbetoDtOrderTemplates = New clsRalbetoDtOrderTemplates
                            daAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                drRow = dtTable.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataRow: Error retrieving data from table ""OrderTemplates"": " & excError.Message, excError)
        End Try

        Return drRow
    End Function

    ''' <summary>
    ''' Looks up a row by key. AddWithValue infers an int parameter from the Integer argument, and
    ''' the method returns Nothing when no record has that ID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal intOrderTemplateID As Integer) As clsRalbetoDrOrderTemplates
        Dim drRow As clsRalbetoDrOrderTemplates = Nothing

        Try
            Dim strCommand As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates] WHERE [OrderTemplateID] = @OrderTemplateID"
            Using cnConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmdCommand As SqlCommand = New SqlCommand(strCommand, cnConnection)
                    cmdCommand.CommandTimeout = 15
                    cmdCommand.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
                        Using dtTable As clsRalbetoDtOrderTemplates = New clsRalbetoDtOrderTemplates
                            daAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                ' If OrderTemplateID is unique, at most one row comes back, so
                                ' taking row 0 discards nothing.
                                drRow = dtTable.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataRow: Error retrieving data from table ""OrderTemplates"": " & excError.Message, excError)
        End Try

        Return drRow
    End Function

    ''' <summary>
    ''' Returns every row in a new clsRalbetoDtOrderTemplates. Unlike in the GetDataRow methods, the
    ''' table is not in a Using block, because it is handed to the caller, who then owns and
    ''' disposes it.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsRalbetoDtOrderTemplates
        Dim dtTable As clsRalbetoDtOrderTemplates

        Try
            Dim strCommand As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"
            Using cnConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmdCommand As SqlCommand = New SqlCommand(strCommand, cnConnection)
                    cmdCommand.CommandTimeout = 15
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
                        dtTable = New clsRalbetoDtOrderTemplates
                        ' If Fill throws, the catch rethrows, so a partly filled table is never
                        ' returned.
                        daAdapter.Fill(dtTable)
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataTable: Error retrieving data from table ""OrderTemplates"": " & excError.Message, excError)
        End Try

        Return dtTable
    End Function

    ''' <summary>
    ''' Checks a comma-separated sort list and rewrites it as bracketed known column names with ASC
    ''' or DESC in upper case, throwing ApplicationException for anything else. The output is built
    ''' only from the four column constants and the two directions, so nothing else from strOrderBy
    ''' reaches the ORDER BY clause.
    ''' </summary>
    Private Shared Function FormatSortExpression(ByVal strOrderBy As String) As String
        Dim astrColumns As String() = {FieldNameOrderTemplateID, FieldNameOrderTemplateActive, FieldNameOrderTemplateDescription, FieldNameCompanyID}
        Dim listItems As New List(Of String)

        ' Splitting on commas means an empty string, a trailing comma or ",," produce an empty
        ' item, which fails the pattern and raises the exception.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Each item must be one word-character column name, optionally in brackets, optionally
            ' followed by ASC or DESC, with whitespace allowed around it. For example, "
            ' [CompanyID] desc" matches with col "CompanyID" and dir "desc", while "a b" and "a+b"
            ' fail.
            Dim mtMatch As Match = Regex.Match(strItem, "^\s*(?:\[(?<col>\w+)\]|(?<col>\w+))(?:\s+(?<dir>ASC|DESC))?\s*$", RegexOptions.IgnoreCase)
            If Not mtMatch.Success Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            Dim strColumn As String = Nothing
            For Each strKnown As String In astrColumns
                ' The comparison ignores case and strColumn takes the known spelling, so
                ' "companyid" is written out with the casing held in FieldNameCompanyID.
                If String.Equals(strKnown, mtMatch.Groups("col").Value, StringComparison.OrdinalIgnoreCase) Then
                    strColumn = strKnown
                End If
            Next
            If strColumn Is Nothing Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' For the item " orderTemplateID desc", this gives the FieldNameOrderTemplateID value
            ' in brackets followed by " DESC". An item without a direction gets none, which leaves
            ' the server default of ascending order.
            Dim strItemSql As String = "[" & strColumn & "]"
            If mtMatch.Groups("dir").Success Then
                strItemSql = strItemSql & " " & mtMatch.Groups("dir").Value.ToUpperInvariant()
            End If
            listItems.Add(strItemSql)
        Next

        ' Items keep their input order, so the first item is the primary sort key.
        Return String.Join(", ", listItems.ToArray())
    End Function

    ''' <summary>
    ''' Returns all rows ordered by strOrderBy after it has been checked. A non-null value that
    ''' fails FormatSortExpression raises an ApplicationException, which the catch below wraps
    ''' again, leaving the original message in InnerException.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtOrderTemplates
        Dim dtTable As clsRalbetoDtOrderTemplates

        Try
            ' Nothing skips the check and is passed unchanged to OrderByTerm, which decides the
            ' ORDER BY term in that case.
            If strOrderBy IsNot Nothing Then
                strOrderBy = FormatSortExpression(strOrderBy)
            End If

            Dim strCommand As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates] ORDER BY " & OrderByTerm(strOrderBy)
            Using cnConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmdCommand As SqlCommand = New SqlCommand(strCommand, cnConnection)
                    cmdCommand.CommandTimeout = 15
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
                        dtTable = New clsRalbetoDtOrderTemplates
                        daAdapter.Fill(dtTable)
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataTable: Error retrieving data from table ""OrderTemplates"": " & excError.Message, excError)
        End Try

        Return dtTable
    End Function

    ''' <summary>
    ''' Returns all rows that match every parameter by equality, or the whole table when no
    ''' parameters are given. The result is a new table owned by the caller, and it is empty rather
    ''' than Nothing when nothing matches.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtOrderTemplates
        Dim dtTable As clsRalbetoDtOrderTemplates

        Try
            Dim strCommand As String
            Dim listFields As New List(Of String)

            strCommand = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                listFields.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " = " & spParam.ParameterName)
            Next

            If listFields.Count > 0 Then
                strCommand = strCommand & " WHERE " & Join(listFields.ToArray(), " AND ")
            End If

            Using cnConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmdCommand As SqlCommand = New SqlCommand(strCommand, cnConnection)
                    cmdCommand.CommandTimeout = 15
                    cmdCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
                        dtTable = New clsRalbetoDtOrderTemplates
                        daAdapter.Fill(dtTable)
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataTable: Error retrieving data from table ""OrderTemplates"": " & excError.Message, excError)
        End Try

        Return dtTable
    End Function

    ''' <summary>
    ''' Combines the equality filter of GetDataTable with a checked sort and returns every matching
    ''' row in the requested order.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtOrderTemplates
        Dim dtTable As clsRalbetoDtOrderTemplates

        Try
            Dim strCommand As String
            Dim listFields As New List(Of String)

            strCommand = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                listFields.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " = " & spParam.ParameterName)
            Next

            ' WHERE is added before ORDER BY, because SQL requires the clauses in that order.
            If listFields.Count > 0 Then
                strCommand = strCommand & " WHERE " & Join(listFields.ToArray(), " AND ")
            End If

            If strOrderBy IsNot Nothing Then
                strOrderBy = FormatSortExpression(strOrderBy)
            End If

            ' As in the unfiltered sort, a Nothing strOrderBy reaches OrderByTerm without being
            ' checked.
            strCommand = strCommand & " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmdCommand As SqlCommand = New SqlCommand(strCommand, cnConnection)
                    cmdCommand.CommandTimeout = 15
                    cmdCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
                        dtTable = New clsRalbetoDtOrderTemplates
                        daAdapter.Fill(dtTable)
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataTable: Error retrieving data from table ""OrderTemplates"": " & excError.Message, excError)
        End Try

        Return dtTable
    End Function

    ''' <summary>
    ''' Table counterpart of GetDataRowLike: string parameters become LIKE tests, others become
    ''' equality tests, the tests are joined by AND, and all matching rows are returned.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtOrderTemplates
        Dim dtTable As clsRalbetoDtOrderTemplates

        Try
            Dim strCommand As String
            Dim listFields As New List(Of String)

            strCommand = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    listFields.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " LIKE " & spParam.ParameterName)
                Else
                    ' A DBNull value lands here and matches no rows, because NULL never compares
                    ' equal under SQL's default NULL rules.
                    listFields.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " = " & spParam.ParameterName)
                End If
            Next

            If listFields.Count > 0 Then
                strCommand = strCommand & " WHERE " & Join(listFields.ToArray(), " AND ")
            End If

            Using cnConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmdCommand As SqlCommand = New SqlCommand(strCommand, cnConnection)
                    cmdCommand.CommandTimeout = 15
                    ' Parameters are added once the text is final; SqlClient binds them by name,
                    ' so their order in aspParams does not matter.
                    cmdCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
                        dtTable = New clsRalbetoDtOrderTemplates
                        daAdapter.Fill(dtTable)
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataTable: Error retrieving data from table ""OrderTemplates"": " & excError.Message, excError)
        End Try

        Return dtTable
    End Function

End Class
