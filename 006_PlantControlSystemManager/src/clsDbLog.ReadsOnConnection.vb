Option Explicit On
Option Strict On

#Region " Imports "

Imports System.Data.SqlClient
Imports System.Threading

#End Region

Partial Friend NotInheritable Class clsDbLog

#Region " GetDataSetLike Method (SELECT * with WHERE ... LIKE) "

    ''' <summary>
    ''' Returns a new usp_Log_SelectLike dataset.
    ''' </summary>
    ''' <param name="scConnection">A connection that has already been opened.</param>
    ''' <returns>A usp_Log_SelectLike dataset.</returns>
    ''' <remarks> Throws a ThreadAbortException.</remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsLog

        ' Builds a SELECT on Log filtered by the given parameters and fills a new clsDsLog. The
        ' command gets no transaction, so the connection must be open with no pending local
        ' transaction.
        Try

            ' Create the Command and Adapter objects
            Dim strSelect As String
            Dim lstrWhere As New List(Of String)
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            ' Each parameter name, minus its '@', doubles as the column name. For example,
            ' @fldOperatorCode = "AB%" and @fldLogTypeID = 3 give "WHERE [fldOperatorCode] LIKE
            ' @fldOperatorCode AND [fldLogTypeID] = @fldLogTypeID", so names must match columns of
            ' Log.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This is thrown inside the Try, so callers receive it wrapped in the outer
                    ' ApplicationException, with this text after the method prefix.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    ' String values are compared with LIKE, so the caller supplies any % or _
                    ' wildcards; all other value types use "=".
                    lstrWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
                Else
                    lstrWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
                End If
            Next
            ' With no parameters no WHERE is added and every row of Log is returned; with several,
            ' all conditions must hold.
            If lstrWhere.Count > 0 Then strSelect += " WHERE " + Join(lstrWhere.ToArray(), " AND ")
            Using scmSelect As New SqlCommand(strSelect, scConnection)
                ' The limit is 30 seconds; a longer query raises a SqlException, which is wrapped
                ' below.
                scmSelect.CommandTimeout = 30
                ' An SqlParameter can belong to only one command's collection, so each call needs
                ' parameter objects not already added to another command.
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmSelect)

                    ' Execute the select statement, filling the dataset
                    GetDataSetLike = New clsDsLog
                    ' Rows go into the table named "Log"; that name must match the table in
                    ' clsDsLog, or by default the adapter adds a separate table.
                    sdaAdapter.Fill(GetDataSetLike, "Log")

                End Using
            End Using

        Catch excError As ThreadAbortException
            ' Rethrown unchanged so a thread abort is not wrapped into an ApplicationException
            ' like other errors.
            Throw

        Catch excError As Exception
            ' The original exception stays reachable as InnerException.
            Throw New ApplicationException("clsDbLog.GetDataSet: Error retrieving data from table ""Log"": " + excError.Message, excError)
        End Try

    End Function

#End Region

#Region " GetDataSetLikeSort Method (SELECT * with WHERE ... LIKE and OrderBy) "

    ''' <summary>
    ''' Returns a new usp_Log_SelectLikeSort dataset.
    ''' </summary>
    ''' <param name="strOrderBy">The column(s) to sort by.</param>
    ''' <param name="scConnection">A connection that has already been opened.</param>
    ''' <returns> A usp_Log_SelectLikeSort dataset.</returns>
    ''' <remarks> Throws a ThreadAbortException.</remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsLog

        ' Same filtering as GetDataSetLike, followed by an ORDER BY taken from strOrderBy.
        Try

            ' Create the Command and Adapter objects
            Dim strSelect As String
            Dim lstrWhere As New List(Of String)
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                ' String values use LIKE with caller-supplied wildcards; other types use "=".
                If TypeOf spParam.Value Is String Then
                    lstrWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
                Else
                    lstrWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then strSelect += " WHERE " + Join(lstrWhere.ToArray(), " AND ")
            strSelect += " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmSelect As New SqlCommand(strSelect, scConnection)
                scmSelect.CommandTimeout = 30
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmSelect)

                    ' Execute the select statement, filling the dataset
                    GetDataSetLikeSort = New clsDsLog
                    sdaAdapter.Fill(GetDataSetLikeSort, "Log")

                End Using
            End Using

        Catch excError As ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbLog.GetDataSet: Error retrieving data from table ""Log"": " + excError.Message, excError)
        End Try

    End Function

#End Region

#Region " GetDataSet Method (SELECT * with WHERE) "

    ''' <summary>
    ''' Returns a new usp_Log_Select dataset.
    ''' </summary>
    ''' <param name="scConnection">A connection that has already been opened.</param>
    ''' <param name="lngfldLogID">The value of fldLogID for the row to select.</param>
    ''' <returns>A usp_Log_Select dataset.</returns>
    ''' <remarks> Throws a ThreadAbortException.</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal lngfldLogID As Long) As clsDsLog

        ' Fills a new clsDsLog with the rows whose fldLogID equals lngfldLogID; no match gives an
        ' empty Log table rather than Nothing.
        Try

            ' Create the Command and Adapter objects
            Dim strSelect As String
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log] WHERE [fldLogID] = @fldLogID"
            Using scmSelect As New SqlCommand(strSelect, scConnection)
                scmSelect.CommandTimeout = 30
                ' AddWithValue infers BigInt from the Long argument.
                scmSelect.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                Using sdaAdapter As New SqlDataAdapter(scmSelect)

                    ' Execute the select statement, filling the dataset
                    GetDataSet = New clsDsLog
                    sdaAdapter.Fill(GetDataSet, "Log")

                End Using
            End Using

        Catch excError As ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbLog.GetDataSet: Error retrieving data from table ""Log"": " + excError.Message, excError)
        End Try

    End Function

#End Region

#Region " GetDataSetSort Method (SELECT * with WHERE and Order By) "

    ''' <summary>
    ''' Returns a new Log_Select dataset.
    ''' </summary>
    ''' <param name="strOrderBy">The column(s) to sort by.</param>
    ''' <param name="scConnection">A connection that has already been opened.</param>
    ''' <param name="lngfldLogID">The value of fldLogID for the row to select.</param>
    ''' <returns>A usp_Log_Select dataset.</returns>
    ''' <remarks> Throws a ThreadAbortException.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldLogID As Long) As clsDsLog

        ' Same as GetDataSet, with strOrderBy appended to the SQL text as given.
        Try

            ' Create the Command and Adapter objects
            Dim strSelect As String
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log] WHERE [fldLogID] = @fldLogID ORDER BY " & OrderByTerm(strOrderBy)
            Using scmSelect As New SqlCommand(strSelect, scConnection)
                scmSelect.CommandTimeout = 30
                scmSelect.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                Using sdaAdapter As New SqlDataAdapter(scmSelect)

                    ' Execute the select statement, filling the dataset
                    GetDataSetSort = New clsDsLog
                    sdaAdapter.Fill(GetDataSetSort, "Log")

                End Using
            End Using

        Catch excError As ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbLog.GetDataSet: Error retrieving data from table ""Log"": " + excError.Message, excError)
        End Try

    End Function

#End Region

#Region " GetRecord Method (SELECT * with WHERE) "

    ''' <summary>
    ''' Returns a new Log_Select dataset.
    ''' </summary>
    ''' <param name="scConnection">A connection that has already been opened.</param>
    ''' <param name="lngfldLogID">The value of fldLogID for the row to select.</param>
    ''' <returns>A usp_Log_Select dataset.</returns>
    ''' <remarks> Throws a ThreadAbortException.</remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal lngfldLogID As Long) As clsDsLog

        ' Same query as GetDataSet; only the error message prefix differs.
        Try

            ' Create the Command and Adapter objects
            Dim strSelect As String
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log] WHERE [fldLogID] = @fldLogID"
            Using scmSelect As New SqlCommand(strSelect, scConnection)
                scmSelect.CommandTimeout = 30
                scmSelect.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                Using sdaAdapter As New SqlDataAdapter(scmSelect)

                    ' Execute the select statement, filling the dataset
                    GetRecord = New clsDsLog
                    sdaAdapter.Fill(GetRecord, "Log")

                End Using
            End Using

        Catch excError As ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbLog.GetRecord: Error retrieving data from table ""Log"": " + excError.Message, excError)
        End Try

    End Function

#End Region

#Region " GetRecord Method (SELECT * with WHERE single row) "

    ''' <summary>
    ''' Returns a new Log_Select dataset.
    ''' </summary>
    ''' <param name="scConnection">A connection that has already been opened.</param>
    ''' <param name="aspParams">The WHERE clause parameters to use to select the row.</param>
    ''' <returns>A usp_Log_Select dataset.</returns>
    ''' <remarks> Throws a ThreadAbortException.</remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsLog

        ' Every parameter is matched with "=", whatever its type, so a % in a string value is
        ' compared literally. Every matching row is filled into the dataset.
        Try

            ' Create the Command and Adapter objects
            Dim strSelect As String
            Dim lstrWhere As New List(Of String)
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                ' The name without '@' is used as the column, as in the LIKE methods.
                lstrWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
            Next
            If lstrWhere.Count > 0 Then strSelect += " WHERE " + Join(lstrWhere.ToArray(), " AND ")
            Using scmSelect As New SqlCommand(strSelect, scConnection)
                scmSelect.CommandTimeout = 30
                ' Each call needs parameter objects that are not in another command's collection.
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmSelect)

                    ' Execute the select statement, filling the dataset
                    GetRecord = New clsDsLog
                    sdaAdapter.Fill(GetRecord, "Log")

                End Using
            End Using

        Catch excError As ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbLog.GetRecord: Error retrieving data from table ""Log"": " + excError.Message, excError)
        End Try

    End Function

#End Region

#Region " GetRecordLike (SELECT * with WHERE ... LIKE single row) "

    ''' <summary>
    ''' Returns a usp_Log_SelectLike dataset with a single row.
    ''' </summary>
    ''' <param name="scConnection">A connection that has already been opened.</param>
    ''' <param name="aspParams">The WHERE clause parameters to use to select the row.</param>
    ''' <returns> A usp_Log_SelectLike dataset with only one row.</returns>
    ''' <remarks> Throws a ThreadAbortException.</remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsLog

        ' Same filtering as GetDataSetLike: strings use LIKE, other types use "=". Every matching
        ' row is filled into the dataset.
        Try

            ' Create the Command and Adapter objects
            Dim strSelect As String
            Dim lstrWhere As New List(Of String)
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                ' String values use LIKE, so the caller supplies the wildcards.
                If TypeOf spParam.Value Is String Then
                    lstrWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
                Else
                    lstrWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then strSelect += " WHERE " + Join(lstrWhere.ToArray(), " AND ")
            Using scmSelect As New SqlCommand(strSelect, scConnection)
                scmSelect.CommandTimeout = 30
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmSelect)

                    ' Execute the select statement, filling the dataset
                    GetRecordLike = New clsDsLog
                    sdaAdapter.Fill(GetRecordLike, "Log")

                End Using
            End Using

        Catch excError As ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbLog.GetRecord: Error retrieving data from table ""Log"": " + excError.Message, excError)
        End Try

    End Function

#End Region

#Region " GetDataRow Method "

    ''' <summary>
    ''' Returns a usp_Log_Select row or Nothing if no rows were returned.
    ''' </summary>
    ''' <param name="scConnection">A connection that has already been opened.</param>
    ''' <param name="stTransaction">The current transaction.</param>
    ''' <returns>A clsDrLog or Nothing.</returns>
    ''' <remarks> Throws a ThreadAbortException.</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDrLog

        ' Returns only the first row, or stays Nothing when the query returns no rows. With no
        ' WHERE and no ORDER BY, which row comes first is up to the server.
        GetDataRow = Nothing
        Try

            ' Create the Command and Adapter objects
            Dim strSelect As String
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            ' Passing the caller's transaction lets the command run on a connection that has a
            ' pending transaction; Nothing is accepted when there is none.
            Using scmSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                scmSelect.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmSelect)

                    ' Create a new table
                    Using dtTable As New clsDtLog

                        ' Fill the table
                        sdaAdapter.Fill(dtTable)

                        ' Get the row
                        If dtTable.Rows.Count > 0 Then GetDataRow = CType(dtTable.Rows(0), clsDrLog)

                        ' Release resources
                    End Using
                End Using
            End Using

        Catch excError As ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbLog.GetDataRow: Error retrieving data from table ""Log"": " + excError.Message, excError)
        End Try

    End Function

#End Region

#Region " GetDataRow Method (SELECT * with WHERE) "

    ''' <summary>
    ''' Returns a usp_Log_Select row or Nothing if no rows were returned.
    ''' </summary>
    ''' <param name="scConnection">A connection that has already been opened.</param>
    ''' <param name="stTransaction">The current transaction.</param>
    ''' <returns>A clsDrLog or Nothing.</returns>
    ''' <remarks> Throws a ThreadAbortException.</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrLog

        ' Returns the first row matching all parameters by "=", or Nothing when none match.
        ' Without ORDER BY the server decides which matching row comes first.
        GetDataRow = Nothing
        Try

            ' Create the Command and Adapter objects
            Dim strSelect As String
            Dim lstrWhere As New List(Of String)
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                ' A % in a string value is compared literally here, since "=" is used for every
                ' type.
                lstrWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
            Next
            If lstrWhere.Count > 0 Then strSelect += " WHERE " + Join(lstrWhere.ToArray(), " AND ")
            Using scmSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                scmSelect.CommandTimeout = 30
                ' Each call needs parameter objects that are not in another command's collection.
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmSelect)

                    ' Create a new table
                    Using dtTable As New clsDtLog

                        ' Fill the table
                        sdaAdapter.Fill(dtTable)

                        ' Get the row
                        If dtTable.Rows.Count > 0 Then GetDataRow = CType(dtTable.Rows(0), clsDrLog)

                        ' Release resources
                    End Using
                End Using
            End Using

        Catch excError As ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbLog.GetDataRow: Error retrieving data from table ""Log"": " + excError.Message, excError)
        End Try

    End Function

#End Region

#Region " GetDataRowLike Method (SELECT * with WHERE) "

    ''' <summary>
    ''' Returns a usp_Log_SelectLike row or Nothing if no rows were returned.
    ''' </summary>
    ''' <param name="scConnection">A connection that has already been opened.</param>
    ''' <param name="stTransaction">The current transaction.</param>
    ''' <returns>A clsDrLog or Nothing.</returns>
    ''' <remarks> Throws a ThreadAbortException.</remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrLog

        ' Returns the first row matching the parameters, or Nothing when none match. Strings are
        ' matched with LIKE, and without ORDER BY the server decides which matching row comes
        ' first.
        GetDataRowLike = Nothing
        Try

            ' Create the Command and Adapter objects
            Dim strSelect As String
            Dim lstrWhere As New List(Of String)
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                ' String values use LIKE with caller-supplied wildcards; other types use "=".
                If TypeOf spParam.Value Is String Then
                    lstrWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
                Else
                    lstrWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then strSelect += " WHERE " + Join(lstrWhere.ToArray(), " AND ")
            Using scmSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                scmSelect.CommandTimeout = 30
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmSelect)

                    ' Create a new table
                    Using dtTable As New clsDtLog

                        ' Fill the table
                        sdaAdapter.Fill(dtTable)

                        ' Get the row
                        If dtTable.Rows.Count > 0 Then GetDataRowLike = CType(dtTable.Rows(0), clsDrLog)

                        ' Release resources
                    End Using
                End Using
            End Using

        Catch excError As ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbLog.GetDataRow: Error retrieving data from table ""Log"": " + excError.Message, excError)
        End Try

    End Function

#End Region

#Region " GetDataRow Method (SELECT * with WHERE) "

    ''' <summary>
    ''' Returns a usp_Log_Select row or Nothing if no rows were returned.
    ''' </summary>
    ''' <param name="scConnection">A connection that has already been opened.</param>
    ''' <param name="stTransaction">The current transaction.</param>
    ''' <param name="lngfldLogID">The value of fldLogID for the row to select.</param>
    ''' <returns>A clsDrLog or Nothing.</returns>
    ''' <remarks> Throws a ThreadAbortException.</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldLogID As Long) As clsDrLog

        ' Returns the row whose fldLogID equals lngfldLogID, or Nothing when there is no such row.
        GetDataRow = Nothing
        Try

            ' Create the Command and Adapter objects
            Dim strSelect As String
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log] WHERE [fldLogID] = @fldLogID"
            Using scmSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                scmSelect.CommandTimeout = 30
                ' AddWithValue infers BigInt from the Long argument.
                scmSelect.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                Using sdaAdapter As New SqlDataAdapter(scmSelect)

                    ' Create a new table
                    Using dtTable As New clsDtLog

                        ' Fill the table
                        sdaAdapter.Fill(dtTable)

                        ' Get the row
                        If dtTable.Rows.Count > 0 Then GetDataRow = CType(dtTable.Rows(0), clsDrLog)

                        ' Release resources
                    End Using
                End Using
            End Using

        Catch excError As ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbLog.GetDataRow: Error retrieving data from table ""Log"": " + excError.Message, excError)
        End Try

    End Function

#End Region

#Region " GetDataTable Method (SELECT *) "

    ''' <summary>
    ''' Returns a usp_Log_Select table.
    ''' </summary>
    ''' <param name="scConnection">A connection that has already been opened.</param>
    ''' <param name="stTransaction">The current transaction.</param>
    ''' <returns>A usp_Log_Select table.</returns>
    ''' <remarks> Throws a ThreadAbortException.</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtLog

        ' Returns every row of Log in a new clsDtLog, in no set order; an empty table gives a
        ' table with no rows.
        Try

            ' Create the Command and Adapter objects
            Dim strSelect As String
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            ' The caller's transaction must be passed when the connection has one pending.
            Using scmSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                scmSelect.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmSelect)

                    ' Create a new table
                    GetDataTable = New clsDtLog

                    ' Fill the table
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch excError As ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbLog.GetDataTable: Error retrieving data from table ""Log"": " + excError.Message, excError)
        End Try

    End Function

#End Region

#Region " GetDataTableSort Method "

    ''' <summary>
    ''' Returns a usp_Log_Select table.
    ''' </summary>
    ''' <param name="strOrderBy">The column(s) to sort by.</param>
    ''' <param name="scConnection">A connection that has already been opened.</param>
    ''' <param name="stTransaction">The current transaction.</param>
    ''' <returns>A usp_Log_Select table.</returns>
    ''' <remarks> Throws a ThreadAbortException.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtLog

        ' Returns every row of Log, ordered by strOrderBy.
        Try

            ' Create the Command and Adapter objects
            Dim strSelect As String
            ' strOrderBy is appended to the SQL text as given, so it must be a valid ORDER BY list
            ' of Log columns; an empty value leaves the rows unsorted.
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log] ORDER BY " & OrderByTerm(strOrderBy)
            Using scmSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                scmSelect.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmSelect)

                    ' Create a new table
                    GetDataTableSort = New clsDtLog

                    ' Fill the table
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch excError As ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbLog.GetDataTable: Error retrieving data from table ""Log"": " + excError.Message, excError)
        End Try

    End Function

#End Region

#Region " GetDataTable Method (SELECT * with WHERE single row) "

    ''' <summary>
    ''' Returns a usp_Log_Select table.
    ''' </summary>
    ''' <param name="scConnection">A connection that has already been opened.</param>
    ''' <param name="stTransaction">The current transaction.</param>
    ''' <param name="aspParams">The WHERE clause parameters to use to select the row.</param>
    ''' <returns> A usp_Log_Select table.</returns>
    ''' <remarks> Throws a ThreadAbortException.</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtLog

        ' Returns all rows matching every parameter by "=", whatever its type. With no parameters
        ' the whole table is returned.
        Try

            ' Create the Command and Adapter objects
            Dim strSelect As String
            Dim lstrWhere As New List(Of String)
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                ' The name without '@' is used as the column name.
                lstrWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
            Next
            If lstrWhere.Count > 0 Then strSelect += " WHERE " + Join(lstrWhere.ToArray(), " AND ")
            Using scmSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                scmSelect.CommandTimeout = 30
                ' Each call needs parameter objects that are not in another command's collection.
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmSelect)

                    ' Create a new table
                    GetDataTable = New clsDtLog

                    ' Fill the table
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch excError As ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbLog.GetDataTable: Error retrieving data from table ""Log"": " + excError.Message, excError)
        End Try

    End Function

#End Region

#Region " GetDataTableSort Method (SELECT * with WHERE and OrderBy) "

    ''' <summary>
    ''' Returns a usp_Log_Select table.
    ''' </summary>
    ''' <param name="strOrderBy">The column(s) to sort by.</param>
    ''' <param name="scConnection">A connection that has already been opened.</param>
    ''' <param name="stTransaction">The current transaction.</param>
    ''' <param name="aspParams">The WHERE clause parameters to use to select the row.</param>
    ''' <returns> A usp_Log_Select table.</returns>
    ''' <remarks> Throws a ThreadAbortException.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtLog

        ' Same filter as the parameter overload of GetDataTable, followed by an ORDER BY from
        ' strOrderBy.
        Try

            ' Create the Command and Adapter objects
            Dim strSelect As String
            Dim lstrWhere As New List(Of String)
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                lstrWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
            Next
            If lstrWhere.Count > 0 Then strSelect += " WHERE " + Join(lstrWhere.ToArray(), " AND ")
            ' ORDER BY has to come after the WHERE, so this step stays after the filter is built.
            ' strOrderBy is used as given.
            strSelect += " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                scmSelect.CommandTimeout = 30
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmSelect)

                    ' Create a new table
                    GetDataTableSort = New clsDtLog

                    ' Fill the table
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch excError As ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbLog.GetDataTable: Error retrieving data from table ""Log"": " + excError.Message, excError)
        End Try

    End Function

#End Region

#Region " GetDataTableLike Method (SELECT * with WHERE ... LIKE) "

    ''' <summary>
    ''' Returns a usp_Log_SelectLike table.
    ''' </summary>
    ''' <param name="scConnection">A connection that has already been opened.</param>
    ''' <param name="stTransaction">The current transaction.</param>
    ''' <param name="aspParams">The WHERE clause parameters to use to select the row.</param>
    ''' <returns> A usp_Log_SelectLike table.</returns>
    ''' <remarks> Throws a ThreadAbortException.</remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtLog

        ' Returns all rows matching the parameters, with strings matched by LIKE and other types
        ' by "=". With no parameters the whole table is returned.
        Try

            ' Create the Command and Adapter objects
            Dim strSelect As String
            Dim lstrWhere As New List(Of String)
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                ' String values use LIKE, so the caller supplies any % or _ wildcards.
                If TypeOf spParam.Value Is String Then
                    lstrWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
                Else
                    lstrWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then strSelect += " WHERE " + Join(lstrWhere.ToArray(), " AND ")
            Using scmSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                scmSelect.CommandTimeout = 30
                ' Each call needs parameter objects that are not in another command's collection.
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmSelect)

                    ' Create a new table
                    GetDataTableLike = New clsDtLog

                    ' Fill the table
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using

        Catch excError As ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbLog.GetDataTable: Error retrieving data from table ""Log"": " + excError.Message, excError)
        End Try

    End Function

#End Region

End Class
