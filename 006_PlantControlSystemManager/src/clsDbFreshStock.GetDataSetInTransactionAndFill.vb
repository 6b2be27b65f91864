Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbFreshStock

#Region "GetDataSet Functions"
    '''****************************************************************
    ''' <summary>
    ''' Get all FreshStock records as a DataSet
    ''' </summary>
    ''' <returns>
    ''' Returns a DataSet containing all FreshStock records
    ''' </returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                  ByVal stTransaction As SqlTransaction) As clsDsFreshStock
        ' Returns every row sorted by strOrderBy, using the caller's connection and transaction.
        ' The connection is neither opened nor closed here. SqlDataAdapter.Fill opens a closed
        ' connection for the fill and closes it again, and leaves an open one open. A transaction
        ' can only be used with the open connection it was started on. ThreadAbortException is
        ' caught first so it is rethrown unwrapped. It derives from Exception, so moving its
        ' handler below the general one would wrap it.
        Try
            ' strOrderBy is placed after ORDER BY as written.
            Dim strSQL As String = "SELECT [fldFreshStockID], " & _
                                          "[fldFreshStockQuantity], " & _
                                          "[fldFreshStockDateTime], " & _
                                          "[fldOperatorCode], " & _
                                          "[fldFreshStockState], " & _
                                          "[fldFreshStockBarcode], " & _
                                          "[fldFreshStockTypeID], " & _
                                          "[fldProductCode] " & _
                                  "FROM [FreshStock] " & _
                                  "ORDER BY " & OrderByTerm(strOrderBy)

            'Create a command object and set the command timeout
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Thirty seconds is also the SqlCommand default. A query that runs longer raises a
                ' SqlException, which is wrapped below.
                cmdSelect.CommandTimeout = 30 'seconds

                'Create a data adapter to run the command
                Using daData As New SqlDataAdapter(cmdSelect)
                    'Create an instance of a DataSet
                    GetDataSetSort = New clsDsFreshStock

                    'Fill the DataSet using the data adapter
                    daData.Fill(GetDataSetSort, "FreshStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            'don't treat this as an error
            Throw
        Catch ex As Exception
            'Wrap the exception in another exception so the calling
            'function can handle it and rethrow it, indicating that
            'there was an error but leaving the connection open so it
            'can be rolled back
            Throw New System.ApplicationException("clsDbFreshStock.GetDataSet: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try
    End Function

    '''****************************************************************
    ''' <summary>
    ''' Get a filtered FreshStock DataSet
    ''' </summary>
    ''' <param name="scConnection">
    ''' SqlConnection providing the connection to the SQL Server
    ''' </param>
    ''' <param name="stTransaction">
    ''' SqlTransaction providing the transaction in the scope of which
    ''' the database updates will be processed
    ''' </param>
    ''' <param name="aspParams">
    ''' SqlParameters containing the parameters to be used for the SQL statement
    ''' </param>
    ''' <returns>
    ''' Returns a filtered DataSet containing all specified FreshStock records
    ''' </returns>
    ''' <remarks>
    ''' <para>
    ''' If connection parameter is not nothing then the DataAdpater will use
    ''' the connection passed and will enroll in the transaction (if not nothing).
    ''' </para>
    ''' <para>
    ''' If transaction parameter is not nothing then the connection parameter
    ''' must also contain a connection.  In this case the DataAdapter will use
    ''' the connection passed and will enroll in the transaction.
    ''' </para>
    ''' </remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                  ByVal stTransaction As SqlTransaction, _
                                  ByVal ParamArray aspParams() As SqlParameter) As clsDsFreshStock
        ' Returns the rows whose columns equal every given parameter, on the caller's connection
        ' and transaction. Fill opens a closed connection and closes it again, but leaves an open
        ' one, and any transaction, untouched. A connection of Nothing makes Fill fail, and that
        ' error is wrapped below. ThreadAbortException is handled first so it passes through
        ' unwrapped.
        Try
            ' Conditions are collected first and joined once, so the WHERE keyword is only written
            ' when at least one parameter is given.
            Dim astrConditions As New List(Of String)
            'This function generates a SQL statement using the specified parameters.
            Dim strSQL As String = "SELECT [fldFreshStockID], " & _
                                          "[fldFreshStockQuantity], " & _
                                          "[fldFreshStockDateTime], " & _
                                          "[fldOperatorCode], " & _
                                          "[fldFreshStockState], " & _
                                          "[fldFreshStockBarcode], " & _
                                          "[fldFreshStockTypeID], " & _
                                          "[fldProductCode] " & _
                                  "FROM [FreshStock]"

            'Loop through each parameter to create the select statement
            For Each spCurrent As SqlParameter In aspParams
                ' The check runs before any SQL is built, so one bad name fails the whole call and
                ' no query is sent. The ApplicationException thrown here is caught by the general
                ' handler below and wrapped again.
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' Each parameter name, minus its leading "@", is used as a column name, so it must
                ' match a FreshStock column. For example "@fldProductCode" builds
                ' "[fldProductCode] = @fldProductCode". Trim strips "@" from both ends of the
                ' name, not only the front.
                astrConditions.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
            Next
            'Add the where statement if needed
            If astrConditions.Count > 0 Then
                ' Conditions are joined with AND, so a row must match every parameter. Two
                ' parameters give "WHERE [fldProductCode] = @fldProductCode AND
                ' [fldFreshStockState] = @fldFreshStockState". With no parameters there is no
                ' WHERE and every row is returned.
                strSQL &= " WHERE " & Join(astrConditions.ToArray, " AND ")
            End If

            'Create a command object and set the command timeout
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30 'seconds
                ' A SqlParameter belongs to one SqlParameterCollection at a time and stays
                ' attached after this command is disposed. Passing the same parameter objects to a
                ' second call raises an ArgumentException, which is wrapped below.
                cmdSelect.Parameters.AddRange(aspParams)

                'Create a data adapter to run the command
                Using daData As New SqlDataAdapter(cmdSelect)
                    'Create an instance of a DataSet
                    GetDataSet = New clsDsFreshStock

                    'Fill the DataSet using the data adapter
                    daData.Fill(GetDataSet, "FreshStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            'don't treat this as an error
            Throw
        Catch ex As Exception
            'Wrap the exception in another exception so the calling
            'function can handle it and rethrow it, indicating that
            'there was an error but leaving the connection open so it
            'can be rolled back
            Throw New System.ApplicationException("clsDbFreshStock.GetDataSet: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try
    End Function

    '''****************************************************************
    ''' <summary>
    ''' Get a filtered FreshStock DataSet
    ''' </summary>
    ''' <param name="scConnection">
    ''' SqlConnection providing the connection to the SQL Server
    ''' </param>
    ''' <param name="stTransaction">
    ''' SqlTransaction providing the transaction in the scope of which
    ''' the database updates will be processed
    ''' </param>
    ''' <param name="aspParams">
    ''' SqlParameters containing the parameters to be used for the SQL statement
    ''' </param>
    ''' <returns>
    ''' Returns a filtered DataSet containing all specified FreshStock records
    ''' </returns>
    ''' <remarks>
    ''' <para>
    ''' If connection parameter is not nothing then the DataAdpater will use
    ''' the connection passed and will enroll in the transaction (if not nothing).
    ''' </para>
    ''' <para>
    ''' If transaction parameter is not nothing then the connection parameter
    ''' must also contain a connection.  In this case the DataAdapter will use
    ''' the connection passed and will enroll in the transaction.
    ''' </para>
    ''' </remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                  ByVal stTransaction As SqlTransaction, _
                                  ByVal ParamArray aspParams() As SqlParameter) As clsDsFreshStock
        ' Same exact-match filter as GetDataSet with parameters, with rows sorted by strOrderBy.
        ' With no parameters it returns every row in that order.
        Try
            Dim astrConditions As New List(Of String)
            'This function generates a SQL statement using the specified parameters.
            Dim strSQL As String = "SELECT [fldFreshStockID], " & _
                                          "[fldFreshStockQuantity], " & _
                                          "[fldFreshStockDateTime], " & _
                                          "[fldOperatorCode], " & _
                                          "[fldFreshStockState], " & _
                                          "[fldFreshStockBarcode], " & _
                                          "[fldFreshStockTypeID], " & _
                                          "[fldProductCode] " & _
                                  "FROM [FreshStock]"

            'Loop through each parameter to create the select statement
            For Each spCurrent As SqlParameter In aspParams
                ' A bad name fails the call before any SQL is sent.
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' The name without "@" must be a FreshStock column, e.g. "@fldOperatorCode" builds
                ' "[fldOperatorCode] = @fldOperatorCode".
                astrConditions.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
            Next
            'Add the where statement if needed
            If astrConditions.Count > 0 Then
                ' Every condition must hold, and no parameters means no WHERE clause.
                strSQL &= " WHERE " & Join(astrConditions.ToArray, " AND ")
            End If
            ' ORDER BY must follow the WHERE clause, so the sort text is added last. strOrderBy is
            ' a column list without the words ORDER BY, such as "fldProductCode,
            ' fldFreshStockDateTime" or "fldFreshStockID desc".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create a command object and set the command timeout
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30 'seconds
                ' Each SqlParameter can sit in only one command's collection, so these objects
                ' cannot be reused in a later call.
                cmdSelect.Parameters.AddRange(aspParams)

                'Create a data adapter to run the command
                Using daData As New SqlDataAdapter(cmdSelect)
                    'Create an instance of a DataSet
                    GetDataSetSort = New clsDsFreshStock

                    'Fill the DataSet using the data adapter
                    daData.Fill(GetDataSetSort, "FreshStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            'don't treat this as an error
            Throw
        Catch ex As Exception
            'Wrap the exception in another exception so the calling
            'function can handle it and rethrow it, indicating that
            'there was an error but leaving the connection open so it
            'can be rolled back
            Throw New System.ApplicationException("clsDbFreshStock.GetDataSet: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try
    End Function

    '''****************************************************************
    ''' <summary>
    ''' Get a filtered FreshStock DataSet performing a LIKE on string parameters
    ''' </summary>
    ''' <param name="scConnection">
    ''' SqlConnection providing the connection to the SQL Server
    ''' </param>
    ''' <param name="stTransaction">
    ''' SqlTransaction providing the transaction in the scope of which
    ''' the database updates will be processed
    ''' </param>
    ''' <param name="aspParams">
    ''' SqlParameters containing the parameters to be used for the SQL statement
    ''' </param>
    ''' <returns>
    ''' Returns a filtered DataSet containing all specified FreshStock records
    ''' </returns>
    ''' <remarks>
    ''' <para>
    ''' If connection parameter is not nothing then the DataAdpater will use
    ''' the connection passed and will enroll in the transaction (if not nothing).
    ''' </para>
    ''' <para>
    ''' If transaction parameter is not nothing then the connection parameter
    ''' must also contain a connection.  In this case the DataAdapter will use
    ''' the connection passed and will enroll in the transaction.
    ''' </para>
    ''' </remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                  ByVal stTransaction As SqlTransaction, _
                                  ByVal ParamArray aspParams() As SqlParameter) As clsDsFreshStock
        ' Like GetDataSet with parameters, except String values are matched with LIKE, so the
        ' caller controls wildcards. Non-string values still need an exact match.
        Try
            Dim astrConditions As New List(Of String)
            'This function generates a SQL statement using the specified parameters.
            Dim strSQL As String = "SELECT [fldFreshStockID], " & _
                                          "[fldFreshStockQuantity], " & _
                                          "[fldFreshStockDateTime], " & _
                                          "[fldOperatorCode], " & _
                                          "[fldFreshStockState], " & _
                                          "[fldFreshStockBarcode], " & _
                                          "[fldFreshStockTypeID], " & _
                                          "[fldProductCode] " & _
                                  "FROM [FreshStock]"

            'Loop through each parameter to create the select statement
            For Each spCurrent As SqlParameter In aspParams
                ' A bad name fails the call before any SQL is sent.
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' Only a value that is a String gets LIKE. Numbers, dates, and a Nothing or DBNull
                ' value get "=". The caller supplies any wildcards, so "AB%" for
                ' @fldFreshStockBarcode matches barcodes starting with AB, while "AB" with no
                ' wildcard behaves as an exact match.
                If TypeOf spCurrent.Value Is String Then
                    ' The caller's pattern is sent as a parameter value, so "%" and "_" in it act
                    ' as LIKE wildcards. A literal "%" must be escaped by the caller, e.g. as
                    ' "[%]".
                    astrConditions.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
                Else
                    ' Values that are not String, including Nothing and DBNull, are compared with
                    ' "=".
                    astrConditions.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
                End If
            Next
            'Add the where statement if needed
            If astrConditions.Count > 0 Then
                ' Every condition must hold, and no parameters means no WHERE clause.
                strSQL &= " WHERE " & Join(astrConditions.ToArray, " AND ")
            End If

            'Create a command object and set the command timeout
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30 'seconds
                ' Each SqlParameter can sit in only one command's collection, so these objects
                ' cannot be reused in a later call.
                cmdSelect.Parameters.AddRange(aspParams)

                'Create a data adapter to run the command
                Using daData As New SqlDataAdapter(cmdSelect)
                    'Create an instance of a DataSet
                    GetDataSetLike = New clsDsFreshStock

                    'Fill the DataSet using the data adapter
                    daData.Fill(GetDataSetLike, "FreshStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            'don't treat this as an error
            Throw
        Catch ex As Exception
            'Wrap the exception in another exception so the calling
            'function can handle it and rethrow it, indicating that
            'there was an error but leaving the connection open so it
            'can be rolled back
            Throw New System.ApplicationException("clsDbFreshStock.GetDataSet: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try
    End Function

    '''****************************************************************
    ''' <summary>
    ''' Get a filtered FreshStock DataSet performing a LIKE on string parameters
    ''' </summary>
    ''' <param name="scConnection">
    ''' SqlConnection providing the connection to the SQL Server
    ''' </param>
    ''' <param name="stTransaction">
    ''' SqlTransaction providing the transaction in the scope of which
    ''' the database updates will be processed
    ''' </param>
    ''' <param name="aspParams">
    ''' SqlParameters containing the parameters to be used for the SQL statement
    ''' </param>
    ''' <returns>
    ''' Returns a filtered DataSet containing all specified FreshStock records
    ''' </returns>
    ''' <remarks>
    ''' <para>
    ''' If connection parameter is not nothing then the DataAdpater will use
    ''' the connection passed and will enroll in the transaction (if not nothing).
    ''' </para>
    ''' <para>
    ''' If transaction parameter is not nothing then the connection parameter
    ''' must also contain a connection.  In this case the DataAdapter will use
    ''' the connection passed and will enroll in the transaction.
    ''' </para>
    ''' </remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                  ByVal stTransaction As SqlTransaction, _
                                  ByVal ParamArray aspParams() As SqlParameter) As clsDsFreshStock
        ' Combines GetDataSetLike's filter with a sort. String values use LIKE, other values use
        ' "=", and rows come back ordered by strOrderBy.
        Try
            Dim astrConditions As New List(Of String)
            'This function generates a SQL statement using the specified parameters.
            Dim strSQL As String = "SELECT [fldFreshStockID], " & _
                                          "[fldFreshStockQuantity], " & _
                                          "[fldFreshStockDateTime], " & _
                                          "[fldOperatorCode], " & _
                                          "[fldFreshStockState], " & _
                                          "[fldFreshStockBarcode], " & _
                                          "[fldFreshStockTypeID], " & _
                                          "[fldProductCode] " & _
                                  "FROM [FreshStock]"

            'Loop through each parameter to create the select statement
            For Each spCurrent As SqlParameter In aspParams
                ' A bad name fails the call before any SQL is sent.
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' Only a String value selects LIKE. A number passed as a string, such as "12",
                ' also gets LIKE and is compared against the column under SQL Server's implicit
                ' conversion rules.
                If TypeOf spCurrent.Value Is String Then
                    astrConditions.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
                Else
                    astrConditions.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
                End If
            Next
            'Add the where statement if needed
            If astrConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(astrConditions.ToArray, " AND ")
            End If
            ' The sort must come after WHERE.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create a command object and set the command timeout
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30 'seconds
                ' Each SqlParameter can sit in only one command's collection, so these objects
                ' cannot be reused in a later call.
                cmdSelect.Parameters.AddRange(aspParams)

                'Create a data adapter to run the command
                Using daData As New SqlDataAdapter(cmdSelect)
                    'Create an instance of a DataSet
                    GetDataSetLikeSort = New clsDsFreshStock

                    'Fill the DataSet using the data adapter
                    daData.Fill(GetDataSetLikeSort, "FreshStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            'don't treat this as an error
            Throw
        Catch ex As Exception
            'Wrap the exception in another exception so the calling
            'function can handle it and rethrow it, indicating that
            'there was an error but leaving the connection open so it
            'can be rolled back
            Throw New System.ApplicationException("clsDbFreshStock.GetDataSet: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try
    End Function


    '''****************************************************************
    ''' <summary>
    ''' Get a specific FreshStock within a DataSet
    ''' </summary>
    ''' <param name="scConnection">
    ''' SqlConnection providing the connection to the SQL Server
    ''' </param>
    ''' <param name="stTransaction">
    ''' SqlTransaction providing the transaction in the scope of which
    ''' the database updates will be processed
    ''' </param>
    ''' <param name="lngfldFreshStockID">
    ''' Required.  The primary key field value of the record to retrieve.
    ''' </param>
    ''' <returns>
    ''' <para>
    ''' Returns an DataSet object containing all
    ''' the FreshStock records matching the specified criteria.
    ''' </para>
    ''' </returns>
    ''' <remarks>
    ''' <para>
    ''' If connection parameter is not nothing then the DataAdpater will use
    ''' the connection passed and will enroll in the transaction (if not nothing).
    ''' </para>
    ''' <para>
    ''' If transaction parameter is not nothing then the connection parameter
    ''' must also contain a connection.  In this case the DataAdapter will use
    ''' the connection passed and will enroll in the transaction.
    ''' </para>
    ''' </remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                  ByVal stTransaction As SqlTransaction, _
                                  ByVal lngfldFreshStockID As Long) As clsDsFreshStock
        ' Looks up one ID on the caller's connection and transaction. An ID with no row leaves the
        ' FreshStock table empty rather than raising an error, so callers must check the row
        ' count.
        Try
            Dim strSQL As String = "SELECT [fldFreshStockID], " & _
                                          "[fldFreshStockQuantity], " & _
                                          "[fldFreshStockDateTime], " & _
                                          "[fldOperatorCode], " & _
                                          "[fldFreshStockState], " & _
                                          "[fldFreshStockBarcode], " & _
                                          "[fldFreshStockTypeID], " & _
                                          "[fldProductCode] " & _
                                  "FROM [FreshStock] " & _
                                  "WHERE [fldFreshStockID] = @fldFreshStockID"

            'Create a command object and set the command timeout
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30 'seconds

                ' AddWithValue infers the SQL type from the Long, so the value is sent as bigint.
                cmdSelect.Parameters.AddWithValue("@fldFreshStockID", lngfldFreshStockID)

                'Create a data adapter to run the command
                Using daData As New SqlDataAdapter(cmdSelect)
                    'Create an instance of a DataSet
                    GetDataSet = New clsDsFreshStock

                    'Fill the DataSet using the data adapter
                    daData.Fill(GetDataSet, "FreshStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            'don't treat this as an error
            Throw
        Catch ex As Exception
            'Wrap the exception in another exception so the calling
            'function can handle it and rethrow it, indicating that
            'there was an error but leaving the connection open so it
            'can be rolled back
            Throw New System.ApplicationException("clsDbFreshStock.GetDataSet: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "GetRecord Functions"
    '''****************************************************************
    ''' <summary>
    ''' Retrieves a single FreshStock record as a strongly typed record
    ''' </summary>
    ''' <returns>
    ''' Returns a strongly typed data set with the FreshStock information
    ''' </returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                  ByVal stTransaction As SqlTransaction, _
                                  ByVal lngfldFreshStockID As Long) As clsDsFreshStock
        ' Same query as GetDataSet by ID, but errors are labelled GetRecord. A missing ID returns
        ' an empty table, not an exception.
        Try
            Dim strSQL As String = "SELECT [fldFreshStockID], " & _
                                          "[fldFreshStockQuantity], " & _
                                          "[fldFreshStockDateTime], " & _
                                          "[fldOperatorCode], " & _
                                          "[fldFreshStockState], " & _
                                          "[fldFreshStockBarcode], " & _
                                          "[fldFreshStockTypeID], " & _
                                          "[fldProductCode] " & _
                                  "FROM [FreshStock] " & _
                                  "WHERE [fldFreshStockID] = @fldFreshStockID"

            'Create a command object and set the command timeout
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30 'seconds

                ' AddWithValue infers bigint from the Long argument.
                cmdSelect.Parameters.AddWithValue("@fldFreshStockID", lngfldFreshStockID)

                'Create a data adapter to run the command
                Using daData As New SqlDataAdapter(cmdSelect)
                    'Create an instance of a DataSet
                    GetRecord = New clsDsFreshStock

                    'Fill the DataSet using the data adapter
                    daData.Fill(GetRecord, "FreshStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            'don't treat this as an error
            Throw
        Catch ex As Exception
            'Wrap the exception in another exception so the calling
            'function can handle it and rethrow it, indicating that
            'there was an error but leaving the connection open so it
            'can be rolled back
            Throw New System.ApplicationException("clsDbFreshStock.GetRecord: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try
    End Function

    '''****************************************************************
    ''' <summary>
    ''' Retrieves FreshStock records as a strongly typed record
    ''' </summary>
    ''' <param name="scConnection">
    ''' SqlConnection providing the connection to the SQL Server
    ''' </param>
    ''' <param name="stTransaction">
    ''' SqlTransaction providing the transaction in the scope of which
    ''' the database updates will be processed
    ''' </param>
    ''' <param name="aspParams">
    ''' SqlParameters containing the parameters to be used for the SQL statement
    ''' </param>
    ''' <returns>
    ''' Returns a strongly typed data set with the FreshStock information
    ''' </returns>
    ''' <remarks>
    ''' <para>
    ''' If connection parameter is not nothing then the DataAdpater will use
    ''' the connection passed and will enroll in the transaction (if not nothing).
    ''' </para>
    ''' <para>
    ''' If transaction parameter is not nothing then the connection parameter
    ''' must also contain a connection.  In this case the DataAdapter will use
    ''' the connection passed and will enroll in the transaction.
    ''' </para>
    ''' </remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                  ByVal stTransaction As SqlTransaction, _
                                  ByVal ParamArray aspParams() As SqlParameter) As clsDsFreshStock
        ' Same exact-match filter as GetDataSet with parameters, with errors labelled GetRecord.
        ' Despite returning a data set, it can hold any number of rows, and none when nothing
        ' matches.
        Try
            Dim astrConditions As New List(Of String)
            'This function generates a SQL statement using the specified parameters.
            Dim strSQL As String = "SELECT [fldFreshStockID], " & _
                                          "[fldFreshStockQuantity], " & _
                                          "[fldFreshStockDateTime], " & _
                                          "[fldOperatorCode], " & _
                                          "[fldFreshStockState], " & _
                                          "[fldFreshStockBarcode], " & _
                                          "[fldFreshStockTypeID], " & _
                                          "[fldProductCode] " & _
                                  "FROM [FreshStock]"

            'Loop through each parameter to create the select statement
            For Each spCurrent As SqlParameter In aspParams
                ' A bad name fails the call before any SQL is sent.
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                'filter against the full table
                astrConditions.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
            Next
            'Add the where statement if needed
            If astrConditions.Count > 0 Then
                ' Every condition must hold, and no parameters returns the whole table.
                strSQL &= " WHERE " & Join(astrConditions.ToArray, " AND ")
            End If

            'Create a command object and set the command timeout
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30 'seconds
                ' Each SqlParameter can sit in only one command's collection, so these objects
                ' cannot be reused in a later call.
                cmdSelect.Parameters.AddRange(aspParams)

                'Create a data adapter to run the command
                Using daData As New SqlDataAdapter(cmdSelect)
                    'Create an instance of a DataSet
                    GetRecord = New clsDsFreshStock

                    'Fill the DataSet using the data adapter
                    daData.Fill(GetRecord, "FreshStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            'don't treat this as an error
            Throw
        Catch ex As Exception
            'Wrap the exception in another exception so the calling
            'function can handle it and rethrow it, indicating that
            'there was an error but leaving the connection open so it
            'can be rolled back
            Throw New System.ApplicationException("clsDbFreshStock.GetRecord: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try
    End Function


    '''****************************************************************
    ''' <summary>
    ''' Retrieves FreshStock records as a strongly typed record performing a LIKE on all string fields
    ''' </summary>
    ''' <param name="stTransaction">
    ''' SqlTransaction providing the transaction in the scope of which
    ''' the database updates will be processed
    ''' </param>
    ''' <param name="aspParams">
    ''' SqlParameters containing the parameters to be used for the SQL statement
    ''' </param>
    ''' <returns>
    ''' Returns a strongly typed data set with the FreshStock information
    ''' </returns>
    ''' <remarks>
    ''' <para>
    ''' If connection parameter is not nothing then the DataAdpater will use
    ''' the connection passed and will enroll in the transaction (if not nothing).
    ''' </para>
    ''' <para>
    ''' If transaction parameter is not nothing then the connection parameter
    ''' must also contain a connection.  In this case the DataAdapter will use
    ''' the connection passed and will enroll in the transaction.
    ''' </para>
    ''' </remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                  ByVal stTransaction As SqlTransaction, _
                                  ByVal ParamArray aspParams() As SqlParameter) As clsDsFreshStock
        ' String values are matched with LIKE and others with "=". The result may hold many rows
        ' or none.
        Try
            Dim astrConditions As New List(Of String)
            'This function generates a SQL statement using the specified parameters.
            Dim strSQL As String = "SELECT [fldFreshStockID], " & _
                                          "[fldFreshStockQuantity], " & _
                                          "[fldFreshStockDateTime], " & _
                                          "[fldOperatorCode], " & _
                                          "[fldFreshStockState], " & _
                                          "[fldFreshStockBarcode], " & _
                                          "[fldFreshStockTypeID], " & _
                                          "[fldProductCode] " & _
                                  "FROM [FreshStock]"

            'Loop through each parameter to create the select statement
            For Each spCurrent As SqlParameter In aspParams
                ' A bad name fails the call before any SQL is sent.
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' Only a String value selects LIKE. Nothing and DBNull are not String and fall
                ' through to "=".
                If TypeOf spCurrent.Value Is String Then
                    astrConditions.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
                Else
                    astrConditions.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)

                End If
            Next
            'Add the where statement if needed
            If astrConditions.Count > 0 Then
                ' Every condition must hold, and no parameters returns the whole table.
                strSQL &= " WHERE " & Join(astrConditions.ToArray, " AND ")
            End If

            'Create a command object and set the command timeout
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30 'seconds
                ' Each SqlParameter can sit in only one command's collection, so these objects
                ' cannot be reused in a later call.
                cmdSelect.Parameters.AddRange(aspParams)

                'Create a data adapter to run the command
                Using daData As New SqlDataAdapter(cmdSelect)
                    'Create an instance of a DataSet
                    GetRecordLike = New clsDsFreshStock

                    'Fill the DataSet using the data adapter
                    daData.Fill(GetRecordLike, "FreshStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            'don't treat this as an error
            Throw
        Catch ex As Exception
            'Wrap the exception in another exception so the calling
            'function can handle it and rethrow it, indicating that
            'there was an error but leaving the connection open so it
            'can be rolled back
            Throw New System.ApplicationException("clsDbFreshStock.GetRecord: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try
    End Function


#End Region

#Region "FillDataSet Functions"
    '''****************************************************************
    ''' <summary>
    ''' Retrieves all FreshStock as a strongly typed data set
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' DataSet to fill.  If there is no FreshStock the DataSet will not have a FreshStock table.
    ''' </param>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet)
        ' Opens its own connection from modGlobals.Connection.PcsConnectionString, so it never
        ' joins a caller's transaction. Rows go into the data set's "FreshStock" table, which is
        ' created if missing. If that table already holds rows, new rows are appended. Where the
        ' table has a primary key, rows with matching keys are refreshed rather than duplicated. A
        ' dsDataSet of Nothing makes Fill fail, and the error is wrapped below.
        Try
            Dim strSQL As String = "SELECT [fldFreshStockID], " & _
                                          "[fldFreshStockQuantity], " & _
                                          "[fldFreshStockDateTime], " & _
                                          "[fldOperatorCode], " & _
                                          "[fldFreshStockState], " & _
                                          "[fldFreshStockBarcode], " & _
                                          "[fldFreshStockTypeID], " & _
                                          "[fldProductCode] " & _
                                  "FROM [FreshStock]"

            'Create a connection
            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection is opened before the fill, so the adapter uses it as is.
                cnConnection.Open()

                'Create a command object and set the command timeout
                Using cmdSelect As New SqlCommand(strSQL, cnConnection)
                    cmdSelect.CommandTimeout = 30 'seconds

                    'Create a data adapter to run the command
                    Using daData As New SqlDataAdapter(cmdSelect)
                        'Fill the DataSet using the data adapter
                        daData.Fill(dsDataSet, "FreshStock")
                    End Using
                End Using

                ' Disposal at End Using also closes the connection. If an exception is thrown,
                ' only the disposal runs, which still closes it.
                cnConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            'don't treat this as an error
            Throw
        Catch ex As Exception
            'Wrap the exception in another exception so the calling
            'function can handle it
            Throw New System.ApplicationException("clsDbFreshStock.Fill: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try
    End Sub

    '''****************************************************************
    ''' <summary>
    ''' Retrieves all FreshStock as a strongly typed data set
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' DataSet to fill.  If there is no FreshStock the DataSet will not have a FreshStock table.
    ''' </param>
    ''' <param name="strOrderBy">
    ''' SqlDataAdapter order by clause.  Examples: "fldProductCode, fldFreshStockDateTime"
    ''' or "fldFreshStockID desc" (order by clause without the words Order By).
    ''' </param>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String)
        ' Loads every row in strOrderBy order on a connection of its own, outside any caller's
        ' transaction. Order matters only for rows this call adds. Rows already in the table keep
        ' their positions, and refreshed rows keep their places.
        Try
            ' strOrderBy follows ORDER BY as written and must not repeat those words.
            Dim strSQL As String = "SELECT [fldFreshStockID], " & _
                                          "[fldFreshStockQuantity], " & _
                                          "[fldFreshStockDateTime], " & _
                                          "[fldOperatorCode], " & _
                                          "[fldFreshStockState], " & _
                                          "[fldFreshStockBarcode], " & _
                                          "[fldFreshStockTypeID], " & _
                                          "[fldProductCode] " & _
                                  "FROM [FreshStock] " & _
                                  "ORDER BY " & OrderByTerm(strOrderBy)

            'Create a connection
            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Opened here because this method owns the connection. No caller connection or
                ' transaction is involved.
                cnConnection.Open()

                'Create a command object and set the command timeout
                Using cmdSelect As New SqlCommand(strSQL, cnConnection)
                    cmdSelect.CommandTimeout = 30 'seconds

                    'Create a data adapter to run the command
                    Using daData As New SqlDataAdapter(cmdSelect)
                        'Fill the DataSet using the data adapter
                        daData.Fill(dsDataSet, "FreshStock")
                    End Using
                End Using

                ' End Using closes the connection again on disposal, including when the fill
                ' throws.
                cnConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            'don't treat this as an error
            Throw
        Catch ex As Exception
            'Wrap the exception in another exception so the calling
            'function can handle it
            Throw New System.ApplicationException("clsDbFreshStock.Fill: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try
    End Sub

    '''****************************************************************
    ''' <summary>
    ''' Fills a FreshStock DataSet
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' DataSet to fill.  If there is no FreshStock the DataSet will not have a FreshStock table.
    ''' </param>
    ''' <param name="aspParams">
    ''' SqlParameters containing the parameters to be used for the SQL statement
    ''' </param>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
                           ByVal ParamArray aspParams() As SqlParameter)
        ' Exact-match filter on a connection of its own. Parameter names become column names, and
        ' with no parameters every row is loaded. Rows are added to any already in the data set's
        ' FreshStock table.
        Try
            Dim astrConditions As New List(Of String)
            'This function generates a SQL statement using the specified parameters.
            Dim strSQL As String = "SELECT [fldFreshStockID], " & _
                                          "[fldFreshStockQuantity], " & _
                                          "[fldFreshStockDateTime], " & _
                                          "[fldOperatorCode], " & _
                                          "[fldFreshStockState], " & _
                                          "[fldFreshStockBarcode], " & _
                                          "[fldFreshStockTypeID], " & _
                                          "[fldProductCode] " & _
                                  "FROM [FreshStock]"

            'Loop through each parameter to create the select statement
            For Each spCurrent As SqlParameter In aspParams
                ' A bad name fails the call before the connection is opened.
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' The name without "@" must be a FreshStock column, e.g. "@fldFreshStockTypeID"
                ' builds "[fldFreshStockTypeID] = @fldFreshStockTypeID".
                astrConditions.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
            Next
            'Add the where statement if needed
            If astrConditions.Count > 0 Then
                ' Every condition must hold, and no parameters means no WHERE clause.
                strSQL &= " WHERE " & Join(astrConditions.ToArray, " AND ")
            End If

            'Create a connection
            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()

                'Create a command object and set the command timeout
                Using cmdSelect As New SqlCommand(strSQL, cnConnection)
                    cmdSelect.CommandTimeout = 30 'seconds
                    ' Each SqlParameter can sit in only one command's collection, so these objects
                    ' cannot be reused in a later call.
                    cmdSelect.Parameters.AddRange(aspParams)

                    'Create a data adapter to run the command
                    Using daData As New SqlDataAdapter(cmdSelect)
                        'Fill the DataSet using the data adapter
                        daData.Fill(dsDataSet, "FreshStock")
                    End Using
                End Using

                cnConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            'don't treat this as an error
            Throw
        Catch ex As Exception
            'Wrap the exception in another exception so the calling
            'function can handle it
            Throw New System.ApplicationException("clsDbFreshStock.Fill: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try
    End Sub

    '''****************************************************************
    ''' <summary>
    ''' Fills a FreshStock DataSet
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' DataSet to fill.  If there is no FreshStock the DataSet will not have a FreshStock table.
    ''' </param>
    ''' <param name="strOrderBy">
    ''' SqlDataAdapter order by clause.  Examples: "fldProductCode, fldFreshStockDateTime"
    ''' or "fldFreshStockID desc" (order by clause without the words Order By).
    ''' </param>
    ''' <param name="aspParams">
    ''' SqlParameters containing the parameters to be used for the SQL statement
    ''' </param>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, _
                           ByVal strOrderBy As String, _
                           ByVal ParamArray aspParams() As SqlParameter)
        ' Exact-match filter plus sort on a connection of its own. WHERE is built from the
        ' parameters, then ORDER BY from strOrderBy.
        Try
            Dim astrConditions As New List(Of String)
            'This function generates a SQL statement using the specified parameters.
            Dim strSQL As String = "SELECT [fldFreshStockID], " & _
                                          "[fldFreshStockQuantity], " & _
                                          "[fldFreshStockDateTime], " & _
                                          "[fldOperatorCode], " & _
                                          "[fldFreshStockState], " & _
                                          "[fldFreshStockBarcode], " & _
                                          "[fldFreshStockTypeID], " & _
                                          "[fldProductCode] " & _
                                  "FROM [FreshStock]"

            'Loop through each parameter to create the select statement
            For Each spCurrent As SqlParameter In aspParams
                ' A bad name fails the call before the connection is opened.
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                astrConditions.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
            Next
            'Add the where statement if needed
            If astrConditions.Count > 0 Then
                ' Every condition must hold, and no parameters means no WHERE clause.
                strSQL &= " WHERE " & Join(astrConditions.ToArray, " AND ")
            End If
            ' Appended after WHERE as SQL requires.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create a connection
            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()

                'Create a command object and set the command timeout
                Using cmdSelect As New SqlCommand(strSQL, cnConnection)
                    cmdSelect.CommandTimeout = 30 'seconds
                    ' Each SqlParameter can sit in only one command's collection, so these objects
                    ' cannot be reused in a later call.
                    cmdSelect.Parameters.AddRange(aspParams)

                    'Create a data adapter to run the command
                    Using daData As New SqlDataAdapter(cmdSelect)
                        'Fill the DataSet using the data adapter
                        daData.Fill(dsDataSet, "FreshStock")
                    End Using
                End Using

                cnConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            'don't treat this as an error
            Throw
        Catch ex As Exception
            'Wrap the exception in another exception so the calling
            'function can handle it
            Throw New System.ApplicationException("clsDbFreshStock.Fill: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try
    End Sub

    '''****************************************************************
    ''' <summary>
    ''' Fills a FreshStock DataSet performing a LIKE on all string fields.
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' DataSet to fill.  If there is no FreshStock the DataSet will not have a FreshStock table.
    ''' </param>
    ''' <param name="aspParams">
    ''' SqlParameters containing the parameters to be used for the SQL statement
    ''' </param>
    Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, _
                           ByVal ParamArray aspParams() As SqlParameter)
        ' Pattern filter on a connection of its own. String values use LIKE with caller-supplied
        ' wildcards, and other values use "=". Rows are added to any already in the data set's
        ' FreshStock table.
        Try
            Dim astrConditions As New List(Of String)
            'This function generates a SQL statement using the specified parameters.
            Dim strSQL As String = "SELECT [fldFreshStockID], " & _
                                          "[fldFreshStockQuantity], " & _
                                          "[fldFreshStockDateTime], " & _
                                          "[fldOperatorCode], " & _
                                          "[fldFreshStockState], " & _
                                          "[fldFreshStockBarcode], " & _
                                          "[fldFreshStockTypeID], " & _
                                          "[fldProductCode] " & _
                                  "FROM [FreshStock]"

            'Loop through each parameter to create the select statement
            For Each spCurrent As SqlParameter In aspParams
                ' A bad name fails the call before the connection is opened.
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' Only a String value selects LIKE. "%" matches any run of characters and "_"
                ' matches exactly one.
                If TypeOf spCurrent.Value Is String Then
                    astrConditions.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
                Else
                    astrConditions.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
                End If
            Next

            'Add the where statement if needed
            If astrConditions.Count > 0 Then
                ' Every condition must hold, and no parameters means no WHERE clause.
                strSQL &= " WHERE " & Join(astrConditions.ToArray, " AND ")
            End If

            'Create a connection
            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()

                'Create a command object and set the command timeout
                Using cmdSelect As New SqlCommand(strSQL, cnConnection)
                    cmdSelect.CommandTimeout = 30 'seconds
                    ' Each SqlParameter can sit in only one command's collection, so these objects
                    ' cannot be reused in a later call.
                    cmdSelect.Parameters.AddRange(aspParams)

                    'Create a data adapter to run the command
                    Using daData As New SqlDataAdapter(cmdSelect)
                        'Fill the DataSet using the data adapter
                        daData.Fill(dsDataSet, "FreshStock")
                    End Using
                End Using

                ' End Using closes the connection again on disposal, including when the fill
                ' throws.
                cnConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            'don't treat this as an error
            Throw
        Catch ex As Exception
            'Wrap the exception in another exception so the calling
            'function can handle it
            Throw New System.ApplicationException("clsDbFreshStock.Fill: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try
    End Sub

#End Region


End Class
