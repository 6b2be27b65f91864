Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPalletStockDetails

#Region "Retrieving Single DataRow"

    ''' <summary>
    ''' Gets a clsDrPalletStockDetails object matching the data found in the database given a
    ''' valid SqlConnection to use.  If matching data was not found returns Nothing.
    ''' </summary>
    ''' <param name="scConnection">A valid, open SqlConnection that will be used to retrieve an Object from the database.</param>
    ''' <param name="aspParams">One or more SqlParameter objects containing Columns->Values to find data by.</param>
    ''' <returns>A matching clsDrPalletStockDetails object if a match was found, otherwise returns Nothing.</returns>
    ''' <exception  cref="ThreadAbortException">Exception raised when a page terminates the thread with 
    ''' Response.End() or Response.Redirect()</exception>
    ''' <exception cref="System.ApplicationException">Thrown when the data access code fails.</exception>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrPalletStockDetails

        ' Returns the first row matched by a WHERE clause built from aspParams. String values
        ' are compared with LIKE and all other values with =. The query has no ORDER BY, so
        ' when several rows match, the server decides which one comes first. The result is
        ' Nothing when no row matches.
        Dim drMatch As clsDrPalletStockDetails = Nothing
        Try

            Dim strSQL As String
            Dim sqlParam As SqlParameter

            Dim strColumnBeingSearched As New List(Of String)()

            strSQL = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"

            For Each sqlParam In aspParams
                ' Each parameter name does two jobs. Without its '@' it becomes the column
                ' name, and with it it is the placeholder. A name without the prefix is
                ' rejected before any SQL is sent, so the WHERE text and the parameter
                ' collection cannot disagree.
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If

                ' The choice depends on the runtime type of Value, not on SqlDbType. A String
                ' value gets LIKE. DBNull, numbers and dates get =. A string held in a
                ' parameter whose Value has not been set yet is therefore compared with =.
                If TypeOf sqlParam.Value Is System.String Then
                    ' For example, "@fldTransactionID" produces "[fldTransactionID] LIKE
                    ' @fldTransactionID". Trim removes '@' from both ends of the name. No
                    ' wildcards are added here, so the caller must put % or _ in the value to
                    ' get a partial match.
                    strColumnBeingSearched.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sqlParam.ParameterName)
                Else
                    strColumnBeingSearched.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
                End If

            Next sqlParam

            ' With no parameters there is no WHERE clause, so the first row of the whole table
            ' is returned.
            If strColumnBeingSearched.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumnBeingSearched.ToArray(), " AND ")
            End If

            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30
                ' A SqlParameter can belong to only one command's collection at a time. Pass
                ' parameter objects that are not already attached to another command.
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlDataAdapter(scmdSelect)
                    Using dtPalletStockDetails As New clsDtPalletStockDetails
                        sdaSelect.Fill(dtPalletStockDetails)
                        ' Only the first row is kept. The cast relies on the typed table
                        ' producing clsDrPalletStockDetails rows. The returned row still
                        ' refers to its table after the Using block ends.
                        If dtPalletStockDetails.Rows.Count > 0 Then
                            drMatch = CType(dtPalletStockDetails.Rows(0), clsDrPalletStockDetails)
                        End If
                    End Using

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort is not wrapped in an ApplicationException
            ' by the general handler below.
            Throw

        Catch ex As Exception
            ' Every other failure, including a rejected parameter name, a SQL error or a
            ' timeout, is wrapped. The original exception is kept as InnerException.
            Throw New ApplicationException("clsDbPalletStockDetails.GetDataRow: " & _
                        "Error retrieving data from table ""PalletStockDetails"": " & ex.Message, ex)

        End Try

        Return drMatch

    End Function


    ''' <summary>
    ''' Gets a clsDrPalletStockDetails object matching the data found for the Primary Key values given a
    ''' valid, open SqlConnection.  If matching data was not found returns Nothing.
    ''' </summary>
    ''' <param name="scConnection">A valid, open SqlConnection that will be used to retrieve an Object from the database.</param>
    ''' <returns>A matching clsDrPalletStockDetails object if a match was found, otherwise returns Nothing.</returns>
    ''' <exception  cref="ThreadAbortException">Exception raised when a page terminates the thread with 
    ''' Response.End() or Response.Redirect()</exception>
    ''' <exception cref="System.ApplicationException">Thrown when the data access code fails.</exception>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
        ByVal lngfldPalletStockID As Long, _
        ByVal lngfldTransactionID As Long, _
        ByVal dtfldPalletStockDateTime As DateTime _
        ) As clsDrPalletStockDetails

        ' Looks up a single row by the three-part key of fldPalletStockID, fldTransactionID
        ' and fldPalletStockDateTime. All three must match exactly. The result is Nothing when
        ' no row has that key.
        Dim drMatch As clsDrPalletStockDetails = Nothing
        Try

            Dim strSQL As String

            ' The key values are passed only as parameters. The SQL text is fixed, so its
            ' shape does not depend on the input.
            strSQL = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails] " & _
                    "WHERE [fldPalletStockID] = @fldPalletStockID AND [fldTransactionID] = @fldTransactionID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30

                ' AddWithValue infers the SQL type from the .NET type. Long is sent as bigint
                ' and DateTime as datetime. The date and time must equal the stored value to
                ' that precision, or no row is found.
                scmdSelect.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                scmdSelect.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                scmdSelect.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)

                Using sdaSelect As New SqlDataAdapter(scmdSelect)
                    Using dtPalletStockDetails As New clsDtPalletStockDetails
                        sdaSelect.Fill(dtPalletStockDetails)
                        If dtPalletStockDetails.Rows.Count > 0 Then
                            drMatch = CType(dtPalletStockDetails.Rows(0), clsDrPalletStockDetails)
                        End If
                    End Using

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort is not wrapped in an ApplicationException.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStockDetails.GetDataRow: " & _
               "Error retrieving data from table ""PalletStockDetails"": " & ex.Message, ex)

        End Try

        Return drMatch

    End Function
#End Region

#Region "Retrieving Multiple DataRows"

    ''' <summary>
    ''' Retrieves all data from table PalletStockDetails that corresponds to the SQL that 
    ''' is executed and returns it within a clsDtPalletStockDetails object.  If no data is found 
    ''' this function will still return a valid clsDtPalletStockDetails object, but with no rows.  
    ''' This function retrieves ALL rows from the database table every time (not very scalable).
    ''' </summary>
    ''' <param name="scConnection">A valid, open SqlConnection that will be used to retrieve an Object from the database.</param>
    ''' <returns>A clsDtPalletStockDetails object that contains the data retrieved from the database.</returns>
    ''' <exception  cref="ThreadAbortException">Exception raised when a page terminates the thread with 
    ''' Response.End() or Response.Redirect()</exception>
    ''' <exception cref="System.ApplicationException">Thrown when the data access code fails.</exception>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtPalletStockDetails

        ' Reads every row of PalletStockDetails, in no guaranteed order. An empty table gives
        ' an empty clsDtPalletStockDetails, never Nothing.
        Dim dtResults As clsDtPalletStockDetails

        Try
            Dim strSQL As String

            strSQL = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"

            Using scmdToExecute As New SqlCommand(strSQL, scConnection)
                ' Thirty seconds. If the read runs longer, the timeout error surfaces as the
                ' wrapped ApplicationException below.
                scmdToExecute.CommandTimeout = 30
                Using sdaSelect As New SqlDataAdapter(scmdToExecute)
                    dtResults = New clsDtPalletStockDetails
                    ' SqlDataAdapter.Fill opens the connection itself if it is closed and
                    ' restores that state afterwards. An open connection is left open.
                    sdaSelect.Fill(dtResults)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStockDetails.GetDataTable: " & _
                    "Error retrieving data from table ""PalletStockDetails"": " & ex.Message, ex)
        End Try

        Return dtResults

    End Function
    ''' <summary>
    ''' Retrieves all data from table PalletStockDetails that corresponds to the SQL that 
    ''' is executed and returns it within a clsDtPalletStockDetails object.  If no data is found 
    ''' this function will still return a valid clsDtPalletStockDetails object, but with no rows.  
    ''' This function retrieves ALL rows from the database table every time (not very scalable).
    ''' </summary>
    ''' <param name="strOrderBy">A string containing the names of the columns to ORDER BY in a 
    ''' comma-delimited list</param>
    ''' <param name="scConnection">A valid, open SqlConnection that will be used to retrieve an Object from the database.</param>
    ''' <returns>A clsDtPalletStockDetails object that contains the data retrieved from the database.</returns>
    ''' <exception  cref="ThreadAbortException">Exception raised when a page terminates the thread with 
    ''' Response.End() or Response.Redirect()</exception>
    ''' <exception cref="System.ApplicationException">Thrown when the data access code fails.</exception>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtPalletStockDetails

        ' Reads every row, sorted by the caller's ORDER BY text. An empty table gives an empty
        ' table object, never Nothing.
        Dim dtResults As clsDtPalletStockDetails

        Try
            Dim strSQL As String

            ' ORDER BY cannot be passed as a parameter, so the text is checked instead. Only
            ' column names, each with an optional ASC or DESC, are accepted. For example,
            ' "[fldPalletStockDateTime] DESC, fldTransactionID" passes. Any text containing a
            ' quote, semicolon, dash or parenthesis is refused before the command is built.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' The checked text is appended as it stands. Column names in it must exist in
            ' PalletStockDetails or the server rejects the query.
            strSQL = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails] " & _
                    "ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdToExecute As New SqlCommand(strSQL, scConnection)
                scmdToExecute.CommandTimeout = 30
                Using sdaSelect As New SqlDataAdapter(scmdToExecute)
                    dtResults = New clsDtPalletStockDetails
                    sdaSelect.Fill(dtResults)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStockDetails.GetDataTable: " & _
                    "Error retrieving data from table ""PalletStockDetails"": " & ex.Message, ex)
        End Try

        Return dtResults

    End Function

    ''' <summary>
    ''' Retrieves all data from table PalletStockDetails that corresponds to the SQL that 
    ''' is executed, that also matches any criteria in the WHERE clause as defined by 
    ''' the SqlParameter array aspParams, and returns it within a clsDtPalletStockDetails object.  
    ''' If no data is found this function will still return a valid clsDtPalletStockDetails object, 
    ''' but with no rows.
    ''' </summary>
    ''' <param name="scConnection">A valid, open SqlConnection that will be used to retrieve an Object from the database.</param>
    ''' <param name="aspParams">One or more SqlParameter objects containing Columns->Values to find data by.</param>
    ''' <returns>A clsDtPalletStockDetails object that contains the data retrieved from the database.</returns>
    ''' <exception  cref="ThreadAbortException">Exception raised when a page terminates the thread with 
    ''' Response.End() or Response.Redirect()</exception>
    ''' <exception cref="System.ApplicationException">Thrown when the data access code fails.</exception>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtPalletStockDetails

        ' Returns the rows where every parameter's column equals its value, with the
        ' conditions joined by AND. No parameters means every row. No match gives an empty
        ' table object.
        Dim dtResults As clsDtPalletStockDetails

        Try
            Dim strSQL As String
            Dim sqlParam As SqlParameter

            Dim strColumnBeingSearched As New List(Of String)()

            strSQL = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"

            For Each sqlParam In aspParams
                ' The name without '@' is the column and the name with it is the placeholder.
                ' A missing prefix is refused before anything is sent.
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                ' This overload always uses =, strings included. For example,
                ' "@fldTransactionID" becomes "[fldTransactionID] = @fldTransactionID". Use
                ' GetDataTableLike for pattern matching.
                strColumnBeingSearched.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
            Next sqlParam

            ' The WHERE clause is only added when at least one parameter was given.
            If strColumnBeingSearched.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumnBeingSearched.ToArray(), " AND ")
            End If

            Using scmdToExecute As New SqlCommand(strSQL, scConnection)
                scmdToExecute.CommandTimeout = 30
                ' Each SqlParameter can be in only one command's collection at a time, so pass
                ' objects that are not already attached elsewhere.
                scmdToExecute.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlDataAdapter(scmdToExecute)
                    dtResults = New clsDtPalletStockDetails
                    sdaSelect.Fill(dtResults)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStockDetails.GetDataTable: " & _
                    "Error retrieving data from table ""PalletStockDetails"": " & ex.Message, ex)
        End Try

        Return dtResults

    End Function

    ''' <summary>
    ''' Retrieves all data from table PalletStockDetails that corresponds to the SQL that 
    ''' is executed, that also matches any criteria in the WHERE clause as defined by 
    ''' the SqlParameter array aspParams, and returns it within a clsDtPalletStockDetails object.  
    ''' If no data is found this function will still return a valid clsDtPalletStockDetails object, 
    ''' but with no rows.
    ''' </summary>
    ''' <param name="strOrderBy">A string containing the names of the columns to ORDER BY in a 
    ''' comma-delimited list</param>
    ''' <param name="scConnection">A valid, open SqlConnection that will be used to retrieve an Object from the database.</param>
    ''' <param name="aspParams">One or more SqlParameter objects containing Columns->Values to find data by.</param>
    ''' <returns>A clsDtPalletStockDetails object that contains the data retrieved from the database.</returns>
    ''' <exception  cref="ThreadAbortException">Exception raised when a page terminates the thread with 
    ''' Response.End() or Response.Redirect()</exception>
    ''' <exception cref="System.ApplicationException">Thrown when the data access code fails.</exception>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtPalletStockDetails

        ' Equality filter from aspParams followed by the caller's sort order. The WHERE clause
        ' must come before ORDER BY in the SQL, which is why the two pieces are appended in
        ' this order.
        Dim dtResults As clsDtPalletStockDetails

        Try
            Dim strSQL As String
            Dim sqlParam As SqlParameter

            Dim strColumnBeingSearched As New List(Of String)()

            strSQL = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                ' Always =, strings included, joined with AND.
                strColumnBeingSearched.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
            Next sqlParam

            If strColumnBeingSearched.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumnBeingSearched.ToArray(), " AND ")
            End If

            ' Checked before the text is appended, so a refused clause never reaches a
            ' command. Only column names, each with an optional ASC or DESC, pass.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' Appended after any WHERE clause, because SQL requires ORDER BY last.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdToExecute As New SqlCommand(strSQL, scConnection)
                scmdToExecute.CommandTimeout = 30
                scmdToExecute.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlDataAdapter(scmdToExecute)
                    dtResults = New clsDtPalletStockDetails
                    sdaSelect.Fill(dtResults)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStockDetails.GetDataTable: " & _
                    "Error retrieving data from table ""PalletStockDetails"": " & ex.Message, ex)
        End Try

        Return dtResults

    End Function

    ''' <summary>
    ''' Retrieves all data from table PalletStockDetails that corresponds to the SQL that 
    ''' is executed, that also matches any criteria in the WHERE clause as defined by 
    ''' the SqlParameter array aspParams, and returns it within a clsDtPalletStockDetails object.  
    ''' If no data is found this function will still return a valid clsDtPalletStockDetails object, 
    ''' but with no rows.  Unlike most other functions found in this library, this function is using 
    ''' the 'LIKE' syntax for the query, which is great for finding data but could be very slow if using
    ''' the wildcard at the start of the LIKE argument (e.g. WHERE MyColumn LIKE '%SearchString%')  
    ''' If there are non-character parameters then this function behaves the same way as the 
    ''' GetDataTable function that accepts ParamArray aspParams() as SqlParameter.
    ''' </summary>
    ''' <param name="scConnection">A valid, open SqlConnection that will be used to retrieve an Object from the database.</param>
    ''' <param name="aspParams">One or more SqlParameter objects containing Columns->Values to find data by.</param>
    ''' <returns>A clsDtPalletStockDetails object that contains the data retrieved from the database.</returns>
    ''' <exception  cref="ThreadAbortException">Exception raised when a page terminates the thread with 
    ''' Response.End() or Response.Redirect()</exception>
    ''' <exception cref="System.ApplicationException">Thrown when the data access code fails.</exception>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtPalletStockDetails

        ' Like GetDataTable with parameters, except that String values are compared with LIKE.
        ' Non-string values still use =, so a call with no string values returns the same rows
        ' as GetDataTable.
        Dim dtResults As clsDtPalletStockDetails

        Try
            Dim strSQL As String
            Dim sqlParam As SqlParameter

            Dim strColumnBeingSearched As New List(Of String)()

            strSQL = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If

                ' The test is on the runtime type of Value. DBNull or a non-string value falls
                ' through to =.
                If TypeOf sqlParam.Value Is System.String Then
                    ' The value is used unchanged as the pattern. For example, a value of
                    ' "12%" on "@fldTransactionID" gives "[fldTransactionID] LIKE
                    ' @fldTransactionID" and matches values starting with 12. Without % or _
                    ' the caller gets only the values equal to the pattern.
                    strColumnBeingSearched.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sqlParam.ParameterName)
                Else
                    strColumnBeingSearched.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
                End If
            Next sqlParam

            ' No parameters means no WHERE clause, so every row is returned.
            If strColumnBeingSearched.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumnBeingSearched.ToArray(), " AND ")
            End If

            Using scmdToExecute As New SqlCommand(strSQL, scConnection)
                scmdToExecute.CommandTimeout = 30
                scmdToExecute.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlDataAdapter(scmdToExecute)
                    dtResults = New clsDtPalletStockDetails
                    sdaSelect.Fill(dtResults)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStockDetails.GetDataTable: " & _
                    "Error retrieving data from table ""PalletStockDetails"": " & ex.Message, ex)
        End Try

        Return dtResults

    End Function

    ''' <summary>
    ''' Retrieves all data from table PalletStockDetails that corresponds to the SQL that 
    ''' is executed, that also matches any criteria in the WHERE clause as defined by 
    ''' the SqlParameter array aspParams, and returns it within a clsDtPalletStockDetails object.  
    ''' If no data is found this function will still return a valid clsDtPalletStockDetails object, 
    ''' but with no rows.  Unlike most other functions found in this library, this function is using 
    ''' the 'LIKE' syntax for the query, which is great for finding data but could be very slow if using
    ''' the wildcard at the start of the LIKE argument (e.g. WHERE MyColumn LIKE '%SearchString%')  
    ''' If there are non-character parameters then this function behaves the same way as the 
    ''' GetDataTable function that accepts ParamArray aspParams() as SqlParameter.
    ''' </summary>
    ''' <param name="strOrderBy">A string containing the names of the columns to ORDER BY in a 
    ''' comma-delimited list</param>
    ''' <param name="scConnection">A valid, open SqlConnection that will be used to retrieve an Object from the database.</param>
    ''' <param name="aspParams">One or more SqlParameter objects containing Columns->Values to find data by.</param>
    ''' <returns>A clsDtPalletStockDetails object that contains the data retrieved from the database.</returns>
    ''' <exception  cref="ThreadAbortException">Exception raised when a page terminates the thread with 
    ''' Response.End() or Response.Redirect()</exception>
    ''' <exception cref="System.ApplicationException">Thrown when the data access code fails.</exception>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtPalletStockDetails

        ' LIKE filtering as in GetDataTableLike, followed by the caller's sort order.
        Dim dtResults As clsDtPalletStockDetails

        Try
            Dim strSQL As String
            Dim sqlParam As SqlParameter

            Dim strColumnBeingSearched As New List(Of String)()

            strSQL = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If

                ' String values use LIKE and all other values use =. The caller supplies any
                ' wildcards.
                If TypeOf sqlParam.Value Is System.String Then
                    strColumnBeingSearched.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sqlParam.ParameterName)
                Else
                    strColumnBeingSearched.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
                End If
            Next sqlParam

            If strColumnBeingSearched.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumnBeingSearched.ToArray(), " AND ")
            End If

            ' The same character check as the other sort methods is applied before the clause
            ' is appended.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' Appended after the WHERE clause, because ORDER BY must come last.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdToExecute As New SqlCommand(strSQL, scConnection)
                scmdToExecute.CommandTimeout = 30
                scmdToExecute.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlDataAdapter(scmdToExecute)
                    dtResults = New clsDtPalletStockDetails
                    sdaSelect.Fill(dtResults)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStockDetails.GetDataTable: " & _
                    "Error retrieving data from table ""PalletStockDetails"": " & ex.Message, ex)
        End Try

        Return dtResults

    End Function
    ''' <summary>
    ''' Retrieves all data that matches the Primary Key Fields from table PalletStockDetails 
    ''' and returns it withing a clsDtPalletStockDetails object.  If no data is found this function 
    ''' will still return a valid clsDtPalletStockDetails but with no rows.
    ''' </summary>
    ''' <param name="scConnection">A valid, open SqlConnection that will be used to retrieve an Object from the database.</param>
    ''' <returns>A clsDtPalletStockDetails object that contains the data retrieved from the database.</returns>
    ''' <exception  cref="ThreadAbortException">Exception raised when a page terminates the thread with 
    ''' Response.End() or Response.Redirect()</exception>
    ''' <exception cref="System.ApplicationException">Thrown when the data access code fails.</exception>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
        ByVal lngfldPalletStockID As Long, _
        ByVal lngfldTransactionID As Long, _
        ByVal dtfldPalletStockDateTime As DateTime _
        ) As clsDtPalletStockDetails

        ' Returns the rows matching the full three-part key as a table instead of a single
        ' row. Normally there is zero or one row. No match gives an empty table object.
        Dim dtResults As clsDtPalletStockDetails

        Try
            Dim strSQL As String

            strSQL = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] " & _
                    "FROM [PalletStockDetails] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldTransactionID] = @fldTransactionID AND " & _
                    "[fldPalletStockDateTime] = @fldPalletStockDateTime"

            Using scmdToExecute As New SqlCommand(strSQL, scConnection)
                scmdToExecute.CommandTimeout = 30

                ' Long is sent as bigint and DateTime as datetime, so the date and time must
                ' equal the stored value to that precision.
                scmdToExecute.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                scmdToExecute.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                scmdToExecute.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)
                Using sdaSelect As New SqlDataAdapter(scmdToExecute)
                    dtResults = New clsDtPalletStockDetails
                    sdaSelect.Fill(dtResults)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStockDetails.GetDataTable: " & _
                    "Error retrieving data from table ""PalletStockDetails"": " & ex.Message, ex)
        End Try

        Return dtResults

    End Function
    ''' <summary>
    ''' Retrieves all data that matches the Primary Key Fields from table PalletStockDetails 
    ''' and returns it withing a clsDtPalletStockDetails object in the specified column order.  
    ''' If no data is found this function will still return a valid clsDtPalletStockDetails but 
    ''' with no rows.
    ''' </summary>
    ''' <param name="strOrderBy">A string containing the names of the columns to ORDER BY in a 
    ''' comma-delimited list</param>
    ''' <param name="scConnection">A valid, open SqlConnection that will be used to retrieve an Object from the database.</param>
    ''' <returns>A clsDtPalletStockDetails object that contains the data retrieved from the database.</returns>
    ''' <exception  cref="ThreadAbortException">Exception raised when a page terminates the thread with 
    ''' Response.End() or Response.Redirect()</exception>
    ''' <exception cref="System.ApplicationException">Thrown when the data access code fails.</exception>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal lngfldPalletStockID As Long, _
        ByVal lngfldTransactionID As Long, _
        ByVal dtfldPalletStockDateTime As DateTime _
        ) As clsDtPalletStockDetails

        ' Key lookup as in the GetDataTable overload above, with the caller's ORDER BY text
        ' after it.
        Dim dtResults As clsDtPalletStockDetails

        Try
            Dim strSQL As String

            ' Checked before the SQL string is built, so a refused clause never reaches the
            ' command.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' The fixed key filter comes first and the checked sort text is appended last.
            strSQL = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] " & _
                    "FROM [PalletStockDetails] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldTransactionID] = @fldTransactionID AND " & _
                    "[fldPalletStockDateTime] = @fldPalletStockDateTime " & _
                    "ORDER BY " & OrderByTerm(strOrderBy)
            Using scmdToExecute As New SqlCommand(strSQL, scConnection)
                scmdToExecute.CommandTimeout = 30

                ' Long is sent as bigint and DateTime as datetime. The stored value must match
                ' to that precision.
                scmdToExecute.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                scmdToExecute.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                scmdToExecute.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)
                Using sdaSelect As New SqlDataAdapter(scmdToExecute)
                    dtResults = New clsDtPalletStockDetails
                    sdaSelect.Fill(dtResults)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStockDetails.GetDataTable: " & _
                    "Error retrieving data from table ""PalletStockDetails"": " & ex.Message, ex)
        End Try

        Return dtResults

    End Function

#End Region

#Region "Retrieving DataSet"

    ''' <summary>
    ''' Retrieves all data from table PalletStockDetails that corresponds to the SQL that 
    ''' is executed and returns it within a clsDsPalletStockDetails object.  If no data is found 
    ''' this function will still return a valid clsDsPalletStockDetails object, but with no rows.  
    ''' This function retrieves ALL rows from the database table every time (not very scalable).
    ''' </summary>
    ''' <param name="scConnection">A valid, open SqlConnection that will be used to retrieve an Object from the database.</param>
    ''' <returns>A clsDsPalletStockDetails object that contains the data retrieved from the database.</returns>
    ''' <exception  cref="ThreadAbortException">Exception raised when a page terminates the thread with 
    ''' Response.End() or Response.Redirect()</exception>
    ''' <exception cref="System.ApplicationException">Thrown when the data access code fails.</exception>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsPalletStockDetails

        ' Reads every row into a clsDsPalletStockDetails. An empty table still gives a data
        ' set, never Nothing.
        Dim dsResults As clsDsPalletStockDetails

        Try
            Dim strSQL As String

            strSQL = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"

            Using scmdToExecute As New SqlCommand(strSQL, scConnection)
                scmdToExecute.CommandTimeout = 30
                Using sdaSelect As New SqlDataAdapter(scmdToExecute)
                    dsResults = New clsDsPalletStockDetails
                    ' The table name sends the rows into the data set's table called
                    ' PalletStockDetails. Without it, Fill would create or use a table named
                    ' "Table".
                    sdaSelect.Fill(dsResults, "PalletStockDetails")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStockDetails.GetDataSet: " & _
                    "Error retrieving data from table ""PalletStockDetails"": " & ex.Message, ex)
        End Try

        Return dsResults

    End Function
    ''' <summary>
    ''' Retrieves all data from table PalletStockDetails that corresponds to the SQL that 
    ''' is executed and returns it within a clsDsPalletStockDetails object.  If no data is found 
    ''' this function will still return a valid clsDsPalletStockDetails object, but with no rows.  
    ''' This function retrieves ALL rows from the database table every time (not very scalable).
    ''' </summary>
    ''' <param name="strOrderBy">A string containing the names of the columns to ORDER BY in a 
    ''' comma-delimited list</param>
    ''' <param name="scConnection">A valid, open SqlConnection that will be used to retrieve an Object from the database.</param>
    ''' <returns>A clsDsPalletStockDetails object that contains the data retrieved from the database.</returns>
    ''' <exception  cref="ThreadAbortException">Exception raised when a page terminates the thread with 
    ''' Response.End() or Response.Redirect()</exception>
    ''' <exception cref="System.ApplicationException">Thrown when the data access code fails.</exception>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsPalletStockDetails

        ' Reads every row into the data set, sorted by the caller's ORDER BY text.
        Dim dsResults As clsDsPalletStockDetails

        Try
            Dim strSQL As String

            ' Only column names, each with an optional ASC or DESC, pass. Any other
            ' character is refused before the SQL is built.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            strSQL = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails] " & _
                    "ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdToExecute As New SqlCommand(strSQL, scConnection)
                scmdToExecute.CommandTimeout = 30
                Using sdaSelect As New SqlDataAdapter(scmdToExecute)
                    dsResults = New clsDsPalletStockDetails
                    ' The rows go into the PalletStockDetails table of the data set, not a
                    ' default "Table".
                    sdaSelect.Fill(dsResults, "PalletStockDetails")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStockDetails.GetDataSet: " & _
                    "Error retrieving data from table ""PalletStockDetails"": " & ex.Message, ex)
        End Try

        Return dsResults

    End Function

    ''' <summary>
    ''' Retrieves all data from table PalletStockDetails that corresponds to the SQL that 
    ''' is executed, that also matches any criteria in the WHERE clause as defined by 
    ''' the SqlParameter array aspParams, and returns it within a clsDsPalletStockDetails object.  
    ''' If no data is found this function will still return a valid clsDsPalletStockDetails object, 
    ''' but with no rows.
    ''' </summary>
    ''' <param name="scConnection">A valid, open SqlConnection that will be used to retrieve an Object from the database.</param>
    ''' <param name="aspParams">One or more SqlParameter objects containing Columns->Values to find data by.</param>
    ''' <returns>A clsDsPalletStockDetails object that contains the data retrieved from the database.</returns>
    ''' <exception  cref="ThreadAbortException">Exception raised when a page terminates the thread with 
    ''' Response.End() or Response.Redirect()</exception>
    ''' <exception cref="System.ApplicationException">Thrown when the data access code fails.</exception>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPalletStockDetails

        ' Returns the rows where every parameter's column equals its value, joined with AND,
        ' inside a data set. No parameters means every row.
        Dim dsResults As clsDsPalletStockDetails

        Try
            Dim strSQL As String
            Dim sqlParam As SqlParameter

            Dim strColumnBeingSearched As New List(Of String)()

            strSQL = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                ' Always =, strings included. For example, "@fldPalletStockID" becomes
                ' "[fldPalletStockID] = @fldPalletStockID".
                strColumnBeingSearched.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
            Next sqlParam

            If strColumnBeingSearched.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumnBeingSearched.ToArray(), " AND ")
            End If

            Using scmdToExecute As New SqlCommand(strSQL, scConnection)
                scmdToExecute.CommandTimeout = 30
                ' Each SqlParameter can be in only one command's collection at a time.
                scmdToExecute.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlDataAdapter(scmdToExecute)
                    dsResults = New clsDsPalletStockDetails
                    ' The rows go into the PalletStockDetails table of the data set.
                    sdaSelect.Fill(dsResults, "PalletStockDetails")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStockDetails.GetDataSet: " & _
                    "Error retrieving data from table ""PalletStockDetails"": " & ex.Message, ex)
        End Try

        Return dsResults

    End Function

    ''' <summary>
    ''' Retrieves all data from table PalletStockDetails that corresponds to the SQL that 
    ''' is executed, that also matches any criteria in the WHERE clause as defined by 
    ''' the SqlParameter array aspParams, and returns it within a clsDsPalletStockDetails object.  
    ''' If no data is found this function will still return a valid clsDsPalletStockDetails object, 
    ''' but with no rows.
    ''' </summary>
    ''' <param name="strOrderBy">A string containing the names of the columns to ORDER BY in a 
    ''' comma-delimited list</param>
    ''' <param name="scConnection">A valid, open SqlConnection that will be used to retrieve an Object from the database.</param>
    ''' <param name="aspParams">One or more SqlParameter objects containing Columns->Values to find data by.</param>
    ''' <returns>A clsDsPalletStockDetails object that contains the data retrieved from the database.</returns>
    ''' <exception  cref="ThreadAbortException">Exception raised when a page terminates the thread with 
    ''' Response.End() or Response.Redirect()</exception>
    ''' <exception cref="System.ApplicationException">Thrown when the data access code fails.</exception>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPalletStockDetails

        ' Equality filter followed by the caller's sort order, returned as a data set. WHERE
        ' is built first because ORDER BY must end the statement.
        Dim dsResults As clsDsPalletStockDetails
        Try
            Dim strSQL As String
            Dim sqlParam As SqlParameter

            Dim strColumnBeingSearched As New List(Of String)()

            strSQL = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                strColumnBeingSearched.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
            Next sqlParam

            If strColumnBeingSearched.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumnBeingSearched.ToArray(), " AND ")
            End If

            ' Checked before the clause is appended, with the same character rule as the other
            ' sort methods.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdToExecute As New SqlCommand(strSQL, scConnection)
                scmdToExecute.CommandTimeout = 30
                scmdToExecute.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlDataAdapter(scmdToExecute)
                    dsResults = New clsDsPalletStockDetails
                    sdaSelect.Fill(dsResults, "PalletStockDetails")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStockDetails.GetDataSet: " & _
                    "Error retrieving data from table ""PalletStockDetails"": " & ex.Message, ex)
        End Try

        Return dsResults

    End Function

    ''' <summary>
    ''' Retrieves all data from table PalletStockDetails that corresponds to the SQL that 
    ''' is executed, that also matches any criteria in the WHERE clause as defined by 
    ''' the SqlParameter array aspParams, and returns it within a clsDsPalletStockDetails object.  
    ''' If no data is found this function will still return a valid clsDsPalletStockDetails object, 
    ''' but with no rows.  Unlike most other functions found in this library, this function is using 
    ''' the 'LIKE' syntax for the query, which is great for finding data but could be very slow if using
    ''' the wildcard at the start of the LIKE argument (e.g. WHERE MyColumn LIKE '%SearchString%')  
    ''' If there are non-character parameters then this function behaves the same way as the 
    ''' GetDataSet function that accepts ParamArray aspParams() as SqlParameter.
    ''' </summary>
    ''' <param name="scConnection">A valid, open SqlConnection that will be used to retrieve an Object from the database.</param>
    ''' <param name="aspParams">One or more SqlParameter objects containing Columns->Values to find data by.</param>
    ''' <returns>A clsDsPalletStockDetails object that contains the data retrieved from the database.</returns>
    ''' <exception  cref="ThreadAbortException">Exception raised when a page terminates the thread with 
    ''' Response.End() or Response.Redirect()</exception>
    ''' <exception cref="System.ApplicationException">Thrown when the data access code fails.</exception>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPalletStockDetails

        ' String values are compared with LIKE and all other values with =, and the result is
        ' returned in a data set. A call with no string values behaves like GetDataSet with
        ' parameters.
        Dim dsResults As clsDsPalletStockDetails

        Try
            Dim strSQL As String
            Dim sqlParam As SqlParameter

            Dim strColumnBeingSearched As New List(Of String)()

            strSQL = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If

                ' The test is on the runtime type of Value. DBNull and non-string values use
                ' =.
                If TypeOf sqlParam.Value Is System.String Then
                    ' The value is the pattern as given. The caller adds % or _ for partial
                    ' matches.
                    strColumnBeingSearched.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sqlParam.ParameterName)
                Else
                    strColumnBeingSearched.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
                End If
            Next sqlParam

            If strColumnBeingSearched.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumnBeingSearched.ToArray(), " AND ")
            End If

            Using scmdToExecute As New SqlCommand(strSQL, scConnection)
                scmdToExecute.CommandTimeout = 30
                scmdToExecute.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlDataAdapter(scmdToExecute)
                    dsResults = New clsDsPalletStockDetails
                    ' The rows go into the PalletStockDetails table of the data set.
                    sdaSelect.Fill(dsResults, "PalletStockDetails")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStockDetails.GetDataSet: " & _
                    "Error retrieving data from table ""PalletStockDetails"": " & ex.Message, ex)
        End Try

        Return dsResults

    End Function

#End Region

End Class
