' Reads rows from the ProductType table and updates one row by key, using SQL text built from a
' fixed two-column select list. Methods that take SqlParameters turn each parameter name, minus
' its '@', into a column name. Reads join those tests with AND, and Update joins them with commas
' into its SET list; the same parameter objects are then sent with the command. Sort variants
' append an ORDER BY string that must first pass ValidateOrderBy. Update runs on the caller's
' connection and transaction, while each read opens and closes its own connection from
' Connection.RalbetoConnectionString. Failures come back as an ApplicationException that wraps the
' original error, except ThreadAbortException, which is rethrown as is.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbProductType

#Region "Constants"
#End Region

    ''' <summary>
    ''' The sort text is concatenated into the SQL rather than sent as a parameter, so this check
    ''' limits the ORDER BY to the table's two column names. Each comma-separated item is tested on
    ''' its own, and one bad item rejects the whole string. A Nothing argument fails at Split with a
    ''' NullReferenceException. Every caller here reaches this inside its Try, so both that error
    ''' and the ApplicationException thrown below reach callers wrapped a second time.
    ''' </summary>
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
        ' ****************************************************************************************************************
        ' Purpose : Accepts only the table's columns, each optionally followed by ASC or DESC.
        '
        ' Inputs  : The ORDER-BY clauses separated by commas.
        '
        ' Returns : The ORDER-BY clauses unchanged.
        ' ****************************************************************************************************************
        For Each strItem As String In strOrderBy.Split(","c)
            ' Each trimmed item may have an optional bracket, then ProductTypeID or ProductType in
            ' any case, an optional bracket, and optionally whitespace followed by ASC or DESC.
            ' For "ProductType desc, [ProductTypeID]" both items match. An empty item fails, such
            ' as the single item from "" or the last item of "ProductType,", and so does any other
            ' text such as "ProductType; x".
            If Not Regex.IsMatch(strItem.Trim(), "^\[?(ProductTypeID|ProductType)\]?(\s+(ASC|DESC))?$", RegexOptions.IgnoreCase) Then _
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        Next
        Return strOrderBy
    End Function

    ''' <summary>
    ''' Sets one column per parameter in aspParams on the row whose ProductTypeID equals
    ''' intProductTypeID. The method never opens, closes, commits or rolls back, so the connection
    ''' must already be open and the caller decides the outcome of the transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal intProductTypeID As Int32, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim strSql As String
        ' Holds one "[Column] = @Column" assignment per parameter, in the order the parameters
        ' were passed.
        Dim strUpdates As New List(Of String)

        Try

            For Each spParam As SqlClient.SqlParameter In aspParams
                ' This throw happens inside the Try, so the caller receives it wrapped by the
                ' catch below, with the Update prefix added.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' TrimStart drops only the leading '@' characters, so a parameter named
                ' @ProductType becomes "[ProductType] = @ProductType". The parameter name
                ' therefore has to be the column name, or the server rejects the statement.
                strUpdates.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' With the single parameter @ProductType, this builds "UPDATE [ProductType] SET
            ' [ProductType] = @ProductType WHERE [ProductTypeID] = @ProductTypeID". With no
            ' parameters the SET list is empty, and the server's rejection of the statement
            ' surfaces through the catch below.
            strSql = "UPDATE [ProductType]" & _
                " SET " & String.Join(", ", strUpdates.ToArray()) & _
                " WHERE [ProductTypeID] = @ProductTypeID"
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Fifteen seconds, the same command timeout that every method in this file uses.
                scmCommand.CommandTimeout = 15
                ' The key is added before the caller's parameters, typed explicitly as Int, and
                ' bound to the @ProductTypeID name used in the WHERE text.
                scmCommand.Parameters.Add("@ProductTypeID", SqlDbType.Int).Value = intProductTypeID
                ' The caller's own SqlParameter objects are attached here to supply the values
                ' named in the SET list. ADO.NET lets a parameter belong to only one collection at
                ' a time, so an object already held by another command makes this call throw.
                scmCommand.Parameters.AddRange(aspParams)

                ' The count of affected rows is discarded, so a key that matches no row finishes
                ' without any error.
                scmCommand.ExecuteNonQuery()

            End Using
        Catch Ex As Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not hidden inside an
            ' ApplicationException.
            Throw
        Catch Ex As Exception
            ' Every other failure, from the '@' check to connection and SQL errors, is wrapped
            ' with the method and table name, and the original error is kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbProductType.Update: Error updating record in table ""ProductType"": " & Ex.Message, Ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the first row of an unfiltered select, or Nothing when the table is empty. The query
    ''' has no ORDER BY, so the server decides which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsRalbetoDbProductType.clsRalbetoDrProductType
        ' ****************************************************************************************************************
        ' Purpose : This function returns the datarow of records from the table ProductType.
        '
        ' Inputs  : None
        '
        ' Returns : A maximum of one record
        ' ****************************************************************************************************************
        Dim drRow As clsRalbetoDrProductType = Nothing
        Dim strSql As String

        Try

            strSql = "SELECT" & _
            " [ProductTypeID]," & _
            " [ProductType]" & _
            " FROM [ProductType]"

            ' Each read opens a connection of its own rather than using one passed in as Update
            ' does. The Using blocks dispose the connection even when Fill throws.
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scmCommand.CommandTimeout = 15

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        Using dtTable As New clsRalbetoDtProductType
                            ' Fill loads every returned row into the typed table, even though only
                            ' the first row is kept.
                            sdaAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                ' The cast requires the typed table to hold clsRalbetoDrProductType
                                ' rows. Any other row type makes CType throw, and the catch below
                                ' wraps that error.
                                drRow = CType(dtTable.Rows(0), clsRalbetoDrProductType)
                            End If

                        End Using
                    End Using
                End Using
                ' Close runs only on success; when an exception is thrown, the Using block's
                ' dispose closes the connection instead.
                scConnection.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataRow: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try

        ' Nothing here means that no row came back. Errors never reach this line, because both
        ' catch blocks rethrow.
        Return drRow

    End Function

    ''' <summary>
    ''' Returns the first row whose columns equal every parameter's value, with the tests joined by
    ''' AND. With no parameters it runs the same unfiltered select as the parameterless overload.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbProductType.clsRalbetoDrProductType
        ' ****************************************************************************************************************
        ' Purpose : This function returns the datarow of records from the table ProductType.
        '
        ' Inputs  : The WHERE-clause parameters.
        '
        ' Returns : A maximum of one record
        ' ****************************************************************************************************************
        Dim drRow As clsRalbetoDrProductType = Nothing
        Dim strSql As String
        Dim strWhereClauses As New List(Of String)

        Try

            strSql = "SELECT" & _
            " [ProductTypeID]," & _
            " [ProductType]" & _
            " FROM [ProductType]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes '@' from both ends of the name, so "@ProductType" becomes the test
                ' "[ProductType] = @ProductType". Because the name is pasted into the SQL as a
                ' column, it has to name a column of ProductType.
                strWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' The parameters @ProductTypeID and @ProductType give " WHERE [ProductTypeID] =
            ' @ProductTypeID AND [ProductType] = @ProductType". With no parameters the select
            ' stays unfiltered.
            If strWhereClauses.Count > 0 Then strSql &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scmCommand.CommandTimeout = 15
                    ' The same parameter objects supply the values for the names placed in the
                    ' WHERE text, so each one can be attached to only this command's collection.
                    scmCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        Using dtTable As New clsRalbetoDtProductType
                            sdaAdapter.Fill(dtTable)

                            ' Several matching rows still yield only the first, and no ORDER BY
                            ' decides which one that is.
                            If dtTable.Rows.Count > 0 Then
                                drRow = CType(dtTable.Rows(0), clsRalbetoDrProductType)
                            End If

                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataRow: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try

        Return drRow

    End Function

    ''' <summary>
    ''' Works like the parameter overload of GetDataRow, except that string-valued parameters are
    ''' compared with LIKE, so the caller puts any wildcards such as % into the value itself.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbProductType.clsRalbetoDrProductType
        ' ****************************************************************************************************************
        ' Purpose : This function returns the datarow of records from the table ProductType.
        '
        ' Inputs  : The WHERE-clause parameters.
        '
        ' Returns : A maximum of one record
        ' ****************************************************************************************************************
        Dim drRow As clsRalbetoDrProductType = Nothing
        Dim strSql As String
        Dim strWhereClauses As New List(Of String)

        Try

            strSql = "SELECT" & _
            " [ProductTypeID]," & _
            " [ProductType]" & _
            " FROM [ProductType]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice depends on the runtime type of Value: a String goes to LIKE, and any
                ' other value, such as an Int32 key or DBNull, goes to an equality test.
                If TypeOf spParam.Value Is String Then
                    ' A parameter @ProductType with the value "Bul%" adds "[ProductType] LIKE
                    ' @ProductType", which matches values that start with Bul.
                    strWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' LIKE and equality tests are mixed freely and joined by AND in parameter order.
            If strWhereClauses.Count > 0 Then strSql &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scmCommand.CommandTimeout = 15
                    scmCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        Using dtTable As New clsRalbetoDtProductType
                            sdaAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                drRow = CType(dtTable.Rows(0), clsRalbetoDrProductType)
                            End If

                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataRow: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try

        ' Nothing when no row matches the combined tests.
        Return drRow

    End Function

    ''' <summary>
    ''' Looks a row up by its ProductTypeID alone and returns the first matching row, or Nothing
    ''' when there is none.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal intProductTypeID As Int32) As clsRalbetoDbProductType.clsRalbetoDrProductType
        ' ****************************************************************************************************************
        ' Purpose : This function returns one or no record of table ProductType based on
        '           the Params given.
        '
        ' Inputs  : The WHERE-clause criteria.
        '
        ' Returns : A maximum of one record
        ' ****************************************************************************************************************
        Dim drRow As clsRalbetoDrProductType = Nothing
        Dim strSql As String

        Try

            strSql = "SELECT" & _
             " [ProductTypeID]," & _
             " [ProductType]" & _
             " FROM [ProductType]" & _
             " WHERE" & _
             " [ProductTypeID] = @ProductTypeID"

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scmCommand.CommandTimeout = 15

                    ' AddWithValue infers the Int type from the Int32 argument, which matches the
                    ' explicit Int typing that Update uses for the same key.
                    scmCommand.Parameters.AddWithValue("@ProductTypeID", intProductTypeID)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        Using dtTable As New clsRalbetoDtProductType
                            sdaAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                drRow = CType(dtTable.Rows(0), clsRalbetoDrProductType)
                            End If

                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataRow: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try

        Return drRow

    End Function

    ''' <summary>
    ''' Returns every row in the order the server produces. An empty table comes back as an empty
    ''' typed table, not as Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsRalbetoDbProductType.clsRalbetoDtProductType
        ' ****************************************************************************************************************
        ' Purpose : This function returns all the records from the table ProductType.
        '
        ' Inputs  : None.
        '
        ' Returns : A datatable of records.
        ' ****************************************************************************************************************
        Dim dtTable As clsRalbetoDtProductType
        Dim strSql As String

        Try

            strSql = "SELECT" & _
            " [ProductTypeID]," & _
            " [ProductType]" & _
            " FROM [ProductType]"

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scmCommand.CommandTimeout = 15

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        ' The table is created inside the Try and not placed in a Using, because
                        ' it is handed to the caller, who owns it from then on. It is returned
                        ' only after Fill succeeds, since every failure leaves through the catch
                        ' blocks.
                        dtTable = New clsRalbetoDtProductType
                        sdaAdapter.Fill(dtTable)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataTable: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try

        Return dtTable

    End Function

    ''' <summary>
    ''' Returns every row, ordered by strOrderBy. A rejected or Nothing sort string fails through
    ''' the catch below, with the GetDataTable prefix in its message.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDbProductType.clsRalbetoDtProductType
        ' ****************************************************************************************************************
        ' Purpose : This function returns the datatable of records from the table ProductType.
        '
        ' Inputs  : The ORDER-By criteria.
        '
        ' Returns : A sorted datatable.
        ' ****************************************************************************************************************
        Dim dtTable As clsRalbetoDtProductType
        Dim strSql As String

        Try

            ' ValidateOrderBy runs while the SQL string is being built, so a bad sort string
            ' throws before any connection is opened.
            strSql = "SELECT" & _
            " [ProductTypeID]," & _
            " [ProductType]" & _
            " FROM [ProductType]" & _
             " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scmCommand.CommandTimeout = 15

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        dtTable = New clsRalbetoDtProductType
                        sdaAdapter.Fill(dtTable)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataTable: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try

        Return dtTable

    End Function

    ''' <summary>
    ''' Returns every row whose columns equal the parameters' values, with the tests joined by AND.
    ''' The caller owns the returned table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbProductType.clsRalbetoDtProductType
        ' ****************************************************************************************************************
        ' Purpose : This function returns the datatable of records from the table ProductType.
        '
        ' Inputs  : The WHERE-clause parameters.
        '
        ' Returns : A datatable
        ' ****************************************************************************************************************
        Dim dtTable As clsRalbetoDtProductType
        Dim strSql As String
        Dim strWhereClauses As New List(Of String)

        Try

            strSql = "SELECT" & _
            " [ProductTypeID]," & _
            " [ProductType]" & _
            " FROM [ProductType]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The column name comes from the parameter name with '@' trimmed from both ends,
                ' as in the single-row overloads.
                strWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If strWhereClauses.Count > 0 Then strSql &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scmCommand.CommandTimeout = 15
                    scmCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        dtTable = New clsRalbetoDtProductType
                        sdaAdapter.Fill(dtTable)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataTable: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try

        Return dtTable

    End Function

    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbProductType.clsRalbetoDtProductType
        Dim dtTable As clsRalbetoDtProductType
        Dim strSql As String
        Dim strWhereClauses As New List(Of String)

        Try

            strSql = "SELECT" & _
            " [ProductTypeID]," & _
            " [ProductType]" & _
            " FROM [ProductType]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                strWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If strWhereClauses.Count > 0 Then strSql &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")
            ' ORDER BY must follow the WHERE clause and is appended even when there are no
            ' parameters. Because the '@' checks run first, a bad parameter name is reported
            ' before a bad sort string.
            strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scmCommand.CommandTimeout = 15
                    scmCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        dtTable = New clsRalbetoDtProductType
                        sdaAdapter.Fill(dtTable)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataTable: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try

        Return dtTable

    End Function

    ''' <summary>
    ''' The table form of GetDataRowLike: string values use LIKE, other values use equality, and all
    ''' matching rows are returned.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbProductType.clsRalbetoDtProductType
        ' ****************************************************************************************************************
        ' Purpose : This function returns the datatable of records from the table ProductType.
        '
        ' Inputs  : The WHERE-clause parameters.
        '
        ' Returns : A datatable
        ' ****************************************************************************************************************
        Dim dtTable As clsRalbetoDtProductType
        Dim strSql As String
        Dim strWhereClauses As New List(Of String)

        Try

            strSql = "SELECT" & _
            " [ProductTypeID]," & _
            " [ProductType]" & _
            " FROM [ProductType]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' This is the same runtime-type test as in GetDataRowLike, so an Int32 key always
                ' stays an equality test.
                If TypeOf spParam.Value Is String Then
                    strWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If strWhereClauses.Count > 0 Then strSql &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scmCommand.CommandTimeout = 15
                    scmCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        dtTable = New clsRalbetoDtProductType
                        sdaAdapter.Fill(dtTable)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataTable: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try

        Return dtTable

    End Function

    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbProductType.clsRalbetoDtProductType
        Dim dtTable As clsRalbetoDtProductType
        Dim strSql As String
        Dim strWhereClauses As New List(Of String)

        Try

            strSql = "SELECT" & _
            " [ProductTypeID]," & _
            " [ProductType]" & _
            " FROM [ProductType]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    strWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If strWhereClauses.Count > 0 Then strSql &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")
            ' Added after the LIKE and equality tests, and checked only after all of the '@'
            ' checks have passed.
            strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scmCommand.CommandTimeout = 15
                    scmCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        dtTable = New clsRalbetoDtProductType
                        sdaAdapter.Fill(dtTable)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataTable: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try

        Return dtTable

    End Function

    ''' <summary>
    ''' The table form of the key lookup. When no row matches it returns an empty table rather than
    ''' Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal intProductTypeID As Int32) As clsRalbetoDbProductType.clsRalbetoDtProductType
        ' ****************************************************************************************************************
        ' Purpose : This function returns the datatable of records from the table ProductType based on the Where-clause.
        '
        ' Inputs  : The WHERE-clause criteria.
        '
        ' Returns : A datatable.
        ' ****************************************************************************************************************
        Dim dtTable As clsRalbetoDtProductType
        Dim strSql As String

        Try

            strSql = "SELECT" & _
             " [ProductTypeID]," & _
             " [ProductType]" & _
             " FROM [ProductType]" & _
             " WHERE" & _
             " [ProductTypeID] = @ProductTypeID"

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scmCommand.CommandTimeout = 15

                    scmCommand.Parameters.AddWithValue("@ProductTypeID", intProductTypeID)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        dtTable = New clsRalbetoDtProductType
                        sdaAdapter.Fill(dtTable)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataTable: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try

        Return dtTable

    End Function

    ''' <summary>
    ''' A key lookup with a validated ORDER BY; the sort string comes first and the key second.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intProductTypeID As Int32) As clsRalbetoDbProductType.clsRalbetoDtProductType
        ' ****************************************************************************************************************
        ' Purpose : This function returns the datatable of records from the table ProductType based on the Where-clause.
        '
        ' Inputs  : The WHERE-clause criteria.
        '           The ORDER-BY clauses separated by commas.
        '
        ' Returns : A datatable.
        ' ****************************************************************************************************************
        Dim dtTable As clsRalbetoDtProductType
        Dim strSql As String

        Try

            ' The ORDER BY applies only to the rows that match the key.
            strSql = "SELECT" & _
             " [ProductTypeID]," & _
             " [ProductType]" & _
             " FROM [ProductType]" & _
             " WHERE" & _
             " [ProductTypeID] = @ProductTypeID" & _
             " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scmCommand.CommandTimeout = 15

                    scmCommand.Parameters.AddWithValue("@ProductTypeID", intProductTypeID)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        dtTable = New clsRalbetoDtProductType
                        sdaAdapter.Fill(dtTable)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataTable: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try

        Return dtTable

    End Function

    ''' <summary>
    ''' Fills a new typed dataset with every row of the table and returns it to the caller, who owns
    ''' it.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsRalbetoDsProductType
        ' ****************************************************************************************************************
        ' Purpose : This function returns the dataset of all the records from the table ProductType.
        '
        ' Inputs  : None.
        '
        ' Returns : A dataset.
        ' ****************************************************************************************************************
        Dim dsTable As clsRalbetoDsProductType
        Dim strSql As String

        Try

            strSql = "SELECT" & _
            " [ProductTypeID]," & _
            " [ProductType]" & _
            " FROM [ProductType]"

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scmCommand.CommandTimeout = 15

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        dsTable = New clsRalbetoDsProductType
                        ' Fill puts the rows into the dataset table named by FieldNameProductType,
                        ' creating that table if the dataset has none with that name.
                        sdaAdapter.Fill(dsTable, FieldNameProductType)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataSet: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try

        Return dsTable

    End Function

    ''' <summary>
    ''' The dataset form of GetDataTableSort, with the same ValidateOrderBy check on the sort text
    ''' before any connection is opened.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsProductType
        ' ****************************************************************************************************************
        ' Purpose : This function returns the dataset of the sorted records from the table ProductType.
        '
        ' Inputs  : Sort-by criteria
        '
        ' Returns : A dataset.
        ' ****************************************************************************************************************
        Dim dsTable As clsRalbetoDsProductType
        Dim strSql As String

        Try

            ' A bad sort string throws here, while the SQL is being built, and the catch wraps it
            ' with the GetDataSet prefix.
            strSql = "SELECT" & _
            " [ProductTypeID]," & _
            " [ProductType]" & _
            " FROM [ProductType]" & _
            " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scmCommand.CommandTimeout = 15

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        dsTable = New clsRalbetoDsProductType
                        sdaAdapter.Fill(dsTable, FieldNameProductType)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataSet: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try

        Return dsTable

    End Function

    ''' <summary>
    ''' The dataset form of the equality-filtered read. Its WHERE clause is built the same way as in
    ''' the parameter overload of GetDataTable.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsProductType
        Dim dsTable As clsRalbetoDsProductType
        Dim strSql As String
        Dim strWhereClauses As New List(Of String)

        Try

            strSql = "SELECT" & _
            " [ProductTypeID]," & _
            " [ProductType]" & _
            " FROM [ProductType]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' For "@ProductTypeID" this adds "[ProductTypeID] = @ProductTypeID".
                strWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If strWhereClauses.Count > 0 Then strSql &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scmCommand.CommandTimeout = 15
                    scmCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        dsTable = New clsRalbetoDsProductType
                        ' As in GetDataSet, the rows go into the dataset table named by
                        ' FieldNameProductType.
                        sdaAdapter.Fill(dsTable, FieldNameProductType)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataSet: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try

        Return dsTable

    End Function

End Class
