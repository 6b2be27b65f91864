Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSpecials

    ''' <summary>
    ''' Overwrites all five data columns of the row whose ID matches, opening its own connection. An
    ''' ID with no matching row changes nothing and raises no error, because the row count from
    ''' ExecuteNonQuery is not checked.
    ''' </summary>
    Friend Shared Sub Update(ByVal intSpecialID As Integer, _
                             ByVal strSpecialDescription As String, _
                             ByVal dtSpecialStartDate As Date, _
                             ByVal dtSpecialEndDate As Date, _
                             ByVal blnSpecialActive As Boolean, _
                             ByVal blnSpecialAllLevels As Boolean)

        ' Any failure in this block except a thread abort leaves as an ApplicationException whose
        ' message starts with the method name and whose InnerException holds the original error,
        ' so callers get one exception type for connection, timeout and SQL errors alike.
        Try

            ' Each placeholder in this text must match a name added to the command below; a
            ' placeholder with no matching parameter makes SQL Server report an undeclared
            ' variable when the statement runs.
            Const strSql As String = _
                "UPDATE [Specials] " & _
                "SET [SpecialDescription] = @SpecialDescription, [SpecialStartDate] = @SpecialStartDate, [SpecialEndDate] = @SpecialEndDate, [SpecialActive] = @SpecialActive, [SpecialAllLevels] = @SpecialAllLevels " & _
                "WHERE [SpecialID] = @SpecialID"

            ' The Using block closes and disposes the connection even when Open or the command
            ' throws, so no connection is left open after an error.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)

                    ' 15 seconds, half of the SqlClient default of 30.
                    scCommand.CommandTimeout = 15
                    ' The ID appears only in the WHERE clause, so it selects the row and is never
                    ' itself written.
                    scCommand.Parameters.Add("@SpecialID", SqlDbType.Int).Value = intSpecialID
                    ' No Size is set, so SqlClient sizes the parameter from the string's length. A
                    ' Nothing description is not sent as SQL NULL: SqlClient treats a Nothing
                    ' Value as a parameter that was not supplied, and the statement fails.
                    scCommand.Parameters.Add("@SpecialDescription", SqlDbType.VarChar).Value = strSpecialDescription
                    ' SqlDbType.DateTime only holds dates from 1753-01-01 to 9999-12-31, so a Date
                    ' left at its default of 0001-01-01 makes ExecuteNonQuery throw, and the error
                    ' arrives wrapped. Times are stored to about 3 ms, so sub-millisecond parts
                    ' are rounded.
                    scCommand.Parameters.Add("@SpecialStartDate", SqlDbType.DateTime).Value = dtSpecialStartDate
                    scCommand.Parameters.Add("@SpecialEndDate", SqlDbType.DateTime).Value = dtSpecialEndDate
                    ' A Bit parameter sends True as 1 and False as 0.
                    scCommand.Parameters.Add("@SpecialActive", SqlDbType.Bit).Value = blnSpecialActive
                    scCommand.Parameters.Add("@SpecialAllLevels", SqlDbType.Bit).Value = blnSpecialAllLevels


                    ' All five columns change in one statement, so a reader never sees the row
                    ' half updated.
                    scCommand.ExecuteNonQuery()

                End Using

                ' End Using would also close the connection. The explicit Close changes nothing.
                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' This Catch comes before the general one so a thread abort passes through unwrapped;
            ' if the two were swapped, the general handler would catch it first.
            Throw

        Catch ex As Exception
            ' Every overload of Update builds this same message, so only the stack trace of the
            ' inner exception shows which overload failed.
            Throw New ApplicationException("clsRalbetoDbSpecials.Update: Error updating record in table ""Specials"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Values are read by the FieldName constants, so the row must carry those columns. A DBNull in
    ''' a column is sent as SQL NULL.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsRalbetoDrSpecials)

        ' The row supplies the ID as well, so its current SpecialID value decides which record
        ' changes; if that ID was edited in memory, the edited value is the one matched.
        Try

            Const strSql As String = _
                "UPDATE [Specials] " & _
                "SET [SpecialDescription] = @SpecialDescription, [SpecialStartDate] = @SpecialStartDate, [SpecialEndDate] = @SpecialEndDate, [SpecialActive] = @SpecialActive, [SpecialAllLevels] = @SpecialAllLevels " & _
                "WHERE [SpecialID] = @SpecialID"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 15
                    ' The row indexer returns Object, so nothing is type-checked at compile time;
                    ' SqlClient converts each value to the declared SqlDbType when the command
                    ' runs, and a value it cannot convert makes ExecuteNonQuery throw.
                    scCommand.Parameters.Add("@SpecialID", SqlDbType.Int).Value = drRow(FieldNameSpecialID)
                    scCommand.Parameters.Add("@SpecialDescription", SqlDbType.VarChar).Value = drRow(FieldNameSpecialDescription)
                    scCommand.Parameters.Add("@SpecialStartDate", SqlDbType.DateTime).Value = drRow(FieldNameSpecialStartDate)
                    scCommand.Parameters.Add("@SpecialEndDate", SqlDbType.DateTime).Value = drRow(FieldNameSpecialEndDate)
                    scCommand.Parameters.Add("@SpecialActive", SqlDbType.Bit).Value = drRow(FieldNameSpecialActive)
                    scCommand.Parameters.Add("@SpecialAllLevels", SqlDbType.Bit).Value = drRow(FieldNameSpecialAllLevels)

                    ' A matching row that was changed in another session since drRow was read is
                    ' overwritten without any check on its old values.
                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.Update: Error updating record in table ""Specials"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates only the columns named by the given parameters: each name minus its leading '@' is
    ''' the column, so the SET list has one entry per parameter, in array order, and all other
    ''' columns keep their values.
    ''' </summary>
    Friend Shared Sub Update(ByVal intSpecialID As Integer, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSql As String
        ' Collects one "[Column] = @Column" fragment per caller parameter, later joined with
        ' commas.
        Dim asColumns As New List(Of String)

        Try

            ' Add columns/parameters
            For Each spParam As SqlParameter In aspParams
                ' The name serves as both SQL placeholder and column name, so it must start with
                ' '@'. Every name is checked before any connection opens. The ApplicationException
                ' raised here is caught by the general handler below and wrapped again with the
                ' Update prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Example: a parameter named "@SpecialActive" adds "[SpecialActive] =
                ' @SpecialActive".
                asColumns.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With parameters @SpecialActive and @SpecialEndDate this gives UPDATE [Specials] SET
            ' [SpecialActive] = @SpecialActive, [SpecialEndDate] = @SpecialEndDate WHERE
            ' [SpecialID] = @SpecialID. With an empty array the SET list is empty, SQL Server
            ' rejects the statement, and the error comes back wrapped.
            strSql = _
                "UPDATE [Specials] " & _
                "SET " & String.Join(", ", asColumns.ToArray()) & " " & _
                "WHERE [SpecialID] = @SpecialID"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 15
                    ' @SpecialID is added here, so the caller's parameters supply only SET values.
                    ' The caller's SqlParameter objects themselves join this command's collection,
                    ' and SqlClient refuses a parameter that already belongs to another command's
                    ' collection.
                    scCommand.Parameters.Add("@SpecialID", SqlDbType.Int).Value = intSpecialID

                    ' Add other parameters
                    scCommand.Parameters.AddRange(aspParams)

                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is passed on as it is, matching the other overloads.
            Throw

        Catch ex As Exception
            ' The wrapped exception also covers the missing '@' check, so a bad parameter name and
            ' a failed statement reach the caller through the same type.
            Throw New ApplicationException("clsRalbetoDbSpecials.Update: Error updating record in table ""Specials"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' The caller supplies the connection, and it must already be open. It is neither opened nor
    ''' closed here. If the connection has a pending transaction, use an overload that takes it,
    ''' because SqlClient refuses commands without one.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal intSpecialID As Integer, _
                             ByVal strSpecialDescription As String, _
                             ByVal dtSpecialStartDate As Date, _
                             ByVal dtSpecialEndDate As Date, _
                             ByVal blnSpecialActive As Boolean, _
                             ByVal blnSpecialAllLevels As Boolean)

        ' The caller owns the connection, so there is no Using for it here; the caller can run
        ' several statements on one connection before closing it.
        Try

            Const strSql As String = _
                "UPDATE [Specials] " & _
                "SET [SpecialDescription] = @SpecialDescription, [SpecialStartDate] = @SpecialStartDate, [SpecialEndDate] = @SpecialEndDate, [SpecialActive] = @SpecialActive, [SpecialAllLevels] = @SpecialAllLevels " & _
                "WHERE [SpecialID] = @SpecialID"

            ' Disposing the command when this block ends leaves the caller's connection open.
            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@SpecialID", SqlDbType.Int).Value = intSpecialID
                scCommand.Parameters.Add("@SpecialDescription", SqlDbType.VarChar).Value = strSpecialDescription
                scCommand.Parameters.Add("@SpecialStartDate", SqlDbType.DateTime).Value = dtSpecialStartDate
                scCommand.Parameters.Add("@SpecialEndDate", SqlDbType.DateTime).Value = dtSpecialEndDate
                scCommand.Parameters.Add("@SpecialActive", SqlDbType.Bit).Value = blnSpecialActive
                scCommand.Parameters.Add("@SpecialAllLevels", SqlDbType.Bit).Value = blnSpecialAllLevels


                ' If the connection is not open, ExecuteNonQuery throws InvalidOperationException,
                ' which reaches the caller wrapped in ApplicationException.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.Update: Error updating record in table ""Specials"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same column rules as the row overload above, run on the caller's open connection.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal drRow As clsRalbetoDrSpecials)

        ' The same six values are read from drRow as in the row overload that opens its own
        ' connection; only the connection handling differs.
        Try

            Const strSql As String = _
                "UPDATE [Specials] " & _
                "SET [SpecialDescription] = @SpecialDescription, [SpecialStartDate] = @SpecialStartDate, [SpecialEndDate] = @SpecialEndDate, [SpecialActive] = @SpecialActive, [SpecialAllLevels] = @SpecialAllLevels " & _
                "WHERE [SpecialID] = @SpecialID"

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@SpecialID", SqlDbType.Int).Value = drRow(FieldNameSpecialID)
                scCommand.Parameters.Add("@SpecialDescription", SqlDbType.VarChar).Value = drRow(FieldNameSpecialDescription)
                scCommand.Parameters.Add("@SpecialStartDate", SqlDbType.DateTime).Value = drRow(FieldNameSpecialStartDate)
                scCommand.Parameters.Add("@SpecialEndDate", SqlDbType.DateTime).Value = drRow(FieldNameSpecialEndDate)
                scCommand.Parameters.Add("@SpecialActive", SqlDbType.Bit).Value = drRow(FieldNameSpecialActive)
                scCommand.Parameters.Add("@SpecialAllLevels", SqlDbType.Bit).Value = drRow(FieldNameSpecialAllLevels)

                ' The row's current SpecialID picks the record, and an ID with no match changes
                ' nothing, as in the other overloads.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.Update: Error updating record in table ""Specials"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same rules as the ParamArray overload above, but it runs on the caller's open connection,
    ''' which is not closed here.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal intSpecialID As Integer, _
                             ByVal ParamArray aspParams() As SqlParameter)

        ' Builds the SET list exactly as the self-connecting ParamArray overload does; the two
        ' loops must change together if the naming rule changes.
        Dim strSql As String
        Dim asColumns As New List(Of String)

        Try

            ' Add columns/parameters
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                asColumns.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' An empty parameter array again leaves the SET list empty, and the statement fails on
            ' the server.
            strSql = _
                "UPDATE [Specials] " & _
                "SET " & String.Join(", ", asColumns.ToArray()) & " " & _
                "WHERE [SpecialID] = @SpecialID"

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@SpecialID", SqlDbType.Int).Value = intSpecialID

                ' Add other parameters
                scCommand.Parameters.AddRange(aspParams)

                ' No transaction is passed, so under SQL Server's default autocommit this change
                ' is permanent as soon as the statement completes.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.Update: Error updating record in table ""Specials"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' The command is enlisted in stTransaction, so the change is kept or undone with it. The
    ''' caller owns both the commit and the rollback.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal intSpecialID As Integer, _
                             ByVal strSpecialDescription As String, _
                             ByVal dtSpecialStartDate As Date, _
                             ByVal dtSpecialEndDate As Date, _
                             ByVal blnSpecialActive As Boolean, _
                             ByVal blnSpecialAllLevels As Boolean)

        ' Nothing is committed here, so under SQL Server's default locking the updated row stays
        ' locked by the caller's transaction until it commits or rolls back, and other sessions
        ' that read it may wait.
        Try

            Const strSql As String = _
                "UPDATE [Specials] " & _
                "SET [SpecialDescription] = @SpecialDescription, [SpecialStartDate] = @SpecialStartDate, [SpecialEndDate] = @SpecialEndDate, [SpecialActive] = @SpecialActive, [SpecialAllLevels] = @SpecialAllLevels " & _
                "WHERE [SpecialID] = @SpecialID"

            ' The transaction must belong to scConnection; otherwise SqlClient throws when the
            ' command runs.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@SpecialID", SqlDbType.Int).Value = intSpecialID
                scCommand.Parameters.Add("@SpecialDescription", SqlDbType.VarChar).Value = strSpecialDescription
                scCommand.Parameters.Add("@SpecialStartDate", SqlDbType.DateTime).Value = dtSpecialStartDate
                scCommand.Parameters.Add("@SpecialEndDate", SqlDbType.DateTime).Value = dtSpecialEndDate
                scCommand.Parameters.Add("@SpecialActive", SqlDbType.Bit).Value = blnSpecialActive
                scCommand.Parameters.Add("@SpecialAllLevels", SqlDbType.Bit).Value = blnSpecialAllLevels


                ' A failure here propagates wrapped, and this method does not end the transaction;
                ' it stays with the caller.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.Update: Error updating record in table ""Specials"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same column rules as the row overload without a transaction, run inside the caller's
    ''' transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal drRow As clsRalbetoDrSpecials)

        ' Values are read from the row exactly as in the other row overloads; the transaction only
        ' decides when the change becomes permanent.
        Try

            Const strSql As String = _
                "UPDATE [Specials] " & _
                "SET [SpecialDescription] = @SpecialDescription, [SpecialStartDate] = @SpecialStartDate, [SpecialEndDate] = @SpecialEndDate, [SpecialActive] = @SpecialActive, [SpecialAllLevels] = @SpecialAllLevels " & _
                "WHERE [SpecialID] = @SpecialID"

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                ' The row's current SpecialID decides which record changes inside the transaction.
                scCommand.Parameters.Add("@SpecialID", SqlDbType.Int).Value = drRow(FieldNameSpecialID)
                scCommand.Parameters.Add("@SpecialDescription", SqlDbType.VarChar).Value = drRow(FieldNameSpecialDescription)
                scCommand.Parameters.Add("@SpecialStartDate", SqlDbType.DateTime).Value = drRow(FieldNameSpecialStartDate)
                scCommand.Parameters.Add("@SpecialEndDate", SqlDbType.DateTime).Value = drRow(FieldNameSpecialEndDate)
                scCommand.Parameters.Add("@SpecialActive", SqlDbType.Bit).Value = drRow(FieldNameSpecialActive)
                scCommand.Parameters.Add("@SpecialAllLevels", SqlDbType.Bit).Value = drRow(FieldNameSpecialAllLevels)

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.Update: Error updating record in table ""Specials"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same rules as the ParamArray overload above, run inside the caller's transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal intSpecialID As Integer, _
                             ByVal ParamArray aspParams() As SqlParameter)

        Dim strSql As String
        Dim asColumns As New List(Of String)

        Try

            ' Add columns/parameters
            For Each spParam As SqlParameter In aspParams
                ' Names are checked before any command is created, so a bad name never reaches the
                ' connection or the transaction.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                asColumns.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            strSql = _
                "UPDATE [Specials] " & _
                "SET " & String.Join(", ", asColumns.ToArray()) & " " & _
                "WHERE [SpecialID] = @SpecialID"

            ' The caller's parameters run under stTransaction together with the @SpecialID
            ' parameter added below.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@SpecialID", SqlDbType.Int).Value = intSpecialID

                ' Add other parameters
                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.Update: Error updating record in table ""Specials"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Has no WHERE and no ORDER BY, so it returns whichever row SQL Server yields first. Returns
    ''' Nothing when the table is empty.
    ''' </summary>
    Friend Shared Function GetDataRow() _
                As clsRalbetoDrSpecials

        ' Starts as Nothing so that only an empty result returns Nothing; failures throw instead.
        Dim drRow As clsRalbetoDrSpecials = Nothing

        Try

            ' Without a filter, every row in Specials is sent to the client and placed in the
            ' table, although only the first is kept.
            Const strSql As String = _
                "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
                "FROM [Specials]"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                ' The connection is opened before Fill, and Fill leaves a connection in the state
                ' it found it, so it stays open until the Using block ends.
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 15

                    Using daDaAdapter As New SqlDataAdapter(scCommand)

                        Using dtDataTable As New clsRalbetoDtSpecials()

                            ' Fill copies the result rows into the typed table, matching result
                            ' columns to table columns by name.
                            daDaAdapter.Fill(dtDataTable)

                            ' With no rows, drRow stays Nothing and is returned as such.
                            If dtDataTable.Rows.Count > 0 Then
                                ' The typed table's rows are instances of the typed row class, so
                                ' the first row can be held in drRow.
                                drRow = dtDataTable.Rows(0)
                            End If

                        End Using

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataRow: Error retrieving data from table ""Specials"": " & ex.Message, ex)

        End Try

        ' Reached only when no exception escaped, so Nothing here means the query ran and found no
        ' row.
        Return drRow

    End Function

    ''' <summary>
    ''' Filters on the columns named by the parameters, combined with AND, and returns the first
    ''' matching row or Nothing; with no parameters it returns the same as the parameterless
    ''' GetDataRow.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) _
                As clsRalbetoDrSpecials

        Dim drRow As clsRalbetoDrSpecials = Nothing

        Try

            Dim strSql As String
            Dim asFields As New List(Of String)

            ' Build full SQL statement
            strSql = _
                "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
                "FROM [Specials]"

            ' Build WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Trim also strips any trailing '@', while the Update overloads strip only leading
                ' ones.
                asFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Append WHERE clause
            If asFields.Count > 0 Then
                ' Example: @SpecialActive and @SpecialAllLevels give WHERE [SpecialActive] =
                ' @SpecialActive AND [SpecialAllLevels] = @SpecialAllLevels. Join is the Visual
                ' Basic Strings function, with the same result as String.Join.
                strSql &= " WHERE " & Join(asFields.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 15
                    ' A DBNull value gives "[X] = NULL", which matches no row under SQL Server's
                    ' default ANSI_NULLS setting.
                    scCommand.Parameters.AddRange(aspParams)

                    Using daDaAdapter As New SqlDataAdapter(scCommand)

                        Using dtDataTable As New clsRalbetoDtSpecials()

                            daDaAdapter.Fill(dtDataTable)

                            If dtDataTable.Rows.Count > 0 Then
                                ' When several rows match, only the first is kept; with no ORDER
                                ' BY, which row comes first is not fixed.
                                drRow = dtDataTable.Rows(0)
                            End If

                        End Using

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataRow: Error retrieving data from table ""Specials"": " & ex.Message, ex)

        End Try

        ' Nothing means the filter matched no row; errors have already been thrown above.
        Return drRow

    End Function

    ''' <summary>
    ''' Works like GetDataRow, except that string values are compared with LIKE. The caller must
    ''' supply any wildcards, such as "%sale%". Without them the test behaves like an equality test.
    ''' Values of any other type, including DBNull, use '='.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) _
                As clsRalbetoDrSpecials

        ' Same result contract as GetDataRow: the first matching row, or Nothing when there is
        ' none.
        Dim drRow As clsRalbetoDrSpecials = Nothing

        Try

            Dim strSql As String
            Dim asFields As New List(Of String)

            ' Build full SQL statement
            strSql = _
                "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
                "FROM [Specials]"

            ' Build WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The choice of operator depends on the runtime type of Value, not on the
                ' SqlDbType set on the parameter.
                If TypeOf spParam.Value Is String Then
                    ' Example: a String Value of "Sum%" gives "[SpecialDescription] LIKE
                    ' @SpecialDescription" and matches descriptions starting with "Sum".
                    asFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' A Nothing Value is not a String either, so it also gets '='.
                    asFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Append WHERE clause
            If asFields.Count > 0 Then
                ' Tests combine with AND, so a row must pass every LIKE test and every '=' test.
                strSql &= " WHERE " & Join(asFields.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    Using daDaAdapter As New SqlDataAdapter(scCommand)

                        Using dtDataTable As New clsRalbetoDtSpecials()

                            daDaAdapter.Fill(dtDataTable)

                            If dtDataTable.Rows.Count > 0 Then
                                ' Only the first match is returned, however many descriptions fit
                                ' the pattern.
                                drRow = dtDataTable.Rows(0)
                            End If

                        End Using

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataRow: Error retrieving data from table ""Specials"": " & ex.Message, ex)

        End Try

        Return drRow

    End Function

    ''' <summary>
    ''' Returns Nothing when no row has this ID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal intSpecialID As Integer) _
                As clsRalbetoDrSpecials

        Dim drRow As clsRalbetoDrSpecials = Nothing

        Try

            ' The filter runs on the server, so only rows with this ID are sent back, unlike the
            ' parameterless overload.
            Const strSql As String = _
                "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
                "FROM [Specials] " & _
                "WHERE [SpecialID] = @SpecialID"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 15
                    ' AddWithValue infers Int from the Integer argument, which matches the typed
                    ' parameters used in Update.
                    scCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)

                    Using daDaAdapter As New SqlDataAdapter(scCommand)

                        Using dtDataTable As New clsRalbetoDtSpecials()

                            daDaAdapter.Fill(dtDataTable)

                            If dtDataTable.Rows.Count > 0 Then
                                ' If several rows had this ID, only the first would be returned.
                                drRow = dtDataTable.Rows(0)
                            End If

                        End Using

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataRow: Error retrieving data from table ""Specials"": " & ex.Message, ex)

        End Try

        ' Nothing here means no row had this ID; a failed query throws instead.
        Return drRow

    End Function

    ''' <summary>
    ''' Returns the whole table unfiltered. The caller owns the returned table and should dispose of
    ''' it.
    ''' </summary>
    Friend Shared Function GetDataTable() _
                As clsRalbetoDtSpecials

        ' GetDataTable is the function's implicit return variable; there is no Return statement,
        ' so whatever it holds when the Try ends is returned.
        Try

            Const strSql As String = _
                "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
                "FROM [Specials]"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)

                    ' The same 15-second limit applies to reading the whole table, so a very large
                    ' table can time out where a filtered query would not.
                    scCommand.CommandTimeout = 15

                    Using daDaAdapter As New SqlDataAdapter(scCommand)

                        ' Created here rather than in a Using block because it is the return value
                        ' and must outlive this method.
                        GetDataTable = New clsRalbetoDtSpecials()

                        ' Fill adds the rows and returns their count, which is not used; when
                        ' Specials is empty, an empty table is returned, not Nothing.
                        daDaAdapter.Fill(GetDataTable)

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' If Fill fails, no table is returned, and the caller receives this wrapped exception
            ' instead.
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataTable: Error retrieving data from table ""Specials"": " & ex.Message, ex)

        End Try

    End Function

End Class
