' Reads rows of the CustomerOEM table (ID, description and active flag) into typed tables or data
' sets. Rows can be narrowed by one ID, or by equality or LIKE filters built from SqlParameter
' names, and ordered by a sort list the caller supplies. The Get* functions run on a connection
' and transaction the caller supplies and return a new container. The Fill subs open their own
' connection from modGlobals.Connection.PcsConnectionString and load rows into a DataSet the
' caller passes in. Each sort list is checked against SortListOrBlankPattern before it is spliced
' into SQL, and every failure other than a thread abort leaves as an ApplicationException that
' names the method and wraps the original error.
Option Strict On
Option Explicit On

Partial Friend NotInheritable Class clsDbCustomerOEM

#Region "GetDataTable, GetDataSet, GetTypedDataSet single PK"

#Region "GetDataTable"
    ''' <summary>
    ''' Returns the row whose ID equals lngfldCustomerOEMID as a new clsDtCustomerOEM; an ID with no
    ''' row gives an empty table rather than an error. The caller owns scConnection. When that
    ''' connection has a local transaction open, stTransaction must be that transaction, because
    ''' SqlClient refuses to run a command on such a connection without it. If the connection is
    ''' closed, the adapter's Fill opens it and closes it again afterwards.
    ''' </summary>
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal lngfldCustomerOEMID As Long _
        ) As clsDtCustomerOEM
        Try

            ' The ID travels as a parameter and never as SQL text, so no value of it can change
            ' the statement.
            Dim strSql As String = _
                "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] " & _
                "FROM [CustomerOEM] " & _
                "WHERE [fldCustomerOEMID] = @fldCustomerOEMID"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' CommandTimeout is in seconds; a query running longer ends in a SqlException,
                ' which the Catch below wraps like any other failure.
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long, so @fldCustomerOEMID is sent as
                ' bigint.
                scCommand.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dt As New clsDtCustomerOEM
                    ' Fill writes straight into the typed table, so no table name is needed here,
                    ' unlike the DataSet variants.
                    sdaAdapter.Fill(dt)
                    ' Returning inside the Using blocks disposes the command and adapter first; dt
                    ' is a disconnected table and depends on neither.
                    Return dt
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is passed on unwrapped, so code that watches for aborts still sees
            ' that type rather than an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other error, including a SqlException for a bad connection, a timeout or a
            ' missing table, is wrapped with the method name and original message. The original is
            ' kept as InnerException for callers that need the SQL error number.
            Throw New ApplicationException( _
                "clsDbCustomerOEM.GetDataTable: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Same single-ID query as GetDataTable, with an optional ORDER BY appended after the WHERE
    ''' clause.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal lngfldCustomerOEMID As Long _
        ) As clsDtCustomerOEM
        Try
            ' A null strOrderBy skips this check. Anything else may hold only column names,
            ' each with an optional ASC or DESC. So "[fldCustomerOEMDescription] DESC,
            ' fldCustomerOEMID" passes, while quotes, semicolons, parentheses or dashes are
            ' refused before any SQL reaches the server.
            If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' This exception is thrown inside the Try, so the Catch below wraps it again. For
                ' example, "fldCustomerOEMID;" reaches the caller as:
                ' clsDbCustomerOEM.GetDataTable: Error retrieving data from table "CustomerOEM":
                ' Invalid ORDER BY clause: fldCustomerOEMID;
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            Dim strSql As String = _
                "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] " & _
                "FROM [CustomerOEM] " & _
                "WHERE [fldCustomerOEMID] = @fldCustomerOEMID"
            ' A value that passed the check but is empty or only spaces adds nothing, which leaves
            ' row order to the server.
            If strOrderBy IsNot Nothing AndAlso strOrderBy.Trim.Length > 0 Then strSql &= " ORDER BY " & strOrderBy

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dt As New clsDtCustomerOEM
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbCustomerOEM.GetDataTable: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Function
#End Region


#Region "GetDataSet"

    ''' <summary>
    ''' Returns every CustomerOEM row, unfiltered, in a new clsDsCustomerOEM, read through the
    ''' caller's connection and transaction.
    ''' </summary>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction _
        ) As clsDsCustomerOEM
        Try

            Dim strSql As String = _
                "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] " & _
                "FROM [CustomerOEM]"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim ds As New clsDsCustomerOEM
                    ' Naming "CustomerOEM" sends the rows into the DataSet table of that name;
                    ' Fill creates a table with that name if the DataSet has none.
                    sdaAdapter.Fill(ds, "CustomerOEM")
                    Return ds
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbCustomerOEM.GetDataSet: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Works like the unfiltered GetDataSet plus the checked optional ORDER BY. Validation comes
    ''' before the command is built, so a rejected sort never touches the connection.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction _
        ) As clsDsCustomerOEM
        Try
            If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            Dim strSql As String = _
                "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] " & _
                "FROM [CustomerOEM]"
            ' For example, "fldCustomerOEMDescription" makes the SQL end with "FROM [CustomerOEM]
            ' ORDER BY fldCustomerOEMDescription".
            If strOrderBy IsNot Nothing AndAlso strOrderBy.Trim.Length > 0 Then strSql &= " ORDER BY " & strOrderBy

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim ds As New clsDsCustomerOEM
                    sdaAdapter.Fill(ds, "CustomerOEM")
                    Return ds
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbCustomerOEM.GetDataSet: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetTypedDataSet"


    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams As SqlClient.SqlParameter() _
        ) As clsDsCustomerOEM
        Try
            Dim lstParams As New List(Of String)
            Dim strSql As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] " & _
                "FROM [CustomerOEM]"
            Dim sp As SqlClient.SqlParameter
            For Each sp In aspParams
                ' The same name is written into the SQL both as column and as placeholder. A name
                ' without "@" would not be a valid placeholder, so it is refused here, and the
                ' Catch wraps the refusal.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Trim removes '@' from both ends, so "@fldCustomerOEMActive" yields
                ' "[fldCustomerOEMActive] = @fldCustomerOEMActive". The parameter name must
                ' therefore be a column name with "@" in front, or the server reports an invalid
                ' column. A Nothing entry in aspParams fails here with a NullReferenceException,
                ' which the Catch wraps.
                lstParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next
            ' For example, @fldCustomerOEMActive and @fldCustomerOEMID give "... FROM
            ' [CustomerOEM] WHERE [fldCustomerOEMActive] = @fldCustomerOEMActive AND
            ' [fldCustomerOEMID] = @fldCustomerOEMID". Under the default ANSI_NULLS setting, a
            ' parameter whose value is DBNull matches no rows.
            If lstParams.Count > 0 Then strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' SqlClient lets a parameter object belong to only one command's collection, so
                ' pass new SqlParameter objects on each call rather than reusing ones handed to an
                ' earlier call.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim ds As New clsDsCustomerOEM
                    sdaAdapter.Fill(ds, "CustomerOEM")
                    Return ds
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbCustomerOEM.GetDataSet: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Filtered variant with a sort list. The WHERE clause is assembled first, then the sort is
    ''' checked and appended, since ORDER BY must follow WHERE in the statement.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams As SqlClient.SqlParameter() _
        ) As clsDsCustomerOEM
        Try
            Dim lstParams As New List(Of String)
            Dim strSql As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] " & _
                "FROM [CustomerOEM]"
            Dim sp As SqlClient.SqlParameter
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                lstParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next
            If lstParams.Count > 0 Then strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            ' The sort check comes after the parameter loop here, so a parameter missing "@" is
            ' reported ahead of a bad sort list.
            If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            If strOrderBy IsNot Nothing AndAlso strOrderBy.Trim.Length > 0 Then strSql &= " ORDER BY " & strOrderBy
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim ds As New clsDsCustomerOEM
                    sdaAdapter.Fill(ds, "CustomerOEM")
                    Return ds
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbCustomerOEM.GetDataSet: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same as the filtered GetDataSet, except that string-valued parameters are compared with
    ''' LIKE, so the caller puts any % or _ wildcards into the value itself.
    ''' </summary>
    Friend Shared Function GetDataSetLike( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams As SqlClient.SqlParameter() _
        ) As clsDsCustomerOEM
        Try
            Dim lstParams As New List(Of String)
            Dim strSql As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] " & _
                "FROM [CustomerOEM]"
            Dim sp As SqlClient.SqlParameter
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' The choice follows the runtime type of Value: "Ac%" gives
                ' "[fldCustomerOEMDescription] LIKE @fldCustomerOEMDescription", while True, a
                ' number, DBNull.Value or Nothing gives "=". A string value meant for a non-text
                ' column is still compared with LIKE.
                If TypeOf sp.Value Is String Then
                    lstParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    lstParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next
            If lstParams.Count > 0 Then strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim ds As New clsDsCustomerOEM
                    sdaAdapter.Fill(ds, "CustomerOEM")
                    Return ds
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbCustomerOEM.GetDataSet: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Function
    Friend Shared Function GetDataSetLikeSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams As SqlClient.SqlParameter() _
        ) As clsDsCustomerOEM
        Try
            Dim lstParams As New List(Of String)
            Dim strSql As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] " & _
                "FROM [CustomerOEM]"
            Dim sp As SqlClient.SqlParameter
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                If TypeOf sp.Value Is String Then
                    lstParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    lstParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next
            If lstParams.Count > 0 Then strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            ' As in the other filtered sort variants, parameter-name errors surface before
            ' sort-list errors.
            If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            If strOrderBy IsNot Nothing AndAlso strOrderBy.Trim.Length > 0 Then strSql &= " ORDER BY " & strOrderBy
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim ds As New clsDsCustomerOEM
                    sdaAdapter.Fill(ds, "CustomerOEM")
                    Return ds
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbCustomerOEM.GetDataSet: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the row for one ID in a new clsDsCustomerOEM. It runs the same statement as
    ''' GetDataTable but hands back the containing DataSet instead of the table.
    ''' </summary>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal lngfldCustomerOEMID As Long _
        ) As clsDsCustomerOEM
        Try

            Dim strSql As String = _
                "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] " & _
                "FROM [CustomerOEM] " & _
                "WHERE [fldCustomerOEMID] = @fldCustomerOEMID"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim ds As New clsDsCustomerOEM
                    sdaAdapter.Fill(ds, "CustomerOEM")
                    Return ds
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbCustomerOEM.GetDataSet: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Same query and result as the single-ID GetDataSet, differing only in the method name its
    ''' error messages carry. An unknown ID gives a DataSet whose CustomerOEM table has no rows.
    ''' </summary>
    Friend Shared Function GetRecord( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal lngfldCustomerOEMID As Long _
        ) As clsDsCustomerOEM
        Try

            Dim strSql As String = _
                "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] " & _
                "FROM [CustomerOEM] " & _
                "WHERE [fldCustomerOEMID] = @fldCustomerOEMID"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim ds As New clsDsCustomerOEM
                    sdaAdapter.Fill(ds, "CustomerOEM")
                    Return ds
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbCustomerOEM.GetRecord: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Uses the same equality-filtered SQL as the ParamArray GetDataSet. The statement has no row
    ''' limit, so it returns every row that matches all the parameters; a caller expecting one
    ''' record should filter on a unique column or check the row count.
    ''' </summary>
    Friend Shared Function GetRecord( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams As SqlClient.SqlParameter() _
        ) As clsDsCustomerOEM
        Try
            Dim lstParams As New List(Of String)
            Dim strSql As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] " & _
                "FROM [CustomerOEM]"
            Dim sp As SqlClient.SqlParameter
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                lstParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next
            If lstParams.Count > 0 Then strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim ds As New clsDsCustomerOEM
                    sdaAdapter.Fill(ds, "CustomerOEM")
                    Return ds
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbCustomerOEM.GetRecord: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE-capable variant of GetRecord, using the same string/non-string rule as GetDataSetLike;
    ''' any number of rows can come back.
    ''' </summary>
    Friend Shared Function GetRecordLike( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams As SqlClient.SqlParameter() _
        ) As clsDsCustomerOEM
        Try
            Dim lstParams As New List(Of String)
            Dim strSql As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] " & _
                "FROM [CustomerOEM]"
            Dim sp As SqlClient.SqlParameter
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                If TypeOf sp.Value Is String Then
                    lstParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    lstParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next
            If lstParams.Count > 0 Then strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim ds As New clsDsCustomerOEM
                    sdaAdapter.Fill(ds, "CustomerOEM")
                    Return ds
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbCustomerOEM.GetRecord: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#End Region

#Region "Fill Single PK & Where clause"


#Region "Fill"
    ''' <summary>
    ''' Loads every CustomerOEM row into the caller's DataSet under the table name "CustomerOEM",
    ''' using a connection it opens and disposes itself, so the read takes no part in any caller
    ''' transaction. Calling it twice on the same DataSet appends the rows again, unless that table
    ''' has a primary key, in which case existing rows are refreshed in place.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try
            Const strSql As String = _
                "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] " & _
                "FROM [CustomerOEM]"

            ' The connection string comes from modGlobals, so each Fill sub reads from that
            ' database regardless of any connection the caller holds.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Opening explicitly keeps the connection open across the whole Fill. End Using
                ' disposes it even when Fill throws, so the Close below runs only on success.
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "CustomerOEM")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbCustomerOEM.Fill: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the other sort methods, this one always writes the ORDER BY keyword and takes the
    ''' term from OrderByTerm(strOrderBy). Whatever follows ORDER BY, including for Nothing or blank
    ''' input, is decided by OrderByTerm; the pattern check still runs first on non-null input.
    ''' </summary>
    Friend Shared Sub FillSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String)
        Try
            If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            Dim strSql As String = _
                "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] " & _
                "FROM [CustomerOEM]" & _
                " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Rows land in the caller's DataSet under "CustomerOEM" with the same
                        ' append-or-refresh behaviour as the unsorted Fill.
                        sdaAdapter.Fill(dsDataSet, "CustomerOEM")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbCustomerOEM.Fill: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Sub

#End Region


#Region "Fill with Where Parameters"


    Friend Shared Sub Fill( _
        ByVal dsDataSet As DataSet, _
        ByVal ParamArray aspParams As SqlClient.SqlParameter() _
        )
        Try
            Dim lstParams As New List(Of String)
            Dim strSql As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] " & _
                "FROM [CustomerOEM]"
            Dim sp As SqlClient.SqlParameter
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                lstParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next
            If lstParams.Count > 0 Then strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Every placeholder in the finished WHERE text has a matching parameter here,
                    ' because both come from the same aspParams.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "CustomerOEM")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbCustomerOEM.Fill: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Filtered and sorted Fill over its own connection. The sort is checked and appended only when
    ''' non-blank, so a blank sort adds no ORDER BY here, unlike the two-argument FillSort. A call
    ''' with only a DataSet and a sort string binds to that two-argument FillSort, not to this one.
    ''' </summary>
    Friend Shared Sub FillSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal ParamArray aspParams As SqlClient.SqlParameter() _
        )
        Try
            Dim lstParams As New List(Of String)
            Dim strSql As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] " & _
                "FROM [CustomerOEM]"
            Dim sp As SqlClient.SqlParameter
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                lstParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next
            If lstParams.Count > 0 Then strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            ' The check follows the parameter loop, so a parameter missing "@" is reported first,
            ' and both errors arrive wrapped by the Catch below.
            If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            If strOrderBy IsNot Nothing AndAlso strOrderBy.Trim.Length > 0 Then strSql &= " ORDER BY " & strOrderBy

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Rows matching all the filters are merged into the caller's "CustomerOEM"
                        ' table; rows already there from earlier loads are kept.
                        sdaAdapter.Fill(dsDataSet, "CustomerOEM")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbCustomerOEM.Fill: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Sub


#End Region

#End Region

End Class
