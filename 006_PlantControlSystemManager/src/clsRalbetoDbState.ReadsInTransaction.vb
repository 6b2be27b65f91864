' Reads rows of the State table through a connection and transaction supplied by the caller, and
' returns them as a single typed row, a typed table or a typed data set. Each method builds one
' SELECT of StateID and StateName. It then either binds one integer StateID or turns a list of
' SqlParameters into equality or LIKE tests joined with AND, may append ORDER BY with the text
' from OrderByTerm, and fills the result with a SqlDataAdapter. The methods share no state, and
' the caller owns the connection and transaction and must keep both usable for the call. Failures
' come back as ApplicationException with the original as InnerException, except thread aborts,
' which pass through unchanged.
Option Strict On
Option Explicit On

Partial Friend NotInheritable Class clsRalbetoDbState

    ''' <summary>
    ''' Runs the StateID lookup into a temporary clsRalbetoDtState and returns its first row. It
    ''' returns Nothing when no row matches, and if several rows matched only the first is returned.
    ''' </summary>
    Friend Shared Function GetDataRow(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, intStateID As Integer) As clsRalbetoDrState
        ' Starts as Nothing so that an empty result falls through to the Return at the end.
        Dim drReturn As clsRalbetoDrState = Nothing
        Try
            Const strSQL As String = "SELECT [StateID], [StateName] FROM [State] WHERE [StateID] = @StateID"

            ' The transaction must be passed when the connection has a pending local transaction,
            ' because SqlCommand otherwise refuses to execute.
            Using cmData As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Fifteen seconds, half the SqlCommand default of 30, is the timeout every query
                ' in this class uses.
                cmData.CommandTimeout = 15
                ' AddWithValue infers int from the Integer argument, and the value is bound as a
                ' parameter rather than spliced into the SQL text.
                cmData.Parameters.AddWithValue("@StateID", intStateID)
                Using daData As New SqlClient.SqlDataAdapter(cmData)
                    ' The table is disposed on leaving this block, but disposing a DataTable does
                    ' not remove its rows, so the returned row stays readable.
                    Using dtData As New clsRalbetoDtState
                        ' Fill matches result columns to the table's columns by name.
                        daData.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            ' The DirectCast succeeds only when clsRalbetoDtState produces
                            ' clsRalbetoDrState rows. Otherwise the InvalidCastException is wrapped by
                            ' the handler below.
                            drReturn = DirectCast(dtData.Rows(0), clsRalbetoDrState)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Rethrowing keeps a thread abort unwrapped, so the general handler below never turns
            ' it into an ApplicationException.
            Throw

        Catch ex As Exception
            ' Every other failure, such as a connection error or a failed cast, is wrapped with
            ' the method name, and the original is kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbState.GetDataRow: Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try

        ' Reached only when the query succeeded, so Nothing here means no State row has this
        ' StateID.
        Return drReturn
    End Function

    ''' <summary>
    ''' Returns every State row, unfiltered and in whatever order the server produces, in a new
    ''' clsRalbetoDtState.
    ''' </summary>
    Friend Shared Function GetDataTable(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction) As clsRalbetoDtState
        Try
            Const strSQL As String = "SELECT [StateID], [StateName] FROM [State]"

            Using cmData As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmData.CommandTimeout = 15
                Using daData As New SqlClient.SqlDataAdapter(cmData)
                    ' The table goes back to the caller, so it is not in a Using block, and the
                    ' caller owns and disposes it.
                    Dim dtReturn As New clsRalbetoDtState
                    daData.Fill(dtReturn)
                    ' Returning from inside the nested Using blocks still disposes the adapter and
                    ' the command before the caller receives the table.
                    Return dtReturn
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.GetDataTable: Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same as the unfiltered GetDataTable, but the statement ends with ORDER BY followed by
    ''' whatever OrderByTerm returns for strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction) As clsRalbetoDtState
        Try
            Const strSQL As String = "SELECT [StateID], [StateName] FROM [State] ORDER BY "

            ' strOrderBy is appended as it stands and must be a valid sort list such as
            ' "[StateName] DESC".
            Using cmData As New SqlClient.SqlCommand(strSQL & OrderByTerm(strOrderBy), scConnection, stTransaction)
                cmData.CommandTimeout = 15
                Using daData As New SqlClient.SqlDataAdapter(cmData)
                    Dim dtReturn As New clsRalbetoDtState
                    daData.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.GetDataTable: Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataTable(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtState
        Try
            ' Holds one test per parameter, in the order the parameters were passed.
            Dim lstFragments As New List(Of String)
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter

            strSQL = "SELECT [StateID], [StateName] FROM [State]"

            ' A Nothing entry in aspParams fails here with a NullReferenceException, which the
            ' general handler wraps.
            For Each spParam In aspParams
                ' The name without its '@' is used as the column name, so it must match a column
                ' of State, or the server rejects the query.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This is thrown inside the Try, so the caller receives a second
                    ' ApplicationException that carries this one as InnerException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Trim strips '@' from both ends, so '@StateName' yields '[StateName] =
                    ' @StateName'.
                    lstFragments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' WHERE is added only when there is at least one test, because a bare WHERE would be
            ' invalid SQL.
            If lstFragments.Count > 0 Then
                ' Join puts ' AND ' between the tests, so every condition must hold, and these
                ' methods offer no way to ask for OR.
                strSQL &= " WHERE " & Join(lstFragments.ToArray(), " AND ")
            End If

            Using cmData As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmData.CommandTimeout = 15
                ' The caller's own SqlParameter objects go into this command. ADO.NET rejects a
                ' parameter that already belongs to another command's collection, so reusing one
                ' object across calls can fail.
                cmData.Parameters.AddRange(aspParams)
                Using daData As New SqlClient.SqlDataAdapter(cmData)
                    Dim dtReturn As New clsRalbetoDtState
                    daData.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.GetDataTable: Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the equality filter of the parameter overload of GetDataTable with a sort: the
    ''' WHERE clause is built first, then ORDER BY and the text from OrderByTerm are appended.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtState
        Try
            Dim lstFragments As New List(Of String)
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter

            strSQL = "SELECT [StateID], [StateName] FROM [State]"

            ' Every parameter is checked before any SQL runs, so one bad name stops the whole
            ' query.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstFragments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstFragments.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFragments.ToArray(), " AND ")
            End If

            ' ORDER BY has to come after the WHERE clause. strOrderBy is appended as it stands and
            ' must be a valid sort list such as "[StateName] DESC".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmData As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmData.CommandTimeout = 15
                ' Parameter names in the text were taken from these same objects, so each
                ' placeholder has a matching bound value.
                cmData.Parameters.AddRange(aspParams)
                Using daData As New SqlClient.SqlDataAdapter(cmData)
                    Dim dtReturn As New clsRalbetoDtState
                    daData.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.GetDataTable: Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataTableLike(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtState
        Try
            Dim lstFragments As New List(Of String)
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter

            strSQL = "SELECT [StateID], [StateName] FROM [State]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The runtime type of Value decides the operator, so a DBNull or Nothing value
                    ' is not a String and gets '='. A String without wildcards acts as an exact
                    ' match, apart from LIKE's own meaning for characters such as '_' and '['.
                    If TypeOf spParam.Value Is String Then
                        lstFragments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstFragments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If lstFragments.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFragments.ToArray(), " AND ")
            End If

            Using cmData As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmData.CommandTimeout = 15
                cmData.Parameters.AddRange(aspParams)
                Using daData As New SqlClient.SqlDataAdapter(cmData)
                    Dim dtReturn As New clsRalbetoDtState
                    daData.Fill(dtReturn)
                    ' The table holds only the rows that pass every test, or is empty when none
                    ' do.
                    Return dtReturn
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.GetDataTable: Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same LIKE-or-equals filter as GetDataTableLike, followed by ORDER BY and the text
    ''' from OrderByTerm.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtState
        Try
            Dim lstFragments As New List(Of String)
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter

            strSQL = "SELECT [StateID], [StateName] FROM [State]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        lstFragments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstFragments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If lstFragments.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFragments.ToArray(), " AND ")
            End If

            ' ORDER BY comes after the optional WHERE and is added even when no parameters were
            ' given.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmData As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmData.CommandTimeout = 15
                cmData.Parameters.AddRange(aspParams)
                Using daData As New SqlClient.SqlDataAdapter(cmData)
                    Dim dtReturn As New clsRalbetoDtState
                    daData.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.GetDataTable: Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows whose StateID equals intStateID as a table, so an unmatched ID gives an
    ''' empty table, where GetDataRow gives Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, intStateID As Integer) As clsRalbetoDtState
        Try
            Const strSQL As String = "SELECT [StateID], [StateName] FROM [State] WHERE [StateID] = @StateID"

            Using cmData As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmData.CommandTimeout = 15
                cmData.Parameters.AddWithValue("@StateID", intStateID)
                Using daData As New SqlClient.SqlDataAdapter(cmData)
                    Dim dtReturn As New clsRalbetoDtState
                    daData.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.GetDataTable: Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same StateID lookup as the table overload above, with the text from OrderByTerm
    ''' placed after ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, intStateID As Integer) As clsRalbetoDtState
        Try
            Const strSQL As String = "SELECT [StateID], [StateName] FROM [State] WHERE [StateID] = @StateID ORDER BY "

            ' strOrderBy follows the StateID filter and is appended as it stands. It must be a
            ' valid sort list, and an empty string leaves the rows unsorted.
            Using cmData As New SqlClient.SqlCommand(strSQL & OrderByTerm(strOrderBy), scConnection, stTransaction)
                cmData.CommandTimeout = 15
                ' The parameter binds by name, so appending the sort text after the WHERE clause
                ' does not disturb it.
                cmData.Parameters.AddWithValue("@StateID", intStateID)
                Using daData As New SqlClient.SqlDataAdapter(cmData)
                    Dim dtReturn As New clsRalbetoDtState
                    daData.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.GetDataTable: Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row of State inside a clsRalbetoDsState.
    ''' </summary>
    Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction) As clsRalbetoDsState
        Try
            ' Uses the same unfiltered query as GetDataTable, but the result is wrapped in a data
            ' set.
            Const strSQL As String = "SELECT [StateID], [StateName] FROM [State]"

            Using cmData As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmData.CommandTimeout = 15
                Using daData As New SqlClient.SqlDataAdapter(cmData)
                    ' The data set goes back to the caller and is not disposed here.
                    Dim dsReturn As New clsRalbetoDsState
                    ' Fill puts the rows into the data set's table named State and creates that
                    ' table if the data set has none by that name, so callers find the result
                    ' under that name.
                    daData.Fill(dsReturn, "State")
                    Return dsReturn
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.GetDataSet: Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row of State, sorted by strOrderBy, inside a clsRalbetoDsState.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction) As clsRalbetoDsState
        Try
            Const strSQL As String = "SELECT [StateID], [StateName] FROM [State] ORDER BY "

            ' strOrderBy is appended as it stands and must be a valid sort list. An empty string
            ' leaves the rows unsorted.
            Using cmData As New SqlClient.SqlCommand(strSQL & OrderByTerm(strOrderBy), scConnection, stTransaction)
                cmData.CommandTimeout = 15
                Using daData As New SqlClient.SqlDataAdapter(cmData)
                    Dim dsReturn As New clsRalbetoDsState
                    daData.Fill(dsReturn, "State")
                    Return dsReturn
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.GetDataSet: Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same name-to-column equality filter as the parameter overload of GetDataTable, but
    ''' the rows go into the State table of a new clsRalbetoDsState.
    ''' </summary>
    Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsState
        Try
            Dim lstFragments As New List(Of String)
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter

            strSQL = "SELECT [StateID], [StateName] FROM [State]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Trim strips the '@', so '@StateID' becomes the test '[StateID] = @StateID'.
                    lstFragments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstFragments.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFragments.ToArray(), " AND ")
            End If

            Using cmData As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmData.CommandTimeout = 15
                cmData.Parameters.AddRange(aspParams)
                Using daData As New SqlClient.SqlDataAdapter(cmData)
                    Dim dsReturn As New clsRalbetoDsState
                    daData.Fill(dsReturn, "State")
                    Return dsReturn
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.GetDataSet: Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Applies the equality filter, then ORDER BY with the text from OrderByTerm, and fills the
    ''' data set's State table.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsState
        Try
            Dim lstFragments As New List(Of String)
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter

            strSQL = "SELECT [StateID], [StateName] FROM [State]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstFragments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstFragments.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFragments.ToArray(), " AND ")
            End If

            ' The sort is appended after the WHERE clause because ORDER BY must come last in the
            ' statement.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmData As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmData.CommandTimeout = 15
                cmData.Parameters.AddRange(aspParams)
                Using daData As New SqlClient.SqlDataAdapter(cmData)
                    Dim dsReturn As New clsRalbetoDsState
                    daData.Fill(dsReturn, "State")
                    Return dsReturn
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.GetDataSet: Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Matches String values with LIKE and all other values with '=', as in GetDataTableLike, and
    ''' puts the rows into the data set's State table.
    ''' </summary>
    Friend Shared Function GetDataSetLike(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsState
        Try
            Dim lstFragments As New List(Of String)
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter

            strSQL = "SELECT [StateID], [StateName] FROM [State]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' A value of type String chooses LIKE, so a number sent as text such as "3" is
                    ' matched with LIKE, not '='.
                    If TypeOf spParam.Value Is String Then
                        lstFragments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstFragments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If lstFragments.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFragments.ToArray(), " AND ")
            End If

            Using cmData As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmData.CommandTimeout = 15
                cmData.Parameters.AddRange(aspParams)
                Using daData As New SqlClient.SqlDataAdapter(cmData)
                    Dim dsReturn As New clsRalbetoDsState
                    daData.Fill(dsReturn, "State")
                    Return dsReturn
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.GetDataSet: Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Uses the LIKE-or-equals filter and the sort of GetDataTableLikeSort, and returns the result
    ''' as a data set.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsState
        Try
            Dim lstFragments As New List(Of String)
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter

            strSQL = "SELECT [StateID], [StateName] FROM [State]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        lstFragments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstFragments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If lstFragments.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFragments.ToArray(), " AND ")
            End If

            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmData As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmData.CommandTimeout = 15
                cmData.Parameters.AddRange(aspParams)
                Using daData As New SqlClient.SqlDataAdapter(cmData)
                    Dim dsReturn As New clsRalbetoDsState
                    daData.Fill(dsReturn, "State")
                    Return dsReturn
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.GetDataSet: Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data set holding the rows whose StateID equals intStateID, and its State table is
    ''' empty when none match.
    ''' </summary>
    Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, intStateID As Integer) As clsRalbetoDsState
        Try
            Const strSQL As String = "SELECT [StateID], [StateName] FROM [State] WHERE [StateID] = @StateID"

            Using cmData As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmData.CommandTimeout = 15
                cmData.Parameters.AddWithValue("@StateID", intStateID)
                Using daData As New SqlClient.SqlDataAdapter(cmData)
                    Dim dsReturn As New clsRalbetoDsState
                    daData.Fill(dsReturn, "State")
                    Return dsReturn
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.GetDataSet: Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same query and fill as GetDataSet with intStateID, and the two differ only in the
    ''' method name in their error text.
    ''' </summary>
    Friend Shared Function GetRecord(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, intStateID As Integer) As clsRalbetoDsState
        Try
            Const strSQL As String = "SELECT [StateID], [StateName] FROM [State] WHERE [StateID] = @StateID"

            Using cmData As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmData.CommandTimeout = 15
                cmData.Parameters.AddWithValue("@StateID", intStateID)
                Using daData As New SqlClient.SqlDataAdapter(cmData)
                    Dim dsReturn As New clsRalbetoDsState
                    daData.Fill(dsReturn, "State")
                    Return dsReturn
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The wrapped message names GetRecord, so its failures can be told apart from those of
            ' GetDataSet.
            Throw New ApplicationException("clsRalbetoDbState.GetRecord: Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Function

End Class
