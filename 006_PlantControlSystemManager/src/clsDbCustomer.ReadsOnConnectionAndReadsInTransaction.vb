' Reads rows from the Customer table through ADO.NET and returns them as the typed classes
' clsDsCustomer, clsDtCustomer or clsDrCustomer. Every method builds one SELECT over the same
' sixteen columns. Some methods add a WHERE clause, either from a single customer ID or from
' caller-supplied SqlParameters whose names double as column names. The Sort variants also append
' an ORDER BY clause; its text is first checked by IsSafeOrderBy and then passed through
' OrderByTerm. Each query runs on the caller's connection through a SqlDataAdapter, and the two
' GetDataRow overloads also enlist the caller's transaction and hand back only the first row.
Option Explicit On
Option Strict On

Partial Friend NotInheritable Class clsDbCustomer
    ' Only comma-separated column names, each optionally followed by ASC or DESC, are allowed in a sort expression
    Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean
        ' Accepts Nothing, and accepts a comma-separated list in which each item is a plain word
        ' or a bracketed name, optionally dotted, optionally followed by ASC or DESC in any letter
        ' case. For example, "fldCustomerName desc, [Customer].[fldCustomerCity]" matches.
        ' "fldCustomerName; x" fails because a semicolon fits none of the allowed tokens, and so
        ' do quotes, parentheses and operators. An empty or all-blank string also matches, because
        ' the whole list is optional between the anchors.
        Return strOrderBy Is Nothing OrElse Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(?:(?:\w+|\[[\w\s]+\])(?:\.(?:\w+|\[[\w\s]+\]))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\w+|\[[\w\s]+\])(?:\.(?:\w+|\[[\w\s]+\]))*(?:\s+(?:ASC|DESC))?)*)?\s*$", Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function

    ''' <summary>
    ''' Returns the Customer rows whose fldCustomerID equals the given ID, sorted by the checked
    ''' sort expression, as a standalone clsDtCustomer table rather than a data set.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldCustomerID As Int64) As clsDtCustomer
        ' Everything, including the sort check, runs inside this Try, so the ApplicationException
        ' raised for a bad sort expression reaches the caller re-wrapped by the general Catch
        ' below. Thread aborts are rethrown unwrapped.
        Try
            ' Create the SELECT SQL statement
            Dim strSelect As String

            ' The sort text is concatenated into the SQL rather than passed as a parameter, so it
            ' must pass the pattern test before any statement text is built.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' Replace "*" with the fields list
            strSelect = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints]" & " " & _
                      "FROM [Customer]" & " " & _
                      "WHERE [fldCustomerID] = @fldCustomerID" & " " & _
                      "ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the command
            Using cmdData As New SqlClient.SqlCommand(strSelect, scConnection)

                With cmdData
                    ' CommandTimeout is measured in seconds. A query running longer than 30
                    ' seconds raises an exception, which the Catch below wraps.
                    .CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Int64 argument, giving a bigint
                    ' parameter bound to the @fldCustomerID placeholder in the WHERE clause.
                    .Parameters.AddWithValue("@fldCustomerID", lngfldCustomerID)
                End With

                ' SqlDataAdapter.Fill opens the connection itself if it is closed and closes it
                ' again afterwards. A connection that is already open is used and left open.
                Using daData As New SqlClient.SqlDataAdapter(cmdData)
                    ' The filled table outlives both Using blocks: only the adapter and the
                    ' command are disposed on return, and the caller owns the returned table.
                    Dim dtData As New clsDtCustomer
                    ' Populate the data table
                    daData.Fill(dtData)
                    ' Return the data
                    Return dtData
                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing more

            Throw
        Catch ex As Exception
            ' The original exception is kept as the inner exception, and its message is appended
            ' after the method and table names.
            Throw New ApplicationException("clsDbCustomer.GetDataTable: Error retrieving data from table """ _
                & "Customer" & """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row of Customer with no filter and no defined order, loaded into the table
    ''' named Customer of a new clsDsCustomer.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsCustomer
        ' This Try follows the same pattern as the other methods here. A ThreadAbortException is
        ' rethrown as is, and anything else is wrapped in an ApplicationException.
        Try
            ' Create the SELECT SQL statement
            Dim strSelect As String

            ' Replace "*" with the fields list
            strSelect = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints]" & " " & _
                      "FROM [Customer]"

            ' Create the command
            Using cmdData As New SqlClient.SqlCommand(strSelect, scConnection)

                With cmdData
                    .CommandTimeout = 30
                End With

                Using daData As New SqlClient.SqlDataAdapter(cmdData)

                    ' Fill(dsData, "Customer") maps the results into the data set table with that
                    ' name, so readers of the returned set find the rows under "Customer".
                    Dim dsData As New clsDsCustomer
                    ' Populate the dataset
                    daData.Fill(dsData, "Customer")
                    ' Return the dataset
                    Return dsData

                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing more

            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomer.GetDataSet: Error retrieving data from table """ _
                & "Customer" & """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same as the unfiltered GetDataSet, but with an ORDER BY clause built from the sort
    ''' expression once IsSafeOrderBy has accepted it.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDsCustomer
        Try
            ' Create the SELECT SQL statement
            Dim strSelect As String

            ' A rejected expression stops the method here, before any SQL is built or sent. The
            ' exception is then caught and re-wrapped by the general Catch.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' Replace "*" with the fields list
            strSelect = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints]" & " " & _
                      "FROM [Customer]" & " " & _
                      "ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the command
            Using cmdData As New SqlClient.SqlCommand(strSelect, scConnection)

                With cmdData
                    .CommandTimeout = 30
                End With

                Using daData As New SqlClient.SqlDataAdapter(cmdData)

                    Dim dsData As New clsDsCustomer
                    ' Populate the dataset
                    daData.Fill(dsData, "Customer")
                    ' Return the dataset
                    Return dsData

                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing more

            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomer.GetDataSet: Error retrieving data from table """ _
                & "Customer" & """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Filters Customer by equality on each supplied parameter and joins the tests with AND. Each
    ''' parameter name, minus its '@', must be a Customer column name. With no parameters the
    ''' statement has no WHERE clause and returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsCustomer
        Try
            ' Create the SELECT SQL statement
            Dim strSelect As String
            ' Loop variable for the parameter array. The array holds the caller's own SqlParameter
            ' objects, which are also added to the command below.
            Dim aspParam As SqlClient.SqlParameter

            ' Collects one "[column] = @column" text per parameter, in the order the parameters
            ' were passed.
            Dim lstCriteria = New List(Of String)

            ' Replace "*" with the fields list
            strSelect = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints]" & " " & _
                      "FROM [Customer]"

            ' Loop through each parameters passed in to add to WHERE clause
            For Each aspParam In aspParams
                ' Check for incorrect parameter names here, since the SqlParameter
                ' does not contain the name of the column it is checking!
                If Not aspParam.ParameterName.StartsWith("@") Then
                    ' A name without '@' could not serve as both a placeholder and a column, so
                    ' the whole call fails before any query runs. This exception is also
                    ' re-wrapped by the Catch.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name, so "@fldCustomerCode" yields
                ' "[fldCustomerCode] = @fldCustomerCode". The column name comes only from the
                ' parameter name, never from its value.
                lstCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & aspParam.ParameterName)
            Next
            ' With zero parameters the list stays empty and the WHERE keyword is skipped, because
            ' a bare "WHERE" would be invalid SQL.
            If lstCriteria.Count > 0 Then
                ' Two parameters, @fldCustomerState and @fldCustomerActive, give " WHERE
                ' [fldCustomerState] = @fldCustomerState AND [fldCustomerActive] =
                ' @fldCustomerActive".
                strSelect &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If


            ' Create the command
            Using cmdData As New SqlClient.SqlCommand(strSelect, scConnection)

                With cmdData
                    .CommandTimeout = 30
                    ' AddRange attaches the same parameter objects whose names were just written
                    ' into the SQL, so every placeholder in the WHERE clause gets a value.
                    .Parameters.AddRange(aspParams)
                End With

                Using daData As New SqlClient.SqlDataAdapter(cmdData)

                    Dim dsData As New clsDsCustomer
                    ' Populate the dataset
                    daData.Fill(dsData, "Customer")
                    ' Return the dataset
                    Return dsData

                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing more

            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomer.GetDataSet: Error retrieving data from table """ _
                & "Customer" & """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equality-filtered query as in GetDataSet with parameters, followed by the checked ORDER BY.
    ''' The sort is validated before the WHERE clause is assembled.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsCustomer
        Try
            ' Create the SELECT SQL statement
            Dim strSelect As String
            Dim aspParam As SqlClient.SqlParameter

            Dim lstCriteria = New List(Of String)

            ' The check happens before the parameter loop, so a bad sort expression is reported
            ' even when the parameter names are also wrong.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' Replace "*" with the fields list
            strSelect = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints]" & " " & _
                      "FROM [Customer]"

            ' Loop through each parameters passed in to add to WHERE clause
            For Each aspParam In aspParams
                ' Check for incorrect parameter names here, since the SqlParameter
                ' does not contain the name of the column it is checking!
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Same column-from-name rule as the unsorted overload: "@X" becomes "[X] = @X".
                lstCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & aspParam.ParameterName)
            Next
            If lstCriteria.Count > 0 Then
                ' The criteria are ANDed, so a row must match every supplied parameter.
                strSelect &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' ORDER BY must follow the WHERE clause in SQL, so it is appended only after the
            ' optional WHERE has been added.
            strSelect &= " " & _
                        "ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the command
            Using cmdData As New SqlClient.SqlCommand(strSelect, scConnection)

                With cmdData
                    .CommandTimeout = 30
                    ' The caller's parameter objects are attached to this command and supply the
                    ' values for the placeholders built above.
                    .Parameters.AddRange(aspParams)
                End With

                Using daData As New SqlClient.SqlDataAdapter(cmdData)

                    Dim dsData As New clsDsCustomer
                    ' Populate the dataset
                    daData.Fill(dsData, "Customer")
                    ' Return the dataset
                    Return dsData

                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing more

            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomer.GetDataSet: Error retrieving data from table """ _
                & "Customer" & """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Like GetDataSet with parameters, except that a parameter holding a String is compared with
    ''' LIKE, so the caller controls matching through SQL wildcards in the value itself.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsCustomer
        Try
            ' Create the SELECT SQL statement
            Dim strSelect As String
            Dim aspParam As SqlClient.SqlParameter

            Dim lstCriteria = New List(Of String)

            ' Replace "*" with the fields list
            strSelect = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints]" & " " & _
                      "FROM [Customer]"

            ' Loop through each parameters passed in to add to WHERE clause
            For Each aspParam In aspParams
                ' Check for incorrect parameter names here, since the SqlParameter
                ' does not contain the name of the column it is checking!
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' The choice depends on the runtime type of Value, not on the declared SqlDbType.
                ' For example, @fldCustomerName with value "Smi%" gives "[fldCustomerName] LIKE
                ' @fldCustomerName" and matches names starting with "Smi".
                If TypeOf aspParam.Value Is String Then
                    lstCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' Non-string values, such as an Int64 ID or a Boolean for fldCustomerActive,
                    ' and values like DBNull.Value, are compared with "=".
                    lstCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstCriteria.Count > 0 Then
                ' Mixed LIKE and "=" tests are joined with AND in parameter order.
                strSelect &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' Create the command
            Using cmdData As New SqlClient.SqlCommand(strSelect, scConnection)

                With cmdData
                    .CommandTimeout = 30
                    ' The LIKE wildcards travel inside the parameter values, so the SQL text
                    ' contains only placeholders.
                    .Parameters.AddRange(aspParams)
                End With

                Using daData As New SqlClient.SqlDataAdapter(cmdData)

                    Dim dsData As New clsDsCustomer
                    ' Populate the dataset
                    daData.Fill(dsData, "Customer")
                    ' Return the dataset
                    Return dsData

                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing more

            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomer.GetDataSet: Error retrieving data from table """ _
                & "Customer" & """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE and equality filter of GetDataSetLike with the checked ORDER BY of the
    ''' Sort methods.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsCustomer
        Try
            ' Create the SELECT SQL statement
            Dim strSelect As String
            Dim aspParam As SqlClient.SqlParameter

            Dim lstCriteria = New List(Of String)

            ' Validation runs first, so no SQL is built for a rejected sort expression.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' Replace "*" with the fields list
            strSelect = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints]" & " " & _
                      "FROM [Customer]"

            ' Loop through each parameters passed in to add to WHERE clause
            For Each aspParam In aspParams
                ' Check for incorrect parameter names here, since the SqlParameter
                ' does not contain the name of the column it is checking!
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' A String value gives LIKE and anything else gives "=", the same rule as in
                ' GetDataSetLike.
                If TypeOf aspParam.Value Is String Then
                    lstCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstCriteria.Count > 0 Then
                strSelect &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' Appended after the optional WHERE clause, so the statement reads SELECT … FROM …
            ' [WHERE …] ORDER BY … in that order.
            strSelect &= " " & _
                        "ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the command
            Using cmdData As New SqlClient.SqlCommand(strSelect, scConnection)

                With cmdData
                    .CommandTimeout = 30
                    ' The caller's parameters supply every placeholder that the loop wrote into
                    ' the statement.
                    .Parameters.AddRange(aspParams)
                End With

                Using daData As New SqlClient.SqlDataAdapter(cmdData)

                    Dim dsData As New clsDsCustomer
                    ' Populate the dataset
                    daData.Fill(dsData, "Customer")
                    ' Return the dataset
                    Return dsData

                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing more

            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomer.GetDataSet: Error retrieving data from table """ _
                & "Customer" & """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows whose fldCustomerID equals the given ID in a clsDsCustomer. If no row
    ''' matches, the Customer table comes back empty rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldCustomerID As Int64) As clsDsCustomer
        Try
            ' Create the SELECT SQL statement
            Dim strSelect As String

            ' Replace "*" with the fields list
            strSelect = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints]" & " " & _
                      "FROM [Customer]" & " " & _
                      "WHERE [fldCustomerID] = @fldCustomerID"

            ' Create the command
            Using cmdData As New SqlClient.SqlCommand(strSelect, scConnection)

                With cmdData
                    .CommandTimeout = 30
                    ' The bigint parameter fills the @fldCustomerID placeholder in the WHERE
                    ' clause.
                    .Parameters.AddWithValue("@fldCustomerID", lngfldCustomerID)
                End With

                Using daData As New SqlClient.SqlDataAdapter(cmdData)

                    Dim dsData As New clsDsCustomer
                    ' Populate the dataset
                    daData.Fill(dsData, "Customer")
                    ' Return the dataset
                    Return dsData

                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing more

            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomer.GetDataSet: Error retrieving data from table """ _
                & "Customer" & """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same ID filter as GetDataSet with an ID, plus the checked ORDER BY appended after the WHERE
    ''' clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldCustomerID As Int64) As clsDsCustomer
        Try
            ' Create the SELECT SQL statement
            Dim strSelect As String

            ' Rejected before the statement is built. The general Catch then wraps the exception
            ' with its own prefix.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' Replace "*" with the fields list
            strSelect = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints]" & " " & _
                      "FROM [Customer]" & " " & _
                      "WHERE [fldCustomerID] = @fldCustomerID" & " " & _
                      "ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the command
            Using cmdData As New SqlClient.SqlCommand(strSelect, scConnection)

                With cmdData
                    .CommandTimeout = 30
                    .Parameters.AddWithValue("@fldCustomerID", lngfldCustomerID)
                End With

                Using daData As New SqlClient.SqlDataAdapter(cmdData)

                    Dim dsData As New clsDsCustomer
                    ' Populate the dataset
                    daData.Fill(dsData, "Customer")
                    ' Return the dataset
                    Return dsData

                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing more

            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomer.GetDataSet: Error retrieving data from table """ _
                & "Customer" & """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same ID-filtered query as GetDataSet with an ID and returns the whole data set.
    ''' Callers must check the row count themselves, since no match gives an empty table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldCustomerID As Int64) As clsDsCustomer
        Try
            ' Create the SELECT SQL statement
            Dim strSelect As String

            ' Replace "*" with the fields list
            strSelect = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints]" & " " & _
                      "FROM [Customer]" & " " & _
                      "WHERE [fldCustomerID] = @fldCustomerID"

            ' Create the command
            Using cmdData As New SqlClient.SqlCommand(strSelect, scConnection)

                With cmdData
                    .CommandTimeout = 30
                    ' The parameter name must match the @fldCustomerID placeholder exactly for the
                    ' command to bind it.
                    .Parameters.AddWithValue("@fldCustomerID", lngfldCustomerID)
                End With

                Using daData As New SqlClient.SqlDataAdapter(cmdData)

                    Dim dsData As New clsDsCustomer
                    ' Populate the dataset
                    daData.Fill(dsData, "Customer")
                    ' Return the dataset
                    Return dsData

                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing more

            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomer.GetRecord: Error retrieving data from table """ _
                & "Customer" & """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equality filter built from parameter names, as in GetDataSet with parameters. The result is
    ''' a full data set, not a single row, and any number of matching rows is kept.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsCustomer
        Try
            ' Create the SELECT SQL statement
            Dim strSelect As String
            Dim aspParam As SqlClient.SqlParameter

            Dim lstCriteria = New List(Of String)

            ' Replace "*" with the fields list
            strSelect = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints]" & " " & _
                      "FROM [Customer]"

            ' Loop through each parameters passed in to add to WHERE clause
            For Each aspParam In aspParams
                ' Check for incorrect parameter names here, since the SqlParameter
                ' does not contain the name of the column it is checking!
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' For example, "@fldCustomerCode" becomes "[fldCustomerCode] = @fldCustomerCode".
                lstCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & aspParam.ParameterName)
            Next
            If lstCriteria.Count > 0 Then
                strSelect &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' Create the command
            Using cmdData As New SqlClient.SqlCommand(strSelect, scConnection)

                With cmdData
                    .CommandTimeout = 30
                    .Parameters.AddRange(aspParams)
                End With

                Using daData As New SqlClient.SqlDataAdapter(cmdData)

                    Dim dsData As New clsDsCustomer
                    ' Populate the dataset
                    daData.Fill(dsData, "Customer")
                    ' Return the dataset
                    Return dsData

                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing more

            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomer.GetRecord: Error retrieving data from table """ _
                & "Customer" & """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE-for-strings, equality-otherwise filter, as in GetDataSetLike, returned as a data set
    ''' that may hold zero or many rows.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsCustomer
        Try
            ' Create the SELECT SQL statement
            Dim strSelect As String
            Dim aspParam As SqlClient.SqlParameter

            Dim lstCriteria = New List(Of String)

            ' Replace "*" with the fields list
            strSelect = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints]" & " " & _
                      "FROM [Customer]"

            ' Loop through each parameters passed in to add to WHERE clause
            For Each aspParam In aspParams
                ' Check for incorrect parameter names here, since the SqlParameter
                ' does not contain the name of the column it is checking!
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' The decision rests on the value's runtime type. A String uses LIKE with any
                ' wildcards the caller put in the value.
                If TypeOf aspParam.Value Is String Then
                    lstCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstCriteria.Count > 0 Then
                strSelect &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' Create the command
            Using cmdData As New SqlClient.SqlCommand(strSelect, scConnection)

                With cmdData
                    .CommandTimeout = 30
                    .Parameters.AddRange(aspParams)
                End With

                Using daData As New SqlClient.SqlDataAdapter(cmdData)

                    Dim dsData As New clsDsCustomer
                    ' Populate the dataset
                    daData.Fill(dsData, "Customer")
                    ' Return the dataset
                    Return dsData

                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing more

            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomer.GetRecord: Error retrieving data from table """ _
                & "Customer" & """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Reads from Customer with no filter inside the caller's transaction and returns only the
    ''' first row. The transaction is passed to the command because SqlClient refuses to run a
    ''' command on a connection with a pending local transaction unless the command is enlisted in
    ''' it.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDrCustomer
        ' Stays Nothing when the table is empty, so callers must test the result for Nothing.
        Dim drCustomer As clsDrCustomer = Nothing
        Try
            ' Create the SELECT SQL statement
            Dim strSelect As String

            ' Replace "*" with the fields list
            strSelect = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints]" & " " & _
                      "FROM [Customer]"

            ' Create the command
            Using cmdData As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

                With cmdData
                    ' The 30-second limit also applies inside the transaction. A timeout is
                    ' wrapped by the Catch, and the transaction is left for the caller to handle.
                    .CommandTimeout = 30
                End With

                Using daData As New SqlClient.SqlDataAdapter(cmdData)
                    Using dtData As New clsDbCustomer.clsDtCustomer
                        ' Populate the data table
                        daData.Fill(dtData)
                        ' Only the first filled row is kept. There is no ORDER BY, so which row
                        ' comes first is up to the server.
                        If dtData.Rows.Count > 0 Then
                            ' The cast relies on clsDtCustomer producing clsDrCustomer rows. The
                            ' row is taken from the table before the Using block ends.
                            drCustomer = CType(dtData.Rows(0), clsDbCustomer.clsDrCustomer)
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing more

            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomer.GetDataRow: Error retrieving data from table """ _
                & "Customer" & """: " & ex.Message, ex)
        End Try
        ' Returned outside the Try, so both the found row and the Nothing result leave by the same
        ' path.
        Return drCustomer
    End Function

    ''' <summary>
    ''' Transaction-enlisted version of the parameter-named equality filter. Returns the first
    ''' matching row or Nothing, for example when the parameters together match no customer.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrCustomer
        Dim drCustomer As clsDrCustomer = Nothing
        Try
            ' Create the SELECT SQL statement
            Dim strSelect As String
            Dim aspParam As SqlClient.SqlParameter
            ' Holds one "[column] = @column" criterion per parameter, joined with AND below.
            Dim lstCriteria = New List(Of String)

            ' Replace "*" with the fields list
            strSelect = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints]" & " " & _
                      "FROM [Customer]"

            ' Loop through each parameters passed in to add to WHERE clause
            For Each aspParam In aspParams
                ' Check for incorrect parameter names here, since the SqlParameter
                ' does not contain the name of the column it is checking!
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The '@' is trimmed from the name to form the column, and the full name is kept
                ' as the placeholder.
                lstCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & aspParam.ParameterName)
            Next
            If lstCriteria.Count > 0 Then
                ' With no parameters the WHERE clause is omitted, and the first row of the whole
                ' table is returned.
                strSelect &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' Create the command
            Using cmdData As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

                With cmdData
                    .CommandTimeout = 30
                    ' The parameters are attached to the command that carries the transaction, so
                    ' their values apply inside it.
                    .Parameters.AddRange(aspParams)
                End With

                Using daData As New SqlClient.SqlDataAdapter(cmdData)
                    Using dtData As New clsDbCustomer.clsDtCustomer
                        ' Populate the data table
                        daData.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            ' When several rows match, all but the first are discarded, and
                            ' without an ORDER BY the server decides which row is first.
                            drCustomer = CType(dtData.Rows(0), clsDbCustomer.clsDrCustomer)
                        End If
                    End Using
                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing more

            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomer.GetDataRow: Error retrieving data from table """ _
                & "Customer" & """: " & ex.Message, ex)
        End Try
        ' Nothing means that no row matched. Errors are raised as ApplicationException rather than
        ' signalled by this value.
        Return drCustomer
    End Function

End Class
