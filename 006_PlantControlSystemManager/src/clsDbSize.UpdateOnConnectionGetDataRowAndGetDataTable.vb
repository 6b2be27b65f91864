' Reads and writes rows of the SQL Server table Size, whose columns are fldSizeID,
' fldSizeDescription, fldSizeActive and fldSizeValue. The Update overloads each run one
' parameterized UPDATE keyed on fldSizeID. They use a connection the caller supplies and, in the
' transaction forms, the caller's transaction, so the caller owns opening, committing and closing.
' The GetDataRow and GetDataTable families each open their own connection from
' Connection.PcsConnectionString and fill a new clsDtSize through a SqlDataAdapter. They then
' return either its first row or the whole table. The ParamArray overloads turn each parameter's
' name, minus its leading '@', into a column name, so callers pick columns by naming parameters
' after them. Every method rethrows ThreadAbortException as is and wraps any other failure in an
' ApplicationException that keeps the original as InnerException.
Partial Friend NotInheritable Class clsDbSize

#Region "Collection Class Update"
    '******************************************************************************
    ' Collection Class Database Access Methods to Update Records 
    '******************************************************************************

    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                   ByVal lngfldSizeID As Long, _
                   ByVal strfldSizeDescription As String, _
                   ByVal blnfldSizeActive As Boolean, _
                   ByVal decfldSizeValue As Nullable(Of Decimal))
        ' Overwrites the three data columns of the row whose fldSizeID matches. scConnection must
        ' already be open, because ExecuteNonQuery does not open it. The affected-row count is
        ' discarded, so an ID that matches no row finishes without error.
        Try
            ' All three non-key columns are always written. A caller changing only one must pass
            ' the current values of the others, or use the ParamArray overload instead.
            Dim strCommand = "UPDATE [Size] " & _
                "SET [fldSizeDescription] = @fldSizeDescription, [fldSizeActive] = @fldSizeActive, " & _
                "[fldSizeValue] = @fldSizeValue WHERE [fldSizeID] = @fldSizeID"

            Using cmdUpdate As New SqlClient.SqlCommand(strCommand, scConnection)
                ' Thirty seconds before the command is abandoned with a timeout error, which the
                ' general catch below wraps like any other failure.
                cmdUpdate.CommandTimeout = 30
                cmdUpdate.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = lngfldSizeID
                cmdUpdate.Parameters.Add("@fldSizeDescription", SqlDbType.VarChar).Value = strfldSizeDescription
                cmdUpdate.Parameters.Add("@fldSizeActive", SqlDbType.Bit).Value = blnfldSizeActive
                ' A missing value has to be sent as DBNull.Value to write SQL NULL. SqlClient
                ' treats a parameter whose Value is Nothing as not supplied, and the statement
                ' then fails.
                If Not decfldSizeValue.HasValue Then
                    cmdUpdate.Parameters.Add("@fldSizeValue", SqlDbType.Money).Value = DBNull.Value

                Else
                    cmdUpdate.Parameters.Add("@fldSizeValue", SqlDbType.Money).Value = decfldSizeValue
                End If

                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that an aborting thread is not turned into an
            ' ApplicationException by the general catch that follows.
            Throw
        Catch ex As Exception
            ' Wraps SQL errors, timeouts and anything else, prefixing the method and table name.
            ' The original exception is kept as InnerException for diagnosis.
            Throw New ApplicationException("clsDbSize.Update: Error updating record in table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same UPDATE as the first overload, but the four values come from the typed row, read through
    ''' the FieldName constants. A DBNull held in the row passes straight through as SQL NULL, so no
    ''' HasValue test is needed. The row's current fldSizeID cell picks the target record, so
    ''' editing that cell retargets the update rather than changing the key.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                  ByVal drRow As clsDbSize.clsDrSize)
        Try
            Dim strCommand = "UPDATE [Size] " & _
                "SET [fldSizeDescription] = @fldSizeDescription, [fldSizeActive] = @fldSizeActive, " & _
                "[fldSizeValue] = @fldSizeValue WHERE [fldSizeID] = @fldSizeID"

            Using cmdUpdate As New SqlClient.SqlCommand(strCommand, scConnection)
                cmdUpdate.CommandTimeout = 30
                cmdUpdate.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = drRow(FieldNamefldSizeID)
                cmdUpdate.Parameters.Add("@fldSizeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSizeDescription)
                cmdUpdate.Parameters.Add("@fldSizeActive", SqlDbType.Bit).Value = drRow(FieldNamefldSizeActive)
                cmdUpdate.Parameters.Add("@fldSizeValue", SqlDbType.Money).Value = drRow(FieldNamefldSizeValue)

                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.Update: Error updating record in table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                    ByVal lngfldSizeID As Long, _
                    ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Collects one "[column] = @name" clause per parameter, in argument order.
        Dim lstrColumnValues As New List(Of String)
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Names must start with '@' because the same text serves both as the SQL
                ' placeholder and, without the '@', as the column name. A bad name throws before
                ' any SQL is sent, and the catch below wraps that exception as well.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' TrimStart drops the leading '@', so "@fldSizeValue" becomes column
                    ' fldSizeValue. The name is bracketed but not otherwise checked, so it has to
                    ' be a real column of Size.
                    lstrColumnValues.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Clauses are joined with ", ". With parameters @fldSizeDescription and @fldSizeValue,
            ' the SET part reads "[fldSizeDescription] = @fldSizeDescription, [fldSizeValue] =
            ' @fldSizeValue".
            Dim strSqlCommand = "UPDATE [Size] SET " & String.Join(", ", lstrColumnValues.ToArray) & " WHERE [fldSizeID] = @fldSizeID"

            Using cmdUpdate As New SqlClient.SqlCommand(strSqlCommand, scConnection)
                cmdUpdate.CommandTimeout = 30
                ' The key always comes from lngfldSizeID. Callers must not also pass a parameter
                ' named @fldSizeID, or the command would carry that name twice.
                cmdUpdate.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = lngfldSizeID
                ' The caller's parameter objects are attached to this command. A SqlParameter can
                ' belong to only one SqlParameterCollection, so callers should build new parameter
                ' objects for each call instead of reusing them.
                cmdUpdate.Parameters.AddRange(aspParams)

                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.Update: Error updating record in table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transaction form of the first overload. Passing stTransaction to the command constructor
    ''' enlists the command, which SqlClient requires while the connection has a pending local
    ''' transaction. The change becomes permanent only when the caller commits, and stTransaction
    ''' must belong to scConnection.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
         ByVal stTransaction As SqlClient.SqlTransaction, _
         ByVal lngfldSizeID As Long, _
         ByVal strfldSizeDescription As String, _
         ByVal blnfldSizeActive As Boolean, _
         ByVal decfldSizeValue As Nullable(Of Decimal))
        Try
            Dim strCommand = "UPDATE [Size] " & _
                "SET [fldSizeDescription] = @fldSizeDescription, [fldSizeActive] = @fldSizeActive, " & _
                "[fldSizeValue] = @fldSizeValue WHERE [fldSizeID] = @fldSizeID"

            Using cmdUpdate As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                cmdUpdate.CommandTimeout = 30
                cmdUpdate.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = lngfldSizeID
                cmdUpdate.Parameters.Add("@fldSizeDescription", SqlDbType.VarChar).Value = strfldSizeDescription
                cmdUpdate.Parameters.Add("@fldSizeActive", SqlDbType.Bit).Value = blnfldSizeActive
                If Not decfldSizeValue.HasValue Then
                    cmdUpdate.Parameters.Add("@fldSizeValue", SqlDbType.Money).Value = DBNull.Value

                Else
                    cmdUpdate.Parameters.Add("@fldSizeValue", SqlDbType.Money).Value = decfldSizeValue
                End If

                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.Update: Error updating record in table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transaction form of the row-based overload. A rollback by the caller undoes this write
    ''' together with the rest of the transaction.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                   ByVal stTransaction As SqlClient.SqlTransaction, _
                   ByVal drRow As clsDbSize.clsDrSize)
        Try
            Dim strCommand = "UPDATE [Size] " & _
                "SET [fldSizeDescription] = @fldSizeDescription, [fldSizeActive] = @fldSizeActive, " & _
                "[fldSizeValue] = @fldSizeValue WHERE [fldSizeID] = @fldSizeID"

            Using cmdUpdate As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                cmdUpdate.CommandTimeout = 30
                cmdUpdate.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = drRow(FieldNamefldSizeID)
                cmdUpdate.Parameters.Add("@fldSizeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSizeDescription)
                cmdUpdate.Parameters.Add("@fldSizeActive", SqlDbType.Bit).Value = drRow(FieldNamefldSizeActive)
                cmdUpdate.Parameters.Add("@fldSizeValue", SqlDbType.Money).Value = drRow(FieldNamefldSizeValue)

                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.Update: Error updating record in table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transaction form of the column-list overload. The same '@' naming rule, the key taken from
    ''' lngfldSizeID and the one-use parameter objects all apply here.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
          ByVal stTransaction As SqlClient.SqlTransaction, _
         ByVal lngfldSizeID As Long, _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Dim lstrColumnValues As New List(Of String)
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstrColumnValues.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next
            Dim strSqlCommand = "UPDATE [Size] SET " & String.Join(", ", lstrColumnValues.ToArray) & " WHERE [fldSizeID] = @fldSizeID"

            Using cmdUpdate As New SqlClient.SqlCommand(strSqlCommand, scConnection, stTransaction)
                cmdUpdate.CommandTimeout = 30
                cmdUpdate.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = lngfldSizeID
                cmdUpdate.Parameters.AddRange(aspParams)

                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.Update: Error updating record in table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Collection Class GetDataRow"
    '******************************************************************************
    ' Collection Class Database Access Methods to Select a Single Record 
    ' for a Collection Object
    '******************************************************************************

    Friend Shared Function GetDataRow() _
                  As clsDbSize.clsDrSize

        ' Stays Nothing when the query returns no rows, which is how callers tell that nothing was
        ' found.
        Dim drReturn As clsDbSize.clsDrSize = Nothing

        Try
            ' No WHERE and no ORDER BY, so the whole table is fetched only to keep its first row.
            ' Which row comes first is up to the server.
            Dim strSqlStatement As String = "SELECT " & _
            "[fldSizeID], " & _
            "[fldSizeDescription], " & _
            "[fldSizeActive], " & _
            "[fldSizeValue] " & _
            "FROM [Size]"


            ' Each read opens its own connection and closes it before returning. These methods
            ' therefore take no connection or transaction and run outside any transaction used
            ' with the Update overloads.
            Using scnConnect As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scnConnect.Open()
                Using cmdSelect As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlStatement, scnConnect)
                    cmdSelect.CommandTimeout = 30
                    Using adpSelect As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdSelect)
                        Using dtReturn As clsDbSize.clsDtSize = New clsDbSize.clsDtSize
                            adpSelect.Fill(dtReturn)
                            If dtReturn.Rows.Count > 0 Then
                                drReturn = dtReturn.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scnConnect.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbSize.GetDataRow: Error retrieving data from table ""Size"": " _
             & ex.Message, ex)
        End Try

        Return drReturn

    End Function

    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbSize.clsDrSize
        Dim drReturn As clsDbSize.clsDrSize = Nothing

        Try
            Dim lstrColumnNameValues As New List(Of String)
            Dim strSqlStatement As String
            Dim spWhere As SqlClient.SqlParameter

            strSqlStatement = "SELECT " & _
            "[fldSizeID], " & _
            "[fldSizeDescription], " & _
            "[fldSizeActive], " & _
            "[fldSizeValue] " & _
            "FROM [Size]"


            For Each spWhere In aspParams
                If Not spWhere.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spWhere.ParameterName)
                Else
                    ' Trim removes '@' from both ends of the name, whereas the update builders use
                    ' TrimStart. For ordinary names such as "@fldSizeID", both give fldSizeID.
                    lstrColumnNameValues.Add("[" & _
                        spWhere.ParameterName.Trim(New Char() {"@"}) & "] = " & _
                        spWhere.ParameterName)
                End If
            Next

            ' The WHERE clause is added only when at least one parameter was given, so an empty
            ' ParamArray searches the whole table.
            If lstrColumnNameValues.Count > 0 Then strSqlStatement &= _
                " WHERE " & Join(lstrColumnNameValues.ToArray, " AND ")

            Using scnConnect As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scnConnect.Open()
                Using cmdSelect As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlStatement, scnConnect)
                    cmdSelect.CommandTimeout = 30
                    ' The parameters are added after the text is complete. Their names match the
                    ' placeholders because the placeholders were built from those same names.
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using adpSelect As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdSelect)
                        Using dtReturn As clsDbSize.clsDtSize = New clsDbSize.clsDtSize
                            adpSelect.Fill(dtReturn)
                            If dtReturn.Rows.Count > 0 Then
                                drReturn = dtReturn.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scnConnect.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbSize.GetDataRow: Error retrieving data from table ""Size"": " _
             & ex.Message, ex)
        End Try

        Return drReturn
    End Function

    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbSize.clsDrSize
        Dim drReturn As clsDbSize.clsDrSize = Nothing

        Try
            Dim lstrColumnNameValues As New List(Of String)
            Dim strSqlStatement As String
            Dim spWhere As SqlClient.SqlParameter

            strSqlStatement = "SELECT " & _
            "[fldSizeID], " & _
            "[fldSizeDescription], " & _
            "[fldSizeActive], " & _
            "[fldSizeValue] " & _
            "FROM [Size]"


            For Each spWhere In aspParams
                If Not spWhere.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spWhere.ParameterName)
                Else
                    ' The choice rests on the runtime type of Value, not on the parameter's
                    ' SqlDbType. A string column searched with a non-String value, such as
                    ' DBNull.Value, gets "=".
                    If TypeOf spWhere.Value Is String Then
                        lstrColumnNameValues.Add("[" & _
                                    spWhere.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & _
                                    spWhere.ParameterName)
                    Else
                        lstrColumnNameValues.Add("[" & _
                                    spWhere.ParameterName.Trim(New Char() {"@"}) & "] = " & _
                                    spWhere.ParameterName)
                    End If

                End If
            Next

            If lstrColumnNameValues.Count > 0 Then strSqlStatement &= _
                " WHERE " & Join(lstrColumnNameValues.ToArray, " AND ")

            Using scnConnect As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scnConnect.Open()
                Using cmdSelect As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlStatement, scnConnect)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using adpSelect As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdSelect)
                        Using dtReturn As clsDbSize.clsDtSize = New clsDbSize.clsDtSize
                            adpSelect.Fill(dtReturn)
                            If dtReturn.Rows.Count > 0 Then
                                drReturn = dtReturn.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scnConnect.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbSize.GetDataRow: Error retrieving data from table ""Size"": " _
             & ex.Message, ex)
        End Try

        Return drReturn
    End Function

    ''' <summary>
    ''' Fetches the row with the given key, or Nothing when no row has that fldSizeID. If several
    ''' rows came back, Rows(0) would be taken.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal lngfldSizeID As Long) As clsDbSize.clsDrSize
        Dim drReturn As clsDbSize.clsDrSize = Nothing

        Try
            Dim strSelect As String = "SELECT " & _
                "[fldSizeID], " & _
                "[fldSizeDescription], " & _
                "[fldSizeActive], " & _
                "[fldSizeValue] " & _
                "FROM [Size] WHERE [fldSizeID] = @fldSizeID"

            Using scnConnect As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scnConnect.Open()
                Using cmdSelect As SqlClient.SqlCommand = New SqlClient.SqlCommand _
                    (strSelect, scnConnect)
                    cmdSelect.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long argument, giving BigInt, the
                    ' same type the Update overloads declare explicitly for @fldSizeID.
                    cmdSelect.Parameters.AddWithValue("@fldSizeID", lngfldSizeID)
                    Using adpSelect As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdSelect)
                        Using dtReturn As clsDbSize.clsDtSize = New clsDbSize.clsDtSize()
                            adpSelect.Fill(dtReturn)
                            If dtReturn.Rows.Count > 0 Then
                                drReturn = dtReturn.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scnConnect.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbSize.GetDataRow: Error retrieving data from table ""Size"": " _
                & ex.Message, ex)
        End Try

        Return drReturn
    End Function


#End Region

#Region "Collection Class GetDataTable"
    '******************************************************************************
    ' Collection Class Database Access Methods to Select a Record Set 
    ' for a Collection Object
    '******************************************************************************
    Friend Shared Function GetDataTable() As clsDbSize.clsDtSize
        ' Returns every row of Size in a new clsDtSize. Unlike GetDataRow, an empty result comes
        ' back as an empty table, not Nothing.
        Dim dtReturn As clsDbSize.clsDtSize

        Try
            Dim strSqlStatement As String = "SELECT " & _
            "[fldSizeID], " & _
            "[fldSizeDescription], " & _
            "[fldSizeActive], " & _
            "[fldSizeValue] " & _
            "FROM [Size]"

            Using scnConnect As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scnConnect.Open()
                Using cmdSelect As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlStatement, scnConnect)
                    cmdSelect.CommandTimeout = 30
                    Using adpSelect As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdSelect)
                        ' Not in a Using block because the table is returned; the caller owns it
                        ' from here on.
                        dtReturn = New clsDbSize.clsDtSize
                        adpSelect.Fill(dtReturn)
                    End Using
                End Using
                scnConnect.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbSize.GetDataTable: Error retrieving data from table ""Size"": " _
                & ex.Message, ex)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Returns all rows ordered by the term OrderByTerm builds from strOrderBy. That term is
    ''' spliced into the SQL text rather than passed as a parameter, since SQL parameters carry
    ''' values but not column names.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDbSize.clsDtSize
        Dim dtReturn As clsDbSize.clsDtSize

        Try
            Dim strSqlStatement As String = "SELECT " & _
            "[fldSizeID], " & _
            "[fldSizeDescription], " & _
            "[fldSizeActive], " & _
            "[fldSizeValue] " & _
            "FROM [Size] " & _
            "ORDER BY " & OrderByTerm(strOrderBy)

            Using scnConnect As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scnConnect.Open()
                Using cmdSelect As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlStatement, scnConnect)
                    cmdSelect.CommandTimeout = 30
                    Using adpSelect As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdSelect)
                        dtReturn = New clsDbSize.clsDtSize
                        adpSelect.Fill(dtReturn)
                    End Using
                End Using
                scnConnect.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbSize.GetDataTable: Error retrieving data from table ""Size"": " _
                & ex.Message, ex)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Returns all rows whose columns equal each parameter's value, ANDed together, and an empty
    ''' ParamArray returns the whole table. A parameter holding DBNull.Value matches no rows,
    ''' because "= NULL" is never true under SQL Server's default ANSI_NULLS setting.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbSize.clsDtSize
        Dim dtReturn As clsDbSize.clsDtSize

        Try
            Dim lstrColumnNameValues As New List(Of String)
            Dim strSqlStatement As String
            Dim spWhere As SqlClient.SqlParameter

            strSqlStatement = "SELECT " & _
              "[fldSizeID], " & _
              "[fldSizeDescription], " & _
              "[fldSizeActive], " & _
              "[fldSizeValue] " & _
              "FROM [Size]"


            For Each spWhere In aspParams
                If Not spWhere.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spWhere.ParameterName)
                Else
                    lstrColumnNameValues.Add("[" & _
                            spWhere.ParameterName.Trim(New Char() {"@"}) & "] = " & _
                            spWhere.ParameterName)
                End If
            Next

            If lstrColumnNameValues.Count > 0 Then strSqlStatement &= _
                " WHERE " & Join(lstrColumnNameValues.ToArray, " AND ")

            Using scnConnect As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scnConnect.Open()
                Using cmdSelect As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlStatement, scnConnect)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using adpSelect As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdSelect)
                        dtReturn = New clsDbSize.clsDtSize
                        adpSelect.Fill(dtReturn)
                    End Using
                End Using
                scnConnect.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                 "clsDbSize.GetDataTable: Error retrieving data from table ""Size"": " _
                 & ex.Message, ex)
        End Try

        Return dtReturn
    End Function

    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
        As clsDbSize.clsDtSize
        Dim dtReturn As clsDbSize.clsDtSize

        Try
            Dim lstrColumnNameValues As New List(Of String)
            Dim strSqlStatement As String
            Dim spWhere As SqlClient.SqlParameter

            strSqlStatement = "SELECT " & _
              "[fldSizeID], " & _
              "[fldSizeDescription], " & _
              "[fldSizeActive], " & _
              "[fldSizeValue] " & _
              "FROM [Size]"


            For Each spWhere In aspParams
                If Not spWhere.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spWhere.ParameterName)
                Else
                    lstrColumnNameValues.Add("[" & _
                            spWhere.ParameterName.Trim(New Char() {"@"}) & "] = " & _
                            spWhere.ParameterName)
                End If
            Next

            If lstrColumnNameValues.Count > 0 Then strSqlStatement &= _
                " WHERE " & Join(lstrColumnNameValues.ToArray, " AND ")

            ' ORDER BY has to follow the WHERE clause in SQL, so it is appended only after the
            ' filter has been built. Doing these two steps in the other order would produce
            ' invalid SQL.
            strSqlStatement &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scnConnect As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scnConnect.Open()
                Using cmdSelect As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlStatement, scnConnect)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using adpSelect As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdSelect)
                        dtReturn = New clsDbSize.clsDtSize
                        adpSelect.Fill(dtReturn)
                    End Using
                End Using
                scnConnect.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                 "clsDbSize.GetDataTable: Error retrieving data from table ""Size"": " _
                 & ex.Message, ex)
        End Try

        Return dtReturn
    End Function


    ''' <summary>
    ''' Table form of GetDataRowLike: String values use LIKE, all others use "=", and every
    ''' condition is ANDed. A String parameter of "%" matches any non-NULL value in its column. An
    ''' empty ParamArray returns every row.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbSize.clsDtSize
        Dim dtReturn As clsDbSize.clsDtSize

        Try
            Dim lstrColumnNameValues As New List(Of String)
            Dim strSqlStatement As String
            Dim spWhere As SqlClient.SqlParameter

            strSqlStatement = "SELECT " & _
            "[fldSizeID], " & _
            "[fldSizeDescription], " & _
            "[fldSizeActive], " & _
            "[fldSizeValue] " & _
            "FROM [Size]"


            For Each spWhere In aspParams
                If Not spWhere.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spWhere.ParameterName)
                Else
                    If TypeOf spWhere.Value Is String Then
                        lstrColumnNameValues.Add("[" & _
                                    spWhere.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & _
                                    spWhere.ParameterName)
                    Else
                        lstrColumnNameValues.Add("[" & _
                                    spWhere.ParameterName.Trim(New Char() {"@"}) & "] = " & _
                                    spWhere.ParameterName)
                    End If
                End If
            Next

            If lstrColumnNameValues.Count > 0 Then strSqlStatement &= _
                " WHERE " & Join(lstrColumnNameValues.ToArray, " AND ")

            Using scnConnect As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scnConnect.Open()
                Using cmdSelect As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlStatement, scnConnect)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using adpSelect As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdSelect)
                        dtReturn = New clsDbSize.clsDtSize
                        adpSelect.Fill(dtReturn)
                    End Using
                End Using
                scnConnect.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                 "clsDbSize.GetDataTable: Error retrieving data from table ""Size"": " _
                 & ex.Message, ex)
        End Try

        Return dtReturn
    End Function

#End Region
End Class
