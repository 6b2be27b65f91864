' Reads rows of the ProductLocation table (ID, description and active flag) in two families of
' shared methods. The GetDataSet, GetRecord and Like functions run on a connection and transaction
' the caller supplies and return a new clsRalbetoDsProductLocation. The Fill subs open their own
' connection and load rows into a DataSet the caller passes in. Filters arrive as SqlParameter
' objects: each name, minus its '@', is also used as the column name, and the tests are joined
' with AND. Sort text always goes through ValidatedProductLocationOrderBy and is appended after
' any WHERE clause. Apart from a thread abort, every error from these methods reaches the caller
' as an ApplicationException that wraps the original exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Partial Friend NotInheritable Class clsRalbetoDbProductLocation

#Region "Select Methods"

    ''' <summary>
    ''' Returns every row in the order given by strOrderBy, using the caller's connection and
    ''' transaction. The connection must already be open, because nothing here opens it. A blank or
    ''' invalid sort list makes the whole call fail before any query is sent.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                    ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction) _
                                  As clsRalbetoDsProductLocation

        ' The sort text is validated inside the Try block. An ArgumentException from the validator
        ' is therefore caught below and rethrown as an ApplicationException, with the validator's
        ' message after the table name.
        Try
            ' Only the validated text from ValidatedProductLocationOrderBy is spliced into the
            ' SQL. The raw strOrderBy never reaches the command.
            Dim strSQL As String = "SELECT [ProductLocationID], " & _
                                          "[ProductLocationDescription], " & _
                                          "[ProductLocationActive] " & _
                                     "FROM [ProductLocation] " & _
                                     "ORDER BY " & ValidatedProductLocationOrderBy(strOrderBy)

            ' Passing stTransaction makes the SELECT run inside the caller's open transaction. It
            ' can then see that transaction's uncommitted changes to ProductLocation.
            Using scmdSQL As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds. A query that takes longer than 15 seconds raises a
                ' SqlException, which the Catch below wraps.
                scmdSQL.CommandTimeout = 15

                Using sdaData As New SqlDataAdapter(scmdSQL)
                    ' The function name is the return variable. If Fill throws, the exception
                    ' leaves the method, so the caller never receives a half-filled data set.
                    GetDataSetSort = New clsRalbetoDsProductLocation()
                    ' Rows go into the table named "ProductLocation" in the typed data set. If the
                    ' data set defines that table, its schema receives the rows. If not, the
                    ' adapter creates a table with that name.
                    sdaData.Fill(GetDataSetSort, "ProductLocation")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown as it is, so it is not hidden inside an
            ' ApplicationException. The runtime raises it again at the end of the Catch block in
            ' any case.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, so SqlException details such as
            ' the error number stay available to the caller.
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.GetDataSet: Error retrieving data from table """ & _
                "ProductLocation""" & ": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                               ByVal stTransaction As SqlTransaction, _
                               ByVal ParamArray aspParams As SqlParameter()) _
                             As clsRalbetoDsProductLocation

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            ' Collects one "column = @param" test per parameter. The tests are joined later, so
            ' the WHERE keyword appears only when at least one test exists.
            Dim lstClauses As New List(Of String)

            strSQL = "SELECT [ProductLocationID], " & _
                           "[ProductLocationDescription], " & _
                           "[ProductLocationActive] " & _
                      "FROM [ProductLocation]"

            For Each spParam In aspParams
                ' The '@' prefix is required because the same name appears as the placeholder in
                ' the SQL. This ApplicationException is caught by the outer Catch and wrapped
                ' again, so the final message reads "...ProductLocation": Parameter name missing
                ' leading '@'. Parameter: X".
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                            "Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name, and what remains is placed inside
                ' square brackets as the column name. The name must therefore match a real column
                ' exactly, or SQL Server rejects the query with an invalid-column error.
                lstClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                               "] = " & spParam.ParameterName)
            Next

            If lstClauses.Count > 0 Then
                ' Two parameters @ProductLocationID=3 and @ProductLocationActive=True give " WHERE
                ' [ProductLocationID] = @ProductLocationID AND [ProductLocationActive] =
                ' @ProductLocationActive".
                strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")
            End If

            Using scmdSQL As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdSQL.CommandTimeout = 15
                ' The caller's own SqlParameter objects are attached to this command. ADO.NET
                ' allows a parameter to belong to only one parameter collection at a time.
                scmdSQL.Parameters.AddRange(aspParams)

                Using sdaData As New SqlDataAdapter(scmdSQL)
                    GetDataSet = New clsRalbetoDsProductLocation()
                    sdaData.Fill(GetDataSet, "ProductLocation")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.GetDataSet: Error retrieving data from table """ & _
                "ProductLocation""" & ": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Works like the filtered GetDataSet, but also sorts. The WHERE clause is built first and
    ''' ORDER BY is appended after it, because SQL requires that order.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                    ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction, _
                                    ByVal ParamArray aspParams As SqlParameter()) _
                                  As clsRalbetoDsProductLocation

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstClauses As New List(Of String)

            strSQL = "SELECT [ProductLocationID], " & _
                           "[ProductLocationDescription], " & _
                           "[ProductLocationActive] " & _
                      "FROM [ProductLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                            "Parameter: " & spParam.ParameterName)
                End If
                lstClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                               "] = " & spParam.ParameterName)
            Next

            If lstClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")
            End If

            ' If the sort text is invalid, the call fails here, after the filters are built but
            ' before any database work starts.
            strSQL &= " ORDER BY " & ValidatedProductLocationOrderBy(strOrderBy)

            Using scmdSQL As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdSQL.CommandTimeout = 15
                scmdSQL.Parameters.AddRange(aspParams)

                Using sdaData As New SqlDataAdapter(scmdSQL)
                    GetDataSetSort = New clsRalbetoDsProductLocation()
                    sdaData.Fill(GetDataSetSort, "ProductLocation")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.GetDataSet: Error retrieving data from table """ & _
                "ProductLocation""" & ": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                               ByVal stTransaction As SqlTransaction, _
                               ByVal ParamArray aspParams As SqlParameter()) _
                             As clsRalbetoDsProductLocation

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstClauses As New List(Of String)

            strSQL = "SELECT [ProductLocationID], " & _
                           "[ProductLocationDescription], " & _
                           "[ProductLocationActive] " & _
                      "FROM [ProductLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                            "Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType. A string sent as NVarChar uses LIKE, while an Integer, a Boolean or
                ' DBNull.Value uses "=".
                If TypeOf spParam.Value Is String Then
                    lstClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                                   "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, such as an ID of 7 or an active flag, get an exact
                    ' comparison, because LIKE is meant for text patterns.
                    lstClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                                   "] = " & spParam.ParameterName)
                End If
            Next

            If lstClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")
            End If

            Using scmdSQL As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdSQL.CommandTimeout = 15
                scmdSQL.Parameters.AddRange(aspParams)

                Using sdaData As New SqlDataAdapter(scmdSQL)
                    GetDataSetLike = New clsRalbetoDsProductLocation()
                    sdaData.Fill(GetDataSetLike, "ProductLocation")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.GetDataSet: Error retrieving data from table """ & _
                "ProductLocation""" & ": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines LIKE filtering with validated sorting, using the caller's connection and
    ''' transaction. The clauses come in the order WHERE and then ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                    ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction, _
                                    ByVal ParamArray aspParams As SqlParameter()) _
                                  As clsRalbetoDsProductLocation

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstClauses As New List(Of String)

            strSQL = "SELECT [ProductLocationID], " & _
                           "[ProductLocationDescription], " & _
                           "[ProductLocationActive] " & _
                      "FROM [ProductLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                            "Parameter: " & spParam.ParameterName)
                End If
                ' String values become LIKE tests and all other values become equality tests, just
                ' as in GetDataSetLike.
                If TypeOf spParam.Value Is String Then
                    lstClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                                   "] LIKE " & spParam.ParameterName)
                Else
                    lstClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                                   "] = " & spParam.ParameterName)
                End If
            Next

            If lstClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")
            End If

            ' The sort list is appended after the combined WHERE tests, so it orders only the rows
            ' that match the filters.
            strSQL &= " ORDER BY " & ValidatedProductLocationOrderBy(strOrderBy)

            Using scmdSQL As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdSQL.CommandTimeout = 15
                scmdSQL.Parameters.AddRange(aspParams)

                Using sdaData As New SqlDataAdapter(scmdSQL)
                    GetDataSetLikeSort = New clsRalbetoDsProductLocation()
                    sdaData.Fill(GetDataSetLikeSort, "ProductLocation")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.GetDataSet: Error retrieving data from table """ & _
                "ProductLocation""" & ": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Looks up a single ProductLocationID inside the caller's transaction. If no row has that ID,
    ''' the returned data set has an empty ProductLocation table, and no exception is raised.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                         ByVal stTransaction As SqlTransaction, _
                         ByVal intProductLocationID As Integer) _
                       As clsRalbetoDsProductLocation

        Try
            Dim strSQL As String = "SELECT [ProductLocationID], " & _
                                          "[ProductLocationDescription], " & _
                                          "[ProductLocationActive] " & _
                                     "FROM [ProductLocation] " & _
                                     "WHERE [ProductLocationID] = @ProductLocationID"

            Using scmdSQL As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdSQL.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Integer argument, so the ID is sent as
                ' an int parameter rather than being placed in the SQL text.
                scmdSQL.Parameters.AddWithValue("@ProductLocationID", intProductLocationID)

                Using sdaData As New SqlDataAdapter(scmdSQL)
                    GetDataSet = New clsRalbetoDsProductLocation()
                    sdaData.Fill(GetDataSet, "ProductLocation")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.GetDataSet: Error retrieving data from table """ & _
                "ProductLocation""" & ": " & ex.Message, ex)
        End Try
    End Function

#Region " Get Record "

    ''' <summary>
    ''' Runs the same query as GetDataSet(connection, transaction, ID). Callers get the matching
    ''' row, if there is one, in a new typed data set, and the error message names GetRecord instead
    ''' of GetDataSet.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                              ByVal stTransaction As SqlTransaction, _
                              ByVal intProductLocationID As Integer) _
                            As clsRalbetoDsProductLocation

        Try
            Dim strSQL As String = "SELECT [ProductLocationID], " & _
                                          "[ProductLocationDescription], " & _
                                          "[ProductLocationActive] " & _
                                     "FROM [ProductLocation] " & _
                                     "WHERE [ProductLocationID] = @ProductLocationID"

            Using scmdSQL As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdSQL.CommandTimeout = 15
                scmdSQL.Parameters.AddWithValue("@ProductLocationID", intProductLocationID)

                Using sdaData As New SqlDataAdapter(scmdSQL)
                    GetRecord = New clsRalbetoDsProductLocation()
                    sdaData.Fill(GetRecord, "ProductLocation")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.GetRecord: Error retrieving data from table """ & _
                "ProductLocation""" & ": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds the same equality filter as the filtered GetDataSet. Despite the name, it returns
    ''' every matching row, not just one. If no parameters are passed, the whole table is returned.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction, _
                                    ByVal ParamArray aspParams As SqlParameter()) _
                                  As clsRalbetoDsProductLocation

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstClauses As New List(Of String)

            strSQL = "SELECT [ProductLocationID], " & _
                           "[ProductLocationDescription], " & _
                           "[ProductLocationActive] " & _
                      "FROM [ProductLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                            "Parameter: " & spParam.ParameterName)
                End If
                lstClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                               "] = " & spParam.ParameterName)
            Next

            If lstClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")
            End If

            Using scmdSQL As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdSQL.CommandTimeout = 15
                scmdSQL.Parameters.AddRange(aspParams)

                Using sdaData As New SqlDataAdapter(scmdSQL)
                    GetRecord = New clsRalbetoDsProductLocation()
                    sdaData.Fill(GetRecord, "ProductLocation")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.GetRecord: Error retrieving data from table """ & _
                "ProductLocation""" & ": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row that matches the LIKE-or-equality tests, inside the caller's transaction.
    ''' If there are no parameters, there is no WHERE clause and all rows come back.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction, _
                                    ByVal ParamArray aspParams As SqlParameter()) _
                                  As clsRalbetoDsProductLocation

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstClauses As New List(Of String)

            strSQL = "SELECT [ProductLocationID], " & _
                           "[ProductLocationDescription], " & _
                           "[ProductLocationActive] " & _
                      "FROM [ProductLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                            "Parameter: " & spParam.ParameterName)
                End If
                ' A String value gives a LIKE test; any other value gives "=".
                If TypeOf spParam.Value Is String Then
                    lstClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                                   "] LIKE " & spParam.ParameterName)
                Else
                    lstClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                                   "] = " & spParam.ParameterName)
                End If
            Next

            If lstClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")
            End If

            Using scmdSQL As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdSQL.CommandTimeout = 15
                scmdSQL.Parameters.AddRange(aspParams)

                Using sdaData As New SqlDataAdapter(scmdSQL)
                    GetRecordLike = New clsRalbetoDsProductLocation()
                    sdaData.Fill(GetRecordLike, "ProductLocation")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.GetRecord: Error retrieving data from table """ & _
                "ProductLocation""" & ": " & ex.Message, ex)
        End Try
    End Function

#End Region
#End Region

    ''' <summary>
    ''' Loads every row into the caller's data set. This overload and the ones below open their own
    ''' connection from Connection.RalbetoConnectionString, so they never join a caller's transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet)

        ' Reads without a transaction on a pooled connection of its own. It can therefore miss
        ' rows that another connection has written but not yet committed.
        Try
            Dim strSQL As String = "SELECT [ProductLocationID], " & _
                                          "[ProductLocationDescription], " & _
                                          "[ProductLocationActive] " & _
                                     "FROM [ProductLocation]"

            ' The connection is created, opened and disposed inside this call, so the caller does
            ' not manage any connection.
            Using scnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scnConnection.Open()

                Using scmdSQL As New SqlCommand(strSQL, scnConnection)
                    scmdSQL.CommandTimeout = 15

                    Using sdaData As New SqlDataAdapter(scmdSQL)
                        ' Fill adds rows to the caller's existing "ProductLocation" table, or
                        ' creates that table if it is missing. If the table has a primary key,
                        ' rows with the same key are refreshed. If it has none, calling this again
                        ' adds duplicate rows.
                        sdaData.Fill(dsDataSet, "ProductLocation")
                    End Using
                End Using
                ' Close is called explicitly on the success path. On an exception, the Using block
                ' still disposes, and so closes, the connection.
                scnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.Fill: Error retrieving data from table """ & _
                "ProductLocation""" & ": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads every row, sorted, into the caller's data set on a new connection. The sort list is
    ''' checked before the connection is opened, so invalid text costs no round trip to the
    ''' database.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String)

        Try
            ' Validation happens while the string is being built. An invalid sort therefore throws
            ' before the connection is created, and the error comes out wrapped as a Fill error.
            Dim strSQL As String = "SELECT [ProductLocationID], " & _
                                          "[ProductLocationDescription], " & _
                                          "[ProductLocationActive] " & _
                                     "FROM [ProductLocation] " & _
                                     "ORDER BY " & ValidatedProductLocationOrderBy(strOrderBy)

            Using scnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scnConnection.Open()

                Using scmdSQL As New SqlCommand(strSQL, scnConnection)
                    scmdSQL.CommandTimeout = 15

                    Using sdaData As New SqlDataAdapter(scmdSQL)
                        sdaData.Fill(dsDataSet, "ProductLocation")
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.Fill: Error retrieving data from table """ & _
                "ProductLocation""" & ": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Equality-filtered load into the caller's DataSet on a separate connection. It uses the same
    ''' rule as the filtered GetDataSet: each parameter name is also the column name, and the tests
    ''' are joined with AND.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstClauses As New List(Of String)

            strSQL = "SELECT [ProductLocationID], " & _
                           "[ProductLocationDescription], " & _
                           "[ProductLocationActive] " & _
                      "FROM [ProductLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                            "Parameter: " & spParam.ParameterName)
                End If
                ' "@ProductLocationID" becomes "[ProductLocationID] = @ProductLocationID". Because
                ' Trim strips '@' from both ends, a trailing '@' on a name is ignored when the
                ' column name is built.
                lstClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                               "] = " & spParam.ParameterName)
            Next

            If lstClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")
            End If

            ' The WHERE clause is finished before the connection opens, so a parameter name
            ' without '@' fails without any database work.
            Using scnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scnConnection.Open()

                Using scmdSQL As New SqlCommand(strSQL, scnConnection)
                    scmdSQL.CommandTimeout = 15
                    ' The SQL placeholders were built from these same names, so each placeholder
                    ' has a matching parameter value.
                    scmdSQL.Parameters.AddRange(aspParams)

                    Using sdaData As New SqlDataAdapter(scmdSQL)
                        sdaData.Fill(dsDataSet, "ProductLocation")
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.Fill: Error retrieving data from table """ & _
                "ProductLocation""" & ": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Equality-filtered and sorted load into the caller's data set on its own connection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstClauses As New List(Of String)

            strSQL = "SELECT [ProductLocationID], " & _
                           "[ProductLocationDescription], " & _
                           "[ProductLocationActive] " & _
                      "FROM [ProductLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                            "Parameter: " & spParam.ParameterName)
                End If
                lstClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                               "] = " & spParam.ParameterName)
            Next

            If lstClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")
            End If

            ' ORDER BY follows the optional WHERE clause. When there are no parameters, the SQL
            ' becomes "... FROM [ProductLocation] ORDER BY ...".
            strSQL &= " ORDER BY " & ValidatedProductLocationOrderBy(strOrderBy)

            Using scnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scnConnection.Open()

                Using scmdSQL As New SqlCommand(strSQL, scnConnection)
                    scmdSQL.CommandTimeout = 15
                    scmdSQL.Parameters.AddRange(aspParams)

                    Using sdaData As New SqlDataAdapter(scmdSQL)
                        sdaData.Fill(dsDataSet, "ProductLocation")
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.Fill: Error retrieving data from table """ & _
                "ProductLocation""" & ": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' LIKE filtering for string values and equality for all other values, loaded into the caller's
    ''' DataSet on a new connection.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, _
    ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstClauses As New List(Of String)

            strSQL = "SELECT [ProductLocationID], " & _
                           "[ProductLocationDescription], " & _
                           "[ProductLocationActive] " & _
                      "FROM [ProductLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                            "Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter gets LIKE or "=" from the .NET type of its Value. A string
                ' holding digits, such as "12", still uses LIKE.
                If TypeOf spParam.Value Is String Then
                    lstClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                                   "] LIKE " & spParam.ParameterName)
                Else
                    lstClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                                   "] = " & spParam.ParameterName)
                End If
            Next

            If lstClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")
            End If

            Using scnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scnConnection.Open()

                Using scmdSQL As New SqlCommand(strSQL, scnConnection)
                    scmdSQL.CommandTimeout = 15
                    scmdSQL.Parameters.AddRange(aspParams)

                    Using sdaData As New SqlDataAdapter(scmdSQL)
                        sdaData.Fill(dsDataSet, "ProductLocation")
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.Fill: Error retrieving data from table """ & _
                "ProductLocation""" & ": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' LIKE-or-equality filtering plus validated sorting, loaded into the caller's data set on a
    ''' new connection.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, _
    ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstClauses As New List(Of String)

            strSQL = "SELECT [ProductLocationID], " & _
                           "[ProductLocationDescription], " & _
                           "[ProductLocationActive] " & _
                      "FROM [ProductLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                            "Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                                   "] LIKE " & spParam.ParameterName)
                Else
                    lstClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                                   "] = " & spParam.ParameterName)
                End If
            Next

            If lstClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")
            End If

            ' The validator runs only after every parameter name has passed the '@' check. A bad
            ' name is therefore reported before a bad sort list.
            strSQL &= " ORDER BY " & ValidatedProductLocationOrderBy(strOrderBy)

            Using scnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scnConnection.Open()

                Using scmdSQL As New SqlCommand(strSQL, scnConnection)
                    scmdSQL.CommandTimeout = 15
                    scmdSQL.Parameters.AddRange(aspParams)

                    Using sdaData As New SqlDataAdapter(scmdSQL)
                        sdaData.Fill(dsDataSet, "ProductLocation")
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.Fill: Error retrieving data from table """ & _
                "ProductLocation""" & ": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the single row with the given ID into the caller's DataSet. If no row matches, the
    ''' call adds nothing and reports no error.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
                         ByVal intProductLocationID As Integer)

        Try
            Dim strSQL As String = "SELECT [ProductLocationID], " & _
                                          "[ProductLocationDescription], " & _
                                          "[ProductLocationActive] " & _
                                     "FROM [ProductLocation] " & _
                                     "WHERE [ProductLocationID] = @ProductLocationID"

            Using scnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scnConnection.Open()

                Using scmdSQL As New SqlCommand(strSQL, scnConnection)
                    scmdSQL.CommandTimeout = 15
                    ' The ID travels as a typed parameter. Any Integer, including 0 or a negative
                    ' number, simply matches no row if no such ID exists.
                    scmdSQL.Parameters.AddWithValue("@ProductLocationID", intProductLocationID)

                    Using sdaData As New SqlDataAdapter(scmdSQL)
                        sdaData.Fill(dsDataSet, "ProductLocation")
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.Fill: Error retrieving data from table """ & _
                "ProductLocation""" & ": " & ex.Message, ex)
        End Try
    End Sub

    'Allows only column names, each with an optional ASC or DESC (e.g. "[Col] DESC, Col2")
    Private Shared Function ValidatedProductLocationOrderBy(ByVal strOrderBy As String) As String
        ' Allowed is a comma-separated list of column names, plain or in square brackets and
        ' optionally dotted, each optionally followed by ASC or DESC.
        ' "[ProductLocationDescription] DESC, ProductLocationID" passes. Anything else, including
        ' ';', quotes, parentheses, '-' or extra words, is rejected. Nothing is not checked.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' The message includes the rejected text. Every caller shown runs this inside its Try
            ' block, so it arrives wrapped in an ApplicationException.
            Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' What callers place after ORDER BY is the return value of OrderByTerm, not strOrderBy
        ' itself. A Nothing input skips the pattern check and goes straight to OrderByTerm.
        Return OrderByTerm(strOrderBy)
    End Function

End Class
