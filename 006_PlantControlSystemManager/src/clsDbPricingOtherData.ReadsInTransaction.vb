Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPricingOtherData

#Region " Getting DrPricingOtherData "

#Region " GetDataRow() "

    ' Method:	GetDataRow()
    '
    ' Description:	This method gets a typed data row given a connection, transaction and some parameters.

    ' This method passes the parameters but turns each parameter into an expression
    ' in a where clause, testing each parameter to equal the appropriate column
    ' in the table.  The parameters are combined with an /and/.

    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDrPricingOtherData

        Dim drRows As clsDrPricingOtherData = Nothing

        Try

            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter

            Dim lststrWhere As New List(Of String)

            strSQL = "SELECT " _
            & "[fldPricingOtherCode], " _
            & "[fldPricingOtherMinFat], " _
            & "[fldPricingOtherMaxFat], " _
            & "[fldPricingOtherMinWeight], " _
            & "[fldPricingOtherMaxWeight], " _
            & "[fldPricingOtherPenalty] " _
            & "FROM [PricingOtherData]"

            ' Go through the args, adding in where clauses.
            For Each spParam In aspParams
                ' The '@' is required because the same name serves as the SQL placeholder and,
                ' once trimmed, as the column name. Passing Nothing as the parameter array makes
                ' the loop fail, and that failure is wrapped like any other error.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name is taken from the parameter name with the '@' trimmed off, so a
                ' parameter must be named exactly after a column. For example,
                ' "@fldPricingOtherMinFat" becomes "[fldPricingOtherMinFat] =
                ' @fldPricingOtherMinFat". A name that matches no column makes SQL Server reject
                ' the query, and that error comes back wrapped in an ApplicationException.
                lststrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Put all of the where clauses together.
            If lststrWhere.Count > 0 Then
                ' With no parameters there is no WHERE clause, so the whole table is read and only
                ' its first row is returned. The clauses are joined with AND, so every parameter
                ' must match.
                strSQL += " WHERE " & Join(lststrWhere.ToArray, " AND ")
            End If

            ' Actually run the thing.
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' CommandTimeout is in seconds. Large reads of the whole table that run longer
                ' than 30 seconds fail with a timeout, which is then wrapped in an
                ' ApplicationException.
                cmCommand.CommandTimeout = 30

                ' The caller's own SqlParameter objects are attached to this command's collection,
                ' not copies of them. Callers should build fresh parameters for each call rather
                ' than reuse ones already attached to another command.
                cmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)

                    Using dt As New clsDtPricingOtherData

                        ' The table is disposed when this block ends, but the row taken from it is
                        ' still returned to the caller.
                        daDataAdapter.Fill(dt)

                        If dt.Rows.Count > 0 Then
                            ' Only the first row is kept. There is no ORDER BY, so when several
                            ' rows match, which one comes first is up to SQL Server. When nothing
                            ' matches, drRows stays Nothing, and callers must test for that.
                            drRows = dt.Rows(0)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            ' This Catch must stay ahead of the general Catch below. Otherwise the abort would be
            ' wrapped in an ApplicationException instead of being passed through as it is.
            Throw   ' Just let these through. vb calls response.end during things like Response.Redirect().

        Catch ex As Exception

            ' Every other failure is rethrown as an ApplicationException, with the original as the
            ' inner exception. That includes SQL errors, timeouts and the missing-'@' exception
            ' raised above, so callers see one exception type.
            Throw New ApplicationException("clsDbPricingOtherData.GetDataRow: Error retrieving data from table ""PricingOtherData"": " & ex.Message, ex)

        End Try

        Return drRows

    End Function

#End Region

#Region " GetDataRowLike() "

    ' Method:	GetDataRowLike()
    '
    ' Description:	This method gets a typed data row given a connection, transaction and some parameters.

    ' This method passes the parameters but turns each parameter into an expression
    ' in a where clause, testing each parameter to equal the appropriate column
    ' in the table.  The parameters are combined with an /and/.
    ' For string parameters only, the 'like' operator is used in place of '='.

    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDrPricingOtherData

        Dim drRows As clsDrPricingOtherData = Nothing

        Try

            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter

            Dim lststrWhere As New List(Of String)

            strSQL = "SELECT " _
            & "[fldPricingOtherCode], " _
            & "[fldPricingOtherMinFat], " _
            & "[fldPricingOtherMaxFat], " _
            & "[fldPricingOtherMinWeight], " _
            & "[fldPricingOtherMaxWeight], " _
            & "[fldPricingOtherPenalty] " _
            & "FROM [PricingOtherData]"

            ' Go through the args, adding in where clauses.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only a value whose runtime type is String gets LIKE, so the % and _ wildcards
                ' inside it are honoured. A string with no wildcards matches much like equality. A
                ' Nothing or DBNull value is not a String and falls through to "=", which matches
                ' no rows under SQL Server's default ANSI_NULLS setting.
                If TypeOf spParam.Value Is String Then
                    lststrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lststrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Put all of the where clauses together.
            If lststrWhere.Count > 0 Then
                strSQL += " WHERE " & Join(lststrWhere.ToArray, " AND ")
            End If

            ' Actually run the thing.
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)

                    Using dt As New clsDtPricingOtherData

                        ' The row kept from this table is returned after the Using block ends, so
                        ' the caller works with a row whose table has been disposed.
                        daDataAdapter.Fill(dt)

                        If dt.Rows.Count > 0 Then
                            ' When several rows match the patterns, only the first one SQL Server
                            ' returns is kept, in no set order. Nothing is returned when no row
                            ' matches.
                            drRows = dt.Rows(0)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw   ' Just let these through. vb calls response.end during things like Response.Redirect().

        Catch ex As Exception

            Throw New ApplicationException("clsDbPricingOtherData.GetDataRow: Error retrieving data from table ""PricingOtherData"": " & ex.Message, ex)

        End Try

        Return drRows

    End Function

#End Region

#Region " GetDataRow() "

    ' Method:	GetDataRow()
    '
    ' Description:	This method gets a typed data row given a connection, transaction and some parameters.

    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal strfldPricingOtherCode As String, ByVal intfldPricingOtherMinFat As Integer, ByVal intfldPricingOtherMaxFat As Integer, ByVal decfldPricingOtherMinWeight As Decimal, ByVal decfldPricingOtherMaxWeight As Decimal) As clsDrPricingOtherData

        Dim drRows As clsDrPricingOtherData = Nothing

        Try

            Dim strSQL As String

            strSQL = "SELECT " _
            & "[fldPricingOtherCode], " _
            & "[fldPricingOtherMinFat], " _
            & "[fldPricingOtherMaxFat], " _
            & "[fldPricingOtherMinWeight], " _
            & "[fldPricingOtherMaxWeight], " _
            & "[fldPricingOtherPenalty] " _
            & "FROM [PricingOtherData] " _
            & "WHERE [fldPricingOtherCode] = @fldPricingOtherCode " _
            & "AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat " _
            & "AND [fldPricingOtherMaxFat] = @fldPricingOtherMaxFat " _
            & "AND [fldPricingOtherMinWeight] = @fldPricingOtherMinWeight " _
            & "AND [fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight"

            ' Actually run the thing.
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmCommand.CommandTimeout = 30

                ' AddWithValue takes the SQL type from the .NET type: String is sent as nvarchar,
                ' Integer as int, and Decimal as decimal. The placeholder names here must stay in
                ' step with the WHERE text above.
                cmCommand.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
                cmCommand.Parameters.AddWithValue("@fldPricingOtherMinFat", intfldPricingOtherMinFat)
                cmCommand.Parameters.AddWithValue("@fldPricingOtherMaxFat", intfldPricingOtherMaxFat)
                cmCommand.Parameters.AddWithValue("@fldPricingOtherMinWeight", decfldPricingOtherMinWeight)
                cmCommand.Parameters.AddWithValue("@fldPricingOtherMaxWeight", decfldPricingOtherMaxWeight)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)

                    Using dt As New clsDtPricingOtherData

                        daDataAdapter.Fill(dt)

                        If dt.Rows.Count > 0 Then
                            ' All five key values must match exactly, and the penalty is the only
                            ' column not filtered. When no row matches, Nothing is returned.
                            drRows = dt.Rows(0)
                        End If

                    End Using
                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw   ' Just let these through. vb calls response.end during things like Response.Redirect().

        Catch ex As Exception

            Throw New ApplicationException("clsDbPricingOtherData.GetDataRow: Error retrieving data from table ""PricingOtherData"": " & ex.Message, ex)

        End Try

        Return drRows

    End Function

#End Region

#End Region

#Region " Getting DtPricingOtherData "

#Region " GetDataTable() "

    ' Method:	GetDataTable()
    '
    ' Description:	This method gets a typed data table given a connection, transaction and some parameters.

    ' Handles case where all records should be returned.

    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtPricingOtherData

        ' The variable is left unassigned on purpose: every path through the Try either assigns it
        ' or throws, so it is never returned as Nothing.
        Dim dtRows As clsDtPricingOtherData

        Try

            Dim strSQL As String

            strSQL = "SELECT " _
            & "[fldPricingOtherCode], " _
            & "[fldPricingOtherMinFat], " _
            & "[fldPricingOtherMaxFat], " _
            & "[fldPricingOtherMinWeight], " _
            & "[fldPricingOtherMaxWeight], " _
            & "[fldPricingOtherPenalty] " _
            & "FROM [PricingOtherData]"

            ' Actually run the thing.
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmCommand.CommandTimeout = 30

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)

                    ' The table is created outside any Using block because it is handed back to
                    ' the caller, who owns and disposes it.
                    dtRows = New clsDtPricingOtherData

                    daDataAdapter.Fill(dtRows)

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw   ' Just let these through. vb calls response.end during things like Response.Redirect().

        Catch ex As Exception

            Throw New ApplicationException("clsDbPricingOtherData.GetDataTable: Error retrieving data from table ""PricingOtherData"": " & ex.Message, ex)

        End Try

        Return dtRows

    End Function

    ''' <summary>
    ''' This reads every row sorted by strOrderBy, with no filter. It returns a new table that the
    ''' caller owns.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtPricingOtherData

        Dim dtRows As clsDtPricingOtherData

        Try

            Dim strSQL As String

            ' The sort text is pasted into the SQL rather than passed as a parameter, so only a
            ' comma-separated list of column names, each optionally followed by ASC or DESC, is
            ' allowed. "[fldPricingOtherPenalty] DESC, fldPricingOtherCode" passes, while anything
            ' with a quote, semicolon, dash, parenthesis or further word is refused.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            End If

            strSQL = "SELECT " _
            & "[fldPricingOtherCode], " _
            & "[fldPricingOtherMinFat], " _
            & "[fldPricingOtherMaxFat], " _
            & "[fldPricingOtherMinWeight], " _
            & "[fldPricingOtherMaxWeight], " _
            & "[fldPricingOtherPenalty] " _
            & "FROM [PricingOtherData] ORDER BY " & OrderByTerm(strOrderBy)

            ' Actually run the thing.
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmCommand.CommandTimeout = 30

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)

                    dtRows = New clsDtPricingOtherData

                    daDataAdapter.Fill(dtRows)

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw   ' Just let these through. vb calls response.end during things like Response.Redirect().

        Catch ex As Exception

            Throw New ApplicationException("clsDbPricingOtherData.GetDataTable: Error retrieving data from table ""PricingOtherData"": " & ex.Message, ex)

        End Try

        Return dtRows

    End Function

#End Region

#Region " GetDataTable(with params) "

    ' Method:	GetDataTable()
    '
    ' Description:	This method gets a typed data table given a connection, transaction and some parameters.

    ' This method passes the parameters but turns each parameter into an expression
    ' in a where clause, testing each parameter to equal the appropriate column
    ' in the table.  The parameters are combined with an /and/.

    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDtPricingOtherData

        Dim dtRows As clsDtPricingOtherData

        Try

            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter

            Dim lststrWhere As New List(Of String)

            strSQL = "SELECT " _
            & "[fldPricingOtherCode], " _
            & "[fldPricingOtherMinFat], " _
            & "[fldPricingOtherMaxFat], " _
            & "[fldPricingOtherMinWeight], " _
            & "[fldPricingOtherMaxWeight], " _
            & "[fldPricingOtherPenalty] " _
            & "FROM [PricingOtherData]"

            ' Go through the args, adding in where clauses.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lststrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Put all of the where clauses together.
            If lststrWhere.Count > 0 Then
                ' With no parameters this returns every row in the table, the same as the
                ' parameterless GetDataTable.
                strSQL += " WHERE " & Join(lststrWhere.ToArray, " AND ")
            End If

            ' Actually run the thing.
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)

                    dtRows = New clsDtPricingOtherData

                    daDataAdapter.Fill(dtRows)

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw   ' Just let these through. vb calls response.end during things like Response.Redirect().

        Catch ex As Exception

            Throw New ApplicationException("clsDbPricingOtherData.GetDataTable: Error retrieving data from table ""PricingOtherData"": " & ex.Message, ex)

        End Try

        Return dtRows

    End Function

    ''' <summary>
    ''' This filters by exact match on each parameter and sorts by strOrderBy. The sort text is
    ''' checked, but the parameters are bound normally.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDtPricingOtherData

        Dim dtRows As clsDtPricingOtherData

        Try

            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter

            Dim lststrWhere As New List(Of String)

            strSQL = "SELECT " _
            & "[fldPricingOtherCode], " _
            & "[fldPricingOtherMinFat], " _
            & "[fldPricingOtherMaxFat], " _
            & "[fldPricingOtherMinWeight], " _
            & "[fldPricingOtherMaxWeight], " _
            & "[fldPricingOtherPenalty] " _
            & "FROM [PricingOtherData]"

            ' Go through the args, adding in where clauses.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lststrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Put all of the where clauses together.
            If lststrWhere.Count > 0 Then
                strSQL += " WHERE " & Join(lststrWhere.ToArray, " AND ")
            End If

            ' The sort text is checked here, after the WHERE text is built but before it is
            ' appended. Because this throw happens inside the Try, the caller receives an
            ' ApplicationException whose inner exception is this ArgumentException.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            End If

            ' The sort clause goes after WHERE, as SQL requires. Parameters are still bound by
            ' name afterwards, so this text does not affect them.
            strSQL += " ORDER BY " & OrderByTerm(strOrderBy)

            ' Actually run the thing.
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)

                    dtRows = New clsDtPricingOtherData

                    daDataAdapter.Fill(dtRows)

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw   ' Just let these through. vb calls response.end during things like Response.Redirect().

        Catch ex As Exception

            Throw New ApplicationException("clsDbPricingOtherData.GetDataTable: Error retrieving data from table ""PricingOtherData"": " & ex.Message, ex)

        End Try

        Return dtRows

    End Function

#End Region

#Region " GetDataTableLike() "

    ' Method:	GetDataTableLike()
    '
    ' Description:	This method gets a typed data table given a connection, transaction and some parameters.

    ' This method passes the parameters but turns each parameter into an expression
    ' in a where clause, testing each parameter to equal the appropriate column
    ' in the table.  The parameters are combined with an /and/.
    ' For string parameters only, the 'like' operator is used in place of '='.

    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDtPricingOtherData

        Dim dtRows As clsDtPricingOtherData

        Try

            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter

            Dim lststrWhere As New List(Of String)

            strSQL = "SELECT " _
            & "[fldPricingOtherCode], " _
            & "[fldPricingOtherMinFat], " _
            & "[fldPricingOtherMaxFat], " _
            & "[fldPricingOtherMinWeight], " _
            & "[fldPricingOtherMaxWeight], " _
            & "[fldPricingOtherPenalty] " _
            & "FROM [PricingOtherData]"

            ' Go through the args, adding in where clauses.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only String values switch to LIKE, so their % and _ wildcards take effect.
                ' Numeric values and Nothing or DBNull values always compare with "=", and "=
                ' NULL" matches no rows under the default ANSI_NULLS setting.
                If TypeOf spParam.Value Is String Then
                    lststrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lststrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Put all of the where clauses together.
            If lststrWhere.Count > 0 Then
                strSQL += " WHERE " & Join(lststrWhere.ToArray, " AND ")
            End If

            ' Actually run the thing.
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)

                    dtRows = New clsDtPricingOtherData

                    daDataAdapter.Fill(dtRows)

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw   ' Just let these through. vb calls response.end during things like Response.Redirect().

        Catch ex As Exception

            Throw New ApplicationException("clsDbPricingOtherData.GetDataTable: Error retrieving data from table ""PricingOtherData"": " & ex.Message, ex)

        End Try

        Return dtRows

    End Function

    ''' <summary>
    ''' This is the sorted form of GetDataTableLike: String values compare with LIKE and all others
    ''' with "=". The sort text is checked before it is appended.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDtPricingOtherData

        Dim dtRows As clsDtPricingOtherData

        Try

            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter

            Dim lststrWhere As New List(Of String)

            strSQL = "SELECT " _
            & "[fldPricingOtherCode], " _
            & "[fldPricingOtherMinFat], " _
            & "[fldPricingOtherMaxFat], " _
            & "[fldPricingOtherMinWeight], " _
            & "[fldPricingOtherMaxWeight], " _
            & "[fldPricingOtherPenalty] " _
            & "FROM [PricingOtherData]"

            ' Go through the args, adding in where clauses.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lststrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lststrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Put all of the where clauses together.
            If lststrWhere.Count > 0 Then
                strSQL += " WHERE " & Join(lststrWhere.ToArray, " AND ")
            End If

            ' Same sort check as the other sorted readers: only a list of column names, each
            ' optionally followed by ASC or DESC, is accepted.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            End If

            ' ORDER BY must come after the WHERE clause built above. The parameters are still
            ' bound separately by name.
            strSQL += " ORDER BY " & OrderByTerm(strOrderBy)

            ' Actually run the thing.
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)

                    dtRows = New clsDtPricingOtherData

                    daDataAdapter.Fill(dtRows)

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw   ' Just let these through. vb calls response.end during things like Response.Redirect().

        Catch ex As Exception

            Throw New ApplicationException("clsDbPricingOtherData.GetDataTable: Error retrieving data from table ""PricingOtherData"": " & ex.Message, ex)

        End Try

        Return dtRows

    End Function

#End Region

#Region " GetDataTable() "

    ' Method:	GetDataTable()
    '
    ' Description:	This method gets a typed data table given a connection, transaction and some parameters.

    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal strfldPricingOtherCode As String, ByVal intfldPricingOtherMinFat As Integer, ByVal intfldPricingOtherMaxFat As Integer, ByVal decfldPricingOtherMinWeight As Decimal, ByVal decfldPricingOtherMaxWeight As Decimal) As clsDtPricingOtherData

        Dim dtRows As clsDtPricingOtherData

        Try

            Dim strSQL As String

            strSQL = "SELECT " _
            & "[fldPricingOtherCode], " _
            & "[fldPricingOtherMinFat], " _
            & "[fldPricingOtherMaxFat], " _
            & "[fldPricingOtherMinWeight], " _
            & "[fldPricingOtherMaxWeight], " _
            & "[fldPricingOtherPenalty] " _
            & "FROM [PricingOtherData] " _
            & "WHERE [fldPricingOtherCode] = @fldPricingOtherCode " _
            & "AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat " _
            & "AND [fldPricingOtherMaxFat] = @fldPricingOtherMaxFat " _
            & "AND [fldPricingOtherMinWeight] = @fldPricingOtherMinWeight " _
            & "AND [fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight"

            ' Actually run the thing.
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmCommand.CommandTimeout = 30

                ' These five placeholders must match the names in the WHERE text exactly. Every
                ' key must match, so this can return more than one row only if the table holds
                ' duplicate keys.
                cmCommand.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
                cmCommand.Parameters.AddWithValue("@fldPricingOtherMinFat", intfldPricingOtherMinFat)
                cmCommand.Parameters.AddWithValue("@fldPricingOtherMaxFat", intfldPricingOtherMaxFat)
                cmCommand.Parameters.AddWithValue("@fldPricingOtherMinWeight", decfldPricingOtherMinWeight)
                cmCommand.Parameters.AddWithValue("@fldPricingOtherMaxWeight", decfldPricingOtherMaxWeight)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)

                    dtRows = New clsDtPricingOtherData

                    daDataAdapter.Fill(dtRows)

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw   ' Just let these through. vb calls response.end during things like Response.Redirect().

        Catch ex As Exception

            Throw New ApplicationException("clsDbPricingOtherData.GetDataTable: Error retrieving data from table ""PricingOtherData"": " & ex.Message, ex)

        End Try

        Return dtRows

    End Function

    ''' <summary>
    ''' This filters on all five key values by exact match, and the result is then ordered by
    ''' strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal strfldPricingOtherCode As String, ByVal intfldPricingOtherMinFat As Integer, ByVal intfldPricingOtherMaxFat As Integer, ByVal decfldPricingOtherMinWeight As Decimal, ByVal decfldPricingOtherMaxWeight As Decimal) As clsDtPricingOtherData

        Dim dtRows As clsDtPricingOtherData

        Try

            Dim strSQL As String

            ' The sort text is checked before the SQL is built. The five equality parameters are
            ' still bound by name, so only strOrderBy enters the statement as raw text.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            End If

            strSQL = "SELECT " _
            & "[fldPricingOtherCode], " _
            & "[fldPricingOtherMinFat], " _
            & "[fldPricingOtherMaxFat], " _
            & "[fldPricingOtherMinWeight], " _
            & "[fldPricingOtherMaxWeight], " _
            & "[fldPricingOtherPenalty] " _
            & "FROM [PricingOtherData] " _
            & "WHERE [fldPricingOtherCode] = @fldPricingOtherCode " _
            & "AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat " _
            & "AND [fldPricingOtherMaxFat] = @fldPricingOtherMaxFat " _
            & "AND [fldPricingOtherMinWeight] = @fldPricingOtherMinWeight " _
            & "AND [fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight" _
            & " ORDER BY " & OrderByTerm(strOrderBy)

            ' Actually run the thing.
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmCommand.CommandTimeout = 30

                ' Parameters are bound by name, so they may be added in any order relative to the
                ' WHERE text. The names, however, must match it exactly.
                cmCommand.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
                cmCommand.Parameters.AddWithValue("@fldPricingOtherMinFat", intfldPricingOtherMinFat)
                cmCommand.Parameters.AddWithValue("@fldPricingOtherMaxFat", intfldPricingOtherMaxFat)
                cmCommand.Parameters.AddWithValue("@fldPricingOtherMinWeight", decfldPricingOtherMinWeight)
                cmCommand.Parameters.AddWithValue("@fldPricingOtherMaxWeight", decfldPricingOtherMaxWeight)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)

                    dtRows = New clsDtPricingOtherData

                    daDataAdapter.Fill(dtRows)

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw   ' Just let these through. vb calls response.end during things like Response.Redirect().

        Catch ex As Exception

            Throw New ApplicationException("clsDbPricingOtherData.GetDataTable: Error retrieving data from table ""PricingOtherData"": " & ex.Message, ex)

        End Try

        Return dtRows

    End Function

#End Region


#End Region


#Region " Getting DsPricingOtherData "

    ' Method:	GetDataSet()
    '
    ' Description:	This method gets all data in a dataset.

    ' Handles all records.

    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsPricingOtherData

        Dim dsReturn As clsDsPricingOtherData

        Try

            Dim strSQL As String

            strSQL = "SELECT " _
            & "[fldPricingOtherCode], " _
            & "[fldPricingOtherMinFat], " _
            & "[fldPricingOtherMaxFat], " _
            & "[fldPricingOtherMinWeight], " _
            & "[fldPricingOtherMaxWeight], " _
            & "[fldPricingOtherPenalty] " _
            & "FROM [PricingOtherData]"

            ' Actually run the thing.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)

                    dsReturn = New clsDsPricingOtherData

                    ' The name "PricingOtherData" tells Fill which table of the typed data set
                    ' receives the rows. If it does not match the data set's table name, Fill adds
                    ' a new untyped table instead.
                    daDataAdapter.Fill(dsReturn, "PricingOtherData")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw   ' Just let these through. vb calls response.end during things like Response.Redirect().

        Catch ex As Exception

            Throw New ApplicationException("clsDbPricingOtherData.GetDataSet: Error retrieving data from table ""PricingOtherData"": " & ex.Message, ex)

        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' This fills a new data set with every row, sorted by strOrderBy. The caller owns and disposes
    ''' the data set.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsPricingOtherData

        Dim dsReturn As clsDsPricingOtherData

        Try

            Dim strSQL As String

            ' The sort text is checked before it is concatenated into the statement. Nothing or an
            ' empty string passes the check and leaves the rows unsorted.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            End If

            strSQL = "SELECT " _
            & "[fldPricingOtherCode], " _
            & "[fldPricingOtherMinFat], " _
            & "[fldPricingOtherMaxFat], " _
            & "[fldPricingOtherMinWeight], " _
            & "[fldPricingOtherMaxWeight], " _
            & "[fldPricingOtherPenalty] " _
            & "FROM [PricingOtherData] ORDER BY " & OrderByTerm(strOrderBy)

            ' Actually run the thing.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)

                    dsReturn = New clsDsPricingOtherData

                    ' This must stay the same table name as in GetDataSet so that sorted and
                    ' unsorted results land in the same typed table.
                    daDataAdapter.Fill(dsReturn, "PricingOtherData")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw   ' Just let these through. vb calls response.end during things like Response.Redirect().

        Catch ex As Exception

            Throw New ApplicationException("clsDbPricingOtherData.GetDataSet: Error retrieving data from table ""PricingOtherData"": " & ex.Message, ex)

        End Try

        Return dsReturn

    End Function

#End Region

End Class
