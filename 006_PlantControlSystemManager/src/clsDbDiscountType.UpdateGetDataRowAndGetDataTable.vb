' Reads and updates rows of the DiscountType table with ADO.NET, using either fixed SQL or SQL
' built from caller-supplied SqlParameter names. The Update overloads run in three connection
' modes: some open their own connection from Connection.PcsConnectionString, some run on a
' caller's already-open connection, and some also enlist in the caller's transaction. Across these
' modes, callers pass a typed clsDrDiscountType row, explicit field values, or a ParamArray of
' parameters that picks the columns. The read methods fill a clsDtDiscountType through a
' SqlDataAdapter and return either the whole table or only its first row, filtered by equality, by
' LIKE, or ordered by a checked ORDER BY list. Every method rethrows ThreadAbortException
' unchanged and wraps any other failure in an ApplicationException whose message names the table,
' keeping the original exception as InnerException.
Imports System.Data.SqlClient
Imports PlantControlSystemManager.modGlobals
Partial Friend NotInheritable Class clsDbDiscountType

#Region "Constants"

#End Region


#Region "Data Modification Methods"


#Region "Update"

    ''' <summary>
    '''Update method. Updates the record identified by the ID in the supplied row.
    ''' </summary>
    ''' <remarks>Use with GetDataRow()</remarks>
    Friend Shared Sub Update(ByVal drRow As clsDrDiscountType)
        Try

            Dim strSqlStatement As String

            ' All three non-key columns are always written, so the row must carry the values to
            ' keep as well as the ones being changed; the ID column is used only to find the
            ' record.
            strSqlStatement = "UPDATE [DiscountType]" & _
                " SET [fldDiscountTypeDescription] = @fldDiscountTypeDescription, " & _
                "[fldDiscountTypeActive] = @fldDiscountTypeActive, " & _
                "[fldDiscountTypePercentage] = @fldDiscountTypePercentage" & _
                " WHERE [fldDiscountTypeID] = @fldDiscountTypeID"

            ' Opens a connection owned by this call; the Using block disposes it even when
            ' ExecuteNonQuery throws and the explicit Close below is skipped.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSqlStatement, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Values are read straight from the typed row by column name, so a null column
                    ' is already DBNull.Value and goes to the server as SQL NULL without any
                    ' conversion here.
                    scCommand.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldDiscountTypeID)
                    scCommand.Parameters.Add("@fldDiscountTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldDiscountTypeDescription)
                    scCommand.Parameters.Add("@fldDiscountTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldDiscountTypeActive)
                    ' Money maps to a Decimal on the .NET side, so the percentage column value is
                    ' sent as a decimal.
                    scCommand.Parameters.Add("@fldDiscountTypePercentage", SqlDbType.Money).Value = drRow(FieldNamefldDiscountTypePercentage)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'This catch block will prevent "Error updating record in table" event log 
            'from being recored when Response.Redirect is called
            Throw
        Catch ex As Exception
            ' The original exception stays as InnerException, so callers can still find the
            ' SqlException and its error number behind the wrapped message.
            Throw New ApplicationException( _
                "clsDbDiscountType.Update: Error updating record in table ""DiscountType"": " _
                & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''Update method. Accepts list of SqlParameter objects.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Shared Sub Update(ByVal lngfldDiscountTypeID As Int64, ByVal ParamArray aspParams() As SqlParameter)
        ' Only the columns named by the supplied parameters are changed; the row is chosen by
        ' lngfldDiscountTypeID, which is added as its own parameter.
        Try
            Dim strSqlStatement As String
            Dim lstColumns As New List(Of String)

            'Check each parameter name for a leading "@"
            For Each par As SqlParameter In aspParams
                ' The column name is taken from the parameter name, so a name without "@" would
                ' produce SQL that refers to an undeclared variable; it is rejected before any
                ' connection is opened.
                If par.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & par.ParameterName)
                Else
                    ' For example, a parameter named "@fldDiscountTypeActive" yields
                    ' "[fldDiscountTypeActive] = @fldDiscountTypeActive", so parameter names must
                    ' match column names exactly apart from the "@".
                    lstColumns.Add("[" & par.ParameterName.TrimStart("@"c) & "] = " _
                        & par.ParameterName)
                End If
            Next par

            ' Only parameter names go into the SQL text while their values travel as parameters;
            ' with one parameter for the Active column the statement reads "UPDATE [DiscountType]
            ' SET [fldDiscountTypeActive] = @fldDiscountTypeActive WHERE [fldDiscountTypeID] =
            ' @fldDiscountTypeID".
            strSqlStatement = "UPDATE [DiscountType] SET " _
                & String.Join(", ", lstColumns.ToArray) _
                & " WHERE [fldDiscountTypeID] = @fldDiscountTypeID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSqlStatement, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The key parameter is added by this method, so callers pass only the columns
                    ' to set and never an "@fldDiscountTypeID" of their own.
                    scCommand.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt) _
                        .Value = lngfldDiscountTypeID
                    ' The caller's SqlParameter objects are attached as given, so their declared
                    ' types and sizes, or the types inferred from their values, decide how the
                    ' values are sent.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'This catch block will prevent "Error updating record in table" event log 
            'from being recored when Response.Redirect is called
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbDiscountType.Update: Error updating record in table ""DiscountType"": " _
                & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    '''Update method on shared connection. Does not use a transaction. 
    ''' Supplied SqlConnection must be open.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection _
, ByVal lngfldDiscountTypeID As Int64 _
, ByVal strfldDiscountTypeDescription As String _
, ByVal blnfldDiscountTypeActive As Boolean _
, ByVal decfldDiscountTypePercentage As Decimal?)
        ' The caller opens and closes the connection; this overload only creates and disposes the
        ' command, so several calls can share one connection.
        Try
            Dim strSqlStatement As String = _
                "UPDATE [DiscountType] SET" _
                    & " [fldDiscountTypeDescription] = @fldDiscountTypeDescription," _
                    & " [fldDiscountTypeActive] = @fldDiscountTypeActive," _
                    & " [fldDiscountTypePercentage] = @fldDiscountTypePercentage" _
                    & " WHERE [fldDiscountTypeID] = @fldDiscountTypeID"

            ' No transaction is set on the command; by ADO.NET rules, ExecuteNonQuery throws if
            ' the shared connection has a pending local transaction, which is what the transaction
            ' overloads are for.
            Using scCommand As New SqlCommand(strSqlStatement, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt).Value = lngfldDiscountTypeID
                scCommand.Parameters.Add("@fldDiscountTypeDescription", SqlDbType.VarChar).Value = strfldDiscountTypeDescription
                scCommand.Parameters.Add("@fldDiscountTypeActive", SqlDbType.Bit).Value = blnfldDiscountTypeActive
                ' A SqlParameter whose Value is Nothing counts as not supplied and makes the
                ' statement fail, so an empty percentage is turned into DBNull.Value to store SQL
                ' NULL.
                If decfldDiscountTypePercentage Is Nothing Then
                    scCommand.Parameters.Add("@fldDiscountTypePercentage", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldDiscountTypePercentage", SqlDbType.Money).Value = decfldDiscountTypePercentage
                End If
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'This catch block will prevent "Error updating record in table" event log 
            'from being recored when Response.Redirect is called
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbDiscountType.Update: Error updating record in table ""DiscountType"": " _
                & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''Update method on shared connection. Does not use a transaction. 
    ''' Supplied SqlConnection must be open.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrDiscountType)
        ' This is the same fixed three-column update as the row-based overload above, but it runs
        ' on the caller's open connection, which is left open afterwards.
        Try
            Dim strSqlStatement As String = _
                "UPDATE [DiscountType] SET" _
                & " [fldDiscountTypeDescription] = @fldDiscountTypeDescription," _
                & " [fldDiscountTypeActive] = @fldDiscountTypeActive," _
                & " [fldDiscountTypePercentage] = @fldDiscountTypePercentage" _
                & " WHERE [fldDiscountTypeID] = @fldDiscountTypeID"

            ' The command is disposed here, but scConnection is left open for the caller to reuse
            ' or close.
            Using scCommand As New SqlCommand(strSqlStatement, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldDiscountTypeID)
                scCommand.Parameters.Add("@fldDiscountTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldDiscountTypeDescription)
                scCommand.Parameters.Add("@fldDiscountTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldDiscountTypeActive)
                ' A percentage that is DBNull.Value in the row is passed through as is and clears
                ' the column.
                scCommand.Parameters.Add("@fldDiscountTypePercentage", SqlDbType.Money).Value = drRow(FieldNamefldDiscountTypePercentage)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'This catch block will prevent "Error updating record in table" event log 
            'from being recored when Response.Redirect is called
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbDiscountType.Update: Error updating record in table ""DiscountType"": " _
                & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    '''Update method on shared connection. Does not use a transaction. 
    ''' Supplied SqlConnection must be open.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldDiscountTypeID As Int64, ByVal ParamArray aspParams() As SqlParameter)
        ' This is the ParamArray column-picking update run on a caller's open connection; the
        ' caller's parameters are checked and turned into SET clauses exactly as in the
        ' self-connecting version.
        Try
            Dim strSqlStatement As String
            Dim lstColumns As New List(Of String)

            'Check each parameter name for a leading "@"
            For Each par As SqlParameter In aspParams
                If par.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & par.ParameterName)
                Else
                    ' For example, "@fldDiscountTypeDescription" becomes
                    ' "[fldDiscountTypeDescription] = @fldDiscountTypeDescription", joined to the
                    ' others with ", ".
                    lstColumns.Add("[" & par.ParameterName.TrimStart("@"c) & "] = " _
                        & par.ParameterName)
                End If
            Next par

            strSqlStatement = "UPDATE [DiscountType] SET " _
                & String.Join(", ", lstColumns.ToArray) _
                & " WHERE [fldDiscountTypeID] = @fldDiscountTypeID"

            ' The command is created without a transaction, so the connection must not have a
            ' pending local transaction.
            Using scCommand As New SqlCommand(strSqlStatement, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt).Value() = lngfldDiscountTypeID
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'This catch block will prevent "Error updating record in table" event log 
            'from being recored when Response.Redirect is called
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbDiscountType.Update: Error updating record in table ""DiscountType"": " _
                & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' This explicit-values update runs inside the caller's transaction, so the change is committed
    ''' or rolled back together with the caller's other commands on that transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldDiscountTypeID As Int64, ByVal strfldDiscountTypeDescription As String, ByVal blnfldDiscountTypeActive As Boolean, ByVal decfldDiscountTypePercentage As Decimal?)
        Try
            Dim strSqlStatement As String = _
                "UPDATE [DiscountType] SET" _
                & " [fldDiscountTypeDescription] = @fldDiscountTypeDescription," _
                & " [fldDiscountTypeActive] = @fldDiscountTypeActive," _
                & " [fldDiscountTypePercentage] = @fldDiscountTypePercentage" _
                & " WHERE [fldDiscountTypeID] = @fldDiscountTypeID"

            ' Passing stTransaction enlists the command; the transaction must belong to
            ' scConnection, and committing or rolling it back remains the caller's job.
            Using scCommand As New SqlCommand(strSqlStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt).Value = lngfldDiscountTypeID
                scCommand.Parameters.Add("@fldDiscountTypeDescription", SqlDbType.VarChar).Value = strfldDiscountTypeDescription
                scCommand.Parameters.Add("@fldDiscountTypeActive", SqlDbType.Bit).Value = blnfldDiscountTypeActive
                ' As in the non-transactional overload, an empty nullable percentage becomes
                ' DBNull.Value because a Nothing parameter value would count as missing.
                If decfldDiscountTypePercentage Is Nothing Then
                    scCommand.Parameters.Add("@fldDiscountTypePercentage", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldDiscountTypePercentage", SqlDbType.Money).Value = decfldDiscountTypePercentage
                End If
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'This catch block will prevent "Error updating record in table" event log 
            'from being recored when Response.Redirect is called
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbDiscountType.Update: Error updating record in table ""DiscountType"": " _
                & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''Update method on shared connection and transaction.
    ''' Supplied SqlConnection and SqlTransaction must be open.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrDiscountType)
        ' This row-based update runs under the caller's transaction; every non-key column is
        ' overwritten with the row's current values.
        Try
            Dim strSqlStatement As String = "UPDATE [DiscountType]" _
                & " SET [fldDiscountTypeDescription] = @fldDiscountTypeDescription, " _
                & "[fldDiscountTypeActive] = @fldDiscountTypeActive, " _
                & "[fldDiscountTypePercentage] = @fldDiscountTypePercentage" _
                & " WHERE [fldDiscountTypeID] = @fldDiscountTypeID"

            ' The command joins the caller's transaction, so nothing is committed here, and a
            ' failure leaves the caller to decide whether to roll back.
            Using scCommand As New SqlCommand(strSqlStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldDiscountTypeID)
                scCommand.Parameters.Add("@fldDiscountTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldDiscountTypeDescription)
                scCommand.Parameters.Add("@fldDiscountTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldDiscountTypeActive)
                scCommand.Parameters.Add("@fldDiscountTypePercentage", SqlDbType.Money).Value = drRow(FieldNamefldDiscountTypePercentage)
                scCommand.ExecuteNonQuery()
            End Using


        Catch ex As System.Threading.ThreadAbortException
            'This catch block will prevent "Error updating record in table" event log 
            'from being recored when Response.Redirect is called
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbDiscountType.Update: Error updating record in table ""DiscountType"": " _
                & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''Update method on shared connection and transaction.
    ''' Supplied SqlConnection and SqlTransaction must be open.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
, ByVal lngfldDiscountTypeID As Int64, ByVal ParamArray aspParams() As SqlParameter)
        ' This ParamArray update runs under the caller's transaction; the column list comes from
        ' the parameter names as in the other ParamArray overloads.
        Try
            Dim strSqlStatement As String
            Dim lstColumns As New List(Of String)

            'Check each parameter name for a leading "@"
            For Each par As SqlParameter In aspParams
                If par.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & par.ParameterName)
                Else
                    lstColumns.Add("[" & par.ParameterName.TrimStart("@"c) & "] = " _
                        & par.ParameterName)
                End If
            Next par

            strSqlStatement = "UPDATE [DiscountType] SET " _
                & String.Join(", ", lstColumns.ToArray) _
                & " WHERE [fldDiscountTypeID] = @fldDiscountTypeID"

            ' The command is enlisted in stTransaction, so the partial update takes effect only
            ' when the caller commits.
            Using scCommand As New SqlCommand(strSqlStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt).Value() = lngfldDiscountTypeID
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'This catch block will prevent "Error updating record in table" event log 
            'from being recored when Response.Redirect is called
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbDiscountType.Update: Error updating record in table ""DiscountType"": " _
                & ex.Message, ex)
        End Try

    End Sub

#End Region


#End Region


#Region "Data Retrieval Methods"


#Region "GetDataRow"

    ''' <summary>
    '''GetDataRow method. No parameters. Returns the first record in the table.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow() As clsDrDiscountType
        ' The result stays Nothing when the table is empty, so callers must check for Nothing
        ' before using the row.
        Dim drRow As clsDrDiscountType = Nothing
        Try
            ' There is no ORDER BY, so which row comes back first is up to the server.
            Dim strSqlStatement As String = _
                "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage]" _
                & " FROM [DiscountType]"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSqlStatement, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtTable As New clsDtDiscountType
                            sdaAdapter.Fill(dtTable)
                            ' The whole result set is loaded into the table, but only row 0 is
                            ' returned.
                            If dtTable.Rows.Count > 0 Then
                                drRow = CType(dtTable.Rows(0), clsDrDiscountType)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so a request ended by Response.Redirect is not reported as a data
            ' error.
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbDiscountType.GetDataRow: Error retrieving data from table ""DiscountType"": " _
                & ex.Message, ex)
        End Try
        ' The return sits after Try, so it is reached only when no exception was raised.
        Return drRow
    End Function

    ''' <summary>
    '''GetDataRow method. Accepts list of SqlParameter objects, combined with AND.
    ''' Returns the first matching record.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrDiscountType
        ' Returns Nothing when no row matches all the conditions.
        Dim drRow As clsDrDiscountType = Nothing
        Try
            Dim strSqlStatement As String
            Dim par As SqlParameter
            Dim lstWhere As New List(Of String)

            strSqlStatement = _
                "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage]" _
                & " FROM [DiscountType]"

            'Check each parameter name for a leading "@"
            For Each par In aspParams
                ' As in Update, the "@" is needed because the same name is used as both the column
                ' and the SQL variable.
                If par.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & par.ParameterName)
                Else
                    ' Trim removes "@" from both ends of the name; "@fldDiscountTypeActive" gives
                    ' "[fldDiscountTypeActive] = @fldDiscountTypeActive".
                    lstWhere.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
                End If
            Next par

            ' With no parameters there is no WHERE clause, so the first row of the whole table is
            ' returned, the same as GetDataRow().
            If lstWhere.Count > 0 Then
                strSqlStatement = strSqlStatement & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSqlStatement, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Values reach the server only as parameters; the SQL text holds nothing but
                    ' their names.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtTable As New clsDtDiscountType
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drRow = CType(dtTable.Rows(0), clsDrDiscountType)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbDiscountType.GetDataRow: Error retrieving data from table ""DiscountType"": " _
                & ex.Message, ex)
        End Try
        Return drRow
    End Function

    ''' <summary>
    '''GetDataRowLike method. Accepts list of SqlParameter objects, combined with AND.
    ''' String values are compared with LIKE. Returns the first matching record.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrDiscountType
        ' Returns Nothing when no row matches; the conditions are joined with AND just as in
        ' GetDataRow.
        Dim drRow As clsDrDiscountType = Nothing
        Try
            Dim strSqlStatement As String
            Dim par As SqlParameter
            Dim lstWhere As New List(Of String)

            strSqlStatement = _
                "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage]" _
                & " FROM [DiscountType]"

            'Check each parameter name for a leading "@"
            For Each par In aspParams
                If par.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & par.ParameterName)
                End If
                ' The clause is chosen by the runtime type of Value: a String uses LIKE, while any
                ' other value, including DBNull.Value, uses "=".
                If TypeOf par.Value Is String Then
                    ' The caller supplies any wildcards in the value itself, for example "%staff%"
                    ' for a description containing "staff"; a string with no wildcards matches
                    ' only the exact text.
                    lstWhere.Add("[" & par.ParameterName.Trim("@"c) & "] LIKE " & par.ParameterName)
                Else
                    ' A numeric or boolean value such as True for the Active column is compared
                    ' with "=".
                    lstWhere.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
                End If
            Next par

            If lstWhere.Count > 0 Then
                strSqlStatement = strSqlStatement & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSqlStatement, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtTable As New clsDtDiscountType
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drRow = CType(dtTable.Rows(0), clsDrDiscountType)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbDiscountType.GetDataRow: Error retrieving data from table ""DiscountType"": " _
                & ex.Message, ex)
        End Try
        Return drRow
    End Function

    ''' <summary>
    '''GetDataRow method. Returns the record with the given ID.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal lngfldDiscountTypeID As Int64) As clsDrDiscountType
        ' Looks up a single record by its key and returns Nothing when no record has that ID.
        Dim drRow As clsDrDiscountType = Nothing
        Try
            Dim strSqlStatement As String = _
                "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage]" _
                & " FROM [DiscountType]" _
                & " WHERE [fldDiscountTypeID] = @fldDiscountTypeID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSqlStatement, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the parameter type from the Int64 argument, which maps
                    ' to BigInt, the same type the Update overloads declare for this key.
                    scCommand.Parameters.AddWithValue("@fldDiscountTypeID", lngfldDiscountTypeID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtTable As New clsDtDiscountType
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                ' At most one row is expected for an ID, and row 0 is the one
                                ' returned.
                                drRow = CType(dtTable.Rows(0), clsDrDiscountType)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbDiscountType.GetDataRow: Error retrieving data from table ""DiscountType"": " _
                & ex.Message, ex)
        End Try
        Return drRow
    End Function

#End Region


#Region "GetDataTable"

    ''' <summary>
    '''GetDataTable method. No parameters. Returns all records in the table.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable() As clsDtDiscountType
        ' The table is created inside the Using blocks but is not disposed there, because
        ' ownership passes to the caller.
        Dim dtTable As clsDtDiscountType
        Try
            Dim strSqlStatement As String = _
                "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage]" _
                & " FROM [DiscountType]"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSqlStatement, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' A query that finds no rows still returns an empty table, never Nothing.
                        dtTable = New clsDtDiscountType
                        sdaAdapter.Fill(dtTable)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbDiscountType.GetDataTable: Error retrieving data from table ""DiscountType"": " _
                & ex.Message, ex)
        End Try
        ' Reached only when the fill succeeded, so dtTable is always assigned here.
        Return dtTable
    End Function

    ''' <summary>
    '''GetDataTableSort method. Returns all records in the table in the given order.
    ''' </summary>
    ''' <remarks>Only the table's columns, optionally followed by ASC or DESC, are accepted.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtDiscountType
        ' strOrderBy is added to the SQL as text, so it is accepted only after every
        ' comma-separated part passes the column and direction check below.
        Dim dtTable As clsDtDiscountType
        Try
            ' The allowed sort columns are the four column-name constants of this class, compared
            ' with case ignored.
            Dim astrSortColumns() As String = {FieldNamefldDiscountTypeID, FieldNamefldDiscountTypeDescription, _
                FieldNamefldDiscountTypeActive, FieldNamefldDiscountTypePercentage}

            ' A null order string is treated as empty; that gives one empty part with no words,
            ' which is rejected, so an ORDER BY is always required.
            For Each strSortItem As String In If(strOrderBy, "").Split(","c)
                ' Splitting on spaces with empty entries removed lets "fldDiscountTypeID   DESC"
                ' and " fldDiscountTypeID" both pass.
                Dim astrWords() As String = strSortItem.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                ' Each part must be one or two words: a known column, optionally bracketed, plus
                ' an optional ASC or DESC. "[fldDiscountTypeDescription] desc, fldDiscountTypeID"
                ' passes, while "fldDiscountTypeID DESC NULLS" (three words) and
                ' "fldDiscountTypeID," (an empty trailing part) both throw.
                If astrWords.Length = 0 OrElse astrWords.Length > 2 _
                    OrElse Not astrSortColumns.Contains(astrWords(0).Trim("["c, "]"c), StringComparer.OrdinalIgnoreCase) _
                    OrElse (astrWords.Length = 2 AndAlso _
                        Not String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) AndAlso _
                        Not String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then
                    Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
                End If
            Next

            ' The checked string is added exactly as the caller wrote it, brackets and spacing
            ' included.
            Dim strSqlStatement As String = _
                "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage]" _
                & " FROM [DiscountType]" _
                & " ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSqlStatement, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dtTable = New clsDtDiscountType
                        sdaAdapter.Fill(dtTable)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbDiscountType.GetDataTable: Error retrieving data from table ""DiscountType"": " _
                & ex.Message, ex)
        End Try
        Return dtTable
    End Function

    ''' <summary>
    '''GetDataTable method. Accepts list of SqlParameter objects, combined with AND.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtDiscountType
        ' Returns every row that matches all the parameters, or the whole table when none are
        ' given.
        Dim dtTable As clsDtDiscountType
        Try
            Dim strSqlStatement As String
            Dim par As SqlParameter
            Dim lstWhere As New List(Of String)

            strSqlStatement = _
                "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage]" _
                & " FROM [DiscountType]"

            'Check each parameter name for a leading "@"
            For Each par In aspParams
                If par.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & par.ParameterName)
                Else
                    ' Each parameter becomes an equality test on the column of the same name; SQL
                    ' "=" never matches NULL, so a DBNull.Value parameter finds no rows.
                    lstWhere.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
                End If
            Next par

            ' For example, two parameters give "WHERE [fldDiscountTypeActive] =
            ' @fldDiscountTypeActive AND [fldDiscountTypePercentage] =
            ' @fldDiscountTypePercentage".
            If lstWhere.Count > 0 Then
                strSqlStatement = strSqlStatement & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSqlStatement, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The parameters go onto the command before the adapter runs it, since Fill
                    ' executes this same command.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dtTable = New clsDtDiscountType
                        sdaAdapter.Fill(dtTable)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbDiscountType.GetDataTable: Error retrieving data from table ""DiscountType"": " _
                & ex.Message, ex)
        End Try
        ' The caller owns the returned table, which holds all matching rows in the order the
        ' server gave them.
        Return dtTable
    End Function

#End Region


#End Region


End Class
