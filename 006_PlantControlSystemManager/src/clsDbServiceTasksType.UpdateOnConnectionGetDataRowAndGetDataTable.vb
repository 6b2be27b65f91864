' Provides shared data-access routines for the ServiceTasksType table, covering updates by key and
' reads that return either a whole typed table or its first row. Updates run on a connection the
' caller has already opened, optionally inside the caller's transaction, so the caller owns
' opening, committing and closing. Reads open their own connection from
' modGlobals.Connection.PcsConnectionString, fill a clsDtServiceTasksType and return it or its
' first row. Overloads that take SqlParameter arrays turn each parameter name into a column name,
' and sorted reads pass the caller's ORDER BY text through CheckOrderBy before appending it. Each
' method except CheckOrderBy rethrows ThreadAbortException unchanged and wraps any other error in
' ApplicationException.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbServiceTasksType

    ' Column Names for table "ServiceTasksType".


    ''' <summary>
    ''' Updates all fields, using a strongly typed data row.
    ''' </summary>
    ''' <param name="scConnection">Open connection to SQL Server</param>
    ''' <param name="drRow">Data row of type <c>clsDrServiceTasksType</c></param>
    ''' <remarks>Does not use transaction</remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrServiceTasksType)
        ' Writes the description and active flag of the record whose ID equals the row's own
        ' fldServiceTasksTypeID value, on the caller's open connection with no transaction. The ID
        ' appears only in the WHERE clause, so this overload cannot change a key. The affected-row
        ' count from ExecuteNonQuery is discarded: when no record has that ID, nothing changes and
        ' no error is raised.
        Try
            Dim strSql As String = "UPDATE [ServiceTasksType] SET [fldServiceTasksTypeDescription] = @fldServiceTasksTypeDescription, [fldServiceTasksTypeActive] = @fldServiceTasksTypeActive WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID"
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' Thirty seconds, the limit every command in this class uses; a statement that
                ' runs longer fails with a SqlException, which the Catch below wraps.
                scCommand.CommandTimeout = 30
                ' Values are read from the data row through the FieldName constants, so a DBNull
                ' in the row is sent as SQL NULL; the declared BigInt, VarChar and Bit types fix
                ' how SqlClient converts each value.
                scCommand.Parameters.Add("@fldServiceTasksTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldServiceTasksTypeID)
                scCommand.Parameters.Add("@fldServiceTasksTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldServiceTasksTypeDescription)
                scCommand.Parameters.Add("@fldServiceTasksTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldServiceTasksTypeActive)

                scCommand.ExecuteNonQuery()
            End Using    ' scCommand
        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so that an aborting thread is not
            ' reported as a database error by the general handler below.
            Throw
        Catch ex As Exception
            ' Any other failure, whether from the server, a closed connection or a null drRow,
            ' becomes an ApplicationException whose message starts with the method and table names
            ' and whose InnerException keeps the original error.
            Throw New ApplicationException( _
                "clsDbServiceTasksType.Update: Error updating record in table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Updates specified fields.  For each column, provide parameter aspParams with unique
    '''   parameter name (prepended with '@'), and column value.
    ''' </summary>
    ''' <param name="scConnection">Open connection to SQL Server</param>
    ''' <param name="lngfldServiceTasksTypeID">Primary key value of record to update</param>
    ''' <param name="aspParams">One or more SqlParameter items, each with a unique parameter name (prepended with '@') and column value</param>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldServiceTasksTypeID As Int64, ByVal ParamArray aspParams() As SqlParameter)
        ' Builds the SET list from the parameter names, and columns not passed keep their stored
        ' values. For example, a single parameter @fldServiceTasksTypeActive = False produces
        ' UPDATE [ServiceTasksType] SET [fldServiceTasksTypeActive] = @fldServiceTasksTypeActive
        ' WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID.
        Dim strSql As String

        ' Assemble list of SQL UPDATE statements to perform, based on caller-supplied parameters.
        Dim aList As New List(Of String)
        Try
            For Each spParam As SqlParameter In aspParams
                ' This check throws inside the Try, so the caller receives its message wrapped
                ' once more by the Catch below, after the Update prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart removes every leading '@', and what remains must match a column of
                ' ServiceTasksType exactly or the server rejects the statement.
                aList.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next    ' spParams as sqlparameter

            ' With an empty aspParams array the SET list is empty, so the statement is not valid
            ' SQL and the server's error reaches the caller wrapped in ApplicationException.
            strSql = String.Concat("UPDATE [ServiceTasksType] SET ", String.Join(", ", aList.ToArray), " WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID")
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The key value is bound only to the WHERE clause and is added before the caller's
                ' parameters.
                scCommand.Parameters.Add("@fldServiceTasksTypeID", SqlDbType.BigInt).Value = lngfldServiceTasksTypeID
                ' AddRange attaches the caller's SqlParameter objects themselves, and SqlClient
                ' lets a parameter belong to only one collection at a time, so each call needs
                ' parameter objects that have not already been added to another command.
                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()
            End Using    ' scCommand
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbServiceTasksType.Update: Error updating record in table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Updates all fields.  Each parameter corresponds to one column's value.
    ''' </summary>
    ''' <param name="scConnection">Open connection to SQL Server</param>
    ''' <param name="stTransaction">Open transaction to SQL Server</param>
    ''' <param name="lngfldServiceTasksTypeID">Value of column <c>fldServiceTasksTypeID</c></param>
    ''' <param name="strfldServiceTasksTypeDescription">Value of column <c>fldServiceTasksTypeDescription</c></param>
    ''' <param name="blnfldServiceTasksTypeActive">Value of column <c>fldServiceTasksTypeActive</c></param>
    ''' <remarks>Uses transaction</remarks>
    Friend Shared Sub Update( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal lngfldServiceTasksTypeID As Int64, _
     ByVal strfldServiceTasksTypeDescription As String, _
     ByVal blnfldServiceTasksTypeActive As Boolean)
        ' Runs the same statement as the row-based overloads, but takes the values directly from
        ' the arguments and enlists the command in stTransaction, which must belong to
        ' scConnection. Committing or rolling back is left to the caller.
        Try
            Dim strSql As String = "UPDATE [ServiceTasksType] SET [fldServiceTasksTypeDescription] = @fldServiceTasksTypeDescription, [fldServiceTasksTypeActive] = @fldServiceTasksTypeActive WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID"
            ' The transaction must be passed to the command, because SqlClient refuses to run a
            ' command on a connection that has a pending local transaction unless the command
            ' carries that transaction.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldServiceTasksTypeID", SqlDbType.BigInt).Value = lngfldServiceTasksTypeID
                scCommand.Parameters.Add("@fldServiceTasksTypeDescription", SqlDbType.VarChar).Value = strfldServiceTasksTypeDescription
                scCommand.Parameters.Add("@fldServiceTasksTypeActive", SqlDbType.Bit).Value = blnfldServiceTasksTypeActive

                scCommand.ExecuteNonQuery()
            End Using    ' scCommand
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbServiceTasksType.Update: Error updating record in table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Updates all fields, using a strongly typed data row.
    ''' </summary>
    ''' <param name="scConnection">Open connection to SQL Server</param>
    ''' <param name="stTransaction">Open transaction to SQL Server</param>
    ''' <param name="drRow">Data row of type <c>clsDrServiceTasksType</c></param>
    ''' <remarks>Uses transaction</remarks>
    Friend Shared Sub Update( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal drRow As clsDrServiceTasksType)
        ' Combines the data-row source of the first overload with the transaction handling of the
        ' previous one. The row count is again ignored, so a missing ID goes unnoticed.
        Try
            Dim strSql As String = "UPDATE [ServiceTasksType] SET [fldServiceTasksTypeDescription] = @fldServiceTasksTypeDescription, [fldServiceTasksTypeActive] = @fldServiceTasksTypeActive WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID"
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldServiceTasksTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldServiceTasksTypeID)
                scCommand.Parameters.Add("@fldServiceTasksTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldServiceTasksTypeDescription)
                scCommand.Parameters.Add("@fldServiceTasksTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldServiceTasksTypeActive)

                scCommand.ExecuteNonQuery()
            End Using    ' scCommand
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbServiceTasksType.Update: Error updating record in table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Updates specified fields.  For each column, provide parameter aspParams with unique
    '''   parameter name (prepended with '@'), and column value.
    ''' Uses transaction.
    ''' </summary>
    ''' <param name="scConnection">Open connection to SQL Server</param>
    ''' <param name="stTransaction">Open transaction to SQL Server</param>
    ''' <param name="lngfldServiceTasksTypeID">Primary key value of record to update</param>
    ''' <param name="aspParams">One or more SqlParameter items, each with a unique parameter name (prepended with '@') and column value</param>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldServiceTasksTypeID As Int64, ByVal ParamArray aspParams() As SqlParameter)
        ' Works like the other parameter-list Update: the SQL text is assembled the same way, with
        ' the same '@' check and the same empty-array outcome, and only the command differs by
        ' carrying stTransaction.
        Dim strSql As String

        ' Assemble list of SQL UPDATE statements to perform, based on caller-supplied parameters.
        Dim aList As New List(Of String)
        Try
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aList.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next    ' spParams as sqlparameter

            strSql = String.Concat("UPDATE [ServiceTasksType] SET ", String.Join(", ", aList.ToArray), " WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID")
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldServiceTasksTypeID", SqlDbType.BigInt).Value = lngfldServiceTasksTypeID
                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()
            End Using    ' scCommand
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbServiceTasksType.Update: Error updating record in table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the first record of the table.
    ''' </summary>
    ''' <returns>Data row of type <c>clsDrServiceTasksType</c>, or Nothing if the table is empty</returns>
    Friend Shared Function GetDataRow() As clsDrServiceTasksType
        ' Reads the whole table into a typed clsDtServiceTasksType and keeps only the first row.
        ' The query has no ORDER BY, so the first row is whichever one the server returns first;
        ' callers who need a particular record should use the key or filtered overloads.
        Dim drResult As clsDrServiceTasksType = Nothing
        Try
            Dim strSql As String = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]"
            ' Each read method opens its own connection instead of taking one from the caller, so
            ' reads never run inside a caller's transaction.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtTable As New clsDtServiceTasksType()
                            ' Fill loads every returned row, even though only the first one is
                            ' kept.
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                ' The cast relies on clsDtServiceTasksType producing rows of
                                ' clsDrServiceTasksType. The returned row still belongs to dtTable
                                ' even though the Using block disposes that table.
                                drResult = CType(dtTable.Rows(0), clsDrServiceTasksType)
                            End If
                        End Using    ' dtTable
                    End Using    ' sdaAdapter
                End Using    ' scCommand
                ' When an exception is thrown, this explicit Close is skipped, but the enclosing
                ' Using still disposes the connection.
                scConnection.Close()
            End Using    ' scConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbServiceTasksType.GetDataRow: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
        ' Nothing when the table has no rows.
        Return drResult
    End Function
    ''' <summary>
    ''' Returns the first record matching all specified column values.
    ''' </summary>
    ''' <param name="aspParams">SqlParameter items, each with a parameter name (prepended with '@') and column value</param>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrServiceTasksType
        ' Builds an AND-joined equality filter from the parameter names and returns the first
        ' matching row, or Nothing. With no parameters the WHERE clause is omitted, and the result
        ' is the same as from GetDataRow().
        Dim drResult As clsDrServiceTasksType = Nothing
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aList As New List(Of String)
            strSql = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name, unlike the TrimStart that Update
                ' uses; for example, @fldServiceTasksTypeActive becomes
                ' [fldServiceTasksTypeActive] = @fldServiceTasksTypeActive.
                aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next    ' spParam
            ' A DBNull parameter value is still compared with =, which under SQL Server's default
            ' ANSI_NULLS setting matches no row.
            If aList.Count > 0 Then
                ' Join is the Visual Basic string function; two parameters give WHERE [a] = @a AND
                ' [b] = @b, so a row must match all supplied values.
                strSql = strSql & " WHERE " & Join(aList.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached here, so the
                    ' one-collection rule noted for Update applies to every filtered read too.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtTable As New clsDtServiceTasksType()
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drResult = CType(dtTable.Rows(0), clsDrServiceTasksType)
                            End If
                        End Using    ' dtTable
                    End Using    ' sdaAdapter
                End Using    ' scCommand
                scConnection.Close()
            End Using    ' scConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbServiceTasksType.GetDataRow: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
        Return drResult
    End Function
    ''' <summary>
    ''' Returns the first record matching all specified column values; string values are matched with LIKE.
    ''' </summary>
    ''' <param name="aspParams">SqlParameter items, each with a parameter name (prepended with '@') and column value</param>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrServiceTasksType
        ' Works like the filtered GetDataRow, except that string-valued parameters are compared
        ' with LIKE, so callers can pass % and _ wildcards.
        Dim drResult As clsDrServiceTasksType = Nothing
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aList As New List(Of String)
            strSql = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on SqlDbType. With
                ' @fldServiceTasksTypeDescription = 'Pump%' and @fldServiceTasksTypeActive = True,
                ' the clause is WHERE [fldServiceTasksTypeDescription] LIKE
                ' @fldServiceTasksTypeDescription AND [fldServiceTasksTypeActive] =
                ' @fldServiceTasksTypeActive.
                If TypeOf spParam.Value Is String Then
                    ' A string without wildcards behaves like equality, but any % or _ characters
                    ' in the value act as wildcards rather than literal characters.
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next    ' spParam
            If aList.Count > 0 Then
                strSql = strSql & " WHERE " & Join(aList.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtTable As New clsDtServiceTasksType()
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drResult = CType(dtTable.Rows(0), clsDrServiceTasksType)
                            End If
                        End Using    ' dtTable
                    End Using    ' sdaAdapter
                End Using    ' scCommand
                scConnection.Close()
            End Using    ' scConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbServiceTasksType.GetDataRow: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
        Return drResult
    End Function
    ''' <summary>
    ''' Returns the record with the specified primary key.
    ''' </summary>
    ''' <param name="lngfldServiceTasksTypeID">Primary key value of record to retrieve</param>
    Friend Shared Function GetDataRow(ByVal lngfldServiceTasksTypeID As Int64) As clsDrServiceTasksType
        ' Looks up one record by primary key. Because the WHERE clause fixes the ID, at most one
        ' row is expected, and Nothing is returned when the ID does not exist.
        Dim drResult As clsDrServiceTasksType = Nothing
        Try
            Dim strSql As String = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType] WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers BigInt from the Int64 argument, which matches the type
                    ' the Update overloads declare for this column.
                    scCommand.Parameters.AddWithValue("@fldServiceTasksTypeID", lngfldServiceTasksTypeID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtTable As New clsDtServiceTasksType()
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drResult = CType(dtTable.Rows(0), clsDrServiceTasksType)
                            End If
                        End Using    ' dtTable
                    End Using    ' sdaAdapter
                End Using    ' scCommand
                scConnection.Close()
            End Using    ' scConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbServiceTasksType.GetDataRow: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
        Return drResult
    End Function
    ''' <summary>
    ''' Returns all records of the table.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtServiceTasksType
        ' Returns a new typed table holding every row, or an empty table, not Nothing, when
        ' ServiceTasksType has no rows. Unlike the GetDataRow methods, this method does not
        ' dispose the table, so the caller owns it.
        Dim dtResult As clsDtServiceTasksType
        Try
            Dim strSql As String = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dtResult = New clsDtServiceTasksType()
                        sdaAdapter.Fill(dtResult)
                    End Using    ' sdaAdapter
                End Using    ' scCommand
                scConnection.Close()
            End Using    ' scConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbServiceTasksType.GetDataTable: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
        ' dtResult is always assigned by the time this line runs, because any failure before the
        ' assignment leaves the method through the Catch.
        Return dtResult
    End Function
    ''' <summary>
    ''' Returns all records of the table, sorted.
    ''' </summary>
    ''' <param name="strOrderBy">Sort expression: column names, each optionally followed by ASC or DESC</param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtServiceTasksType
        ' Works like GetDataTable with an added ORDER BY taken from the caller's text. That text
        ' is concatenated into the SQL, so CheckOrderBy runs first and accepts only column names,
        ' each with an optional ASC or DESC.
        Dim dtResult As clsDtServiceTasksType
        Try
            ' A rejected or Nothing sort expression throws inside the Try and is wrapped with the
            ' GetDataTable prefix. 'fldServiceTasksTypeDescription DESC, fldServiceTasksTypeID' is
            ' accepted and appended exactly as written.
            Dim strSql As String = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType] ORDER BY " & CheckOrderBy(strOrderBy)
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dtResult = New clsDtServiceTasksType()
                        sdaAdapter.Fill(dtResult)
                    End Using    ' sdaAdapter
                End Using    ' scCommand
                scConnection.Close()
            End Using    ' scConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbServiceTasksType.GetDataTable: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
        Return dtResult
    End Function
    ''' <summary>
    ''' Returns all records matching all specified column values.
    ''' </summary>
    ''' <param name="aspParams">SqlParameter items, each with a parameter name (prepended with '@') and column value</param>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtServiceTasksType
        ' Filtered counterpart of GetDataTable: the WHERE clause is built as in the filtered
        ' GetDataRow, but every matching row is returned, and an empty table comes back when
        ' nothing matches.
        Dim dtResult As clsDtServiceTasksType
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aList As New List(Of String)
            strSql = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next    ' spParam
            If aList.Count > 0 Then
                strSql = strSql & " WHERE " & Join(aList.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dtResult = New clsDtServiceTasksType()
                        sdaAdapter.Fill(dtResult)
                    End Using    ' sdaAdapter
                End Using    ' scCommand
                scConnection.Close()
            End Using    ' scConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbServiceTasksType.GetDataTable: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
        Return dtResult
    End Function
    ''' <summary>
    ''' Returns all records matching all specified column values, sorted.
    ''' </summary>
    ''' <param name="strOrderBy">Sort expression: column names, each optionally followed by ASC or DESC</param>
    ''' <param name="aspParams">SqlParameter items, each with a parameter name (prepended with '@') and column value</param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtServiceTasksType
        ' Combines filtering and sorting: WHERE is added only when parameters are present, and
        ' ORDER BY is always appended after it, because SQL requires ORDER BY to follow WHERE.
        Dim dtResult As clsDtServiceTasksType
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aList As New List(Of String)
            strSql = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next    ' spParam
            If aList.Count > 0 Then
                strSql = strSql & " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' The sort text is checked only after the filter loop, so a parameter name without '@'
            ' is reported before a bad sort expression.
            strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dtResult = New clsDtServiceTasksType()
                        sdaAdapter.Fill(dtResult)
                    End Using    ' sdaAdapter
                End Using    ' scCommand
                scConnection.Close()
            End Using    ' scConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbServiceTasksType.GetDataTable: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
        Return dtResult
    End Function
    ''' <summary>
    ''' Returns all records matching all specified column values; string values are matched with LIKE.
    ''' </summary>
    ''' <param name="aspParams">SqlParameter items, each with a parameter name (prepended with '@') and column value</param>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtServiceTasksType
        ' Returns every row that matches all the filters, comparing string values with LIKE and
        ' other values with =, as GetDataRowLike does for a single row.
        Dim dtResult As clsDtServiceTasksType
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aList As New List(Of String)
            strSql = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next    ' spParam
            If aList.Count > 0 Then
                strSql = strSql & " WHERE " & Join(aList.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dtResult = New clsDtServiceTasksType()
                        sdaAdapter.Fill(dtResult)
                    End Using    ' sdaAdapter
                End Using    ' scCommand
                scConnection.Close()
            End Using    ' scConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbServiceTasksType.GetDataTable: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
        Return dtResult
    End Function
    ''' <summary>
    ''' Checks that a sort expression holds only column names, each optionally followed by ASC or DESC.
    ''' </summary>
    ''' <param name="strOrderBy">Sort expression</param>
    ''' <returns>The unchanged sort expression</returns>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Splits the expression on commas and requires every term to match the pattern; one
        ' failing term rejects the whole expression. An empty string produces one empty term,
        ' which fails, and so does a trailing comma.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Each term may start with an optional qualifier followed by a dot. Then comes a name
            ' that starts with a letter or underscore and contains only letters, digits and
            ' underscores, with optional brackets, followed by an optional ASC or DESC in any
            ' letter case. ' [fldServiceTasksTypeID] desc ' passes; 'fldServiceTasksTypeID + 1'
            ' fails.
            If Not Regex.IsMatch(strTerm, "^\s*(\[?[A-Za-z_][A-Za-z0-9_]*\]?\.)?\[?[A-Za-z_][A-Za-z0-9_]*\]?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
        Next    ' strTerm
        ' Returns the text unchanged, not a normalized form. The pattern does not check that a
        ' named column exists, so an unknown name is reported by the server when the query runs.
        Return strOrderBy
    End Function

End Class
