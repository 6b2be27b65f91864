Imports System.Text
Imports System.Data.SqlClient
Imports PlantControlSystemManager.clsRalbetoDbCredits

Partial Friend NotInheritable Class clsRalbetoDbCredits

#Region "Credits Table"

#Region "Subroutine GetRecordLike Overloads"

    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCredits

        Dim sSQL As String
        Dim spParam As SqlParameter

        ' Any failure, including the missing '@' error thrown below, is caught by the general
        ' handler and rethrown inside a new ApplicationException. Callers see the database message
        ' appended to this method's own text, and the original error is in InnerException.
        Try
            ' Build a list of criteria for the where condition
            Dim strWhere As New List(Of String)

            ' Initialise the string with the select statement
            sSQL = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            ' iterate through the list of query parameters
            For Each spParam In aspParams

                ' Report error if the parameter does not start with @ character
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This check runs before any connection is opened, so a badly named parameter
                    ' costs no database work. Names are not checked against the column list, so a
                    ' name that is not a column of Credits fails only when the server runs the
                    ' query.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The runtime type of Value, not SqlDbType, picks the operator. A string value is
                ' compared with LIKE, so the caller supplies any % or _ wildcards. For example,
                ' "AB%" matches every value starting with AB, while "AB" alone behaves like an
                ' exact match.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
                Else
                    ' A Nothing or DBNull value is not a String and gets "=", which does not match
                    ' NULL columns under SQL Server's default ANSI_NULLS setting. All conditions
                    ' are joined with AND. A repeated name adds the same condition twice and adds
                    ' the parameter twice to the command.
                    strWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                End If
            Next

            ' if there are filters to be applied
            If strWhere.Count > 0 Then

                ' Append the filters to apply to the select statement
                sSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' Set up the connection object
            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)

                ' Open the connection
                scConnection.Open()

                ' Set up a new command object for the select command
                Using scCommand As SqlCommand = New SqlCommand(sSQL, scConnection)

                    ' Set the command timeout
                    scCommand.CommandTimeout = 15

                    ' Append parameters passed to the function
                    scCommand.Parameters.AddRange(aspParams)

                    ' Set up the data adaptor
                    Using daAdaptor As SqlDataAdapter = New SqlDataAdapter(scCommand)

                        ' Initialise the dataset to return
                        GetRecordLike = New clsRalbetoDsCredits

                        ' Fill the dataset
                        daAdaptor.Fill(GetRecordLike, "Credits")
                    End Using
                End Using

                ' Close the connection
                scConnection.Close()
            End Using

        Catch ex1 As System.Threading.ThreadAbortException

            ' Rethrow the thread abort exception
            Throw

        Catch ex As Exception

            ' Throw an informative error
            Throw New ApplicationException("clsRalbetoDbCredits.GetRecord: Error retrieving data from table ""Credits"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region "Subroutine GetDataRow Overloads"

    ''' <summary>
    ''' Returns only the first row of the whole table, or Nothing when Credits is empty. The query
    ''' has no ORDER BY, so the server decides which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDrCredits

        Dim sSQL As String
        Dim drDataReturn As clsRalbetoDrCredits

        Try
            ' Initialise the string with the select statement
            sSQL = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            ' The command runs on the caller's connection. SqlDataAdapter.Fill opens the
            ' connection if it is closed and closes it again afterwards, and it leaves an already
            ' open connection open.
            Using scCommand As SqlCommand = New SqlCommand(sSQL, scConnection)
                ' Fifteen seconds, half the SqlCommand default of 30. A slower query raises a
                ' timeout that is wrapped like any other error.
                scCommand.CommandTimeout = 15

                Using daAdaptor As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Using dtTable As clsRalbetoDtCredits = New clsRalbetoDtCredits

                        ' Fill the datatable using the dataadapter
                        daAdaptor.Fill(dtTable)

                        ' Test for no record returned
                        If dtTable.Rows.Count <= 0 Then

                            ' A missing match is signalled by Nothing, not by an exception, so
                            ' callers must test the result before using it.
                            drDataReturn = Nothing
                        Else

                            ' Set the datarow to return
                            drDataReturn = CType(dtTable.Rows(0), clsRalbetoDbCredits.clsRalbetoDrCredits)
                        End If
                    End Using
                End Using
            End Using

            ' return the results
            GetDataRow = drDataReturn

        Catch ex1 As System.Threading.ThreadAbortException

            ' Rethrow the thread abort exception
            Throw

        Catch ex As Exception

            ' Throw an informative error
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataRow: Error retrieving data from table ""Credits"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Equality-only lookup: every parameter, strings included, is compared with "=", and only the
    ''' first matching row is returned, or Nothing. Without an ORDER BY, the server decides which of
    ''' several matches comes first. With no parameters it behaves like the overload without them.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrCredits

        Dim sSQL As String
        Dim drDataReturn As clsRalbetoDrCredits
        Dim spParam As SqlParameter


        Try
            ' Build a list of criteria for the where condition
            Dim strWhere As New List(Of String)

            ' Initialise the string with the select statement
            sSQL = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            ' iterate through the list of query parameters
            For Each spParam In aspParams

                ' Report error if the parameter does not start with @ character
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Thrown inside the Try, so it reaches the caller wrapped in the "Error
                    ' retrieving data" ApplicationException, with this message in InnerException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The name without '@' becomes the column, so @OrderID gives [OrderID] = @OrderID.
                strWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)

            Next

            ' if there are filters to be applied
            If strWhere.Count > 0 Then

                ' Append the filters to apply to the select statement
                sSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' The caller's SqlParameter objects are added to this command. A SqlParameter can
            ' belong to only one parameter collection at a time, so the same objects cannot be
            ' passed to a second call.
            Using scCommand As SqlCommand = New SqlCommand(sSQL, scConnection)
                scCommand.CommandTimeout = 15

                ' Append parameters passed to the function
                scCommand.Parameters.AddRange(aspParams)

                Using daAdaptor As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Using dtTable As clsRalbetoDtCredits = New clsRalbetoDtCredits

                        ' Fill the datatable using the dataadapter
                        daAdaptor.Fill(dtTable)

                        ' Test for no record returned
                        If dtTable.Rows.Count <= 0 Then

                            drDataReturn = Nothing
                        Else

                            ' Set the datarow to return
                            drDataReturn = CType(dtTable.Rows(0), clsRalbetoDbCredits.clsRalbetoDrCredits)
                        End If
                    End Using
                End Using
            End Using

            ' return the results
            GetDataRow = drDataReturn

        Catch ex1 As System.Threading.ThreadAbortException

            ' Rethrow the thread abort exception
            Throw

        Catch ex As Exception

            ' Throw an informative error
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataRow: Error retrieving data from table ""Credits"": " & ex.Message, ex)

        End Try

    End Function
#End Region

#Region "Function GetDataRowLike"

    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrCredits

        Dim sSQL As String
        Dim drDataReturn As clsRalbetoDrCredits
        Dim spParam As SqlParameter

        Try
            ' Build a list of criteria for the where condition
            Dim strWhere As New List(Of String)

            ' Initialise the string with the select statement
            sSQL = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            ' iterate through the list of query parameters
            For Each spParam In aspParams

                ' Report error if the parameter does not start with @ character
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Nothing or DBNull falls through to "=", which finds no NULL columns under the
                ' default settings.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                End If
            Next

            ' if there are filters to be applied
            If strWhere.Count > 0 Then

                ' Append the filters to apply to the select statement
                sSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using scCommand As SqlCommand = New SqlCommand(sSQL, scConnection)
                scCommand.CommandTimeout = 15

                ' Append parameters passed to the function
                scCommand.Parameters.AddRange(aspParams)

                Using daAdaptor As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Using dtTable As clsRalbetoDtCredits = New clsRalbetoDtCredits

                        ' Fill the datatable using the dataadapter
                        daAdaptor.Fill(dtTable)

                        ' Test for no record returned
                        If dtTable.Rows.Count <= 0 Then

                            drDataReturn = Nothing
                        Else

                            ' Set the datarow to return
                            drDataReturn = CType(dtTable.Rows(0), clsRalbetoDbCredits.clsRalbetoDrCredits)
                        End If
                    End Using
                End Using
            End Using

            ' return the results
            GetDataRowLike = drDataReturn

        Catch ex1 As System.Threading.ThreadAbortException

            ' Rethrow the thread abort exception
            Throw

        Catch ex As Exception

            ' Throw an informative error
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataRow: Error retrieving data from table ""Credits"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region "Subroutine GetDataRow Overload with CreditID"

    ''' <summary>
    ''' Looks up a single key through a typed parameter; AddWithValue infers an int parameter from
    ''' intCreditID. Returns the first row with that CreditID, or Nothing when none exists.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intCreditID As Integer) As clsRalbetoDrCredits

        Dim sSQL As String
        Dim drDataReturn As clsRalbetoDrCredits

        Try
            ' Initialise the string with the select statement
            sSQL = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits] WHERE [CreditID] = @CreditID"

            Using scCommand As SqlCommand = New SqlCommand(sSQL, scConnection)
                scCommand.CommandTimeout = 15

                ' Set the CreditID parameter
                scCommand.Parameters.AddWithValue("@CreditID", intCreditID)

                Using daAdaptor As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Using dtTable As clsRalbetoDtCredits = New clsRalbetoDtCredits

                        ' Fill the datatable using the dataadapter
                        daAdaptor.Fill(dtTable)

                        ' Test for no record returned
                        If dtTable.Rows.Count <= 0 Then

                            drDataReturn = Nothing
                        Else

                            ' Set the datarow to return
                            drDataReturn = CType(dtTable.Rows(0), clsRalbetoDbCredits.clsRalbetoDrCredits)
                        End If
                    End Using
                End Using
            End Using

            ' return the results
            GetDataRow = drDataReturn

        Catch ex1 As System.Threading.ThreadAbortException

            ' Rethrow the thread abort exception
            Throw

        Catch ex As Exception

            ' Throw an informative error
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataRow: Error retrieving data from table ""Credits"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region "Subroutine GetDataTable Overloads"

    ''' <summary>
    ''' Reads every row of Credits into a new typed table. When there are no rows, an empty table is
    ''' returned, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDtCredits

        Dim sSQL As String
        Dim dtDataReturn As clsRalbetoDtCredits

        Try
            ' Initialise the string with the select statement
            sSQL = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            Using scCommand As SqlCommand = New SqlCommand(sSQL, scConnection)
                scCommand.CommandTimeout = 15

                Using daAdaptor As SqlDataAdapter = New SqlDataAdapter(scCommand)

                    ' Initialise the datatable to return
                    dtDataReturn = New clsRalbetoDtCredits

                    ' Fill the datatable using the dataadapter
                    daAdaptor.Fill(dtDataReturn)
                End Using
            End Using

            ' Return the datatable
            GetDataTable = dtDataReturn

        Catch ex1 As System.Threading.ThreadAbortException

            ' Rethrow the thread abort exception
            Throw

        Catch ex As Exception

            ' Throw an informative error
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataTable: Error retrieving data from table ""Credits"": " & ex.Message, ex)

        End Try

    End Function


    ''' <summary>
    ''' Returns the whole table sorted by the caller's ORDER BY text, which is checked by
    ''' CheckCreditsOrderBy and then placed in the SQL as written. For example, "[RequestedDate]
    ''' DESC, [CreditID]" passes.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDtCredits

        Dim sSQL As String
        Dim dtDataReturn As clsRalbetoDtCredits

        Try
            ' Initialise the string with the select statement
            sSQL = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits] ORDER BY " & CheckCreditsOrderBy(strOrderBy)

            Using scCommand As SqlCommand = New SqlCommand(sSQL, scConnection)
                scCommand.CommandTimeout = 15

                Using daAdaptor As SqlDataAdapter = New SqlDataAdapter(scCommand)

                    ' Initialise the datatable to return
                    dtDataReturn = New clsRalbetoDtCredits

                    ' Fill the datatable using the dataadapter
                    daAdaptor.Fill(dtDataReturn)
                End Using
            End Using

            ' Return the datatable
            GetDataTableSort = dtDataReturn

        Catch ex1 As System.Threading.ThreadAbortException

            ' Rethrow the thread abort exception
            Throw

        Catch ex As Exception

            ' Throw an informative error
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataTable: Error retrieving data from table ""Credits"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Equality filter on any columns, combined with AND. Returns an empty table when nothing
    ''' matches, and the whole table when no parameters are given.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCredits

        Dim sSQL As String
        Dim dtDataReturn As clsRalbetoDtCredits
        Dim spParam As SqlParameter

        Try
            ' Build a list of criteria for the where condition
            Dim strWhere As New List(Of String)

            ' Initialise the string with the select statement
            sSQL = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            ' iterate through the list of query parameters
            For Each spParam In aspParams

                ' Report error if the parameter does not start with @ character
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                strWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)

            Next

            ' if there are filters to be applied
            If strWhere.Count > 0 Then

                ' Append the filters to apply to the select statement
                sSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using scCommand As SqlCommand = New SqlCommand(sSQL, scConnection)
                scCommand.CommandTimeout = 15

                ' Append parameters passed to the function
                scCommand.Parameters.AddRange(aspParams)

                Using daAdaptor As SqlDataAdapter = New SqlDataAdapter(scCommand)

                    ' Initialise the datatable to return
                    dtDataReturn = New clsRalbetoDtCredits

                    ' Fill the datatable using the dataadapter
                    daAdaptor.Fill(dtDataReturn)
                End Using
            End Using

            ' Return the datatable
            GetDataTable = dtDataReturn

        Catch ex1 As System.Threading.ThreadAbortException

            ' Rethrow the thread abort exception
            Throw

        Catch ex As Exception

            ' Throw an informative error
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataTable: Error retrieving data from table ""Credits"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Equality filter plus a checked sort. The ORDER BY is appended after the WHERE clause, which
    ''' is the order SQL requires.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCredits

        Dim sSQL As String
        Dim dtDataReturn As clsRalbetoDtCredits
        Dim spParam As SqlParameter


        Try
            ' Build a list of criteria for the where condition
            Dim strWhere As New List(Of String)

            ' Initialise the string with the select statement
            sSQL = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            ' iterate through the list of query parameters
            For Each spParam In aspParams

                ' Report error if the parameter does not start with @ character
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                strWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)

            Next

            ' if there are filters to be applied
            If strWhere.Count > 0 Then

                ' Append the filters to apply to the select statement
                sSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' Append the order by clause
            sSQL &= " ORDER BY " & CheckCreditsOrderBy(strOrderBy)

            Using scCommand As SqlCommand = New SqlCommand(sSQL, scConnection)
                scCommand.CommandTimeout = 15

                ' Append parameters passed to the function
                scCommand.Parameters.AddRange(aspParams)

                Using daAdaptor As SqlDataAdapter = New SqlDataAdapter(scCommand)

                    ' Initialise the datatable to return
                    dtDataReturn = New clsRalbetoDtCredits

                    ' Fill the datatable using the dataadapter
                    daAdaptor.Fill(dtDataReturn)
                End Using
            End Using

            ' Return the datatable
            GetDataTableSort = dtDataReturn

        Catch ex1 As System.Threading.ThreadAbortException

            ' Rethrow the thread abort exception
            Throw

        Catch ex As Exception

            ' Throw an informative error
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataTable: Error retrieving data from table ""Credits"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region "Function GetDataTableLike"

    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCredits

        Dim sSQL As String
        Dim dtDataReturn As clsRalbetoDtCredits
        Dim spParam As SqlParameter


        Try
            ' Build a list of criteria for the where condition
            Dim strWhere As New List(Of String)

            ' Initialise the string with the select statement
            sSQL = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            ' iterate through the list of query parameters
            For Each spParam In aspParams

                ' Report error if the parameter does not start with @ character
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Non-string values, including Nothing and DBNull, keep an exact "=" comparison.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                End If
            Next

            ' if there are filters to be applied
            If strWhere.Count > 0 Then

                ' Append the filters to apply to the select statement
                sSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using scCommand As SqlCommand = New SqlCommand(sSQL, scConnection)
                scCommand.CommandTimeout = 15

                ' Append parameters passed to the function
                scCommand.Parameters.AddRange(aspParams)

                Using daAdaptor As SqlDataAdapter = New SqlDataAdapter(scCommand)

                    ' Initialise the datatable to return
                    dtDataReturn = New clsRalbetoDtCredits

                    ' Fill the datatable using the dataadapter
                    daAdaptor.Fill(dtDataReturn)
                End Using
            End Using

            ' Return the datatable
            GetDataTableLike = dtDataReturn

        Catch ex1 As System.Threading.ThreadAbortException

            ' Rethrow the thread abort exception
            Throw

        Catch ex As Exception

            ' Throw an informative error
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataTable: Error retrieving data from table ""Credits"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' LIKE filter for strings and "=" for everything else, followed by the checked ORDER BY. An
    ''' empty parameter list sorts the whole table.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCredits

        Dim sSQL As String
        Dim dtDataReturn As clsRalbetoDtCredits
        Dim spParam As SqlParameter


        Try
            ' Build a list of criteria for the where condition
            Dim strWhere As New List(Of String)

            ' Initialise the string with the select statement
            sSQL = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            ' iterate through the list of query parameters
            For Each spParam In aspParams

                ' Report error if the parameter does not start with @ character
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                End If
            Next

            ' if there are filters to be applied
            If strWhere.Count > 0 Then

                ' Append the filters to apply to the select statement
                sSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' Append the order by clause
            sSQL &= " ORDER BY " & CheckCreditsOrderBy(strOrderBy)

            Using scCommand As SqlCommand = New SqlCommand(sSQL, scConnection)
                scCommand.CommandTimeout = 15

                ' Append parameters passed to the function
                scCommand.Parameters.AddRange(aspParams)

                Using daAdaptor As SqlDataAdapter = New SqlDataAdapter(scCommand)

                    ' Initialise the datatable to return
                    dtDataReturn = New clsRalbetoDtCredits

                    ' Fill the datatable using the dataadapter
                    daAdaptor.Fill(dtDataReturn)
                End Using
            End Using

            ' Return the datatable
            GetDataTableLikeSort = dtDataReturn

        Catch ex1 As System.Threading.ThreadAbortException

            ' Rethrow the thread abort exception
            Throw

        Catch ex As Exception

            ' Throw an informative error
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataTable: Error retrieving data from table ""Credits"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region "Subroutine GetDataTable Overload with CreditID"

    ''' <summary>
    ''' Returns all rows with the given CreditID as a table, which is empty when none exist.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal intCreditID As Integer) As clsRalbetoDtCredits

        Dim sSQL As String
        Dim dtDataReturn As clsRalbetoDtCredits

        Try
            ' Initialise the string with the select statement
            sSQL = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits] WHERE [CreditID] = @CreditID"

            Using scCommand As SqlCommand = New SqlCommand(sSQL, scConnection)
                scCommand.CommandTimeout = 15

                ' Set the CreditID parameter
                scCommand.Parameters.AddWithValue("@CreditID", intCreditID)

                Using daAdaptor As SqlDataAdapter = New SqlDataAdapter(scCommand)

                    ' Initialise the datatable to return
                    dtDataReturn = New clsRalbetoDtCredits

                    ' Fill the datatable using the dataadapter
                    daAdaptor.Fill(dtDataReturn)
                End Using
            End Using

            ' Return the datatable
            GetDataTable = dtDataReturn

        Catch ex1 As System.Threading.ThreadAbortException

            ' Rethrow the thread abort exception
            Throw

        Catch ex As Exception

            ' Throw an informative error
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataTable: Error retrieving data from table ""Credits"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Single-key filter with a sort. The ORDER BY text is checked the same way as in the other
    ''' Sort overloads and follows the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intCreditID As Integer) As clsRalbetoDtCredits

        Dim sSQL As String
        Dim dtDataReturn As clsRalbetoDtCredits

        Try
            ' Initialise the string with the select statement
            sSQL = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits] WHERE [CreditID] = @CreditID ORDER BY " & CheckCreditsOrderBy(strOrderBy)

            Using scCommand As SqlCommand = New SqlCommand(sSQL, scConnection)
                scCommand.CommandTimeout = 15

                ' Set the CreditID parameter
                scCommand.Parameters.AddWithValue("@CreditID", intCreditID)

                Using daAdaptor As SqlDataAdapter = New SqlDataAdapter(scCommand)

                    ' Initialise the datatable to return
                    dtDataReturn = New clsRalbetoDtCredits

                    ' Fill the datatable using the dataadapter
                    daAdaptor.Fill(dtDataReturn)
                End Using
            End Using

            ' Return the datatable
            GetDataTableSort = dtDataReturn

        Catch ex1 As System.Threading.ThreadAbortException

            ' Rethrow the thread abort exception
            Throw

        Catch ex As Exception

            ' Throw an informative error
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataTable: Error retrieving data from table ""Credits"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region "Function GetDataSet Overloads"

    ''' <summary>
    ''' Reads the whole table into a new typed dataset.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsCredits

        Dim sSQL As String

        Try
            ' Initialise the string with the select statement
            sSQL = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            Using scCommand As SqlCommand = New SqlCommand(sSQL, scConnection)
                scCommand.CommandTimeout = 15

                Using daAdaptor As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    GetDataSet = New clsRalbetoDsCredits

                    ' Fill targets the dataset table named Credits. The name must match the typed
                    ' table, otherwise Fill adds a separate untyped table.
                    daAdaptor.Fill(GetDataSet, "Credits")
                End Using
            End Using

        Catch ex1 As System.Threading.ThreadAbortException

            ' Rethrow the thread abort exception
            Throw

        Catch ex As Exception

            ' Throw an informative error
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataSet: Error retrieving data from table ""Credits"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns the whole table in a new dataset, sorted by the checked ORDER BY text. An empty or
    ''' Nothing sort leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDsCredits

        Dim sSQL As String

        Try
            ' Initialise the string with the select statement
            sSQL = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits] ORDER BY " & CheckCreditsOrderBy(strOrderBy)

            Using scCommand As SqlCommand = New SqlCommand(sSQL, scConnection)
                scCommand.CommandTimeout = 15

                Using daAdaptor As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsRalbetoDsCredits

                    daAdaptor.Fill(GetDataSetSort, "Credits")
                End Using
            End Using

        Catch ex1 As System.Threading.ThreadAbortException

            ' Rethrow the thread abort exception
            Throw

        Catch ex As Exception

            ' Throw an informative error
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataSet: Error retrieving data from table ""Credits"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Equality filter into a dataset; strings are compared with "=" here. GetRecordLike also
    ''' returns a dataset, but it uses LIKE for strings and opens its own connection.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCredits

        Dim sSQL As String
        Dim spParam As SqlParameter

        Try
            ' Build a list of criteria for the where condition
            Dim strWhere As New List(Of String)

            ' Initialise the string with the select statement
            sSQL = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            ' iterate through the list of query parameters
            For Each spParam In aspParams

                ' Report error if the parameter does not start with @ character
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                strWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
            Next

            ' if there are filters to be applied
            If strWhere.Count > 0 Then

                ' Append the filters to apply to the select statement
                sSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using scCommand As SqlCommand = New SqlCommand(sSQL, scConnection)
                scCommand.CommandTimeout = 15

                ' Append parameters passed to the function
                scCommand.Parameters.AddRange(aspParams)

                Using daAdaptor As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    GetDataSet = New clsRalbetoDsCredits

                    daAdaptor.Fill(GetDataSet, "Credits")
                End Using
            End Using

        Catch ex1 As System.Threading.ThreadAbortException

            ' Rethrow the thread abort exception
            Throw

        Catch ex As Exception

            ' Throw an informative error
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataSet: Error retrieving data from table ""Credits"": " & ex.Message, ex)

        End Try

    End Function
#End Region

    ' Allow only column names, brackets, commas, dots and sort keywords in an order by clause
    Private Shared Function CheckCreditsOrderBy(ByVal strOrderBy As String) As String
        ' Only a comma separated list of column names, each optionally bracketed or dot
        ' qualified and followed by an optional ASC or DESC, passes.
        ' "[RequestedDate] DESC, CreditID" is accepted, while any text with parentheses, quotes,
        ' semicolons or hyphens is rejected. Nothing and the empty string skip or match the test
        ' and leave the rows unsorted.
        If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' Thrown before any SQL runs, but the calling method's Try block wraps it again in its
            ' own "Error retrieving data" exception.
            Throw New ApplicationException("Invalid order by clause: " & strOrderBy)
        End If
        ' The text is returned unchanged and placed in the SQL as written. Column names are not
        ' checked, so an unknown column fails at the server.
        Return OrderByTerm(strOrderBy)
    End Function

#End Region

End Class
