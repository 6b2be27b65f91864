Imports System.Data.SqlClient

#Region "clsDbNLISTesting Class - Data Access Class for Table 'NLISTesting'"

Partial Friend NotInheritable Class clsDbNLISTesting

#Region "Fill	- Retrieves data rows from the database for table 'NLISTesting'"

#Region "FillLike	- Retrieves rows from the database with a paramterized WHERE clause for table 'NLISTesting'"

    ''' <summary>
    ''' Retrieves data rows from the database for table 'NLISTesting' with the given WHERE clause.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet whose DataTable to fill with the results of the query</param>
    ''' <param name="scConnection">The SqlClient.SqlConnection to the database</param>
    ''' <param name="aspParams">Array of SqlClient.SqlParameter containing the WHERE clause</param>
    ''' <exception cref="System.ApplicationException">If any error occurs, 
    ''' such as a database error, an invalid parameter name or attempting to
    ''' pass a non-string to a string (LIKE) parameter. See inner exception for details.</exception>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                              ByVal scConnection As SqlConnection, _
                              ByVal ParamArray aspParams As SqlParameter())
        ' Builds one condition per parameter, using LIKE for string values and = for all others,
        ' joins them with AND and fills the 'NLISTesting' table of the DataSet. The connection may
        ' be closed, because the data adapter opens it for the fill and restores its previous
        ' state afterwards.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)

            ' All Fill variants select the same thirteen columns, so the DataTable schema is the
            ' same whichever overload filled it.
            strSQL = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting]"

            ' An empty ParamArray leaves astrWhere empty, and every row in the table is returned.
            ' Passing Nothing instead of an array fails here and reaches the caller as an
            ' ApplicationException.
            For Each spParam In aspParams
                ' The column name is taken from the parameter name. Each name must therefore be
                ' "@" followed by an exact NLISTesting column name, e.g. "@fldNLISTestingType".
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Any value that is not a String, including Nothing and DBNull, gets an equality
                ' test instead of LIKE.
                If Not TypeOf (spParam.Value) Is String Then
                    ' Trim removes '@' from both ends, so "@fldNLISTestingBasis" gives
                    ' "[fldNLISTestingBasis] = @fldNLISTestingBasis".
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Else
                    ' String values are matched with LIKE, so '%', '_' and '[' in the value act as
                    ' pattern characters. A value without them behaves like an equality test.
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                End If
            Next
            ' Without parameters no WHERE is added, and the query covers the whole table.
            If astrWhere.Count > 0 Then
                ' Conditions appear in the order the parameters were passed, and a row is returned
                ' only if all of them hold.
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                ' The command gets thirty seconds to finish before SqlClient raises a timeout
                ' error, which is wrapped below.
                cmdToExecute.CommandTimeout = 30
                ' The caller's SqlParameter instances themselves are added to this command, so the
                ' values bound are the ones checked above. A parameter can belong to only one
                ' parameter collection at a time, so build new parameters for each call.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Fill the DataSet.
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    ' Fill creates a DataTable named 'NLISTesting' if the DataSet has none.
                    ' Otherwise it adds the rows to the existing table, and without a primary key
                    ' on that table, repeated fills append duplicate rows.
                    daAdapter.Fill(dsDataSet, "NLISTesting")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so it is not wrapped in an ApplicationException
            ' like ordinary errors.
            Throw
        Catch exError As Exception
            ' Some other type of error occurred.
            Throw New ApplicationException( _
                "clsDbNLISTesting.Fill: Error retrieving data from table ""NLISTesting"": " & exError.Message, exError)
        End Try

    End Sub

#End Region

#Region "FillLikeSort	- Retrieves rows from the database with a paramterized WHERE clause and a specified sort order for table 'NLISTesting'"

    ''' <summary>
    ''' Retrieves rows from the database for table 'NLISTesting' with the given WHERE clause and sort order.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet whose DataTable to fill with the results of the query</param>
    ''' <param name="strOrderBy">The sort order to apply, specified as SQL column name to sort on,
    ''' followed by "ASC" for ascending (or omitted - ascending is the default), or "DESC" for descending.</param>     
    ''' <param name="scConnection">The SqlClient.SqlConnection to the database</param>
    ''' <param name="aspParams">Array of SqlClient.SqlParameter containing the WHERE clause</param>
    ''' <exception cref="System.ApplicationException">If any error occurs, 
    ''' such as a database error, an invalid parameter name or attempting to
    ''' pass a non-string to a string (LIKE) parameter. See inner exception for details.</exception>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                  ByVal strOrderBy As String, _
                                  ByVal scConnection As SqlConnection, _
                                  ByVal ParamArray aspParams As SqlParameter())
        ' Same filter rules as FillLike, with an ORDER BY added. The ORDER BY must follow the
        ' WHERE, which is why it is appended after the conditions are built.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If Not TypeOf (spParam.Value) Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                End If
            Next
            ' No parameters means no WHERE, so every row is returned in the requested order.
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            ' strOrderBy goes into the SQL text exactly as given, so it must be valid ORDER BY
            ' text such as "[fldNLISTestingType] DESC".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' Each SqlParameter may belong to only one collection, so the same instances
                ' cannot be passed to a second call.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Fill the DataSet.
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    ' Rows are added to any existing 'NLISTesting' table, sorted as the server
                    ' returned them.
                    daAdapter.Fill(dsDataSet, "NLISTesting")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Some other type of error occurred.
            Throw New ApplicationException( _
                "clsDbNLISTesting.Fill: Error retrieving data from table ""NLISTesting"": " & exError.Message, exError)
        End Try

    End Sub

#End Region

#Region "Fill			- Retrieves row from the database into a DataSet table for table 'NLISTesting'"

    ''' <summary>
    ''' Retrieves selected row from database for table 'NLISTesting' into a DataSet instance.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet where the data from the query is to be stored</param>
    ''' <param name="scConnection">The SqlClient.SqlConnection to the database</param>
    ''' <param name="lngfldNLISTestingID">:  A System.Int64 value</param>
    ''' <exception cref="System.ApplicationException">If any error occurs, 
    ''' such as a record with the specified primary key values does not exist.
    ''' See inner exception for details.</exception>
    ''' <remarks>An appropriate SqlException is thrown if 
    ''' If the query (or the underlying stored procedure) has been set up to return
    ''' the new row from the table after the INSERT or UPDATE, then the row gets
    ''' updated with any values changed by the database, such as ID columns which are autoincrement,
    ''' timestamps or values changed by database triggers. The DataSet gets a new DataTable 
    ''' called 'NLISTesting'.</remarks>
    Friend Shared Overloads Sub Fill( _
            ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal lngfldNLISTestingID As Long)

        ' Selects the rows whose fldNLISTestingID equals the given value. An ID with no matching
        ' row adds nothing to the table and raises no error.
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting] WHERE [fldNLISTestingID] = @fldNLISTestingID"

            ' Setup the command object.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' The Long is sent as a bigint parameter, so the ID never becomes part of the SQL
                ' text.
                cmdToExecute.Parameters.AddWithValue("@fldNLISTestingID", lngfldNLISTestingID)

                ' Fill the DataSet.
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    ' The connection may be closed, because the adapter opens it for the fill and
                    ' restores its state afterwards.
                    daAdapter.Fill(dsDataSet, "NLISTesting")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Some other type of error occurred.
            Throw New ApplicationException( _
                "clsDbNLISTesting.Fill: Error retrieving data from table ""NLISTesting"": " & exError.Message, exError)
        End Try

    End Sub

#End Region

#Region "FillSort		- Retrieves row from the database into a DataSet table for table 'NLISTesting' with specified sort order"

    ''' <summary>
    ''' Retrieves selected row from database for table 'NLISTesting' into a DataSet instance,
    ''' using the specified sort order.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet where the data from the query is to be stored</param>
    ''' <param name="strOrderBy">The sort order to apply, specified as SQL column name to sort on,
    ''' followed by "ASC" for ascending (or omitted - ascending is the default), or "DESC" for descending.</param>     
    ''' <param name="scConnection">The SqlClient.SqlConnection to the database</param>
    ''' <param name="lngfldNLISTestingID">:  A System.Int64 value</param>
    ''' <exception cref="System.ApplicationException">If any error occurs, 
    ''' such as a record with the specified primary key values does not exist.
    ''' See inner exception for details.</exception>
    ''' <remarks>An appropriate SqlException is thrown if 
    ''' If the query (or the underlying stored procedure) has been set up to return
    ''' the new row from the table after the INSERT or UPDATE, then the row gets
    ''' updated with any values changed by the database, such as ID columns which are autoincrement,
    ''' timestamps or values changed by database triggers. The DataSet gets a new DataTable 
    ''' called 'NLISTesting'.</remarks>
    Friend Shared Overloads Sub FillSort( _
            ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal lngfldNLISTestingID As Long)

        ' Same as the Fill by ID, with strOrderBy appended after the WHERE clause.
        Try
            Dim strSQL As String

            ' strOrderBy is appended as given and must be valid ORDER BY text. An empty value
            ' leaves the rows unsorted.
            strSQL = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting] WHERE [fldNLISTestingID] = @fldNLISTestingID ORDER BY " & OrderByTerm(strOrderBy)

            ' Setup the command object.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' The ID is bound as a bigint parameter, so only strOrderBy is taken into the SQL
                ' text.
                cmdToExecute.Parameters.AddWithValue("@fldNLISTestingID", lngfldNLISTestingID)

                ' Fill the DataSet.
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "NLISTesting")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Some other type of error occurred.
            Throw New ApplicationException( _
                "clsDbNLISTesting.Fill: Error retrieving data from table ""NLISTesting"": " & exError.Message, exError)
        End Try

    End Sub

#End Region

#Region "Fill			- Retrieves all rows from the database into a DataSet table for table 'NLISTesting'"

    ''' <summary>
    ''' Retrieves all rows from database for table 'NLISTesting' into a DataSet instance.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet where the data from the query is to be stored</param>
    ''' <param name="scConnection">The SqlClient.SqlConnection to the database</param>
    ''' <param name="stTransaction">The SqlClient.SqlTransaction to use for this Fill</param>
    ''' <exception cref="System.ApplicationException">If any error occurs, 
    ''' such as a record with the specified primary key values does not exist.
    ''' See inner exception for details.</exception>
    ''' <remarks>An appropriate SqlException is thrown if 
    ''' If the query (or the underlying stored procedure) has been set up to return
    ''' the new row from the table after the INSERT or UPDATE, then the row gets
    ''' updated with any values changed by the database, such as ID columns which are autoincrement,
    ''' timestamps or values changed by database triggers. The DataSet gets a new DataTable 
    ''' called 'NLISTesting'.</remarks>
    Friend Shared Overloads Sub Fill( _
                           ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction)

        ' Returns every row of NLISTesting. The command carries stTransaction because SqlClient
        ' refuses to run a command on a connection with a pending local transaction unless the
        ' command is given that transaction. stTransaction must belong to scConnection. Nothing is
        ' accepted when the connection has no pending transaction.
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting]"

            ' Setup the command object.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30

                ' Fill the DataSet.
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    ' Every call adds all rows again to any existing 'NLISTesting' table, unless
                    ' that table has a primary key that merges them.
                    daAdapter.Fill(dsDataSet, "NLISTesting")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Some other type of error occurred.
            Throw New ApplicationException( _
                "clsDbNLISTesting.Fill: Error retrieving data from table ""NLISTesting"": " & exError.Message, exError)
        End Try

    End Sub

#End Region

#Region "FillSort		- Retrieves all rows from the database into a DataSet table for table 'NLISTesting' with specified sort order"

    ''' <summary>
    ''' Retrieves all rows from database for table 'NLISTesting' into a DataSet instance,
    ''' using the specified sort order.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet where the data from the query is to be stored</param>
    ''' <param name="strOrderBy">The sort order to apply, specified as SQL column name to sort on,
    ''' followed by "ASC" for ascending (or omitted - ascending is the default), or "DESC" for descending.</param>     
    ''' <param name="scConnection">The SqlClient.SqlConnection to the database</param>
    ''' <param name="stTransaction">The SqlClient.SqlTransaction to use for this Fill</param>
    ''' <exception cref="System.ApplicationException">If any error occurs, 
    ''' such as a record with the specified primary key values does not exist.
    ''' See inner exception for details.</exception>
    ''' <remarks>An appropriate SqlException is thrown if 
    ''' If the query (or the underlying stored procedure) has been set up to return
    ''' the new row from the table after the INSERT or UPDATE, then the row gets
    ''' updated with any values changed by the database, such as ID columns which are autoincrement,
    ''' timestamps or values changed by database triggers. The DataSet gets a new DataTable 
    ''' called 'NLISTesting'.</remarks>
    Friend Shared Overloads Sub FillSort( _
                           ByVal dsDataSet As DataSet, _
                           ByVal strOrderBy As String, _
                           ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction)

        ' Same as the Fill of all rows, with strOrderBy appended. The transaction rules are the
        ' same.
        Try
            Dim strSQL As String

            ' strOrderBy is appended as given. It must be valid ORDER BY text, and an empty value
            ' leaves the rows unsorted.
            strSQL = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting] ORDER BY " & OrderByTerm(strOrderBy)

            ' Setup the command object.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30

                ' Fill the DataSet.
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "NLISTesting")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Some other type of error occurred.
            Throw New ApplicationException( _
                "clsDbNLISTesting.Fill: Error retrieving data from table ""NLISTesting"": " & exError.Message, exError)
        End Try

    End Sub

#End Region

#Region "Fill        - Retrieves rows from the database using a WHERE clause for table 'NLISTesting'"

    ''' <summary>
    ''' Retrieves data rows from the database for table 'NLISTesting' with the given WHERE clause.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet instance where data will be stored</param>
    ''' <param name="scConnection">The SqlClient.SqlConnection to the database</param>
    ''' <param name="stTransaction">The SqlClient.SqlTransaction to use for this Fill</param>
    ''' <param name="aspParams">Array of SqlClient.SqlParameter containing the WHERE clause</param>
    ''' <exception cref="System.ApplicationException">If any error occurs, 
    ''' such as a database error or an invalid parameter name.
    ''' See inner exception for details.</exception>
    Friend Shared Overloads Sub Fill( _
                           ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction, _
                           ByVal ParamArray aspParams As SqlParameter())
        ' This filter uses equality only. Every parameter, string or not, is compared with =, so
        ' '%' and '_' in string values match literally. Use FillLike for pattern matching.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting]"

            ' An empty ParamArray gives no WHERE, and every row is returned. Nothing instead of an
            ' array fails here and is wrapped.
            For Each spParam In aspParams
                ' The name must be "@" plus an exact NLISTesting column name, because the column
                ' is derived from it.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' "@fldNLISTestingStateCode" becomes "[fldNLISTestingStateCode] =
                ' @fldNLISTestingStateCode". Conditions keep the order in which the parameters
                ' were passed.
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' stTransaction must belong to scConnection. It is needed whenever the connection has
            ' a pending local transaction.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The parameter objects are attached, not copied, and may belong to only one
                ' collection at a time.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Fill the DataSet.
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "NLISTesting")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Some other type of error occurred.
            Throw New ApplicationException( _
                "clsDbNLISTesting.Fill: Error retrieving data from table ""NLISTesting"": " & exError.Message, exError)
        End Try

    End Sub

#End Region

#Region "FillSort	- Retrieves rows from the database using a WHERE clause with a specified sort order for table 'NLISTesting'"

    ''' <summary>
    ''' Retrieves data rows from the database for table 'NLISTesting' with the given WHERE clause and sorted 
    ''' by the given column name.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet instance where data will be stored</param>
    ''' <param name="strOrderBy">The column name to sort on, followed by "ASC" or "DESC".</param>
    ''' <param name="scConnection">The SqlClient.SqlConnection to the database</param>
    ''' <param name="stTransaction">The SqlClient.SqlTransaction to use for this Fill</param>
    ''' <param name="aspParams">Array of SqlClient.SqlParameter containing the WHERE clause</param>
    ''' <exception cref="System.ApplicationException">If any error occurs, 
    ''' such as a database error or an invalid parameter name.
    ''' See inner exception for details.</exception>
    Friend Shared Overloads Sub FillSort( _
                           ByVal dsDataSet As DataSet, _
                           ByVal strOrderBy As String, _
                           ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction, _
                           ByVal ParamArray aspParams As SqlParameter())
        ' Equality filter as in Fill, with strOrderBy appended after the WHERE clause.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Always =, never LIKE, whatever the value type.
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            ' strOrderBy is appended as given and must be valid ORDER BY text. An empty value
            ' leaves the rows unsorted.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Fill the DataSet.
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "NLISTesting")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Some other type of error occurred.
            Throw New ApplicationException( _
                "clsDbNLISTesting.Fill: Error retrieving data from table ""NLISTesting"": " & exError.Message, exError)
        End Try

    End Sub

#End Region

#Region "FillLike	- Retrieves rows from the database using a WHERE clause for table 'NLISTesting'"

    ''' <summary>
    ''' Retrieves data rows from the database for table 'NLISTesting' with the given WHERE clause.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet instance where data will be stored</param>
    ''' <param name="scConnection">The SqlClient.SqlConnection to the database</param>
    ''' <param name="stTransaction">The SqlClient.SqlTransaction to use for this Fill</param>
    ''' <param name="aspParams">Array of SqlClient.SqlParameter containing the WHERE clause</param>
    ''' <exception cref="System.ApplicationException">If any error occurs, 
    ''' such as a database error, an invalid parameter name or attempting to
    ''' pass a non-string to a string (LIKE) parameter. See inner exception for details.</exception>
    Friend Shared Sub FillLike( _
                               ByVal dsDataSet As DataSet, _
                               ByVal scConnection As SqlConnection, _
                               ByVal stTransaction As SqlTransaction, _
                               ByVal ParamArray aspParams As SqlParameter())
        ' Same rules as the FillLike without a transaction: LIKE for string values, = for all
        ' others. Here the command runs inside stTransaction.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Nothing and DBNull values are not Strings, so they take the = branch.
                If Not TypeOf (spParam.Value) Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Else
                    ' String values act as LIKE patterns, so '%', '_' and '[' are pattern
                    ' characters.
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                End If
            Next
            ' No parameters means no WHERE, and every row is returned.
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Fill the DataSet.
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "NLISTesting")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Some other type of error occurred.
            Throw New ApplicationException( _
                "clsDbNLISTesting.Fill: Error retrieving data from table ""NLISTesting"": " & exError.Message, exError)
        End Try

    End Sub

#End Region

#Region "FillLikeSort	- Retrieves rows from the database using a WHERE clause for table 'NLISTesting'"

    ''' <summary>
    ''' Retrieves data rows from the database for table 'NLISTesting' with the given WHERE clause and
    ''' sorted.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet instance where data will be stored</param>
    ''' <param name="strOrderBy">The column name to sort on, followed by "ASC" or "DESC".</param>
    ''' <param name="scConnection">The SqlClient.SqlConnection to the database</param>
    ''' <param name="stTransaction">The SqlClient.SqlTransaction to use for this Fill</param>
    ''' <param name="aspParams">Array of SqlClient.SqlParameter containing the WHERE clause</param>
    ''' <exception cref="System.ApplicationException">If any error occurs, 
    ''' such as a database error, an invalid parameter name or attempting to
    ''' pass a non-string to a string (LIKE) parameter. See inner exception for details.</exception>
    Friend Shared Sub FillLikeSort( _
                               ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection, _
                               ByVal stTransaction As SqlTransaction, _
                               ByVal ParamArray aspParams As SqlParameter())
        ' Same rules as FillLike, inside stTransaction, with strOrderBy appended after the WHERE
        ' clause.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Values that are not Strings, including Nothing and DBNull, are compared with =.
                If Not TypeOf (spParam.Value) Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            ' strOrderBy is appended as given and must be valid ORDER BY text. An empty value
            ' leaves the rows unsorted.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Fill the DataSet.
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "NLISTesting")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Some other type of error occurred.
            Throw New ApplicationException( _
                "clsDbNLISTesting.Fill: Error retrieving data from table ""NLISTesting"": " & exError.Message, exError)
        End Try

    End Sub

#End Region

#Region "Fill			- Retrieves row from the database into a DataSet table for table 'NLISTesting'"

    ''' <summary>
    ''' Retrieves selected row from database for table 'NLISTesting' into a DataSet instance.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet where the data from the query is to be stored</param>
    ''' <param name="scConnection">The SqlClient.SqlConnection to the database</param>
    ''' <param name="stTransaction">The SqlClient.SqlTransaction to use for this Fill</param>
    ''' <param name="lngfldNLISTestingID">:  A System.Int64 value</param>
    ''' <exception cref="System.ApplicationException">If any error occurs, 
    ''' such as a record with the specified primary key values does not exist.
    ''' See inner exception for details.</exception>
    ''' <remarks>An appropriate SqlException is thrown if 
    ''' If the query (or the underlying stored procedure) has been set up to return
    ''' the new row from the table after the INSERT or UPDATE, then the row gets
    ''' updated with any values changed by the database, such as ID columns which are autoincrement,
    ''' timestamps or values changed by database triggers. The DataSet gets a new DataTable 
    ''' called 'NLISTesting'.</remarks>
    Friend Shared Overloads Sub Fill( _
                ByVal dsDataSet As DataSet, _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal lngfldNLISTestingID As Long)

        ' Selects the rows with the given fldNLISTestingID inside stTransaction. An ID with no
        ' matching row adds nothing and raises no error.
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting] WHERE [fldNLISTestingID] = @fldNLISTestingID"

            ' Setup the command object.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' Bound as bigint, so the ID never becomes part of the SQL text.
                cmdToExecute.Parameters.AddWithValue("@fldNLISTestingID", lngfldNLISTestingID)

                ' Fill the DataSet.
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "NLISTesting")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Some other type of error occurred.
            Throw New ApplicationException( _
                "clsDbNLISTesting.Fill: Error retrieving data from table ""NLISTesting"": " & exError.Message, exError)
        End Try

    End Sub

#End Region

#End Region

#Region "Delete		- Deletes row from the database for table 'NLISTesting'"

    ''' <summary>
    ''' Deletes a row from the database table 'NLISTesting'.
    ''' </summary>
    ''' <param name="lngfldNLISTestingID">:  A System.Int64 value</param>
    ''' <exception cref="System.ApplicationException">If any error occurs, 
    ''' such as attempting to retrieve from a column with NULL for its value (use
    ''' IsNull to check first) or a database error occurs.
    ''' See inner exception for details.</exception>
    Friend Shared Sub Delete(ByVal lngfldNLISTestingID As Long)

        ' Opens and owns its own connection from Connection.PcsConnectionString, so this delete is
        ' not tied to any SqlTransaction held by the caller. Use the overloads taking scConnection
        ' and stTransaction for that. An ID with no matching row deletes nothing and raises no
        ' error.
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [NLISTesting] WHERE [fldNLISTestingID] = @fldNLISTestingID"

            ' Create data connection and command objects.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' ExecuteNonQuery needs an open connection, unlike the adapter fills, which open
                ' it themselves.
                scConnection.Open()
                ' Setup the command object.
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' Add parameters.
                    cmdToExecute.Parameters.AddWithValue("@fldNLISTestingID", lngfldNLISTestingID)
                    ' Execute the query.
                    cmdToExecute.ExecuteNonQuery()
                End Using
                ' This Close runs only on success. The Using block also closes the connection when
                ' an error occurs.
                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Some other type of error occurred.
            Throw New ApplicationException( _
                "clsDbNLISTesting.Delete: Error deleting data from table ""NLISTesting"": " & exError.Message, exError)
        End Try

    End Sub

#End Region

#Region "Delete        - Deletes row from the database for table 'NLISTesting'"

    ''' <summary>
    ''' Deletes row(s) from the database table 'NLISTesting' using a WHERE clause.
    ''' </summary>
    ''' <param name="aspParams">Array of SqlClient.SqlParameter containing the WHERE clause</param>
    ''' <exception cref="System.ApplicationException">If any error occurs, 
    ''' such as an error in the WHERE clause or a database error occurs.
    ''' See inner exception for details.</exception>
    Friend Shared Sub Delete(ByVal ParamArray aspParams As SqlParameter())

        ' Deletes the rows matching all parameters, each compared with =. With no parameters no
        ' WHERE is added, and every row in NLISTesting is deleted.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "DELETE FROM [NLISTesting]"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' The connection is opened before the names are checked. A bad name therefore
                ' throws with the connection open, and the Using block still closes it.
                scConnection.Open()

                For Each spParam In aspParams
                    ' The column comes from the parameter name, so each name must be "@" plus an
                    ' exact NLISTesting column name.
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    ' Deletes always compare with =, never LIKE, so string values match literally.
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Next
                ' An empty ParamArray skips this and leaves a DELETE with no WHERE.
                If astrWhere.Count > 0 Then
                    strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
                End If

                ' Setup the command object.
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' Add parameters.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    ' Execute the query.
                    cmdToExecute.ExecuteNonQuery()
                End Using

                ' Runs only on success. Disposal closes the connection on the error path.
                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Some other type of error occurred.
            Throw New ApplicationException( _
                "clsDbNLISTesting.Delete: Error deleting data from table ""NLISTesting"": " & exError.Message, exError)
        End Try

    End Sub

#End Region

#Region "Delete		- Deletes row from the database for table 'NLISTesting'"

    ''' <summary>
    ''' Deletes a row from the database table 'NLISTesting'.
    ''' </summary>
    ''' <param name="scConnection">The SqlClient.SqlConnection to the database</param>
    ''' <param name="lngfldNLISTestingID">:  A System.Int64 value</param>
    ''' <exception cref="System.ApplicationException">If any error occurs, 
    ''' such as attempting to retrieve from a column with NULL for its value (use
    ''' IsNull to check first) or a database error occurs.
    ''' See inner exception for details.</exception>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldNLISTestingID As Long)

        ' scConnection must already be open and is left open, because the caller owns it. If the
        ' connection has a pending transaction, use the overload taking stTransaction, since this
        ' command is not enlisted in one.
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [NLISTesting] WHERE [fldNLISTestingID] = @fldNLISTestingID"

            ' Setup the command object.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' Add parameters.
                cmdToExecute.Parameters.AddWithValue("@fldNLISTestingID", lngfldNLISTestingID)
                ' Execute the query.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Some other type of error occurred.
            Throw New ApplicationException( _
                "clsDbNLISTesting.Delete: Error deleting data from table ""NLISTesting"": " & exError.Message, exError)
        End Try

    End Sub

#End Region

#Region "Delete        - Deletes row from the database for table 'NLISTesting'"

    ''' <summary>
    ''' Deletes row(s) from the database table 'NLISTesting' using a WHERE clause.
    ''' </summary>
    ''' <param name="scConnection">The SqlClient.SqlConnection to the database</param>
    ''' <param name="aspParams">Array of SqlClient.SqlParameter containing the WHERE clause</param>
    ''' <exception cref="System.ApplicationException">If any error occurs, 
    ''' such as an error in the WHERE clause or a database error occurs.
    ''' See inner exception for details.</exception>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())

        ' Filter delete on a caller-owned connection, which must already be open and is left open.
        ' With no parameters every row in NLISTesting is deleted.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "DELETE FROM [NLISTesting]"

            For Each spParam In aspParams
                ' A bad name throws before any SQL runs, so nothing is deleted.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Always =, never LIKE. "@fldNLISTestingProgram" becomes "[fldNLISTestingProgram]
                ' = @fldNLISTestingProgram".
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' An empty ParamArray leaves the DELETE without a WHERE clause.
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' Setup the command object.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)
                ' Execute the query.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Some other type of error occurred.
            Throw New ApplicationException( _
                "clsDbNLISTesting.Delete: Error deleting data from table ""NLISTesting"": " & exError.Message, exError)
        End Try

    End Sub

#End Region

#Region "Delete		- Deletes row from the database for table 'NLISTesting'"

    ''' <summary>
    ''' Deletes a row from the database table 'NLISTesting'.
    ''' </summary>
    ''' <param name="scConnection">The SqlClient.SqlConnection to the database</param>
    ''' <param name="stTransaction">The SqlClient.SqlTransaction to use for this Delete</param>
    ''' <param name="lngfldNLISTestingID">:  A System.Int64 value</param>
    ''' <exception cref="System.ApplicationException">If any error occurs, 
    ''' such as attempting to retrieve from a column with NULL for its value (use
    ''' IsNull to check first) or a database error occurs.
    ''' See inner exception for details.</exception>
    Friend Shared Sub Delete( _
                        ByVal scConnection As SqlConnection, _
                        ByVal stTransaction As SqlTransaction, _
                        ByVal lngfldNLISTestingID As Long)

        ' Deletes by ID inside stTransaction. The delete takes effect only when the caller commits
        ' and is undone on rollback. scConnection must be open and must be the connection
        ' stTransaction was started on.
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [NLISTesting] WHERE [fldNLISTestingID] = @fldNLISTestingID"

            ' Setup the command object.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' Add parameters.
                cmdToExecute.Parameters.AddWithValue("@fldNLISTestingID", lngfldNLISTestingID)
                ' Execute the query.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Some other type of error occurred.
            Throw New ApplicationException( _
                "clsDbNLISTesting.Delete: Error deleting data from table ""NLISTesting"": " & exError.Message, exError)
        End Try

    End Sub

#End Region

End Class
#End Region
