' Reads and updates rows of the ProductLocation table through SqlClient, returning typed
' clsDrProductLocation rows and clsDtProductLocation tables. The Update overloads run on a
' connection the caller supplies, and all but one of them also take a transaction; the select
' methods each open their own connection from Connection.PcsConnectionString and close it before
' returning. The ParamArray overloads build their SET or WHERE text from the names of the
' SqlParameter objects passed, so each parameter name must be "@" followed by a column name. Every
' method wraps failures in an ApplicationException that keeps the original as its inner exception,
' but a thread abort is rethrown unwrapped. The sorted selects pass their ORDER BY text through
' ValidateOrderByClause before any connection is opened.
Partial Friend NotInheritable Class clsDbProductLocation

#Region "Data Structures"

    '# SQL field names

#End Region

#Region "Update"

#Region "Update a Record"

    ''' <summary>
    ''' Updates only the columns named by aspParams, on an open connection the caller owns and
    ''' without a transaction, for the single record whose key equals lngfldProductLocationID.
    ''' </summary>
    Friend Shared Overloads Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldProductLocationID As Int64, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Dim strSQL As String
        Dim strParams As New List(Of String)

        Try

            '# Build a list of parameters to limit the SQL to only those items passed
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Each name must start with "@" because the name minus that prefix becomes the
                ' column name in the SET list. A name without it fails the whole call before any
                ' SQL is built.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' For example, a parameter named "@fldProductLocationActive" produces
                ' "[fldProductLocationActive] = @fldProductLocationActive". TrimStart removes only
                ' leading "@" characters, so the rest of the name is used exactly as given.
                strParams.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' With two parameters, for example, the SQL reads "UPDATE [ProductLocation] SET [a] =
            ' @a, [b] = @b WHERE [fldProductLocationID] = @fldProductLocationID". With no
            ' parameters the SET list is empty, the server rejects the statement, and the error
            ' comes back as the wrapped ApplicationException.
            strSQL = "UPDATE [ProductLocation]" & _
                        " SET " & String.Join(", ", strParams.ToArray) & _
                        " WHERE [fldProductLocationID] = @fldProductLocationID"

            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
                With cmdTemp
                    ' The timeout is in seconds. Every command in this class uses the same
                    ' 30-second limit.
                    .CommandTimeout = 30
                    ' The key is bound here and also named in the WHERE clause, so aspParams
                    ' should carry only the columns to change.
                    .Parameters.Add("@fldProductLocationID", SqlDbType.BigInt).Value = lngfldProductLocationID
                    ' The caller's own SqlParameter objects are attached to this command rather
                    ' than copied, so their values are read at execution time.
                    .Parameters.AddRange(aspParams)
                    ' The affected-row count is discarded, so a key that matches no record changes
                    ' nothing and raises no error.
                    .ExecuteNonQuery()
                End With
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            ' A thread abort is passed on as it is, so it is not turned into an
            ' ApplicationException like the other failures below.
            Throw
        Catch Exp As Exception
            ' This also catches the missing-'@' exception thrown above, so callers see one
            ' exception type, with the original error kept as InnerException.
            Throw New ApplicationException("clsDbProductLocation.Update: Error updating record in table """ & "ProductLocation" & """: " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Sets both non-key columns of one record inside the caller's transaction. The connection must
    ''' be open, and the transaction must belong to that connection.
    ''' </summary>
    Friend Shared Overloads Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldProductLocationID As Int64, ByVal strfldProductLocationDescription As String, ByVal blnfldProductLocationActive As Boolean)

        Dim strSQL As String

        Try

            strSQL = "UPDATE [ProductLocation]" & _
                        " SET [fldProductLocationDescription] = @fldProductLocationDescription" & _
                        ", [fldProductLocationActive] = @fldProductLocationActive" & _
                        " WHERE [fldProductLocationID] = @fldProductLocationID"

            ' Passing the transaction to the command enlists the UPDATE in it, so the change
            ' commits or rolls back with the caller's other work.
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                With cmdTemp
                    .CommandTimeout = 30
                    .Parameters.Add("@fldProductLocationID", SqlDbType.BigInt).Value = lngfldProductLocationID
                    ' No size is given, so SqlClient sizes the VarChar from the string value. A
                    ' Nothing description leaves the parameter without a value, which SQL Server
                    ' reports as a missing parameter; DBNull.Value is what sends NULL.
                    .Parameters.Add("@fldProductLocationDescription", SqlDbType.VarChar).Value = strfldProductLocationDescription
                    .Parameters.Add("@fldProductLocationActive", SqlDbType.Bit).Value = blnfldProductLocationActive
                    .ExecuteNonQuery()
                End With
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbProductLocation.Update: Error updating record in table """ & "ProductLocation" & """: " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Writes a typed row back to the table inside the caller's transaction. The key and the values
    ''' all come from the row itself, so the record updated is the one whose ID the row currently
    ''' holds.
    ''' </summary>
    Friend Shared Overloads Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrProductLocation)

        Dim strSQL As String

        Try

            strSQL = "UPDATE [ProductLocation]" & _
                        " SET [fldProductLocationDescription] = @fldProductLocationDescription" & _
                        ", [fldProductLocationActive] = @fldProductLocationActive" & _
                        " WHERE [fldProductLocationID] = @fldProductLocationID"

            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                With cmdTemp
                    .CommandTimeout = 30
                    ' The values are read from the row through the FieldName constants, so a
                    ' column holding DBNull.Value is sent as NULL.
                    .Parameters.Add("@fldProductLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductLocationID)
                    .Parameters.Add("@fldProductLocationDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldProductLocationDescription)
                    .Parameters.Add("@fldProductLocationActive", SqlDbType.Bit).Value = drRow(FieldNamefldProductLocationActive)
                    .ExecuteNonQuery()
                End With
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbProductLocation.Update: Error updating record in table """ & "ProductLocation" & """: " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Does the same as the first ParamArray overload but enlists the UPDATE in the caller's
    ''' transaction. The same naming rule and empty-list behaviour apply.
    ''' </summary>
    Friend Shared Overloads Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldProductLocationID As Int64, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Dim strSQL As String
        Dim strParams As New List(Of String)

        Try

            '# Build a list of parameters to limit the SQL to only those items passed
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' TrimStart removes only leading "@" characters. The select methods below use
                ' Trim, which would also strip a trailing "@".
                strParams.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' This builds the same statement text as the non-transaction overload, written on one
            ' line.
            strSQL = "UPDATE [ProductLocation] SET " & String.Join(", ", strParams.ToArray) & " WHERE [fldProductLocationID] = @fldProductLocationID"

            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                With cmdTemp
                    .CommandTimeout = 30
                    .Parameters.Add("@fldProductLocationID", SqlDbType.BigInt).Value = lngfldProductLocationID
                    .Parameters.AddRange(aspParams)
                    .ExecuteNonQuery()
                End With
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbProductLocation.Update: Error updating record in table """ & "ProductLocation" & """: " & Exp.Message, Exp)
        End Try

    End Sub

#End Region

#End Region

#Region "Selects"

#Region "Select a Record"

    ''' <summary>
    ''' Returns the first row the server sends back from the whole table, or Nothing if the table is
    ''' empty. There is no ORDER BY, so this query does not fix which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrProductLocation

        Dim strSQL As String
        Dim drRow As clsDrProductLocation

        drRow = Nothing

        Try

            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] FROM [ProductLocation]"

            ' Each select opens its own short-lived connection, so it never joins a caller's
            ' transaction.
            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdTemp.CommandTimeout = 30

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdTemp)
                        Using dtTable As New clsDtProductLocation()

                            ' Fill loads all matching rows into the typed table. Only the first
                            ' row is kept.
                            daAdapter.Fill(dtTable)

                            ' An empty result leaves drRow as Nothing, so callers must check for
                            ' Nothing rather than expect an exception.
                            If dtTable.Rows.Count > 0 Then
                                drRow = dtTable.Rows(0)
                            End If

                        End Using
                    End Using
                End Using

                cnConnection.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataRow: Error retrieving data from table """ & "ProductLocation" & """: " & Exp.Message, Exp)
        End Try

        ' The return is outside the Try, so on failure the method exits through the wrapped
        ' exception and never returns Nothing for an error.
        Return drRow

    End Function

    ''' <summary>
    ''' Returns the first row whose columns equal every parameter value, combined with AND. With no
    ''' parameters there is no WHERE clause, and this behaves like the parameterless overload.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrProductLocation

        Dim strSQL As String
        Dim spTemp As SqlClient.SqlParameter
        Dim drRow As clsDrProductLocation
        Dim strParams As New List(Of String)

        drRow = Nothing

        Try

            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] FROM [ProductLocation]"

            For Each spTemp In aspParams

                If Not spTemp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spTemp.ParameterName)
                ' Trim removes "@" from both ends, so "@fldProductLocationActive" becomes the
                ' column [fldProductLocationActive].
                strParams.Add("[" & spTemp.ParameterName.Trim(New Char() {"@"c}) & "] = " & spTemp.ParameterName)

            Next

            ' With two parameters the clause is " WHERE [a] = @a AND [b] = @b". Join here is the
            ' Visual Basic Strings.Join, with the separator as its second argument.
            If strParams.Count > 0 Then strSQL &= " WHERE " & Join(strParams.ToArray, " AND ")

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdTemp.CommandTimeout = 30

                    ' The parameters are bound by the same names that appear in the WHERE text, so
                    ' each placeholder finds its value.
                    cmdTemp.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdTemp)
                        Using dtTable As New clsDtProductLocation()

                            daAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                drRow = dtTable.Rows(0)
                            End If

                        End Using
                    End Using
                End Using

                cnConnection.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataRow: Error retrieving data from table """ & "ProductLocation" & """: " & Exp.Message, Exp)
        End Try

        Return drRow

    End Function

    ''' <summary>
    ''' Works like GetDataRow(ParamArray), except that string values are matched with LIKE, so
    ''' callers put their own wildcards such as "%" in the value.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrProductLocation

        Dim strSQL As String
        Dim spTemp As SqlClient.SqlParameter
        Dim drRow As clsDrProductLocation
        Dim strParams As New List(Of String)

        drRow = Nothing

        Try

            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] FROM [ProductLocation]"

            For Each spTemp In aspParams

                If Not spTemp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spTemp.ParameterName)

                ' The comparison is chosen from the runtime type of the value. For example,
                ' "@fldProductLocationDescription" with the value "Bay%" gives
                ' "[fldProductLocationDescription] LIKE @fldProductLocationDescription".
                If TypeOf spTemp.Value Is String Then
                    strParams.Add("[" & spTemp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spTemp.ParameterName)
                Else
                    ' Any value that is not a String, including a Boolean, DBNull.Value or
                    ' Nothing, gets an equality test instead.
                    strParams.Add("[" & spTemp.ParameterName.Trim(New Char() {"@"c}) & "] = " & spTemp.ParameterName)
                End If

            Next

            If strParams.Count > 0 Then strSQL &= " WHERE " & Join(strParams.ToArray, " AND ")

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdTemp.CommandTimeout = 30

                    cmdTemp.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdTemp)
                        Using dtTable As New clsDtProductLocation()

                            daAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                drRow = dtTable.Rows(0)
                            End If

                        End Using
                    End Using
                End Using

                cnConnection.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataRow: Error retrieving data from table """ & "ProductLocation" & """: " & Exp.Message, Exp)
        End Try

        Return drRow

    End Function

    ''' <summary>
    ''' Looks up one record by its key and returns it, or Nothing when no record has that ID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal lngfldProductLocationID As Int64) As clsDrProductLocation

        Dim strSQL As String
        Dim drRow As clsDrProductLocation

        drRow = Nothing

        Try

            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] FROM [ProductLocation] WHERE [fldProductLocationID] = @fldProductLocationID"

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdTemp.CommandTimeout = 30

                    ' AddWithValue infers the SQL type from the Int64 argument, which gives
                    ' BigInt, the same type the Update overloads declare explicitly.
                    cmdTemp.Parameters.AddWithValue("@fldProductLocationID", lngfldProductLocationID)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdTemp)
                        Using dtTable As New clsDtProductLocation()

                            daAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                drRow = dtTable.Rows(0)
                            End If

                        End Using
                    End Using
                End Using

                cnConnection.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataRow: Error retrieving data from table """ & "ProductLocation" & """: " & Exp.Message, Exp)
        End Try

        Return drRow

    End Function

#End Region

#Region "Select into a Table"

    ''' <summary>
    ''' Returns every row of the table in a new typed table. The table is not disposed here, so the
    ''' caller owns it.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtProductLocation

        Dim strSQL As String
        Dim dtTable As clsDtProductLocation

        Try

            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] FROM [ProductLocation]"

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdTemp.CommandTimeout = 30

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdTemp)
                        dtTable = New clsDtProductLocation()

                        ' An empty table comes back as an empty clsDtProductLocation, never as
                        ' Nothing.
                        daAdapter.Fill(dtTable)
                    End Using
                End Using

                cnConnection.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataTable: Error retrieving data from table """ & "ProductLocation" & """: " & Exp.Message, Exp)
        End Try

        Return dtTable

    End Function

    ''' <summary>
    ''' Returns every row, sorted by the caller's ORDER BY text once it has passed
    ''' ValidateOrderByClause.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtProductLocation

        Dim strSQL As String
        Dim dtTable As clsDtProductLocation

        Try

            ' The check runs while the SQL string is built, before any connection is opened, so
            ' rejected text never reaches the server. Its exception is caught below and wrapped a
            ' second time.
            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] FROM [ProductLocation] ORDER BY " & ValidateOrderByClause(strOrderBy)

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdTemp.CommandTimeout = 30

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdTemp)
                        dtTable = New clsDtProductLocation()

                        daAdapter.Fill(dtTable)
                    End Using
                End Using

                cnConnection.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataTable: Error retrieving data from table """ & "ProductLocation" & """: " & Exp.Message, Exp)
        End Try

        Return dtTable

    End Function

    ''' <summary>
    ''' Returns all rows whose columns equal every parameter value, combined with AND. The same "@"
    ''' naming rule applies as in GetDataRow(ParamArray).
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtProductLocation

        Dim strSQL As String
        Dim spTemp As SqlClient.SqlParameter
        Dim dtTable As clsDtProductLocation
        Dim strParams As New List(Of String)

        Try

            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] FROM [ProductLocation]"

            For Each spTemp In aspParams

                If Not spTemp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spTemp.ParameterName)
                strParams.Add("[" & spTemp.ParameterName.Trim(New Char() {"@"c}) & "] = " & spTemp.ParameterName)

            Next

            ' With no parameters the WHERE clause is left off, so the whole table is returned.
            If strParams.Count > 0 Then strSQL &= " WHERE " & Join(strParams.ToArray, " AND ")

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdTemp.CommandTimeout = 30

                    cmdTemp.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdTemp)
                        dtTable = New clsDtProductLocation()

                        daAdapter.Fill(dtTable)
                    End Using
                End Using

                cnConnection.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataTable: Error retrieving data from table """ & "ProductLocation" & """: " & Exp.Message, Exp)
        End Try

        Return dtTable

    End Function

    ''' <summary>
    ''' Combines the equality filter with a checked sort. The ORDER BY is appended after the WHERE
    ''' clause, as SQL requires.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtProductLocation

        Dim strSQL As String
        Dim spTemp As SqlClient.SqlParameter
        Dim dtTable As clsDtProductLocation
        Dim strParams As New List(Of String)

        Try

            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] FROM [ProductLocation]"

            For Each spTemp In aspParams

                If Not spTemp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spTemp.ParameterName)
                strParams.Add("[" & spTemp.ParameterName.Trim(New Char() {"@"c}) & "] = " & spTemp.ParameterName)

            Next

            If strParams.Count > 0 Then strSQL &= " WHERE " & Join(strParams.ToArray, " AND ")

            ' For example, one "@fldProductLocationActive" parameter and the sort
            ' "fldProductLocationDescription" give "... WHERE [fldProductLocationActive] =
            ' @fldProductLocationActive ORDER BY" followed by whatever ValidateOrderByClause
            ' returns.
            strSQL &= " ORDER BY " & ValidateOrderByClause(strOrderBy)

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdTemp.CommandTimeout = 30

                    cmdTemp.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdTemp)
                        dtTable = New clsDtProductLocation()

                        daAdapter.Fill(dtTable)
                    End Using
                End Using

                cnConnection.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataTable: Error retrieving data from table """ & "ProductLocation" & """: " & Exp.Message, Exp)
        End Try

        Return dtTable

    End Function

    ''' <summary>
    ''' Returns all matching rows, using LIKE for string values and equality for every other type,
    ''' with the conditions combined by AND.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtProductLocation

        Dim strSQL As String
        Dim spTemp As SqlClient.SqlParameter
        Dim dtTable As clsDtProductLocation
        Dim strParams As New List(Of String)

        Try

            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] FROM [ProductLocation]"

            For Each spTemp In aspParams

                If Not spTemp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spTemp.ParameterName)

                ' The same per-value choice as GetDataRowLike, so a Boolean filter such as the
                ' active flag still uses "=".
                If TypeOf spTemp.Value Is String Then
                    strParams.Add("[" & spTemp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spTemp.ParameterName)
                Else
                    strParams.Add("[" & spTemp.ParameterName.Trim(New Char() {"@"c}) & "] = " & spTemp.ParameterName)
                End If

            Next

            If strParams.Count > 0 Then strSQL &= " WHERE " & Join(strParams.ToArray, " AND ")

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdTemp.CommandTimeout = 30

                    cmdTemp.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdTemp)
                        dtTable = New clsDtProductLocation()

                        daAdapter.Fill(dtTable)
                    End Using
                End Using

                cnConnection.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataTable: Error retrieving data from table """ & "ProductLocation" & """: " & Exp.Message, Exp)
        End Try

        Return dtTable

    End Function

    ''' <summary>
    ''' Combines the LIKE filter of GetDataTableLike with the checked ORDER BY of GetDataTableSort.
    ''' Building the sort text last keeps it after the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtProductLocation

        Dim strSQL As String
        Dim spTemp As SqlClient.SqlParameter
        Dim dtTable As clsDtProductLocation
        Dim strParams As New List(Of String)

        Try

            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] FROM [ProductLocation]"

            For Each spTemp In aspParams

                If Not spTemp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spTemp.ParameterName)

                If TypeOf spTemp.Value Is String Then
                    strParams.Add("[" & spTemp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spTemp.ParameterName)
                Else
                    strParams.Add("[" & spTemp.ParameterName.Trim(New Char() {"@"c}) & "] = " & spTemp.ParameterName)
                End If

            Next

            If strParams.Count > 0 Then strSQL &= " WHERE " & Join(strParams.ToArray, " AND ")

            ' An invalid sort raises an exception here, before the connection below is opened.
            strSQL &= " ORDER BY " & ValidateOrderByClause(strOrderBy)

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdTemp.CommandTimeout = 30

                    cmdTemp.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdTemp)
                        dtTable = New clsDtProductLocation()

                        daAdapter.Fill(dtTable)
                    End Using
                End Using

                cnConnection.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataTable: Error retrieving data from table """ & "ProductLocation" & """: " & Exp.Message, Exp)
        End Try

        Return dtTable

    End Function

    ''' <summary>
    ''' Returns a typed table holding the rows whose key matches the given ID, for callers that want
    ''' a table rather than a single row.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal lngfldProductLocationID As Int64) As clsDtProductLocation

        Dim strSQL As String
        Dim dtTable As clsDtProductLocation

        Try

            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] FROM [ProductLocation] WHERE [fldProductLocationID] = @fldProductLocationID"

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdTemp.CommandTimeout = 30

                    cmdTemp.Parameters.AddWithValue("@fldProductLocationID", lngfldProductLocationID)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdTemp)
                        dtTable = New clsDtProductLocation()

                        ' When no record has this ID, the table comes back with zero rows rather
                        ' than Nothing.
                        daAdapter.Fill(dtTable)
                    End Using
                End Using

                cnConnection.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataTable: Error retrieving data from table """ & "ProductLocation" & """: " & Exp.Message, Exp)
        End Try

        Return dtTable

    End Function

    '# Only column names, brackets, commas, dots and sort keywords may be used in an ORDER BY clause
    Private Shared Function ValidateOrderByClause(ByVal strOrderBy As String) As String

        ' The pattern allows column names, each with an optional ASC or DESC, so
        ' "[fldProductLocationDescription] DESC, fldProductLocationID" passes while a ';', quote,
        ' dash or parenthesis fails. Nothing skips the check and leaves the rows unsorted. An
        ' empty string matches.
        If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

        ' Callers append exactly what this returns after "ORDER BY", so any change to OrderByTerm
        ' changes the SQL of all three sorted selects.
        Return OrderByTerm(strOrderBy)

    End Function

#End Region

#End Region

End Class
