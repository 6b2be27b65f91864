' Reads and writes rows of the SystemIssuesState table in SQL Server through ADO.NET, mapping them
' onto the typed clsDtSystemIssuesState table and clsDrSystemIssuesState row. The Update overloads
' run on a connection the caller has already opened, optionally inside the caller's
' SqlTransaction, and leave opening, committing and closing to the caller. The retrieval functions
' instead open their own connection from Connection.PcsConnectionString, fill a new typed table
' through a SqlDataAdapter and close the connection again. Several overloads build their SET or
' WHERE clause from the names of caller-supplied SqlParameter objects, so a parameter name minus
' its leading '@' must equal a column name. Database errors come back as ApplicationException
' naming the method and table, with the original exception kept as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSystemIssuesState

#Region " Constants "


#End Region

#Region " Update "
    ''' <summary>
    ''' Writes the description and active flag of one row back to the table, matching on the row's
    ''' fldSystemIssuesStateID; the ID itself is not changed. scConnection must already be open, and
    ''' since no transaction is attached, this overload cannot run on a connection that has a
    ''' pending local transaction; the transaction overloads exist for that case. The affected-row
    ''' count is discarded, so an ID with no matching row finishes without error.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrSystemIssuesState)

        Try
            Const strSQL As String = "UPDATE [SystemIssuesState] " & _
             "SET [fldSystemIssuesStateDescription] = @fldSystemIssuesStateDescription, [fldSystemIssuesStateActive] = @fldSystemIssuesStateActive " & _
            "WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID"

            Using cmCommand As New SqlCommand(strSQL, scConnection)

                ' The timeout is in seconds; a statement running longer raises a SqlException,
                ' which the outer Catch wraps.
                cmCommand.CommandTimeout = 30

                ' Values are read from the typed row through the field-name constants, so a DBNull
                ' held in the row is sent to the server as SQL NULL.
                cmCommand.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldSystemIssuesStateID)
                cmCommand.Parameters.Add("@fldSystemIssuesStateDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldSystemIssuesStateDescription)
                cmCommand.Parameters.Add("@fldSystemIssuesStateActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldSystemIssuesStateActive)

                cmCommand.ExecuteNonQuery()

            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            ' A thread abort is passed on unchanged instead of being wrapped, so it keeps its own
            ' exception type for code higher up the stack.
            Throw

        Catch ex As Exception
            ' The original exception stays reachable as InnerException; callers that catch
            ' SqlException must look there, because this level throws ApplicationException.
            Throw New System.ApplicationException("clsDbSystemIssuesState.Update: Error updating record in table ""SystemIssuesState"": " & ex.Message, ex)

        End Try

    End Sub

    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
              ByVal lngfldSystemIssuesStateID As Int64, _
              ByVal ParamArray aspParams() As SqlParameter)

        Dim strSql As String
        Dim strUpdates As New List(Of String)

        Try
            For Each spParam As SqlParameter In aspParams
                ' The name doubles as the SQL placeholder, so without the '@' the generated text
                ' would not refer to a parameter; the check stops before any SQL is sent.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Removing the leading '@' gives the bracketed column name, e.g.
                ' "@fldSystemIssuesStateDescription" becomes "[fldSystemIssuesStateDescription] =
                ' @fldSystemIssuesStateDescription".
                strUpdates.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            ' The assignments are joined with commas in the order the parameters were passed.
            strSql = "UPDATE [SystemIssuesState] SET " & String.Join(", ", strUpdates.ToArray) & " WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID"

            Using cmUpdate As New SqlCommand(strSql, scConnection)
                cmUpdate.CommandTimeout = 30
                cmUpdate.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = lngfldSystemIssuesStateID
                ' AddRange attaches the caller's own SqlParameter objects to this command; a
                ' SqlParameter can belong to one parameter collection at a time, so callers should
                ' pass new parameter objects on each call.
                cmUpdate.Parameters.AddRange(aspParams)
                cmUpdate.ExecuteNonQuery()
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.Update: Error updating record in table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same statement as the row-based update, but with the values passed in directly and the
    ''' command enlisted in stTransaction, which must belong to scConnection. The change becomes
    ''' permanent only when the caller commits, and a rollback undoes it.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
              ByVal lngfldSystemIssuesStateID As Int64, _
              ByVal strfldSystemIssuesStateDescription As String, _
              ByVal blnfldSystemIssuesStateActive As Boolean)

        Try
            Const strSQL As String = "UPDATE [SystemIssuesState] " & _
             "SET [fldSystemIssuesStateDescription] = @fldSystemIssuesStateDescription, [fldSystemIssuesStateActive] = @fldSystemIssuesStateActive " & _
             "WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID"

            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                cmCommand.CommandTimeout = 30

                ' The key is typed BigInt to match the Int64 argument; the description goes as
                ' VarChar and the flag as Bit, so True and False become 1 and 0.
                cmCommand.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = lngfldSystemIssuesStateID
                cmCommand.Parameters.Add("@fldSystemIssuesStateDescription", SqlDbType.VarChar).Value = strfldSystemIssuesStateDescription
                cmCommand.Parameters.Add("@fldSystemIssuesStateActive", SqlDbType.Bit).Value = blnfldSystemIssuesStateActive

                cmCommand.ExecuteNonQuery()

            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSystemIssuesState.Update: Error updating record in table ""SystemIssuesState"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based update enlisted in the caller's transaction; stTransaction must belong to
    ''' scConnection, and committing or rolling back stays with the caller.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrSystemIssuesState)

        Try
            Const strSQL As String = "UPDATE [SystemIssuesState] " & _
             "SET [fldSystemIssuesStateDescription] = @fldSystemIssuesStateDescription, [fldSystemIssuesStateActive] = @fldSystemIssuesStateActive " & _
             "WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID"

            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                cmCommand.CommandTimeout = 30

                ' The WHERE key comes from the row itself, so the row must carry the ID of an
                ' existing record for the update to touch anything.
                cmCommand.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldSystemIssuesStateID)
                cmCommand.Parameters.Add("@fldSystemIssuesStateDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldSystemIssuesStateDescription)
                cmCommand.Parameters.Add("@fldSystemIssuesStateActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldSystemIssuesStateActive)

                cmCommand.ExecuteNonQuery()

            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSystemIssuesState.Update: Error updating record in table ""SystemIssuesState"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Column-list update inside the caller's transaction; it builds the SET clause exactly as the
    ''' non-transaction version does, with the same '@' rule and the same attachment of the caller's
    ''' parameter objects.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
              ByVal lngfldSystemIssuesStateID As Int64, _
              ByVal ParamArray aspParams() As SqlParameter)

        Dim strSql As String
        Dim strUpdates As New List(Of String)

        Try
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strUpdates.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            strSql = "UPDATE [SystemIssuesState] SET " & String.Join(", ", strUpdates.ToArray) & " WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID"

            ' Passing stTransaction to the command is what lets it run on a connection that has an
            ' open local transaction.
            Using cmUpdate As New SqlCommand(strSql, scConnection, stTransaction)
                cmUpdate.CommandTimeout = 30
                cmUpdate.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = lngfldSystemIssuesStateID
                cmUpdate.Parameters.AddRange(aspParams)
                cmUpdate.ExecuteNonQuery()
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.Update: Error updating record in table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Sub


#End Region

#Region " Retrieve Records "


    ''' <summary>
    ''' Returns the first row of the whole table, or Nothing when the table is empty. With no WHERE
    ''' and no ORDER BY, which row comes first is not fixed by the query.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrSystemIssuesState

        Dim drSystemIssuesState As clsDrSystemIssuesState = Nothing

        Try
            Const strSQL As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

            ' This connection is separate from any connection a caller may be using for the Update
            ' overloads, so the read runs outside that caller's transaction.
            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)

                cnConnection.Open()
                Using cmMySqlCommand As New SqlCommand(strSQL, cnConnection)

                    cmMySqlCommand.CommandTimeout = 30

                    Using daMySqlDataAdapter As New SqlDataAdapter(cmMySqlCommand)
                        Using dtSystemIssuesState As New clsDtSystemIssuesState()

                            ' Fill maps the result columns onto the typed table's columns by name.
                            daMySqlDataAdapter.Fill(dtSystemIssuesState)

                            If dtSystemIssuesState.Rows.Count > 0 Then
                                ' Rows(0) is assigned straight to the typed row variable; when no
                                ' rows came back the variable stays Nothing.
                                drSystemIssuesState = dtSystemIssuesState.Rows(0)
                            End If

                        End Using

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSystemIssuesState.GetDataRow: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)

        End Try

        Return drSystemIssuesState

    End Function

    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrSystemIssuesState

        Dim drSystemIssuesState As clsDrSystemIssuesState = Nothing

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim strWhere As New List(Of String)

            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] " & _
             "FROM [SystemIssuesState]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name to form the column name; the
                ' untrimmed name stays as the placeholder.
                strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If strWhere.Count > 0 Then
                ' Join is the Visual Basic string function; each condition is joined with " AND ",
                ' so a row must satisfy them all.
                strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If

            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)

                cnConnection.Open()
                Using cmMySqlCommand As New SqlCommand(strSQL, cnConnection)

                    cmMySqlCommand.CommandTimeout = 30

                    ' The caller's parameter objects become this command's parameters, so their
                    ' values fill the placeholders written into the WHERE text above.
                    cmMySqlCommand.Parameters.AddRange(aspParams)

                    Using daMySqlDataAdapter As New SqlDataAdapter(cmMySqlCommand)
                        Using dtSystemIssuesState As New clsDtSystemIssuesState()

                            daMySqlDataAdapter.Fill(dtSystemIssuesState)

                            If dtSystemIssuesState.Rows.Count > 0 Then
                                drSystemIssuesState = dtSystemIssuesState.Rows(0)
                            End If

                        End Using

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSystemIssuesState.GetDataRow: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)

        End Try

        Return drSystemIssuesState

    End Function

    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrSystemIssuesState

        Dim drSystemIssuesState As clsDrSystemIssuesState = Nothing

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim strWhere As New List(Of String)


            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] " & _
             "FROM [SystemIssuesState]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the value's runtime type: a Boolean, an Int64, DBNull or
                ' Nothing is not a String, so those fall to the equality branch.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If

            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)

                cnConnection.Open()
                Using cmMySqlCommand As New SqlCommand(strSQL, cnConnection)

                    cmMySqlCommand.CommandTimeout = 30

                    cmMySqlCommand.Parameters.AddRange(aspParams)

                    Using daMySqlDataAdapter As New SqlDataAdapter(cmMySqlCommand)
                        Using dtSystemIssuesState As New clsDtSystemIssuesState()

                            daMySqlDataAdapter.Fill(dtSystemIssuesState)

                            If dtSystemIssuesState.Rows.Count > 0 Then
                                drSystemIssuesState = dtSystemIssuesState.Rows(0)
                            End If

                        End Using

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSystemIssuesState.GetDataRow: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)

        End Try

        Return drSystemIssuesState

    End Function

    ''' <summary>
    ''' Looks up one row by its ID and returns it, or Nothing when no row has that ID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal lngfldSystemIssuesStateID As Int64) As clsDrSystemIssuesState

        Dim drSystemIssuesState As clsDrSystemIssuesState = Nothing

        Try
            Const strSQL As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState] WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID"

            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)

                cnConnection.Open()
                Using cmMySqlCommand As New SqlCommand(strSQL, cnConnection)

                    cmMySqlCommand.CommandTimeout = 30

                    ' AddWithValue infers the SQL type from the Int64 argument, giving BigInt as
                    ' the explicit Add calls in the Update overloads do.
                    cmMySqlCommand.Parameters.AddWithValue("@fldSystemIssuesStateID", lngfldSystemIssuesStateID)

                    Using daMySqlDataAdapter As New SqlDataAdapter(cmMySqlCommand)
                        Using dtSystemIssuesState As New clsDtSystemIssuesState()

                            daMySqlDataAdapter.Fill(dtSystemIssuesState)

                            If dtSystemIssuesState.Rows.Count > 0 Then
                                drSystemIssuesState = dtSystemIssuesState.Rows(0)
                            End If

                        End Using

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSystemIssuesState.GetDataRow: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)

        End Try

        Return drSystemIssuesState

    End Function


    ''' <summary>
    ''' Returns every row of the table in the order the server sends them; an empty table yields an
    ''' empty typed table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtSystemIssuesState

        Dim dtSystemIssuesState As clsDtSystemIssuesState

        Try
            Const strSQL As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)

                cnConnection.Open()
                Using cmMySqlCommand As New SqlCommand(strSQL, cnConnection)

                    cmMySqlCommand.CommandTimeout = 30

                    Using daMySqlDataAdapter As New SqlDataAdapter(cmMySqlCommand)

                        ' The variable is assigned only on the success path; when an exception
                        ' occurs the method throws, so the unassigned variable is not returned.
                        dtSystemIssuesState = New clsDtSystemIssuesState()

                        daMySqlDataAdapter.Fill(dtSystemIssuesState)

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSystemIssuesState.GetDataTable: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)

        End Try

        Return dtSystemIssuesState

    End Function

    ''' <summary>
    ''' Returns the whole table sorted by strOrderBy, e.g. "[fldSystemIssuesStateDescription] DESC".
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtSystemIssuesState

        Dim dtSystemIssuesState As clsDtSystemIssuesState

        Try
            ' ORDER BY column text cannot be passed as a SqlParameter, so it is concatenated into
            ' the SQL; CheckOrderBy runs first, and an exception from it stops the method before
            ' any connection is opened.
            CheckOrderBy(strOrderBy)
            Dim strSQL As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState] ORDER BY " & strOrderBy

            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)

                cnConnection.Open()
                Using cmMySqlCommand As New SqlCommand(strSQL, cnConnection)

                    cmMySqlCommand.CommandTimeout = 30

                    Using daMySqlDataAdapter As New SqlDataAdapter(cmMySqlCommand)

                        dtSystemIssuesState = New clsDtSystemIssuesState()

                        daMySqlDataAdapter.Fill(dtSystemIssuesState)

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSystemIssuesState.GetDataTable: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)

        End Try

        Return dtSystemIssuesState

    End Function

    ''' <summary>
    ''' Returns every row matching all the parameters, combined with AND, or the whole table when
    ''' none are passed; no matches give an empty table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtSystemIssuesState

        Dim dtSystemIssuesState As clsDtSystemIssuesState

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim strWhere As New List(Of String)

            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] " & _
             "FROM [SystemIssuesState]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If

            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)

                cnConnection.Open()
                Using cmMySqlCommand As New SqlCommand(strSQL, cnConnection)

                    cmMySqlCommand.CommandTimeout = 30

                    cmMySqlCommand.Parameters.AddRange(aspParams)

                    Using daMySqlDataAdapter As New SqlDataAdapter(cmMySqlCommand)

                        dtSystemIssuesState = New clsDtSystemIssuesState()

                        daMySqlDataAdapter.Fill(dtSystemIssuesState)

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSystemIssuesState.GetDataTable: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)

        End Try

        Return dtSystemIssuesState

    End Function

    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtSystemIssuesState

        Dim dtSystemIssuesState As clsDtSystemIssuesState

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim strWhere As New List(Of String)

            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] " & _
             "FROM [SystemIssuesState]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If
            ' CheckOrderBy runs after the WHERE text is built but before the connection is opened,
            ' so a failure there costs no round trip to the server.
            CheckOrderBy(strOrderBy)
            strSQL &= " ORDER BY " & strOrderBy

            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)

                cnConnection.Open()
                Using cmMySqlCommand As New SqlCommand(strSQL, cnConnection)

                    cmMySqlCommand.CommandTimeout = 30

                    cmMySqlCommand.Parameters.AddRange(aspParams)

                    Using daMySqlDataAdapter As New SqlDataAdapter(cmMySqlCommand)

                        dtSystemIssuesState = New clsDtSystemIssuesState()

                        daMySqlDataAdapter.Fill(dtSystemIssuesState)

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSystemIssuesState.GetDataTable: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)

        End Try

        Return dtSystemIssuesState

    End Function


    ''' <summary>
    ''' Table version of GetDataRowLike: string values use LIKE with caller-supplied wildcards and
    ''' other values use equality, combined with AND; no parameters return the whole table.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtSystemIssuesState

        Dim dtSystemIssuesState As clsDtSystemIssuesState

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim strWhere As New List(Of String)

            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] " & _
             "FROM [SystemIssuesState]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' As in GetDataRowLike, DBNull and Nothing values are not Strings and so are
                ' compared with "=".
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If

            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)

                cnConnection.Open()
                Using cmMySqlCommand As New SqlCommand(strSQL, cnConnection)

                    cmMySqlCommand.CommandTimeout = 30

                    cmMySqlCommand.Parameters.AddRange(aspParams)

                    Using daMySqlDataAdapter As New SqlDataAdapter(cmMySqlCommand)

                        dtSystemIssuesState = New clsDtSystemIssuesState()

                        daMySqlDataAdapter.Fill(dtSystemIssuesState)

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSystemIssuesState.GetDataTable: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)

        End Try

        Return dtSystemIssuesState

    End Function


#End Region

End Class
