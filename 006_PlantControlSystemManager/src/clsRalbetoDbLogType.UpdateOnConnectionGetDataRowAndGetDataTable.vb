Partial Friend NotInheritable Class clsRalbetoDbLogType
#Region "Constants used for working with the LogType table in the Ralbeto database"
#End Region

#Region "Friend subs and functions for working with the LogType table in the Ralbeto database"
#Region "Update table LogType"
    ''' <summary>
    ''' Updates only the columns named by aspParams on the row whose fldLogTypeID equals
    ''' intfldLogTypeID, on the caller's connection and without a transaction. The connection must
    ''' already be open, because ExecuteNonQuery runs directly on it. The affected-row count is
    ''' discarded, so an ID that matches nothing completes without error.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                                       ByVal intfldLogTypeID As Integer, _
                                       ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim strSQL As String
        Dim aList As New List(Of String)

        Try
            ' Make sure all parameters have leading '@'
            For Each p As SqlClient.SqlParameter In aspParams
                ' A name without '@' would produce a column reference that matches no placeholder,
                ' so it is rejected before any SQL is built. This ApplicationException is itself
                ' caught by the handler below and wrapped a second time, so its text follows the
                ' "clsRalbetoDbLogType.Update:" prefix.
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                Else
                    ' TrimStart removes only leading '@' characters. For example,
                    ' "@fldLogTypeDescription" yields "[fldLogTypeDescription] =
                    ' @fldLogTypeDescription".
                    aList.Add("[" & p.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & p.ParameterName)
                End If
            Next p
            ' With two parameters the text is "UPDATE [LogType] SET [fldLogTypeDescription] =
            ' @fldLogTypeDescription, [fldLogTypeActive] = @fldLogTypeActive WHERE [fldLogTypeID]
            ' = @fldLogTypeID". With none, the SET list is empty and the server rejects the
            ' statement, which surfaces as a wrapped ApplicationException.
            strSQL = "UPDATE [LogType] SET " & String.Join(", ", aList.ToArray) & " WHERE [fldLogTypeID] = @fldLogTypeID"
            Using cmdUpdate As New SqlClient.SqlCommand(strSQL, scConnection)
                ' CommandTimeout is in seconds; a statement that runs longer than 15 seconds
                ' raises a SqlException, which the handler below wraps.
                cmdUpdate.CommandTimeout = 15
                ' The key parameter is always added here, so callers pass only the columns they
                ' want to change.
                cmdUpdate.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = intfldLogTypeID
                ' AddRange attaches the caller's SqlParameter objects to this command's
                ' collection. ADO.NET refuses a parameter already held by another command's
                ' collection, so instances passed to one call cannot be passed again to another.
                cmdUpdate.Parameters.AddRange(aspParams)
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as it is, so a thread abort is not disguised as a
            ' data error by the wrapping handler below.
            Throw
        Catch ex As Exception
            ' The original exception stays as InnerException, and its message is appended after
            ' the method and table name, so the server's own error text is still visible to the
            ' caller.
            Throw New ApplicationException("clsRalbetoDbLogType.Update: Error updating record in table ""LogType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets both non-key columns of one row inside the caller's transaction. stTransaction must
    ''' belong to scConnection, and scConnection must be open.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
                                       ByVal intfldLogTypeID As Integer, _
                                       ByVal strfldLogTypeDescription As String, _
                                       ByVal blnfldLogTypeActive As Boolean)
        Dim strSQL As String

        Try
            strSQL = "UPDATE [LogType] SET " & _
                     "[fldLogTypeDescription] = @fldLogTypeDescription, " & _
                     "[fldLogTypeActive] = @fldLogTypeActive " & _
                     "WHERE [fldLogTypeID] = @fldLogTypeID"
            Using adoUpdate As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                adoUpdate.CommandTimeout = 15
                adoUpdate.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = intfldLogTypeID
                ' VarChar with no explicit size lets the provider size the parameter from the
                ' length of the string passed in.
                adoUpdate.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = strfldLogTypeDescription
                ' The Boolean is sent as a Bit: True as 1 and False as 0.
                adoUpdate.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = blnfldLogTypeActive
                adoUpdate.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.Update: Error updating record in table ""LogType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the description and active flag held in drRow back to the row with the same
    ''' fldLogTypeID, inside the caller's transaction. The key is read from the row itself, so
    ''' changing the ID in drRow targets a different database row rather than renaming one.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsRalbetoDrLogType)
        Dim strSQL As String

        Try
            strSQL = "UPDATE [LogType] SET " & _
                     "[fldLogTypeDescription] = @fldLogTypeDescription, " & _
                     "[fldLogTypeActive] = @fldLogTypeActive " & _
                     "WHERE [fldLogTypeID] = @fldLogTypeID"
            Using adoUpdate As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                adoUpdate.CommandTimeout = 15
                ' Values are read by the field-name constants of this class and passed as Object,
                ' so a DBNull in the row is sent to the server as NULL.
                adoUpdate.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = drRow(clsRalbetoDbLogType.FieldNamefldLogTypeID)
                adoUpdate.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = drRow(clsRalbetoDbLogType.FieldNamefldLogTypeDescription)
                adoUpdate.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = drRow(clsRalbetoDbLogType.FieldNamefldLogTypeActive)
                adoUpdate.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.Update: Error updating record in table ""LogType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional form of the column-list Update above: the SET list is built the same way from
    ''' aspParams, and the command joins stTransaction. That transaction must belong to the open
    ''' scConnection, so the change commits or rolls back together with the caller's other work.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
                                       ByVal intfldLogTypeID As Integer, _
                                       ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim strSQL As String
        Dim aList As New List(Of String)

        Try
            ' Make sure all parameters have leading '@'
            For Each p As SqlClient.SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                Else
                    aList.Add("[" & p.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & p.ParameterName)
                End If
            Next p
            ' Same SQL shape as the non-transactional overload; an empty aspParams again leaves an
            ' empty SET list, which the server rejects.
            strSQL = "UPDATE [LogType] SET " & String.Join(", ", aList.ToArray) & " WHERE [fldLogTypeID] = @fldLogTypeID"
            Using cmdUpdate As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdUpdate.CommandTimeout = 15
                cmdUpdate.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = intfldLogTypeID
                cmdUpdate.Parameters.AddRange(aspParams)
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.Update: Error updating record in table ""LogType"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Retrieve single row from table LogType"
    ''' <summary>
    ''' Returns the first row the server hands back from an unfiltered SELECT of LogType, or Nothing
    ''' when the table is empty. There is no ORDER BY, so which row comes first is up to the server.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsRalbetoDrLogType
        Dim drFound As clsRalbetoDrLogType = Nothing

        Try
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] " & _
                                   "FROM [LogType]"
            ' Each read opens its own connection from the shared connection string, so reads run
            ' outside any transaction a caller holds open for Update.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using adoSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    adoSelect.CommandTimeout = 15
                    Using adpSelect As New SqlClient.SqlDataAdapter(adoSelect)
                        Using dtFound As New clsRalbetoDtLogType
                            adpSelect.Fill(dtFound)
                            ' The table is filled with every returned row, but only the first is
                            ' cast to the typed row class and kept.
                            If dtFound.Rows.Count > 0 Then drFound = CType(dtFound.Rows(0), clsRalbetoDrLogType)
                        End Using
                    End Using
                End Using
                ' If anything above throws, Close is skipped, but the Using block still disposes
                ' the connection.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataRow: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

        Return drFound
    End Function

    ''' <summary>
    ''' Returns the first row that matches all supplied equality filters, or Nothing when none
    ''' match. With no parameters no WHERE clause is added, and it behaves like the parameterless
    ''' GetDataRow.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrLogType
        Dim drFound As clsRalbetoDrLogType = Nothing

        Try
            Dim strSQL As String
            Dim sp As SqlClient.SqlParameter
            Dim aList As New List(Of String)

            strSQL = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] " & _
                     "FROM [LogType]"
            For Each p As SqlClient.SqlParameter In aspParams
                sp = p
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    ' Trim strips '@' from both ends of the name, unlike the TrimStart in Update;
                    ' "@fldLogTypeID" gives "[fldLogTypeID] = @fldLogTypeID".
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next p
            ' Two filters give "... FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID AND
            ' [fldLogTypeActive] = @fldLogTypeActive". A parameter whose Value is DBNull is
            ' compared with "=", so under the default ANSI_NULLS setting it matches no row.
            If aList.Count > 0 Then strSQL += " WHERE " & Join(aList.ToArray, " AND ")
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using adoSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    adoSelect.CommandTimeout = 15
                    ' The same parameter objects named in the WHERE text are attached here, so
                    ' each placeholder receives its value; they become owned by this command's
                    ' collection.
                    adoSelect.Parameters.AddRange(aspParams)
                    Using adpSelect As New SqlClient.SqlDataAdapter(adoSelect)
                        Using dtFound As New clsRalbetoDtLogType
                            adpSelect.Fill(dtFound)
                            If dtFound.Rows.Count > 0 Then drFound = CType(dtFound.Rows(0), clsRalbetoDrLogType)
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataRow: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

        Return drFound
    End Function

    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrLogType
        Dim drFound As clsRalbetoDrLogType = Nothing

        Try
            Dim strSQL As String
            Dim sp As SqlClient.SqlParameter
            Dim aList As New List(Of String)

            strSQL = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] " & _
                     "FROM [LogType]"
            For Each p As SqlClient.SqlParameter In aspParams
                sp = p
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    ' Only String values get LIKE. Integer, Boolean, DBNull and a Nothing Value
                    ' all fall through to "=", because TypeOf Nothing Is String is False.
                    If TypeOf (sp.Value) Is String Then
                        ' A string without wildcards still goes through LIKE, so any '%', '_' or
                        ' '[' inside it acts as a pattern character rather than a literal.
                        aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                    Else
                        aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                    End If
                End If
            Next p
            If aList.Count > 0 Then strSQL += " WHERE " & Join(aList.ToArray, " AND ")
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using adoSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    adoSelect.CommandTimeout = 15
                    adoSelect.Parameters.AddRange(aspParams)
                    Using adpSelect As New SqlClient.SqlDataAdapter(adoSelect)
                        Using dtFound As New clsRalbetoDtLogType
                            adpSelect.Fill(dtFound)
                            ' Only the first match is returned; with a broad pattern and no ORDER
                            ' BY, which of several matching rows that is can vary.
                            If dtFound.Rows.Count > 0 Then drFound = CType(dtFound.Rows(0), clsRalbetoDrLogType)
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataRow: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

        Return drFound
    End Function

    ''' <summary>
    ''' Looks up one row by its key and returns Nothing when the ID does not exist.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal intfldLogTypeID As Integer) As clsRalbetoDrLogType
        Dim drFound As clsRalbetoDrLogType = Nothing

        Try
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] " & _
                                   "FROM [LogType] " & _
                                   "WHERE [fldLogTypeID] = @fldLogTypeID"
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using adoSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    adoSelect.CommandTimeout = 15
                    ' AddWithValue infers an Int parameter type from the Integer argument.
                    adoSelect.Parameters.AddWithValue("@fldLogTypeID", intfldLogTypeID)
                    Using adpSelect As New SqlClient.SqlDataAdapter(adoSelect)
                        Using dtFound As New clsRalbetoDtLogType
                            adpSelect.Fill(dtFound)
                            If dtFound.Rows.Count > 0 Then drFound = CType(dtFound.Rows(0), clsRalbetoDrLogType)
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataRow: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

        Return drFound
    End Function

#End Region

#Region "Retrieve all rows from table LogType"
    ''' <summary>
    ''' Returns every LogType row in a new clsRalbetoDtLogType. An empty table gives an empty
    ''' result, not Nothing, and the caller owns the returned table because this method does not
    ''' dispose it.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsRalbetoDtLogType
        Dim dtFound As clsRalbetoDtLogType
        Try
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] " & _
                                   "FROM [LogType]"
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using adoSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    adoSelect.CommandTimeout = 15
                    Using adpSelect As New SqlClient.SqlDataAdapter(adoSelect)
                        ' The table is created only after the connection opens; if an earlier step
                        ' throws, the handler rethrows, so an unassigned dtFound is never
                        ' returned.
                        dtFound = New clsRalbetoDtLogType
                        adpSelect.Fill(dtFound)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

        Return dtFound
    End Function

    ''' <summary>
    ''' Returns all rows sorted by the text OrderByTerm produces from strOrderBy. That text is
    ''' concatenated into the SQL rather than bound, because a SqlParameter can supply only a value,
    ''' not a column name to sort by.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtLogType
        Dim dtFound As clsRalbetoDtLogType
        Try
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] " & _
                                   "FROM [LogType] " & _
                                   "ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using adoSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    adoSelect.CommandTimeout = 15
                    Using adpSelect As New SqlClient.SqlDataAdapter(adoSelect)
                        dtFound = New clsRalbetoDtLogType
                        adpSelect.Fill(dtFound)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

        Return dtFound
    End Function

    ''' <summary>
    ''' Returns every row matching all supplied equality filters, with the WHERE clause built
    ''' exactly as in the filtered GetDataRow. With no parameters it returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtLogType
        Dim dtFound As clsRalbetoDtLogType
        Try
            Dim strSQL As String
            Dim sp As SqlClient.SqlParameter
            Dim aList As New List(Of String)

            strSQL = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] " & _
                     "FROM [LogType]"
            For Each p As SqlClient.SqlParameter In aspParams
                sp = p
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next p
            If aList.Count > 0 Then strSQL += " WHERE " & Join(aList.ToArray, " AND ")
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using adoSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    adoSelect.CommandTimeout = 15
                    ' Placeholders in the WHERE text and the attached parameters come from the
                    ' same array, so their names always correspond.
                    adoSelect.Parameters.AddRange(aspParams)
                    Using adpSelect As New SqlClient.SqlDataAdapter(adoSelect)
                        dtFound = New clsRalbetoDtLogType
                        adpSelect.Fill(dtFound)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

        Return dtFound
    End Function

    ''' <summary>
    ''' Combines the equality filters of GetDataTable with the ORDER BY of GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtLogType
        Dim dtFound As clsRalbetoDtLogType
        Try
            Dim strSQL As String
            Dim sp As SqlClient.SqlParameter
            Dim aList As New List(Of String)

            strSQL = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] " & _
                     "FROM [LogType]"
            For Each p As SqlClient.SqlParameter In aspParams
                sp = p
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next p
            If aList.Count > 0 Then strSQL += " WHERE " & Join(aList.ToArray, " AND ")
            ' Appended after the optional WHERE so the clauses are always in the order SELECT,
            ' FROM, WHERE, ORDER BY; reversing the two appends would produce invalid SQL.
            strSQL += " ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using adoSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    adoSelect.CommandTimeout = 15
                    adoSelect.Parameters.AddRange(aspParams)
                    Using adpSelect As New SqlClient.SqlDataAdapter(adoSelect)
                        dtFound = New clsRalbetoDtLogType
                        adpSelect.Fill(dtFound)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

        Return dtFound
    End Function

    ''' <summary>
    ''' Returns all rows matching the filters, with String values compared by LIKE and all other
    ''' values by "=", as in GetDataRowLike.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtLogType
        Dim dtFound As clsRalbetoDtLogType
        Try
            Dim strSQL As String
            Dim sp As SqlClient.SqlParameter
            Dim aList As New List(Of String)

            strSQL = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] " & _
                     "FROM [LogType]"
            For Each p As SqlClient.SqlParameter In aspParams
                sp = p
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    ' Example: "@fldLogTypeDescription" = "%Alarm%" and "@fldLogTypeActive" = True
                    ' give "WHERE [fldLogTypeDescription] LIKE @fldLogTypeDescription AND
                    ' [fldLogTypeActive] = @fldLogTypeActive".
                    If TypeOf (sp.Value) Is String Then
                        aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                    Else
                        aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                    End If
                End If
            Next p
            If aList.Count > 0 Then strSQL += " WHERE " & Join(aList.ToArray, " AND ")
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using adoSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    adoSelect.CommandTimeout = 15
                    adoSelect.Parameters.AddRange(aspParams)
                    Using adpSelect As New SqlClient.SqlDataAdapter(adoSelect)
                        dtFound = New clsRalbetoDtLogType
                        adpSelect.Fill(dtFound)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

        Return dtFound
    End Function

    ''' <summary>
    ''' Sorted form of GetDataTableLike: the same LIKE and "=" filters, followed by the ORDER BY
    ''' that OrderByTerm(strOrderBy) returns.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtLogType
        Dim dtFound As clsRalbetoDtLogType
        Try
            Dim strSQL As String
            Dim sp As SqlClient.SqlParameter
            Dim aList As New List(Of String)

            strSQL = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] " & _
                     "FROM [LogType]"
            For Each p As SqlClient.SqlParameter In aspParams
                sp = p
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    If TypeOf (sp.Value) Is String Then
                        aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                    Else
                        aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                    End If
                End If
            Next p
            If aList.Count > 0 Then strSQL += " WHERE " & Join(aList.ToArray, " AND ")
            ' With no parameters the statement is just the full SELECT plus ORDER BY, so every row
            ' comes back sorted.
            strSQL += " ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using adoSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    adoSelect.CommandTimeout = 15
                    adoSelect.Parameters.AddRange(aspParams)
                    Using adpSelect As New SqlClient.SqlDataAdapter(adoSelect)
                        dtFound = New clsRalbetoDtLogType
                        adpSelect.Fill(dtFound)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

        Return dtFound
    End Function

    ''' <summary>
    ''' Returns a table holding the row with the given key, or an empty table when the ID is
    ''' unknown; unlike GetDataRow(Integer), the result is never Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal intfldLogTypeID As Integer) As clsRalbetoDtLogType
        Dim dtFound As clsRalbetoDtLogType
        Try
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] " & _
                                   "FROM [LogType] " & _
                                   "WHERE [fldLogTypeID] = @fldLogTypeID"
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using adoSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    adoSelect.CommandTimeout = 15
                    ' As in GetDataRow(Integer), the Int parameter type is inferred from the
                    ' Integer argument.
                    adoSelect.Parameters.AddWithValue("@fldLogTypeID", intfldLogTypeID)
                    Using adpSelect As New SqlClient.SqlDataAdapter(adoSelect)
                        dtFound = New clsRalbetoDtLogType
                        adpSelect.Fill(dtFound)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

        Return dtFound
    End Function

#End Region

#End Region

End Class
