' The methods run read-only queries against the BatchFile table and return the result in one of
' three forms: a typed dataset (clsDsBatchFile), a typed table (clsDtBatchFile) or the first typed
' row (clsDrBatchFile). Every query selects the same five columns. The ParamArray overloads turn
' each SqlParameter into a WHERE condition, using the parameter name without its '@' as the column
' name. The Like variants use LIKE for string values and equality for the rest, and the Sort
' variants append an ORDER BY built by CheckBatchFileOrderBy. GetRecordLike opens its own
' connection from Connection.PcsConnectionString, the other methods use the connection the caller
' passes in, and every method except for ThreadAbortException wraps failures in an
' ApplicationException that keeps the original as the inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Imports PlantControlSystemManager.clsDbBatchFile

Partial Friend NotInheritable Class clsDbBatchFile

#Region "Data Retreival Methods"

    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchFile

        ' The Try also covers the name check below, so a bad parameter name comes out wrapped in
        ' the outer ApplicationException. The connection is not opened until after the SQL text
        ' has been built, so a bad name fails without contacting the server.
        Try

            'Compose the SQL statement
            Dim sqlText As String
            ' Holds one condition per parameter, in the order the parameters were passed. The
            ' conditions are later joined with AND, so a row must satisfy all of them.
            Dim aListOfFilters As Generic.List(Of String) = New Generic.List(Of String)
            sqlText = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile]"

            'Formulate the WHERE clause if any parameters have been passed
            For Each sqlParam As SqlParameter In aspParams
                ' The name is used twice: as-is as the SQL placeholder, and with '@' trimmed as
                ' the column name. Without the leading '@' the placeholder would not match the
                ' parameter, so the name is rejected here.
                If Not sqlParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                'Use LIKE for strings and equality for all others
                If TypeOf sqlParam.Value Is String Then
                    ' The caller supplies any wildcards inside the string value, e.g. "%abc%". A
                    ' value without wildcards matches only the exact text under the column's
                    ' collation. The bracketed name must be a real BatchFile column, or the server
                    ' rejects the query.
                    aListOfFilters.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                Else
                    ' Any value that is not a String, including numbers, booleans and DBNull, is
                    ' compared with "=".
                    aListOfFilters.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next

            ' An empty parameter array leaves the statement without a WHERE, so every row is read.
            If aListOfFilters.Count > 0 Then
                ' Join here is Visual Basic's Strings.Join, which joins the array elements with
                ' the given separator.
                sqlText &= " WHERE " & Join(aListOfFilters.ToArray, " AND ")
            End If

            'Create the connection object
            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                'Open the connection
                cnConnection.Open()
                'Create the command object
                Using scCommand As New SqlClient.SqlCommand(sqlText, cnConnection)
                    ' Thirty seconds, as in every method here. The parameters are then added to
                    ' this command's collection. A SqlParameter can belong to only one
                    ' SqlParameterCollection, so the same parameter objects cannot be passed to
                    ' another call while they are still held by this command.
                    scCommand.CommandTimeout = 30
                    'Add the parameters
                    scCommand.Parameters.AddRange(aspParams)
                    ' Naming the target table "BatchFile" makes Fill load the rows into the typed
                    ' dataset's BatchFile table rather than a new table with the default name.
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'Create the Dataset
                        GetRecordLike = New clsDsBatchFile
                        'Fill the Dataset
                        sdaAdapter.Fill(GetRecordLike, "BatchFile")
                    End Using
                End Using
                ' Disposing the connection at End Using would also close it; this call just makes
                ' the close explicit before disposal.
                cnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so the abort is not hidden inside an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' The original exception is kept as the inner exception, and its message is appended
            ' for callers that only log the message text.
            Throw New ApplicationException("clsDbBatchFile.GetRecord: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try

    End Function 'GetRecordLike

    ''' <summary>
    ''' Reads the whole table on a caller-supplied connection and returns its first row, or Nothing
    ''' when the table is empty. There is no ORDER BY, so which row comes first is up to the server.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsDrBatchFile

        'Initialize the return value
        GetDataRow = Nothing

        ' Fill opens a closed connection and closes it again afterwards, but leaves an already
        ' open one open. So the caller can pass either state, and keeps ownership of the
        ' connection.
        Try

            ' No filter: every row is read even though only one is returned.
            Dim sqlText As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile]"

            'Create the command object
            Using scCommand As New SqlClient.SqlCommand(sqlText, scConnection)
                scCommand.CommandTimeout = 30
                ' The adapter only reads; no insert, update or delete commands are configured on
                ' it.
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Create the DataTable
                    Using dtBatchFile As New clsDtBatchFile
                        'Fill the DataTable
                        sdaAdapter.Fill(dtBatchFile)
                        'Return the first row if present
                        If dtBatchFile.Rows.Count > 0 Then
                            ' The cast relies on clsDtBatchFile creating its rows as
                            ' clsDrBatchFile. The returned row stays linked to its table through
                            ' the Table property even after the Using block disposes that table.
                            GetDataRow = DirectCast(dtBatchFile.Rows(0), clsDrBatchFile)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchFile.GetDataRow: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try

    End Function 'GetDataRow

    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrBatchFile

        'Initialize the return value
        GetDataRow = Nothing

        ' The name check below throws inside this Try, so it surfaces as the wrapped GetDataRow
        ' error.
        Try

            'Compose the SQL statement
            Dim sqlText As String
            Dim aListOfFilters As Generic.List(Of String) = New Generic.List(Of String)
            sqlText = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile]"

            'Formulate the WHERE clause if any parameters have been passed
            For Each sqlParam As SqlParameter In aspParams
                ' Same '@' rule as the other builders: the trimmed name is the column and the full
                ' name is the placeholder.
                If Not sqlParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                ' Strings are compared with "=", so any "%" or "_" in a value is matched literally
                ' rather than as a wildcard.
                aListOfFilters.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next

            ' With no parameters this behaves like the unfiltered GetDataRow overload.
            If aListOfFilters.Count > 0 Then
                sqlText &= " WHERE " & Join(aListOfFilters.ToArray, " AND ")
            End If

            'Create the command object
            Using scCommand As New SqlClient.SqlCommand(sqlText, scConnection)
                scCommand.CommandTimeout = 30
                'Add the parameters
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Create the DataTable
                    Using dtBatchFile As New clsDtBatchFile
                        'Fill the DataTable
                        sdaAdapter.Fill(dtBatchFile)
                        'Return the first row if present
                        If dtBatchFile.Rows.Count > 0 Then
                            ' Only the first matching row is returned, and any further matches are
                            ' dropped with the table. Without an ORDER BY, which match comes first
                            ' is not fixed.
                            GetDataRow = DirectCast(dtBatchFile.Rows(0), clsDrBatchFile)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchFile.GetDataRow: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try

    End Function 'GetDataRow

    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrBatchFile

        'Initialize the return value
        GetDataRowLike = Nothing

        ' Errors are reported under the GetDataRow name in the wrapped message.
        Try

            'Compose the SQL statement
            Dim sqlText As String
            Dim aListOfFilters As Generic.List(Of String) = New Generic.List(Of String)
            sqlText = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile]"

            'Formulate the WHERE clause if any parameters have been passed
            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                'Use LIKE for strings and equality for all others
                If TypeOf sqlParam.Value Is String Then
                    ' LIKE lets the caller's wildcards in the string value take effect; non-string
                    ' values still use equality below.
                    aListOfFilters.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                Else
                    aListOfFilters.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next

            ' Zero parameters yield the unfiltered query, so the first row of the whole table is
            ' returned.
            If aListOfFilters.Count > 0 Then
                sqlText &= " WHERE " & Join(aListOfFilters.ToArray, " AND ")
            End If

            'Create the command object
            Using scCommand As New SqlClient.SqlCommand(sqlText, scConnection)
                scCommand.CommandTimeout = 30
                'Add the parameters
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Create the DataTable
                    Using dtBatchFile As New clsDtBatchFile
                        'Fill the DataTable
                        sdaAdapter.Fill(dtBatchFile)
                        'Return the first row if present
                        If dtBatchFile.Rows.Count > 0 Then
                            ' Same cast and row-lifetime points as in the other GetDataRow
                            ' overloads: the row is cast to clsDrBatchFile and stays linked to its
                            ' table.
                            GetDataRowLike = DirectCast(dtBatchFile.Rows(0), clsDrBatchFile)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchFile.GetDataRow: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try

    End Function 'GetDataRowLike

    ''' <summary>
    ''' Looks up one row by fldBatchFileID and returns Nothing when no row has that ID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldBatchFileID As Int64) As clsDrBatchFile

        'Initialize the return value
        GetDataRow = Nothing

        Try

            ' The ID is bound as a parameter by AddWithValue below, which infers a bigint SQL type
            ' from the Int64 argument.
            Dim sqlText As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile] WHERE [fldBatchFileID] = @fldBatchFileID"

            'Create the command object
            Using scCommand As New SqlClient.SqlCommand(sqlText, scConnection)
                scCommand.CommandTimeout = 30
                'Add the parameter 
                scCommand.Parameters.AddWithValue("@fldBatchFileID", lngfldBatchFileID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Create the DataTable
                    Using dtBatchFile As New clsDtBatchFile
                        'Fill the Datatable
                        sdaAdapter.Fill(dtBatchFile)
                        'Return the first row if present
                        If dtBatchFile.Rows.Count > 0 Then
                            ' If several rows shared the ID, only the first would be returned.
                            GetDataRow = DirectCast(dtBatchFile.Rows(0), clsDrBatchFile)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchFile.GetDataRow: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try

    End Function 'GetDataRow 

    ''' <summary>
    ''' Returns every row as a new typed table. The caller receives and owns the table; nothing here
    ''' disposes it.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsDtBatchFile

        Try

            ' Unfiltered and unsorted, so the row order is up to the server.
            Dim sqlText As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile]"

            'Create the command object
            Using scCommand As New SqlClient.SqlCommand(sqlText, scConnection)
                scCommand.CommandTimeout = 30
                ' Filling the typed table directly gives rows of type clsDrBatchFile, with no
                ' dataset wrapper around them.
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Create the DataTable
                    GetDataTable = New clsDtBatchFile
                    'Fill the Datatable
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Original exception kept as the inner exception.
            Throw New ApplicationException("clsDbBatchFile.GetDataTable: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try

    End Function 'GetDataTable

    ''' <summary>
    ''' Returns every row, ordered by the result of CheckBatchFileOrderBy for strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDtBatchFile

        Try

            ' ORDER BY takes column names, which cannot be passed as SQL parameters, so the text
            ' from CheckBatchFileOrderBy is concatenated directly into the statement.
            Dim sqlText As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile] ORDER BY " & CheckBatchFileOrderBy(strOrderBy)

            'Create the command object
            Using scCommand As New SqlClient.SqlCommand(sqlText, scConnection)
                ' Same fixed thirty-second timeout.
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Create the DataTable
                    GetDataTableSort = New clsDtBatchFile
                    'Fill the Datatable
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchFile.GetDataTable: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try

    End Function 'GetDataTable

    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchFile

        Try

            'Compose the SQL statement
            Dim sqlText As String
            Dim aListOfFilters As Generic.List(Of String) = New Generic.List(Of String)
            sqlText = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile]"

            'Formulate the WHERE clause if any parameters have been passed
            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                ' Every parameter uses "=", including strings.
                aListOfFilters.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next

            If aListOfFilters.Count > 0 Then
                ' Conditions are combined with AND; there is no way to express OR through this
                ' overload.
                sqlText &= " WHERE " & Join(aListOfFilters.ToArray, " AND ")
            End If

            'Create the command object
            Using scCommand As New SqlClient.SqlCommand(sqlText, scConnection)
                scCommand.CommandTimeout = 30
                'Add the parameters
                scCommand.Parameters.AddRange(aspParams)
                ' The returned table is created inside the Try, so on failure the caller gets the
                ' wrapped exception and no partial table.
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Create the DataTable
                    GetDataTable = New clsDtBatchFile
                    'Fill the Datatable
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchFile.GetDataTable: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try

    End Function 'GetDataTable

    ''' <summary>
    ''' Combines the equality filter with sorting. The order string comes first because the
    ''' ParamArray must be the last parameter.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchFile

        Try

            'Compose the SQL statement
            Dim sqlText As String
            Dim aListOfFilters As Generic.List(Of String) = New Generic.List(Of String)
            sqlText = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile]"

            'Formulate the WHERE clause if any parameters have been passed
            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                ' Equality for every value type, as in the unsorted overload.
                aListOfFilters.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next

            If aListOfFilters.Count > 0 Then
                sqlText &= " WHERE " & Join(aListOfFilters.ToArray, " AND ")
            End If

            ' Appended only after the WHERE clause, because SQL requires ORDER BY to follow WHERE.
            ' Building the order first would produce invalid SQL whenever filters are present.
            sqlText &= " ORDER BY " & CheckBatchFileOrderBy(strOrderBy)

            'Create the command object
            Using scCommand As New SqlClient.SqlCommand(sqlText, scConnection)
                ' The parameters bound next are exactly the ones that named the filter columns
                ' above.
                scCommand.CommandTimeout = 30
                'Add the parameters
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Create the DataTable
                    GetDataTableSort = New clsDtBatchFile
                    'Fill the Datatable
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchFile.GetDataTable: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try

    End Function 'GetDataTable

    ''' <summary>
    ''' Table form of the LIKE filter: strings use LIKE with the caller's wildcards, and other
    ''' values use equality. All matching rows are returned.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchFile

        Try

            'Compose the SQL statement
            Dim sqlText As String
            Dim aListOfFilters As Generic.List(Of String) = New Generic.List(Of String)
            sqlText = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile]"

            'Formulate the WHERE clause if any parameters have been passed
            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                'Use LIKE for strings and equality for all others
                If TypeOf sqlParam.Value Is String Then
                    ' For example, @fldBatchFileDescription = "%daily%" matches any description
                    ' containing "daily".
                    aListOfFilters.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                Else
                    aListOfFilters.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next

            If aListOfFilters.Count > 0 Then
                ' With no parameters the whole table comes back unsorted.
                sqlText &= " WHERE " & Join(aListOfFilters.ToArray, " AND ")
            End If

            'Create the command object
            Using scCommand As New SqlClient.SqlCommand(sqlText, scConnection)
                scCommand.CommandTimeout = 30
                'Add the parameters
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Create the DataTable
                    GetDataTableLike = New clsDtBatchFile
                    'Fill the Datatable
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchFile.GetDataTable: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try

    End Function 'GetDataTableLike

    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchFile

        Try

            'Compose the SQL statement
            Dim sqlText As String
            Dim aListOfFilters As Generic.List(Of String) = New Generic.List(Of String)
            sqlText = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile]"

            'Formulate the WHERE clause if any parameters have been passed
            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                'Use LIKE for strings and equality for all others
                If TypeOf sqlParam.Value Is String Then
                    ' Wildcards in string values are honoured here.
                    aListOfFilters.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                Else
                    aListOfFilters.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next

            If aListOfFilters.Count > 0 Then
                sqlText &= " WHERE " & Join(aListOfFilters.ToArray, " AND ")
            End If

            ' The ORDER BY is placed last, after the optional WHERE, for the same SQL ordering
            ' reason as in the sorted equality overload.
            sqlText &= " ORDER BY " & CheckBatchFileOrderBy(strOrderBy)

            'Create the command object
            Using scCommand As New SqlClient.SqlCommand(sqlText, scConnection)
                scCommand.CommandTimeout = 30
                'Add the parameters
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Create the DataTable
                    GetDataTableLikeSort = New clsDtBatchFile
                    'Fill the Datatable
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchFile.GetDataTable: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try

    End Function 'GetDataTable

    ''' <summary>
    ''' Table form of the ID lookup. It returns an empty table, not Nothing, when the ID is absent.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldBatchFileID As Int64) As clsDtBatchFile

        Try

            ' A fixed statement with a single bigint parameter bound by AddWithValue.
            Dim sqlText As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile] WHERE [fldBatchFileID] = @fldBatchFileID"

            'Create the command object
            Using scCommand As New SqlClient.SqlCommand(sqlText, scConnection)
                scCommand.CommandTimeout = 30
                'Add the parameter 
                scCommand.Parameters.AddWithValue("@fldBatchFileID", lngfldBatchFileID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Create the DataTable
                    GetDataTable = New clsDtBatchFile
                    'Fill the Datatable
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchFile.GetDataTable: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try

    End Function 'GetDataTable

    ''' <summary>
    ''' The ID filter with an ORDER BY added. The sort only changes the result when more than one
    ''' row shares the ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldBatchFileID As Int64) As clsDtBatchFile

        Try

            ' WHERE precedes ORDER BY in the fixed text; the order text is appended from
            ' CheckBatchFileOrderBy.
            Dim sqlText As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile] WHERE [fldBatchFileID] = @fldBatchFileID ORDER BY " & CheckBatchFileOrderBy(strOrderBy)

            'Create the command object
            Using scCommand As New SqlClient.SqlCommand(sqlText, scConnection)
                scCommand.CommandTimeout = 30
                'Add the parameter 
                scCommand.Parameters.AddWithValue("@fldBatchFileID", lngfldBatchFileID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Create the DataTable
                    GetDataTableSort = New clsDtBatchFile
                    'Fill the Datatable
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchFile.GetDataTable: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try

    End Function 'GetDataTable

    ''' <summary>
    ''' Returns the whole table inside a new typed dataset, filled into its table named "BatchFile".
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsBatchFile

        Try

            Dim sqlText As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile]"

            'Create the command object
            Using scCommand As New SqlClient.SqlCommand(sqlText, scConnection)
                scCommand.CommandTimeout = 30
                ' Naming the table "BatchFile" in Fill targets the dataset's typed table instead
                ' of creating one with the default name.
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Create the Dataset
                    GetDataSet = New clsDsBatchFile
                    'Fill the Dataset
                    sdaAdapter.Fill(GetDataSet, "BatchFile")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wrapped with the original exception kept as the inner exception.
            Throw New ApplicationException("clsDbBatchFile.GetDataSet: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try

    End Function 'GetDataSet

    ''' <summary>
    ''' Dataset form of the sorted full-table read.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDsBatchFile

        Try

            ' The sort text from CheckBatchFileOrderBy is concatenated into the statement, as in
            ' GetDataTableSort.
            Dim sqlText As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile] ORDER BY " & CheckBatchFileOrderBy(strOrderBy)

            'Create the command object
            Using scCommand As New SqlClient.SqlCommand(sqlText, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Create the Dataset
                    GetDataSetSort = New clsDsBatchFile
                    'Fill the Dataset
                    sdaAdapter.Fill(GetDataSetSort, "BatchFile")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchFile.GetDataSet: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try

    End Function 'GetDataSet 

    ''' <summary>
    ''' Dataset form of the equality filter, using the caller's connection rather than opening one
    ''' as GetRecordLike does.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchFile

        Try

            'Compose the SQL statement
            Dim sqlText As String
            Dim aListOfFilters As Generic.List(Of String) = New Generic.List(Of String)
            sqlText = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile]"

            'Formulate the WHERE clause if any parameters have been passed
            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                ' Strings are compared with "=", unlike GetRecordLike, which uses LIKE for them.
                aListOfFilters.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next

            If aListOfFilters.Count > 0 Then
                sqlText &= " WHERE " & Join(aListOfFilters.ToArray, " AND ")
            End If

            'Create the command object
            Using scCommand As New SqlClient.SqlCommand(sqlText, scConnection)
                scCommand.CommandTimeout = 30
                'Add the parameters
                scCommand.Parameters.AddRange(aspParams)
                ' The dataset is created only after the command is built, and Fill loads the
                ' matching rows into its "BatchFile" table.
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Create the Dataset
                    GetDataSet = New clsDsBatchFile
                    'Fill the Dataset
                    sdaAdapter.Fill(GetDataSet, "BatchFile")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Every failure, including a bad parameter name, reaches the caller as this
            ' ApplicationException with the cause as its inner exception.
            Throw New ApplicationException("clsDbBatchFile.GetDataSet: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try

    End Function 'GetDataSet

#End Region 'Data Retreival Methods

End Class 'clsDbBatchFile
