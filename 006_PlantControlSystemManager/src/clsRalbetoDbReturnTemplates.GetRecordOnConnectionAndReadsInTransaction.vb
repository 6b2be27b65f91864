' Loads rows of the ReturnTemplates table (the ReturnTemplateID and ReturnTemplateText columns)
' into typed data sets, typed data tables or single typed rows. Each method builds a SELECT text,
' sometimes adds a WHERE clause built from caller-supplied SqlParameters whose names double as
' column names, sometimes adds an ORDER BY taken from CheckOrderBy, and then runs it through a
' SqlDataAdapter with a 15-second command timeout. Methods that take a SqlTransaction enlist their
' command in it, so the caller must pass the transaction that belongs to the given connection, and
' that connection must already be open. None of the methods opens or closes the connection itself;
' when the connection is closed and no transaction is involved, SqlDataAdapter.Fill opens it and
' closes it again. Any failure other than a thread abort comes back as an ApplicationException
' that keeps the original exception as its inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbReturnTemplates

    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsReturnTemplates
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [ReturnTemplateID], [ReturnTemplateText]" _
                   & " FROM [ReturnTemplates]"

            For Each spParam As SqlParameter In aspParams
                ' The parameter name serves two purposes: it is the placeholder in the SQL text,
                ' and once the '@' is stripped it is the column name. Names without the prefix are
                ' rejected before any SQL is sent.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name, so "@ReturnTemplateText" becomes
                ' the column [ReturnTemplateText]. This column text is written into the SQL
                ' verbatim, so it must name a real column of ReturnTemplates or the server will
                ' reject the query. Only the value travels as a parameter.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                ' Every condition must hold. Two parameters @A and @B give " WHERE [A] = @A AND
                ' [B] = @B". The order of the conditions follows the order of the arguments.
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' The command has no transaction, so this overload suits connections that have no
            ' pending local transaction.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                ' The caller's own parameter objects are attached here, and their names must match
                ' the placeholders written above. A SqlParameter can belong to only one command's
                ' collection, so each call needs parameter objects that are not already attached
                ' elsewhere.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetRecord = New clsRalbetoDsReturnTemplates
                    ' The table name "ReturnTemplates" tells Fill which table in the data set
                    ' receives the rows. If the data set has no table by that name, Fill creates
                    ' one.
                    sdaAdapter.Fill(GetRecord, "ReturnTemplates")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so that the following handler does not wrap it
            ' in an ApplicationException.
            Throw
        Catch ex As Exception
            ' Wraps the failure with a prefix that names the table and keeps the original
            ' exception as the inner exception for diagnosis.
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetRecord: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsReturnTemplates
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [ReturnTemplateID], [ReturnTemplateText]" _
                   & " FROM [ReturnTemplates]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice between LIKE and equality depends on the runtime type of Value, not
                ' on SqlDbType. A Value of Nothing or DBNull is not a String, so it takes the
                ' equality branch.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetRecordLike = New clsRalbetoDsReturnTemplates
                    sdaAdapter.Fill(GetRecordLike, "ReturnTemplates")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetRecord: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the first row of the unfiltered table, typed as the table's row class, in whatever
    ''' order the server delivers the rows. If the table is empty, the function's return variable is
    ''' never assigned and the result is Nothing.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDbReturnTemplates.clsRalbetoDrReturnTemplates
        Try
            Dim strSQL As String

            strSQL = "SELECT [ReturnTemplateID], [ReturnTemplateText]" _
                   & " FROM [ReturnTemplates]"

            ' Passing the transaction enlists the command in it. SqlCommand requires this when its
            ' connection has a pending local transaction.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtData As New clsRalbetoDbReturnTemplates.clsRalbetoDtReturnTemplates
                        sdaAdapter.Fill(dtData)
                        ' Only the first row is returned, even when several rows were read.
                        If dtData.Rows.Count > 0 Then
                            ' The cast succeeds because the typed data table creates its rows as
                            ' the typed row class.
                            GetDataRow = CType(dtData.Rows(0), clsRalbetoDbReturnTemplates.clsRalbetoDrReturnTemplates)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataRow: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same as the unfiltered GetDataRow, but the rows must match all of the given parameters by
    ''' equality, and the first matching row is returned. If nothing matches, the result is Nothing.
    ''' With no parameters, it behaves exactly like the unfiltered overload.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbReturnTemplates.clsRalbetoDrReturnTemplates
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [ReturnTemplateID], [ReturnTemplateText]" _
                   & " FROM [ReturnTemplates]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The name-to-column mapping is the same as in GetRecord: the '@' is stripped from
                ' both ends and the rest becomes the bracketed column name.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtData As New clsRalbetoDbReturnTemplates.clsRalbetoDtReturnTemplates
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            GetDataRow = CType(dtData.Rows(0), clsRalbetoDbReturnTemplates.clsRalbetoDrReturnTemplates)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataRow: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The single-row counterpart of GetRecordLike. Parameters with String values are compared with
    ''' LIKE and all others with equality, and the first row returned by the server, or Nothing, is
    ''' the result. With a pattern such as "%" several rows may match, but only the first is kept.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbReturnTemplates.clsRalbetoDrReturnTemplates
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [ReturnTemplateID], [ReturnTemplateText]" _
                   & " FROM [ReturnTemplates]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' As in GetRecordLike, the runtime type of Value decides whether LIKE or equality
                ' is used.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtData As New clsRalbetoDbReturnTemplates.clsRalbetoDtReturnTemplates
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            GetDataRowLike = CType(dtData.Rows(0), clsRalbetoDbReturnTemplates.clsRalbetoDrReturnTemplates)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataRow: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Looks up a row by its ReturnTemplateID within the given transaction and returns the first
    ''' row with that id, or Nothing if there is none.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intReturnTemplateID As Integer) As clsRalbetoDbReturnTemplates.clsRalbetoDrReturnTemplates
        Try
            Dim strSQL As String

            strSQL = "SELECT [ReturnTemplateID], [ReturnTemplateText]" _
                   & " FROM [ReturnTemplates]" _
                   & " WHERE [ReturnTemplateID] = @ReturnTemplateID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Integer argument, so the id is sent as
                ' an int parameter.
                scCommand.Parameters.AddWithValue("@ReturnTemplateID", intReturnTemplateID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtData As New clsRalbetoDbReturnTemplates.clsRalbetoDtReturnTemplates
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            GetDataRow = CType(dtData.Rows(0), clsRalbetoDbReturnTemplates.clsRalbetoDrReturnTemplates)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataRow: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Reads every row of the table into a new typed data table within the given transaction. The
    ''' row order is left to the server.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDbReturnTemplates.clsRalbetoDtReturnTemplates
        Try
            Dim strSQL As String

            strSQL = "SELECT [ReturnTemplateID], [ReturnTemplateText]" _
                   & " FROM [ReturnTemplates]"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' The return variable is created before Fill runs, so if Fill fails partway,
                    ' the exception is what reaches the caller, not a partly filled table.
                    GetDataTable = New clsRalbetoDbReturnTemplates.clsRalbetoDtReturnTemplates
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataTable: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Like the unfiltered GetDataTable, but the rows are ordered by whatever CheckOrderBy returns
    ''' for strOrderBy. That result is appended to the SQL text as it is, not sent as a parameter.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDbReturnTemplates.clsRalbetoDtReturnTemplates
        Try
            Dim strSQL As String

            strSQL = "SELECT [ReturnTemplateID], [ReturnTemplateText]" _
                   & " FROM [ReturnTemplates]" _
                   & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsRalbetoDbReturnTemplates.clsRalbetoDtReturnTemplates
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataTable: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows that match every given parameter by equality, within the given transaction.
    ''' With no parameters, it returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbReturnTemplates.clsRalbetoDtReturnTemplates
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [ReturnTemplateID], [ReturnTemplateText]" _
                   & " FROM [ReturnTemplates]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The parameter name becomes the bracketed column name, and the same name is used
                ' as the placeholder on the right-hand side of the comparison.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' The parameters are attached after the SQL text has been built from their names,
                ' so every placeholder in the WHERE clause has a matching parameter.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTable = New clsRalbetoDbReturnTemplates.clsRalbetoDtReturnTemplates
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataTable: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the equality filter with an ordering. The WHERE clause is built first and the ORDER
    ''' BY is appended after it, which is the order SQL grammar requires.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbReturnTemplates.clsRalbetoDtReturnTemplates
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [ReturnTemplateID], [ReturnTemplateText]" _
                   & " FROM [ReturnTemplates]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Appended after the optional WHERE clause, so with no parameters the text is simply
            ' "... FROM [ReturnTemplates] ORDER BY " followed by CheckOrderBy's result.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsRalbetoDbReturnTemplates.clsRalbetoDtReturnTemplates
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataTable: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbReturnTemplates.clsRalbetoDtReturnTemplates
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [ReturnTemplateID], [ReturnTemplateText]" _
                   & " FROM [ReturnTemplates]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A string value with no wildcard characters is still compared with LIKE rather
                ' than '='.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableLike = New clsRalbetoDbReturnTemplates.clsRalbetoDtReturnTemplates
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataTable: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The LIKE filter of GetDataTableLike followed by an ORDER BY from CheckOrderBy. The WHERE
    ''' clause comes before the ORDER BY, and the ORDER BY is appended even when no parameters are
    ''' given.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbReturnTemplates.clsRalbetoDtReturnTemplates
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [ReturnTemplateID], [ReturnTemplateText]" _
                   & " FROM [ReturnTemplates]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' The sort text is added only after all filter conditions have been joined, so the
            ' conditions never end up after the ORDER BY.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableLikeSort = New clsRalbetoDbReturnTemplates.clsRalbetoDtReturnTemplates
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataTable: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a typed data table that holds the rows with the given ReturnTemplateID, or an empty
    ''' table if there are none. Unlike GetDataRow, an empty result is not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intReturnTemplateID As Integer) As clsRalbetoDbReturnTemplates.clsRalbetoDtReturnTemplates
        Try
            Dim strSQL As String

            strSQL = "SELECT [ReturnTemplateID], [ReturnTemplateText]" _
                   & " FROM [ReturnTemplates]" _
                   & " WHERE [ReturnTemplateID] = @ReturnTemplateID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' The id is bound as a parameter, so it never becomes part of the SQL text.
                scCommand.Parameters.AddWithValue("@ReturnTemplateID", intReturnTemplateID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTable = New clsRalbetoDbReturnTemplates.clsRalbetoDtReturnTemplates
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataTable: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Filters by ReturnTemplateID and then orders the matching rows by CheckOrderBy's result. The
    ''' ORDER BY is placed after the fixed WHERE clause in the same concatenation.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intReturnTemplateID As Integer) As clsRalbetoDbReturnTemplates.clsRalbetoDtReturnTemplates
        Try
            Dim strSQL As String

            strSQL = "SELECT [ReturnTemplateID], [ReturnTemplateText]" _
                   & " FROM [ReturnTemplates]" _
                   & " WHERE [ReturnTemplateID] = @ReturnTemplateID" _
                   & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@ReturnTemplateID", intReturnTemplateID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsRalbetoDbReturnTemplates.clsRalbetoDtReturnTemplates
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataTable: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Fills a new typed data set with the whole table within the given transaction. It is the
    ''' transaction-aware counterpart of calling GetRecord with no parameters.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsReturnTemplates
        Try
            Dim strSQL As String

            strSQL = "SELECT [ReturnTemplateID], [ReturnTemplateText]" _
                   & " FROM [ReturnTemplates]"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataSet = New clsRalbetoDsReturnTemplates
                    ' The rows go into the data set table named "ReturnTemplates", the same name
                    ' GetRecord uses, so both methods fill the same table.
                    sdaAdapter.Fill(GetDataSet, "ReturnTemplates")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataSet: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
    End Function

End Class
