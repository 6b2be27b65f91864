Imports System.Data.SqlClient
Imports System.Globalization

Partial Friend NotInheritable Class clsRalbetoDbSpotlessItems


#Region "Data Access Methods"


#Region "Fill"


    ''' <summary>
    ''' This method is used to fill a <see cref="clsRalbetoDtSpotlessItems">clsRalbetoDtSpotlessItems</see> data table. 
    ''' </summary>
    ''' <param name="dsDataSet">The data set to store the retrieved records.</param>
    ''' <param name="scConnection">A valid open database connection.</param>
    ''' <param name="stTransaction">A valid database transaction or null if the operation shouldn't be transacted.</param>
    ''' <remarks>This method will select all records (unfiltered) from the table and fill the data table.</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSqlSelectCommand As String = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems] ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSqlSelectCommand, scConnection, stTransaction)
                ' Fifteen seconds is half the SqlCommand default of 30. A slower query fails with
                ' a timeout, which the catch below wraps.
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "SpotlessItems")
                End Using
            End Using

        Catch udtThreadEx As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged so they are not disguised as data errors. The
            ' bare Throw keeps the original stack trace.
            Throw

        Catch udtEx As Exception
            ' Every fill variant reports under the "Fill" prefix. The underlying exception stays
            ' available as InnerException.
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.Fill: Error retrieving data from table ""SpotlessItems"": " & udtEx.Message, udtEx)

        End Try

    End Sub


    ''' <summary>
    ''' This method is used to fill a <see cref="clsRalbetoDtSpotlessItems">clsRalbetoDtSpotlessItems</see> data table. 
    ''' </summary>
    ''' <param name="dsDataSet">The data set to store the retrieved records.</param>
    ''' <param name="scConnection">A valid open database connection.</param>
    ''' <param name="stTransaction">A valid database transaction or null if the operation shouldn't be transacted.</param>
    ''' <remarks>This method will select all records matching the optional parameters (unconstrained) from the table and fill the data table.</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSqlSelectCommand As String
            Dim spParam As SqlParameter
            Dim alFilterFields As New List(Of String)()

            strSqlSelectCommand = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"

            For Each spParam In aspParams
                ' The parameter name doubles as the SQL placeholder, so without the '@' the
                ' generated text would not refer to the parameter at all.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The column name is the parameter name with '@' trimmed, so "@Quantity" yields
                ' "[Quantity] = @Quantity". A parameter whose name is not exactly a column name
                ' makes the server report an invalid column.
                alFilterFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With no parameters no WHERE clause is added, and the whole table is loaded.
            If alFilterFields.Count > 0 Then
                strSqlSelectCommand &= " WHERE " & Join(alFilterFields.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSqlSelectCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' The caller's own parameter objects are added here. SqlClient refuses a parameter
                ' that already belongs to another command's collection, so each call needs
                ' parameters that are not attached elsewhere.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "SpotlessItems")
                End Using
            End Using

        Catch udtThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch udtEx As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.Fill: Error retrieving data from table ""SpotlessItems"": " & udtEx.Message, udtEx)

        End Try

    End Sub


    ''' <summary>
    ''' This method is used to fill a <see cref="clsRalbetoDtSpotlessItems">clsRalbetoDtSpotlessItems</see> data table. 
    ''' </summary>
    ''' <param name="dsDataSet">The data set to store the retrieved records.</param>
    ''' <param name="scConnection">A valid open database connection.</param>
    ''' <param name="stTransaction">A valid database transaction or null if the operation shouldn't be transacted.</param>
    ''' <remarks>This method will select all records matching the optional parameters (unconstrained) from the table and fill the data table.</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSqlSelectCommand As String
            Dim spParam As SqlParameter
            Dim alFilterFields As New List(Of String)()

            strSqlSelectCommand = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alFilterFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If alFilterFields.Count > 0 Then
                strSqlSelectCommand &= " WHERE " & Join(alFilterFields.ToArray(), " AND ")

            End If

            ' The sort goes after the WHERE clause. strOrderBy is used verbatim, as in the
            ' unfiltered overload.
            strSqlSelectCommand &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSqlSelectCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "SpotlessItems")
                End Using
            End Using

        Catch udtThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch udtEx As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.Fill: Error retrieving data from table ""SpotlessItems"": " & udtEx.Message, udtEx)

        End Try

    End Sub


    ''' <summary>
    ''' This method is used to fill a <see cref="clsRalbetoDtSpotlessItems">clsRalbetoDtSpotlessItems</see> data table. 
    ''' </summary>
    ''' <param name="dsDataSet">The data set to store the retrieved records.</param>
    ''' <param name="scConnection">A valid open database connection.</param>
    ''' <param name="stTransaction">A valid database transaction or null if the operation shouldn't be transacted.</param>
    ''' <remarks>This method will select all records matching the optional parameters (constrained) from the table and fill the data table.</remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSqlSelectCommand As String
            Dim spParam As SqlParameter
            Dim alFilterFields As New List(Of String)()

            strSqlSelectCommand = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The operator follows the runtime type of Value, not the factory that built the
                ' parameter. Every string uses LIKE, but only the Like* factories add the
                ' surrounding '%'. A string from an equality factory is therefore matched against
                ' the whole column value as a pattern.
                If TypeOf spParam.Value Is String Then
                    alFilterFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, such as the Guid from ParamSpotlessItemID, stay an exact
                    ' comparison.
                    alFilterFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If alFilterFields.Count > 0 Then
                strSqlSelectCommand &= " WHERE " & Join(alFilterFields.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSqlSelectCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "SpotlessItems")
                End Using
            End Using

        Catch udtThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch udtEx As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.Fill: Error retrieving data from table ""SpotlessItems"": " & udtEx.Message, udtEx)

        End Try

    End Sub


    ''' <summary>
    ''' This method is used to fill a <see cref="clsRalbetoDtSpotlessItems">clsRalbetoDtSpotlessItems</see> data table. 
    ''' </summary>
    ''' <param name="dsDataSet">The data set to store the retrieved records.</param>
    ''' <param name="scConnection">A valid open database connection.</param>
    ''' <param name="stTransaction">A valid database transaction or null if the operation shouldn't be transacted.</param>
    ''' <remarks>This method will select all records matching the optional parameters (constrained) from the table and fill the data table.</remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSqlSelectCommand As String
            Dim spParam As SqlParameter
            Dim alFilterFields As New List(Of String)()

            strSqlSelectCommand = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The same rule as in FillLike applies: strings get LIKE, and all other types get
                ' equality.
                If TypeOf spParam.Value Is String Then
                    alFilterFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    alFilterFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If alFilterFields.Count > 0 Then
                strSqlSelectCommand &= " WHERE " & Join(alFilterFields.ToArray(), " AND ")
            End If

            ' The sort is appended after the filter, so it orders only the matching rows.
            strSqlSelectCommand &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSqlSelectCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "SpotlessItems")
                End Using
            End Using

        Catch udtThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch udtEx As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.Fill: Error retrieving data from table ""SpotlessItems"": " & udtEx.Message, udtEx)

        End Try

    End Sub


    ''' <summary>
    ''' This method is used to fill a <see cref="clsRalbetoDtSpotlessItems">clsRalbetoDtSpotlessItems</see> data table. 
    ''' </summary>
    ''' <param name="dsDataSet">The data set to store the retrieved records.</param>
    ''' <param name="scConnection">A valid open database connection.</param>
    ''' <param name="stTransaction">A valid database transaction or null if the operation shouldn't be transacted.</param>
    ''' <param name="guidSpotlessItemID">Field to filter the records on.</param>
    ''' <remarks>This method will only select a single record matching the field's value.</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidSpotlessItemID As Guid)
        ' An unknown id adds no rows and raises no error.
        Try
            Dim strSqlSelectCommand As String
            strSqlSelectCommand = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems] WHERE [SpotlessItemID] = @SpotlessItemID"

            Using scCommand As New SqlCommand(strSqlSelectCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' AddWithValue infers UniqueIdentifier from the Guid argument.
                scCommand.Parameters.AddWithValue("@SpotlessItemID", guidSpotlessItemID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "SpotlessItems")
                End Using
            End Using

        Catch udtThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch udtEx As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.Fill: Error retrieving data from table ""SpotlessItems"": " & udtEx.Message, udtEx)

        End Try

    End Sub


#End Region


#Region "Delete"


    ''' <summary>
    ''' Deletes a record from the SpotlessItems table by a composite primary key.
    ''' </summary>
    ''' <param name="guidSpotlessItemID">Field to filter the deleting on.</param>
    ''' <remarks>Given a complete set of records from a data table, the record with matching values in the primary key will be deleted.</remarks>
    Friend Shared Sub Delete(ByVal guidSpotlessItemID As Guid)

        Try

            Dim strSqlDeleteCommand As String
            strSqlDeleteCommand = "DELETE FROM [SpotlessItems] WHERE [SpotlessItemID] = @SpotlessItemID"

            ' This overload opens its own connection from the global connection string. The delete
            ' therefore commits on its own and takes no part in any transaction the caller holds.
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSqlDeleteCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@SpotlessItemID", guidSpotlessItemID)
                    ' The affected-row count is discarded, so deleting an id that does not exist
                    ' goes unreported.
                    scCommand.ExecuteNonQuery()
                End Using

                ' The Using block would close the connection as well, including when
                ' ExecuteNonQuery throws.
                scConnection.Close()
            End Using

        Catch udtThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch udtEx As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.Delete: Error deleting data from table ""SpotlessItems"": " & udtEx.Message, udtEx)
        End Try

    End Sub


    ''' <summary>
    ''' Deletes records from the SpotlessItems table using the supplied <paramref name="aspParams" />.
    ''' </summary>
    ''' <param name="aspParams">Fields to filter the deleting on.</param>
    ''' <remarks>Given a complete set of records from a data table, any records with columns matching the SqlParameters supplied will be deleted.
    ''' If there are no SqlParameters then no records will be deleted.
    ''' </remarks>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSqlDeleteCommand As String
            Dim spParam As SqlParameter
            Dim alFilterFields As New List(Of String)()

            strSqlDeleteCommand = "DELETE FROM [SpotlessItems]"

            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                ' Names are checked after the connection is opened. A bad name throws, and the
                ' Using block still closes the connection.
                For Each spParam In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    alFilterFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Next

                If alFilterFields.Count > 0 Then
                    strSqlDeleteCommand &= " WHERE " & Join(alFilterFields.ToArray(), " AND ")
                Else
                    ' Leaving here disposes the connection through the Using block.
                    Exit Sub
                End If

                Using scCommand As New SqlCommand(strSqlDeleteCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch udtThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch udtEx As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.Delete: Error deleting data from table ""SpotlessItems"": " & udtEx.Message, udtEx)
        End Try

    End Sub


    ''' <summary>
    ''' Deletes a record from the SpotlessItems table by a composite primary key.
    ''' </summary>
    ''' <param name="scConnection">A valid open database connection.</param>
    ''' <param name="guidSpotlessItemID">Field to filter the deleting on.</param>
    ''' <remarks>Given a complete set of records from a data table, the record with matching values in the primary key will be deleted.</remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal guidSpotlessItemID As Guid)

        Try
            Dim strSqlDeleteCommand As String
            strSqlDeleteCommand = "DELETE FROM [SpotlessItems] WHERE [SpotlessItemID] = @SpotlessItemID"

            ' The delete runs on the caller's open connection with no transaction. If scConnection
            ' has a transaction pending, SqlClient rejects this command, and the overload taking
            ' stTransaction is needed instead.
            Using scCommand As New SqlCommand(strSqlDeleteCommand, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@SpotlessItemID", guidSpotlessItemID)
                scCommand.ExecuteNonQuery()
            End Using

        Catch udtThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch udtEx As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.Delete: Error deleting data from table ""SpotlessItems"": " & udtEx.Message, udtEx)
        End Try

    End Sub


    ''' <summary>
    ''' Deletes records from the SpotlessItems table using the supplied <paramref name="aspParams" />.
    ''' </summary>
    ''' <param name="scConnection">A valid open database connection.</param>
    ''' <param name="aspParams">Fields to filter the deleting on.</param>
    ''' <remarks>Given a complete set of records from a data table, any records with columns matching the SqlParameters supplied will be deleted.
    ''' If there are no SqlParameters then no records will be deleted.
    ''' </remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSqlDeleteCommand As String
            Dim spParam As SqlParameter
            Dim alFilterFields As New List(Of String)()

            strSqlDeleteCommand = "DELETE FROM [SpotlessItems]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alFilterFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' No parameters means no delete at all, rather than a delete of every row.
            If alFilterFields.Count > 0 Then
                strSqlDeleteCommand &= " WHERE " & Join(alFilterFields.ToArray(), " AND ")
            Else
                Exit Sub
            End If

            ' As in the key overload, a transaction pending on scConnection makes SqlClient reject
            ' this command.
            Using scCommand As New SqlCommand(strSqlDeleteCommand, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch udtThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch udtEx As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.Delete: Error deleting data from table ""SpotlessItems"": " & udtEx.Message, udtEx)
        End Try

    End Sub


    ''' <summary>
    ''' Deletes a record from the SpotlessItems table by a composite primary key.
    ''' </summary>
    ''' <param name="scConnection">A valid open database connection.</param>
    ''' <param name="stTransaction">A valid <see cref="SqlTransaction">SqlTransaction</see> object. May be null.
    ''' <code>Dim stTransaction As SqlTransaction = scConnection.BeginTransaction
    ''' Dim blnCommit As Boolean = False
    '''
    ''' Try
    '''
    '''     ' Transacted database operations here
    '''
    '''     blnCommit = True
    '''
    ''' Finally
    '''
    '''     ' Commit/Rollback transaction
    '''     If Not stTransaction.Connection Is Nothing Then
    '''         If blnCommit Then
    '''             stTransaction.Commit()
    '''         Else
    '''             stTransaction.Rollback()
    '''         End If
    '''     End If
    ''' End Try</code></param>
    ''' <param name="guidSpotlessItemID">Field to filter the deleting on.</param>
    ''' <remarks>Given a complete set of records from a data table, the record with matching values in the primary key will be deleted.</remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidSpotlessItemID As Guid)

        Try
            Dim strSqlDeleteCommand As String
            strSqlDeleteCommand = "DELETE FROM [SpotlessItems] WHERE [SpotlessItemID] = @SpotlessItemID"

            ' When stTransaction is Nothing, the delete commits immediately. Otherwise it is
            ' undone if the caller rolls back.
            Using scCommand As New SqlCommand(strSqlDeleteCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@SpotlessItemID", guidSpotlessItemID)
                scCommand.ExecuteNonQuery()
            End Using

        Catch udtThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch udtEx As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.Delete: Error deleting data from table ""SpotlessItems"": " & udtEx.Message, udtEx)
        End Try

    End Sub


    ''' <summary>
    ''' Deletes a record from the SpotlessItems table using the supplied <paramref name="aspParams" />.
    ''' </summary>
    ''' <param name="scConnection">A valid open database connection.</param>
    ''' <param name="stTransaction">A valid <see cref="SqlTransaction">SqlTransaction</see> object. May be null.
    ''' <code>Dim stTransaction As SqlTransaction = scConnection.BeginTransaction
    ''' Dim blnCommit As Boolean = False
    '''
    ''' Try
    '''
    '''     ' Transacted database operations here
    '''
    '''     blnCommit = True
    '''
    ''' Finally
    '''
    '''     ' Commit/Rollback transaction
    '''     If Not stTransaction.Connection Is Nothing Then
    '''         If blnCommit Then
    '''             stTransaction.Commit()
    '''         Else
    '''             stTransaction.Rollback()
    '''         End If
    '''     End If
    ''' End Try</code></param>
    ''' <param name="aspParams">Fields to filter the deleting on.</param>
    ''' <remarks>Given a complete set of records from a data table, any records with columns matching the SqlParameters supplied will be deleted.
    ''' If there are no SqlParameters then no records will be deleted.
    ''' </remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSqlDeleteCommand As String
            Dim spParam As SqlParameter
            Dim alFilterFields As New List(Of String)()

            strSqlDeleteCommand = "DELETE FROM [SpotlessItems]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alFilterFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' The same empty-list guard applies here, so a transacted call with no parameters
            ' deletes nothing.
            If alFilterFields.Count > 0 Then
                strSqlDeleteCommand &= " WHERE " & Join(alFilterFields.ToArray(), " AND ")
            Else
                Exit Sub
            End If

            ' The parameters join the caller's transaction through this command, so they take
            ' effect only when the caller commits.
            Using scCommand As New SqlCommand(strSqlDeleteCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch udtThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch udtEx As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.Delete: Error deleting data from table ""SpotlessItems"": " & udtEx.Message, udtEx)
        End Try

    End Sub


#End Region


#Region "LookupDataRowFromTable"


    ''' <summary>
    ''' Returns a <see cref="clsRalbetoDrSpotlessItems">clsRalbetoDrSpotlessItems</see> Data Table Row from the given data table.
    ''' </summary>
    ''' <param name="aspParams">One or more <see cref="SqlParameter">SqlParameter</see> values to filter the table on. Fields are combined with the AND operator.</param>
    ''' <param name="dtTable">A <see cref="clsRalbetoDtSpotlessItems">clsRalbetoDtSpotlessItems</see> data table.</param>
    ''' <remarks>Given an untyped data table or complete set of records from a table, the first record that matches the columns in the primary key will be returned.
    ''' If no records were found returns null.</remarks>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtSpotlessItems, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSpotlessItems

        Dim spParam As SqlParameter
        Dim alFilterFields As New List(Of String)()
        Dim adrRows() As clsRalbetoDrSpotlessItems

        Try

            For Each spParam In aspParams

                ' Filters are built as DataTable.Select expression text, not as SQL. Values are
                ' embedded as literals, and column names are not bracketed.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' The order of these tests matters. String and Boolean must be checked before
                ' IsNumeric, which also returns True for numeric text such as "12" and for Boolean
                ' values. Moving them down would emit such strings unquoted and booleans as
                ' numbers.
                If TypeOf spParam.Value Is String Then
                    ' Single quotes are doubled for the expression parser, so O'Brien becomes
                    ' 'O''Brien'.
                    alFilterFields.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")

                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' CStr gives "True" or "False", which the expression parser reads as Boolean
                    ' literals.
                    alFilterFields.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))

                ElseIf TypeOf spParam.Value Is Date Then
                    alFilterFields.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))

                ElseIf IsNumeric(spParam.Value) Then
                    ' Invariant formatting keeps '.' as the decimal separator. For example, 12.5
                    ' stays "12.5" rather than becoming "12,5" under a culture that uses a comma.
                    alFilterFields.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))

                ElseIf TypeOf spParam.Value Is Guid Then
                    alFilterFields.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")

                Else
                    ' DBNull values end up here. A value of Nothing fails earlier on GetType with
                    ' a NullReferenceException, which the outer catch wraps. Either way, a null
                    ' cannot be used as a filter.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")

                End If

            Next

            ' With no parameters the filter string is empty and Select returns every row, so the
            ' first row of the table comes back.
            adrRows = dtTable.Select(String.Join(" AND ", alFilterFields.ToArray()))

            If adrRows Is Nothing OrElse adrRows.Length = 0 Then
                Return Nothing

            Else
                ' Further matches are ignored. Callers that need all of them use
                ' LookupDataTableFromTable.
                Return adrRows(0)

            End If

        Catch udtThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch udtEx As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.LookupDataRowFromTable: Error filtering data in table ""SpotlessItems"": " & udtEx.Message, udtEx)

        End Try

    End Function


#End Region


#Region "LookupDataTableFromTable"


    ''' <summary>
    ''' Filters a given <see cref="clsRalbetoDtSpotlessItems">clsRalbetoDtSpotlessItems</see> data table based upon the given <paramref name="aspParams" />.
    ''' </summary>
    ''' <param name="aspParams">One or more <see cref="SqlParameter">SqlParameter</see> values to filter the table on. Fields are combined with the AND operator.</param>
    ''' <param name="dtTable">A <see cref="clsRalbetoDtSpotlessItems">clsRalbetoDtSpotlessItems</see> data table.</param>
    ''' <returns>The filtered data.</returns>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtSpotlessItems, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpotlessItems

        Dim alFilterFields As New List(Of String)()
        Dim spParam As SqlParameter
        Dim adrRows() As clsRalbetoDrSpotlessItems
        Dim drRow As clsRalbetoDrSpotlessItems
        Dim dtNewTable As clsRalbetoDtSpotlessItems

        Try
            ' The table is created up front so that a filter with no matches returns an empty
            ' table rather than Nothing.
            dtNewTable = New clsRalbetoDtSpotlessItems()

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                If TypeOf spParam.Value Is String Then
                    ' This uses the same quoting as LookupDataRowFromTable, doubling single quotes
                    ' inside the literal.
                    alFilterFields.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")

                ElseIf TypeOf spParam.Value Is Boolean Then
                    alFilterFields.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))

                ElseIf TypeOf spParam.Value Is Date Then
                    alFilterFields.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    alFilterFields.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    alFilterFields.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")

                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")

                End If

            Next

            ' An empty parameter list yields an empty filter, which selects every row.
            adrRows = dtTable.Select(String.Join(" AND ", alFilterFields.ToArray()))

            If Not adrRows Is Nothing Then
                For Each drRow In adrRows
                    ' ImportRow copies each row, with its values and RowState, into the new table.
                    ' Edits to the result do not reach dtTable.
                    dtNewTable.ImportRow(drRow)
                Next drRow
            End If

        Catch udtThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch udtEx As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.LookupDataTableFromTable: Error filtering data in table ""SpotlessItems"": " & udtEx.Message, udtEx)

        End Try

        Return dtNewTable

    End Function


#End Region

#End Region


#Region "Parameters"


    ''' <summary>
    '''     Creates a new instance of SqlParameter and sets the value.
    ''' </summary>
    ''' <param name="guidSpotlessItemID">Field to filter the deleting on.</param>
    ''' <returns>A new SqlParameter instance with the data type, value and parameter name set.</returns>
    Friend Shared Function ParamSpotlessItemID(ByVal guidSpotlessItemID As Guid) As SqlParameter

        ' The type is set explicitly so the value is sent as UniqueIdentifier instead of being
        ' inferred.
        Return New SqlParameter With {.ParameterName = "@SpotlessItemID", _
                                      .SqlDbType = SqlDbType.UniqueIdentifier, _
                                      .Value = guidSpotlessItemID}

    End Function


    ''' <summary>
    '''     Creates a new instance of SqlParameter and sets the value.
    ''' </summary>
    ''' <param name="strDeliveryDate">Date and time of delivery of goods and services. (Format “CCYY-MM-DDThh:mm:ss” Example 2001-01-23T12:33:45)</param>
    ''' <returns>A new SqlParameter instance with the data type, value and parameter name set.</returns>
    ''' <remarks>Equality constrained Parameter.</remarks>
    Friend Shared Function ParamDeliveryDate(ByVal strDeliveryDate As String) As SqlParameter

        ' DeliveryDate is matched as text, so the caller's string must equal the stored text
        ' exactly. A different layout of the same moment does not match.
        Return New SqlParameter With {.ParameterName = "@DeliveryDate", _
                                      .SqlDbType = SqlDbType.NVarChar, _
                                      .Value = strDeliveryDate}

    End Function


    ''' <summary>
    '''     Creates a new instance of SqlParameter and sets the value.
    ''' </summary>
    ''' <param name="strDeliveryDate">Date and time of delivery of goods and services. (Format “CCYY-MM-DDThh:mm:ss” Example 2001-01-23T12:33:45)</param>
    ''' <returns>A new SqlParameter instance with the data type, value and parameter name set.</returns>
    ''' <remarks>LIKE constrained Parameter.</remarks>
    Friend Shared Function LikeParamDeliveryDate(ByVal strDeliveryDate As String) As SqlParameter

        ' The value is wrapped in '%' to match anywhere in the column, and any '%', '_' or '[' in the input is
        ' bracketed so it matches literally; for example, "10%" becomes "%10[%]%". A value of
        ' Nothing throws NullReferenceException here, outside any handler.
        Return New SqlParameter With {.ParameterName = "@DeliveryDate", _
                                      .SqlDbType = SqlDbType.NVarChar, _
                                      .Value = "%" & EscapeLikeWildcards(strDeliveryDate) & "%"}

    End Function


    ''' <summary>
    '''     Creates a new instance of SqlParameter and sets the value.
    ''' </summary>
    ''' <param name="strSupplierPartID">(Optional) Identifier assigned by the supplier for this item. [40]</param>
    ''' <returns>A new SqlParameter instance with the data type, value and parameter name set.</returns>
    ''' <remarks>Equality constrained Parameter.</remarks>
    Friend Shared Function ParamSupplierPartID(ByVal strSupplierPartID As String) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@SupplierPartID", _
                                      .SqlDbType = SqlDbType.NVarChar, _
                                      .Value = strSupplierPartID}

    End Function


    ''' <summary>
    '''     Creates a new instance of SqlParameter and sets the value.
    ''' </summary>
    ''' <param name="strSupplierPartID">(Optional) Identifier assigned by the supplier for this item. [40]</param>
    ''' <returns>A new SqlParameter instance with the data type, value and parameter name set.</returns>
    ''' <remarks>LIKE constrained Parameter.</remarks>
    Friend Shared Function LikeParamSupplierPartID(ByVal strSupplierPartID As String) As SqlParameter

        ' The value is wrapped and escaped the same way as in LikeParamDeliveryDate, and Nothing
        ' throws the same way.
        Return New SqlParameter With {.ParameterName = "@SupplierPartID", _
                                      .SqlDbType = SqlDbType.NVarChar, _
                                      .Value = "%" & EscapeLikeWildcards(strSupplierPartID) & "%"}

    End Function


    ''' <summary>
    '''     Creates a new instance of SqlParameter and sets the value.
    ''' </summary>
    ''' <param name="strQuantity">Quantity ordered. [15]</param>
    ''' <returns>A new SqlParameter instance with the data type, value and parameter name set.</returns>
    ''' <remarks>Equality constrained Parameter.</remarks>
    Friend Shared Function ParamQuantity(ByVal strQuantity As String) As SqlParameter

        ' Quantity is compared as text, so "5" and "5.0" are different values.
        Return New SqlParameter With {.ParameterName = "@Quantity", _
                                      .SqlDbType = SqlDbType.NVarChar, _
                                      .Value = strQuantity}

    End Function


    ''' <summary>
    '''     Creates a new instance of SqlParameter and sets the value.
    ''' </summary>
    ''' <param name="strQuantity">Quantity ordered. [15]</param>
    ''' <returns>A new SqlParameter instance with the data type, value and parameter name set.</returns>
    ''' <remarks>LIKE constrained Parameter.</remarks>
    Friend Shared Function LikeParamQuantity(ByVal strQuantity As String) As SqlParameter

        ' The substring match is textual, so "5" also matches "15" and "50".
        Return New SqlParameter With {.ParameterName = "@Quantity", _
                                      .SqlDbType = SqlDbType.NVarChar, _
                                      .Value = "%" & EscapeLikeWildcards(strQuantity) & "%"}

    End Function


    ''' <summary>
    '''     Creates a new instance of SqlParameter and sets the value.
    ''' </summary>
    ''' <param name="strUnitPrice">Unit price. Negative amounts indicate cash to be given to the parties (such as a restock fee). When multiplied by the negative Quantity value, this will provide a positive total. (Format is ISO 4217, currency code followed by up to 15 digits and up to 4 decimal places Example: USD12345678901234.1234) [Format CCC###############.####] [21]</param>
    ''' <returns>A new SqlParameter instance with the data type, value and parameter name set.</returns>
    ''' <remarks>Equality constrained Parameter.</remarks>
    Friend Shared Function ParamUnitPrice(ByVal strUnitPrice As String) As SqlParameter

        ' Unit price is compared as text including its currency code, so amounts written with
        ' different digits or decimals do not match.
        Return New SqlParameter With {.ParameterName = "@UnitPrice", _
                                      .SqlDbType = SqlDbType.NVarChar, _
                                      .Value = strUnitPrice}

    End Function


    ''' <summary>
    '''     Creates a new instance of SqlParameter and sets the value.
    ''' </summary>
    ''' <param name="strUnitPrice">Unit price. Negative amounts indicate cash to be given to the parties (such as a restock fee). When multiplied by the negative Quantity value, this will provide a positive total. (Format is ISO 4217, currency code followed by up to 15 digits and up to 4 decimal places Example: USD12345678901234.1234) [Format CCC###############.####] [21]</param>
    ''' <returns>A new SqlParameter instance with the data type, value and parameter name set.</returns>
    ''' <remarks>LIKE constrained Parameter.</remarks>
    Friend Shared Function LikeParamUnitPrice(ByVal strUnitPrice As String) As SqlParameter

        ' The substring match runs over the whole text, currency code included.
        Return New SqlParameter With {.ParameterName = "@UnitPrice", _
                                      .SqlDbType = SqlDbType.NVarChar, _
                                      .Value = "%" & EscapeLikeWildcards(strUnitPrice) & "%"}

    End Function


    ''' <summary>
    '''     Creates a new instance of SqlParameter and sets the value.
    ''' </summary>
    ''' <param name="strDescription">(Optional) Description of line item. [4096]</param>
    ''' <returns>A new SqlParameter instance with the data type, value and parameter name set.</returns>
    Friend Shared Function ParamDescription(ByVal strDescription As String) As SqlParameter

        ' No Size is set, so SqlClient derives it from the length of the value.
        Return New SqlParameter With {.ParameterName = "@Description", _
                                      .SqlDbType = SqlDbType.NVarChar, _
                                      .Value = strDescription}

    End Function


#End Region


End Class
