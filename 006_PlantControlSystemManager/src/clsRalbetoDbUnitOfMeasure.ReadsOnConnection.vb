' Reads rows of the UnitOfMeasure table through a connection supplied by the caller and returns
' them as the typed row, typed table or typed dataset types of clsRalbetoDbUnitOfMeasure. Every
' method selects the same three columns and may add a WHERE clause, either a fixed ID filter or
' one built from caller parameters. The sort variants then append an ORDER BY that must first pass
' CheckUnitOfMeasureOrderBy, and every query is filled through a SqlDataAdapter under a 15-second
' command timeout. SqlDataAdapter.Fill opens a closed connection and closes it again, but leaves
' an already open connection open, so the caller keeps control of its state. Failures come back as
' ApplicationException wrapping the original exception, except ThreadAbortException, which passes
' through unchanged.
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbUnitOfMeasure

#Region " Public Methods "

    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbUnitOfMeasure.clsRalbetoDrUnitOfMeasure
        Dim drUnitOfMeasure As clsRalbetoDbUnitOfMeasure.clsRalbetoDrUnitOfMeasure = Nothing

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            ' Collects one condition per parameter; they are joined with AND further down.
            Dim aList As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"

            For Each spParam In aspParams
                ' The '@' prefix is required because the name serves both as the placeholder in
                ' the SQL and, with the prefix removed, as the column name. This exception is
                ' raised inside the Try, so the caller receives it wrapped by the general handler.
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name, so @UnitOfMeasureID yields the
                ' condition [UnitOfMeasureID] = @UnitOfMeasureID.
                aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aList.Count > 0 Then
                ' With two parameters, @UnitOfMeasureDescription and @UnitOfMeasureActive, the
                ' statement ends WHERE [UnitOfMeasureDescription] = @UnitOfMeasureDescription AND
                ' [UnitOfMeasureActive] = @UnitOfMeasureActive.
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using cmCommand As New SqlCommand(strSQL, scConnection)
                ' CommandTimeout counts seconds of statement execution only; opening the
                ' connection follows the connection's own timeout.
                cmCommand.CommandTimeout = 15
                ' The caller's parameter objects themselves are attached to this command's
                ' collection, and a SqlParameter can belong to only one such collection at a time,
                ' so the same instances cannot be added to a second command while they sit in this
                ' one.
                cmCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    Using dtTable As New clsRalbetoDtUnitOfMeasure
                        ' The typed table is disposed at the end of its block, but the row below
                        ' is taken from it before then and is what the caller receives.
                        daAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            ' The cast relies on the typed table creating its rows as
                            ' clsRalbetoDrUnitOfMeasure; if it did not, the InvalidCastException
                            ' would be wrapped like any other failure.
                            drUnitOfMeasure = CType(dtTable.Rows(0), clsRalbetoDbUnitOfMeasure.clsRalbetoDrUnitOfMeasure)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as is, so it is not wrapped in the
            ' ApplicationException raised by the next handler.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, so a SqlException or a validation
            ' error stays reachable, and its message is also copied into the new message text.
            Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataRow: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
        End Try

        ' Stays Nothing when the query returns no rows, so callers must check for that before
        ' using the row.
        Return drUnitOfMeasure
    End Function

    ''' <summary>
    ''' Works like the parameter version of GetDataRow, except that string-valued parameters are
    ''' compared with LIKE. The caller puts any wildcards into the value itself, for example 'kg%'
    ''' for descriptions starting with kg. A value without % or _ has no wildcards to expand.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbUnitOfMeasure.clsRalbetoDrUnitOfMeasure
        Dim drUnitOfMeasure As clsRalbetoDbUnitOfMeasure.clsRalbetoDrUnitOfMeasure = Nothing

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aList As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"

            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice is made on the runtime type of Value, not on the parameter's
                ' SqlDbType, so a Boolean or Integer value, or DBNull, takes the equality branch.
                If TypeOf spParam.Value Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    Using dtTable As New clsRalbetoDtUnitOfMeasure
                        daAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            drUnitOfMeasure = CType(dtTable.Rows(0), clsRalbetoDbUnitOfMeasure.clsRalbetoDrUnitOfMeasure)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataRow: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
        End Try

        Return drUnitOfMeasure
    End Function

    ''' <summary>
    ''' Looks up one row by its UnitOfMeasureID through a fixed WHERE clause, returning Nothing when
    ''' the ID does not exist.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intUnitOfMeasureID As Integer) As clsRalbetoDbUnitOfMeasure.clsRalbetoDrUnitOfMeasure
        Dim drUnitOfMeasure As clsRalbetoDbUnitOfMeasure.clsRalbetoDrUnitOfMeasure = Nothing

        Try
            Dim strSQL As String

            strSQL = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]" & " " & _
                             "WHERE [UnitOfMeasureID] = @UnitOfMeasureID"

            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 15
                ' AddWithValue infers the parameter type from the Integer argument, so
                ' @UnitOfMeasureID is sent as an int.
                cmCommand.Parameters.AddWithValue("@UnitOfMeasureID", intUnitOfMeasureID)

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    Using dtTable As New clsRalbetoDtUnitOfMeasure
                        daAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            drUnitOfMeasure = CType(dtTable.Rows(0), clsRalbetoDbUnitOfMeasure.clsRalbetoDrUnitOfMeasure)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataRow: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
        End Try

        Return drUnitOfMeasure
    End Function

    ''' <summary>
    ''' Returns every row of the table in server order; an empty table yields an empty typed table,
    ''' not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDbUnitOfMeasure.clsRalbetoDtUnitOfMeasure
        Dim dtUnitOfMeasure As clsRalbetoDbUnitOfMeasure.clsRalbetoDtUnitOfMeasure

        Try
            Dim strSQL As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"

            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 15

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    ' Created inside the Try, so the only path that reaches the Return is the one
                    ' where Fill completed; any failure leaves through the Catch instead.
                    dtUnitOfMeasure = New clsRalbetoDtUnitOfMeasure
                    daAdapter.Fill(dtUnitOfMeasure)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataTable: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
        End Try

        Return dtUnitOfMeasure
    End Function

    ''' <summary>
    ''' Returns all rows sorted by strOrderBy, a column list such as [UnitOfMeasureDescription]
    ''' DESC. The text goes into the SQL as written, so it is validated first. A rejected expression
    ''' surfaces as an ApplicationException from the general handler before any command is created.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDbUnitOfMeasure.clsRalbetoDtUnitOfMeasure
        Dim dtUnitOfMeasure As clsRalbetoDbUnitOfMeasure.clsRalbetoDtUnitOfMeasure

        Try
            CheckUnitOfMeasureOrderBy(strOrderBy)

            ' The validated text follows a single space, giving a statement that ends in, for
            ' example, ORDER BY [UnitOfMeasureDescription] DESC.
            Dim strSQL As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]" & " " &
                             "ORDER BY " & strOrderBy

            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 15

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    dtUnitOfMeasure = New clsRalbetoDtUnitOfMeasure
                    daAdapter.Fill(dtUnitOfMeasure)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataTable: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
        End Try

        Return dtUnitOfMeasure
    End Function

    ''' <summary>
    ''' Returns every row whose columns equal the given parameters, with conditions built as in the
    ''' parameter version of GetDataRow; no parameters means all rows.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbUnitOfMeasure.clsRalbetoDtUnitOfMeasure
        Dim dtUnitOfMeasure As clsRalbetoDbUnitOfMeasure.clsRalbetoDtUnitOfMeasure

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aList As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"

            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    dtUnitOfMeasure = New clsRalbetoDtUnitOfMeasure
                    daAdapter.Fill(dtUnitOfMeasure)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataTable: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
        End Try

        Return dtUnitOfMeasure
    End Function

    ''' <summary>
    ''' Combines the parameter filter with a validated ORDER BY. The WHERE clause must come before
    ''' ORDER BY in the statement, which is why the sort text is appended only after the conditions
    ''' are joined.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbUnitOfMeasure.clsRalbetoDtUnitOfMeasure
        Dim dtUnitOfMeasure As clsRalbetoDbUnitOfMeasure.clsRalbetoDtUnitOfMeasure

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aList As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"

            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' Validation runs after the parameter names were checked, so a bad parameter name is
            ' reported before a bad sort expression.
            CheckUnitOfMeasureOrderBy(strOrderBy)
            strSQL &= " " & _
                             "ORDER BY " & strOrderBy

            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    dtUnitOfMeasure = New clsRalbetoDtUnitOfMeasure
                    daAdapter.Fill(dtUnitOfMeasure)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataTable: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
        End Try

        Return dtUnitOfMeasure
    End Function

    ''' <summary>
    ''' Returns every row matching the parameters, using LIKE for string values and equality for all
    ''' others, as GetDataRowLike does.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbUnitOfMeasure.clsRalbetoDtUnitOfMeasure
        Dim dtUnitOfMeasure As clsRalbetoDbUnitOfMeasure.clsRalbetoDtUnitOfMeasure

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aList As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"

            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, @UnitOfMeasureDescription = 'Kilo%' and @UnitOfMeasureActive = True
                ' give [UnitOfMeasureDescription] LIKE @UnitOfMeasureDescription AND
                ' [UnitOfMeasureActive] = @UnitOfMeasureActive.
                If TypeOf spParam.Value Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    dtUnitOfMeasure = New clsRalbetoDtUnitOfMeasure
                    daAdapter.Fill(dtUnitOfMeasure)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataTable: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
        End Try

        Return dtUnitOfMeasure
    End Function

    ''' <summary>
    ''' Sorted variant of GetDataTableLike: the LIKE or equality conditions come first, then the
    ''' validated ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbUnitOfMeasure.clsRalbetoDtUnitOfMeasure
        Dim dtUnitOfMeasure As clsRalbetoDbUnitOfMeasure.clsRalbetoDtUnitOfMeasure

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aList As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"

            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' As in GetDataTableSort with parameters, validation follows the WHERE construction
            ' but still comes before any command is created.
            CheckUnitOfMeasureOrderBy(strOrderBy)
            strSQL &= " " & _
                             "ORDER BY " & strOrderBy

            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    dtUnitOfMeasure = New clsRalbetoDtUnitOfMeasure
                    daAdapter.Fill(dtUnitOfMeasure)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataTable: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
        End Try

        Return dtUnitOfMeasure
    End Function

    ''' <summary>
    ''' Returns the rows with the given UnitOfMeasureID as a table rather than a single row, so a
    ''' missing ID gives an empty table instead of Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal intUnitOfMeasureID As Integer) As clsRalbetoDbUnitOfMeasure.clsRalbetoDtUnitOfMeasure
        Dim dtUnitOfMeasure As clsRalbetoDbUnitOfMeasure.clsRalbetoDtUnitOfMeasure

        Try
            Dim strSQL As String


            strSQL = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]" & " " & _
                             "WHERE [UnitOfMeasureID] = @UnitOfMeasureID"

            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddWithValue("@UnitOfMeasureID", intUnitOfMeasureID)

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    dtUnitOfMeasure = New clsRalbetoDtUnitOfMeasure
                    daAdapter.Fill(dtUnitOfMeasure)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataTable: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
        End Try

        Return dtUnitOfMeasure
    End Function

    ''' <summary>
    ''' Uses the same ID filter as the method above and appends a validated ORDER BY after the WHERE
    ''' clause.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intUnitOfMeasureID As Integer) As clsRalbetoDbUnitOfMeasure.clsRalbetoDtUnitOfMeasure
        Dim dtUnitOfMeasure As clsRalbetoDbUnitOfMeasure.clsRalbetoDtUnitOfMeasure

        Try
            Dim strSQL As String

            ' Checked before the string is built, so the statement is only ever composed from an
            ' accepted expression.
            CheckUnitOfMeasureOrderBy(strOrderBy)

            strSQL = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]" & " " & _
                             "WHERE [UnitOfMeasureID] = @UnitOfMeasureID" & " " & _
                             "ORDER BY " & strOrderBy

            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddWithValue("@UnitOfMeasureID", intUnitOfMeasureID)

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    dtUnitOfMeasure = New clsRalbetoDtUnitOfMeasure
                    daAdapter.Fill(dtUnitOfMeasure)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataTable: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
        End Try

        Return dtUnitOfMeasure
    End Function

    ''' <summary>
    ''' Fills a new typed dataset. The table name passed to Fill directs the rows into the dataset
    ''' table named UnitOfMeasure, and Fill creates a table of that name if the dataset has none.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsUnitOfMeasure
        Dim dsUnitOfMeasure As clsRalbetoDsUnitOfMeasure

        Try
            Dim strSQL As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"

            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 15

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    dsUnitOfMeasure = New clsRalbetoDsUnitOfMeasure
                    daAdapter.Fill(dsUnitOfMeasure, "UnitOfMeasure")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataSet: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
        End Try

        Return dsUnitOfMeasure
    End Function

    ''' <summary>
    ''' Returns the whole table, sorted by a validated expression, inside a typed dataset.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDsUnitOfMeasure
        Dim dsUnitOfMeasure As clsRalbetoDsUnitOfMeasure

        Try
            CheckUnitOfMeasureOrderBy(strOrderBy)

            Dim strSQL As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]" & " " & _
                             "ORDER BY " & strOrderBy

            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 15

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    dsUnitOfMeasure = New clsRalbetoDsUnitOfMeasure
                    daAdapter.Fill(dsUnitOfMeasure, "UnitOfMeasure")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataSet: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
        End Try

        Return dsUnitOfMeasure
    End Function

    ''' <summary>
    ''' Dataset counterpart of the parameter version of GetDataTable, with the same equality
    ''' conditions and the same behaviour for an empty parameter list.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsUnitOfMeasure
        Dim dsUnitOfMeasure As clsRalbetoDsUnitOfMeasure

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aList As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"

            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    dsUnitOfMeasure = New clsRalbetoDsUnitOfMeasure
                    daAdapter.Fill(dsUnitOfMeasure, "UnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataSet: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
        End Try

        Return dsUnitOfMeasure
    End Function

    ''' <summary>
    ''' Dataset counterpart of GetDataTableSort with parameters: equality conditions first, then the
    ''' validated ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsUnitOfMeasure
        Dim dsUnitOfMeasure As clsRalbetoDsUnitOfMeasure

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aList As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"

            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            CheckUnitOfMeasureOrderBy(strOrderBy)
            strSQL &= " " & _
                             "ORDER BY " & strOrderBy

            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    dsUnitOfMeasure = New clsRalbetoDsUnitOfMeasure
                    daAdapter.Fill(dsUnitOfMeasure, "UnitOfMeasure")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataSet: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
        End Try

        Return dsUnitOfMeasure
    End Function

#End Region

#Region " Private Methods "

    ' Accepts only a list of column names, optionally table-qualified and followed by ASC or DESC.
    Private Shared Sub CheckUnitOfMeasureOrderBy(ByVal strOrderBy As String)
        ' An identifier is either a bracketed name with no closing bracket inside, such as [Unit
        ' Of Measure ID], or a run of word characters. Word characters include digits, so a bare 2
        ' passes and orders by the second selected column.
        Const strIdent As String = "(\[[^\]]+\]|\w+)"
        ' A column term is an optional qualifier ending in a dot, then the identifier, then an
        ' optional ASC or DESC after whitespace, for example UnitOfMeasure.[UnitOfMeasureID] DESC.
        Const strColumn As String = "(" & strIdent & "\.)?" & strIdent & "(\s+(ASC|DESC))?"
        ' Anchored at both ends, the pattern needs at least one column term and allows further
        ' terms separated by commas, with whitespace around them. Anything else fails to match,
        ' such as an expression like UnitOfMeasureID + 1, a function call or a semicolon.
        Const strPattern As String = "^\s*" & strColumn & "(\s*,\s*" & strColumn & ")*\s*$"

        ' Nothing is rejected before Regex.IsMatch is reached, since IsMatch throws on a null
        ' input. An empty string fails the pattern because at least one identifier is required.
        ' IgnoreCase lets asc and Desc through as well.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, strPattern, RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If
    End Sub

#End Region

End Class
