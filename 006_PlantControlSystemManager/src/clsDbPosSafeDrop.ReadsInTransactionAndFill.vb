' Reads rows of the PosSafeDrop table into typed data sets and data tables, always selecting the
' same six columns. The Get functions run on a connection and transaction that the caller
' supplies, and each returns a new clsDsPosSafeDrop or clsDtPosSafeDrop. The Fill subs open their
' own connection from Connection.PcsConnectionString and load rows into a DataSet that the caller
' owns. Filters come either from a Guid key or from SqlParameter objects: each parameter's name,
' without its leading '@', becomes a column name, and the conditions are joined with AND. Sort
' variants pass the caller's ORDER BY text through CheckOrderBy before appending it, and every
' failure other than a thread abort is rethrown as an ApplicationException that carries the
' original as InnerException.
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbPosSafeDrop

#Region "Get Collections"

    ''' <summary>
    ''' Loads the rows whose SafeDropGuid equals the given key straight into a typed DataTable, not
    ''' a DataSet, ordered by the checked sort text. The caller owns the connection and the
    ''' transaction, and the transaction must belong to that connection or SqlCommand refuses to
    ''' run. When no row matches, an empty table comes back, not Nothing.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal guidSafeDropGuid As Guid _
    ) As clsDtPosSafeDrop
        Try

            Dim strSQL As String

            Dim dtDataTable As clsDtPosSafeDrop


            ' CheckOrderBy runs while the string is being built, so an invalid sort expression
            ' throws ArgumentException before any command exists; the catch below wraps it like
            ' any database error.
            strSQL = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] FROM [PosSafeDrop] WHERE [SafeDropGuid] = @SafeDropGuid ORDER BY " & CheckOrderBy(strOrderBy)

            ' Enlisting the command in stTransaction lets this read see changes already made
            ' earlier in that same transaction.
            Using scComm As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Thirty seconds; a slower query raises a timeout SqlException, which reaches the
                ' caller wrapped in ApplicationException.
                scComm.CommandTimeout = 30
                ' AddWithValue infers uniqueidentifier from the Guid, so the key travels as a
                ' typed parameter and is never spliced into the SQL text.
                scComm.Parameters.AddWithValue("@SafeDropGuid", guidSafeDropGuid)

                Using sdaDataAdapter As New SqlDataAdapter(scComm)
                    ' A fresh table is made for each call, so results from separate calls never
                    ' share rows.
                    dtDataTable = New clsDtPosSafeDrop
                    ' If the connection is closed, SqlDataAdapter.Fill opens it and then closes it
                    ' again; a connection that is already open is left open.
                    sdaDataAdapter.Fill(dtDataTable)
                End Using
            End Using

            ' This line is reached only after Fill succeeded; any earlier exception jumps to the
            ' catch, so Nothing is never returned.
            Return dtDataTable

        Catch ex As Threading.ThreadAbortException
            ' The abort is rethrown unchanged so that it keeps its own type and is not wrapped
            ' with the other errors.
            Throw
        Catch ex As Exception
            ' The original exception stays reachable as InnerException; the message adds a
            ' class-and-method label and the quoted table name, so logs show where the read
            ' failed.
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataTable: Error retrieving data from table " & Chr(34) & "PosSafeDrop" & Chr(34) & ": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns every row of PosSafeDrop, unfiltered and unsorted, in a new typed DataSet; if the
    ''' table is empty, the DataSet's PosSafeDrop table simply holds no rows.
    ''' </summary>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
    ) As clsDsPosSafeDrop
        Try

            Dim strSQL As String
            Dim dsDataSet As clsDsPosSafeDrop

            strSQL = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] FROM [PosSafeDrop]"

            Using scComm As New SqlCommand(strSQL, scConnection, stTransaction)
                scComm.CommandTimeout = 30

                Using sdaDataAdapter As New SqlDataAdapter(scComm)
                    dsDataSet = New clsDsPosSafeDrop
                    ' Naming the target "PosSafeDrop" sends the rows into the typed DataSet's
                    ' table of that name; without the name, the adapter would put them in a table
                    ' called "Table".
                    sdaDataAdapter.Fill(dsDataSet, "PosSafeDrop")
                End Using
            End Using

            Return dsDataSet

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataSet: Error retrieving data from table " & Chr(34) & "PosSafeDrop" & Chr(34) & ": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Performs the same full-table read as the unfiltered GetDataSet, but ordered by the checked
    ''' sort text; a strOrderBy of Nothing bypasses the pattern test inside CheckOrderBy.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
    ) As clsDsPosSafeDrop
        Try

            Dim strSQL As String
            Dim dsDataSet As clsDsPosSafeDrop


            strSQL = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] FROM [PosSafeDrop] ORDER BY " & CheckOrderBy(strOrderBy)
            Using scComm As New SqlCommand(strSQL, scConnection, stTransaction)
                scComm.CommandTimeout = 30

                Using sdaDataAdapter As New SqlDataAdapter(scComm)
                    dsDataSet = New clsDsPosSafeDrop
                    sdaDataAdapter.Fill(dsDataSet, "PosSafeDrop")
                End Using
            End Using

            Return dsDataSet

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataSet: Error retrieving data from table " & Chr(34) & "PosSafeDrop" & Chr(34) & ": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Filters by any number of equality conditions taken from the parameters themselves, since
    ''' each parameter's name supplies both the column and the placeholder. An empty ParamArray adds
    ''' no WHERE clause and so returns every row.
    ''' </summary>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDsPosSafeDrop
        Try

            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim aryWhere As New List(Of String)
            Dim dsDataSet As clsDsPosSafeDrop

            'Build the SQL statement
            strSQL = _
                "SELECT " & _
                    "[SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] " & _
                "FROM [PosSafeDrop]"

            'Build the where clause
            For Each spParameter In aspParams
                ' The '@' check comes first because the column name is derived by stripping that
                ' character; a name such as "SafeDropUser" is refused here, and the outer catch
                ' then wraps that ApplicationException in another one.
                If Not spParameter.ParameterName.StartsWith("@") Then Throw _
                    New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)

                ' Trim strips '@' from both ends of the name, so "@SafeDropUser" becomes
                ' "[SafeDropUser] = @SafeDropUser"; the value stays in the parameter and is sent
                ' separately from the SQL text.
                aryWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next

            ' Passing @SafeDropUser and then @SafeDropTerminal gives " WHERE [SafeDropUser] =
            ' @SafeDropUser AND [SafeDropTerminal] = @SafeDropTerminal"; the conditions keep the
            ' order in which the caller passed them.
            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")

            Using scComm As New SqlCommand(strSQL, scConnection, stTransaction)
                scComm.CommandTimeout = 30
                ' The parameter objects that named the columns now carry the values. A
                ' SqlParameter can sit in only one SqlParameterCollection, so callers must pass
                ' objects that are not already held by another command.
                scComm.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scComm)
                    dsDataSet = New clsDsPosSafeDrop
                    sdaDataAdapter.Fill(dsDataSet, "PosSafeDrop")
                End Using
            End Using

            Return dsDataSet

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataSet: Error retrieving data from table " & Chr(34) & "PosSafeDrop" & Chr(34) & ": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Builds the same parameter-based WHERE clause as the filtered GetDataSet and appends the
    ''' ORDER BY after it, because SQL requires ORDER BY to follow WHERE.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDsPosSafeDrop
        Try

            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim aryWhere As New List(Of String)
            Dim dsDataSet As clsDsPosSafeDrop

            'Build the SQL statement
            strSQL = _
                "SELECT " & _
                    "[SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] " & _
                "FROM [PosSafeDrop]"

            'Build the where clause
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw _
                    New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)

                aryWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next

            ' With no parameters, the text runs straight from "FROM [PosSafeDrop]" to " ORDER BY
            ' ...", which is still valid SQL.
            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")

            'Add the Order By clause
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scComm As New SqlCommand(strSQL, scConnection, stTransaction)
                scComm.CommandTimeout = 30
                ' The values bind to the placeholders by name, so the order of the parameters has
                ' no effect on matching; it only sets the order of the conditions.
                scComm.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scComm)
                    dsDataSet = New clsDsPosSafeDrop
                    sdaDataAdapter.Fill(dsDataSet, "PosSafeDrop")
                End Using
            End Using

            Return dsDataSet

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataSet: Error retrieving data from table " & Chr(34) & "PosSafeDrop" & Chr(34) & ": " & ex.Message, ex)
        End Try

    End Function

    Friend Shared Function GetDataSetLike( _
         ByVal scConnection As SqlConnection, _
       ByVal stTransaction As SqlTransaction, _
       ByVal ParamArray aspParams() As SqlParameter _
   ) As clsDsPosSafeDrop
        Try

            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim aryWhere As New List(Of String)
            Dim dsDataSet As clsDsPosSafeDrop

            'Build the SQL statement
            strSQL = _
                "SELECT " & _
                    "[SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] " & _
                "FROM [PosSafeDrop]"

            'Build the where clause
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw _
                    New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)

                ' The test is on the runtime type of Value, so a DBNull or Nothing value is not a
                ' String and takes the "=" branch. Under LIKE, the characters %, _ and [ inside a
                ' string value act as pattern characters, not literal text.
                If TypeOf spParameter.Value Is String Then
                    aryWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    aryWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next

            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")

            Using scComm As New SqlCommand(strSQL, scConnection, stTransaction)
                scComm.CommandTimeout = 30
                scComm.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scComm)
                    dsDataSet = New clsDsPosSafeDrop
                    sdaDataAdapter.Fill(dsDataSet, "PosSafeDrop")
                End Using
            End Using

            Return dsDataSet

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataSet: Error retrieving data from table " & Chr(34) & "PosSafeDrop" & Chr(34) & ": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Combines the LIKE-or-equality filter of GetDataSetLike with a checked ORDER BY that is
    ''' appended after the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort( _
        ByVal strOrderBy As String, _
         ByVal scConnection As SqlConnection, _
       ByVal stTransaction As SqlTransaction, _
       ByVal ParamArray aspParams() As SqlParameter _
   ) As clsDsPosSafeDrop
        Try

            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim aryWhere As New List(Of String)
            Dim dsDataSet As clsDsPosSafeDrop

            'Build the SQL statement
            strSQL = _
                "SELECT " & _
                    "[SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] " & _
                "FROM [PosSafeDrop]"

            'Build the where clause
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw _
                    New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)

                ' Given @SafeDropUser = "A%" and @SafeDropShiftID = 3, this loop yields " WHERE
                ' [SafeDropUser] LIKE @SafeDropUser AND [SafeDropShiftID] = @SafeDropShiftID",
                ' because the Integer 3 is not a String.
                If TypeOf spParameter.Value Is String Then
                    aryWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    aryWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next

            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")

            'Add the Order By clause
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scComm As New SqlCommand(strSQL, scConnection, stTransaction)
                scComm.CommandTimeout = 30
                scComm.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scComm)
                    dsDataSet = New clsDsPosSafeDrop
                    sdaDataAdapter.Fill(dsDataSet, "PosSafeDrop")
                End Using
            End Using

            Return dsDataSet

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataSet: Error retrieving data from table " & Chr(34) & "PosSafeDrop" & Chr(34) & ": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "Get Individual Records"

    ''' <summary>
    ''' Fetches rows by SafeDropGuid into a new typed DataSet, unsorted. Its SQL text matches the
    ''' Guid overload of GetRecord; only the label in the wrapped error differs.
    ''' </summary>
    Friend Shared Function GetDataSet( _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal guidSafeDropGuid As Guid _
     ) As clsDsPosSafeDrop
        Try

            Dim strSQL As String
            Dim dsDataSet As clsDsPosSafeDrop

            strSQL = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] FROM [PosSafeDrop] WHERE [SafeDropGuid] = @SafeDropGuid"

            Using scComm As New SqlCommand(strSQL, scConnection, stTransaction)
                scComm.CommandTimeout = 30
                scComm.Parameters.AddWithValue("@SafeDropGuid", guidSafeDropGuid)

                Using sdaDataAdapter As New SqlDataAdapter(scComm)
                    dsDataSet = New clsDsPosSafeDrop
                    ' When the key matches nothing, the returned DataSet's PosSafeDrop table is
                    ' empty, so callers check its row count and do not test for Nothing.
                    sdaDataAdapter.Fill(dsDataSet, "PosSafeDrop")
                End Using
            End Using

            Return dsDataSet

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataSet: Error retrieving data from table " & Chr(34) & "PosSafeDrop" & Chr(34) & ": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a DataSet, not a single row, and the result holds however many rows match the key.
    ''' </summary>
    Friend Shared Overloads Function GetRecord( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal guidSafeDropGuid As Guid _
    ) As clsDsPosSafeDrop
        Try

            Dim strSQL As String
            Dim dsDataSet As clsDsPosSafeDrop

            ' The concatenated pieces form the same single-line statement as the Guid overload of
            ' GetDataSet.
            strSQL = _
                "SELECT " & _
                    "[SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] " & _
                "FROM [PosSafeDrop] " & _
                "WHERE " & _
                    "[SafeDropGuid] = @SafeDropGuid"

            Using scComm As New SqlCommand(strSQL, scConnection, stTransaction)
                scComm.CommandTimeout = 30
                scComm.Parameters.AddWithValue("@SafeDropGuid", guidSafeDropGuid)

                Using sdaDataAdapter As New SqlDataAdapter(scComm)
                    dsDataSet = New clsDsPosSafeDrop
                    sdaDataAdapter.Fill(dsDataSet, "PosSafeDrop")
                End Using
            End Using

            Return dsDataSet

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetRecord: Error retrieving data from table " & Chr(34) & "PosSafeDrop" & Chr(34) & ": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Builds the equality WHERE clause exactly as the parameter overload of GetDataSet does, so an
    ''' empty ParamArray returns every row of the table.
    ''' </summary>
    Friend Shared Overloads Function GetRecord( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDsPosSafeDrop
        Try

            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim aryWhere As New List(Of String)
            Dim dsDataSet As clsDsPosSafeDrop

            'Build the SQL statement
            strSQL = _
                "SELECT " & _
                    "[SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] " & _
                "FROM [PosSafeDrop]"

            'Build the where clause
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw _
                    New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)

                ' A parameter named "@SafeDropGuid" gives "[SafeDropGuid] = @SafeDropGuid", the
                ' same condition the Guid overload writes.
                aryWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next

            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")

            Using scComm As New SqlCommand(strSQL, scConnection, stTransaction)
                scComm.CommandTimeout = 30
                scComm.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scComm)
                    dsDataSet = New clsDsPosSafeDrop
                    sdaDataAdapter.Fill(dsDataSet, "PosSafeDrop")
                End Using
            End Using

            Return dsDataSet

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetRecord: Error retrieving data from table " & Chr(34) & "PosSafeDrop" & Chr(34) & ": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' The LIKE form of the parameter lookup: string values become patterns and all other values
    ''' are compared with "=".
    ''' </summary>
    Friend Shared Overloads Function GetRecordLike( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDsPosSafeDrop
        Try

            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim aryWhere As New List(Of String)
            Dim dsDataSet As clsDsPosSafeDrop

            'Build the SQL statement
            strSQL = _
                "SELECT " & _
                    "[SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] " & _
                "FROM [PosSafeDrop]"

            'Build the where clause
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw _
                    New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)

                ' The branch is chosen for each parameter separately, so one call can mix LIKE on
                ' text columns with equality on the others.
                If TypeOf spParameter.Value Is String Then
                    aryWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    aryWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next

            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")

            Using scComm As New SqlCommand(strSQL, scConnection, stTransaction)
                scComm.CommandTimeout = 30
                scComm.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scComm)
                    dsDataSet = New clsDsPosSafeDrop
                    sdaDataAdapter.Fill(dsDataSet, "PosSafeDrop")
                End Using
            End Using

            Return dsDataSet

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetRecord: Error retrieving data from table " & Chr(34) & "PosSafeDrop" & Chr(34) & ": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "Fillset"

    ''' <summary>
    ''' Loads every row into a DataSet that the caller supplies, over a connection this sub opens
    ''' itself, so the read takes part in no transaction the caller holds.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try
            Dim strSQL As String

            strSQL = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] FROM [PosSafeDrop]"
            ' The connection exists only for this read, and the Using disposes of it even if Open
            ' or Fill throws.
            Using scConn As New SqlConnection(Connection.PcsConnectionString)
                scConn.Open()
                Using scComm As New SqlCommand(strSQL, scConn)
                    scComm.CommandTimeout = 30
                    Using sdaDataAdapter As New SqlDataAdapter(scComm)
                        ' Rows go into the DataSet's existing "PosSafeDrop" table, or a table of
                        ' that name is created if there is none. Rows already present remain, and
                        ' if the table has a primary key, rows with a matching key are refreshed
                        ' rather than duplicated.
                        sdaDataAdapter.Fill(dsDataSet, "PosSafeDrop")
                    End Using
                End Using
                ' Close releases the connection as soon as the read finishes; if Fill throws, this
                ' line is skipped and the Using disposal closes the connection instead.
                scConn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Any failure while opening the connection, running the query or loading the rows
            ' reaches the caller as this ApplicationException, with the original kept as
            ' InnerException.
            Throw New ApplicationException("clsDbPosSafeDrop.Fill: Error retrieving data from table " & Chr(34) & "PosSafeDrop" & Chr(34) & ": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Appends all rows in sorted order to the caller's DataSet. If the target table already holds
    ''' rows, the new rows follow them, so the sort order applies only among the rows this call
    ''' adds.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            Dim strSQL As String

            'Add the Order By clause
            strSQL = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] FROM [PosSafeDrop] ORDER BY " & CheckOrderBy(strOrderBy)
            Using scConn As New SqlConnection(Connection.PcsConnectionString)
                scConn.Open()
                Using scComm As New SqlCommand(strSQL, scConn)
                    scComm.CommandTimeout = 30
                    Using sdaDataAdapter As New SqlDataAdapter(scComm)
                        sdaDataAdapter.Fill(dsDataSet, "PosSafeDrop")
                    End Using
                End Using
                scConn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.Fill: Error retrieving data from table " & Chr(34) & "PosSafeDrop" & Chr(34) & ": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The WHERE text is built before the connection opens, so a parameter name without '@' fails
    ''' without any trip to the database.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try

            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim aryWhere As New List(Of String)

            'Build the SQL statement
            strSQL = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] FROM [PosSafeDrop]"

            'Build the where clause
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw _
                    New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)

                ' Each name maps to its own column, so "@SafeDropTerminal" yields
                ' "[SafeDropTerminal] = @SafeDropTerminal".
                aryWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next

            ' A parameter whose value is DBNull yields an "=" comparison, which under SQL Server's
            ' default ANSI_NULLS setting matches no rows rather than the rows holding NULL.
            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")

            Using scConn As New SqlConnection(Connection.PcsConnectionString)
                scConn.Open()
                Using scComm As New SqlCommand(strSQL, scConn)
                    scComm.CommandTimeout = 30
                    ' The same rule applies here: each SqlParameter may belong to only one
                    ' command's collection at a time.
                    scComm.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlDataAdapter(scComm)
                        sdaDataAdapter.Fill(dsDataSet, "PosSafeDrop")
                    End Using
                End Using
                scConn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.Fill: Error retrieving data from table " & Chr(34) & "PosSafeDrop" & Chr(34) & ": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Combines the filtered Fill with a checked ORDER BY placed after the WHERE clause; an invalid
    ''' sort text throws before the connection is opened.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try

            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim aryWhere As New List(Of String)

            'Build the SQL statement
            strSQL = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] FROM [PosSafeDrop]"

            'Build the where clause
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw _
                    New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)

                aryWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next

            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")

            'Add the Order By clause
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConn As New SqlConnection(Connection.PcsConnectionString)
                scConn.Open()
                Using scComm As New SqlCommand(strSQL, scConn)
                    scComm.CommandTimeout = 30
                    ' Parameters are attached only after the full text, including ORDER BY, is
                    ' final, so each placeholder has its matching value when Fill runs.
                    scComm.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlDataAdapter(scComm)
                        sdaDataAdapter.Fill(dsDataSet, "PosSafeDrop")
                    End Using
                End Using
                ' This is the early release of the pooled connection; the Using below still closes
                ' it on the exception path.
                scConn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' An ArgumentException from CheckOrderBy is wrapped here too, so callers of FillSort
            ' see only ApplicationException.
            Throw New ApplicationException("clsDbPosSafeDrop.Fill: Error retrieving data from table " & Chr(34) & "PosSafeDrop" & Chr(34) & ": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Helpers"

    'Allows only column names, brackets, commas, dots and sort keywords in a sort expression
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' The pattern admits only a comma-separated list of column names, each optionally
        ' followed by ASC or DESC. So "[SafeDropDate] DESC, SafeDropUser" passes, but a quote,
        ' semicolon, parenthesis, hyphen or stray word is refused before any SQL is built. An
        ' unknown column name passes here and then fails at SQL Server.
        If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' The exception leaves CheckOrderBy before any command is created, and each calling
            ' method's catch wraps it in ApplicationException along with the bad text.
            Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
        End If
        ' Nothing or an empty expression gives a term that leaves the rows unsorted.
        Return OrderByTerm(strOrderBy)
    End Function

#End Region

End Class
