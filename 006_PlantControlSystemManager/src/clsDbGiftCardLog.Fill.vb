' Loads rows of the GiftCardLog table into a caller's DataSet through a family of shared Fill,
' FillSort, FillLike and FillLikeSort overloads. The overloads differ in where the connection
' comes from, whether a transaction is attached, how rows are filtered and whether an ORDER BY is
' appended. Every overload builds one SELECT of the same seven columns, optionally adds a WHERE
' clause built from SqlParameter names or the GiftCardLogID key, and runs it through a
' SqlDataAdapter into the DataSet table named GiftCardLog. Sorted variants first pass the caller's
' order text through CheckOrderBy, which must accept it before it is concatenated into the SQL.
' Overloads without a connection argument open and dispose their own connection; the rest use the
' caller's connection and, where given, its transaction.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbGiftCardLog

    ''' <summary>
    ''' Whitelist for CheckOrderBy, matched case-insensitively against the bare column name after
    ''' any table prefix and brackets are removed. A column added to the SELECT lists below can be
    ''' sorted on only once its bare name is listed here.
    ''' </summary>
    Private Shared ReadOnly astrSortColumns() As String = { _
        "GiftCardLogID", "GiftCardID", "TimestampUTC", "Operation", _
        "AmountAdded", "AmountDeducted", "NewBalance" _
    }

    ''' <summary>
    ''' Accepts a comma-separated ORDER BY list only if every term is one whitelisted column,
    ''' optionally followed by ASC or DESC. It returns the input unchanged, so callers append
    ''' exactly the text that was checked. Example: "TimestampUTC DESC, [GiftCardLog].[Operation]"
    ''' passes, because the first term splits into two parts ending in DESC and the second reduces
    ''' to Operation. "NewBalance DESC NULLS" fails because it splits into three parts.
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Nothing is rejected here before Split is reached. An empty string is not caught here; it
        ' fails below, because its single empty term splits into zero parts.
        If strOrderBy Is Nothing Then
            Throw New ApplicationException("Sort expression missing.")
        End If

        ' Each comma-separated piece is one sort key. A trailing comma, as in "Operation,",
        ' produces an empty final term that fails validation and rejects the whole list.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Any whitespace separates the column from its direction, and RemoveEmptyEntries
            ' tolerates leading, trailing or repeated blanks. So " Operation   asc " gives exactly
            ' the two parts "Operation" and "asc".
            Dim astrParts() As String = strTerm.Split( _
                New [Char]() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, _
                StringSplitOptions.RemoveEmptyEntries)
            ' A term is well-formed with one part, or with two parts whose second is ASC or DESC
            ' in any letter case. Zero parts, or three or more, leave it invalid without the
            ' column lookup running.
            Dim blnValid As Boolean = _
                astrParts.Length = 1 OrElse _
                (astrParts.Length = 2 AndAlso _
                    (String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
                     String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase)))

            If blnValid Then
                Dim strColumn As String = astrParts(0)
                ' A qualified name is reduced to the bare column. "[GiftCardLog]." is 14
                ' characters and "GiftCardLog." is 12, so each Substring drops exactly its prefix,
                ' matched in either letter case.
                If strColumn.StartsWith("[GiftCardLog].", StringComparison.OrdinalIgnoreCase) Then
                    strColumn = strColumn.Substring(14)
                ElseIf strColumn.StartsWith("GiftCardLog.", StringComparison.OrdinalIgnoreCase) Then
                    strColumn = strColumn.Substring(12)
                End If
                ' Brackets are stripped only when something lies between them. "[NewBalance]"
                ' becomes NewBalance, while "[]" stays as is and then fails the lookup.
                If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                    strColumn = strColumn.Substring(1, strColumn.Length - 2)
                End If
                ' The stripped name decides the term: it must equal an astrSortColumns entry,
                ' ignoring case. The direction keyword was already checked when blnValid was first
                ' set.
                blnValid = Array.Exists(astrSortColumns, _
                    Function(strName As String) String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase))
            End If

            ' One bad term rejects the whole expression, and the message quotes the full original
            ' text rather than only the failing term.
            If Not blnValid Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
        Next

        ' The original spelling, including any prefix and brackets, is what reaches the SQL; the
        ' stripped copy was used only for the whitelist lookup.
        Return strOrderBy
    End Function

#Region "Partial Class Boilerplate"

#Region "Select"

#Region "With My.Settings"

#Region "Without Transaction"

#Region "Fill"

#Region "By Primary Key"

#Region "With Parameter(s)"

#Region "AndQuery"

#Region "String"

#Region "Sort - """" ' Is Nothing"

#End Region

#End Region

#End Region

#Region "ExactMatchQuery"

#Region "String"

#Region "Sort - """" ' Is Nothing"

    Friend Overloads Shared Sub Fill( _
        ByVal dsDataSet As DataSet, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSelectQuery As String
            Dim asFilter As New List(Of String)

            ' All overloads use this same column list, so the DataTable receives the same seven
            ' columns whichever filter is applied.
            strSelectQuery = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            ' Ensure correct formatting of all parameters
            For Each spCurrent As SqlParameter In aspParams
                ' The leading '@' is required because one name serves both as the SQL placeholder
                ' and, once trimmed, as the column name. This exception is raised inside the Try,
                ' so the caller receives it wrapped by the general catch with the table message in
                ' front.
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spCurrent.ParameterName _
                    )
                End If
                ' Example: a parameter named "@GiftCardID" yields "[GiftCardID] = @GiftCardID".
                ' Trim removes '@' from both ends, so apart from that prefix the parameter name
                ' must spell the column name exactly.
                asFilter.Add( _
                    "[" & spCurrent.ParameterName.Trim(New [Char]() {"@"c}) & _
                    "] = " & _
                    spCurrent.ParameterName _
                )
            Next

            ' Example: parameters @GiftCardID and @Operation append " WHERE [GiftCardID] =
            ' @GiftCardID AND [Operation] = @Operation". Every condition must hold for a row to be
            ' returned.
            If asFilter.Count > 0 Then
                strSelectQuery &= _
                    " WHERE " & _
                    Join(asFilter.ToArray(), " AND ")
            End If

            ' This overload owns its connection. It is created from the shared connection string,
            ' opened here, and disposed by the Using block even when the fill throws.
            Using cnConnection As New SqlConnection( _
                modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmCommand As New SqlCommand(
                    strSelectQuery,
                    cnConnection
                )
                    ' The timeout is in seconds. A query that runs longer raises a SqlException,
                    ' which the general catch turns into an ApplicationException.
                    cmCommand.CommandTimeout = 30
                    ' The caller's SqlParameter objects are attached to this command so their
                    ' values bind to the placeholders written into the WHERE clause. ADO.NET
                    ' allows a parameter object to belong to only one collection at a time.
                    cmCommand.Parameters.AddRange( _
                        aspParams _
                    )

                    Using daDataAdapter As New SqlDataAdapter(cmCommand)
                        ' Rows go into the DataSet table named GiftCardLog, which the adapter
                        ' creates from the result schema if it is absent. If that table already
                        ' exists, the new rows are added to it rather than replacing its contents.
                        daDataAdapter.Fill(
                            dsDataSet,
                            "GiftCardLog"
                        )
                    End Using
                End Using

                ' This closes the connection on the success path; leaving the Using block disposes
                ' it on every path, including after an exception.
                cnConnection.Close()
            End Using
        Catch exError As ThreadAbortException
            ' Do not process ThreadAbortException as error
            Throw

        Catch exError As Exception
            ' Every other error is wrapped here, including SqlException, the '@' check and a
            ' failed open. Callers therefore see one exception type whose message names the table
            ' and whose InnerException keeps the original. The ThreadAbortException catch above is
            ' tested first, so an aborting thread is rethrown unchanged instead of being reported
            ' as a data error.
            Throw New ApplicationException( _
                "clsDbGiftCardLog.Fill: Error retrieving data from " & _
                "table ""GiftCardLog"": " & _
                exError.Message, _
                exError _
            )
        End Try
    End Sub

#End Region

#Region "Sort - strOrderBy"

    ''' <summary>
    ''' Applies the same AND-equality filter as the parameter Fill above, then appends an ORDER BY
    ''' from strOrderBy. The order text is validated before any SQL is assembled, so a rejected sort
    ''' never opens a connection.
    ''' </summary>
    Friend Overloads Shared Sub FillSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            ' CheckOrderBy throws for Nothing or any term outside the whitelist. Its
            ' ApplicationException is caught below and wrapped again, so the sort message ends up
            ' in the InnerException.
            strOrderBy = CheckOrderBy(strOrderBy)
            Dim strSelectQuery As String
            Dim asFilter As New List(Of String)

            strSelectQuery = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            ' Ensure correct formatting of all parameters
            For Each spCurrent As SqlParameter In aspParams
                ' Same prefix rule as in Fill: a name without '@' stops the method before any
                ' connection is opened.
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spCurrent.ParameterName _
                    )
                End If
                ' The condition text is identical to Fill's; only the ORDER BY appended later
                ' differs.
                asFilter.Add( _
                    "[" & spCurrent.ParameterName.Trim(New [Char]() {"@"c}) & _
                    "] = " & _
                    spCurrent.ParameterName _
                )
            Next

            If asFilter.Count > 0 Then
                strSelectQuery &= _
                    " WHERE " & _
                    Join(asFilter.ToArray(), " AND ")
            End If

            ' ORDER BY has to follow the WHERE clause, so it is appended only after the filter
            ' terms. With no parameters the result is "... FROM [GiftCardLog] ORDER BY
            ' TimestampUTC DESC" for that sort text.
            strSelectQuery &= _
                " ORDER BY " & _
                strOrderBy

            Using cnConnection As New SqlConnection( _
                modGlobals.Connection.PcsConnectionString)
                ' The connection is opened only after the whole query string is complete, so
                ' validation errors never open a connection.
                cnConnection.Open()

                Using cmCommand As New SqlCommand(
                    strSelectQuery,
                    cnConnection
                )
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange( _
                        aspParams _
                    )

                    Using daDataAdapter As New SqlDataAdapter(cmCommand)
                        daDataAdapter.Fill(
                            dsDataSet,
                            "GiftCardLog"
                        )
                    End Using
                End Using

                cnConnection.Close()
            End Using
        Catch exError As ThreadAbortException
            ' Do not process ThreadAbortException as error
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbGiftCardLog.Fill: Error retrieving data from " & _
                "table ""GiftCardLog"": " & _
                exError.Message, _
                exError _
            )
        End Try
    End Sub

#End Region

#End Region

#End Region

#Region "LikeQuery"

#Region "String"

#Region "Sort - """" ' Is Nothing"

    ''' <summary>
    ''' Works like the parameter Fill, but string-valued parameters are compared with LIKE, so the
    ''' caller's value may contain SQL wildcards such as % and _. Values of other types still use
    ''' equality.
    ''' </summary>
    Friend Overloads Shared Sub FillLike( _
        ByVal dsDataSet As DataSet, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSelectQuery As String
            Dim asFilter As New List(Of String)

            strSelectQuery = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            ' Ensure correct formatting of all parameters
            For Each spCurrent As SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spCurrent.ParameterName _
                    )
                End If

                ' The choice depends on the runtime type of Value. A String gives LIKE, while a
                ' Guid, number, date, DBNull or Nothing gives =. Example: @Operation with value
                ' "A%" becomes "[Operation] LIKE @Operation" and matches every Operation beginning
                ' with A.
                If TypeOf (spCurrent.Value) Is [String] Then
                    asFilter.Add( _
                        "[" & spCurrent.ParameterName.Trim(New [Char]() {"@"c}) & _
                        "] LIKE " & _
                        spCurrent.ParameterName _
                    )
                Else
                    ' Non-string values keep exact matching, so a Guid passed as @GiftCardID still
                    ' selects only that card's rows.
                    asFilter.Add( _
                        "[" & spCurrent.ParameterName.Trim(New [Char]() {"@"c}) & _
                        "] = " & _
                        spCurrent.ParameterName _
                    )
                End If
            Next

            ' LIKE and equality terms are joined with the same AND, so a mixed call narrows on
            ' every parameter at once.
            If asFilter.Count > 0 Then
                strSelectQuery &= _
                    " WHERE " & _
                    Join(asFilter.ToArray(), " AND ")
            End If

            Using cnConnection As New SqlConnection( _
                modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmCommand As New SqlCommand(
                    strSelectQuery,
                    cnConnection
                )
                    cmCommand.CommandTimeout = 30
                    ' Values are bound exactly as supplied. Any wildcard must already be in the
                    ' string, because nothing here adds % around it.
                    cmCommand.Parameters.AddRange( _
                        aspParams _
                    )

                    Using daDataAdapter As New SqlDataAdapter(cmCommand)
                        daDataAdapter.Fill(
                            dsDataSet,
                            "GiftCardLog"
                        )
                    End Using
                End Using

                cnConnection.Close()
            End Using
        Catch exError As ThreadAbortException
            ' Do not process ThreadAbortException as error
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbGiftCardLog.Fill: Error retrieving data from " & _
                "table ""GiftCardLog"": " & _
                exError.Message, _
                exError _
            )
        End Try
    End Sub

#End Region

#Region "Sort - strOrderBy"

    ''' <summary>
    ''' Combines FillLike's LIKE-or-equality filter with a validated ORDER BY, over a connection
    ''' this method opens and disposes itself.
    ''' </summary>
    Friend Overloads Shared Sub FillLikeSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            ' Validation comes first, so a bad sort expression is reported before any parameter
            ' name is examined.
            strOrderBy = CheckOrderBy(strOrderBy)
            Dim strSelectQuery As String
            Dim asFilter As New List(Of String)

            strSelectQuery = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            ' Ensure correct formatting of all parameters
            For Each spCurrent As SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spCurrent.ParameterName _
                    )
                End If

                ' The same type test as FillLike decides between LIKE and =, so an identical
                ' parameter set selects the same rows with or without sorting.
                If TypeOf (spCurrent.Value) Is [String] Then
                    asFilter.Add( _
                        "[" & spCurrent.ParameterName.Trim(New [Char]() {"@"c}) & _
                        "] LIKE " & _
                        spCurrent.ParameterName _
                    )
                Else
                    asFilter.Add( _
                        "[" & spCurrent.ParameterName.Trim(New [Char]() {"@"c}) & _
                        "] = " & _
                        spCurrent.ParameterName _
                    )
                End If
            Next

            If asFilter.Count > 0 Then
                strSelectQuery &= _
                    " WHERE " & _
                    Join(asFilter.ToArray(), " AND ")
            End If

            ' The sort is appended after the optional WHERE, for example " WHERE [Operation] LIKE
            ' @Operation ORDER BY TimestampUTC".
            strSelectQuery &= _
                " ORDER BY " & _
                strOrderBy

            Using cnConnection As New SqlConnection( _
                modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmCommand As New SqlCommand(
                    strSelectQuery,
                    cnConnection
                )
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange( _
                        aspParams _
                    )

                    Using daDataAdapter As New SqlDataAdapter(cmCommand)
                        daDataAdapter.Fill(
                            dsDataSet,
                            "GiftCardLog"
                        )
                    End Using
                End Using

                cnConnection.Close()
            End Using
        Catch exError As ThreadAbortException
            ' Do not process ThreadAbortException as error
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbGiftCardLog.Fill: Error retrieving data from " & _
                "table ""GiftCardLog"": " & _
                exError.Message, _
                exError _
            )
        End Try
    End Sub

#End Region

#End Region

#End Region

#End Region

#End Region

#Region "With Parameter(s)"

    ''' <summary>
    ''' Loads the rows whose GiftCardLogID equals the given Guid. The ID travels as a parameter and
    ''' the SQL text is fixed, so this overload needs no name check or filter list.
    ''' </summary>
    Friend Overloads Shared Sub Fill( _
        ByVal dsDataSet As DataSet, _
        ByVal guidGiftCardLogID As System.Guid)

        Try
            Dim strSelectQuery As String


            ' The WHERE clause is written out literally, and its placeholder name must match the
            ' one given to AddWithValue below.
            strSelectQuery = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog] WHERE " & _
            "[GiftCardLogID] = @GiftCardLogID"

            Using cnConnection As New SqlConnection( _
                modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmCommand As New SqlCommand( _
                    strSelectQuery, _
                    cnConnection _
                )
                    cmCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Guid value, so the placeholder is
                    ' bound as a uniqueidentifier without an explicit SqlDbType.
                    cmCommand.Parameters.AddWithValue( _
                        "@GiftCardLogID", _
                        guidGiftCardLogID _
                    )

                    Using daDataAdapter As New SqlDataAdapter(cmCommand)
                        daDataAdapter.Fill( _
                            dsDataSet, _
                            "GiftCardLog" _
                        )
                    End Using
                End Using

                cnConnection.Close()
            End Using
        Catch exError As ThreadAbortException
            ' Do not process ThreadAbortException as error
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbGiftCardLog.Fill: Error retrieving data from " & _
                    "table ""GiftCardLog"": " & _
                    exError.Message, _
                exError _
            )
        End Try
    End Sub

#Region "Sort - strOrderBy"

    ''' <summary>
    ''' Key lookup as in the Fill above, with a validated ORDER BY appended to the fixed WHERE
    ''' clause.
    ''' </summary>
    Friend Overloads Shared Sub FillSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal guidGiftCardLogID As System.Guid)

        Try
            strOrderBy = CheckOrderBy(strOrderBy)
            Dim strSelectQuery As String


            ' strOrderBy was checked on the first line of the Try, so only whitelisted column
            ' terms are concatenated here.
            strSelectQuery = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog] WHERE " & _
            "[GiftCardLogID] = @GiftCardLogID ORDER BY " & strOrderBy

            Using cnConnection As New SqlConnection( _
                modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmCommand As New SqlCommand( _
                    strSelectQuery, _
                    cnConnection _
                )
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddWithValue( _
                        "@GiftCardLogID", _
                        guidGiftCardLogID _
                    )

                    Using daDataAdapter As New SqlDataAdapter(cmCommand)
                        daDataAdapter.Fill( _
                            dsDataSet, _
                            "GiftCardLog" _
                        )
                    End Using
                End Using

                cnConnection.Close()
            End Using
        Catch exError As ThreadAbortException
            ' Do not process ThreadAbortException as error
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbGiftCardLog.Fill: Error retrieving data from " & _
                    "table ""GiftCardLog"": " & _
                    exError.Message, _
                exError _
            )
        End Try
    End Sub

#End Region

#End Region

#End Region

#End Region

#Region "With Connection"

#Region "Without Transaction"

#Region "Fill"

#Region "By Primary Key"

#Region "Without Parameter(s)"

    ''' <summary>
    ''' Loads the entire table over a connection that the caller supplies and keeps owning. This
    ''' method neither opens nor disposes that connection.
    ''' </summary>
    Friend Overloads Shared Sub Fill( _
        ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection)

        Try
            Dim strSelectQuery As String

            ' With no filter there is no WHERE clause, so every row of the table is read into the
            ' DataSet.
            strSelectQuery = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            Using cmCommand As New SqlCommand(
                strSelectQuery,
                scConnection
            )
                cmCommand.CommandTimeout = 30

                Using daDataAdapter As New SqlDataAdapter(cmCommand)
                    ' SqlDataAdapter.Fill opens a closed connection for the duration of the fill
                    ' and closes it again, and leaves an already open connection open. The
                    ' caller's connection state is therefore the same afterwards either way.
                    daDataAdapter.Fill(
                        dsDataSet,
                        "GiftCardLog"
                    )
                End Using
            End Using
        Catch exError As ThreadAbortException
            ' Do not process ThreadAbortException as error
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbGiftCardLog.Fill: Error retrieving data from " & _
                "table ""GiftCardLog"": " & _
                exError.Message, _
                exError _
            )
        End Try
    End Sub

#Region "Sort - strOrderBy"

    ''' <summary>
    ''' Whole-table fill over the caller's connection, with a validated sort order and no WHERE
    ''' clause.
    ''' </summary>
    Friend Overloads Shared Sub FillSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection)

        Try
            ' This must run before the string below is built, because the raw text is concatenated
            ' directly into the SQL.
            strOrderBy = CheckOrderBy(strOrderBy)
            Dim strSelectQuery As String

            ' With no filter, ORDER BY follows the table name directly, as in "... FROM
            ' [GiftCardLog] ORDER BY NewBalance DESC".
            strSelectQuery = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]" & _
                " ORDER BY " & _
                strOrderBy

            Using cmCommand As New SqlCommand(
                strSelectQuery,
                scConnection
            )
                cmCommand.CommandTimeout = 30

                Using daDataAdapter As New SqlDataAdapter(cmCommand)
                    daDataAdapter.Fill(
                        dsDataSet,
                        "GiftCardLog"
                    )
                End Using
            End Using
        Catch exError As ThreadAbortException
            ' Do not process ThreadAbortException as error
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbGiftCardLog.Fill: Error retrieving data from " & _
                "table ""GiftCardLog"": " & _
                exError.Message, _
                exError _
            )
        End Try
    End Sub

#End Region

#End Region

#Region "With Parameter(s)"

#Region "AndQuery"

#Region "String"

#Region "Sort - """" ' Is Nothing"

    ''' <summary>
    ''' AND-equality filter over the caller's connection. Parameter handling matches the
    ''' self-connecting Fill, but the connection's lifetime stays with the caller.
    ''' </summary>
    Friend Overloads Shared Sub Fill( _
        ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSelectQuery As String
            Dim asFilter As New List(Of String)

            strSelectQuery = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            ' Ensure correct formatting of all parameters
            For Each spCurrent As SqlParameter In aspParams
                ' Even here the '@' check comes before any SQL runs, so a misnamed parameter
                ' leaves the caller's connection untouched.
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spCurrent.ParameterName _
                    )
                End If
                asFilter.Add( _
                    "[" & spCurrent.ParameterName.Trim(New [Char]() {"@"c}) & _
                    "] = " & _
                    spCurrent.ParameterName _
                )
            Next

            If asFilter.Count > 0 Then
                strSelectQuery &= _
                    " WHERE " & _
                    Join(asFilter.ToArray(), " AND ")
            End If

            ' No transaction is given to this command. If the connection has a pending local
            ' transaction, SqlClient raises InvalidOperationException at execution; the With
            ' Transaction overloads handle that case.
            Using cmCommand As New SqlCommand(
                strSelectQuery,
                scConnection
            )
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange( _
                    aspParams _
                )

                Using daDataAdapter As New SqlDataAdapter(cmCommand)
                    ' The adapter opens the caller's connection only if it is closed, and restores
                    ' that state afterwards.
                    daDataAdapter.Fill(
                        dsDataSet,
                        "GiftCardLog"
                    )
                End Using
            End Using
        Catch exError As ThreadAbortException
            ' Do not process ThreadAbortException as error
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbGiftCardLog.Fill: Error retrieving data from " & _
                "table ""GiftCardLog"": " & _
                exError.Message, _
                exError _
            )
        End Try
    End Sub

#End Region

#Region "Sort - strOrderBy"

    ''' <summary>
    ''' Sorted version of the connection-based AND filter. strOrderBy comes before the connection in
    ''' the argument list, because the ParamArray must be last.
    ''' </summary>
    Friend Overloads Shared Sub FillSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            ' A rejected sort throws before the filter loop, so parameter names are not examined
            ' in that case.
            strOrderBy = CheckOrderBy(strOrderBy)
            Dim strSelectQuery As String
            Dim asFilter As New List(Of String)

            strSelectQuery = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            ' Ensure correct formatting of all parameters
            For Each spCurrent As SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spCurrent.ParameterName _
                    )
                End If
                asFilter.Add( _
                    "[" & spCurrent.ParameterName.Trim(New [Char]() {"@"c}) & _
                    "] = " & _
                    spCurrent.ParameterName _
                )
            Next

            If asFilter.Count > 0 Then
                strSelectQuery &= _
                    " WHERE " & _
                    Join(asFilter.ToArray(), " AND ")
            End If

            ' This appends after the WHERE, or directly after the table name when aspParams is
            ' empty.
            strSelectQuery &= _
                " ORDER BY " & _
                strOrderBy

            Using cmCommand As New SqlCommand(
                strSelectQuery,
                scConnection
            )
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange( _
                    aspParams _
                )

                Using daDataAdapter As New SqlDataAdapter(cmCommand)
                    daDataAdapter.Fill(
                        dsDataSet,
                        "GiftCardLog"
                    )
                End Using
            End Using
        Catch exError As ThreadAbortException
            ' Do not process ThreadAbortException as error
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbGiftCardLog.Fill: Error retrieving data from " & _
                "table ""GiftCardLog"": " & _
                exError.Message, _
                exError _
            )
        End Try
    End Sub

#End Region

#End Region

#End Region

#Region "LikeQuery"

#Region "String"

#Region "Sort - """" ' Is Nothing"

    ''' <summary>
    ''' LIKE-or-equality filter over the caller's connection, which is neither opened nor disposed
    ''' here beyond what the adapter does for the duration of the fill.
    ''' </summary>
    Friend Overloads Shared Sub FillLike( _
        ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSelectQuery As String
            Dim asFilter As New List(Of String)

            strSelectQuery = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            ' Ensure correct formatting of all parameters
            For Each spCurrent As SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spCurrent.ParameterName _
                    )
                End If

                ' As in the self-connecting FillLike, only a String value switches the operator to
                ' LIKE, and the caller supplies any wildcards.
                If TypeOf (spCurrent.Value) Is [String] Then
                    asFilter.Add( _
                        "[" & spCurrent.ParameterName.Trim(New [Char]() {"@"c}) & _
                        "] LIKE " & _
                        spCurrent.ParameterName _
                    )
                Else
                    asFilter.Add( _
                        "[" & spCurrent.ParameterName.Trim(New [Char]() {"@"c}) & _
                        "] = " & _
                        spCurrent.ParameterName _
                    )
                End If
            Next

            If asFilter.Count > 0 Then
                strSelectQuery &= _
                    " WHERE " & _
                    Join(asFilter.ToArray(), " AND ")
            End If

            Using cmCommand As New SqlCommand(
                strSelectQuery,
                scConnection
            )
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange( _
                    aspParams _
                )

                Using daDataAdapter As New SqlDataAdapter(cmCommand)
                    ' Rows are added to the GiftCardLog table of the DataSet, so calling several
                    ' filtered fills in sequence accumulates their results in one table.
                    daDataAdapter.Fill(
                        dsDataSet,
                        "GiftCardLog"
                    )
                End Using
            End Using
        Catch exError As ThreadAbortException
            ' Do not process ThreadAbortException as error
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbGiftCardLog.Fill: Error retrieving data from " & _
                "table ""GiftCardLog"": " & _
                exError.Message, _
                exError _
            )
        End Try
    End Sub

#End Region

#Region "Sort - strOrderBy"

    ''' <summary>
    ''' Sorted LIKE filter over the caller's connection; the arguments come in the order DataSet,
    ''' sort, connection, then the parameters.
    ''' </summary>
    Friend Overloads Shared Sub FillLikeSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            ' The check precedes all string building, so the error for a bad sort is raised before
            ' any parameter is inspected.
            strOrderBy = CheckOrderBy(strOrderBy)
            Dim strSelectQuery As String
            Dim asFilter As New List(Of String)

            strSelectQuery = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            ' Ensure correct formatting of all parameters
            For Each spCurrent As SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spCurrent.ParameterName _
                    )
                End If

                ' The type test is made per parameter, so one call can mix LIKE for text columns
                ' with equality for Guid or numeric columns.
                If TypeOf (spCurrent.Value) Is [String] Then
                    asFilter.Add( _
                        "[" & spCurrent.ParameterName.Trim(New [Char]() {"@"c}) & _
                        "] LIKE " & _
                        spCurrent.ParameterName _
                    )
                Else
                    asFilter.Add( _
                        "[" & spCurrent.ParameterName.Trim(New [Char]() {"@"c}) & _
                        "] = " & _
                        spCurrent.ParameterName _
                    )
                End If
            Next

            If asFilter.Count > 0 Then
                strSelectQuery &= _
                    " WHERE " & _
                    Join(asFilter.ToArray(), " AND ")
            End If

            ' ORDER BY must follow the combined WHERE clause, which is why it is appended only
            ' after the loop and join.
            strSelectQuery &= _
                " ORDER BY " & _
                strOrderBy

            Using cmCommand As New SqlCommand(
                strSelectQuery,
                scConnection
            )
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange( _
                    aspParams _
                )

                Using daDataAdapter As New SqlDataAdapter(cmCommand)
                    daDataAdapter.Fill(
                        dsDataSet,
                        "GiftCardLog"
                    )
                End Using
            End Using
        Catch exError As ThreadAbortException
            ' Do not process ThreadAbortException as error
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbGiftCardLog.Fill: Error retrieving data from " & _
                "table ""GiftCardLog"": " & _
                exError.Message, _
                exError _
            )
        End Try
    End Sub

#End Region

#End Region

#End Region

#End Region

#Region "With Parameter(s)"

    ''' <summary>
    ''' Key lookup over the caller's connection. The fixed query and the single Guid parameter
    ''' mirror the self-connecting key overload, without opening a connection.
    ''' </summary>
    Friend Overloads Shared Sub Fill( _
        ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal guidGiftCardLogID As System.Guid)

        Try
            Dim strSelectQuery As String

            strSelectQuery = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog] WHERE " & _
                "[GiftCardLogID] = @GiftCardLogID"

            Using cmCommand As New SqlCommand( _
                strSelectQuery, _
                scConnection _
            )
                cmCommand.CommandTimeout = 30
                ' The parameter is created here rather than supplied by the caller, so its name
                ' always matches the @GiftCardLogID placeholder in the query text.
                cmCommand.Parameters.AddWithValue( _
                    "@GiftCardLogID", _
                    guidGiftCardLogID _
                )

                Using daDataAdapter As New SqlDataAdapter(cmCommand)
                    daDataAdapter.Fill( _
                        dsDataSet, _
                        "GiftCardLog" _
                    )
                End Using
            End Using
        Catch exError As ThreadAbortException
            ' Do not process ThreadAbortException as error
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbGiftCardLog.Fill: Error retrieving data from " & _
                    "table ""GiftCardLog"": " & _
                    exError.Message, _
                exError _
            )
        End Try
    End Sub

#Region "Sort - strOrderBy"

    ''' <summary>
    ''' Sorted key lookup over the caller's connection. Only the ORDER BY differs from the overload
    ''' above.
    ''' </summary>
    Friend Overloads Shared Sub FillSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal guidGiftCardLogID As System.Guid)

        Try
            strOrderBy = CheckOrderBy(strOrderBy)
            Dim strSelectQuery As String

            ' The sort text follows the fixed key condition, for example "[GiftCardLogID] =
            ' @GiftCardLogID ORDER BY TimestampUTC DESC".
            strSelectQuery = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog] WHERE " & _
                "[GiftCardLogID] = @GiftCardLogID ORDER BY " & strOrderBy

            Using cmCommand As New SqlCommand( _
                strSelectQuery, _
                scConnection _
            )
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddWithValue( _
                    "@GiftCardLogID", _
                    guidGiftCardLogID _
                )

                Using daDataAdapter As New SqlDataAdapter(cmCommand)
                    daDataAdapter.Fill( _
                        dsDataSet, _
                        "GiftCardLog" _
                    )
                End Using
            End Using
        Catch exError As ThreadAbortException
            ' Do not process ThreadAbortException as error
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbGiftCardLog.Fill: Error retrieving data from " & _
                    "table ""GiftCardLog"": " & _
                    exError.Message, _
                exError _
            )
        End Try
    End Sub

#End Region

#End Region

#End Region

#End Region

#End Region

#Region "With Transaction"

#Region "Fill"

#Region "By Primary Key"

#Region "Without Parameter(s)"

    ''' <summary>
    ''' Whole-table fill that runs inside the caller's transaction, so it sees that transaction's
    ''' own uncommitted changes. scConnection must be the connection the transaction was started on,
    ''' or SqlClient rejects the command.
    ''' </summary>
    Friend Overloads Shared Sub Fill( _
        ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction)

        Try
            Dim strSelectQuery As String

            strSelectQuery = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            ' Passing stTransaction to the constructor sets the command's Transaction property.
            ' SqlClient requires this whenever the connection has a pending local transaction.
            Using cmCommand As New SqlCommand(
                strSelectQuery,
                scConnection,
                stTransaction
            )
                cmCommand.CommandTimeout = 30

                Using daDataAdapter As New SqlDataAdapter(cmCommand)
                    ' Errors here do not roll back or end the caller's transaction; they only
                    ' surface as the wrapped exception below, and the caller decides what happens
                    ' to the transaction.
                    daDataAdapter.Fill(
                        dsDataSet,
                        "GiftCardLog"
                    )
                End Using
            End Using
        Catch exError As ThreadAbortException
            ' Do not process ThreadAbortException as error
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbGiftCardLog.Fill: Error retrieving data from " & _
                "table ""GiftCardLog"": " & _
                exError.Message, _
                exError _
            )
        End Try
    End Sub

#Region "Sort - strOrderBy"

    ''' <summary>
    ''' Whole-table fill with a validated ORDER BY, run inside the caller's transaction.
    ''' </summary>
    Friend Overloads Shared Sub FillSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction)

        Try
            ' The sort text is checked before the command is created, so a bad sort never issues a
            ' statement inside the transaction.
            strOrderBy = CheckOrderBy(strOrderBy)
            Dim strSelectQuery As String

            ' With no filter, the ORDER BY is appended straight after the table name.
            strSelectQuery = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]" & _
                " ORDER BY " & _
                strOrderBy

            Using cmCommand As New SqlCommand(
                strSelectQuery,
                scConnection,
                stTransaction
            )
                cmCommand.CommandTimeout = 30

                Using daDataAdapter As New SqlDataAdapter(cmCommand)
                    daDataAdapter.Fill(
                        dsDataSet,
                        "GiftCardLog"
                    )
                End Using
            End Using
        Catch exError As ThreadAbortException
            ' Do not process ThreadAbortException as error
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbGiftCardLog.Fill: Error retrieving data from " & _
                "table ""GiftCardLog"": " & _
                exError.Message, _
                exError _
            )
        End Try
    End Sub

#End Region

#End Region

#Region "With Parameter(s)"

#Region "AndQuery"

#Region "String"

#Region "Sort - """" ' Is Nothing"

    Friend Overloads Shared Sub Fill( _
        ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSelectQuery As String
            Dim asFilter As New List(Of String)

            strSelectQuery = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            ' Ensure correct formatting of all parameters
            For Each spCurrent As SqlParameter In aspParams
                ' A name without '@' throws before the command exists, so nothing is sent on the
                ' transaction's connection.
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spCurrent.ParameterName _
                    )
                End If
                ' Example: "@GiftCardID" becomes "[GiftCardID] = @GiftCardID", and several
                ' parameters are joined with AND below.
                asFilter.Add( _
                    "[" & spCurrent.ParameterName.Trim(New [Char]() {"@"c}) & _
                    "] = " & _
                    spCurrent.ParameterName _
                )
            Next

            If asFilter.Count > 0 Then
                strSelectQuery &= _
                    " WHERE " & _
                    Join(asFilter.ToArray(), " AND ")
            End If

            ' The connection and transaction both go into the command, so the filtered read takes
            ' part in the caller's unit of work.
            Using cmCommand As New SqlCommand(
                strSelectQuery,
                scConnection,
                stTransaction
            )
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange( _
                    aspParams _
                )

                Using daDataAdapter As New SqlDataAdapter(cmCommand)
                    daDataAdapter.Fill(
                        dsDataSet,
                        "GiftCardLog"
                    )
                End Using
            End Using
        Catch exError As ThreadAbortException
            ' Do not process ThreadAbortException as error
            Throw

        Catch exError As Exception
            ' The message prefix names Fill for every overload in this class, so the
            ' InnerException is what identifies the actual cause.
            Throw New ApplicationException( _
                "clsDbGiftCardLog.Fill: Error retrieving data from " & _
                "table ""GiftCardLog"": " & _
                exError.Message, _
                exError _
            )
        End Try
    End Sub

#End Region

#End Region

#End Region

#End Region

#End Region

#End Region

#End Region

#End Region

#End Region

#End Region

#End Region
End Class
