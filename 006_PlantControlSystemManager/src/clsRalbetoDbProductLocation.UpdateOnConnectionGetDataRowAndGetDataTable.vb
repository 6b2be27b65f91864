' Reads and updates rows of the ProductLocation table through ADO.NET, filling this class's nested
' typed table and row classes. Updates run on a connection the caller supplies and has already
' opened, optionally inside the caller's transaction. Every read opens its own connection from
' modGlobals.Connection.RalbetoConnectionString and closes it before returning. The ParamArray
' overloads turn each SqlParameter name, minus its leading '@', into a column name: they build a
' SET list for updates and an AND-joined WHERE clause for reads, and the Like variants compare
' string values with LIKE. Sort variants pass the ORDER BY text through
' ValidateProductLocationOrderBy first, and each database method rethrows ThreadAbortException
' unchanged while wrapping other failures in an ApplicationException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbProductLocation

#Region "Update"

    ''' <summary>
    ''' Updated the row in the "ProductLocation" table.
    ''' </summary>
    ''' <param name="scConnection">The connection to the database.</param>
    ''' <param name="intProductLocationID">The value of the "ProductLocationID" parameter.</param>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intProductLocationID As Integer, ByVal ParamArray aspParams() As SqlParameter)

        ' Runs on the caller's connection, which must already be open. No transaction is attached,
        ' so this overload suits connections without a pending local transaction, because
        ' SqlCommand refuses to execute on such a connection unless its Transaction is set; the
        ' overloads below take one.
        Dim strSql As String
        Dim alsSetFields As New List(Of String)

        Try

            ' Each parameter named "@Col" becomes "[Col] = @Col". For example,
            ' @ProductLocationDescription and @ProductLocationActive give
            ' "[ProductLocationDescription] = @ProductLocationDescription, [ProductLocationActive]
            ' = @ProductLocationActive". The parameter name is the only link to the column, so it
            ' must match a column of ProductLocation exactly.
            For Each spParam As SqlParameter In aspParams
                ' The name check runs before any SQL is built, so a misnamed parameter fails
                ' without touching the database. The exception thrown here is caught by the
                ' general handler below and wrapped again.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                alsSetFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With an empty ParamArray the SET list is empty, so the server rejects the statement
            ' and the error reaches the caller as the wrapped ApplicationException. The key is not
            ' part of the SET list; it is bound separately as @ProductLocationID.
            strSql = "UPDATE [ProductLocation] " & _
                     "SET " & String.Join(", ", alsSetFields.ToArray()) & " " & _
                     "WHERE [ProductLocationID] = @ProductLocationID"

            Using scUpdateCommand As New SqlCommand(strSql, scConnection)

                ' CommandTimeout is in seconds, so the statement fails after 15 seconds instead of
                ' the provider default of 30.
                scUpdateCommand.CommandTimeout = 15

                ' The key parameter is added before the caller's parameters. The affected-row
                ' count from ExecuteNonQuery is ignored, so an ID with no matching row updates
                ' nothing and raises no error.
                scUpdateCommand.Parameters.Add("@ProductLocationID", SqlDbType.Int).Value = intProductLocationID
                scUpdateCommand.Parameters.AddRange(aspParams)
                scUpdateCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' This handler comes before the general one so that a thread abort keeps its own type
            ' instead of being wrapped.
            Throw
        Catch ex As Exception
            ' The method and table are prefixed to the message, and the original exception is kept
            ' as InnerException. Callers therefore see one exception type for SQL, name-check and
            ' timeout failures alike.
            Throw New ApplicationException("clsRalbetoDbProductLocation.Update: " & _
                                           "Error updating record in table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Updates the row in the "ProductLocation" table.
    ''' </summary>
    ''' <param name="scConnection">The connection to the database.</param>
    ''' <param name="stTransaction">The transaction to enlist.</param>
    ''' <param name="intProductLocationID">The value of the "ProductLocationID" parameter.</param>
    ''' <param name="strProductLocationDescription">The value of the "ProductLocationDescription" parameter.</param>
    ''' <param name="blnProductLocationActive">The value of the "ProductLocationActive" parameter.</param>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal intProductLocationID As Integer, ByVal strProductLocationDescription As String, ByVal blnProductLocationActive As Boolean)

        ' Sets both non-key columns together from fixed SQL and typed parameters, unlike the
        ' ParamArray overloads, which set only the columns they are given.
        Try

            Dim strSql As String = _
             "UPDATE [ProductLocation] " & _
             "SET [ProductLocationDescription] = @ProductLocationDescription, " & _
                    "[ProductLocationActive] = @ProductLocationActive " & _
             "WHERE [ProductLocationID] = @ProductLocationID"

            ' Passing stTransaction enlists the command, so the update commits or rolls back with
            ' the caller's other work on scConnection. The connection is neither opened nor closed
            ' here.
            Using scUpdateCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scUpdateCommand.CommandTimeout = 15

                ' The parameter types are fixed here: Int for the key, VarChar for the description
                ' and Bit for the Boolean flag.
                scUpdateCommand.Parameters.Add("@ProductLocationID", SqlDbType.Int).Value = intProductLocationID
                scUpdateCommand.Parameters.Add("@ProductLocationDescription", SqlDbType.VarChar).Value = strProductLocationDescription
                scUpdateCommand.Parameters.Add("@ProductLocationActive", SqlDbType.Bit).Value = blnProductLocationActive

                scUpdateCommand.ExecuteNonQuery()


            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.Update: " & _
                                           "Error updating record in table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Updates the row in the "ProductLocation" table.
    ''' </summary>
    ''' <param name="scConnection">The connection to the database.</param>
    ''' <param name="stTransaction">The transaction to enlist.</param>
    ''' <param name="drRow">The row containing the parameters.</param>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal drRow As clsRalbetoDbProductLocation.clsRalbetoDrProductLocation)

        ' Runs the same statement as the previous overload, but reads the three values from a
        ' typed row through the class's field-name constants. The row's current values are sent
        ' whether or not the row has changes.
        Try

            Dim strSql As String = _
             "UPDATE [ProductLocation] " & _
             "SET [ProductLocationDescription] = @ProductLocationDescription, " & _
                    "[ProductLocationActive] = @ProductLocationActive " & _
             "WHERE [ProductLocationID] = @ProductLocationID"

            Using scUpdateCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scUpdateCommand.CommandTimeout = 15

                ' The row indexer returns Object, so a DBNull stored in the row reaches the
                ' database as NULL.
                scUpdateCommand.Parameters.Add("@ProductLocationID", SqlDbType.Int).Value = drRow(clsRalbetoDbProductLocation.FieldNameProductLocationID)
                scUpdateCommand.Parameters.Add("@ProductLocationDescription", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProductLocation.FieldNameProductLocationDescription)
                scUpdateCommand.Parameters.Add("@ProductLocationActive", SqlDbType.Bit).Value = drRow(clsRalbetoDbProductLocation.FieldNameProductLocationActive)

                scUpdateCommand.ExecuteNonQuery()


            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.Update: " & _
                                           "Error updating record in table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Updated the row in the "ProductLocation" table.
    ''' </summary>
    ''' <param name="scConnection">The connection to the database.</param>
    ''' <param name="stTransaction">The transaction to enlist.</param>
    ''' <param name="intProductLocationID">The value of the "ProductLocationID" parameter.</param>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intProductLocationID As Integer, ByVal ParamArray aspParams() As SqlParameter)

        ' Combines the dynamic SET list of the first overload with the transaction enlistment of
        ' the overloads that take one. It requires the same '@' naming rule and the same
        ' already-open connection.
        Dim strSql As String
        Dim alsSetFields As New List(Of String)

        Try

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart removes every leading '@', so the bracketed column name carries none
                ' of them.
                alsSetFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            strSql = "UPDATE [ProductLocation] " & _
                     "SET " & String.Join(", ", alsSetFields.ToArray()) & " " & _
                     "WHERE [ProductLocationID] = @ProductLocationID"

            ' The transaction is passed to the command so that the partial update takes part in
            ' the caller's unit of work.
            Using scUpdateCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scUpdateCommand.CommandTimeout = 15

                scUpdateCommand.Parameters.Add("@ProductLocationID", SqlDbType.Int).Value = intProductLocationID
                scUpdateCommand.Parameters.AddRange(aspParams)
                ' As in the first overload, zero affected rows is not treated as an error.
                scUpdateCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.Update: " & _
                                           "Error updating record in table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "Get Data Row"
    ''' <summary>
    ''' Gets a row from the "ProductLocation" table.
    ''' </summary>
    ''' <returns>A clsRalbetoDrProductLocation object, or Nothing if no record is found.</returns>
    Friend Shared Function GetDataRow( _
                         ) As clsRalbetoDbProductLocation.clsRalbetoDrProductLocation

        ' Stays Nothing unless the query returns at least one row, which gives the documented
        ' empty result.
        Dim drReturn As clsRalbetoDbProductLocation.clsRalbetoDrProductLocation = Nothing

        Try

            ' There is no WHERE or ORDER BY, so the row returned is whichever one the server sends
            ' first. The result is Nothing when the table is empty.
            Dim strSql As String = _
             "SELECT [ProductLocationID], " & _
                    "[ProductLocationDescription], " & _
                    "[ProductLocationActive] " & _
             "FROM [ProductLocation]"

            ' Each read uses a private connection rather than one from the caller. A read
            ' therefore never joins a transaction the caller holds on another connection.
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 15

                    Using da As New SqlDataAdapter(scCommand)
                        Using dt As New clsRalbetoDbProductLocation.clsRalbetoDtProductLocation
                            ' Fill loads every row the query returns, even though only the first
                            ' is kept.
                            da.Fill(dt)
                            If dt.Rows.Count > 0 Then
                                ' The DirectCast relies on clsRalbetoDtProductLocation creating
                                ' clsRalbetoDrProductLocation rows; any other row type throws
                                ' InvalidCastException, which is wrapped below.
                                drReturn = DirectCast(dt.Rows(0), clsRalbetoDbProductLocation.clsRalbetoDrProductLocation)
                            End If
                        End Using
                    End Using

                End Using

                ' This Close runs on the success path. When an exception leaves early, the Using
                ' block's Dispose closes the connection instead.
                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataRow: " & _
                                           "Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

        Return drReturn

    End Function

    ''' <summary>
    ''' Returns the first row that matches every parameter by equality, or Nothing when none does.
    ''' With no parameters it reads the whole table, like the parameterless overload.
    ''' </summary>
    Friend Shared Function GetDataRow( _
                             ByVal ParamArray aspParams() As SqlParameter _
                         ) As clsRalbetoDbProductLocation.clsRalbetoDrProductLocation

        Dim drReturn As clsRalbetoDbProductLocation.clsRalbetoDrProductLocation = Nothing

        Try

            Dim strSql As String
            Dim strKeyName As String
            Dim spKeyParam As SqlParameter
            Dim alsWhereFields As New List(Of String)

            strSql = "SELECT [ProductLocationID], " & _
                            "[ProductLocationDescription], " & _
                            "[ProductLocationActive] " & _
                     "FROM [ProductLocation]"

            ' Each parameter becomes "[Col] = @Col". Trim strips '@' from both ends of the name,
            ' so "@ProductLocationID" gives "[ProductLocationID] = @ProductLocationID".
            For Each spKeyParam In aspParams
                strKeyName = spKeyParam.ParameterName

                If Not strKeyName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & strKeyName)
                End If

                alsWhereFields.Add("[" & strKeyName.Trim("@"c) & "] = " & strKeyName)
            Next

            ' Conditions are joined with AND. For example, @ProductLocationActive and
            ' @ProductLocationID give "WHERE [ProductLocationActive] = @ProductLocationActive AND
            ' [ProductLocationID] = @ProductLocationID". An empty array adds no WHERE clause.
            If alsWhereFields.Count > 0 Then
                strSql &= " WHERE " & Join(alsWhereFields.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 15
                    ' The same SqlParameter objects that supplied the WHERE text are bound here,
                    ' so every placeholder has a parameter of the same name.
                    scCommand.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(scCommand)
                        Using dt As New clsRalbetoDbProductLocation.clsRalbetoDtProductLocation
                            da.Fill(dt)
                            If dt.Rows.Count > 0 Then
                                drReturn = DirectCast(dt.Rows(0), clsRalbetoDbProductLocation.clsRalbetoDrProductLocation)
                            End If
                        End Using
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataRow: " & _
                                           "Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

        Return drReturn

    End Function

    ''' <summary>
    ''' Works like GetDataRow with parameters, except that string-valued parameters are compared
    ''' with LIKE. The first matching row is returned, or Nothing.
    ''' </summary>
    Friend Shared Function GetDataRowLike( _
                             ByVal ParamArray aspParams() As SqlParameter _
                         ) As clsRalbetoDbProductLocation.clsRalbetoDrProductLocation

        Dim drReturn As clsRalbetoDbProductLocation.clsRalbetoDrProductLocation = Nothing

        Try

            Dim strSql As String
            Dim strKeyName As String
            Dim spKeyParam As SqlParameter
            Dim alsWhereFields As New List(Of String)

            strSql = "SELECT [ProductLocationID], " & _
                            "[ProductLocationDescription], " & _
                            "[ProductLocationActive] " & _
                     "FROM [ProductLocation]"

            For Each spKeyParam In aspParams
                strKeyName = spKeyParam.ParameterName

                If Not strKeyName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & strKeyName)
                End If

                ' The operator follows the runtime type of Value: a String gives "[Col] LIKE
                ' @Col", and any other value, DBNull included, gives "=". No wildcards are added,
                ' so "Bay%" matches descriptions starting with Bay, while "Bay" behaves like an
                ' equality test.
                If TypeOf spKeyParam.Value Is String Then
                    alsWhereFields.Add("[" & strKeyName.Trim("@"c) & "] LIKE " & strKeyName)
                Else
                    alsWhereFields.Add("[" & strKeyName.Trim("@"c) & "] = " & strKeyName)
                End If
            Next

            ' An empty array leaves the query unfiltered, so the first row of the whole table is
            ' returned.
            If alsWhereFields.Count > 0 Then
                strSql &= " WHERE " & Join(alsWhereFields.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(scCommand)
                        Using dt As New clsRalbetoDbProductLocation.clsRalbetoDtProductLocation
                            da.Fill(dt)
                            If dt.Rows.Count > 0 Then
                                drReturn = DirectCast(dt.Rows(0), clsRalbetoDbProductLocation.clsRalbetoDrProductLocation)
                            End If
                        End Using
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataRow: " & _
                                           "Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

        Return drReturn

    End Function

    ''' <summary>
    ''' Gets a row from the "ProductLocation" table.
    ''' </summary>
    ''' <returns>A clsRalbetoDrProductLocation object, or Nothing if no record is found.</returns>
    Friend Shared Function GetDataRow( _
                            ByVal intProductLocationID As Integer _
                         ) As clsRalbetoDbProductLocation.clsRalbetoDrProductLocation

        ' Looks up a single key value; the result is Nothing when no row has that
        ' ProductLocationID.
        Dim drReturn As clsRalbetoDbProductLocation.clsRalbetoDrProductLocation = Nothing

        Try

            Dim strSql As String = _
             "SELECT [ProductLocationID], " & _
                    "[ProductLocationDescription], " & _
                    "[ProductLocationActive] " & _
             "FROM [ProductLocation] " & _
             "WHERE [ProductLocationID] = @ProductLocationID"

            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 15

                    ' AddWithValue infers SqlDbType.Int from the Integer argument, so the
                    ' parameter matches the typed one used by Update.
                    scCommand.Parameters.AddWithValue("@ProductLocationID", intProductLocationID)

                    Using da As New SqlDataAdapter(scCommand)
                        Using dt As New clsRalbetoDbProductLocation.clsRalbetoDtProductLocation
                            da.Fill(dt)
                            If dt.Rows.Count > 0 Then
                                drReturn = DirectCast(dt.Rows(0), clsRalbetoDbProductLocation.clsRalbetoDrProductLocation)
                            End If
                        End Using
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataRow: " & _
                                           "Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

        Return drReturn

    End Function

#End Region

#Region "Get Data Table"

    ''' <summary>
    ''' Checks that an order by expression only names columns of the "ProductLocation" table.
    ''' </summary>
    ''' <param name="strOrderBy">Order by expression.</param>
    ''' <returns>The unchanged order by expression.</returns>
    Private Shared Function ValidateProductLocationOrderBy(ByVal strOrderBy As String) As String

        ' Concatenating "" turns Nothing into an empty string before the split. An empty or
        ' Nothing expression then yields one empty item, which fails the pattern and throws.
        For Each strItem As String In Split(strOrderBy & "", ",")
            ' Each trimmed item must be one of the three column names, optionally in brackets,
            ' optionally followed by whitespace and ASC or DESC, in any letter case.
            ' "productlocationdescription desc, [ProductLocationID]" passes. An unlisted column, a
            ' function call or a trailing comma fails.
            If Not System.Text.RegularExpressions.Regex.IsMatch(strItem.Trim(), _
                    "^\[?(ProductLocationID|ProductLocationDescription|ProductLocationActive)\]?(\s+(ASC|DESC))?$", _
                    System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid order by expression: " & strOrderBy)
            End If
        Next

        ' The expression is returned unchanged, so the ORDER BY text is exactly what the caller
        ' passed, spacing and case included.
        Return strOrderBy

    End Function

    ''' <summary>
    ''' Gets a table containing all rows in the "ProductLocation" table.
    ''' </summary>
    ''' <returns>A clsDtProductLocation object.</returns>
    Friend Shared Function GetDataTable() As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation

        ' Assigned only inside the Try, and every failure leaves by a throw, so the Return is
        ' reached only after Fill has succeeded.
        Dim dtReturn As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation

        Try

            ' Returns every row with no ordering. An empty table gives an empty table object, not
            ' Nothing.
            Dim strSql As String = _
             "SELECT [ProductLocationID], " & _
                    "[ProductLocationDescription], " & _
                    "[ProductLocationActive] " & _
             "FROM [ProductLocation]"

            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 15

                    Using da As New SqlDataAdapter(scCommand)
                        ' The table is created inside the adapter's Using block but is not
                        ' disposed there, because it is handed to the caller.
                        dtReturn = New clsRalbetoDbProductLocation.clsRalbetoDtProductLocation
                        da.Fill(dtReturn)
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataTable: " & _
                                           "Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Gets a table containing all rows in the "ProductLocation" table.
    ''' </summary>
    ''' <returns>A clsDtProductLocation object.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation

        ' Validation happens while the SQL string is being built, before any connection opens. A
        ' rejected expression therefore costs no database round trip, and its exception is wrapped
        ' by the general handler below.
        Dim dtReturn As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation

        Try

            Dim strSql As String = _
             "SELECT [ProductLocationID], " & _
                    "[ProductLocationDescription], " & _
                    "[ProductLocationActive] " & _
             "FROM [ProductLocation] " & _
             "ORDER BY " & ValidateProductLocationOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 15

                    Using da As New SqlDataAdapter(scCommand)
                        dtReturn = New clsRalbetoDbProductLocation.clsRalbetoDtProductLocation
                        da.Fill(dtReturn)
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataTable: " & _
                                           "Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function


    ''' <summary>
    ''' Gets a table containing all rows in the "ProductLocation" table.
    ''' </summary>
    ''' <param name="aspParams">Array of query parameters.</param>
    ''' <returns>A clsDtProductLocation object.</returns>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter _
                                       ) As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation

        ' Filters by equality on each parameter, with the conditions joined by AND. With no
        ' parameters it returns the whole table, as GetDataTable() does.
        Dim dtReturn As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation

        Try

            Dim strSql As String
            Dim strKeyName As String
            Dim spKeyParam As SqlParameter
            Dim alsWhereFields As New List(Of String)

            strSql = "SELECT [ProductLocationID], " & _
                            "[ProductLocationDescription], " & _
                            "[ProductLocationActive] " & _
                     "FROM [ProductLocation]"

            For Each spKeyParam In aspParams
                strKeyName = spKeyParam.ParameterName

                If Not strKeyName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & strKeyName)
                End If

                ' A DBNull parameter value is still compared with "=". Under SQL Server's default
                ' ANSI_NULLS setting, that comparison matches no row.
                alsWhereFields.Add("[" & strKeyName.Trim("@"c) & "] = " & strKeyName)
            Next

            If alsWhereFields.Count > 0 Then
                strSql &= " WHERE " & Join(alsWhereFields.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 15
                    ' Parameters are bound after the WHERE text is complete, so their names must
                    ' stay exactly as they were when the text was built.
                    scCommand.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(scCommand)
                        dtReturn = New clsRalbetoDbProductLocation.clsRalbetoDtProductLocation
                        da.Fill(dtReturn)
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataTable: " & _
                                           "Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function


    ''' <summary>
    ''' Gets a table containing all rows in the "ProductLocation" table.
    ''' </summary>
    ''' <param name="strOrderBy">Order by expression.</param>
    ''' <param name="aspParams">Array of query parameters.</param>
    ''' <returns>A clsDtProductLocation object.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter _
                                       ) As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation

        ' Combines the equality filter with a validated sort, in that clause order.
        Dim dtReturn As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation

        Try

            Dim strSql As String
            Dim strKeyName As String
            Dim spKeyParam As SqlParameter
            Dim alsWhereFields As New List(Of String)

            strSql = "SELECT [ProductLocationID], " & _
                            "[ProductLocationDescription], " & _
                            "[ProductLocationActive] " & _
                     "FROM [ProductLocation]"

            For Each spKeyParam In aspParams
                strKeyName = spKeyParam.ParameterName

                If Not strKeyName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & strKeyName)
                End If

                alsWhereFields.Add("[" & strKeyName.Trim("@"c) & "] = " & strKeyName)
            Next

            If alsWhereFields.Count > 0 Then
                strSql &= " WHERE " & Join(alsWhereFields.ToArray, " AND ")
            End If

            ' ORDER BY is appended after the optional WHERE. For example, @ProductLocationActive
            ' with "ProductLocationDescription DESC" gives "... WHERE [ProductLocationActive] =
            ' @ProductLocationActive ORDER BY ProductLocationDescription DESC".
            strSql &= " ORDER BY " & ValidateProductLocationOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(scCommand)
                        dtReturn = New clsRalbetoDbProductLocation.clsRalbetoDtProductLocation
                        da.Fill(dtReturn)
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataTable: " & _
                                           "Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Gets a table containing all rows in the "ProductLocation" table.
    ''' </summary>
    ''' <param name="aspParams">Array of query parameters.</param>
    ''' <returns>A clsDtProductLocation object.</returns>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter _
                                       ) As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation

        ' Returns every matching row, using LIKE for string-valued parameters and "=" for all
        ' others.
        Dim dtReturn As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation

        Try

            Dim strSql As String
            Dim strKeyName As String
            Dim spKeyParam As SqlParameter
            Dim alsWhereFields As New List(Of String)

            strSql = "SELECT [ProductLocationID], " & _
                            "[ProductLocationDescription], " & _
                            "[ProductLocationActive] " & _
                     "FROM [ProductLocation]"

            For Each spKeyParam In aspParams
                strKeyName = spKeyParam.ParameterName

                If Not strKeyName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & strKeyName)
                End If

                ' A description parameter with value "%Dock%" matches any description containing
                ' Dock. A Boolean for ProductLocationActive still compares with "=".
                If TypeOf spKeyParam.Value Is String Then
                    alsWhereFields.Add("[" & strKeyName.Trim("@"c) & "] LIKE " & strKeyName)
                Else
                    alsWhereFields.Add("[" & strKeyName.Trim("@"c) & "] = " & strKeyName)
                End If

            Next

            If alsWhereFields.Count > 0 Then
                strSql &= " WHERE " & Join(alsWhereFields.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(scCommand)
                        dtReturn = New clsRalbetoDbProductLocation.clsRalbetoDtProductLocation
                        da.Fill(dtReturn)
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataTable: " & _
                                           "Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function


    ''' <summary>
    ''' Gets a table containing all rows in the "ProductLocation" table.
    ''' </summary>
    ''' <param name="strOrderBy">Order by expression.</param>
    ''' <param name="aspParams">Array of query parameters.</param>
    ''' <returns>A clsDtProductLocation object.</returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter _
                                       ) As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation

        ' Builds the LIKE or "=" filter of GetDataTableLike, then appends the validated ORDER BY.
        Dim dtReturn As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation

        Try

            Dim strSql As String
            Dim strKeyName As String
            Dim spKeyParam As SqlParameter
            Dim alsWhereFields As New List(Of String)

            strSql = "SELECT [ProductLocationID], " & _
                            "[ProductLocationDescription], " & _
                            "[ProductLocationActive] " & _
                     "FROM [ProductLocation]"

            For Each spKeyParam In aspParams
                strKeyName = spKeyParam.ParameterName

                If Not strKeyName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & strKeyName)
                End If

                ' The same type test as GetDataTableLike decides the operator for each parameter.
                If TypeOf spKeyParam.Value Is String Then
                    alsWhereFields.Add("[" & strKeyName.Trim("@"c) & "] LIKE " & strKeyName)
                Else
                    alsWhereFields.Add("[" & strKeyName.Trim("@"c) & "] = " & strKeyName)
                End If

            Next

            If alsWhereFields.Count > 0 Then
                strSql &= " WHERE " & Join(alsWhereFields.ToArray, " AND ")
            End If

            ' The sort is validated only after the WHERE text is built, but still before the
            ' connection opens.
            strSql &= " ORDER BY " & ValidateProductLocationOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(scCommand)
                        dtReturn = New clsRalbetoDbProductLocation.clsRalbetoDtProductLocation
                        da.Fill(dtReturn)
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataTable: " & _
                                           "Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Gets a table containing all rows in the "ProductLocation" table.
    ''' </summary>
    ''' <param name="intProductLocationID">Value of the "ProductLocationID" parameter.</param>
    ''' <returns>A clsDtProductLocation object.</returns>
    Friend Shared Function GetDataTable(ByVal intProductLocationID As Integer) As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation

        ' Returns a table holding every row with the given ProductLocationID. If no row has that
        ' ID, the table is empty.
        Dim dtReturn As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation

        Try

            Dim strSql As String = _
             "SELECT [ProductLocationID], " & _
                    "[ProductLocationDescription], " & _
                    "[ProductLocationActive] " & _
             "FROM [ProductLocation] " & _
             "WHERE [ProductLocationID] = @ProductLocationID"

            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 15

                    ' The single key is bound with AddWithValue, which infers SqlDbType.Int from
                    ' the Integer argument.
                    scCommand.Parameters.AddWithValue("@ProductLocationID", intProductLocationID)

                    Using da As New SqlDataAdapter(scCommand)
                        dtReturn = New clsRalbetoDbProductLocation.clsRalbetoDtProductLocation
                        da.Fill(dtReturn)
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataTable: " & _
                                           "Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

        ' The caller owns the returned table; no connection stays open behind it.
        Return dtReturn

    End Function

#End Region

End Class
