Imports System.Data.SqlClient

''' <summary>
''' Static class methods for database operations in table "NLISTesting"
''' </summary>
Partial Friend NotInheritable Class clsDbNLISTesting

#Region "Query methods"

    ''' <summary>
    ''' Makes a query and retrieves the results of the "NLISTesting" table in a typed DataTable.
    ''' </summary>
    ''' <param name="strOrderBy">Sort expression</param>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object, optional</param>
    ''' <param name="aspParams">Array of SqlParameter objects</param>
    ''' <returns>An clsDtNLISTesting object containing the DataTable of results</returns>
    Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDtNLISTesting
        ' Exact-match filter: each parameter becomes one "=" condition on the column of the same
        ' name, and the result is sorted by strOrderBy.
        Dim strqry As String                    'SQL statement to execute
        Dim aspParam As SqlParameter            'An element of aspParams
        Dim lstrWhere As New List(Of System.String)
        Try
            'Build the select statement with optional arguments

            strqry = "SELECT [fldNLISTestingID], " & _
                     "[fldNLISTestingType], " & _
                     "[fldNLISTestingProgram], " & _
                     "[fldNLISTestingstatusCode], " & _
                     "[fldNLISTestingStateCode], " & _
                     "[fldNLISTestingProcessorType], " & _
                     "[fldNLISTestingRegim], " & _
                     "[fldNLISTestingBasis], " & _
                     "[fldNLISTestingReportable], " & _
                     "[fldNLISTestingCritical], " & _
                     "[fldNLISTestingResidue], " & _
                     "[fldNLISTestingAction], " & _
                     "[fldNLISTestingInstructions] " & _
                     "FROM [NLISTesting]"

            For Each aspParam In aspParams
                ' Every parameter must carry the leading '@', because the same name is written
                ' into the SQL as the placeholder. One bad name stops the whole call before
                ' anything is sent to the server.
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' The column name is the parameter name with '@' trimmed from both ends, so
                ' "@fldNLISTestingType" gives "[fldNLISTestingType] = @fldNLISTestingType". A name
                ' that is not a column of NLISTesting makes the server reject the statement.
                lstrWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next

            ' With no parameters the WHERE clause is left out and every row is returned. With
            ' several, all conditions must hold; two parameters @a and @b give "WHERE [a] = @a AND
            ' [b] = @b".
            If lstrWhere.Count > 0 Then strqry &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            ' strOrderBy is appended to the SQL text as it stands, so it must be a valid ORDER BY
            ' list such as "[fldNLISTestingType], [fldNLISTestingID] DESC".
            strqry &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' stTransaction may be Nothing, but when the connection has an open local transaction
            ' it must be passed here or the command cannot run.
            Using scmdQry As New SqlCommand(strqry, scConnection, stTransaction)
                ' Value is in seconds. A query that runs longer raises a SqlException, which ends
                ' up wrapped by the handler below.
                scmdQry.CommandTimeout = 30
                ' The caller's own parameter objects are attached to this command. A SqlParameter
                ' that already belongs to another command's collection makes AddRange throw.
                scmdQry.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdQry)
                    GetDataTableSort = New clsDtNLISTesting
                    ' Fill opens the connection if it is closed and closes it again afterwards,
                    ' and leaves an already open connection open. A query with no matching rows
                    ' still returns an empty table, not Nothing.
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Rethrown first so a thread abort keeps its own type instead of being wrapped by the
            ' general handler below.
            Throw
        Catch exError As Exception
            ' Every other failure reaches the caller as an ApplicationException with the original
            ' as InnerException. This includes timeouts, unknown column names and a missing '@'.
            Throw New ApplicationException("clsDbNLISTesting.GetDataTable: " & _
                "Error retrieving data from table ""NLISTesting"": " & exError.Message, exError)
        End Try
    End Function        'GetDataTableSort

    ''' <summary>
    ''' Makes a query and retrieves the results of the "NLISTesting" table in a typed DataTable using LIKE comparison for strings
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object, optional</param>
    ''' <param name="aspParams">Array of SqlParameter objects</param>
    ''' <returns>An clsDtNLISTesting object containing the DataTable of results</returns>
    Friend Shared Function GetDataTableLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDtNLISTesting
        ' Same filtering as the exact-match version, except that string values are matched with
        ' LIKE. No ORDER BY is added, so row order is whatever the server returns.
        Dim strqry As String                    'SQL statement to execute
        Dim aspParam As SqlParameter            'An element of aspParams
        Dim lstrWhere As New List(Of System.String)
        Try
            'Build the select statement with optional arguments

            strqry = "SELECT [fldNLISTestingID], " & _
                     "[fldNLISTestingType], " & _
                     "[fldNLISTestingProgram], " & _
                     "[fldNLISTestingstatusCode], " & _
                     "[fldNLISTestingStateCode], " & _
                     "[fldNLISTestingProcessorType], " & _
                     "[fldNLISTestingRegim], " & _
                     "[fldNLISTestingBasis], " & _
                     "[fldNLISTestingReportable], " & _
                     "[fldNLISTestingCritical], " & _
                     "[fldNLISTestingResidue], " & _
                     "[fldNLISTestingAction], " & _
                     "[fldNLISTestingInstructions] " & _
                     "FROM [NLISTesting]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Only values whose runtime type is String take the LIKE branch. Numbers, Booleans
                ' and DBNull.Value fall to the equality branch, and under the default ANSI_NULLS
                ' setting "= NULL" matches no row.
                If TypeOf aspParam.Value Is String Then
                    ' A string value is compared with LIKE, so the caller supplies any wildcards.
                    ' For example, a value of "Q%" for @fldNLISTestingStateCode gives
                    ' "[fldNLISTestingStateCode] LIKE @fldNLISTestingStateCode" and matches every
                    ' state code starting with Q. A value with no wildcard behaves much like
                    ' equality.
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next

            ' No ORDER BY follows, so callers must not rely on row order.
            If lstrWhere.Count > 0 Then strqry &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            Using scmdQry As New SqlCommand(strqry, scConnection, stTransaction)
                scmdQry.CommandTimeout = 30
                scmdQry.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdQry)
                    GetDataTableLike = New clsDtNLISTesting
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbNLISTesting.GetDataTable: " & _
                "Error retrieving data from table ""NLISTesting"": " & exError.Message, exError)
        End Try
    End Function        'GetDataTableLike

    ''' <summary>
    ''' Makes a query and retrieves the results of the "NLISTesting" table in a typed DataTable using LIKE comparison for strings
    ''' </summary>
    ''' <param name="strOrderBy">Sort expression</param>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object, optional</param>
    ''' <param name="aspParams">Array of SqlParameter objects</param>
    ''' <returns>An clsDtNLISTesting object containing the DataTable of results</returns>
    Friend Shared Function GetDataTableLikeSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDtNLISTesting
        ' Combines the LIKE filtering of GetDataTableLike with the ORDER BY of GetDataTableSort.
        Dim strqry As String                    'SQL statement to execute
        Dim aspParam As SqlParameter            'An element of aspParams
        Dim lstrWhere As New List(Of System.String)
        Try
            'Build the select statement with optional arguments

            strqry = "SELECT [fldNLISTestingID], " & _
                     "[fldNLISTestingType], " & _
                     "[fldNLISTestingProgram], " & _
                     "[fldNLISTestingstatusCode], " & _
                     "[fldNLISTestingStateCode], " & _
                     "[fldNLISTestingProcessorType], " & _
                     "[fldNLISTestingRegim], " & _
                     "[fldNLISTestingBasis], " & _
                     "[fldNLISTestingReportable], " & _
                     "[fldNLISTestingCritical], " & _
                     "[fldNLISTestingResidue], " & _
                     "[fldNLISTestingAction], " & _
                     "[fldNLISTestingInstructions] " & _
                     "FROM [NLISTesting]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Same rule as above: only String values use LIKE, and the caller supplies the
                ' wildcards.
                If TypeOf aspParam.Value Is String Then
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next

            If lstrWhere.Count > 0 Then strqry &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            strqry &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdQry As New SqlCommand(strqry, scConnection, stTransaction)
                scmdQry.CommandTimeout = 30
                scmdQry.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdQry)
                    GetDataTableLikeSort = New clsDtNLISTesting
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbNLISTesting.GetDataTable: " & _
                "Error retrieving data from table ""NLISTesting""" & ": " & exError.Message, exError)
        End Try
    End Function        'GetDataTableLikeSort

    ''' <summary>
    ''' Retrieves a record from table "NLISTesting" into a strongly typed data table object
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object, optional</param>
    ''' <param name="lngfldNLISTestingID">Value for column "fldNLISTestingID"</param>
    ''' <returns>An clsDtNLISTesting object containing the DataTable of results</returns>
    Friend Shared Function GetDataTable(scConnection As SqlConnection, stTransaction As SqlTransaction, lngfldNLISTestingID As Int64) As clsDtNLISTesting
        ' Single-ID lookup. An ID with no row yields an empty table rather than an error.
        Dim strqry As String            'SQL statement to execute

        Try
            'Build the select statement with optional arguments

            strqry = "SELECT [fldNLISTestingID], " & _
                     "[fldNLISTestingType], " & _
                     "[fldNLISTestingProgram], " & _
                     "[fldNLISTestingstatusCode], " & _
                     "[fldNLISTestingStateCode], " & _
                     "[fldNLISTestingProcessorType], " & _
                     "[fldNLISTestingRegim], " & _
                     "[fldNLISTestingBasis], " & _
                     "[fldNLISTestingReportable], " & _
                     "[fldNLISTestingCritical], " & _
                     "[fldNLISTestingResidue], " & _
                     "[fldNLISTestingAction], " & _
                     "[fldNLISTestingInstructions] " & _
                     "FROM [NLISTesting] " & _
                     "WHERE [fldNLISTestingID] = @fldNLISTestingID"

            Using scmdQry As New SqlCommand(strqry, scConnection, stTransaction)
                scmdQry.CommandTimeout = 30
                ' AddWithValue infers the parameter type from the Int64 argument, so the ID is
                ' sent as bigint.
                scmdQry.Parameters.AddWithValue("@fldNLISTestingID", lngfldNLISTestingID)

                Using sdaAdapter As New SqlDataAdapter(scmdQry)
                    GetDataTable = New clsDtNLISTesting
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbNLISTesting.GetDataTable: " & _
                "Error retrieving data from table ""NLISTesting""" & ": " & exError.Message, _
                exError)
        End Try
    End Function        'GetDataTable

    ''' <summary>
    ''' Retrieves a record from table "NLISTesting" into a strongly typed data table object
    ''' </summary>
    ''' <param name="strOrderBy">Sort expression</param>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object, optional</param>
    ''' <param name="lngfldNLISTestingID">Value for column "fldNLISTestingID"</param>
    ''' <returns>An clsDtNLISTesting object containing the DataTable of results</returns>
    Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, lngfldNLISTestingID As Int64) As clsDtNLISTesting
        ' Same lookup by ID with an ORDER BY appended. The sort only changes anything when more
        ' than one row carries the ID.
        Dim strqry As String            'SQL statement to execute

        Try
            'Build the select statement with optional arguments

            strqry = "SELECT [fldNLISTestingID], " & _
                     "[fldNLISTestingType], " & _
                     "[fldNLISTestingProgram], " & _
                     "[fldNLISTestingstatusCode], " & _
                     "[fldNLISTestingStateCode], " & _
                     "[fldNLISTestingProcessorType], " & _
                     "[fldNLISTestingRegim], " & _
                     "[fldNLISTestingBasis], " & _
                     "[fldNLISTestingReportable], " & _
                     "[fldNLISTestingCritical], " & _
                     "[fldNLISTestingResidue], " & _
                     "[fldNLISTestingAction], " & _
                     "[fldNLISTestingInstructions] " & _
                     "FROM [NLISTesting] " & _
                     "WHERE [fldNLISTestingID] = @fldNLISTestingID ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdQry As New SqlCommand(strqry, scConnection, stTransaction)
                scmdQry.CommandTimeout = 30
                scmdQry.Parameters.AddWithValue("@fldNLISTestingID", lngfldNLISTestingID)

                Using sdaAdapter As New SqlDataAdapter(scmdQry)
                    GetDataTableSort = New clsDtNLISTesting
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbNLISTesting.GetDataTable: " & _
                "Error retrieving data from table ""NLISTesting""" & ": " & exError.Message, _
                exError)
        End Try
    End Function        'GetDataTableSort

    ''' <summary>
    ''' Retrieves the entire table "NLISTesting" into a strongly typed data set object
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object, optional</param>
    ''' <returns>An DsNLISTesting containing the table as a DataTable named "NLISTesting"</returns>
    Friend Shared Function GetDataSet(scConnection As SqlConnection, stTransaction As SqlTransaction) As clsDsNLISTesting
        ' Reads the whole table with no filter and no ordering; GetDataSetSort gives a fixed row
        ' order.
        Dim strqry As String            'SQL statement to execute

        Try
            'Build the select statement with optional arguments

            strqry = "SELECT [fldNLISTestingID], " & _
                     "[fldNLISTestingType], " & _
                     "[fldNLISTestingProgram], " & _
                     "[fldNLISTestingstatusCode], " & _
                     "[fldNLISTestingStateCode], " & _
                     "[fldNLISTestingProcessorType], " & _
                     "[fldNLISTestingRegim], " & _
                     "[fldNLISTestingBasis], " & _
                     "[fldNLISTestingReportable], " & _
                     "[fldNLISTestingCritical], " & _
                     "[fldNLISTestingResidue], " & _
                     "[fldNLISTestingAction], " & _
                     "[fldNLISTestingInstructions] " & _
                     "FROM [NLISTesting]"

            Using scmdQry As New SqlCommand(strqry, scConnection, stTransaction)
                scmdQry.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmdQry)
                    GetDataSet = New clsDsNLISTesting
                    ' Rows go into the data set's table named "NLISTesting". Fill creates a table
                    ' of that name if the data set has none, so the name here must match the one
                    ' callers read from.
                    sdaAdapter.Fill(GetDataSet, "NLISTesting")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbNLISTesting.GetDataSet: " & _
                "Error retrieving data from table ""NLISTesting"": " & exError.Message, exError)
        End Try
    End Function        'GetDataSet

    ''' <summary>
    ''' Retrieves the entire table "NLISTesting" into a strongly typed data set object
    ''' </summary>
    ''' <param name="strOrderBy">Sort expression</param>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object, optional</param>
    ''' <returns>An DsNLISTesting containing the table as a DataTable named "NLISTesting"</returns>
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction) As clsDsNLISTesting
        Dim strqry As String            'SQL statement to execute

        Try
            'Build the select statement with optional arguments

            strqry = "SELECT [fldNLISTestingID], " & _
                     "[fldNLISTestingType], " & _
                     "[fldNLISTestingProgram], " & _
                     "[fldNLISTestingstatusCode], " & _
                     "[fldNLISTestingStateCode], " & _
                     "[fldNLISTestingProcessorType], " & _
                     "[fldNLISTestingRegim], " & _
                     "[fldNLISTestingBasis], " & _
                     "[fldNLISTestingReportable], " & _
                     "[fldNLISTestingCritical], " & _
                     "[fldNLISTestingResidue], " & _
                     "[fldNLISTestingAction], " & _
                     "[fldNLISTestingInstructions] " & _
                     "FROM [NLISTesting] ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdQry As New SqlCommand(strqry, scConnection, stTransaction)
                scmdQry.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmdQry)
                    GetDataSetSort = New clsDsNLISTesting
                    sdaAdapter.Fill(GetDataSetSort, "NLISTesting")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbNLISTesting.GetDataSet: " & _
                "Error retrieving data from table ""NLISTesting"": " & exError.Message, exError)
        End Try
    End Function        'GetDataSetSort

    ''' <summary>
    ''' Makes a query and retrieves the results of the "NLISTesting" table in a typed DataSet.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object, optional</param>
    ''' <param name="aspParams">Array of SqlParameter objects</param>
    ''' <returns>An DsNLISTesting object containing the DataSet of results</returns>
    Friend Shared Function GetDataSet(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDsNLISTesting
        ' Data-set form of the exact-match filter. Calling it with no parameters returns the whole
        ' table, the same as the parameterless GetDataSet.
        Dim strqry As String                    'SQL statement to execute
        Dim aspParam As SqlParameter            'An element of aspParams
        Dim lstrWhere As New List(Of System.String)
        Try
            'Build the select statement with optional arguments

            strqry = "SELECT [fldNLISTestingID], " & _
                     "[fldNLISTestingType], " & _
                     "[fldNLISTestingProgram], " & _
                     "[fldNLISTestingstatusCode], " & _
                     "[fldNLISTestingStateCode], " & _
                     "[fldNLISTestingProcessorType], " & _
                     "[fldNLISTestingRegim], " & _
                     "[fldNLISTestingBasis], " & _
                     "[fldNLISTestingReportable], " & _
                     "[fldNLISTestingCritical], " & _
                     "[fldNLISTestingResidue], " & _
                     "[fldNLISTestingAction], " & _
                     "[fldNLISTestingInstructions] " & _
                     "FROM [NLISTesting]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' The column comes from the parameter name with '@' trimmed, so the name must
                ' match a column of NLISTesting.
                lstrWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next

            If lstrWhere.Count > 0 Then strqry &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            Using scmdQry As New SqlCommand(strqry, scConnection, stTransaction)
                scmdQry.CommandTimeout = 30
                scmdQry.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdQry)
                    GetDataSet = New clsDsNLISTesting
                    sdaAdapter.Fill(GetDataSet, "NLISTesting")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbNLISTesting.GetDataSet: " & _
                "Error retrieving data from table ""NLISTesting"": " & exError.Message, exError)
        End Try
    End Function        'GetDataSet

    ''' <summary>
    ''' Makes a query and retrieves the results of the "NLISTesting" table in a typed DataSet.
    ''' </summary>
    ''' <param name="strOrderBy">Sort expression</param>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object, optional</param>
    ''' <param name="aspParams">Array of SqlParameter objects</param>
    ''' <returns>An DsNLISTesting object containing the DataSet of results</returns>
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDsNLISTesting
        ' Data-set form of the exact-match filter with sorting by strOrderBy.
        Dim strqry As String                    'SQL statement to execute
        Dim aspParam As SqlParameter            'An element of aspParams
        Dim lstrWhere As New List(Of System.String)
        Try
            'Build the select statement with optional arguments

            strqry = "SELECT [fldNLISTestingID], " & _
                     "[fldNLISTestingType], " & _
                     "[fldNLISTestingProgram], " & _
                     "[fldNLISTestingstatusCode], " & _
                     "[fldNLISTestingStateCode], " & _
                     "[fldNLISTestingProcessorType], " & _
                     "[fldNLISTestingRegim], " & _
                     "[fldNLISTestingBasis], " & _
                     "[fldNLISTestingReportable], " & _
                     "[fldNLISTestingCritical], " & _
                     "[fldNLISTestingResidue], " & _
                     "[fldNLISTestingAction], " & _
                     "[fldNLISTestingInstructions] " & _
                     "FROM [NLISTesting]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                lstrWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next

            If lstrWhere.Count > 0 Then strqry &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            strqry &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdQry As New SqlCommand(strqry, scConnection, stTransaction)
                scmdQry.CommandTimeout = 30
                scmdQry.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdQry)
                    GetDataSetSort = New clsDsNLISTesting
                    sdaAdapter.Fill(GetDataSetSort, "NLISTesting")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbNLISTesting.GetDataSet: " & _
                "Error retrieving data from table ""NLISTesting"": " & exError.Message, exError)
        End Try
    End Function        'GetDataSetSort

    ''' <summary>
    ''' Makes a query and retrieves the results of the "NLISTesting" table in a typed DataSet using LIKE comparison for strings.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object, optional</param>
    ''' <param name="aspParams">Array of SqlParameter objects</param>
    ''' <returns>An DsNLISTesting object containing the DataSet of results</returns>
    Friend Shared Function GetDataSetLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDsNLISTesting
        ' Data-set form of the LIKE filter. Only String values use LIKE; all others are compared
        ' with "=".
        Dim strqry As String                    'SQL statement to execute
        Dim aspParam As SqlParameter            'An element of aspParams
        Dim lstrWhere As New List(Of System.String)
        Try
            'Build the select statement with optional arguments

            strqry = "SELECT [fldNLISTestingID], " & _
                     "[fldNLISTestingType], " & _
                     "[fldNLISTestingProgram], " & _
                     "[fldNLISTestingstatusCode], " & _
                     "[fldNLISTestingStateCode], " & _
                     "[fldNLISTestingProcessorType], " & _
                     "[fldNLISTestingRegim], " & _
                     "[fldNLISTestingBasis], " & _
                     "[fldNLISTestingReportable], " & _
                     "[fldNLISTestingCritical], " & _
                     "[fldNLISTestingResidue], " & _
                     "[fldNLISTestingAction], " & _
                     "[fldNLISTestingInstructions] " & _
                     "FROM [NLISTesting]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If TypeOf aspParam.Value Is String Then
                    ' The caller supplies any wildcards; a plain value matches much as equality
                    ' would.
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next

            If lstrWhere.Count > 0 Then strqry &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            Using scmdQry As New SqlCommand(strqry, scConnection, stTransaction)
                scmdQry.CommandTimeout = 30
                scmdQry.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdQry)
                    GetDataSetLike = New clsDsNLISTesting
                    sdaAdapter.Fill(GetDataSetLike, "NLISTesting")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbNLISTesting.GetDataSet: " & _
                "Error retrieving data from table ""NLISTesting"": " & exError.Message, exError)
        End Try
    End Function        'GetDataSetLike

    ''' <summary>
    ''' Makes a query and retrieves the results of the "NLISTesting" table in a typed DataSet using LIKE comparison for strings.
    ''' </summary>
    ''' <param name="strOrderBy">Sort expression</param>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object, optional</param>
    ''' <param name="aspParams">Array of SqlParameter objects</param>
    ''' <returns>An DsNLISTesting object containing the DataSet of results</returns>
    Friend Shared Function GetDataSetLikeSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDsNLISTesting
        ' Data-set form of the LIKE filter with sorting by strOrderBy.
        Dim strqry As String                    'SQL statement to execute
        Dim aspParam As SqlParameter            'An element of aspParams
        Dim lstrWhere As New List(Of System.String)
        Try
            'Build the select statement with optional arguments

            strqry = "SELECT [fldNLISTestingID], " & _
                     "[fldNLISTestingType], " & _
                     "[fldNLISTestingProgram], " & _
                     "[fldNLISTestingstatusCode], " & _
                     "[fldNLISTestingStateCode], " & _
                     "[fldNLISTestingProcessorType], " & _
                     "[fldNLISTestingRegim], " & _
                     "[fldNLISTestingBasis], " & _
                     "[fldNLISTestingReportable], " & _
                     "[fldNLISTestingCritical], " & _
                     "[fldNLISTestingResidue], " & _
                     "[fldNLISTestingAction], " & _
                     "[fldNLISTestingInstructions] " & _
                     "FROM [NLISTesting]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If TypeOf aspParam.Value Is String Then
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next

            If lstrWhere.Count > 0 Then strqry &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            strqry &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdQry As New SqlCommand(strqry, scConnection, stTransaction)
                scmdQry.CommandTimeout = 30
                scmdQry.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdQry)
                    GetDataSetLikeSort = New clsDsNLISTesting
                    sdaAdapter.Fill(GetDataSetLikeSort, "NLISTesting")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbNLISTesting.GetDataSet: " & _
                "Error retrieving data from table ""NLISTesting"": " & exError.Message, exError)
        End Try
    End Function        'GetDataSetLikeSort

    ''' <summary>
    ''' Retrieves a record from table "NLISTesting" into a strongly typed data set object
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object, optional</param>
    ''' <param name="lngfldNLISTestingID">Value for column "fldNLISTestingID"</param>
    ''' <returns>An DsNLISTesting containing table as DataTable named "NLISTesting"</returns>
    Friend Shared Function GetDataSet(scConnection As SqlConnection, stTransaction As SqlTransaction, lngfldNLISTestingID As Int64) As clsDsNLISTesting
        ' Single-ID lookup into a data set. A missing ID leaves the "NLISTesting" table empty
        ' rather than raising an error.
        Dim strqry As String            'SQL statement to execute

        Try
            'Build the select statement with optional arguments

            strqry = "SELECT [fldNLISTestingID], " & _
                     "[fldNLISTestingType], " & _
                     "[fldNLISTestingProgram], " & _
                     "[fldNLISTestingstatusCode], " & _
                     "[fldNLISTestingStateCode], " & _
                     "[fldNLISTestingProcessorType], " & _
                     "[fldNLISTestingRegim], " & _
                     "[fldNLISTestingBasis], " & _
                     "[fldNLISTestingReportable], " & _
                     "[fldNLISTestingCritical], " & _
                     "[fldNLISTestingResidue], " & _
                     "[fldNLISTestingAction], " & _
                     "[fldNLISTestingInstructions] " & _
                     "FROM [NLISTesting] " & _
                     "WHERE [fldNLISTestingID] = @fldNLISTestingID"

            Using scmdQry As New SqlCommand(strqry, scConnection, stTransaction)
                scmdQry.CommandTimeout = 30
                ' Sent as bigint because the type is inferred from the Int64 argument.
                scmdQry.Parameters.AddWithValue("@fldNLISTestingID", lngfldNLISTestingID)

                Using sdaAdapter As New SqlDataAdapter(scmdQry)
                    GetDataSet = New clsDsNLISTesting
                    sdaAdapter.Fill(GetDataSet, "NLISTesting")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbNLISTesting.GetDataSet: " & _
                "Error retrieving data from table ""NLISTesting"": " & exError.Message, exError)
        End Try
    End Function        'GetDataSet

    ''' <summary>
    ''' Retrieves a record from table "NLISTesting" into a strongly typed data set object
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object, optional</param>
    ''' <param name="lngfldNLISTestingID">Value for column "fldNLISTestingID"</param>
    ''' <returns>An DsNLISTesting containing table as DataTable named "NLISTesting"</returns>
    Friend Shared Function GetRecord(scConnection As SqlConnection, stTransaction As SqlTransaction, lngfldNLISTestingID As Int64) As clsDsNLISTesting
        ' Runs the same statement as GetDataSet by ID and fills the same table name; only the
        ' method name in the error message differs.
        Dim strqry As String            'SQL statement to execute

        Try
            'Build the select statement with optional arguments

            strqry = "SELECT [fldNLISTestingID], " & _
                     "[fldNLISTestingType], " & _
                     "[fldNLISTestingProgram], " & _
                     "[fldNLISTestingstatusCode], " & _
                     "[fldNLISTestingStateCode], " & _
                     "[fldNLISTestingProcessorType], " & _
                     "[fldNLISTestingRegim], " & _
                     "[fldNLISTestingBasis], " & _
                     "[fldNLISTestingReportable], " & _
                     "[fldNLISTestingCritical], " & _
                     "[fldNLISTestingResidue], " & _
                     "[fldNLISTestingAction], " & _
                     "[fldNLISTestingInstructions] " & _
                     "FROM [NLISTesting] " & _
                     "WHERE [fldNLISTestingID] = @fldNLISTestingID"

            Using scmdQry As New SqlCommand(strqry, scConnection, stTransaction)
                scmdQry.CommandTimeout = 30
                scmdQry.Parameters.AddWithValue("@fldNLISTestingID", lngfldNLISTestingID)

                Using sdaAdapter As New SqlDataAdapter(scmdQry)
                    GetRecord = New clsDsNLISTesting
                    sdaAdapter.Fill(GetRecord, "NLISTesting")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbNLISTesting.GetRecord: " & _
                "Error retrieving data from table ""NLISTesting"": " & exError.Message, _
                exError)
        End Try
    End Function        'GetRecord

#End Region                    'Query methods

End Class           'clsDbNLISTesting
