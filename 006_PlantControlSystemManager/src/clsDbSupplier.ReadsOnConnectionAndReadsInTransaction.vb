Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading

Partial Friend NotInheritable Class clsDbSupplier

#Region "Read data"

    ''' <summary>
    ''' Fills and returns a strongly typed DataSet with the records from the Supplier 
    ''' table accessable with the specified connection that match the specified 
    ''' parameters. No records returned if no data available. The connection will 
    ''' not be closed.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' Order By clause (minus "ORDER BY").
    ''' </param>
    ''' <param name="scConnection">
    ''' Authenticated and opened sql connection. Must not be closed by caller!
    ''' </param>
    ''' <returns>Filled strongly typed DataSet.</returns>
    Friend Shared Function GetDataSetSort _
    ( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams As SqlParameter() _
    ) _
    As clsDsSupplier

        ' Adds one "[column] = @column" test per parameter, joined by AND, then a caller-given
        ' sort. Each parameter name must be "@" plus the exact column name, because the column is
        ' taken from the name. An empty ParamArray adds no WHERE, so every supplier comes back. A
        ' SqlParameter can sit in only one command's parameter collection, so callers pass new
        ' parameter objects on each call. The connection has no transaction argument: if a local
        ' transaction is open on it, SqlCommand refuses to run without one. If the connection is
        ' passed closed, Fill opens it and closes it again when done.
        Try

            ' List for all parameters to construct into SQL command below.
            Dim slstParams As New List(Of String)

            ' SQL command that will be used.
            Dim strSQL As String

            ' Save the slection statement with this clause in the variable strSQL.
            strSQL = _
                "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
                "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], " & _
                "[fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], " & _
                "[fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], " & _
                "[fldSupplierState], [fldSupplierTerms] " & _
                "FROM [Supplier]"

            ' Check if we have any WHERE parameters.
            ' Loop thru each paramers and construct the SQL.
            For Each spParam As SqlParameter In aspParams

                ' Validate the parameter.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException _
                        ("Parameter name missing leading '@'. " & _
                         "Parameter: " & spParam.ParameterName)

                ' Add the parameter to the SQL.
                slstParams.Add( _
                    "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & spParam.ParameterName)

            Next

            ' Add all parameters to the SQL.
            If slstParams.Count > 0 Then
                ' The name "@fldSupplierCode" becomes the column "[fldSupplierCode]" once Trim
                ' drops the "@". For example, @fldSupplierCode and @fldSupplierActive give " WHERE
                ' [fldSupplierCode] = @fldSupplierCode AND [fldSupplierActive] =
                ' @fldSupplierActive". The parameter values are never put into this text; only the
                ' names are.
                strSQL &= (" WHERE " & Join(slstParams.ToArray(), " AND "))
            End If

            ' Only allow column names and sort keywords in the sort clause.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then _
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            ' Add the order by SQL sort
            strSQL &= (" ORDER BY " & OrderByTerm(strOrderBy))

            ' Setup the command object and assign the SQL.
            Using scmCommand As New SqlCommand(strSQL, scConnection)

                ' Set CommandTimeout.
                scmCommand.CommandTimeout = 30

                ' Add the WHERE parameters.
                scmCommand.Parameters.AddRange(aspParams)

                ' Define the SqlDataAdapter and add the SqlCommand.
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmCommand)

                    ' Return a strongly typed DataSet.
                    GetDataSetSort = New clsDsSupplier()

                    ' Fill the DataSet
                    sdaSqlDataAdapter.Fill(GetDataSetSort, "Supplier")

                End Using

            End Using

        Catch exThrown As ThreadAbortException

            ' Rethrown as it is, so an aborting thread is not wrapped in an ApplicationException
            ' and callers still see the abort type.
            Throw

        Catch exThrown As Exception

            ' Every other failure comes out as an ApplicationException with the original as
            ' InnerException. This includes the name and sort checks thrown above, which this
            ' Catch wraps a second time. Callers only need to catch this one type.
            Throw New ApplicationException( _
                "clsDbSupplier.GetDataSet: " & _
                "Error retrieving data from table ""Supplier"": " & _
                exThrown.Message, exThrown)

        End Try

    End Function

    ''' <summary>
    ''' Fills and returns a strongly typed DataSet with all records from the 
    ''' Supplier table accessable with the specified connection. No ORDER 
    ''' clause is used. No records returned if no data available.
    ''' </summary>
    ''' <param name="scConnection">
    ''' Authenticated and opened sql connection. Must not be closed by caller!
    ''' </param>
    ''' <returns>Filled strongly typed DataSet.</returns>
    Friend Shared Function GetDataSetLike _
    ( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams As SqlParameter() _
    ) _
    As clsDsSupplier

        ' Same as GetDataSetSort, but with no ORDER BY, so the row order is whatever the server
        ' returns. A String value is matched with LIKE and any other value with "=". With no
        ' parameters, all suppliers are returned. The same rules on parameter names, fresh
        ' parameter objects and open transactions apply here.
        Try

            ' List for all parameters to construct into SQL command below.
            Dim slstParams As New List(Of String)

            ' SQL command that will be used.
            Dim strSQL As String

            ' Save the slection statement with this clause in the variable strSQL.
            strSQL = _
                "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
                "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], " & _
                "[fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], " & _
                "[fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], " & _
                "[fldSupplierState], [fldSupplierTerms] " & _
                "FROM [Supplier]"

            ' Check if we have any WHERE parameters.
            ' Loop thru each paramers and construct the SQL.
            For Each spParam As SqlParameter In aspParams

                ' Validate the parameter.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException _
                        ("Parameter name missing leading '@'. " & _
                         "Parameter: " & spParam.ParameterName)

                ' Add the parameter to the SQL.
                If TypeOf (spParam.Value) Is String Then

                    ' Since the parameter is a String, use the LIKE operator
                    ' on the SQL so a wildcard comparison may be performed
                    slstParams.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParam.ParameterName)

                Else

                    ' Not a String. Use a non-LIKE query
                    slstParams.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)

                End If

            Next

            ' Add all parameters to the SQL.
            If slstParams.Count > 0 Then
                ' With @fldSupplierName = "Ac%" and @fldSupplierActive = True, this gives " WHERE
                ' [fldSupplierName] LIKE @fldSupplierName AND [fldSupplierActive] =
                ' @fldSupplierActive". LIKE treats % and _ as wildcards, and [ ] as a character
                ' set, even inside a value meant literally. A string with no wildcard matches much
                ' like equality. A DBNull value is not a String, so it gets "="; under SQL
                ' Server's default ANSI_NULLS setting, that test matches no rows.
                strSQL &= (" WHERE " & Join(slstParams.ToArray(), " AND "))
            End If

            ' Setup the command object and assign the SQL.
            Using scmCommand As New SqlCommand(strSQL, scConnection)

                ' Set CommandTimeout.
                scmCommand.CommandTimeout = 30

                ' Add the WHERE parameters.
                scmCommand.Parameters.AddRange(aspParams)

                ' Define the SqlDataAdapter and add the SqlCommand.
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmCommand)

                    ' Return a strongly typed DataSet.
                    GetDataSetLike = New clsDsSupplier()

                    ' Fill the DataSet
                    sdaSqlDataAdapter.Fill(GetDataSetLike, "Supplier")

                End Using

            End Using

        Catch exThrown As ThreadAbortException

            ' Kept as a ThreadAbortException for the same reason as in GetDataSetSort.
            Throw

        Catch exThrown As Exception

            ' Wrapped with the original kept as InnerException.
            Throw New ApplicationException( _
                "clsDbSupplier.GetDataSet: " & _
                "Error retrieving data from table ""Supplier"": " & _
                exThrown.Message, exThrown)

        End Try

    End Function

    ''' <summary>
    ''' Fills and returns a strongly typed DataSet with the records from the Supplier 
    ''' table accessable with the specified connection that match the specified 
    ''' parameters. No records returned if no data available. The connection will 
    ''' not be closed.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' Order By clause (minus "ORDER BY").
    ''' </param>
    ''' <param name="scConnection">
    ''' Authenticated and opened sql connection. Must not be closed by caller!
    ''' </param>
    ''' <returns>Filled strongly typed DataSet.</returns>
    Friend Shared Function GetDataSetLikeSort _
    ( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams As SqlParameter() _
    ) _
    As clsDsSupplier

        ' Combines the LIKE/"=" filter of GetDataSetLike with a caller-given sort. The sort text
        ' is checked against the allowed characters before it is appended.
        Try

            ' List for all parameters to construct into SQL command below.
            Dim slstParams As New List(Of String)

            ' SQL command that will be used.
            Dim strSQL As String

            ' Save the slection statement with this clause in the variable strSQL.
            strSQL = _
                "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
                "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], " & _
                "[fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], " & _
                "[fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], " & _
                "[fldSupplierState], [fldSupplierTerms] " & _
                "FROM [Supplier]"

            ' Check if we have any WHERE parameters.
            ' Loop thru each paramers and construct the SQL.
            For Each spParam As SqlParameter In aspParams

                ' Validate the parameter.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException _
                        ("Parameter name missing leading '@'. " & _
                         "Parameter: " & spParam.ParameterName)

                ' Add the parameter to the SQL.
                If TypeOf (spParam.Value) Is String Then

                    ' Since the parameter is a String, use the LIKE operator
                    ' on the SQL so a wildcard comparison may be performed
                    slstParams.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParam.ParameterName)

                Else

                    ' Not a String. Use a non-LIKE query
                    slstParams.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)

                End If

            Next

            ' Add all parameters to the SQL.
            If slstParams.Count > 0 Then
                ' The WHERE must be appended before the ORDER BY below, because SQL Server
                ' requires that clause order. For example: "... FROM [Supplier] WHERE
                ' [fldSupplierName] LIKE @fldSupplierName ORDER BY fldSupplierName DESC".
                strSQL &= (" WHERE " & Join(slstParams.ToArray(), " AND "))
            End If

            ' Only allow column names and sort keywords in the sort clause.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then _
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            ' Add the order by SQL sort
            strSQL &= (" ORDER BY " & OrderByTerm(strOrderBy))

            ' Setup the command object and assign the SQL.
            Using scmCommand As New SqlCommand(strSQL, scConnection)

                ' Set CommandTimeout.
                scmCommand.CommandTimeout = 30

                ' Add the WHERE parameters.
                scmCommand.Parameters.AddRange(aspParams)

                ' Define the SqlDataAdapter and add the SqlCommand.
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmCommand)

                    ' Return a strongly typed DataSet.
                    GetDataSetLikeSort = New clsDsSupplier()

                    ' Fill the DataSet
                    sdaSqlDataAdapter.Fill(GetDataSetLikeSort, "Supplier")

                End Using

            End Using

        Catch exThrown As ThreadAbortException

            ' Rethrown as it is; an abort is never wrapped.
            Throw

        Catch exThrown As Exception

            ' Any failure, including a rejected sort clause, reaches the caller as an
            ' ApplicationException with the original inside.
            Throw New ApplicationException( _
                "clsDbSupplier.GetDataSet: " & _
                "Error retrieving data from table ""Supplier"": " & _
                exThrown.Message, exThrown)

        End Try

    End Function

    ''' <summary>
    ''' Fills and returns a strongly typed DataSet with the records from the 
    ''' Supplier table accessable with the specified connection that have the 
    ''' specified supplier code. No records returned if no data available.
    ''' </summary>
    ''' <param name="strfldSupplierCode">
    ''' The value to be compared (=) against for a record to be returned.
    ''' For a record to be returned, the field Supplier.fldSupplierCode has
    ''' to be equal (=) to this parameter. Cannot be DbNull.
    ''' </param>
    ''' <param name="scConnection">
    ''' Authenticated and opened sql connection. Must not be closed by caller!
    ''' </param>
    ''' <returns>Filled strongly typed DataSet.</returns>
    Friend Shared Function GetDataSet _
    ( _
        ByVal scConnection As SqlConnection, _
        ByVal strfldSupplierCode As String _
    ) _
    As clsDsSupplier

        ' Filters by supplier code alone, with an "=" match and no sort. AddWithValue sends the
        ' string as a Unicode parameter. A code of Nothing leaves the parameter with no value, so
        ' the server reports it as not supplied; that error is wrapped below. Zero rows means no
        ' such code, not an error.
        Try

            ' SQL command that will be used.
            Dim strSQL As String

            ' Save the slection statement with this clause in the variable strSQL.
            strSQL = _
                "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
                "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], " & _
                "[fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], " & _
                "[fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], " & _
                "[fldSupplierState], [fldSupplierTerms] " & _
                "FROM [Supplier] " & _
                "WHERE [fldSupplierCode] = @fldSupplierCode"

            ' Setup the command object and assign the SQL.
            Using scmCommand As New SqlCommand(strSQL, scConnection)

                ' Set CommandTimeout.
                scmCommand.CommandTimeout = 30

                ' Add the WHERE parameter.
                scmCommand.Parameters.AddWithValue _
                    ("@fldSupplierCode", strfldSupplierCode)

                ' Define the SqlDataAdapter and add the SqlCommand.
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmCommand)

                    ' Return a strongly typed DataSet.
                    GetDataSet = New clsDsSupplier()

                    ' Fill the DataSet
                    sdaSqlDataAdapter.Fill(GetDataSet, "Supplier")

                End Using

            End Using

        Catch exThrown As ThreadAbortException

            ' Rethrown as it is; an abort is never wrapped.
            Throw

        Catch exThrown As Exception

            ' Wrapped with the original kept as InnerException.
            Throw New ApplicationException( _
                "clsDbSupplier.GetDataSet: " & _
                "Error retrieving data from table ""Supplier"": " & _
                exThrown.Message, exThrown)

        End Try

    End Function

    ''' <summary>
    ''' Fills and returns a strongly typed DataSet with the records from the 
    ''' Supplier table accessable with the specified connection that have the 
    ''' specified supplier code. No records returned if no data available.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' Order By SQL clause (minus "ORDER BY").
    ''' </param>
    ''' <param name="strfldSupplierCode">
    ''' The value to be compared (=) against for a record to be returned.
    ''' For a record to be returned, the field Supplier.fldSupplierCode has
    ''' to be equal (=) to this parameter. Cannot be DbNull.
    ''' </param>
    ''' <param name="scConnection">
    ''' Authenticated and opened sql connection. Must not be closed by caller!
    ''' </param>
    ''' <returns>Filled strongly typed DataSet.</returns>
    Friend Shared Function GetDataSetSort _
    ( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal strfldSupplierCode As String _
    ) _
    As clsDsSupplier

        ' The sort check runs before the SQL text is built, so a rejected clause never reaches the
        ' server. The pattern allows column names, each with an optional ASC or DESC. So
        ' "[fldSupplierName] DESC, fldSupplierCode" passes, while anything with a quote,
        ' semicolon, hyphen or parenthesis is refused.
        Try

            ' SQL command that will be used.
            Dim strSQL As String

            ' Only allow column names and sort keywords in the sort clause.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then _
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            ' Save the slection statement with this clause in the variable strSQL.
            strSQL = _
                "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
                "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], " & _
                "[fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], " & _
                "[fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], " & _
                "[fldSupplierState], [fldSupplierTerms] " & _
                "FROM [Supplier] " & _
                "WHERE [fldSupplierCode] = @fldSupplierCode ORDER BY " & OrderByTerm(strOrderBy)

            ' Setup the command object and assign the SQL.
            Using scmCommand As New SqlCommand(strSQL, scConnection)

                ' Set CommandTimeout.
                scmCommand.CommandTimeout = 30

                ' Add the WHERE parameter.
                scmCommand.Parameters.AddWithValue _
                    ("@fldSupplierCode", strfldSupplierCode)

                ' Define the SqlDataAdapter and add the SqlCommand.
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmCommand)

                    ' Return a strongly typed DataSet.
                    GetDataSetSort = New clsDsSupplier()

                    ' Fill the DataSet
                    sdaSqlDataAdapter.Fill(GetDataSetSort, "Supplier")

                End Using

            End Using

        Catch exThrown As ThreadAbortException

            ' Rethrown as it is; an abort is never wrapped.
            Throw

        Catch exThrown As Exception

            ' Wrapped with the original kept as InnerException.
            Throw New ApplicationException( _
                "clsDbSupplier.GetDataSet: " & _
                "Error retrieving data from table ""Supplier"": " & _
                exThrown.Message, exThrown)

        End Try

    End Function

    ''' <summary>
    ''' Fills and returns a strongly typed DataSet for one unique record from the
    ''' Supplier table accessable with the specified connection.
    ''' </summary>
    ''' <param name="strfldSupplierCode">
    ''' The value to be compared (=) against for a record to be returned.
    ''' For a record to be returned, the field Supplier.fldSupplierCode has
    ''' to be equal (=) to this parameter. Cannot be DbNull.
    ''' </param>
    ''' <param name="scConnection">
    ''' Authenticated and opened sql connection. Must not be closed by caller!
    ''' </param>
    ''' <returns>Filled strongly typed DataSet.</returns>
    Friend Shared Function GetRecord _
    ( _
        ByVal scConnection As SqlConnection, _
        ByVal strfldSupplierCode As String _
    ) _
    As clsDsSupplier

        ' Runs the same query as the GetDataSet overload that takes a code. Whether it yields at
        ' most one row depends on fldSupplierCode being unique in the table; nothing here limits
        ' the count. A code of Nothing fails as "parameter not supplied" and is wrapped below.
        Try

            ' SQL command that will be used.
            Dim strSQL As String

            ' Save the selection statement in the variable strSQL.
            strSQL = _
                "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
                "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], " & _
                "[fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], " & _
                "[fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], " & _
                "[fldSupplierState], [fldSupplierTerms] " & _
                "FROM [Supplier] " & _
                "WHERE [fldSupplierCode] = @fldSupplierCode"

            ' Setup the command object and assign the SQL.
            Using scmCommand As New SqlCommand(strSQL, scConnection)

                ' Set CommandTimeout.
                scmCommand.CommandTimeout = 30

                ' Add the WHERE parameter.
                scmCommand.Parameters.AddWithValue _
                    ("@fldSupplierCode", strfldSupplierCode)

                ' Define the SqlDataAdapter and add the SqlCommand.
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmCommand)

                    ' Return a strongly typed DataSet.
                    GetRecord = New clsDsSupplier()

                    ' Fill the DataSet
                    sdaSqlDataAdapter.Fill(GetRecord, "Supplier")

                End Using

            End Using

        Catch exThrown As ThreadAbortException

            ' Rethrown as it is; an abort is never wrapped.
            Throw

        Catch exThrown As Exception

            ' Wrapped with the original kept as InnerException.
            Throw New ApplicationException( _
                "clsDbSupplier.GetRecord: " & _
                "Error retrieving data from table ""Supplier"": " & _
                exThrown.Message, exThrown)

        End Try

    End Function

    ''' <summary>
    ''' Fills and returns a strongly typed DataSet for one unique record from the
    ''' Supplier table accessable with the specified connection.
    ''' </summary>
    ''' <param name="aspParams">
    ''' List of parameters for record to get. The parameters have to be 
    ''' AND'ed to produce the desired unique record.
    ''' </param>
    ''' <param name="scConnection">
    ''' Authenticated and opened sql connection. Must not be closed by caller!
    ''' </param>
    ''' <returns>Filled strongly typed DataSet.</returns>
    Friend Shared Function GetRecord _
    ( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams As SqlParameter() _
    ) _
    As clsDsSupplier

        ' Every parameter is matched with "=" and the tests are joined by AND. If the values do
        ' not pin down one row, all matching rows are returned. With no parameters, the whole
        ' table is returned. Names must be "@" plus a column name, and parameter objects must not
        ' already belong to another command.
        Try

            ' List for all parameters to construct into SQL command below.
            Dim slstParams As New List(Of String)

            ' SQL command that will be used.
            Dim strSQL As String

            ' Save the slection statement with this clause in the variable strSQL.
            strSQL = _
                "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
                "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], " & _
                "[fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], " & _
                "[fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], " & _
                "[fldSupplierState], [fldSupplierTerms] " & _
                "FROM [Supplier]"

            ' Check if we have any WHERE parameters.
            ' Loop thru each paramers and construct the SQL.
            For Each spParam As SqlParameter In aspParams

                ' Validate the parameter.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException _
                        ("Parameter name missing leading '@'. " & _
                         "Parameter: " & spParam.ParameterName)

                ' Add the parameter to the SQL.
                slstParams.Add( _
                    "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & spParam.ParameterName)

            Next

            ' Add all parameters to the SQL.
            If slstParams.Count > 0 Then
                ' For example, @fldSupplierCode alone gives " WHERE [fldSupplierCode] =
                ' @fldSupplierCode".
                strSQL &= (" WHERE " & Join(slstParams.ToArray(), " AND "))
            End If

            ' Setup the command object and assign the SQL.
            Using scmCommand As New SqlCommand(strSQL, scConnection)

                ' Set CommandTimeout.
                scmCommand.CommandTimeout = 30

                ' Add the WHERE parameters.
                scmCommand.Parameters.AddRange(aspParams)

                ' Define the SqlDataAdapter and add the SqlCommand.
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmCommand)

                    ' Return a strongly typed DataSet.
                    GetRecord = New clsDsSupplier()

                    ' Fill the DataSet
                    sdaSqlDataAdapter.Fill(GetRecord, "Supplier")

                End Using

            End Using

        Catch exThrown As ThreadAbortException

            ' Rethrown as it is; an abort is never wrapped.
            Throw

        Catch exThrown As Exception

            ' Wrapped with the original kept as InnerException.
            Throw New ApplicationException( _
                "clsDbSupplier.GetRecord: " & _
                "Error retrieving data from table ""Supplier"": " & _
                exThrown.Message, exThrown)

        End Try

    End Function

    ''' <summary>
    ''' Fills and returns a strongly typed DataSet for one unique record from the
    ''' Supplier table accessable with the specified connection.
    ''' </summary>
    ''' <param name="aspParams">
    ''' List of parameters for record to get. The parameters have to be 
    ''' AND'ed to produce the desired unique record.
    ''' </param>
    ''' <param name="scConnection">
    ''' Authenticated and opened sql connection. Must not be closed by caller!
    ''' </param>
    ''' <returns>Filled strongly typed DataSet.</returns>
    Friend Shared Function GetRecordLike _
    ( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams As SqlParameter() _
    ) _
    As clsDsSupplier

        ' String values are matched with LIKE, so a value containing % or _ can match many
        ' suppliers. Every match is returned, not only one. Values of other types are matched with
        ' "=".
        Try

            ' List for all parameters to construct into SQL command below.
            Dim slstParams As New List(Of String)

            ' SQL command that will be used.
            Dim strSQL As String

            ' Save the slection statement with this clause in the variable strSQL.
            strSQL = _
                "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
                "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], " & _
                "[fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], " & _
                "[fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], " & _
                "[fldSupplierState], [fldSupplierTerms] " & _
                "FROM [Supplier]"

            ' Check if we have any WHERE parameters.
            ' Loop thru each paramers and construct the SQL.
            For Each spParam As SqlParameter In aspParams

                ' Validate the parameter.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException _
                        ("Parameter name missing leading '@'. " & _
                         "Parameter: " & spParam.ParameterName)

                ' Add the parameter to the SQL.
                If TypeOf (spParam.Value) Is String Then

                    ' Since the parameter is a String, use the LIKE operator
                    ' on the SQL so a wildcard comparison may be performed
                    slstParams.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParam.ParameterName)

                Else

                    ' Not a String. Use a non-LIKE query
                    slstParams.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)

                End If

            Next

            ' Add all parameters to the SQL.
            If slstParams.Count > 0 Then
                ' For example, @fldSupplierCode = "S%" gives " WHERE [fldSupplierCode] LIKE
                ' @fldSupplierCode".
                strSQL &= (" WHERE " & Join(slstParams.ToArray(), " AND "))
            End If

            ' Setup the command object and assign the SQL.
            Using scmCommand As New SqlCommand(strSQL, scConnection)

                ' Set CommandTimeout.
                scmCommand.CommandTimeout = 30

                ' Add the WHERE parameters.
                scmCommand.Parameters.AddRange(aspParams)

                ' Define the SqlDataAdapter and add the SqlCommand.
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmCommand)

                    ' Return a strongly typed DataSet.
                    GetRecordLike = New clsDsSupplier()

                    ' Fill the DataSet
                    sdaSqlDataAdapter.Fill(GetRecordLike, "Supplier")

                End Using

            End Using

        Catch exThrown As ThreadAbortException

            ' Rethrown as it is; an abort is never wrapped.
            Throw

        Catch exThrown As Exception

            ' Wrapped with the original kept as InnerException.
            Throw New ApplicationException( _
                "clsDbSupplier.GetRecord: " & _
                "Error retrieving data from table ""Supplier"": " & _
                exThrown.Message, exThrown)

        End Try

    End Function

    ''' <summary>
    ''' Fills and returns the first DataRow of a strongly typed DataTable 
    ''' with all records from the Supplier table accessable with the 
    ''' specified connection. No WHERE clause is used. 
    ''' Nothing returned if no data available.
    ''' </summary>
    ''' <param name="stTransaction">
    ''' Active SqlTransaction.
    ''' </param>
    ''' <param name="scConnection">
    ''' Authenticated and opened sql connection. Must not be closed by caller!
    ''' </param>
    ''' <returns>Filled first strongly typed DataRow.</returns>
    Friend Shared Function GetDataRow _
    ( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
    ) _
    As clsDrSupplier

        ' Set first so that an empty table returns Nothing. Callers must test for Nothing before
        ' using the row.
        GetDataRow = Nothing

        ' stTransaction must belong to scConnection, or be Nothing when no local transaction is
        ' open. SqlCommand refuses a command whose transaction does not match the one open on its
        ' connection.
        Try

            ' SQL command that will be used.
            Dim strSQL As String

            ' Save the slection statement with this clause in the variable strSQL.
            strSQL = _
                "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
                "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], " & _
                "[fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], " & _
                "[fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], " & _
                "[fldSupplierState], [fldSupplierTerms] " & _
                "FROM [Supplier]"

            ' Setup the command object and assign the SQL.
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set CommandTimeout.
                scmCommand.CommandTimeout = 30

                ' Define the SqlDataAdapter and add the SqlCommand.
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmCommand)

                    ' Fill the in memory strongly typed DataTable
                    ' with the records retrieved by the SqlCommand.
                    Using dt As New clsDtSupplier()

                        ' Fill the DataTable
                        sdaSqlDataAdapter.Fill(dt)

                        ' Get a strongly typed DataRow.
                        If dt.Rows.Count > 0 Then
                            ' With no WHERE and no ORDER BY, which row comes first is not fixed by
                            ' SQL, so this can be any supplier. The cast requires clsDtSupplier to
                            ' create its rows as clsDrSupplier; otherwise it throws
                            ' InvalidCastException, which is wrapped below. The returned row still
                            ' belongs to dt, so row.Table is that table.
                            GetDataRow = DirectCast(dt.Rows(0), clsDrSupplier)
                        End If

                    End Using

                End Using

            End Using

        Catch exThrown As ThreadAbortException

            ' Rethrown as it is; an abort is never wrapped.
            Throw

        Catch exThrown As Exception

            ' Wrapped with the original kept as InnerException.
            Throw New ApplicationException( _
                "clsDbSupplier.GetDataRow: " & _
                "Error retrieving data from table ""Supplier"": " & _
                exThrown.Message, exThrown)

        End Try

    End Function

    ''' <summary>
    ''' Fills and returns the first DataRow of a strongly typed DataTable 
    ''' with a unique record from the Supplier table accessable with the 
    ''' specified connection.
    ''' </summary>
    ''' <param name="aspParams">
    ''' List of parameters for record to get. The parameters have to be 
    ''' AND'ed to produce the desired unique record.
    ''' </param>
    ''' <param name="stTransaction">
    ''' Active SqlTransaction.
    ''' </param>
    ''' <param name="scConnection">
    ''' Authenticated and opened sql connection. Must not be closed by caller!
    ''' </param>
    ''' <returns>Filled first strongly typed DataRow.</returns>
    Friend Shared Function GetDataRow _
    ( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams As SqlParameter() _
    ) _
    As clsDrSupplier

        ' Set first so that no match returns Nothing rather than an error.
        GetDataRow = Nothing

        ' Runs inside stTransaction, so rows changed earlier in that transaction are seen. Names
        ' must be "@" plus a column name, and each parameter object must be new to this command.
        Try

            ' List for all parameters to construct into SQL command below.
            Dim slstParams As New List(Of String)

            ' SQL command that will be used.
            Dim strSQL As String

            ' Save the slection statement with this clause in the variable strSQL.
            strSQL = _
                "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
                "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], " & _
                "[fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], " & _
                "[fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], " & _
                "[fldSupplierState], [fldSupplierTerms] " & _
                "FROM [Supplier]"

            ' Check if we have any WHERE parameters.
            ' Loop thru each paramers and construct the SQL.
            For Each spParam As SqlParameter In aspParams

                ' Validate the parameter.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException _
                        ("Parameter name missing leading '@'. " & _
                         "Parameter: " & spParam.ParameterName)

                ' Add the parameter to the SQL.
                slstParams.Add( _
                    "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & spParam.ParameterName)

            Next

            ' Add all parameters to the SQL.
            If slstParams.Count > 0 Then
                ' Every test is "=" joined by AND. No parameters means no filter at all.
                strSQL &= (" WHERE " & Join(slstParams.ToArray(), " AND "))
            End If

            ' Setup the command object and assign the SQL.
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set CommandTimeout.
                scmCommand.CommandTimeout = 30

                ' Add the WHERE parameters.
                scmCommand.Parameters.AddRange(aspParams)

                ' Define the SqlDataAdapter and add the SqlCommand.
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmCommand)

                    ' Fill the in memory strongly typed DataTable
                    ' with the records retrieved by the SqlCommand.
                    Using dt As New clsDtSupplier()

                        ' Fill the DataTable
                        sdaSqlDataAdapter.Fill(dt)

                        ' Get a strongly typed DataRow.
                        If dt.Rows.Count > 0 Then
                            ' Only the first matching row is kept and any others are dropped. With
                            ' no ORDER BY, which one is first is not fixed.
                            GetDataRow = DirectCast(dt.Rows(0), clsDrSupplier)
                        End If

                    End Using

                End Using

            End Using

        Catch exThrown As ThreadAbortException

            ' Rethrown as it is; an abort is never wrapped.
            Throw

        Catch exThrown As Exception

            ' Wrapped with the original kept as InnerException.
            Throw New ApplicationException( _
                "clsDbSupplier.GetDataRow: " & _
                "Error retrieving data from table ""Supplier"": " & _
                exThrown.Message, exThrown)

        End Try

    End Function

    ''' <summary>
    ''' Fills and returns the first DataRow of a strongly typed DataTable 
    ''' with a unique record from the Supplier table accessable with the 
    ''' specified connection.
    ''' </summary>
    ''' <param name="aspParams">
    ''' List of parameters to compare against result. The query performed 
    ''' will use an AND for each parameter. The query performed will use the 
    ''' LIKE operator for a string parameter, so SQL wildcards may be used.
    ''' </param>
    ''' <param name="stTransaction">
    ''' Active SqlTransaction.
    ''' </param>
    ''' <param name="scConnection">
    ''' Authenticated and opened sql connection. Must not be closed by caller!
    ''' </param>
    ''' <returns>Filled first strongly typed DataRow.</returns>
    Friend Shared Function GetDataRowLike _
    ( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams As SqlParameter() _
    ) _
    As clsDrSupplier

        ' Set first so that no match returns Nothing.
        GetDataRowLike = Nothing

        ' A String value is matched with LIKE, so a wildcard can match several suppliers, of which
        ' only one is returned. Any other type is matched with "=".
        Try

            ' List for all parameters to construct into SQL command below.
            Dim slstParams As New List(Of String)

            ' SQL command that will be used.
            Dim strSQL As String

            ' Save the slection statement with this clause in the variable strSQL.
            strSQL = _
                "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
                "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], " & _
                "[fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], " & _
                "[fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], " & _
                "[fldSupplierState], [fldSupplierTerms] " & _
                "FROM [Supplier]"

            ' Check if we have any WHERE parameters.
            ' Loop thru each paramers and construct the SQL.
            For Each spParam As SqlParameter In aspParams

                ' Validate the parameter.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException _
                        ("Parameter name missing leading '@'. " & _
                         "Parameter: " & spParam.ParameterName)

                ' Add the parameter to the SQL.
                If TypeOf (spParam.Value) Is String Then

                    ' Since the parameter is a String, use the LIKE operator
                    ' on the SQL so a wildcard comparison may be performed
                    slstParams.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParam.ParameterName)

                Else

                    ' Not a String. Use a non-LIKE query
                    slstParams.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)

                End If

            Next

            ' Add all parameters to the SQL.
            If slstParams.Count > 0 Then
                ' For example, @fldSupplierName = "%Steel%" gives " WHERE [fldSupplierName] LIKE
                ' @fldSupplierName".
                strSQL &= (" WHERE " & Join(slstParams.ToArray(), " AND "))
            End If

            ' Setup the command object and assign the SQL.
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set CommandTimeout.
                scmCommand.CommandTimeout = 30

                ' Add the WHERE parameters.
                scmCommand.Parameters.AddRange(aspParams)

                ' Define the SqlDataAdapter and add the SqlCommand.
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmCommand)

                    ' Fill the in memory strongly typed DataTable
                    ' with the records retrieved by the SqlCommand.
                    Using dt As New clsDtSupplier()

                        ' Fill the DataTable
                        sdaSqlDataAdapter.Fill(dt)

                        ' Get a strongly typed DataRow.
                        If dt.Rows.Count > 0 Then
                            ' Only the first of possibly many LIKE matches is kept. Without ORDER
                            ' BY, it is not fixed which one that is.
                            GetDataRowLike = DirectCast(dt.Rows(0), clsDrSupplier)
                        End If

                    End Using

                End Using

            End Using

        Catch exThrown As ThreadAbortException

            ' Rethrown as it is; an abort is never wrapped.
            Throw

        Catch exThrown As Exception

            ' Wrapped with the original kept as InnerException.
            Throw New ApplicationException( _
                "clsDbSupplier.GetDataRow: " & _
                "Error retrieving data from table ""Supplier"": " & _
                exThrown.Message, exThrown)

        End Try

    End Function

    ''' <summary>
    ''' Fills and returns the first DataRow of a strongly typed DataTable 
    ''' with a unique record from the Supplier table accessable with the 
    ''' specified connection.
    ''' </summary>
    ''' <param name="strfldSupplierCode">
    ''' The value to be compared (=) against for a record to be returned.
    ''' For a record to be returned, the field Supplier.fldSupplierCode has
    ''' to be equal (=) to this parameter. Cannot be DbNull.
    ''' </param>
    ''' <param name="stTransaction">
    ''' Active SqlTransaction.
    ''' </param>
    ''' <param name="scConnection">
    ''' Authenticated and opened sql connection. Must not be closed by caller!
    ''' </param>
    ''' <returns>Filled first strongly typed DataRow.</returns>
    Friend Shared Function GetDataRow _
    ( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal strfldSupplierCode As String _
    ) _
    As clsDrSupplier

        ' Set first so that an unknown code returns Nothing.
        GetDataRow = Nothing

        ' The code is matched with "=" inside stTransaction. A code of Nothing fails as "parameter
        ' not supplied" and is wrapped below.
        Try

            ' SQL command that will be used.
            Dim strSQL As String

            ' Save the slection statement with this clause in the variable strSQL.
            strSQL = _
                "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
                "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], " & _
                "[fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], " & _
                "[fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], " & _
                "[fldSupplierState], [fldSupplierTerms] " & _
                "FROM [Supplier] " & _
                "WHERE [fldSupplierCode] = @fldSupplierCode"

            ' Setup the command object and assign the SQL.
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set CommandTimeout.
                scmCommand.CommandTimeout = 30

                ' Add the WHERE parameter.
                scmCommand.Parameters.AddWithValue _
                    ("@fldSupplierCode", strfldSupplierCode)

                ' Define the SqlDataAdapter and add the SqlCommand.
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmCommand)

                    ' Fill the in memory strongly typed DataTable
                    ' with the records retrieved by the SqlCommand.
                    Using dt As New clsDtSupplier()

                        ' Fill the DataTable
                        sdaSqlDataAdapter.Fill(dt)

                        ' Get a strongly typed DataRow.
                        If dt.Rows.Count > 0 Then
                            ' If fldSupplierCode is not unique in the table, only the first of the
                            ' matching rows comes back.
                            GetDataRow = DirectCast(dt.Rows(0), clsDrSupplier)
                        End If

                    End Using

                End Using

            End Using

        Catch exThrown As ThreadAbortException

            ' Rethrown as it is; an abort is never wrapped.
            Throw

        Catch exThrown As Exception

            ' Wrapped with the original kept as InnerException.
            Throw New ApplicationException( _
                "clsDbSupplier.GetDataRow: " & _
                "Error retrieving data from table ""Supplier"": " & _
                exThrown.Message, exThrown)

        End Try

    End Function

    ''' <summary>
    ''' Fills and returns a strongly typed DataTable with all records from the 
    ''' Supplier table accessable with the specified connection. No WHERE 
    ''' clause is used. No records returned if no data available.
    ''' </summary>
    ''' <param name="stTransaction">
    ''' Active SqlTransaction.
    ''' </param>
    ''' <param name="scConnection">
    ''' Authenticated and opened sql connection. Must not be closed by caller!
    ''' </param>
    ''' <returns>Filled strongly typed DataTable.</returns>
    Friend Shared Function GetDataTable _
    ( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
    ) _
    As clsDtSupplier

        ' Returns every supplier, unfiltered and unsorted, read inside stTransaction. The table is
        ' created before Fill, so an empty result is still a table with zero rows, not Nothing.
        Try

            ' SQL command that will be used.
            Dim strSQL As String

            ' Save the slection statement with this clause in the variable strSQL.
            strSQL = _
                "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
                "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], " & _
                "[fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], " & _
                "[fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], " & _
                "[fldSupplierState], [fldSupplierTerms] " & _
                "FROM [Supplier]"

            ' Setup the command object and assign the SQL.
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set CommandTimeout.
                scmCommand.CommandTimeout = 30

                ' Define the SqlDataAdapter and add the SqlCommand.
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmCommand)

                    ' Return a strongly typed DataTable.
                    GetDataTable = New clsDtSupplier()

                    ' Fill the DataTable
                    sdaSqlDataAdapter.Fill(GetDataTable)

                End Using

            End Using

        Catch exThrown As ThreadAbortException

            ' Rethrown as it is; an abort is never wrapped.
            Throw

        Catch exThrown As Exception

            ' Wrapped with the original kept as InnerException.
            Throw New ApplicationException( _
                "clsDbSupplier.GetDataTable: " & _
                "Error retrieving data from table ""Supplier"": " & _
                exThrown.Message, exThrown)

        End Try

    End Function

    ''' <summary>
    ''' Fills and returns a strongly typed DataTable with all records from the 
    ''' Supplier table accessable with the specified connection. No WHERE 
    ''' clause is used. No records returned if no data available.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' Order By SQL clause (minus "ORDER BY").
    ''' </param>
    ''' <param name="stTransaction">
    ''' Active SqlTransaction.
    ''' </param>
    ''' <param name="scConnection">
    ''' Authenticated and opened sql connection. Must not be closed by caller!
    ''' </param>
    ''' <returns>Filled strongly typed DataTable.</returns>
    Friend Shared Function GetDataTableSort _
    ( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
    ) _
    As clsDtSupplier

        ' The sort clause is checked against the pattern (column names, each with an optional
        ' ASC or DESC) before it is appended. A clause such as "fldSupplierState,
        ' fldSupplierName DESC" passes.
        Try

            ' SQL command that will be used.
            Dim strSQL As String

            ' Only allow column names and sort keywords in the sort clause.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then _
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            ' Save the slection statement with this clause in the variable strSQL.
            strSQL = _
                "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
                "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], " & _
                "[fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], " & _
                "[fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], " & _
                "[fldSupplierState], [fldSupplierTerms] " & _
                "FROM [Supplier] ORDER BY " & OrderByTerm(strOrderBy)

            ' Setup the command object and assign the SQL.
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set CommandTimeout.
                scmCommand.CommandTimeout = 30

                ' Define the SqlDataAdapter and add the SqlCommand.
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmCommand)

                    ' Return a strongly typed DataTable.
                    GetDataTableSort = New clsDtSupplier()

                    ' Fill the DataTable
                    sdaSqlDataAdapter.Fill(GetDataTableSort)

                End Using

            End Using

        Catch exThrown As ThreadAbortException

            ' Rethrown as it is; an abort is never wrapped.
            Throw

        Catch exThrown As Exception

            ' A rejected sort clause or a query failure reaches the caller as an
            ' ApplicationException with the original inside.
            Throw New ApplicationException( _
                "clsDbSupplier.GetDataTable: " & _
                "Error retrieving data from table ""Supplier"": " & _
                exThrown.Message, exThrown)

        End Try

    End Function

#End Region

End Class
