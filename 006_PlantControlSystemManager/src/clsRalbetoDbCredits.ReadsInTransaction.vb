Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbCredits

#Region " Shared Methods "

    ''' <summary>
    ''' Get all the fields in the table as a data table using the where clause parameters, ordered by the strOrderBy param.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDtCredits

        ' Returns every column of Credits for rows where each parameter's column equals its value,
        ' sorted by strOrderBy. With no parameters there is no WHERE clause, so the whole table
        ' comes back sorted. When nothing matches, the result is an empty table rather than
        ' Nothing.
        Try

            ' Declare working variables.
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim listWhere As List(Of String) = New List(Of String)

            ' Allow only column names and sort keywords in the order by clause.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' This is thrown inside the Try, so the general handler below wraps it and callers
                ' see it as the InnerException. The pattern allows only column names, each with an
                ' optional ASC or DESC. For example, "[RequestedDate] DESC, CreditID" passes,
                ' while "CreditID-1" or anything with quotes, parentheses or semicolons fails.
                Throw New ApplicationException("Invalid order by clause: " + strOrderBy)
            End If

            ' Write the SQL select statement.
            strSelect = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            ' Run through the parameter list, checking for a valid name, and building the where clause.
            For Each spParam In aspParams

                ' Enfore T-SQL style leading @ in parameter names.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Names are checked before anything is added to the command or sent to the
                    ' server, so a bad name fails without a database round trip.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' Add the parameter to the list.
                listWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)

            Next

            ' Add the where string if needed.
            If listWhere.Count > 0 Then
                ' The clauses are joined with AND, so a row must match every parameter. For
                ' example, @CustomerID and @CompanyID give "WHERE [CustomerID] = @CustomerID AND
                ' [CompanyID] = @CompanyID".
                strSelect = strSelect + " WHERE " + Join(listWhere.ToArray, " AND ")
            End If
            ' ORDER BY is appended only after the optional WHERE, because T-SQL requires that
            ' order of clauses.
            strSelect += " ORDER BY " + OrderByTerm(strOrderBy)

            ' Initialise the command object and add parameters.
            Using cmdSelect = New SqlCommand(strSelect, scConnection, stTransaction)
                ' Fifteen seconds is half the SqlCommand default of 30. A slow query fails with a
                ' timeout, which reaches the caller wrapped in ApplicationException.
                cmdSelect.CommandTimeout = 15
                ' The caller's parameter objects are added to this command's collection. A
                ' SqlParameter already held by another command's collection cannot be added, so
                ' each call needs parameter objects that no other command is holding.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Populate the datatable from the database.
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dt As New clsRalbetoDtCredits
                    ' Fill opens a closed connection and closes it again, and leaves an open one
                    ' open. If the connection has a pending transaction, stTransaction must be
                    ' that transaction.
                    daAdapter.Fill(dt)
                    Return dt
                End Using

            End Using

        Catch exp As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so that it is not hidden inside an
            ' ApplicationException.
            Throw
        Catch exp As Exception
            ' Every data table overload reports under the "GetDataTable" prefix, so the message
            ' alone does not say which overload failed. The original exception is kept as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataTable: Error retrieving data from table ""Credits"": " + exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Get all the fields in the table as a data table using the where clause parameters LIKE these values.
    ''' </summary>
    Friend Shared Function GetDataTableLike( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDtCredits

        ' Same as the exact-match filter, except that string values are compared with LIKE. There
        ' is no sort, so row order is whatever the server returns. With no parameters, all rows
        ' come back.
        Try

            ' Declare working variables.
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim listWhere As List(Of String) = New List(Of String)

            ' Write the SQL select statement.
            strSelect = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            ' Run through the parameter list, checking for a valid name, and building the where clause.
            For Each spParam In aspParams

                ' Enfore T-SQL style leading @ in parameter names.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The check runs inside the Try, so this message reaches callers wrapped by
                    ' the general handler below.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' Add the parameter to the list.
                If TypeOf (spParam.Value) Is String Then
                    ' Only a value whose runtime type is String gets LIKE. The caller supplies any
                    ' wildcards. For example, "ABC%" matches every value starting with ABC, and
                    ' "_" in a value matches any single character. A string with no wildcards
                    ' behaves almost like equality.
                    listWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + spParam.ParameterName)
                Else
                    ' Numbers, dates, booleans, and values of Nothing or DBNull all take the
                    ' equality path. Under the default ANSI NULL setting, "= NULL" matches no
                    ' rows.
                    listWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
                End If

            Next

            ' Add the where string if needed.
            If listWhere.Count > 0 Then
                ' Equality and LIKE clauses can be mixed in one statement. All of them must hold
                ' for a row to be returned.
                strSelect = strSelect + " WHERE " + Join(listWhere.ToArray, " AND ")
            End If

            ' Initialise the command object and add parameters.
            Using cmdSelect = New SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                ' The parameter names were validated above, so every placeholder in the WHERE
                ' string has a matching parameter here.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Populate the datatable from the database.
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dt As New clsRalbetoDtCredits
                    daAdapter.Fill(dt)
                    Return dt
                End Using

            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' The message uses the same prefix as the other data table overloads.
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataTable: Error retrieving data from table ""Credits"": " + exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Get all the fields in the table as a data table using the where clause parameters LIKE these values, ordered by the strOrderBy param.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDtCredits

        ' Combines the LIKE filter with a validated ORDER BY. The sort text is checked before the
        ' statement is built, so an invalid sort fails before any database work.
        Try

            ' Declare working variables.
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim listWhere As List(Of String) = New List(Of String)

            ' Allow only column names and sort keywords in the order by clause.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' The general handler rewraps this. Callers find this message in InnerException.
                Throw New ApplicationException("Invalid order by clause: " + strOrderBy)
            End If

            ' Write the SQL select statement.
            strSelect = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            ' Run through the parameter list, checking for a valid name, and building the where clause.
            For Each spParam In aspParams

                ' Enfore T-SQL style leading @ in parameter names.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' Add the parameter to the list.
                If TypeOf (spParam.Value) Is String Then
                    ' As in GetDataTableLike, the choice between LIKE and equality depends on the
                    ' runtime type of Value, not on SqlDbType.
                    listWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + spParam.ParameterName)
                Else
                    listWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
                End If

            Next

            ' Add the where string if needed.
            If listWhere.Count > 0 Then
                strSelect = strSelect + " WHERE " + Join(listWhere.ToArray, " AND ")
            End If
            ' The sort text is concatenated, not parameterised, so the pattern check above is the
            ' only thing that restricts it.
            strSelect += " ORDER BY " + OrderByTerm(strOrderBy)

            ' Initialise the command object and add parameters.
            Using cmdSelect = New SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                ' The same ownership rule applies as in the other overloads: the parameters become
                ' part of this command's collection.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Populate the datatable from the database.
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dt As New clsRalbetoDtCredits
                    daAdapter.Fill(dt)
                    Return dt
                End Using

            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataTable: Error retrieving data from table ""Credits"": " + exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Get all the fields in the table as a data table for this key.
    ''' </summary>
    Friend Shared Function GetDataTable( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal intCreditID As Int32 _
    ) As clsRalbetoDtCredits

        ' Looks up rows by CreditID alone. When no credit has this ID, the result is an empty
        ' table, not Nothing.
        Try

            ' Declare working variables.
            Dim strSelect As String

            ' Write the SQL select statement.
            strSelect = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits] WHERE [CreditID] = @CreditID"

            ' Initialise the command object and add parameters.
            Using cmdSelect = New SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Int32 argument, so @CreditID is sent
                ' as an int.
                cmdSelect.Parameters.AddWithValue("@CreditID", intCreditID)

                ' Populate the datatable from the database.
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dt As New clsRalbetoDtCredits
                    daAdapter.Fill(dt)
                    Return dt
                End Using

            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataTable: Error retrieving data from table ""Credits"": " + exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Get all the fields in the table as a data table for this key.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal intCreditID As Int32 _
    ) As clsRalbetoDtCredits

        ' This overload differs from the ParamArray GetDataTableSort only by its last argument. An
        ' Int32 selects this one, and SqlParameter arguments select the filtered version.
        Try

            ' Declare working variables.
            Dim strSelect As String

            ' Allow only column names and sort keywords in the order by clause.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' This message is rewrapped by the general handler and reported under the
                ' "GetDataTable" prefix.
                Throw New ApplicationException("Invalid order by clause: " + strOrderBy)
            End If

            ' Write the SQL select statement.
            strSelect = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits] WHERE [CreditID] = @CreditID ORDER BY " + OrderByTerm(strOrderBy)

            ' Initialise the command object and add parameters.
            Using cmdSelect = New SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddWithValue("@CreditID", intCreditID)

                ' Populate the datatable from the database.
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dt As New clsRalbetoDtCredits
                    daAdapter.Fill(dt)
                    Return dt
                End Using

            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataTable: Error retrieving data from table ""Credits"": " + exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Get all the fields in the table as a data set.
    ''' </summary>
    Friend Shared Function GetDataSet( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction _
    ) As clsRalbetoDsCredits

        ' Reads the entire Credits table with no filter, so the row count grows with the table and
        ' is limited only by the 15 second timeout.
        Try

            ' Declare working variables.
            Dim strSelect As String

            ' Write the SQL select statement.
            strSelect = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            ' Initialise the command object.
            Using cmdSelect = New SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15

                ' Populate the dataset from the database.
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim ds As New clsRalbetoDsCredits
                    ' Naming the source table "Credits" makes Fill load the data set's Credits
                    ' table. Without a name, Fill would use the default name "Table".
                    daAdapter.Fill(ds, "Credits")
                    Return ds
                End Using

            End Using

        Catch exp As Threading.ThreadAbortException
            ' The thread abort is rethrown so that it is not reported as a data error.
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataSet: Error retrieving data from table ""Credits"": " + exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Get all the fields in the table as a data set ordered by the strOrderBy param.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction _
    ) As clsRalbetoDsCredits

        ' Reads the whole table sorted by strOrderBy. The sort text is the only variable part of
        ' the statement, and it is checked first.
        Try

            ' Declare working variables.
            Dim strSelect As String

            ' Allow only column names and sort keywords in the order by clause.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' This message is rewrapped with the "GetDataSet" prefix by the handler below.
                Throw New ApplicationException("Invalid order by clause: " + strOrderBy)
            End If

            ' Write the SQL select statement.
            strSelect = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits] ORDER BY " + OrderByTerm(strOrderBy)

            ' Initialise the command object.
            Using cmdSelect = New SqlCommand(strSelect, scConnection, stTransaction)
                ' The timeout is the same as in the other overloads. A failure here surfaces as
                ' ApplicationException.
                cmdSelect.CommandTimeout = 15

                ' Populate the dataset from the database.
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim ds As New clsRalbetoDsCredits
                    daAdapter.Fill(ds, "Credits")
                    Return ds
                End Using

            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataSet: Error retrieving data from table ""Credits"": " + exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Get all the fields in the table for the entries that match the where clause.
    ''' </summary>
    Friend Shared Function GetDataSet( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDsCredits

        ' Same exact-match filter as GetDataTableSort without the sort, but the rows are loaded
        ' into the data set's Credits table. With no parameters, all rows are returned.
        Try

            ' Declare working variables.
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim listWhere As List(Of String) = New List(Of String)

            ' Write the SQL select statement.
            strSelect = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            ' Run through the parameter list, checking for a valid name, and building the where clause.
            For Each spParam In aspParams

                ' Enfore T-SQL style leading @ in parameter names.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' A missing "@" is reported before the command is created.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' Add the parameter to the list.
                listWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)

            Next

            ' Add the where string if needed.
            If listWhere.Count > 0 Then
                strSelect = strSelect + " WHERE " + Join(listWhere.ToArray, " AND ")
            End If

            ' Initialise the command object and add parameters.
            Using cmdSelect = New SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                ' The caller's parameters join this command's collection, so they must not also be
                ' held by another command.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Populate the dataset from the database.
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim ds As New clsRalbetoDsCredits
                    ' Fill adds rows to the data set's Credits table.
                    daAdapter.Fill(ds, "Credits")
                    Return ds
                End Using

            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataSet: Error retrieving data from table ""Credits"": " + exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Get all the fields in the table for the entries that match the where clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDsCredits

        ' The exact-match filter plus a validated sort, loaded into the data set's Credits table.
        Try

            ' Declare working variables.
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim listWhere As List(Of String) = New List(Of String)

            ' Allow only column names and sort keywords in the order by clause.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' This is rewrapped by the handler below, so callers see the "GetDataSet" prefix
                ' with this message inside.
                Throw New ApplicationException("Invalid order by clause: " + strOrderBy)
            End If

            ' Write the SQL select statement.
            strSelect = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            ' Run through the parameter list, checking for a valid name, and building the where clause.
            For Each spParam In aspParams

                ' Enfore T-SQL style leading @ in parameter names.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' Add the parameter to the list.
                listWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)

            Next

            ' Add the where string if needed.
            If listWhere.Count > 0 Then
                strSelect = strSelect + " WHERE " + Join(listWhere.ToArray, " AND ")
            End If
            ' The sort follows the optional WHERE clause. With no parameters, the statement is
            ' just the SELECT followed by ORDER BY.
            strSelect += " ORDER BY " + OrderByTerm(strOrderBy)

            ' Initialise the command object and add parameters.
            Using cmdSelect = New SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                ' Parameters are attached only after every name has passed the "@" check.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Populate the dataset from the database.
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim ds As New clsRalbetoDsCredits
                    daAdapter.Fill(ds, "Credits")
                    Return ds
                End Using

            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataSet: Error retrieving data from table ""Credits"": " + exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Get all the fields in the table for the entries that match the where clause LIKE this value.
    ''' </summary>
    Friend Shared Function GetDataSetLike( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDsCredits

        ' Like GetDataTableLike, but the rows go into the data set's Credits table. String values
        ' use LIKE and all other values use equality.
        Try

            ' Declare working variables.
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim listWhere As List(Of String) = New List(Of String)

            ' Write the SQL select statement.
            strSelect = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            ' Run through the parameter list, checking for a valid name, and building the where clause.
            For Each spParam In aspParams

                ' Enfore T-SQL style leading @ in parameter names.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' Add the parameter to the list.
                If TypeOf (spParam.Value) Is String Then
                    ' The caller must include wildcards. For example, a @CustomerReference value
                    ' of "%12" matches references ending in 12.
                    listWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + spParam.ParameterName)
                Else
                    ' Values of Nothing or DBNull are compared with "=", so they match no rows
                    ' under default ANSI NULL handling.
                    listWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
                End If

            Next

            ' Add the where string if needed.
            If listWhere.Count > 0 Then
                strSelect = strSelect + " WHERE " + Join(listWhere.ToArray, " AND ")
            End If

            ' Initialise the command object and add parameters.
            Using cmdSelect = New SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                ' Populate the dataset from the database.
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim ds As New clsRalbetoDsCredits
                    daAdapter.Fill(ds, "Credits")
                    Return ds
                End Using

            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataSet: Error retrieving data from table ""Credits"": " + exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Get all the fields in the table for the entries that match the where clause LIKE this value.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDsCredits

        ' Combines the LIKE filter with a validated sort, loaded into the data set's Credits
        ' table.
        Try

            ' Declare working variables.
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim listWhere As List(Of String) = New List(Of String)

            ' Allow only column names and sort keywords in the order by clause.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' This is rewrapped by the handler below.
                Throw New ApplicationException("Invalid order by clause: " + strOrderBy)
            End If

            ' Write the SQL select statement.
            strSelect = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            ' Run through the parameter list, checking for a valid name, and building the where clause.
            For Each spParam In aspParams

                ' Enfore T-SQL style leading @ in parameter names.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' Add the parameter to the list.
                If TypeOf (spParam.Value) Is String Then
                    listWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + spParam.ParameterName)
                Else
                    listWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
                End If

            Next

            ' Add the where string if needed.
            If listWhere.Count > 0 Then
                strSelect = strSelect + " WHERE " + Join(listWhere.ToArray, " AND ")
            End If
            ' Only the pattern check above limits what the concatenated sort text can contain.
            strSelect += " ORDER BY " + OrderByTerm(strOrderBy)

            ' Initialise the command object and add parameters.
            Using cmdSelect = New SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                ' The parameter ownership rule is the same as in the other overloads.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Populate the dataset from the database.
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim ds As New clsRalbetoDsCredits
                    daAdapter.Fill(ds, "Credits")
                    Return ds
                End Using

            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataSet: Error retrieving data from table ""Credits"": " + exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Get all the fields in the table for this key.
    ''' </summary>
    Friend Shared Function GetDataSet( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal intCreditID As Int32 _
    ) As clsRalbetoDsCredits

        ' Looks up by CreditID. When nothing matches, the Credits table in the returned data set
        ' is empty.
        Try

            ' Declare working variables.
            Dim strSelect As String

            ' Write the SQL select statement.
            strSelect = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits] WHERE [CreditID] = @CreditID"

            ' Initialise the command object and add parameters.
            Using cmdSelect = New SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                ' @CreditID is sent as an int, inferred from the Int32 argument.
                cmdSelect.Parameters.AddWithValue("@CreditID", intCreditID)

                ' Populate the dataset from the database.
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim ds As New clsRalbetoDsCredits
                    daAdapter.Fill(ds, "Credits")
                    Return ds
                End Using

            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataSet: Error retrieving data from table ""Credits"": " + exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Get all the fields in the table for this key.
    ''' </summary>
    Friend Shared Function GetRecord( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal intCreditID As Int32 _
    ) As clsRalbetoDsCredits

        ' This runs the same statement as the data set lookup by CreditID. The only difference is
        ' the "GetRecord" prefix in error messages.
        Try

            ' Declare working variables.
            Dim strSelect As String

            ' Write the SQL select statement.
            strSelect = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits] WHERE [CreditID] = @CreditID"

            ' Initialise the command object and add parameters.
            Using cmdSelect = New SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                ' The type is inferred from Int32, as in the other lookups by key.
                cmdSelect.Parameters.AddWithValue("@CreditID", intCreditID)

                ' Populate the dataset from the database.
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim ds As New clsRalbetoDsCredits
                    daAdapter.Fill(ds, "Credits")
                    Return ds
                End Using

            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' Errors carry the "GetRecord" prefix, which sets them apart from the GetDataSet
            ' overloads.
            Throw New ApplicationException("clsRalbetoDbCredits.GetRecord: Error retrieving data from table ""Credits"": " + exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Get all the fields in the table for the entries that match the where clause.
    ''' </summary>
    Friend Shared Function GetRecord( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDsCredits

        ' The exact-match filter, returned as a data set. Every parameter must match, and with no
        ' parameters all rows are returned.
        Try

            ' Declare working variables.
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim listWhere As List(Of String) = New List(Of String)

            ' Write the SQL select statement.
            strSelect = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            ' Run through the parameter list, checking for a valid name, and building the where clause.
            For Each spParam In aspParams

                ' Enfore T-SQL style leading @ in parameter names.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The name is checked before any part of the command is built.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' Add the parameter to the list.
                listWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)

            Next

            ' Add the where string if needed.
            If listWhere.Count > 0 Then
                strSelect = strSelect + " WHERE " + Join(listWhere.ToArray, " AND ")
            End If

            ' Initialise the command object and add parameters.
            Using cmdSelect = New SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                ' The parameters become part of this command's collection.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Populate the dataset from the database.
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim ds As New clsRalbetoDsCredits
                    daAdapter.Fill(ds, "Credits")
                    Return ds
                End Using

            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.GetRecord: Error retrieving data from table ""Credits"": " + exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Get all the fields in the table for the entries that match the where clause LIKE this value.
    ''' </summary>
    Friend Shared Function GetRecordLike( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDsCredits

        ' The LIKE filter, returned as a data set. Only values whose runtime type is String use
        ' LIKE.
        Try

            ' Declare working variables.
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim listWhere As List(Of String) = New List(Of String)

            ' Write the SQL select statement.
            strSelect = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            ' Run through the parameter list, checking for a valid name, and building the where clause.
            For Each spParam In aspParams

                ' Enfore T-SQL style leading @ in parameter names.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' Add the parameter to the list.
                If TypeOf (spParam.Value) Is String Then
                    ' Any wildcards come from the caller's value. Without them, the match is close
                    ' to equality.
                    listWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + spParam.ParameterName)
                Else
                    ' Non-string values, including Nothing and DBNull, use equality.
                    listWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
                End If

            Next

            ' Add the where string if needed.
            If listWhere.Count > 0 Then
                strSelect = strSelect + " WHERE " + Join(listWhere.ToArray, " AND ")
            End If

            ' Initialise the command object and add parameters.
            Using cmdSelect = New SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                ' Populate the dataset from the database.
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim ds As New clsRalbetoDsCredits
                    daAdapter.Fill(ds, "Credits")
                    Return ds
                End Using

            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' Errors carry the "GetRecord" prefix, the same as the other GetRecord overloads.
            Throw New ApplicationException("clsRalbetoDbCredits.GetRecord: Error retrieving data from table ""Credits"": " + exp.Message, exp)
        End Try

    End Function

#End Region

End Class
