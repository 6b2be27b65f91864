Partial Friend NotInheritable Class clsDbPalletDetails
    
    ' *********************************************************************
    ' *
    ' * Datalayer functions that return typed data sets
    ' *
    ' *********************************************************************
#Region " GetDataSet Functions "

#Region " GetDataSet Function with no parameters "
    ' **
    ' ** GetDataSet function without any parameters
    ' **
    Overloads Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPalletDetails

        Try
            Dim strSQL As String
            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"

            ' ** Adds parameters to the statement if any were added as parameters to GetDataSet()
            ' ** Loops through all the paramters passed into GetDataSet and put together the WHERE clause
            ' ** Parameters will be added in the form of:
            ' ** WHERE [field1] = @field1 AND [field2] = @field2 ...
            Dim arlClauses As New Collections.Generic.List(Of String)
            ' Each parameter becomes one equality test. The first parameter with a bad name stops
            ' the whole call before a command is created.
            For Each spParameter As SqlClient.SqlParameter In aspParams
                ' ** Use the [] to escape illegal characters that may accidently be in the 
                ' ** field names and remove any [] characters already in field name
                ' ** (i.e. "[" & Replace(spParameter.Name, "[" or "]", "") & "] = " & Name

                ' ** If the first character is not an "@" then throw an exeption because this is
                ' ** an error that may not always be apparent.  If the parameters don't start
                ' ** with a "@" then they will not get inserted into the where clause
                If Not spParameter.ParameterName.StartsWith("@") Then
                    ' This check runs inside the Try before any SQL is sent. The
                    ' ApplicationException is therefore caught by the general catch and wrapped
                    ' again, and the name message ends up as the inner exception's text.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                ' The column name is the parameter name with '@' trimmed from both ends, so each
                ' name must match a column of PalletDetails. For example, "@fldPalletID" becomes
                ' "[fldPalletID] = @fldPalletID". A name that is not a column is only caught when
                ' the server runs the query, and the catch below reports it.
                arlClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next
            If arlClauses.Count > 0 Then
                ' With no parameters the WHERE clause is left out and every row in the table is
                ' returned. The clauses are joined only with AND. For example, two parameters give
                ' "WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID".
                strSQL &= " WHERE " & Join(arlClauses.ToArray, " AND ")
            End If

            ' The caller owns the connection and transaction; this method never commits or rolls
            ' back the transaction. The transaction must be the one running on this connection. If
            ' the connection is closed and no transaction is given, the adapter opens it for the
            ' fill and closes it again.
            Using scmdGet As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds and covers running the query during the fill.
                scmdGet.CommandTimeout = 30

                ' These are the caller's own SqlParameter objects. ADO.NET lets a parameter belong
                ' to only one command's collection, so callers must build new parameters for each
                ' call rather than reuse ones passed to an earlier call.
                scmdGet.Parameters.AddRange(aspParams)

                ' ** Create a DataAdapter & DataSet.
                Using sdaGet As New SqlClient.SqlDataAdapter(scmdGet)

                    ' A new typed dataset is built on every call, so results never mix with
                    ' earlier calls. When nothing matches, the caller gets a dataset with no rows
                    ' rather than Nothing. If the fill fails, no partial dataset is returned.
                    GetDataSet = New clsDsPalletDetails
                    ' ** Fill datset with any matching records from the server
                    sdaGet.Fill(GetDataSet, "PalletDetails")

                End Using
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so an abort is not turned into an
            ' ApplicationException. This catch must stay ahead of the general one, which would
            ' otherwise catch the abort first.
            Throw
        Catch Exp As Exception

            ' Every other failure, including SQL errors and the name check above, is rethrown as
            ' an ApplicationException with the original as InnerException. Callers looking for
            ' SqlException details must read InnerException.
            Throw New ApplicationException("clsDbPalletDetails.GetDataSet: Error retrieving data from table ""PalletDetails"": " & Exp.Message, Exp)

        End Try

    End Function
#End Region

#Region " GetDataSet Sort Function with no parameters "
    ' **
    ' ** GetDataSet sort function without any parameters
    ' **
    Overloads Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPalletDetails

        Try
            Dim strSQL As String
            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"

            ' ** Adds parameters to the statement if any were added as parameters to GetDataSet()
            ' ** Loops through all the paramters passed into GetDataSet and put together the WHERE clause
            ' ** Parameters will be added in the form of:
            ' ** WHERE [field1] = @field1 AND [field2] = @field2 ...
            Dim arlClauses As New Collections.Generic.List(Of String)
            For Each spParameter As SqlClient.SqlParameter In aspParams
                ' ** Use the [] to escape illegal characters that may accidently be in the 
                ' ** field names and remove any [] characters already in field name
                ' ** (i.e. "[" & Replace(spParameter.Name, "[" or "]", "") & "] = " & Name

                ' ** If the first character is not an "@" then throw an exeption because this is
                ' ** an error that may not always be apparent.  If the parameters don't start
                ' ** with a "@" then they will not get inserted into the where clause
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                arlClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next
            If arlClauses.Count > 0 Then
                ' The joined clauses are added before ORDER BY, because SQL requires ORDER BY to
                ' come after WHERE.
                strSQL &= " WHERE " & Join(arlClauses.ToArray, " AND ")
            End If

            ' The order text goes into the SQL as raw text after WHERE, so it must be a valid
            ' column list such as "[fldPalletID] DESC".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdGet As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdGet.CommandTimeout = 30

                scmdGet.Parameters.AddRange(aspParams)

                ' ** Create a DataAdapter & DataSet.
                Using sdaGet As New SqlClient.SqlDataAdapter(scmdGet)

                    GetDataSetSort = New clsDsPalletDetails
                    ' ** Fill datset with any matching records from the server
                    sdaGet.Fill(GetDataSetSort, "PalletDetails")

                End Using
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception

            ' This message reads GetDataSet for the sort and Like variants as well. The stack
            ' trace tells the variants apart.
            Throw New ApplicationException("clsDbPalletDetails.GetDataSet: Error retrieving data from table ""PalletDetails"": " & Exp.Message, Exp)

        End Try

    End Function
#End Region

#Region " GetDataSetLike Function with Search Parameters "

    ' **
    ' ** GetDataSet function with Search parameters
    ' **
    Overloads Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPalletDetails

        Try
            Dim strSQL As String
            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"

            ' ** Adds parameters to the statement if any were added as parameters to GetDataSet()
            ' ** Loops through all the paramters passed into GetDataSet and put together the WHERE clause
            ' ** Parameters will be added in the form of:
            ' ** WHERE [field1] = @field1 AND [field2] LIKE @field2 ...
            Dim arlClauses As New Collections.Generic.List(Of String)
            For Each spParameter As SqlClient.SqlParameter In aspParams
                ' ** Use the [] to escape illegal characters that may accidently be in the 
                ' ** field names and remove any [] characters already in field name
                ' ** (i.e. "[" & Replace(spParameter.Name, "[" or "]", "") & "] = " & Name

                ' ** If the first character is not an "@" then throw an exeption because this is
                ' ** an error that may not always be apparent.  If the parameters don't start
                ' ** with a "@" then they will not get inserted into the where clause
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' Only string values get LIKE, so the caller supplies any wildcards, such as
                ' "12%". A string with no wildcard behaves as an exact match. Numbers, dates,
                ' DBNull and Nothing take the "=" branch, and "= NULL" matches no rows, so a null
                ' value returns an empty result.
                If TypeOf spParameter.Value Is String Then
                    arlClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                Else
                    arlClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If
            Next
            If arlClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(arlClauses.ToArray, " AND ")
            End If

            Using scmdGet As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdGet.CommandTimeout = 30

                ' The parameters are added only after the text is built. Each name in the text
                ' needs a parameter with the same name, so the two must stay in step.
                scmdGet.Parameters.AddRange(aspParams)

                ' ** Create a DataAdapter & DataSet.
                Using sdaGet As New SqlClient.SqlDataAdapter(scmdGet)

                    GetDataSetLike = New clsDsPalletDetails
                    ' ** Fill datset with any matching records from the server
                    sdaGet.Fill(GetDataSetLike, "PalletDetails")

                End Using
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception

            Throw New ApplicationException("clsDbPalletDetails.GetDataSet: Error retrieving data from table ""PalletDetails"": " & Exp.Message, Exp)

        End Try

    End Function
#End Region

#Region " GetDataSet Sort Function with Search Parameters "
    ' **
    ' ** GetDataSet sort function with Search parameters
    ' **
    Overloads Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPalletDetails

        Try
            Dim strSQL As String
            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"

            ' ** Adds parameters to the statement if any were added as parameters to GetDataSet()
            ' ** Loops through all the paramters passed into GetDataSet and put together the WHERE clause
            ' ** Parameters will be added in the form of:
            ' ** WHERE [field1] = @field1 AND [field2] LIKE @field2 ...
            Dim arlClauses As New Collections.Generic.List(Of String)
            For Each spParameter As SqlClient.SqlParameter In aspParams
                ' ** Use the [] to escape illegal characters that may accidently be in the 
                ' ** field names and remove any [] characters already in field name
                ' ** (i.e. "[" & Replace(spParameter.Name, "[" or "]", "") & "] = " & Name

                ' ** If the first character is not an "@" then throw an exeption because this is
                ' ** an error that may not always be apparent.  If the parameters don't start
                ' ** with a "@" then they will not get inserted into the where clause
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' Strings get LIKE, so the caller supplies any wildcards. Other values, DBNull and
                ' Nothing included, get "=", which never matches NULL.
                If TypeOf spParameter.Value Is String Then
                    arlClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                Else
                    arlClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If
            Next
            If arlClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(arlClauses.ToArray, " AND ")
            End If

            ' The order text is raw SQL. It must name valid columns, and it must come after the
            ' WHERE clause built above.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdGet As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdGet.CommandTimeout = 30

                scmdGet.Parameters.AddRange(aspParams)

                ' ** Create a DataAdapter & DataSet.
                Using sdaGet As New SqlClient.SqlDataAdapter(scmdGet)

                    GetDataSetLikeSort = New clsDsPalletDetails
                    ' ** Fill datset with any matching records from the server
                    sdaGet.Fill(GetDataSetLikeSort, "PalletDetails")

                End Using
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception

            Throw New ApplicationException("clsDbPalletDetails.GetDataSet: Error retrieving data from table ""PalletDetails"": " & Exp.Message, Exp)

        End Try

    End Function
#End Region

#Region " GetDataSet Function with Complete Primary Key "

    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldPalletID As Int64, ByVal lngfldTransactionID As Int64) As clsDsPalletDetails

        Try
            Dim strSQL As String
            ' Both key values are bound as parameters, not joined into the text. AddWithValue
            ' infers bigint from the Int64 arguments.
            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails] WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID"

            Using scmdGet As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdGet.CommandTimeout = 30

                scmdGet.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                scmdGet.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

                ' ** Create a DataAdapter & DataSet.
                Using sdaGet As New SqlClient.SqlDataAdapter(scmdGet)

                    ' The result holds the rows matching both key values, or no rows when the pair
                    ' is not found.
                    GetDataSet = New clsDsPalletDetails
                    ' ** Fill datset with any matching records from the server
                    sdaGet.Fill(GetDataSet, "PalletDetails")

                End Using
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception

            Throw New ApplicationException("clsDbPalletDetails.GetDataSet: Error retrieving data from table ""PalletDetails"": " & Exp.Message, Exp)

        End Try

    End Function

    ''' <summary>
    ''' This runs the same query as the key overload of GetDataSet and returns the same result. Only
    ''' the method name in the error text differs.
    ''' </summary>
    Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldPalletID As Int64, ByVal lngfldTransactionID As Int64) As clsDsPalletDetails

        Try
            Dim strSQL As String
            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails] WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID"

            Using scmdGet As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdGet.CommandTimeout = 30

                scmdGet.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                scmdGet.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

                ' ** Create a DataAdapter & DataSet.
                Using sdaGet As New SqlClient.SqlDataAdapter(scmdGet)

                    GetRecord = New clsDsPalletDetails
                    ' ** Fill datset with any matching records from the server
                    sdaGet.Fill(GetRecord, "PalletDetails")

                End Using
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception

            Throw New ApplicationException("clsDbPalletDetails.GetRecord: Error retrieving data from table ""PalletDetails"": " & Exp.Message, Exp)

        End Try

    End Function

#End Region

#Region " GetRecord Functions with Partial Primary Key "

#Region " GetRecord Function with Partial Primary Key "
    ' **
    ' ** GetRecord function retrieves single record using the primary key of the table
    ' ** Records are retrieved using the primary key.  This overloaded version
    ' ** of the GetRecord function allows you to specify all the primary
    ' ** key fields.  Put together the strSQL statement and add parameters.
    ' **
    Overloads Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPalletDetails

        ' Despite the GetRecord name, every row matching the given columns is returned. Nothing
        ' limits the result to a single row, and with no parameters the whole table comes back.
        Try
            Dim strSQL As String
            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"

            ' ** Adds parameters to the statement if any were added as parameters to GetDataSet()
            ' ** Loops through all the paramters passed into GetDataSet and put together the WHERE clause
            ' ** Parameters will be added in the form of:
            ' ** WHERE [field1] = @field1 AND [field2] = @field2 ...
            Dim arlClauses As New Collections.Generic.List(Of String)
            For Each spParameter As SqlClient.SqlParameter In aspParams
                ' ** Use the [] to escape illegal characters that may accidently be in the 
                ' ** field names and remove any [] characters already in field name
                ' ** (i.e. "[" & Replace(spParameter.Name, "[" or "]", "") & "] = " & Name

                ' ** If the first character is not an "@" then throw an exeption because this is
                ' ** an error that may not always be apparent.  If the parameters don't start
                ' ** with a "@" then they will not get inserted into the where clause
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                ' An equality test only; string values are not matched with LIKE here, unlike
                ' GetRecordLike.
                arlClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next
            If arlClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(arlClauses.ToArray, " AND ")
            End If

            Using scmdGet As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdGet.CommandTimeout = 30
                ' The caller's parameter objects join this command's collection, and a parameter
                ' already used on another command is rejected.
                scmdGet.Parameters.AddRange(aspParams)

                ' ** Create a DataAdapter & DataSet.
                Using sdaGet As New SqlClient.SqlDataAdapter(scmdGet)

                    GetRecord = New clsDsPalletDetails
                    ' ** Fill datset with any matching records from the server
                    sdaGet.Fill(GetRecord, "PalletDetails")

                End Using
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception

            Throw New ApplicationException("clsDbPalletDetails.GetRecord: Error retrieving data from table ""PalletDetails"": " & Exp.Message, Exp)

        End Try

    End Function
#End Region

#Region " GetRecordLike Function with Search Parameters "
    ' **
    ' ** GetRecord function with Search parameters
    ' **
    Overloads Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPalletDetails

        Try
            Dim strSQL As String
            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"

            ' ** Adds parameters to the statement if any were added as parameters to GetRecordLike()
            ' ** Parameters will be added in the form of:
            ' ** WHERE [field1] = @field1 AND [field2] LIKE @field2 ...
            Dim arlClauses As New Collections.Generic.List(Of String)
            For Each spParameter As SqlClient.SqlParameter In aspParams
                ' ** If the first character is not an "@" then throw an exeption because this is
                ' ** an error that may not always be apparent.  If the parameters don't start
                ' ** with a "@" then they will not get inserted into the where clause
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' Same rule as the other Like methods: strings get LIKE with caller-supplied
                ' wildcards, and any other value, null included, gets "=".
                If TypeOf spParameter.Value Is String Then
                    arlClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                Else
                    arlClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If
            Next
            If arlClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(arlClauses.ToArray, " AND ")
            End If

            Using scmdGet As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdGet.CommandTimeout = 30
                ' The same rule applies here: pass new parameter objects for each call.
                scmdGet.Parameters.AddRange(aspParams)

                ' ** Create a DataAdapter & DataSet.
                Using sdaGet As New SqlClient.SqlDataAdapter(scmdGet)

                    GetRecordLike = New clsDsPalletDetails
                    ' ** Fill datset with any matching records from the server
                    sdaGet.Fill(GetRecordLike, "PalletDetails")

                End Using
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception

            Throw New ApplicationException("clsDbPalletDetails.GetRecord: Error retrieving data from table ""PalletDetails"": " & Exp.Message, Exp)

        End Try

    End Function
#End Region

#End Region

#End Region ' End of GetDataSet Functions

    ' *********************************************************************
    ' *
    ' * Datalayer functions that fill a passed in data set
    ' *
    ' *********************************************************************
#Region " Fill Functions "

#Region " Fill function with no parameters "
    ' **
    ' ** Fill function without any parameters
    ' **
    Overloads Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        Try
            Dim strSQL As String
            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"

            ' The Fill methods open their own connection from the global connection string. They
            ' take no part in any transaction the caller holds, and the caller's dataset is the
            ' only output.
            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

                scnConnection.Open()

                ' ** Create a DataAdapter & DataSet.
                Using scmdGet As New SqlClient.SqlCommand(strSQL, scnConnection)

                    scmdGet.CommandTimeout = 30
                    ' Fill adds rows to the caller's PalletDetails table and creates the table if
                    ' it is missing. Existing rows are kept: rows with a matching primary key are
                    ' refreshed, and without a key, repeated calls add duplicate rows.
                    Using sdaGet As New SqlClient.SqlDataAdapter(scmdGet)

                        ' ** Fill datset with any matching records from the server
                        sdaGet.Fill(dsDataSet, "PalletDetails")

                        ' ** Must explicitly close connection for update.
                    End Using
                End Using
                ' Close returns the connection to the pool. If an exception skips this line, End
                ' Using still disposes and closes the connection.
                scnConnection.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception

            Throw New ApplicationException("clsDbPalletDetails.Fill: Error retrieving data from table ""PalletDetails"": " & Exp.Message, Exp)

        End Try

    End Sub
#End Region

#Region " Fill Sort function with no parameters "
    ' **
    ' ** Fill sort function without any parameters
    ' **
    Overloads Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

        Try
            Dim strSQL As String
            ' With no filter, the order text is appended straight after the table name. It must be
            ' a valid column list, or the statement fails on the server; an empty one leaves the
            ' rows unsorted.
            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails] ORDER BY " & OrderByTerm(strOrderBy)

            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

                scnConnection.Open()

                ' ** Create a DataAdapter & DataSet.
                Using scmdGet As New SqlClient.SqlCommand(strSQL, scnConnection)

                    scmdGet.CommandTimeout = 30
                    Using sdaGet As New SqlClient.SqlDataAdapter(scmdGet)

                        ' ** Fill datset with any matching records from the server
                        sdaGet.Fill(dsDataSet, "PalletDetails")

                        ' ** Must explicitly close connection for update.
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception

            ' All the Fill variants share this message text. The inner exception carries the
            ' server's actual error.
            Throw New ApplicationException("clsDbPalletDetails.Fill: Error retrieving data from table ""PalletDetails"": " & Exp.Message, Exp)

        End Try

    End Sub
#End Region

#Region " Fill Function with Search Parameters "

    ' **
    ' ** Fill function with Search parameters
    ' **
    Overloads Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSQL As String
            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"

            ' ** Adds parameters to the statement if any were added as parameters to GetDataSet()
            ' ** Loops through all the paramters passed into GetDataSet and put together the WHERE clause
            ' ** Parameters will be added in the form of:
            ' ** WHERE [field1] = @field1 AND [field2] = @field2 ...
            Dim arlClauses As New Collections.Generic.List(Of String)
            For Each spParameter As SqlClient.SqlParameter In aspParams
                ' ** Use the [] to escape illegal characters that may accidently be in the 
                ' ** field names and remove any [] characters already in field name
                ' ** (i.e. "[" & Replace(spParameter.Name, "[" or "]", "") & "] = " & Name

                ' ** If the first character is not an "@" then throw an exeption because this is
                ' ** an error that may not always be apparent.  If the parameters don't start
                ' ** with a "@" then they will not get inserted into the where clause
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                arlClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next
            If arlClauses.Count > 0 Then
                ' With no parameters every row is loaded into the caller's dataset.
                strSQL &= " WHERE " & Join(arlClauses.ToArray, " AND ")
            End If

            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

                scnConnection.Open()

                ' ** Create a DataAdapter & DataSet.
                Using scmdGet As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmdGet.CommandTimeout = 30
                    ' The caller's parameter objects are attached here. Pass fresh ones on each
                    ' call, because a parameter can belong to only one command.
                    scmdGet.Parameters.AddRange(aspParams)

                    Using sdaGet As New SqlClient.SqlDataAdapter(scmdGet)

                        ' ** Fill datset with any matching records from the server
                        sdaGet.Fill(dsDataSet, "PalletDetails")

                        ' ** Must explicitly close connection for update.
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception

            Throw New ApplicationException("clsDbPalletDetails.Fill: Error retrieving data from table ""PalletDetails"": " & Exp.Message, Exp)

        End Try

    End Sub
#End Region

#Region " Fill Sort Function with Search Parameters "
    ' **
    ' ** Fill sort function with Search parameters
    ' **
    Overloads Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSQL As String
            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"

            ' ** Adds parameters to the statement if any were added as parameters to GetDataSet()
            ' ** Loops through all the paramters passed into GetDataSet and put together the WHERE clause
            ' ** Parameters will be added in the form of:
            ' ** WHERE [field1] = @field1 AND [field2] = @field2 ...
            Dim arlClauses As New Collections.Generic.List(Of String)
            For Each spParameter As SqlClient.SqlParameter In aspParams
                ' ** Use the [] to escape illegal characters that may accidently be in the 
                ' ** field names and remove any [] characters already in field name
                ' ** (i.e. "[" & Replace(spParameter.Name, "[" or "]", "") & "] = " & Name

                ' ** If the first character is not an "@" then throw an exeption because this is
                ' ** an error that may not always be apparent.  If the parameters don't start
                ' ** with a "@" then they will not get inserted into the where clause
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                arlClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next
            If arlClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(arlClauses.ToArray, " AND ")
            End If

            ' The order text must follow the WHERE clause, so this step stays after the clauses
            ' are joined.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

                scnConnection.Open()

                ' ** Create a DataAdapter & DataSet.
                Using scmdGet As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmdGet.CommandTimeout = 30
                    scmdGet.Parameters.AddRange(aspParams)

                    Using sdaGet As New SqlClient.SqlDataAdapter(scmdGet)

                        ' ** Fill datset with any matching records from the server
                        sdaGet.Fill(dsDataSet, "PalletDetails")

                        ' ** Must explicitly close connection for update.
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception

            Throw New ApplicationException("clsDbPalletDetails.Fill: Error retrieving data from table ""PalletDetails"": " & Exp.Message, Exp)

        End Try

    End Sub
#End Region

#Region " Fill Function with Search Parameters for 'Like' Searches "

    ' **
    ' ** Fill function with Search parameters
    ' **
    Overloads Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSQL As String
            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"

            ' ** Adds parameters to the statement if any were added as parameters to GetDataSet()
            ' ** Loops through all the paramters passed into GetDataSet and put together the WHERE clause
            ' ** Parameters will be added in the form of:
            ' ** WHERE [field1] = @field1 AND [field2] LIKE @field2 ...
            Dim arlClauses As New Collections.Generic.List(Of String)
            For Each spParameter As SqlClient.SqlParameter In aspParams
                ' ** Use the [] to escape illegal characters that may accidently be in the 
                ' ** field names and remove any [] characters already in field name
                ' ** (i.e. "[" & Replace(spParameter.Name, "[" or "]", "") & "] = " & Name

                ' ** If the first character is not an "@" then throw an exeption because this is
                ' ** an error that may not always be apparent.  If the parameters don't start
                ' ** with a "@" then they will not get inserted into the where clause
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' Only string values are matched with LIKE, so wildcards come from the caller. A
                ' null value takes "=" and matches no rows.
                If TypeOf spParameter.Value Is String Then
                    arlClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                Else
                    arlClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If
            Next
            If arlClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(arlClauses.ToArray, " AND ")
            End If

            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

                scnConnection.Open()

                ' ** Create a DataAdapter & DataSet.
                Using scmdGet As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmdGet.CommandTimeout = 30
                    scmdGet.Parameters.AddRange(aspParams)

                    Using sdaGet As New SqlClient.SqlDataAdapter(scmdGet)

                        ' ** Fill datset with any matching records from the server
                        sdaGet.Fill(dsDataSet, "PalletDetails")

                        ' ** Must explicitly close connection for update.
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception

            Throw New ApplicationException("clsDbPalletDetails.Fill: Error retrieving data from table ""PalletDetails"": " & Exp.Message, Exp)

        End Try

    End Sub
#End Region

#Region " Fill Sort Function with Search Parameters for 'Like' Searches "

    ' **
    ' ** Fill sort function with Search parameters
    ' **
    Overloads Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSQL As String
            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"

            ' ** Adds parameters to the statement if any were added as parameters to GetDataSet()
            ' ** Loops through all the paramters passed into GetDataSet and put together the WHERE clause
            ' ** Parameters will be added in the form of:
            ' ** WHERE [field1] = @field1 AND [field2] LIKE @field2 ...
            Dim arlClauses As New Collections.Generic.List(Of String)
            For Each spParameter As SqlClient.SqlParameter In aspParams
                ' ** Use the [] to escape illegal characters that may accidently be in the 
                ' ** field names and remove any [] characters already in field name
                ' ** (i.e. "[" & Replace(spParameter.Name, "[" or "]", "") & "] = " & Name

                ' ** If the first character is not an "@" then throw an exeption because this is
                ' ** an error that may not always be apparent.  If the parameters don't start
                ' ** with a "@" then they will not get inserted into the where clause
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                If TypeOf spParameter.Value Is String Then
                    arlClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                Else
                    arlClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If
            Next
            If arlClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(arlClauses.ToArray, " AND ")
            End If

            ' The order text is appended as raw SQL after the clauses.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

                scnConnection.Open()

                ' ** Create a DataAdapter & DataSet.
                Using scmdGet As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmdGet.CommandTimeout = 30
                    scmdGet.Parameters.AddRange(aspParams)

                    Using sdaGet As New SqlClient.SqlDataAdapter(scmdGet)

                        ' ** Fill datset with any matching records from the server
                        sdaGet.Fill(dsDataSet, "PalletDetails")

                        ' ** Must explicitly close connection for update.
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception

            Throw New ApplicationException("clsDbPalletDetails.Fill: Error retrieving data from table ""PalletDetails"": " & Exp.Message, Exp)

        End Try

    End Sub
#End Region

#Region " Fill Function with Complete Primary Key "
    ' **
    ' ** Fill function retrieves single record using the primary key of the table
    ' ** Records are retrieved using the primary key.  This overloaded version
    ' ** of the Fill function allows you to specify all the primary
    ' ** key fields.  Put together the strSQL statement and add parameters.
    ' **
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldPalletID As Int64, ByVal lngfldTransactionID As Int64)

        Try
            Dim strSQL As String
            ' Both key columns are always filtered, so this adds at most the rows for one key pair
            ' to the caller's table.
            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails] WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID"

            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

                scnConnection.Open()

                ' ** Create a DataAdapter & DataSet.
                Using scmdGet As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmdGet.CommandTimeout = 30
                    ' The Int64 arguments are bound as bigint parameters, and the key values are
                    ' never written into the SQL text.
                    scmdGet.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                    scmdGet.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

                    Using sdaGet As New SqlClient.SqlDataAdapter(scmdGet)

                        ' ** Fill datset with any matching records from the server
                        sdaGet.Fill(dsDataSet, "PalletDetails")

                        ' ** Must explicitly close connection for update.
                    End Using
                End Using
                ' The connection is closed before End Using. Disposing it also closes it when an
                ' exception skips this line.
                scnConnection.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception

            Throw New ApplicationException("clsDbPalletDetails.Fill: Error retrieving data from table ""PalletDetails"": " & Exp.Message, Exp)

        End Try

    End Sub
#End Region

#End Region ' End of Fill Functions

End Class
