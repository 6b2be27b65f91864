Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbCustomerOEM

#Region "Fill DataSet Functions"

#Region "Fill DataSet by LIKE Condition"
    '*******************************************************************************************************
    'Purpose:	This procedure runs a query against the database using data adapter that
    '           fills the given dataset.  The Fill is done with a LIKE condition.
    'Inputs:	dsDataSet- The dataset to be filled.
    '           aspParams - Each parameter to be added to the WHERE condition must be added to this list.
    '               ALL parameters must be in the list and they must have the name equal to the
    '               Table's field name with an @ prefix.  The parameter value must also be set correctly.
    'Returns:	N/A  (Note, the dsDataSet object contains the data returned from the query)
    'Note:	    Set the value of parameter that is to be matched with the LIKE operator to 
    '           something like '%Green%'.  This would find any value containing the letters Green.
    '*******************************************************************************************************
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim sSQL As String
            Dim alParams As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            'Build the select statement.
            sSQL = "SELECT " &
                "[fldCustomerOEMID], " &
                "[fldCustomerOEMDescription], " &
                "[fldCustomerOEMActive] " &
                "FROM [CustomerOEM]"

            'Build the Where condition
            For Each spParam In aspParams
                'Be sure the user included the required @ 
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This throw is inside the Try, so the Catch below wraps it in a second
                    ' ApplicationException. Callers see the generic "Error retrieving data" text
                    ' with this message appended, and this exception as InnerException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Build the condition correctly dependent on data type
                If TypeOf spParam.Value Is String Then
                    ' String values are compared with LIKE, so the caller puts any wildcards into
                    ' the value itself. For example "%Green%" matches any value containing Green,
                    ' while "Green" with no wildcard matches only that text. The column is the
                    ' parameter name without its '@', so the name must be a CustomerOEM column or
                    ' the server rejects the query.
                    alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Every value that is not a String takes '='. That includes Nothing and
                    ' DBNull.Value. Under SQL Server's default ANSI_NULLS setting a comparison
                    ' with NULL is never true, so such a parameter returns no rows.
                    alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            'Add the where condition to the sql query.
            If alParams.Count > 0 Then
                ' Conditions are joined with AND in the order the parameters were passed. For
                ' example, @fldCustomerOEMDescription = "%Green%" and @fldCustomerOEMActive = True
                ' give "WHERE [fldCustomerOEMDescription] LIKE @fldCustomerOEMDescription AND
                ' [fldCustomerOEMActive] = @fldCustomerOEMActive". With no parameters the guard
                ' leaves the WHERE out, and every row is returned.
                sSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            End If

            'Fill the dataset with records from database
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened here, so Fill leaves it open and the Using block owns
                ' closing it. Using disposes it even when Fill throws, so the Close below runs
                ' only on success.
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(sSQL, scConnection)
                    ' In seconds. When it runs out, the SqlException is wrapped by the Catch
                    ' below.
                    scCommand.CommandTimeout = 30
                    ' A SqlParameter can belong to only one parameter collection at a time, and
                    ' disposing the command does not release it. Callers must build new
                    ' SqlParameter objects for every call. Passing the same objects to a second
                    ' call raises an ArgumentException, which the Catch below then wraps.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Fill adds rows to an existing "CustomerOEM" table in the dataset rather
                        ' than replacing it. Repeated calls on one dataset therefore pile up rows,
                        ' unless the table is cleared first or has a primary key. With a primary
                        ' key, rows with matching keys are refreshed instead.
                        sdaDataAdapter.Fill(dsDataSet, "CustomerOEM")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Exc As System.Threading.ThreadAbortException
            ' Caught first and rethrown unchanged so that a thread abort is not wrapped in the
            ' ApplicationException below.
            Throw
        Catch ex As Exception
            ' InnerException keeps the original error, for example a SqlException for a timeout or
            ' a bad column name. Every overload in this class uses this same message prefix.
            Throw New System.ApplicationException("clsDbCustomerOEM.Fill: Error retrieving data " &
                "from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Sub

    '********************************************************************************************
    'Purpose:	This procedure runs a Query against the datbase using data adapter that
    '           fills the given dataset.  The Fill is done with a LIKE condition.
    'Inputs:	dsDataSet- The data set to be filled.
    '           aspParams, each parameter to be added to the WHERE condition must be added to this list.
    '               ALL parameters must be in the list and they must be named the same as the
    '               Table's field name with an @ prefix.  The value object must also be set correctly.
    '           strOrderBy - This list is a comma delimited list of fields to Order the Query By.  No validation
    '               is done on this field.  (i.e. "flrDate DESC, fldInvoiceID")
    'Returns:	N/A  (Note, the dsDataSet object contains the data returned from the query)
    'Note:	    Set the value of parameter that is to be matched with the LIKE operator to 
    '           something like '%Green%'.  This would find any value containing the letters Green.
    '********************************************************************************************
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' strOrderBy is appended word for word after ORDER BY, so it must be valid SQL over the
        ' selected columns, e.g. "[fldCustomerOEMDescription] DESC, [fldCustomerOEMID]". That
        ' error comes back wrapped in the ApplicationException below.
        Try
            Dim sSQL As String
            Dim alParams As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            'Build the select statement.
            sSQL = "SELECT " &
                "[fldCustomerOEMID], " &
                "[fldCustomerOEMDescription], " &
                "[fldCustomerOEMActive] " &
                "FROM [CustomerOEM]"

            'Build the Where condition
            For Each spParam In aspParams
                'Be sure the user included the required @ 
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Build the condition correctly dependent on data type
                If TypeOf spParam.Value Is String Then
                    alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            'Add the where condition to the sql query.
            If alParams.Count > 0 Then
                sSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            End If

            'Add the ORDER BY clause
            sSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Fill the dataset with records from database
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(sSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Same rule as FillLike: each SqlParameter object can be used in one call
                    ' only.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Rows are added to any existing "CustomerOEM" table, in the order given
                        ' by strOrderBy.
                        sdaDataAdapter.Fill(dsDataSet, "CustomerOEM")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCustomerOEM.Fill: Error retrieving data " &
                "from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Fill DataSet by Primary Key"
    '********************************************************************************************
    'Description: the database and fill the given datset.
    '
    'Parameters: dsDataSet - the dataset to be filled.
    '        All of the Primary Key fields.
    '
    'Returns: Nothing (returns a filled dataset object)
    '
    '********************************************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldCustomerOEMID As Long)
        ' Only rows whose fldCustomerOEMID equals the given id are added. An id with no row adds
        ' no rows.
        Try
            Dim sSQL As String

            'Build the Select Query
            sSQL = "SELECT " &
                    "[fldCustomerOEMID], " &
                    "[fldCustomerOEMDescription], " &
                    "[fldCustomerOEMActive] " &
                    "FROM [CustomerOEM] WHERE " & _
                    "[fldCustomerOEMID] = @fldCustomerOEMID"

            'Fill the dataset with records from database
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(sSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue takes its type from the Long argument, so the value is sent as
                    ' BigInt.
                    scCommand.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "CustomerOEM")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCustomerOEM.Fill: Error retrieving data " & _
                "from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

    End Sub

    '*******************************************************************************************************
    'Description: This function issues a select based on the paramters to the database and
    'fills the dataset with the returned table of information.
    '
    'Parameters: dsDataSet - the dataset to be filled.
    '    strOrderBy - the order by clause
    '    All of the Primary Key fields.
    '
    'Returns: Nothing (returns a filled dataset object)
    '*******************************************************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal lngfldCustomerOEMID As Long)
        ' strOrderBy is appended word for word after ORDER BY.
        Try
            Dim sSQL As String

            'Build the Select Query
            sSQL = "SELECT " &
                   "[fldCustomerOEMID], " &
                   "[fldCustomerOEMDescription], " &
                   "[fldCustomerOEMActive] " &
                   "FROM [CustomerOEM] WHERE " & _
                   "[fldCustomerOEMID] = @fldCustomerOEMID" & _
                   " ORDER BY " & OrderByTerm(strOrderBy)

            'Fill the dataset with records from database
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(sSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "CustomerOEM")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCustomerOEM.Fill: Error retrieving data " & _
                "from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "Fill DataSet using a supplied connection"

    '*****************************************************************
    'Purpose: This procedure runs a query against the database 
    '       using a connection that is supplied by the user. 
    '       The reason the user must supply the connection is that 
    '       the FILL must occur either as part of a transaction, or 
    '       must be executed without creating an automatic new connection
    'RParam:
    '       dsDataSet - the dataset that is filled
    '       scConnection - a sql connection already opened by the user
    'RetVal: None
    '*****************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)
        ' The caller owns scConnection: nothing here opens, closes or disposes it. If it is
        ' closed, Fill opens it for this read and closes it again afterwards. If it is open, it
        ' stays open.
        Try
            Dim sSQL As String

            'Build the select statement.
            sSQL = "SELECT " &
                "[fldCustomerOEMID], " &
                "[fldCustomerOEMDescription], " &
                "[fldCustomerOEMActive] " &
                "FROM [CustomerOEM]"

            'Fill the dataset with records from database
            Using scCommand As New SqlClient.SqlCommand(sSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' If scConnection has a pending local transaction, SqlClient refuses a command
                    ' that does not carry it. Use the overloads that take stTransaction in that
                    ' case.
                    sdaDataAdapter.Fill(dsDataSet, "CustomerOEM")
                End Using
            End Using
        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCustomerOEM.Fill: Error retrieving data " &
                "from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

    End Sub

    '**************************************************************
    'Purpose: This procedure runs a query against the database 
    '       using a connection that is supplied by the user. 
    '       The reason the user must supply the connection is that 
    '       the FILL must occur either as part of a transaction, or 
    '       must be executed without creating an automatic new connection
    'RParam:
    '       dsDataSet - the dataset that is filled
    '       strOrderBy - the order by clause
    '       scConnection - a sql connection already opened by the user
    'RetVal: None
    '**************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection)
        ' The caller owns scConnection, as in Fill.
        Try
            Dim sSQL As String

            'Build the select statement.
            sSQL = "SELECT " &
                   "[fldCustomerOEMID], " &
                   "[fldCustomerOEMDescription], " &
                   "[fldCustomerOEMActive] " &
                   "FROM [CustomerOEM] ORDER BY " & OrderByTerm(strOrderBy)

            'Fill the dataset with records from database
            Using scCommand As New SqlClient.SqlCommand(sSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' On a connection with a pending local transaction this command fails, because
                    ' no transaction is attached to it.
                    sdaDataAdapter.Fill(dsDataSet, "CustomerOEM")
                End Using
            End Using
        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCustomerOEM.Fill: Error retrieving data " &
                "from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

    End Sub

    '*******************************************************************************************************
    'Purpose:	This procedure runs a query against the database using the scConnection.  The reason the 
    '           user must supply the connection is that the FILL must occur either as part of a transaction, 
    '           or must be executed without creating an automatic new connection
    'Inputs:	dsDataSet- The data set to be filled.
    '           scConnection- An opened SqlConnection object to be used to Fill.
    '           aspParams, each parameter to be added to the WHERE condition must be added to this list.
    '               ALL parameters must be in the list and they must be named the same as the
    '               Table's field name with an @ prefix.  The value object must also be set correctly.
    'Returns:	N/A  (Note, the dsDataSet object contains the data returned from the query)
    '*******************************************************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Unlike FillLike, every value here is compared with '=', strings included. '%' and '_' in
        ' a value are therefore plain characters. A Nothing or DBNull value matches no rows under
        ' the default ANSI_NULLS setting.
        Try
            Dim sSQL As String
            Dim alParams As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            'Build the Where condition
            For Each spParam In aspParams
                'Be sure the user included the required @ 
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name, so "@fldCustomerOEMID" yields the
                ' column "[fldCustomerOEMID]".
                alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            'Build the select statement.
            sSQL = "SELECT " &
                "[fldCustomerOEMID], " &
                "[fldCustomerOEMDescription], " &
                "[fldCustomerOEMActive] " &
                "FROM [CustomerOEM]"

            'Add the where condition to the sql query.
            If alParams.Count > 0 Then
                ' For example, @fldCustomerOEMActive = True and @fldCustomerOEMID = 7 give "WHERE
                ' [fldCustomerOEMActive] = @fldCustomerOEMActive AND [fldCustomerOEMID] =
                ' @fldCustomerOEMID". With no parameters every row is returned.
                sSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            End If

            'Fill the dataset with records from database
            Using scCommand As New SqlClient.SqlCommand(sSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' Each SqlParameter object can be used in one call only; a second call with the
                ' same objects raises an ArgumentException.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "CustomerOEM")
                End Using
            End Using
        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCustomerOEM.Fill: Error retrieving data " &
                "from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

    End Sub

    '*******************************************************************************************************
    'Purpose:	This procedure runs a query against the database using the scConnection.  The reason the 
    '           user must supply the connection is that the FILL must occur either as part of a transaction, 
    '           or must be executed without creating an automatic new connection
    'Inputs:	dsDataSet- The data set to be filled.
    '           strOrderBy - This variable is a comma delimited list of fields to Order the Query By.  No 
    '               Validation is done on this field.  (i.e. "flrDate DESC, fldInvoiceID")
    '           scConnection- An opened SqlConnection object to be used to Fill.
    '           aspParams, each parameter to be added to the WHERE condition must be added to this list.
    '               ALL parameters must be in the list and they must be named the same as the
    '               Table's field name with an @ prefix.  The value object must also be set correctly.
    'Returns:	N/A  (Note, the dsDataSet object contains the data returned from the query)
    '*******************************************************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Every value is compared with '=', as in Fill with parameters. strOrderBy is appended
        ' after any WHERE, word for word.
        Try
            Dim sSQL As String
            Dim alParams As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            'Build the Where condition
            For Each spParam In aspParams
                'Be sure the user included the required @ 
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name is the parameter name without its '@'.
                alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            'Build the select statement.
            sSQL = "SELECT " &
                "[fldCustomerOEMID], " &
                "[fldCustomerOEMDescription], " &
                "[fldCustomerOEMActive] " &
                "FROM [CustomerOEM]"

            'Add the where condition to the sql query.
            If alParams.Count > 0 Then
                sSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            End If

            'Add the ORDER BY clause
            sSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Fill the dataset with records from database
            Using scCommand As New SqlClient.SqlCommand(sSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' Each SqlParameter object can be used in one call only.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "CustomerOEM")
                End Using
            End Using
        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCustomerOEM.Fill: Error retrieving data " &
                "from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

    End Sub

    '*******************************************************************************************************
    'Purpose:	This procedure runs a query against the database using a data adapter.
    'Inputs:	dsDataSet- The data set to be filled.
    '           scConnection- An opened SqlConnection object to be used to Fill.
    '           aspParams, each parameter to be added to the WHERE condition must be added to this list.
    '               ALL parameters must be in the list and they must be named the same as the
    '               Table's field name with an @ prefix.  The value object must also be set correctly.
    'Returns:	N/A  (Note, the dsDataSet object contains the data returned from the query)
    'Note:      Set the value of parameter that is to be matched with the LIKE operator to something like '%Green%'.  
    '           This would find any value containing the letters Green.       
    '*******************************************************************************************************
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' The caller owns scConnection; if it is closed, Fill opens and closes it around this
        ' read. String values take LIKE and all others take '=', as in the FillLike that opens its
        ' own connection.
        Try
            Dim sSQL As String
            Dim alParams As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            'Build the select statement.
            sSQL = "SELECT " &
                "[fldCustomerOEMID], " &
                "[fldCustomerOEMDescription], " &
                "[fldCustomerOEMActive] " &
                "FROM [CustomerOEM]"

            'Build the Where condition
            For Each spParam In aspParams
                'Be sure the user included the required @ 
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Build the condition correctly dependent on data type
                If TypeOf spParam.Value Is String Then
                    ' The caller supplies any wildcards in the value; "%Green%" matches values
                    ' containing Green.
                    alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Nothing and DBNull.Value land here as well, and '=' against NULL matches no
                    ' rows under the default ANSI_NULLS setting.
                    alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            'Add the where condition to the sql query.
            If alParams.Count > 0 Then
                sSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            End If

            'Fill the dataset with records from database
            Using scCommand As New SqlClient.SqlCommand(sSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' Each SqlParameter object can be used in one call only.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "CustomerOEM")
                End Using
            End Using

        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCustomerOEM.Fill: Error retrieving data " &
                "from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Sub

    '*******************************************************************************************************
    'Purpose:	This procedure runs a query against the database using the scConnection that allows a 
    '           user supplied sql WHERE condition.  The reason the user must supply the connection is that 
    '           the FILL must occur either as part of a transaction, or must be executed without creating 
    '           an automatic new connection
    'Inputs:	dsDataSet- The data set to be filled.
    '           strOrderBy - The string variable is a comma delimited list of fields to Order the Query By.  
    '               No validation is done on this field.  (i.e. "flrDate DESC, fldInvoiceID")
    '           scConnection- An opened SqlConnection object to be used to Fill.
    '           aspParams, each parameter to be added to the WHERE condition must be added to this list.
    '               ALL parameters must be in the list and they must be named the same as the
    '               Table's field name with an @ prefix.  The value object must also be set correctly.
    'Returns:	N/A  (Note, the dsDataSet object contains the data returned from the query)
    'Note:      Set the value of parameter that is to be matched with the LIKE operator to something like '%Green%'.  
    '           This would find any value containing the letters Green.       
    '*******************************************************************************************************
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' strOrderBy is appended after any WHERE, word for word.
        Try
            Dim sSQL As String
            Dim alParams As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            'Build the select statement.
            sSQL = "SELECT " &
                "[fldCustomerOEMID], " &
                "[fldCustomerOEMDescription], " &
                "[fldCustomerOEMActive] " &
                "FROM [CustomerOEM]"

            'Build the Where condition
            For Each spParam In aspParams
                'Be sure the user included the required @ 
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Build the condition correctly dependent on data type
                If TypeOf spParam.Value Is String Then
                    ' The caller supplies any wildcards in the value itself.
                    alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            'Add the where condition to the sql query.
            If alParams.Count > 0 Then
                sSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            End If

            'Add the ORDER BY clause
            sSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Fill the dataset with records from database
            Using scCommand As New SqlClient.SqlCommand(sSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' Each SqlParameter object can be used in one call only.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "CustomerOEM")
                End Using
            End Using

        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCustomerOEM.Fill: Error retrieving data " &
                "from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Sub

    '*******************************************************************************************************
    'Purpose:	This procedure runs a query against the database that fills the given data set.    
    'Inputs:	lngfldCustomerOEMID - The id of the record to filter on
    '           scConnection- An opened SqlConnection object to be used to Fill.
    '           dsDataSet- The data set to be filled.
    'Returns:	N/A  (Note, the dsDataSet object contains the data returned from the query)
    '*******************************************************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, _
        ByVal lngfldCustomerOEMID As Long)
        ' The caller owns scConnection. Only rows whose fldCustomerOEMID equals the id are added,
        ' and an id with no row adds none.
        Try
            Dim sSQL As String

            'Build the Select Query
            sSQL = "SELECT " &
                    "[fldCustomerOEMID], " &
                    "[fldCustomerOEMDescription], " &
                    "[fldCustomerOEMActive] " &
                    "FROM [CustomerOEM] WHERE " & _
                    "[fldCustomerOEMID] = @fldCustomerOEMID"

            'Fill the dataset with records from database
            Using scCommand As New SqlClient.SqlCommand(sSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The Long argument makes this a BigInt parameter.
                scCommand.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "CustomerOEM")
                End Using
            End Using

        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCustomerOEM.Fill: Error retrieving data " & _
                "from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

    End Sub

    '*******************************************************************************************************
    'Purpose:	This procedure runs a query against the database that fills the given data set.    
    'Inputs:	strOrderBy - The string variable is a comma delimited list of fields to Order the Query By.  
    '               No validation is done on this field.  (i.e. "flrDate DESC, fldInvoiceID")
    '           lngfldCustomerOEMID - The id of the record to filter on
    '           scConnection- An opened SqlConnection object to be used to Fill.
    '           dsDataSet- The data set to be filled.
    'Returns:	N/A  (Note, the dsDataSet object contains the data returned from the query)
    '*******************************************************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldCustomerOEMID As Long)
        ' strOrderBy follows the id condition word for word.
        Try
            Dim sSQL As String

            'Build the Select Query
            sSQL = "SELECT " &
                   "[fldCustomerOEMID], " &
                   "[fldCustomerOEMDescription], " &
                   "[fldCustomerOEMActive] " &
                   "FROM [CustomerOEM] WHERE " & _
                   "[fldCustomerOEMID] = @fldCustomerOEMID" & _
                   " ORDER BY " & OrderByTerm(strOrderBy)

            'Fill the dataset with records from database
            Using scCommand As New SqlClient.SqlCommand(sSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "CustomerOEM")
                End Using
            End Using

        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCustomerOEM.Fill: Error retrieving data " & _
                "from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Fill DataSet using a supplied transaction"

    '*****************************************************************
    'Purpose: This procedure runs a query against the database 
    '       using a connection and transaction that is supplied by the user. 
    '       The reason the user must supply the connection and transaction is that 
    '       the FILL must occur as part of a transaction, or 
    '       must be executed without creating an automatic new connection
    'RParam:
    '       dsDataSet - the dataset that is filled
    '       scConnection - a sql connection already opened by the user
    '       stTransaction - a transaction object
    'RetVal: None
    '*****************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction)
        ' stTransaction must be the transaction currently open on scConnection. SqlClient rejects
        ' a command whose transaction belongs to another connection, or has already been committed
        ' or rolled back. Nothing here commits, rolls back or closes anything; the caller owns
        ' both objects.
        Try
            Dim sSQL As String

            'Build the select statement.  
            sSQL = "SELECT " &
                   "[fldCustomerOEMID], " &
                   "[fldCustomerOEMDescription], " &
                   "[fldCustomerOEMActive] " &
                   "FROM [CustomerOEM]"

            'Fill the dataset with records from database
            Using scCommand As New SqlClient.SqlCommand(sSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Because the command runs inside stTransaction, the read also sees rows that
                    ' transaction has changed but not yet committed.
                    sdaDataAdapter.Fill(dsDataSet, "CustomerOEM")
                End Using
            End Using
        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCustomerOEM.Fill: Error retrieving data " & _
                "from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

    End Sub

    '*****************************************************************
    'Purpose: This procedure runs a query against the database 
    '       using a connection and transaction that is supplied by the user. 
    '       The reason the user must supply the connection and transaction is that 
    '       the FILL must occur as part of a transaction, or 
    '       must be executed without creating an automatic new connection
    'RParam:
    '       dsDataSet - the dataset that is filled
    '       strOrderBy - the order by clause
    '       scConnection - a sql connection already opened by the user
    '       stTransaction - a transaction object
    'RetVal: None
    '*****************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
        ' Same transaction rules as Fill with stTransaction.
        Try
            Dim sSQL As String

            'Build the select statement.  
            sSQL = "SELECT " &
                   "[fldCustomerOEMID], " &
                   "[fldCustomerOEMDescription], " &
                   "[fldCustomerOEMActive] " &
                   "FROM [CustomerOEM] ORDER BY " & OrderByTerm(strOrderBy)

            'Fill the dataset with records from database
            Using scCommand As New SqlClient.SqlCommand(sSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "CustomerOEM")
                End Using
            End Using
        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCustomerOEM.Fill: Error retrieving data " & _
                "from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

    End Sub

    '*******************************************************************************************************
    'Purpose:	This procedure runs a query against the database using the connection and transaction that 
    '           are supplied by the  current user. The reason the user must supply the connection is that 
    '           the FILL must occur either as part of a transaction, or must be executed without creating 
    '           an automatic new connection
    'Inputs:	dsDataSet- The data set to be filled.
    '           scConnection- An opened SqlConnection object to be used to Fill.
    '           stTransaction- A SqlTransaction object in which the current fill operation is to participate.
    '           aspParams- each parameter to be added to the WHERE condition must be added to this list.
    '               ALL parameters must be in the list and they must be named the same as the
    '               Table's field name with an @ prefix.  The value object must also be set correctly.
    'Returns:	N/A  (Note, the dsDataSet object contains the data returned from the query)
    '*******************************************************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Same transaction rules as Fill with stTransaction. Every value is compared with '=',
        ' strings included, so '%' in a value is a plain character.
        Try
            Dim sSQL As String
            Dim alParams As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            'Build the Where condition
            For Each spParam In aspParams
                'Be sure the user included the required @ 
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name is the parameter name without its '@'.
                alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            'Build the select statement.  
            sSQL = "SELECT " &
                   "[fldCustomerOEMID], " &
                   "[fldCustomerOEMDescription], " &
                   "[fldCustomerOEMActive] " &
                   "FROM [CustomerOEM]"

            'Add the where condition to the sql query.
            If alParams.Count > 0 Then
                sSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            End If


            'Fill the dataset with records from database
            Using scCommand As New SqlClient.SqlCommand(sSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Each SqlParameter object can be used in one call only.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "CustomerOEM")
                End Using
            End Using
        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCustomerOEM.Fill: Error retrieving data " & _
                "from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

    End Sub

    '*******************************************************************************************************
    'Purpose:	This procedure runs a query against the database using the connection and transaction that 
    '           are supplied by the  current user. The reason the user must supply the connection is that 
    '           the FILL must occur either as part of a transaction, or must be executed without creating 
    '           an automatic new connection
    'Inputs:	dsDataSet- The data set to be filled.
    '           strOrderBy - This variable is a comma delimited list of fields to Order the Query By.  No 
    '               Validation is done on this field.  (i.e. "flrDate DESC, fldInvoiceID")
    '           scConnection- An opened SqlConnection object to be used to Fill.
    '           stTransaction- A SqlTransaction object in which the current fill operation is to participate.
    '           aspParams- each parameter to be added to the WHERE condition must be added to this list.
    '               ALL parameters must be in the list and they must be named the same as the
    '               Table's field name with an @ prefix.  The value object must also be set correctly.
    'Returns:	N/A  (Note, the dsDataSet object contains the data returned from the query)
    '*******************************************************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Same transaction rules as Fill with stTransaction. Values are compared with '=', and
        ' strOrderBy is appended after any WHERE, word for word.
        Try
            Dim sSQL As String
            Dim alParams As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            'Build the Where condition
            For Each spParam In aspParams
                'Be sure the user included the required @ 
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            'Build the select statement.  
            sSQL = "SELECT " &
                   "[fldCustomerOEMID], " &
                   "[fldCustomerOEMDescription], " &
                   "[fldCustomerOEMActive] " &
                   "FROM [CustomerOEM]"

            'Add the where condition to the sql query.
            If alParams.Count > 0 Then
                sSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            End If

            'Add the ORDER BY clause
            sSQL &= " ORDER BY " & OrderByTerm(strOrderBy)


            'Fill the dataset with records from database
            Using scCommand As New SqlClient.SqlCommand(sSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Each SqlParameter object can be used in one call only.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "CustomerOEM")
                End Using
            End Using
        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCustomerOEM.Fill: Error retrieving data " & _
                "from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

    End Sub

    '*******************************************************************************************************
    'Purpose:	This procedure runs a query against the database using a connection and transaction that are 
    '           supplied by the  current user. The reason the user must supply the connection is that the FILL 
    '           must occur either as part of a transaction, or must be executed without creating an automatic 
    '           new connection
    'Inputs:	dsDataSet- The data set to be filled.
    '           scConnection- An opened SqlConnection object to be used to Fill.
    '           stTransaction- A SqlTransaction object in which the current fill operation is to participate.
    '           aspParams, each parameter to be added to the WHERE condition must be added to this list.
    '               ALL parameters must be in the list and they must be named the same as the
    '               Table's field name with an @ prefix.  The value object must also be set correctly.
    'Returns:	N/A  (Note, the dsDataSet object contains the data returned from the query)
    'Note:      Set the value of parameter that is to be matched with the LIKE operator to something like '%Green%'.  
    '           This would find any value containing the letters Green.       
    '*******************************************************************************************************
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Same transaction rules as Fill with stTransaction. String values take LIKE, and the
        ' caller supplies any wildcards in the value.
        Try
            Dim sSQL As String
            Dim alParams As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            'Build the select statement.
            sSQL = "SELECT " &
                "[fldCustomerOEMID], " &
                "[fldCustomerOEMDescription], " &
                "[fldCustomerOEMActive] " &
                "FROM [CustomerOEM]"

            'Build the Where condition
            For Each spParam In aspParams
                'Be sure the user included the required @ 
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Build the condition correctly dependent on data type
                If TypeOf spParam.Value Is String Then
                    alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Nothing and DBNull.Value land here as well and match no rows under the
                    ' default ANSI_NULLS setting.
                    alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            'Add the where condition to the sql query.
            If alParams.Count > 0 Then
                sSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            End If

            'Fill the dataset with records from database
            Using scCommand As New SqlClient.SqlCommand(sSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Each SqlParameter object can be used in one call only.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "CustomerOEM")
                End Using
            End Using

        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCustomerOEM.Fill: Error retrieving data " & _
                "from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#End Region

End Class
