' Reads rows of the ProductionEvents table over the caller's open connection and transaction, and
' returns them either as a clsDtProductionEvents table or as a clsDsProductionEvents set. Every
' method selects the same five columns. The variants differ only in how the WHERE clause is formed
' and whether an ORDER BY built by OrderByTerm is appended. The WHERE clause can be absent, a
' single Long ID, one equality test per parameter, or LIKE for string-valued parameters. Parameter
' names double as column names, so a caller filters by passing SqlParameter objects named "@" plus
' the column. Failures are wrapped in an ApplicationException that carries the underlying
' exception, except ThreadAbortException, which passes through unchanged.
Imports System.Data.SqlClient

Imports PlantControlSystemManager.clsDbProductionEvents

Partial Friend NotInheritable Class clsDbProductionEvents

#Region " SELECT Methods "

    ''' <summary>
    ''' Builds an equality filter from the supplied parameters and fills a new
    ''' clsDtProductionEvents; with no parameters the query has no WHERE clause, so every row of the
    ''' table is returned.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductionEvents
        Try
            ' Collects one condition per parameter; they are joined with AND afterwards, so a row
            ' is returned only when every supplied parameter matches.
            Dim aryWhere As New List(Of String)
            Dim strSQL = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] FROM [ProductionEvents]"
            For Each spParam In aspParams
                ' The name check runs inside the Try, so its ApplicationException is caught by the
                ' general handler below and rethrown wrapped, with the method prefix added to the
                ' message.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The column name comes from the parameter name with '@' trimmed from both ends;
                ' "@fldOperatorCode" yields "[fldOperatorCode] = @fldOperatorCode", so the name
                ' after '@' has to be a real column of ProductionEvents or the server rejects the
                ' statement.
                aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With the two parameters @fldOperatorCode and @fldProductionEventAcknowledged, the
            ' appended text is " WHERE [fldOperatorCode] = @fldOperatorCode AND
            ' [fldProductionEventAcknowledged] = @fldProductionEventAcknowledged".
            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")

            ' The command is bound to the caller's transaction because SqlClient refuses to run a
            ' command on a connection with a pending local transaction unless the command is
            ' enlisted in it; the connection is therefore already open when this runs.
            Using cmdToExecute = New SqlCommand(strSQL, scConnection, stTransaction)
                ' The value is in seconds.
                cmdToExecute.CommandTimeout = 30
                ' The caller's own SqlParameter instances are added, so the names written into the
                ' WHERE text line up with the values sent; SqlClient rejects an instance that
                ' already belongs to another command's parameter collection.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpTableAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim tblData = New clsDtProductionEvents
                    ' Fill runs the query and loads the rows into the new table; because the
                    ' connection is already open, Fill leaves it open for the caller's further
                    ' work in the same transaction.
                    adpTableAdapter.Fill(tblData)
                    Return tblData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Any other failure, including a bad parameter name or a SQL error, is wrapped with
            ' the original exception as InnerException so the caller can still reach the root
            ' cause.
            Throw New ApplicationException("clsDbProductionEvents.GetDataTable: Error retrieving data from table ""ProductionEvents"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Uses the same filter construction as the equality GetDataTable, followed by an ORDER BY
    ''' clause; the order term goes after the WHERE clause because SQL requires ORDER BY to come
    ''' last.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductionEvents
        Try
            Dim aryWhere As New List(Of String)
            Dim strSQL = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] FROM [ProductionEvents]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")

            ' strOrderBy is inserted verbatim after the WHERE clause and must be valid ORDER BY
            ' text, such as "[fldProductionEventDate] DESC". An empty string leaves the rows
            ' unsorted.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' The statement now ends in the ORDER BY text, so rows reach the table in that order.
            Using cmdToExecute = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpTableAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim tblData = New clsDtProductionEvents
                    adpTableAdapter.Fill(tblData)
                    Return tblData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataTable: Error retrieving data from table ""ProductionEvents"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Works like the equality GetDataTable, but each string-valued parameter becomes a LIKE
    ''' comparison, which lets callers search by partial text.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductionEvents
        Try
            Dim aryWhere As New List(Of String)
            Dim strSQL = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] FROM [ProductionEvents]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The test looks at the runtime type of Value: a String becomes a LIKE comparison,
                ' while numbers, dates, booleans, Nothing and DBNull.Value all fall through to
                ' "=".
                If TypeOf spParam.Value Is String Then
                    ' The value is used as the pattern unchanged, so the caller supplies any
                    ' wildcards; "@fldProductionEventNote" with value "%jam%" matches notes
                    ' containing "jam", and characters such as '%' or '_' inside the value always
                    ' act as wildcards.
                    aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values keep exact matching; a Long passed as
                    ' "@fldProductionEventID" still selects by ID.
                    aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")

            Using cmdToExecute = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpTableAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim tblData = New clsDtProductionEvents
                    adpTableAdapter.Fill(tblData)
                    Return tblData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataTable: Error retrieving data from table ""ProductionEvents"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Combines the LIKE rules of GetDataTableLike with the ORDER BY handling of GetDataTableSort;
    ''' the filter is built first and the ordering is added last.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductionEvents
        Try
            Dim aryWhere As New List(Of String)
            Dim strSQL = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] FROM [ProductionEvents]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Uses the same type test as GetDataTableLike: only a String value switches the
                ' condition to LIKE.
                If TypeOf spParam.Value Is String Then
                    aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")

            ' Appended unconditionally, so the text from OrderByTerm ends the statement even when
            ' no WHERE clause was added.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpTableAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim tblData = New clsDtProductionEvents
                    adpTableAdapter.Fill(tblData)
                    Return tblData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataTable: Error retrieving data from table ""ProductionEvents"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Overload keyed on the table's ID column; the WHERE text is fixed and only the value varies.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                        ByVal lngfldProductionEventID As Long) As clsDtProductionEvents
        Try
            ' The ID column is hard-coded in the statement, so no parameter-name checking is
            ' needed here.
            Dim strSQL = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] FROM [ProductionEvents] WHERE [fldProductionEventID] = @fldProductionEventID"
            Using cmdToExecute = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long argument, which gives a BIGINT
                ' parameter; an ID with no matching row produces an empty table rather than an
                ' error.
                cmdToExecute.Parameters.AddWithValue("@fldProductionEventID", lngfldProductionEventID)

                Using adpTableAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim tblData = New clsDtProductionEvents
                    adpTableAdapter.Fill(tblData)
                    Return tblData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataTable: Error retrieving data from table ""ProductionEvents"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' ID lookup with an ORDER BY appended directly to the fixed statement.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                        ByVal lngfldProductionEventID As Long) As clsDtProductionEvents
        Try
            ' The ORDER BY can be built straight into the initial string because this statement
            ' always has its WHERE clause.
            Dim strSQL = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] FROM [ProductionEvents] WHERE [fldProductionEventID] = @fldProductionEventID ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdToExecute = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldProductionEventID", lngfldProductionEventID)

                Using adpTableAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim tblData = New clsDtProductionEvents
                    adpTableAdapter.Fill(tblData)
                    Return tblData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataTable: Error retrieving data from table ""ProductionEvents"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads the whole table, unfiltered, into a new clsDsProductionEvents; no parameters are
    ''' involved.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsProductionEvents
        Try
            Dim strSQL = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] FROM [ProductionEvents]"
            Using cmdToExecute = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30

                Using adpTableAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim tblData = New clsDsProductionEvents
                    ' The table-name argument makes Fill put the rows into the set's table called
                    ' "ProductionEvents", and Fill creates that table in the set if it does not
                    ' exist yet.
                    adpTableAdapter.Fill(tblData, "ProductionEvents")
                    Return tblData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataSet: Error retrieving data from table ""ProductionEvents"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns the whole table in a set, sorted by the text from OrderByTerm.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsProductionEvents
        Try
            ' With no WHERE clause, the ORDER BY follows directly after the table name.
            Dim strSQL = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] FROM [ProductionEvents] ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdToExecute = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30

                Using adpTableAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim tblData = New clsDsProductionEvents
                    adpTableAdapter.Fill(tblData, "ProductionEvents")
                    Return tblData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataSet: Error retrieving data from table ""ProductionEvents"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Dataset counterpart of the equality GetDataTable; the same name-to-column rules apply, and
    ''' an empty parameter list returns every row.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductionEvents
        Try
            Dim aryWhere As New List(Of String)
            Dim strSQL = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] FROM [ProductionEvents]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")

            Using cmdToExecute = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpTableAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim tblData = New clsDsProductionEvents
                    ' Rows land in the set's "ProductionEvents" table, the same name every dataset
                    ' method here uses, so callers read the result from one place whichever
                    ' overload they called.
                    adpTableAdapter.Fill(tblData, "ProductionEvents")
                    Return tblData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataSet: Error retrieving data from table ""ProductionEvents"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Dataset counterpart of the equality GetDataTableSort: the equality filter comes first, then
    ''' the ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductionEvents
        Try
            Dim aryWhere As New List(Of String)
            Dim strSQL = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] FROM [ProductionEvents]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")

            ' This has to stay after the WHERE concatenation; moving it earlier would place ORDER
            ' BY before WHERE and the server would reject the statement.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpTableAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim tblData = New clsDsProductionEvents
                    adpTableAdapter.Fill(tblData, "ProductionEvents")
                    Return tblData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataSet: Error retrieving data from table ""ProductionEvents"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Dataset counterpart of GetDataTableLike: string values become LIKE patterns, and other
    ''' values become equality tests.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductionEvents
        Try
            Dim aryWhere As New List(Of String)
            Dim strSQL = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] FROM [ProductionEvents]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A String value with no wildcard characters still goes through LIKE, which then
                ' compares it against the whole column value.
                If TypeOf spParam.Value Is String Then
                    aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")

            Using cmdToExecute = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpTableAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim tblData = New clsDsProductionEvents
                    adpTableAdapter.Fill(tblData, "ProductionEvents")
                    Return tblData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataSet: Error retrieving data from table ""ProductionEvents"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Dataset counterpart of GetDataTableLikeSort, with the filter built before the ORDER BY is
    ''' appended.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductionEvents
        Try
            Dim aryWhere As New List(Of String)
            Dim strSQL = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] FROM [ProductionEvents]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Because the choice between LIKE and "=" follows the value's type, a string
                ' filter here always goes through LIKE; to match a string exactly, the caller has
                ' to pass a value free of wildcard characters.
                If TypeOf spParam.Value Is String Then
                    aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")

            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpTableAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim tblData = New clsDsProductionEvents
                    adpTableAdapter.Fill(tblData, "ProductionEvents")
                    Return tblData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataSet: Error retrieving data from table ""ProductionEvents"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Dataset counterpart of the ID overload of GetDataTable; the set's "ProductionEvents" table
    ''' receives the rows whose ID equals the argument.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                        ByVal lngfldProductionEventID As Long) As clsDsProductionEvents
        Try
            Dim strSQL = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] FROM [ProductionEvents] WHERE [fldProductionEventID] = @fldProductionEventID"
            Using cmdToExecute = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' Uses the same BIGINT parameter as the table-returning ID overload.
                cmdToExecute.Parameters.AddWithValue("@fldProductionEventID", lngfldProductionEventID)

                Using adpTableAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim tblData = New clsDsProductionEvents
                    adpTableAdapter.Fill(tblData, "ProductionEvents")
                    Return tblData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataSet: Error retrieving data from table ""ProductionEvents"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same ID query as the ID overload of GetDataSet and returns the same set type; the
    ''' row count is not checked, so the caller has to test whether the table has a row before
    ''' reading it.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                        ByVal lngfldProductionEventID As Long) As clsDsProductionEvents
        Try
            Dim strSQL = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] FROM [ProductionEvents] WHERE [fldProductionEventID] = @fldProductionEventID"
            Using cmdToExecute = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldProductionEventID", lngfldProductionEventID)

                Using adpTableAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim tblData = New clsDsProductionEvents
                    ' The row count that Fill returns is ignored here; an unmatched ID leaves the
                    ' "ProductionEvents" table empty.
                    adpTableAdapter.Fill(tblData, "ProductionEvents")
                    Return tblData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetRecord: Error retrieving data from table ""ProductionEvents"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Filter-based variant of GetRecord, with the same equality and AND rules as GetDataSet;
    ''' however many rows match, whether none or several, are returned as they are.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductionEvents
        Try
            Dim aryWhere As New List(Of String)
            Dim strSQL = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] FROM [ProductionEvents]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")

            Using cmdToExecute = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpTableAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim tblData = New clsDsProductionEvents
                    ' As in the ID variant, nothing checks that exactly one row came back.
                    adpTableAdapter.Fill(tblData, "ProductionEvents")
                    Return tblData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wrapped errors name GetRecord in their message, so failures from both GetRecord
            ' overloads are labelled the same way.
            Throw New ApplicationException("clsDbProductionEvents.GetRecord: Error retrieving data from table ""ProductionEvents"": " & ex.Message, ex)
        End Try
    End Function

#End Region

End Class
