' Reads rows of the PalletStock table through a caller-supplied connection and transaction,
' returning a single typed row, a typed table or a typed data set. Every query selects the same
' fourteen columns. The variants differ only in how the WHERE clause is formed (caller
' SqlParameters compared with '=', String values compared with LIKE, or a fixed ID plus date-time
' pair) and in whether an ORDER BY is appended. Caller-supplied sort text is checked by
' CheckPalletStockOrderBy against the shared column list before it is concatenated into the SQL.
' All methods run with a 30-second timeout, fill through a SqlDataAdapter and wrap any failure
' other than a thread abort in an ApplicationException that keeps the original as inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPalletStock

    ''' <summary>
    ''' Whitelist for ORDER BY text: the same fourteen columns the SELECT statements return, matched
    ''' without regard to case by CheckPalletStockOrderBy. A column added to the queries can only be
    ''' sorted on once it is also listed here.
    ''' </summary>
    Private Shared ReadOnly astrPalletStockSortColumns() As String = {"fldPalletStockID", "fldPalletStockDateTime", "fldPalletStockProductCode", _
                                                                      "fldPalletStockProductDescription", "fldPalletStockQuantity", _
                                                                      "fldPalletStockWeight", "fldPalletStockUsedBy", _
                                                                      "fldPalletStockBatchNo", "fldPalletStockState", "fldPalletStockCompleted", _
                                                                      "fldPalletLocationID", "fldPalletStockBayCode", "fldOperatorCode", "fldPalletStockNote"}

    '----- Only known columns with an optional ASC/DESC may be used for sorting:
    Private Shared Function CheckPalletStockOrderBy(ByVal strOrderBy As String) As String

        ' Each comma-separated term is checked, and the input is returned unchanged when all terms
        ' pass, so the caller splices the exact text it supplied into the SQL. Any bad term
        ' throws; nothing is dropped or repaired.
        Dim strPart As String
        Dim astrWords() As String
        Dim strColumn As String

        ' VB's Split turns an empty or Nothing string into one empty element, so an empty sort
        ' string fails the word-count check below instead of producing a bare ORDER BY. A trailing
        ' comma, as in 'fldPalletStockID,', likewise leaves an empty term and throws.
        For Each strPart In Split(strOrderBy, ",")

            ' Tabs and runs of spaces both separate words, and empty entries are dropped, so
            ' 'fldPalletStockID   DESC' gives exactly two words.
            astrWords = strPart.Trim.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)

            ' A term must be a column alone or a column plus one direction word. 'fldPalletStockID
            ' DESC NULLS' has three words and is rejected, and so does an empty term with zero
            ' words.
            If astrWords.Length < 1 OrElse astrWords.Length > 2 Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            End If

            ' Square brackets are removed only for the lookup, so '[fldPalletStockState]' and
            ' 'fldPalletStockState' both match the list entry.
            strColumn = astrWords(0).Trim("["c, "]"c)

            ' Example: 'fldPalletStockDateTime desc, [fldPalletStockID]' passes, because the
            ' column match ignores case and the direction word is upper-cased before it is
            ' compared. 'fldPalletStockDate' (not in the list) or 'fldPalletStockID DOWN' (bad
            ' direction) throws.
            If Array.FindIndex(astrPalletStockSortColumns, Function(s) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase)) < 0 _
               OrElse (astrWords.Length = 2 AndAlso astrWords(1).ToUpperInvariant <> "ASC" AndAlso astrWords(1).ToUpperInvariant <> "DESC") Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            End If

        Next

        ' The original string is returned rather than a rebuilt one, so whatever spacing and
        ' casing the caller used reaches the ORDER BY clause.
        Return strOrderBy

    End Function

#Region "GetDataRow"
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                      ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDbPalletStock.clsDrPalletStock

        ' Stays Nothing unless Fill yields at least one row, which is how callers tell "not found"
        ' from a result.
        Dim drReturn As clsDbPalletStock.clsDrPalletStock = Nothing

        Try

            Dim strSQL As String
            Dim spThis As SqlParameter
            ' Collects one '[column] = @name' condition per parameter; the conditions are later
            ' joined with AND.
            Dim lstParams As New List(Of String)

            '----- Assemble SQL String
            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], " & _
                     "[fldPalletStockProductDescription], [fldPalletStockQuantity], " & _
                     "[fldPalletStockWeight], [fldPalletStockUsedBy], " & _
                     "[fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], " & _
                     "[fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

            For Each spThis In aspParams

                '----- All parameter names must start with '@':
                If spThis.ParameterName.StartsWith("@") = False Then
                    ' Raised inside the Try, so the caller receives it wrapped by the generic
                    ' catch below, with this text following the method prefix.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)

                End If

                '----- Add named parameter to array:
                lstParams.Add("[" & spThis.ParameterName.Trim("@") & "] = " & spThis.ParameterName)

            Next

            '----- Add 'WHERE' clauses to SQL string:
            If lstParams.Count > 0 Then
                ' Example: parameters @fldPalletStockState and @fldPalletLocationID give ' WHERE
                ' [fldPalletStockState] = @fldPalletStockState AND [fldPalletLocationID] =
                ' @fldPalletLocationID'.
                strSQL += " WHERE " & Join(lstParams.ToArray, " AND ")

            End If

            ' If the connection has a pending local transaction, SqlCommand refuses to run unless
            ' the command carries that same transaction. Passing Nothing is only valid when no
            ' transaction is open on the connection.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' CommandTimeout is in seconds; the same value is used by every query in this
                ' class part.
                scCommand.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached. ADO.NET lets a parameter
                ' belong to only one parameter collection at a time, so each call needs its own
                ' parameter instances. Binding is by name, so the order of the parameters does not
                ' matter.
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtbTable As New clsDbPalletStock.clsDtPalletStock
                        ' Fill opens the connection if it is closed and closes it again
                        ' afterwards. When a transaction is in use, the connection is already open
                        ' and stays open.
                        daAdapter.Fill(dtbTable)

                        '----- Return first row in table or Nothing:
                        If dtbTable.Rows.Count > 0 Then
                            ' The query has no ORDER BY, and SQL Server does not define which
                            ' matching row comes first. With several matches, the row returned is
                            ' therefore not predictable.
                            drReturn = dtbTable.Rows(0)

                        End If

                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Thread aborts are rethrown untouched, so they are not reported as data-access
            ' errors.
            Throw

        Catch ex As System.Exception

            ' Every other failure is wrapped with the method name, the table name and the original
            ' message, and the original exception is kept as InnerException. This includes SQL
            ' errors, the parameter-name check above and mismatched transactions.
            Throw New ApplicationException("clsDbPalletStock.GetDataRow: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)

        End Try

        Return drReturn

    End Function

    ''' <summary>
    ''' Works like the ParamArray GetDataRow, except that parameters whose Value is a String are
    ''' compared with LIKE. The caller therefore places any wildcards in the value itself. All other
    ''' values, such as numbers and dates, are compared with '='.
    ''' </summary>
    Friend Shared Overloads Function GetDataRowLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                          ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDbPalletStock.clsDrPalletStock

        ' Stays Nothing unless at least one row matches.
        Dim drReturn As clsDbPalletStock.clsDrPalletStock = Nothing

        Try

            Dim strSQL As String
            Dim spThis As SqlParameter
            Dim lstParams As New List(Of String)

            '----- Assemble SQL string:
            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], " & _
                     "[fldPalletStockProductDescription], [fldPalletStockQuantity], " & _
                     "[fldPalletStockWeight], [fldPalletStockUsedBy], " & _
                     "[fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], " & _
                     "[fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

            For Each spThis In aspParams

                '----- All parameter names must start with '@':
                If spThis.ParameterName.StartsWith("@") = False Then
                    ' Wrapped by the catch below, like every other error raised inside the Try.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)

                End If

                '----- Add named parameter with parameter type specific operators to parameter collection:
                If TypeOf spThis.Value Is String Then
                    ' Example: @fldPalletStockProductCode with Value 'AB%' becomes
                    ' '[fldPalletStockProductCode] LIKE @fldPalletStockProductCode' and matches
                    ' codes starting with AB. A String value without % or _ matches like plain
                    ' equality.
                    lstParams.Add("[" & spThis.ParameterName.Trim("@") & "] LIKE " & spThis.ParameterName)

                Else
                    ' The operator is chosen by the runtime type of Value, not by the parameter's
                    ' SqlDbType, so Int64, DateTime and DBNull values all land here.
                    lstParams.Add("[" & spThis.ParameterName.Trim("@") & "] = " & spThis.ParameterName)

                End If

            Next

            '----- Add 'WHERE' clause to SQL string:
            If lstParams.Count > 0 Then
                strSQL += " WHERE " & Join(lstParams.ToArray, " AND ")

            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The parameters are attached after the SQL text has been built from their names.
                ' Each condition refers to its parameter by name, so the two stay consistent.
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtbTable As New clsDbPalletStock.clsDtPalletStock
                        daAdapter.Fill(dtbTable)

                        '----- Return first row in table or Nothing:
                        If dtbTable.Rows.Count > 0 Then
                            ' Same first-row rule as GetDataRow. A pattern can match many rows,
                            ' and without ORDER BY the row returned is not defined.
                            drReturn = dtbTable.Rows(0)

                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As System.Exception

            ' Failures in this method are reported under the GetDataRow prefix, which matters when
            ' searching logs.
            Throw New ApplicationException("clsDbPalletStock.GetDataRow: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)

        End Try

        Return drReturn

    End Function

    ''' <summary>
    ''' Looks up a row by the pair fldPalletStockID and fldPalletStockDateTime. Both must equal the
    ''' stored values exactly, including the time part, or Nothing is returned.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                      ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                      ByVal lngfldPalletStockID As Int64, _
                                      ByVal dtfldPalletStockDateTime As System.DateTime) As clsDbPalletStock.clsDrPalletStock

        Dim drReturn As clsDbPalletStock.clsDrPalletStock = Nothing

        Try

            ' The statement is a fixed string with only the two named parameters, so no name
            ' checks or sort checks are needed.
            Dim strSQL As String

            '----- Assemble SQL string:
            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], " & _
                     "[fldPalletStockProductDescription], [fldPalletStockQuantity], " & _
                     "[fldPalletStockWeight], [fldPalletStockUsedBy], " & _
                     "[fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], " & _
                     "[fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock] " & _
                     "WHERE [fldPalletStockID] = @fldPalletStockID AND " & _
                     "[fldPalletStockDateTime] = @fldPalletStockDateTime"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET value: an Int64 is sent as bigint
                ' and a DateTime as datetime.
                scCommand.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                scCommand.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtbTable As New clsDbPalletStock.clsDtPalletStock
                        daAdapter.Fill(dtbTable)

                        '----- Return first row in table or Nothing:
                        If dtbTable.Rows.Count > 0 Then
                            ' Returns the first row of the result; if the pair occurs more than
                            ' once, the others are ignored.
                            drReturn = dtbTable.Rows(0)

                        End If

                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As System.Exception

            ' Same wrapping as the other lookups: the original exception stays available as
            ' InnerException.
            Throw New ApplicationException("clsDbPalletStock.GetDataRow: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)

        End Try

        Return drReturn

    End Function
#End Region

#Region "GetDataTable"
    ''' <summary>
    ''' Returns every PalletStock row in a new typed table, in whatever order the server delivers
    ''' them. An empty table, not Nothing, means the table has no rows.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                        ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDbPalletStock.clsDtPalletStock

        Dim dtReturn As clsDbPalletStock.clsDtPalletStock

        Try

            Dim strSQL As String

            '----- Assemble SQL string:
            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], " & _
                     "[fldPalletStockProductDescription], [fldPalletStockQuantity], " & _
                     "[fldPalletStockWeight], [fldPalletStockUsedBy], " & _
                     "[fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], " & _
                     "[fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

            ' The command and adapter are disposed when the method leaves these blocks, but the
            ' filled table is not.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Created outside any Using, so it outlives the command and belongs to the
                    ' caller, who is responsible for disposing it.
                    dtReturn = New clsDbPalletStock.clsDtPalletStock
                    daAdapter.Fill(dtReturn)

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As System.Exception

            ' A failure while filling discards the partly filled table; the caller gets only the
            ' wrapped exception.
            Throw New ApplicationException("clsDbPalletStock.GetDataTable: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)

        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Returns all rows sorted by the caller's sort text, e.g. 'fldPalletStockDateTime DESC' for
    ''' the latest date-time first. The text is checked while the SQL string is assembled, so an
    ''' invalid sort throws before any command is created. The caller receives that error wrapped
    ''' with the GetDataTable prefix.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, _
                                           ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                           ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDbPalletStock.clsDtPalletStock

        Dim dtReturn As clsDbPalletStock.clsDtPalletStock

        Try

            Dim strSQL As String

            '----- Assemble SQL string:
            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], " & _
                     "[fldPalletStockProductDescription], [fldPalletStockQuantity], " & _
                     "[fldPalletStockWeight], [fldPalletStockUsedBy], " & _
                     "[fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], " & _
                     "[fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]" & _
                     " ORDER BY " & CheckPalletStockOrderBy(strOrderBy)

            ' The validated sort text is part of the command text; only known column names and
            ' ASC/DESC can reach the server here.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    dtReturn = New clsDbPalletStock.clsDtPalletStock
                    daAdapter.Fill(dtReturn)

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As System.Exception

            ' Errors from CheckPalletStockOrderBy are wrapped here as well, so the inner exception
            ' holds the 'Invalid sort order' message.
            Throw New ApplicationException("clsDbPalletStock.GetDataTable: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)

        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Returns all rows whose columns equal every supplied parameter. The WHERE clause is built the
    ''' same way as in the ParamArray GetDataRow, but the whole result is returned instead of its
    ''' first row. An empty parameter list returns the entire table.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                        ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDbPalletStock.clsDtPalletStock

        Dim dtReturn As clsDbPalletStock.clsDtPalletStock

        Try

            Dim strSQL As String
            Dim spThis As SqlParameter
            Dim lstParams As New List(Of String)

            '----- Assemble SQL string:
            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], " & _
                     "[fldPalletStockProductDescription], [fldPalletStockQuantity], " & _
                     "[fldPalletStockWeight], [fldPalletStockUsedBy], " & _
                     "[fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], " & _
                     "[fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

            For Each spThis In aspParams

                '----- All parameter names must start with '@':
                If spThis.ParameterName.StartsWith("@") = False Then
                    ' A name without '@' is rejected before any SQL is sent, because the column
                    ' name is derived by stripping that prefix.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)

                End If

                '----- Add named parameter to array:
                lstParams.Add("[" & spThis.ParameterName.Trim("@") & "] = " & spThis.ParameterName)

            Next

            '----- Add 'WHERE' clauses to SQL string:
            If lstParams.Count > 0 Then
                ' The conditions are combined with AND only; an OR of conditions cannot be
                ' expressed through these parameters.
                strSQL += " WHERE " & Join(lstParams.ToArray, " AND ")

            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Each parameter object is attached to this command; passing the same instances to
                ' a later call would put them in a second collection.
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    dtReturn = New clsDbPalletStock.clsDtPalletStock
                    ' Rows come back unordered; use GetDataTableSort when the order matters.
                    daAdapter.Fill(dtReturn)

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As System.Exception

            Throw New ApplicationException("clsDbPalletStock.GetDataTable: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)

        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Filters by equality like the ParamArray GetDataTable, then sorts by the checked sort text.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                          ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDbPalletStock.clsDtPalletStock

        Dim dtReturn As clsDbPalletStock.clsDtPalletStock

        Try

            Dim strSQL As String
            Dim spThis As SqlParameter
            Dim lstParams As New List(Of String)

            '----- Assemble SQL string:
            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], " & _
                     "[fldPalletStockProductDescription], [fldPalletStockQuantity], " & _
                     "[fldPalletStockWeight], [fldPalletStockUsedBy], " & _
                     "[fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], " & _
                     "[fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

            For Each spThis In aspParams

                '----- All parameter names must start with '@':
                If spThis.ParameterName.StartsWith("@") = False Then
                    ' The name check runs before the sort text is checked, so a bad parameter name
                    ' is reported ahead of a bad sort string.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)

                End If

                '----- Add named parameter to array:
                lstParams.Add("[" & spThis.ParameterName.Trim("@") & "] = " & spThis.ParameterName)

            Next

            '----- Add 'WHERE' clauses to SQL string:
            If lstParams.Count > 0 Then
                strSQL += " WHERE " & Join(lstParams.ToArray, " AND ")

            End If

            ' ORDER BY must follow WHERE in SQL, so it is appended only after the conditions.
            ' Example: parameter @fldPalletStockState and sort 'fldPalletStockID' give '... WHERE
            ' [fldPalletStockState] = @fldPalletStockState ORDER BY fldPalletStockID'.
            strSQL += " ORDER BY " & CheckPalletStockOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The parameters bind only to the WHERE conditions; the ORDER BY text contains no
                ' parameters.
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    dtReturn = New clsDbPalletStock.clsDtPalletStock
                    daAdapter.Fill(dtReturn)

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As System.Exception

            Throw New ApplicationException("clsDbPalletStock.GetDataTable: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)

        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Returns all rows matching the parameters, using LIKE for String values and '=' for all
    ''' others, as in GetDataRowLike. With no parameters, the whole table is returned.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                            ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                            ByVal ParamArray aspParams() As SqlParameter) As clsDbPalletStock.clsDtPalletStock

        Dim dtReturn As clsDbPalletStock.clsDtPalletStock

        Try

            Dim strSQL As String
            Dim spThis As SqlParameter
            Dim lstParams As New List(Of String)

            '----- Assemble SQL String
            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], " & _
                     "[fldPalletStockProductDescription], [fldPalletStockQuantity], " & _
                     "[fldPalletStockWeight], [fldPalletStockUsedBy], " & _
                     "[fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], " & _
                     "[fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

            For Each spThis In aspParams

                '----- All parameter names must start with '@':
                If spThis.ParameterName.StartsWith("@") = False Then
                    ' Wrapped like every other error raised inside the Try.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)

                End If

                '----- Add named parameter with parameter type specific operators to parameter collection:
                If TypeOf spThis.Value Is String Then
                    ' Example: @fldPalletStockNote with Value '%damaged%' selects rows whose note
                    ' contains 'damaged' anywhere.
                    lstParams.Add("[" & spThis.ParameterName.Trim("@") & "] LIKE " & spThis.ParameterName)

                Else
                    ' Non-String values are compared exactly, so a LIKE search and an exact match
                    ' on a numeric column can be mixed in one call.
                    lstParams.Add("[" & spThis.ParameterName.Trim("@") & "] = " & spThis.ParameterName)

                End If

            Next

            '----- Add 'WHERE' clause to SQL string:
            If lstParams.Count > 0 Then
                strSQL += " WHERE " & Join(lstParams.ToArray, " AND ")

            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    dtReturn = New clsDbPalletStock.clsDtPalletStock
                    ' The filled table is handed to the caller and is not disposed here.
                    daAdapter.Fill(dtReturn)

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As System.Exception

            Throw New ApplicationException("clsDbPalletStock.GetDataTable: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)

        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Applies the LIKE and equality filter of GetDataTableLike, followed by a checked ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                          ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDbPalletStock.clsDtPalletStock

        Dim dtReturn As clsDbPalletStock.clsDtPalletStock

        Try

            Dim strSQL As String
            Dim spThis As SqlParameter
            Dim lstParams As New List(Of String)

            '----- Assemble SQL string:
            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], " & _
                     "[fldPalletStockProductDescription], [fldPalletStockQuantity], " & _
                     "[fldPalletStockWeight], [fldPalletStockUsedBy], " & _
                     "[fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], " & _
                     "[fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

            For Each spThis In aspParams

                '----- All parameter names must start with '@':
                If spThis.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)

                End If

                '----- Add named parameter with parameter type specific operators to parameter collection:
                If TypeOf spThis.Value Is String Then
                    ' Whether a String column uses LIKE depends only on the value's type, so a
                    ' caller wanting strict equality on a String must avoid % and _ in the value.
                    lstParams.Add("[" & spThis.ParameterName.Trim("@") & "] LIKE " & spThis.ParameterName)

                Else
                    lstParams.Add("[" & spThis.ParameterName.Trim("@") & "] = " & spThis.ParameterName)

                End If

            Next

            '----- Add 'WHERE' clause to SQL string:
            If lstParams.Count > 0 Then
                strSQL += " WHERE " & Join(lstParams.ToArray, " AND ")

            End If

            ' The sort is checked after the WHERE clause is built, so a bad parameter name is
            ' reported before a bad sort string. Both errors reach the caller wrapped by the catch
            ' below.
            strSQL += " ORDER BY " & CheckPalletStockOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    dtReturn = New clsDbPalletStock.clsDtPalletStock
                    daAdapter.Fill(dtReturn)

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As System.Exception

            Throw New ApplicationException("clsDbPalletStock.GetDataTable: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)

        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Table form of the key lookup: returns every row whose ID and date-time both equal the
    ''' arguments. An empty table, rather than Nothing, means no match.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                        ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                        ByVal lngfldPalletStockID As Int64, _
                                        ByVal dtfldPalletStockDateTime As System.DateTime) As clsDbPalletStock.clsDtPalletStock

        Dim dtReturn As clsDbPalletStock.clsDtPalletStock

        Try

            Dim strSQL As String

            '----- Assemble SQL string:
            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], " & _
                     "[fldPalletStockProductDescription], [fldPalletStockQuantity], " & _
                     "[fldPalletStockWeight], [fldPalletStockUsedBy], " & _
                     "[fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], " & _
                     "[fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock] " & _
                     "WHERE [fldPalletStockID] = @fldPalletStockID AND " & _
                     "[fldPalletStockDateTime] = @fldPalletStockDateTime"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The parameter names here must match the placeholders in the SQL text above;
                ' renaming one side alone breaks the query at run time.
                scCommand.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                scCommand.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    dtReturn = New clsDbPalletStock.clsDtPalletStock
                    ' All rows for the pair are returned, unlike GetDataRow, which keeps only the
                    ' first.
                    daAdapter.Fill(dtReturn)

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As System.Exception

            Throw New ApplicationException("clsDbPalletStock.GetDataTable: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)

        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Key lookup with ordering. Both key columns are fixed by the WHERE clause, so the sort only
    ''' changes the order among rows that share that exact pair.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                          ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                          ByVal lngfldPalletStockID As Int64, _
                                          ByVal dtfldPalletStockDateTime As System.DateTime) As clsDbPalletStock.clsDtPalletStock

        Dim dtReturn As clsDbPalletStock.clsDtPalletStock

        Try

            Dim strSQL As String

            '----- Assemble SQL string:
            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], " & _
                     "[fldPalletStockProductDescription], [fldPalletStockQuantity], " & _
                     "[fldPalletStockWeight], [fldPalletStockUsedBy], " & _
                     "[fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], " & _
                     "[fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock] " & _
                     "WHERE [fldPalletStockID] = @fldPalletStockID AND " & _
                     "[fldPalletStockDateTime] = @fldPalletStockDateTime" & _
                     " ORDER BY " & CheckPalletStockOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The sort text is checked during string assembly above, before these parameters
                ' are attached.
                scCommand.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                scCommand.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    dtReturn = New clsDbPalletStock.clsDtPalletStock
                    daAdapter.Fill(dtReturn)

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As System.Exception

            Throw New ApplicationException("clsDbPalletStock.GetDataTable: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)

        End Try

        Return dtReturn

    End Function
#End Region

#Region "GetDataSet"
    ''' <summary>
    ''' Returns every row inside a new typed data set instead of a bare table, for callers that work
    ''' with data sets.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                      ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDsPalletStock

        Dim dsReturn As clsDsPalletStock

        Try

            Dim strSQL As String

            '----- Assemble SQL string:
            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], " & _
                     "[fldPalletStockProductDescription], [fldPalletStockQuantity], " & _
                     "[fldPalletStockWeight], [fldPalletStockUsedBy], " & _
                     "[fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], " & _
                     "[fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    dsReturn = New clsDsPalletStock
                    ' The name 'PalletStock' selects the data set's table of that name to receive
                    ' the rows. If the data set has no such table, Fill creates a plain DataTable
                    ' with that name.
                    daAdapter.Fill(dsReturn, "PalletStock")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As System.Exception

            ' Failures are reported under the GetDataSet prefix, with the original exception kept
            ' as InnerException.
            Throw New ApplicationException("clsDbPalletStock.GetDataSet: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)

        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' Fills a new typed data set with all rows, ordered by the caller's sort text after
    ''' CheckPalletStockOrderBy has accepted it.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                          ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDsPalletStock

        Dim dsReturn As clsDsPalletStock

        Try

            Dim strSQL As String

            '----- Assemble SQL string:
            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], " & _
                     "[fldPalletStockProductDescription], [fldPalletStockQuantity], " & _
                     "[fldPalletStockWeight], [fldPalletStockUsedBy], " & _
                     "[fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], " & _
                     "[fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]" & _
                     " ORDER BY " & CheckPalletStockOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    dsReturn = New clsDsPalletStock
                    ' Rows arrive in the order set by the ORDER BY clause and are added to the
                    ' 'PalletStock' table in that order.
                    daAdapter.Fill(dsReturn, "PalletStock")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As System.Exception

            Throw New ApplicationException("clsDbPalletStock.GetDataSet: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)

        End Try

        ' The data set belongs to the caller, who is responsible for disposing it.
        Return dsReturn

    End Function
#End Region

End Class
