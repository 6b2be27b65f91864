' Reads and updates rows of the SQL Server table OrderTemplatesDetails, whose rows are identified
' by the pair OrderTemplateID and ProductID. The Update overloads run on a connection and optional
' transaction that the caller supplies and keeps open. The SELECT functions each open and close
' their own connection from modGlobals.Connection.RalbetoConnectionString, so they never run
' inside a caller's transaction. The ParamArray variants build their WHERE or SET clause from the
' parameter names, so each name must be "@" followed by a column name. Sort text is checked by
' IsValidOrderBy before it is put into the SQL. Every failure except ThreadAbortException is
' wrapped in an ApplicationException that keeps the original as its inner exception.
Partial Friend NotInheritable Class clsRalbetoDbOrderTemplatesDetails

#Region "Public Constants"
#End Region

#Region "UPDATE functions"
    '= update: table="OrderTemplatesDetails"
    ''' <summary>
    ''' Update a specific record in table "OrderTemplatesDetails"
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection to run the stored procedure on.</param>
    ''' <param name="stTransaction">The SqlTransaction to run the stored procedure in. Can be nothing.</param>
    ''' <param name="intOrderTemplateID">With this value for field OrderTemplateID</param>
    ''' <param name="intProductID">With this value for field ProductID</param>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intOrderTemplateID As Integer, ByVal intProductID As Integer, ByVal decOrderTemplateQty As Decimal, ByVal decOrderTemplatePrice As Decimal, ByVal strOrderTemplateNote As String, ByVal strOrderTemplateItemType As String)
        Try
            ' The WHERE clause matches on both key columns, so at most the one record with this
            ' OrderTemplateID and ProductID pair is changed. Only the four non-key columns are
            ' written.
            Dim strSQL As String = "UPDATE [OrderTemplatesDetails] SET [OrderTemplateQty] = @OrderTemplateQty, [OrderTemplatePrice] = @OrderTemplatePrice, [OrderTemplateNote] = @OrderTemplateNote, [OrderTemplateItemType] = @OrderTemplateItemType WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID"

            ' The command runs on the caller's connection, which must already be open, and enlists
            ' in stTransaction when it is given. When stTransaction is Nothing the statement
            ' commits on its own.
            Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' CommandTimeout is in seconds, so a statement blocked for more than 15 seconds
                ' fails and is wrapped by the catch below.
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.Add("@OrderTemplateID", SqlDbType.Int).Value = intOrderTemplateID
                cmCommand.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
                ' Quantity and price are both sent as SQL money, the same type used for
                ' OrderTemplatePrice.
                cmCommand.Parameters.Add("@OrderTemplateQty", SqlDbType.Money).Value = decOrderTemplateQty
                cmCommand.Parameters.Add("@OrderTemplatePrice", SqlDbType.Money).Value = decOrderTemplatePrice
                cmCommand.Parameters.Add("@OrderTemplateNote", SqlDbType.VarChar).Value = strOrderTemplateNote
                ' Only the item type turns Nothing into DBNull.Value, which stores NULL. The note
                ' above is assigned exactly as passed.
                If strOrderTemplateItemType Is Nothing Then
                    cmCommand.Parameters.Add("@OrderTemplateItemType", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@OrderTemplateItemType", SqlDbType.VarChar).Value = strOrderTemplateItemType
                End If

                ' The affected-row count is discarded. If no record has this key pair, nothing
                ' changes and no error is raised.
                cmCommand.ExecuteNonQuery()
            End Using
        Catch exError As Threading.ThreadAbortException
            'Catch and rethrow this Exception as it not really an error
            Throw
        Catch exError As Exception
            ' The new message names the method and table, and the original exception is kept as
            ' InnerException so its SQL error details survive.
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Update: Error updating record in table """ & "OrderTemplatesDetails" & """: " & exError.Message, exError)
        End Try
    End Sub


    ''' <summary>
    ''' Update the record in database.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection to run the stored procedure on.</param>
    ''' <param name="stTransaction">The SqlTransaction to run the stored procedure in. Can be nothing.</param>
    ''' <param name="drRow">The clsRalbetoDrOrderTemplatesDetails DataRow to update.</param>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsRalbetoDrOrderTemplatesDetails)
        Try
            ' This is the same statement as the overload above, but all six values come from the
            ' typed row instead of from separate arguments.
            Dim strSQL As String = "UPDATE [OrderTemplatesDetails] SET [OrderTemplateQty] = @OrderTemplateQty, [OrderTemplatePrice] = @OrderTemplatePrice, [OrderTemplateNote] = @OrderTemplateNote, [OrderTemplateItemType] = @OrderTemplateItemType WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID"

            Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 15
                ' drRow(name) reads the row's current values, so DBNull in any column is sent as
                ' NULL. If the key columns were edited in the row, the WHERE clause targets the
                ' record with the new key values.
                cmCommand.Parameters.Add("@OrderTemplateID", SqlDbType.Int).Value = drRow(FieldNameOrderTemplateID)
                cmCommand.Parameters.Add("@ProductID", SqlDbType.Int).Value = drRow(FieldNameProductID)
                cmCommand.Parameters.Add("@OrderTemplateQty", SqlDbType.Money).Value = drRow(FieldNameOrderTemplateQty)
                cmCommand.Parameters.Add("@OrderTemplatePrice", SqlDbType.Money).Value = drRow(FieldNameOrderTemplatePrice)
                cmCommand.Parameters.Add("@OrderTemplateNote", SqlDbType.VarChar).Value = drRow(FieldNameOrderTemplateNote)
                cmCommand.Parameters.Add("@OrderTemplateItemType", SqlDbType.VarChar).Value = drRow(FieldNameOrderTemplateItemType)

                cmCommand.ExecuteNonQuery()
            End Using
        Catch exError As Threading.ThreadAbortException
            'Catch and rethrow this Exception as it not really an error
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Update: Error updating record in table """ & "OrderTemplatesDetails" & """: " & exError.Message, exError)
        End Try
    End Sub

    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intOrderTemplateID As Integer, ByVal intProductID As Integer, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim strSQL As String
        ' lstUpdateFields collects one "[Column] = @Column" assignment for each passed parameter,
        ' in the order they were passed.
        Dim lstUpdateFields As New List(Of String)
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The name is used as the column name as well as the placeholder, so a name
                ' without the leading "@" is rejected before any SQL is built.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart removes only leading "@" characters. For example, "@OrderTemplateNote"
                ' becomes "[OrderTemplateNote] = @OrderTemplateNote".
                lstUpdateFields.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With @OrderTemplateQty and @OrderTemplatePrice passed, the SQL is "UPDATE
            ' [OrderTemplatesDetails] SET [OrderTemplateQty] = @OrderTemplateQty,
            ' [OrderTemplatePrice] = @OrderTemplatePrice WHERE [OrderTemplateID] =
            ' @OrderTemplateID AND [ProductID] = @ProductID".
            strSQL = "UPDATE [OrderTemplatesDetails] SET " & String.Join(", ", lstUpdateFields.ToArray()) & " WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID"

            Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 15
                ' The two key parameters are added before the caller's ones, so aspParams must not
                ' use the names @OrderTemplateID or @ProductID itself.
                cmCommand.Parameters.Add("@OrderTemplateID", SqlDbType.Int).Value = intOrderTemplateID
                cmCommand.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
                ' The caller's SqlParameter objects are added to this command as they are, keeping
                ' the type, size and value the caller gave them.
                cmCommand.Parameters.AddRange(aspParams)

                cmCommand.ExecuteNonQuery()
            End Using
        Catch exError As Threading.ThreadAbortException
            'Catch and rethrow this Exception as it not really an error
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Update: Error updating record in table """ & "OrderTemplatesDetails" & """: " & exError.Message, exError)
        End Try
    End Sub


#End Region

#Region "SELECT functions"
    ''' <summary>
    ''' Returns the first row of an unfiltered, unsorted read of the whole table, or Nothing when
    ''' the table is empty. The query has no ORDER BY, so the database decides which row comes
    ''' first.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsRalbetoDrOrderTemplatesDetails
        Dim drResult As clsRalbetoDrOrderTemplatesDetails = Nothing
        Try
            Dim strSQL As String = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"

            ' Each call opens a new connection of its own, separate from any connection or
            ' transaction the caller holds.
            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    cmCommand.CommandTimeout = 15
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
                        Using dtTable As clsRalbetoDtOrderTemplatesDetails = New clsRalbetoDtOrderTemplatesDetails()
                            ' Fill loads every returned row into the typed table, even though only
                            ' the first one is kept.
                            daAdapter.Fill(dtTable)
                            ' An empty result leaves drResult as Nothing, so callers must check
                            ' for Nothing rather than expect an exception.
                            If dtTable.Rows.Count > 0 Then
                                ' The cast works only if the typed table creates rows of
                                ' clsRalbetoDrOrderTemplatesDetails. Any other row type raises
                                ' InvalidCastException, which the catch below wraps.
                                drResult = DirectCast(dtTable.Rows(0), clsRalbetoDrOrderTemplatesDetails)
                            End If
                        End Using
                    End Using
                End Using
                ' Close ends the connection explicitly. The Dispose from the Using block that
                ' follows is then harmless.
                scConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException
            'Catch and rethrow this Exception as it not really an error
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataRow: Error retrieving data from table """ & "OrderTemplatesDetails" & """: " & exError.Message, exError)
        End Try
        ' This is reached only when no exception was thrown, so the result is either the first row
        ' or Nothing.
        Return drResult
    End Function

    ''' <summary>
    ''' Returns the first row whose columns equal every passed parameter value, joined with AND, or
    ''' Nothing when none match.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrOrderTemplatesDetails
        Dim drResult As clsRalbetoDrOrderTemplatesDetails = Nothing
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhereFields As New List(Of String)
            strSQL = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes "@" from both ends of the name. For example, "@ProductID" yields
                ' the condition "[ProductID] = @ProductID".
                lstWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters there is no WHERE clause, and the call behaves like the
            ' parameterless GetDataRow.
            If lstWhereFields.Count > 0 Then
                ' Join is the Visual Basic string function. With @OrderTemplateID = 7 and
                ' @ProductID = 12 the clause is "WHERE [OrderTemplateID] = @OrderTemplateID AND
                ' [ProductID] = @ProductID".
                strSQL = strSQL & " WHERE " & Join(lstWhereFields.ToArray(), " AND ")
            End If

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    cmCommand.CommandTimeout = 15
                    ' The same SqlParameter objects that named the columns also supply the values
                    ' bound to the placeholders.
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
                        Using dtTable As clsRalbetoDtOrderTemplatesDetails = New clsRalbetoDtOrderTemplatesDetails()
                            daAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drResult = DirectCast(dtTable.Rows(0), clsRalbetoDrOrderTemplatesDetails)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException
            'Catch and rethrow this Exception as it not really an error
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataRow: Error retrieving data from table """ & "OrderTemplatesDetails" & """: " & exError.Message, exError)
        End Try
        Return drResult
    End Function

    ''' <summary>
    ''' Works like the filtered GetDataRow, except that string-valued parameters are compared with
    ''' LIKE instead of =.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrOrderTemplatesDetails
        Dim drResult As clsRalbetoDrOrderTemplatesDetails = Nothing
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhereFields As New List(Of String)
            strSQL = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The LIKE test is chosen from the runtime type of Value. A String such as "Box%"
                ' matches notes starting with "Box", while an Integer or Decimal value still uses
                ' =. Wildcards must be put into the value by the caller.
                If TypeOf spParam.Value Is String Then
                    lstWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhereFields.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstWhereFields.ToArray(), " AND ")
            End If

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
                        Using dtTable As clsRalbetoDtOrderTemplatesDetails = New clsRalbetoDtOrderTemplatesDetails()
                            daAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drResult = DirectCast(dtTable.Rows(0), clsRalbetoDrOrderTemplatesDetails)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException
            'Catch and rethrow this Exception as it not really an error
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataRow: Error retrieving data from table """ & "OrderTemplatesDetails" & """: " & exError.Message, exError)
        End Try
        Return drResult
    End Function

    ''' <summary>
    ''' Looks up the single record with this key pair and returns it, or Nothing when no record has
    ''' that pair.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal intOrderTemplateID As Integer, ByVal intProductID As Integer) As clsRalbetoDrOrderTemplatesDetails
        Dim drResult As clsRalbetoDrOrderTemplatesDetails = Nothing
        Try
            Dim strSQL As String = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails] WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID"

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    cmCommand.CommandTimeout = 15
                    ' AddWithValue infers SqlDbType.Int from the Integer arguments, which matches
                    ' the explicit Int used by the Update overloads.
                    cmCommand.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                    cmCommand.Parameters.AddWithValue("@ProductID", intProductID)
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
                        Using dtTable As clsRalbetoDtOrderTemplatesDetails = New clsRalbetoDtOrderTemplatesDetails()
                            daAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drResult = DirectCast(dtTable.Rows(0), clsRalbetoDrOrderTemplatesDetails)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException
            'Catch and rethrow this Exception as it not really an error
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataRow: Error retrieving data from table """ & "OrderTemplatesDetails" & """: " & exError.Message, exError)
        End Try
        Return drResult
    End Function

    ''' <summary>
    ''' Returns every row of the table in a new typed table. The result is never Nothing, and it is
    ''' empty when the table has no rows.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsRalbetoDtOrderTemplatesDetails
        Dim dtTable As clsRalbetoDtOrderTemplatesDetails
        Try
            Dim strSQL As String = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    cmCommand.CommandTimeout = 15
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
                        ' The table is created inside the Using blocks but not disposed by them,
                        ' because it is handed back to the caller.
                        dtTable = New clsRalbetoDtOrderTemplatesDetails()
                        daAdapter.Fill(dtTable)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException
            'Catch and rethrow this Exception as it not really an error
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataTable: Error retrieving data from table """ & "OrderTemplatesDetails" & """: " & exError.Message, exError)
        End Try
        ' dtTable is always assigned when this line is reached, because any failure before the
        ' assignment leaves the function by throwing.
        Return dtTable
    End Function

    ''' <summary>
    ''' Returns every row sorted by strOrderBy, which is put into the SQL text unchanged once
    ''' IsValidOrderBy accepts it.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtOrderTemplatesDetails
        Dim dtTable As clsRalbetoDtOrderTemplatesDetails
        Try
            ' The check runs before any SQL is built or any connection is opened. A Nothing or
            ' empty sort expression fails it.
            If Not IsValidOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' For example, strOrderBy "ProductID DESC" gives "... FROM [OrderTemplatesDetails]
            ' ORDER BY ProductID DESC".
            Dim strSQL As String = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails] ORDER BY " & strOrderBy

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    cmCommand.CommandTimeout = 15
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
                        dtTable = New clsRalbetoDtOrderTemplatesDetails()
                        daAdapter.Fill(dtTable)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException
            'Catch and rethrow this Exception as it not really an error
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataTable: Error retrieving data from table """ & "OrderTemplatesDetails" & """: " & exError.Message, exError)
        End Try
        Return dtTable
    End Function

    ''' <summary>
    ''' Returns all rows whose columns equal every passed value, joined with AND. With no parameters
    ''' it returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtOrderTemplatesDetails
        Dim dtTable As clsRalbetoDtOrderTemplatesDetails
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhereFields As New List(Of String)
            strSQL = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter name becomes both the column compared and the placeholder, so a
                ' name that is not a column fails only when the database runs the query.
                lstWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstWhereFields.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstWhereFields.ToArray(), " AND ")
            End If

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
                        dtTable = New clsRalbetoDtOrderTemplatesDetails()
                        daAdapter.Fill(dtTable)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException
            'Catch and rethrow this Exception as it not really an error
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataTable: Error retrieving data from table """ & "OrderTemplatesDetails" & """: " & exError.Message, exError)
        End Try
        Return dtTable
    End Function

    ''' <summary>
    ''' Combines the equality filter of GetDataTable(ParamArray) with the checked sort of
    ''' GetDataTableSort. The WHERE clause is built first because ORDER BY must follow it.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtOrderTemplatesDetails
        Dim dtTable As clsRalbetoDtOrderTemplatesDetails
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhereFields As New List(Of String)
            strSQL = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstWhereFields.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstWhereFields.ToArray(), " AND ")
            End If
            ' The sort check runs after the WHERE clause is built but still before a connection is
            ' opened, so an invalid sort expression costs no database round trip.
            If Not IsValidOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' The result is, for example, "... WHERE [ProductID] = @ProductID ORDER BY
            ' OrderTemplateQty".
            strSQL = strSQL & " ORDER BY " & strOrderBy

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
                        dtTable = New clsRalbetoDtOrderTemplatesDetails()
                        daAdapter.Fill(dtTable)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException
            'Catch and rethrow this Exception as it not really an error
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataTable: Error retrieving data from table """ & "OrderTemplatesDetails" & """: " & exError.Message, exError)
        End Try
        Return dtTable
    End Function

    ''' <summary>
    ''' Returns all rows matching every passed parameter, using LIKE for String values and = for all
    ''' other values. With no parameters it returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtOrderTemplatesDetails
        Dim dtTable As clsRalbetoDtOrderTemplatesDetails
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhereFields As New List(Of String)
            strSQL = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' With @OrderTemplateNote = "%urgent%" and @ProductID = 5 the clause becomes
                ' "[OrderTemplateNote] LIKE @OrderTemplateNote AND [ProductID] = @ProductID".
                If TypeOf spParam.Value Is String Then
                    lstWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhereFields.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstWhereFields.ToArray(), " AND ")
            End If

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
                        dtTable = New clsRalbetoDtOrderTemplatesDetails()
                        daAdapter.Fill(dtTable)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException
            'Catch and rethrow this Exception as it not really an error
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataTable: Error retrieving data from table """ & "OrderTemplatesDetails" & """: " & exError.Message, exError)
        End Try
        Return dtTable
    End Function

    ''' <summary>
    ''' Combines the LIKE-or-equals filter of GetDataTableLike with a checked ORDER BY appended
    ''' after the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtOrderTemplatesDetails
        Dim dtTable As clsRalbetoDtOrderTemplatesDetails
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhereFields As New List(Of String)
            strSQL = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhereFields.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstWhereFields.ToArray(), " AND ")
            End If
            ' Validation happens only after the filter text is built, but an invalid sort
            ' expression still throws before any connection is opened.
            If Not IsValidOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            strSQL = strSQL & " ORDER BY " & strOrderBy

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
                        dtTable = New clsRalbetoDtOrderTemplatesDetails()
                        daAdapter.Fill(dtTable)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException
            'Catch and rethrow this Exception as it not really an error
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataTable: Error retrieving data from table """ & "OrderTemplatesDetails" & """: " & exError.Message, exError)
        End Try
        Return dtTable
    End Function

    ''' <summary>
    ''' Checks that a sort expression only holds column names, each optionally followed by ASC or DESC.
    ''' </summary>
    Private Shared Function IsValidOrderBy(ByVal strOrderBy As String) As Boolean
        ' A Nothing argument becomes an empty string, which fails because at least one name is
        ' required. Each item is a word, optionally in brackets and optionally with one dotted
        ' prefix, followed by ASC or DESC, with items separated by commas. For example,
        ' "[OrderTemplateQty] DESC, ProductID" passes, while "ProductID; DELETE" fails on the ";".
        ' Case is ignored, and names are not checked against the table's columns.
        Return System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, String.Empty), "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?\s*(,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?\s*)*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function
#End Region


End Class
