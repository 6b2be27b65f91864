' Reads rows of the DeliveryEventItems table over a caller-supplied SqlConnection and returns them
' as a single typed row, a typed DataTable or a typed DataSet. Each method builds a fixed
' three-column SELECT. Some add a WHERE clause built from the names of the SqlParameters passed
' in, and some add an ORDER BY text that CheckOrderBy must accept first. A SqlDataAdapter then
' runs the command with a 15-second timeout. Methods with Like in the name test string-valued
' parameters with LIKE, and the rest compare with =. Any failure except a thread abort reaches the
' caller wrapped in an ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbDeliveryEventItems

#Region " Select methods that return a SqlDataReader "


#Region " Select methods that return a single data row "
#Region " GetDataRowLike a SqlConnection and optional sql parameters "
    ''' <summary>
    ''' Selects table rows from the table "DeliveryEventItems"
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection</param>
    ''' <param name="aspParams">Optional SqlParameters</param>
    ''' <returns>The first matching row or Nothing if no rows are found.</returns>
    Friend Shared Function GetDataRowLike( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter _
                                          ) As clsRalbetoDrDeliveryEventItems
        ' Starts as Nothing and stays Nothing when the query matches no row, so Nothing means "not
        ' found". Failures do not return it, because both catch blocks throw.
        Dim drReturn As clsRalbetoDrDeliveryEventItems = Nothing
        Try
            Dim sbSQL As String
            Dim oParam As SqlParameter
            Dim slConditions As New System.Collections.Generic.List(Of String)
            ' The WHERE clause built below takes its column names from the parameter names. A
            ' parameter whose name, minus the '@', is not a column of this table makes the server
            ' reject the query, and that error reaches the caller as the wrapped
            ' ApplicationException.
            sbSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

            ' Iterate through the optional parameters and populate selection conditions
            For Each oParam In aspParams
                ' The '@' prefix is needed because each name is used twice: stripped, it becomes
                ' the bracketed column name, and intact, it is the placeholder bound to the value.
                ' A missing prefix throws here inside the Try, so the caller gets it wrapped
                ' again. A Nothing element in the array fails on the property access and is
                ' wrapped the same way.
                If Not oParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                ' Only a String value gets LIKE, so % and _ in the value act as wildcards, and a
                ' value without them must match the whole column text. Numbers, dates, Nothing and
                ' DBNull fall to the = branch. Under the default ANSI_NULLS setting, an = test
                ' against DBNull matches no row.
                If TypeOf oParam.Value Is String Then
                    ' Example: a parameter @ItemIdentifier with value "AB%" yields
                    ' [ItemIdentifier] LIKE @ItemIdentifier. String.Trim removes '@' from both
                    ' ends of the name, not only from the front.
                    slConditions.Add("[" & oParam.ParameterName.Trim("@") & "] LIKE " & oParam.ParameterName)
                Else
                    slConditions.Add("[" & oParam.ParameterName.Trim("@") & "] = " & oParam.ParameterName)
                End If
            Next
            ' With no parameters, the ParamArray is an empty array, no condition is added, and the
            ' whole table is queried. Example: @DeliveryEventID = 7 and @ItemIdentifier = "AB%"
            ' give WHERE [DeliveryEventID] = @DeliveryEventID AND [ItemIdentifier] LIKE
            ' @ItemIdentifier.
            If slConditions.Count > 0 Then
                sbSQL = sbSQL & " WHERE " & Join(slConditions.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(sbSQL, scConnection)
                ' CommandTimeout is in seconds. A query that runs longer raises a SqlException,
                ' which the general catch below wraps.
                scCommand.CommandTimeout = 15
                ' The caller's own SqlParameter objects are added to this command. ADO.NET rejects
                ' a parameter that already belongs to another command's collection, so reusing the
                ' same objects in a later call can fail. Callers should build new parameters for
                ' each call.
                scCommand.Parameters.AddRange(aspParams)
                ' Fill opens the connection if it is closed and closes it again afterwards, and it
                ' leaves an already open connection open. The connection stays with the caller and
                ' is not disposed by this method.
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtReturn As New clsRalbetoDtDeliveryEventItems
                        sdaAdapter.Fill(dtReturn)
                        If dtReturn.Rows.Count > 0 Then
                            ' Only the first row is kept. There is no ORDER BY, so when several
                            ' rows match, the server decides which one comes first. The assignment
                            ' narrows DataRow to clsRalbetoDrDeliveryEventItems and succeeds only
                            ' if the row really is of that type.
                            drReturn = dtReturn.Rows.Item(0)
                        End If
                    End Using
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' The thread abort is caught ahead of the general handler so that it is rethrown
            ' unchanged instead of being wrapped in an ApplicationException.
            Throw
        Catch ex As Exception
            ' The new exception copies the original message and keeps the original as
            ' InnerException. A caller catching ApplicationException therefore sees SQL errors,
            ' timeouts and the '@' check failures through one exception type.
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataRow: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
        Return drReturn
    End Function
#End Region

#Region " GetDataRow a SqlConnection "
    ''' <summary>
    ''' Selects table rows from the table "DeliveryEventItems"
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection</param>
    ''' <param name="intDeliveryEventItemID">DeliveryEventItemID key</param>
    ''' <returns>The matching row or Nothing if no rows are found.</returns>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection, _
            ByVal intDeliveryEventItemID As Integer _
                                          ) As clsRalbetoDrDeliveryEventItems
        Dim drReturn As clsRalbetoDrDeliveryEventItems = Nothing
        Try
            Dim strSQL As String
            ' The key goes to the server as a parameter instead of being pasted into the text.
            ' AddWithValue infers the SQL type from the Integer argument.
            strSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems] WHERE [DeliveryEventItemID] = @DeliveryEventItemID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@DeliveryEventItemID", intDeliveryEventItemID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtReturn As New clsRalbetoDtDeliveryEventItems
                        sdaAdapter.Fill(dtReturn)
                        If dtReturn.Rows.Count > 0 Then
                            ' At most one row is returned, even if several rows share this
                            ' DeliveryEventItemID value. With no match, the method returns
                            ' Nothing.
                            drReturn = dtReturn.Rows.Item(0)
                        End If
                    End Using
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataRow: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function
#End Region

#End Region


#Region " Select methods that return a SqlDataTable "
#Region " GetDataTable a SqlConnection "
    ''' <summary>
    ''' Selects table rows from the table "DeliveryEventItems"
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection</param>
    ''' <returns>A populated DataTable based on clsRalbetoDsDeliveryEventItems.</returns>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection _
                                               ) As clsRalbetoDtDeliveryEventItems
        ' Unlike the row methods, success never yields Nothing here: an empty result is an empty
        ' table. A failure leaves through the throw instead.
        Dim dtReturn As clsRalbetoDtDeliveryEventItems
        Try
            Dim strSQL As String
            ' With no WHERE clause, every row of the table is loaded into memory in one Fill.
            strSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' The table is created inside the adapter's Using block but is not disposed
                    ' with it; it passes to the caller on return.
                    dtReturn = New clsRalbetoDtDeliveryEventItems
                    sdaAdapter.Fill(dtReturn)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataTable: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
        Return dtReturn
    End Function
#End Region


#Region " GetDataTableSort a SqlConnection "
    ''' <summary>
    ''' Selects table rows from the table "DeliveryEventItems"
    ''' </summary>
    ''' <param name="strOrderBy">A string containing the ORDER BY clause.</param>
    ''' <param name="scConnection">A SqlConnection</param>
    ''' <returns>A populated DataTable based on clsRalbetoDsDeliveryEventItems.</returns>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection _
                                               ) As clsRalbetoDtDeliveryEventItems
        Dim dtReturn As clsRalbetoDtDeliveryEventItems
        Try
            Dim strSQL As String
            ' CheckOrderBy runs before the command is created, so a rejected clause fails without
            ' a database round trip. Its ApplicationException is wrapped again by the catch below,
            ' so the caller finds it as InnerException. Example: "ItemIdentifier DESC" is appended
            ' as it is, while Nothing or an empty string gives ORDER BY (SELECT NULL).
            strSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems] ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtReturn = New clsRalbetoDtDeliveryEventItems
                    sdaAdapter.Fill(dtReturn)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataTable: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
        Return dtReturn
    End Function
#End Region

#Region " GetDataTable a SqlConnection and optional sql parameters "
    ''' <summary>
    ''' Selects table rows from the table "DeliveryEventItems"
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection</param>
    ''' <param name="aspParams">Optional SqlParameters</param>
    ''' <returns>A populated DataTable based on clsRalbetoDsDeliveryEventItems.</returns>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter _
                                               ) As clsRalbetoDtDeliveryEventItems
        Dim dtReturn As clsRalbetoDtDeliveryEventItems
        Try
            Dim sbSQL As String
            Dim oParam As SqlParameter
            Dim slConditions As New System.Collections.Generic.List(Of String)
            sbSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

            ' Iterate through the optional parameters and populate selection conditions
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                ' Unlike the Like variants, every parameter here is compared with =, strings
                ' included. A string value containing % is therefore matched as a literal
                ' character, not as a pattern.
                slConditions.Add("[" & oParam.ParameterName.Trim("@") & "] = " & oParam.ParameterName)
            Next
            If slConditions.Count > 0 Then
                ' Conditions are joined only with AND. These parameters cannot express OR or
                ' ranges.
                sbSQL = sbSQL & " WHERE " & Join(slConditions.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(sbSQL, scConnection)
                scCommand.CommandTimeout = 15
                ' Parameters are bound by name, so their order in the array does not have to
                ' follow the order of the conditions in the text.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtReturn = New clsRalbetoDtDeliveryEventItems
                    sdaAdapter.Fill(dtReturn)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataTable: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
        Return dtReturn
    End Function
#End Region

#Region " GetDataTableSort a SqlConnection and optional sql parameters "
    ''' <summary>
    ''' Selects table rows from the table "DeliveryEventItems"
    ''' </summary>
    ''' <param name="strOrderBy">A string containing the ORDER BY clause.</param>
    ''' <param name="scConnection">A SqlConnection</param>
    ''' <param name="aspParams">Optional SqlParameters</param>
    ''' <returns>A populated DataTable based on clsRalbetoDsDeliveryEventItems.</returns>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter _
                                               ) As clsRalbetoDtDeliveryEventItems
        Dim dtReturn As clsRalbetoDtDeliveryEventItems
        Try
            Dim sbSQL As String
            Dim oParam As SqlParameter
            Dim slConditions As New System.Collections.Generic.List(Of String)
            sbSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

            ' Iterate through the optional parameters and populate selection conditions
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                ' These are the same = conditions as in the unsorted GetDataTable overload that
                ' takes parameters. The ORDER BY is added only after the WHERE text is complete,
                ' because SQL requires ORDER BY to come after WHERE.
                slConditions.Add("[" & oParam.ParameterName.Trim("@") & "] = " & oParam.ParameterName)
            Next
            If slConditions.Count > 0 Then
                sbSQL = sbSQL & " WHERE " & Join(slConditions.ToArray, " AND ")
            End If

            ' ORDER BY can be appended in every case because CheckOrderBy turns an empty clause
            ' into (SELECT NULL). An empty return would leave ORDER BY with no term, and the
            ' server would reject the query.
            sbSQL = sbSQL & " ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(sbSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtReturn = New clsRalbetoDtDeliveryEventItems
                    sdaAdapter.Fill(dtReturn)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataTable: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
        Return dtReturn
    End Function
#End Region

#Region " GetDataTableLike a SqlConnection and optional sql parameters "
    ''' <summary>
    ''' Selects table rows from the table "DeliveryEventItems"
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection</param>
    ''' <param name="aspParams">Optional SqlParameters</param>
    ''' <returns>A populated DataTable based on clsRalbetoDsDeliveryEventItems.</returns>
    Friend Shared Function GetDataTableLike( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter _
                                                   ) As clsRalbetoDtDeliveryEventItems
        Dim dtReturn As clsRalbetoDtDeliveryEventItems
        Try
            Dim sbSQL As String
            Dim oParam As SqlParameter
            Dim slConditions As New System.Collections.Generic.List(Of String)
            sbSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

            ' Iterate through the optional parameters and populate selection conditions
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                ' The choice between LIKE and = is the same as in GetDataRowLike, but every
                ' matching row is returned instead of only the first.
                If TypeOf oParam.Value Is String Then
                    slConditions.Add("[" & oParam.ParameterName.Trim("@") & "] LIKE " & oParam.ParameterName)
                Else
                    slConditions.Add("[" & oParam.ParameterName.Trim("@") & "] = " & oParam.ParameterName)
                End If
            Next
            If slConditions.Count > 0 Then
                sbSQL = sbSQL & " WHERE " & Join(slConditions.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(sbSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtReturn = New clsRalbetoDtDeliveryEventItems
                    sdaAdapter.Fill(dtReturn)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataTable: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
        Return dtReturn
    End Function
#End Region

#Region " GetDataTableLike Sort a SqlConnection and optional sql parameters "
    ''' <summary>
    ''' Selects table rows from the table "DeliveryEventItems"
    ''' </summary>
    ''' <param name="strOrderBy">A string containing the ORDER BY clause.</param>
    ''' <param name="scConnection">A SqlConnection</param>
    ''' <param name="aspParams">Optional SqlParameters</param>
    ''' <returns>A populated DataTable based on clsRalbetoDsDeliveryEventItems.</returns>
    Friend Shared Function GetDataTableLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter _
                                               ) As clsRalbetoDtDeliveryEventItems
        Dim dtReturn As clsRalbetoDtDeliveryEventItems
        Try
            Dim sbSQL As String
            Dim oParam As SqlParameter
            Dim slConditions As New System.Collections.Generic.List(Of String)
            sbSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

            ' Iterate through the optional parameters and populate selection conditions
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                If TypeOf oParam.Value Is String Then
                    slConditions.Add("[" & oParam.ParameterName.Trim("@") & "] LIKE " & oParam.ParameterName)
                Else
                    slConditions.Add("[" & oParam.ParameterName.Trim("@") & "] = " & oParam.ParameterName)
                End If
            Next
            If slConditions.Count > 0 Then
                sbSQL = sbSQL & " WHERE " & Join(slConditions.ToArray, " AND ")
            End If

            ' Example: @ItemIdentifier = "AB%" with strOrderBy "DeliveryEventID DESC" produces
            ' text ending in WHERE [ItemIdentifier] LIKE @ItemIdentifier ORDER BY DeliveryEventID
            ' DESC.
            sbSQL = sbSQL & " ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(sbSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtReturn = New clsRalbetoDtDeliveryEventItems
                    sdaAdapter.Fill(dtReturn)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataTable: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
        Return dtReturn
    End Function
#End Region

#Region " GetDataTable a SqlConnection and the primary key "
    ''' <summary>
    ''' Selects table rows from the table "DeliveryEventItems"
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection</param>
    ''' <param name="intDeliveryEventItemID">DeliveryEventItemID key</param>
    ''' <returns>A populated DataTable based on clsRalbetoDsDeliveryEventItems.</returns>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection, _
            ByVal intDeliveryEventItemID As Integer _
                                               ) As clsRalbetoDtDeliveryEventItems
        Dim dtReturn As clsRalbetoDtDeliveryEventItems
        Try
            Dim strSQL As String
            ' This is the same key query as GetDataRow, but it returns a table, so a miss gives an
            ' empty table instead of Nothing.
            strSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems] WHERE [DeliveryEventItemID] = @DeliveryEventItemID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@DeliveryEventItemID", intDeliveryEventItemID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtReturn = New clsRalbetoDtDeliveryEventItems
                    sdaAdapter.Fill(dtReturn)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataTable: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
        Return dtReturn
    End Function
#End Region

#Region " GetDataTableSort a SqlConnection and the primary key "
    ''' <summary>
    ''' Selects table rows from the table "DeliveryEventItems"
    ''' </summary>
    ''' <param name="strOrderBy">A string containing the ORDER BY clause.</param>
    ''' <param name="scConnection">A SqlConnection</param>
    ''' <param name="intDeliveryEventItemID">DeliveryEventItemID key</param>
    ''' <returns>A populated DataTable based on clsRalbetoDsDeliveryEventItems.</returns>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal intDeliveryEventItemID As Integer _
                                               ) As clsRalbetoDtDeliveryEventItems
        Dim dtReturn As clsRalbetoDtDeliveryEventItems
        Try
            Dim strSQL As String
            ' The key is passed as a parameter, while the ORDER BY text is concatenated, so only
            ' the ORDER BY part needs CheckOrderBy.
            strSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems] WHERE [DeliveryEventItemID] = @DeliveryEventItemID ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@DeliveryEventItemID", intDeliveryEventItemID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtReturn = New clsRalbetoDtDeliveryEventItems
                    sdaAdapter.Fill(dtReturn)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataTable: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
        Return dtReturn
    End Function
#End Region

#End Region


#Region " Select methods that return a SqlDataSet "
#Region " GetDataSet a SqlConnection "
    ''' <summary>
    ''' Selects table rows from the table "DeliveryEventItems"
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection</param>
    ''' <returns>A populated DataSet based on clsRalbetoDsDeliveryEventItems.</returns>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection _
                                         ) As clsRalbetoDsDeliveryEventItems
        Dim sdsReturn As clsRalbetoDsDeliveryEventItems
        Try
            Dim strSQL As String
            strSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdsReturn = New clsRalbetoDsDeliveryEventItems
                    ' Naming the source table makes Fill put the rows into the DataSet table
                    ' called DeliveryEventItems, creating one with that name if the DataSet has
                    ' none.
                    sdaAdapter.Fill(sdsReturn, "DeliveryEventItems")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataSet: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
        Return sdsReturn
    End Function
#End Region

#Region " GetDataSetSort a SqlConnection "
    ''' <summary>
    ''' Selects table rows from the table "DeliveryEventItems"
    ''' </summary>
    ''' <param name="strOrderBy">A string containing the ORDER BY clause.</param>
    ''' <param name="scConnection">A SqlConnection</param>
    ''' <returns>A populated DataSet based on clsRalbetoDsDeliveryEventItems.</returns>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection _
                                         ) As clsRalbetoDsDeliveryEventItems
        Dim sdsReturn As clsRalbetoDsDeliveryEventItems
        Try
            Dim strSQL As String
            strSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems] ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdsReturn = New clsRalbetoDsDeliveryEventItems
                    ' The sorted rows land in the same DeliveryEventItems table of the DataSet,
                    ' and their order follows the validated ORDER BY text.
                    sdaAdapter.Fill(sdsReturn, "DeliveryEventItems")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataSet: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
        Return sdsReturn
    End Function
#End Region

#Region " GetDataSet a SqlConnection and optional sql parameters "
    ''' <summary>
    ''' Selects table rows from the table "DeliveryEventItems"
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection</param>
    ''' <param name="aspParams">Optional SqlParameters</param>
    ''' <returns>A populated DataSet based on clsRalbetoDsDeliveryEventItems.</returns>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter _
                                         ) As clsRalbetoDsDeliveryEventItems
        Dim sdsReturn As clsRalbetoDsDeliveryEventItems
        Try
            Dim sbSQL As String
            Dim oParam As SqlParameter
            Dim slConditions As New System.Collections.Generic.List(Of String)
            sbSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

            ' Iterate through the optional parameters and populate selection conditions
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                ' Every value is compared with =, as in the GetDataTable overload that takes
                ' parameters; only the returned container differs.
                slConditions.Add("[" & oParam.ParameterName.Trim("@") & "] = " & oParam.ParameterName)
            Next
            If slConditions.Count > 0 Then
                sbSQL = sbSQL & " WHERE " & Join(slConditions.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(sbSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdsReturn = New clsRalbetoDsDeliveryEventItems
                    sdaAdapter.Fill(sdsReturn, "DeliveryEventItems")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataSet: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
        Return sdsReturn
    End Function
#End Region

#Region " GetDataSetSort a SqlConnection and optional sql parameters "
    ''' <summary>
    ''' Selects table rows from the table "DeliveryEventItems"
    ''' </summary>
    ''' <param name="strOrderBy">A string containing the ORDER BY clause.</param>
    ''' <param name="scConnection">A SqlConnection</param>
    ''' <param name="aspParams">Optional SqlParameters</param>
    ''' <returns>A populated DataSet based on clsRalbetoDsDeliveryEventItems.</returns>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter _
                                         ) As clsRalbetoDsDeliveryEventItems
        Dim sdsReturn As clsRalbetoDsDeliveryEventItems
        Try
            Dim sbSQL As String
            Dim oParam As SqlParameter
            Dim slConditions As New System.Collections.Generic.List(Of String)
            sbSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

            ' Iterate through the optional parameters and populate selection conditions
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                slConditions.Add("[" & oParam.ParameterName.Trim("@") & "] = " & oParam.ParameterName)
            Next
            If slConditions.Count > 0 Then
                sbSQL = sbSQL & " WHERE " & Join(slConditions.ToArray, " AND ")
            End If

            ' As in GetDataTableSort, the validated ORDER BY follows the finished WHERE clause.
            sbSQL = sbSQL & " ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(sbSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdsReturn = New clsRalbetoDsDeliveryEventItems
                    sdaAdapter.Fill(sdsReturn, "DeliveryEventItems")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataSet: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
        Return sdsReturn
    End Function
#End Region

#Region " GetDataSetLike a SqlConnection and optional sql parameters "
    ''' <summary>
    ''' Selects table rows from the table "DeliveryEventItems"
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection</param>
    ''' <param name="aspParams">Optional SqlParameters</param>
    ''' <returns>A populated DataSet based on clsRalbetoDsDeliveryEventItems.</returns>
    Friend Shared Function GetDataSetLike( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter _
                                               ) As clsRalbetoDsDeliveryEventItems
        Dim sdsReturn As clsRalbetoDsDeliveryEventItems
        Try
            Dim sbSQL As String
            Dim oParam As SqlParameter
            Dim slConditions As New System.Collections.Generic.List(Of String)
            sbSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

            ' Iterate through the optional parameters and populate selection conditions
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                ' The choice between LIKE and = matches GetDataTableLike, so string values are
                ' treated as patterns while the rows go into the DataSet table.
                If TypeOf oParam.Value Is String Then
                    slConditions.Add("[" & oParam.ParameterName.Trim("@") & "] LIKE " & oParam.ParameterName)
                Else
                    slConditions.Add("[" & oParam.ParameterName.Trim("@") & "] = " & oParam.ParameterName)
                End If
            Next
            If slConditions.Count > 0 Then
                sbSQL = sbSQL & " WHERE " & Join(slConditions.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(sbSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdsReturn = New clsRalbetoDsDeliveryEventItems
                    sdaAdapter.Fill(sdsReturn, "DeliveryEventItems")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataSet: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
        Return sdsReturn
    End Function
#End Region

#End Region


#End Region

#Region " CheckOrderBy "
    ''' <summary>
    ''' Accepts only column names of the table "DeliveryEventItems", each optionally followed by ASC or DESC.
    ''' </summary>
    ''' <param name="strOrderBy">A string containing the ORDER BY clause.</param>
    ''' <returns>The unchanged ORDER BY clause.</returns>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Null or empty text gives a term that leaves the rows unsorted.
        If String.IsNullOrEmpty(strOrderBy) Then Return "(SELECT NULL)"
        ' The allowed names are the three columns this SELECT returns. The match ignores case, so
        ' itemidentifier passes, and the caller's spelling is what reaches the SQL text.
        Dim astrColumns() As String = {"DeliveryEventItemID", "DeliveryEventID", "ItemIdentifier"}
        ' Each comma-separated term is checked on its own. An empty term, such as the one after
        ' the trailing comma in "ItemIdentifier,", splits into no words and fails the length test
        ' below.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Spaces and tabs both separate words, and RemoveEmptyEntries lets several of them
            ' stand between name and direction. Other whitespace, such as a line break, is not a
            ' separator and stays inside a word, which then fails the name check.
            Dim astrWords() As String = strItem.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' A valid term is a column name alone or a name followed by one direction word. For
            ' example, "ItemIdentifier DESC NULLS" has three words and is rejected.
            Dim blnValid As Boolean = astrWords.Length >= 1 AndAlso astrWords.Length <= 2
            ' Square brackets are trimmed from both ends before the lookup, while the returned
            ' text keeps them. Example: "ItemIdentifier DESC, [DeliveryEventID]" gives the terms
            ' ItemIdentifier DESC and [DeliveryEventID], and both pass.
            If blnValid Then blnValid = astrColumns.Contains(astrWords(0).Trim("["c, "]"c), StringComparer.OrdinalIgnoreCase)
            If blnValid AndAlso astrWords.Length = 2 Then
                ' The direction word is compared without regard to case, so desc and Asc are
                ' accepted. Any other second word fails the term.
                blnValid = String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)
            End If
            ' One bad term rejects the whole clause. The message quotes the full text the caller
            ' passed, not only the term that failed.
            If Not blnValid Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        Next
        ' The text is returned exactly as given, not rebuilt from the parsed words, so every
        ' accepted form reaches the SQL command as typed.
        Return strOrderBy
    End Function
#End Region

End Class
