' Reads, deletes and searches rows of the Processor table through ADO.NET, and builds the
' SqlParameter objects that drive those statements. Every Fill overload selects the same fifteen
' processor columns, may add a WHERE clause derived from parameter names and an ORDER BY term,
' then lets a SqlDataAdapter load the result into the DataSet table named "Processor" on the
' caller's connection and transaction. Delete overloads build the same kind of WHERE clause for a
' DELETE, either on a connection they open themselves or on one the caller supplies. The lookup
' helpers filter an already loaded clsDtProcessor in memory with DataTable.Select. The Param
' factories produce parameters whose names, minus the @, are the column names the other methods
' rely on.
Imports System.Data.SqlClient
Imports System.Text

Partial Friend NotInheritable Class clsDbProcessor
#Region " Data Access "

#Region " Fill Data Table "

    ''' <summary>
    ''' Loads every Processor row into the DataSet table "Processor", ordered by the caller's term.
    ''' No filter is applied, so the whole table is read. stTransaction may be Nothing for a plain
    ''' read; when it is set, the connection is already open and the query runs inside that
    ''' transaction.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        Try

            Dim sbSelect As New StringBuilder(500)
            sbSelect.Append("SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]")
            sbSelect.Append(" FROM [Processor] ORDER BY ")
            ' strOrderBy is inserted verbatim as the ORDER BY list, for example
            ' "[fldProcessorName] ASC". It must be a valid column list; an empty string leaves the
            ' rows unsorted.
            sbSelect.Append(OrderByTerm(strOrderBy))
            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = sbSelect.ToString
                cmdToExecute.CommandType = CommandType.Text
                ' SqlClient refuses to run a command whose connection has a pending local
                ' transaction unless the command carries that transaction. Passing the caller's
                ' transaction here avoids that.
                cmdToExecute.Transaction = stTransaction
                ' Timeout is in seconds. A query that runs longer ends in a SqlException, which
                ' the general catch below wraps.
                cmdToExecute.CommandTimeout = 30

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' Fill opens a closed connection and closes it again afterwards. It appends to
                    ' an existing "Processor" table rather than replacing it, so repeated calls
                    ' add rows again unless the table has a primary key, in which case matching
                    ' rows are refreshed.
                    daAdapter.Fill(dsDataSet, "Processor")
                End Using

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            ' ThreadAbortException is caught first and rethrown unchanged, so the general handler
            ' below never wraps it.
            Throw

        Catch ex As Exception

            ' Every other failure, including SQL errors and timeouts, is rethrown as
            ' ApplicationException with the table name, keeping the original as InnerException.
            Throw New ApplicationException("clsDbProcessor.Fill: Error retrieving data from table ""Processor"": " & ex.Message, ex)

        End Try

    End Sub

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim lstColumnNames As New List(Of String)
            Dim strParamName As String
            Dim sbSelect As New StringBuilder(500)
            sbSelect.Append("SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]")
            sbSelect.Append(" FROM [Processor]")
            For Each spParam As SqlParameter In aspParams
                ' The parameter name without its @ becomes the column name in the SQL. A parameter
                ' must therefore be named exactly after a Processor column, or the query fails
                ' with an invalid column error.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips @ from both ends, not only the first character. "@fldProcessorName"
                ' yields "fldProcessorName", and the bracketed result is compared with the
                ' parameter itself.
                strParamName = spParam.ParameterName.Trim("@"c)
                lstColumnNames.Add("[" & strParamName & "]" & " = " & spParam.ParameterName)
            Next
            If lstColumnNames.Count > 0 Then
                sbSelect.Append(" WHERE ")
                ' Clauses are joined with AND only, so a row must satisfy every parameter; there
                ' is no way to express OR through this overload.
                sbSelect.Append(Join(lstColumnNames.ToArray, " AND "))
            End If

            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = sbSelect.ToString
                cmdToExecute.CommandType = CommandType.Text
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.CommandTimeout = 30
                ' The caller's parameter objects are attached directly to this command. A
                ' SqlParameter still held by another command's collection raises
                ' ArgumentException, so build fresh parameters for each call.
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "Processor")
                End Using

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProcessor.Fill: Error retrieving data from table ""Processor"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Combines the filtering of the parameter-based Fill with the ordering of the first FillSort.
    ''' The WHERE clause comes first and ORDER BY follows it, the order T-SQL requires.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim lstColumnNames As New List(Of String)
            Dim strParamName As String
            Dim sbSelect As New StringBuilder(500)
            sbSelect.Append("SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]")
            sbSelect.Append(" FROM [Processor]")
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strParamName = spParam.ParameterName.Trim("@"c)
                lstColumnNames.Add("[" & strParamName & "]" & " = " & spParam.ParameterName)
            Next
            If lstColumnNames.Count > 0 Then
                sbSelect.Append(" WHERE ")
                sbSelect.Append(Join(lstColumnNames.ToArray, " AND "))
            End If
            ' ORDER BY is appended whether or not any parameters produced a WHERE clause, so with
            ' no parameters this sorts the whole table.
            sbSelect.Append(" ORDER BY ")
            sbSelect.Append(OrderByTerm(strOrderBy))

            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = sbSelect.ToString
                cmdToExecute.CommandType = CommandType.Text
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "Processor")
                End Using

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProcessor.Fill: Error retrieving data from table ""Processor"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Runs a 'like' query for string parameters and 'equals' for other data types.  Combined using AND.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            ' Same flow as the parameter-based Fill, except that the comparison operator is chosen
            ' per parameter from the runtime type of its value.
            Dim lstColumnNames As New List(Of String)
            Dim strParamName As String
            Dim sbSelect As New StringBuilder(500)
            sbSelect.Append("SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]")
            sbSelect.Append(" FROM [Processor]")
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strParamName = spParam.ParameterName.Trim("@"c)
                ' Only the value's type decides between LIKE and =. A String from
                ' ParamfldProcessorCode has no % around it, so LIKE then matches the whole value
                ' unless the text itself holds wildcards. LikeParamfldProcessorCode supplies the
                ' surrounding % for a contains search. A Nothing value is not a String and falls
                ' through to =.
                If TypeOf spParam.Value Is String Then
                    lstColumnNames.Add("[" & strParamName & "]" & " LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values such as the Long from ParamfldProcessorID are compared for
                    ' equality.
                    lstColumnNames.Add("[" & strParamName & "]" & " = " & spParam.ParameterName)
                End If
            Next
            If lstColumnNames.Count > 0 Then
                sbSelect.Append(" WHERE ")
                sbSelect.Append(Join(lstColumnNames.ToArray, " AND "))
            End If

            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = sbSelect.ToString
                cmdToExecute.CommandType = CommandType.Text
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "Processor")
                End Using

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProcessor.Fill: Error retrieving data from table ""Processor"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Runs a 'like' query for string parameters and 'equals' for other data types.  Combined using AND.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            ' Same per-type choice of LIKE or = as FillLike, followed by the caller's ORDER BY
            ' term after the optional WHERE.
            Dim lstColumnNames As New List(Of String)
            Dim strParamName As String
            Dim sbSelect As New StringBuilder(500)
            sbSelect.Append("SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]")
            sbSelect.Append(" FROM [Processor]")
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strParamName = spParam.ParameterName.Trim("@"c)
                ' As in FillLike, a String value selects LIKE and every other value selects =, all
                ' joined with AND.
                If TypeOf spParam.Value Is String Then
                    lstColumnNames.Add("[" & strParamName & "]" & " LIKE " & spParam.ParameterName)
                Else
                    lstColumnNames.Add("[" & strParamName & "]" & " = " & spParam.ParameterName)
                End If
            Next
            If lstColumnNames.Count > 0 Then
                sbSelect.Append(" WHERE ")
                sbSelect.Append(Join(lstColumnNames.ToArray, " AND "))
            End If
            sbSelect.Append(" ORDER BY ")
            sbSelect.Append(OrderByTerm(strOrderBy))

            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = sbSelect.ToString
                cmdToExecute.CommandType = CommandType.Text
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "Processor")
                End Using

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProcessor.Fill: Error retrieving data from table ""Processor"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a data table with data from the database by primary key
    ''' </summary>
    ''' <param name="dsDataSet">The dataset to fill</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldProcessorID As Long)

        Try

            Dim sbSelect As New StringBuilder(500)
            sbSelect.Append("SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]")
            ' The row is selected by equality on fldProcessorID. An ID that matches nothing adds
            ' no rows to the DataSet and raises no error.
            sbSelect.Append(" FROM [Processor] WHERE [fldProcessorID] = @fldProcessorID")

            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = sbSelect.ToString
                cmdToExecute.CommandType = CommandType.Text
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.CommandTimeout = 30
                ' AddWithValue infers BigInt from the Long argument, the same SQL type
                ' ParamfldProcessorID sets explicitly.
                cmdToExecute.Parameters.AddWithValue("@fldProcessorID", lngfldProcessorID)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "Processor")
                End Using

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProcessor.Fill: Error retrieving data from table ""Processor"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Delete Data from Table "

    ''' <summary>
    ''' Deletes by ID on a connection of its own built from the global connection string, with no
    ''' transaction. The delete is therefore committed when ExecuteNonQuery returns and cannot be
    ''' rolled back together with other work. An ID that matches no row deletes nothing and raises
    ''' no error; the affected-row count is discarded.
    ''' </summary>
    Friend Shared Sub Delete(ByVal lngfldProcessorID As Long)

        Try

            Dim sbDelete As New StringBuilder(500)
            sbDelete.Append("DELETE FROM [Processor]")
            sbDelete.Append(" WHERE [fldProcessorID] = @fldProcessorID")

            ' Using disposes the connection even when ExecuteNonQuery throws, so the connection is
            ' not left open on failure.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                    cmdToExecute.CommandText = sbDelete.ToString
                    cmdToExecute.CommandType = CommandType.Text
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddWithValue("@fldProcessorID", lngfldProcessorID)
                    cmdToExecute.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProcessor.Delete: Error deleting data from table ""Processor"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes every row matching all parameters, on its own connection and outside any
    ''' transaction. With no parameters no WHERE clause is added, so the statement removes every row
    ''' in Processor.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim lstColumnNames As New List(Of String)
            Dim strParamName As String
            Dim sbDelete As New StringBuilder(500)
            sbDelete.Append("DELETE FROM [Processor]")

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection is opened before the parameter names are checked. A name without
                ' @ therefore throws after opening, and Using still closes the connection.
                scConnection.Open()
                For Each spParam As SqlParameter In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    strParamName = spParam.ParameterName.Trim("@"c)
                    ' Each parameter becomes "[column] = @column", exactly as in the
                    ' parameter-based Fill, so the same naming rule applies.
                    lstColumnNames.Add("[" & strParamName & "]" & " = " & spParam.ParameterName)
                Next
                If lstColumnNames.Count > 0 Then
                    sbDelete.Append(" WHERE ")
                    sbDelete.Append(Join(lstColumnNames.ToArray, " AND "))
                End If

                Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                    cmdToExecute.CommandText = sbDelete.ToString
                    cmdToExecute.CommandType = CommandType.Text
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    cmdToExecute.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProcessor.Delete: Error deleting data from table ""Processor"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Runs on the caller's connection, which must already be open because ExecuteNonQuery does not
    ''' open it. No transaction is set, so if that connection has a pending local transaction
    ''' SqlClient rejects the command; use the transaction overloads in that case. The caller keeps
    ''' ownership of the connection, and it is left open afterwards.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldProcessorID As Long)

        Try

            Dim sbDelete As New StringBuilder(500)
            sbDelete.Append("DELETE FROM [Processor]")
            sbDelete.Append(" WHERE [fldProcessorID] = @fldProcessorID")

            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = sbDelete.ToString
                cmdToExecute.CommandType = CommandType.Text
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldProcessorID", lngfldProcessorID)
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProcessor.Delete: Error deleting data from table ""Processor"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Caller-connection variant of the parameter delete. It has the same requirements as the ID
    ''' version above, and the same behaviour of removing every row when no parameters are passed.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim lstColumnNames As New List(Of String)
            Dim strParamName As String
            Dim sbDelete As New StringBuilder(500)
            sbDelete.Append("DELETE FROM [Processor]")

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strParamName = spParam.ParameterName.Trim("@"c)
                lstColumnNames.Add("[" & strParamName & "]" & " = " & spParam.ParameterName)
            Next
            If lstColumnNames.Count > 0 Then
                sbDelete.Append(" WHERE ")
                sbDelete.Append(Join(lstColumnNames.ToArray, " AND "))
            End If

            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = sbDelete.ToString
                cmdToExecute.CommandType = CommandType.Text
                cmdToExecute.CommandTimeout = 30
                ' Parameters are attached as passed, so the same single-collection restriction
                ' described for Fill applies here.
                cmdToExecute.Parameters.AddRange(aspParams)
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProcessor.Delete: Error deleting data from table ""Processor"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Runs the ID delete inside the caller's transaction. It becomes permanent only when the
    ''' caller commits, and it is undone if the caller rolls back.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldProcessorID As Long)

        Try

            Dim sbDelete As New StringBuilder(500)
            sbDelete.Append("DELETE FROM [Processor]")
            sbDelete.Append(" WHERE [fldProcessorID] = @fldProcessorID")

            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = sbDelete.ToString
                cmdToExecute.CommandType = CommandType.Text
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldProcessorID", lngfldProcessorID)
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProcessor.Delete: Error deleting data from table ""Processor"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Transactional variant of the parameter delete. An empty parameter list still deletes every
    ''' row, but only as part of the caller's transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim lstColumnNames As New List(Of String)
            Dim strParamName As String
            Dim sbDelete As New StringBuilder(500)
            sbDelete.Append("DELETE FROM [Processor]")

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strParamName = spParam.ParameterName.Trim("@"c)
                lstColumnNames.Add("[" & strParamName & "]" & " = " & spParam.ParameterName)
            Next
            If lstColumnNames.Count > 0 Then
                sbDelete.Append(" WHERE ")
                sbDelete.Append(Join(lstColumnNames.ToArray, " AND "))
            End If

            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = sbDelete.ToString
                cmdToExecute.CommandType = CommandType.Text
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProcessor.Delete: Error deleting data from table ""Processor"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#End Region

#Region " Helper Methods "

    ''' <summary>
    ''' Finds a row in an already loaded clsDtProcessor without touching the database. Each
    ''' parameter becomes a DataColumn filter expression, and the expressions are ANDed and passed
    ''' to DataTable.Select. The first matching row is returned, or Nothing when nothing matches.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtProcessor, ByVal ParamArray aspParams() As SqlParameter) As clsDrProcessor

        Dim drPrimaryKey As clsDrProcessor
        Dim lstFilterClauses As New List(Of String)

        Try
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Unlike the SQL methods, values are written into the filter text itself, so each
                ' type needs its own literal form. The column name is the parameter name with only
                ' its first character removed.
                If TypeOf spParam.Value Is String Then
                    ' Single quotes are doubled so they stay inside the literal; a value of Bay's
                    ' End becomes fldProcessorName = 'Bay''s End'. A %-wrapped value from a
                    ' LikeParam factory is compared literally here, not as a pattern.
                    lstFilterClauses.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' CStr of a Boolean gives True or False, which the filter syntax reads as
                    ' Boolean literals.
                    lstFilterClauses.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is Date Then
                    ' Dates are written as a #...# literal in invariant month/day/year form with
                    ' seven fractional digits. This lets a stored time match to the tick
                    ' regardless of the current culture.
                    lstFilterClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' Numbers are formatted with the invariant culture, so 12.5 stays 12.5 even
                    ' where the current culture uses a comma decimal separator. Numeric strings
                    ' never reach this branch, because String is tested first.
                    lstFilterClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    ' A Guid is written in its quoted string form.
                    lstFilterClauses.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    ' Any other value type, DBNull included, is rejected here. The catch below
                    ' then wraps this exception again with the table name.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' With no parameters the filter is empty, and Select returns every row. The first row
            ' of the table is then returned.
            Dim drFilterResults() As clsDrProcessor = dtTable.Select(String.Join(" AND ", lstFilterClauses.ToArray))
            If (drFilterResults Is Nothing OrElse drFilterResults.Length = 0) Then
                drPrimaryKey = Nothing
            Else
                ' When several rows match, only the first one from Select is returned and the rest
                ' are ignored.
                drPrimaryKey = drFilterResults(0)
            End If

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProcessor.LookupDataRowFromTable: Error filtering data in table ""Processor"": " & ex.Message, ex)

        End Try

        Return drPrimaryKey

    End Function

    ''' <summary>
    ''' Uses the same filter construction as LookupDataRowFromTable, but copies every match into a
    ''' new clsDtProcessor. The result is a separate table, so changes to it do not touch dtTable.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtProcessor, ByVal ParamArray aspParams() As SqlParameter) As clsDtProcessor

        Dim lstFilterClauses As New List(Of String)
        Dim spParam As SqlParameter
        Dim drSingleRowResult As clsDrProcessor()
        Dim drResult As clsDrProcessor
        Dim dtResultTable As clsDtProcessor

        Try

            ' The result table is created before filtering, so a search that matches nothing
            ' returns an empty table, not Nothing.
            dtResultTable = New clsDtProcessor

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstFilterClauses.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    lstFilterClauses.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is Date Then
                    lstFilterClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    lstFilterClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    lstFilterClauses.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            drSingleRowResult = dtTable.Select(String.Join(" AND ", lstFilterClauses.ToArray))
            If drSingleRowResult IsNot Nothing Then
                For Each drResult In drSingleRowResult
                    ' ImportRow copies each row's values and row state into the new table. The
                    ' source row stays in dtTable.
                    dtResultTable.ImportRow(drResult)
                Next
            End If

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProcessor.LookupDataTableFromTable: Error filtering data in table ""Processor"": " & ex.Message, ex)

        End Try

        Return dtResultTable

    End Function

#End Region

#Region " Parameter Creation "

    ''' <summary>
    ''' Builds the parameter for fldProcessorID. Its name minus the @ is the column name, which is
    ''' how the Fill, Delete and Lookup methods map it to [fldProcessorID].
    ''' </summary>
    Friend Shared Function ParamfldProcessorID(ByVal lngfldProcessorID As Long) As SqlParameter

        Dim prmParameter As New SqlParameter

        prmParameter.ParameterName = "@fldProcessorID"
        ' BigInt is the SQL type that corresponds to the Long argument.
        prmParameter.SqlDbType = SqlDbType.BigInt
        prmParameter.Value = lngfldProcessorID

        Return prmParameter

    End Function

    ''' <summary>
    ''' Exact-value parameter for fldProcessorCode. Under FillLike its String value still selects
    ''' LIKE, but with no % added, so it matches the whole value.
    ''' </summary>
    Friend Shared Function ParamfldProcessorCode(ByVal strfldProcessorCode As String) As SqlParameter

        Dim prmParameter As New SqlParameter

        prmParameter.ParameterName = "@fldProcessorCode"
        ' No Size is set, so SqlClient infers the length from the value.
        prmParameter.SqlDbType = SqlDbType.VarChar
        prmParameter.Value = strfldProcessorCode

        Return prmParameter

    End Function

    ''' <summary>
    ''' Contains-search parameter meant for FillLike and FillLikeSort, where its String value
    ''' selects LIKE. Under Fill or Delete the operator is =, so the %-wrapped text would be
    ''' compared literally.
    ''' </summary>
    Friend Shared Function LikeParamfldProcessorCode(ByVal strfldProcessorCode As String) As SqlParameter

        Dim prmParameter As New SqlParameter

        prmParameter.ParameterName = "@fldProcessorCode"
        prmParameter.SqlDbType = SqlDbType.VarChar
        ' Wraps the value in % on both sides for a contains-match, and escapes any literal %, _
        ' or [ as [%], [_] or [[] so it matches itself instead of acting as a wildcard. For
        ' example, "50%" becomes "%50[%]%". A Nothing argument throws here because Replace is
        ' called on it.
        prmParameter.Value = "%" & EscapeLikeWildcards(strfldProcessorCode) & "%"

        Return prmParameter

    End Function

    ''' <summary>
    ''' Exact-value parameter for fldProcessorName. Its name ties it to the [fldProcessorName]
    ''' column in the generated SQL and filter expressions.
    ''' </summary>
    Friend Shared Function ParamfldProcessorName(ByVal strfldProcessorName As String) As SqlParameter

        Dim prmParameter As New SqlParameter

        prmParameter.ParameterName = "@fldProcessorName"
        prmParameter.SqlDbType = SqlDbType.VarChar
        prmParameter.Value = strfldProcessorName

        Return prmParameter

    End Function

    ''' <summary>
    ''' Contains-search variant for fldProcessorName. It shares the parameter name with the exact
    ''' version and differs only in the %-wrapped, escaped value.
    ''' </summary>
    Friend Shared Function LikeParamfldProcessorName(ByVal strfldProcessorName As String) As SqlParameter

        Dim prmParameter As New SqlParameter

        prmParameter.ParameterName = "@fldProcessorName"
        prmParameter.SqlDbType = SqlDbType.VarChar
        prmParameter.Value = "%" & EscapeLikeWildcards(strfldProcessorName) & "%"

        Return prmParameter

    End Function

    ''' <summary>
    ''' Exact-value parameter for fldProcessorAddress, usable with any of the parameter-based Fill,
    ''' Delete or Lookup methods.
    ''' </summary>
    Friend Shared Function ParamfldProcessorAddress(ByVal strfldProcessorAddress As String) As SqlParameter

        Dim prmParameter As New SqlParameter

        prmParameter.ParameterName = "@fldProcessorAddress"
        prmParameter.SqlDbType = SqlDbType.VarChar
        prmParameter.Value = strfldProcessorAddress

        Return prmParameter

    End Function

    ''' <summary>
    ''' Contains-search variant for fldProcessorAddress. It is intended for the LIKE-based Fill
    ''' methods.
    ''' </summary>
    Friend Shared Function LikeParamfldProcessorAddress(ByVal strfldProcessorAddress As String) As SqlParameter

        Dim prmParameter As New SqlParameter

        prmParameter.ParameterName = "@fldProcessorAddress"
        prmParameter.SqlDbType = SqlDbType.VarChar
        prmParameter.Value = "%" & EscapeLikeWildcards(strfldProcessorAddress) & "%"

        Return prmParameter

    End Function

    ''' <summary>
    ''' Exact-value parameter for fldProcessorCity.
    ''' </summary>
    Friend Shared Function ParamfldProcessorCity(ByVal strfldProcessorCity As String) As SqlParameter

        Dim prmParameter As New SqlParameter

        prmParameter.ParameterName = "@fldProcessorCity"
        prmParameter.SqlDbType = SqlDbType.VarChar
        prmParameter.Value = strfldProcessorCity

        Return prmParameter

    End Function

    ''' <summary>
    ''' Contains-search variant for fldProcessorCity. It is built the same way as the other
    ''' LikeParam factories.
    ''' </summary>
    Friend Shared Function LikeParamfldProcessorCity(ByVal strfldProcessorCity As String) As SqlParameter

        Dim prmParameter As New SqlParameter

        prmParameter.ParameterName = "@fldProcessorCity"
        prmParameter.SqlDbType = SqlDbType.VarChar
        prmParameter.Value = "%" & EscapeLikeWildcards(strfldProcessorCity) & "%"

        Return prmParameter

    End Function

    ''' <summary>
    ''' Exact-value parameter for fldProcessorState. With FillLike it produces a LIKE on the full
    ''' value, because the String type selects LIKE and no wildcards are added.
    ''' </summary>
    Friend Shared Function ParamfldProcessorState(ByVal strfldProcessorState As String) As SqlParameter

        Dim prmParameter As New SqlParameter

        prmParameter.ParameterName = "@fldProcessorState"
        prmParameter.SqlDbType = SqlDbType.VarChar
        prmParameter.Value = strfldProcessorState

        Return prmParameter

    End Function

#End Region

End Class
