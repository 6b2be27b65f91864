' Reads and updates rows of the SQL Server table Specie for a partial class whose shared members
' each run one parameterised statement. The Update overloads come in three groups. One group opens
' and closes its own connection from Connection.PcsConnectionString, one uses a connection the
' caller supplies, and one also enlists the command in the caller's transaction. Each group takes
' the new values as explicit arguments, as a clsDrSpecie row, or as a list of SqlParameter objects
' that picks which columns to set. The GetDataRow, GetDataRowLike and GetDataTable functions each
' fill a fresh clsDtSpecie through a SqlDataAdapter and return either its first row or the whole
' table. Failures are rethrown as ApplicationException with the original exception as
' InnerException, except ThreadAbortException, which passes through unchanged.
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbSpecie


#Region " Table of Species "



#End Region ' Table of Species

#Region " Methods "

    ''' <summary>
    ''' Overwrites all four non-key columns of the row whose fldSpecieCode matches, on a private
    ''' connection. No row count is checked, so a code that matches no row finishes silently with
    ''' zero rows changed.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal shtfldSpecieCode As Int16, _
                                       ByVal strfldSpecieDescription As String, _
                                       ByVal shtfldSpeciesButtonsSet As Int16?, _
                                       ByVal blnfldSpecieActive As Boolean, _
                                       ByVal strfldAdditionCode As String)
        ' The Try wraps the whole body, so an error in opening the connection or in running the
        ' statement reaches the caller as one ApplicationException.
        Try
            ' The key column appears only in the WHERE clause, so no overload here can change a
            ' species code.
            Dim strSql As String = "UPDATE [Specie] " & _
                "SET [fldSpecieDescription] = @fldSpecieDescription, [fldSpeciesButtonsSet] = @fldSpeciesButtonsSet, [fldSpecieActive] = @fldSpecieActive, [fldAdditionCode] = @fldAdditionCode " & _
                "WHERE [fldSpecieCode] = @fldSpecieCode"
            ' The connection is scoped to this call and is disposed on every exit path, including
            ' when ExecuteNonQuery throws.
            Using cnSql As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnSql.Open()
                Using cmSql As New SqlClient.SqlCommand(strSql, cnSql)
                    ' Thirty seconds, applied the same way to every command in this file.
                    cmSql.CommandTimeout = 30
                    cmSql.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                    ' Only the description is passed through without a Nothing check, unlike the
                    ' two nullable fields below, so any value the caller supplies goes to the
                    ' parameter as it is.
                    cmSql.Parameters.Add("@fldSpecieDescription", SqlDbType.VarChar).Value = strfldSpecieDescription
                    ' A Nullable(Of Int16) with no value is mapped to DBNull.Value so that the
                    ' column is written as SQL NULL. For example, Nothing stores NULL, while a
                    ' value such as 3 stores 3.
                    If shtfldSpeciesButtonsSet Is Nothing Then
                        cmSql.Parameters.Add("@fldSpeciesButtonsSet", SqlDbType.SmallInt).Value = DBNull.Value
                    Else
                        cmSql.Parameters.Add("@fldSpeciesButtonsSet", SqlDbType.SmallInt).Value = shtfldSpeciesButtonsSet
                    End If
                    cmSql.Parameters.Add("@fldSpecieActive", SqlDbType.Bit).Value = blnfldSpecieActive
                    ' A Nothing string is stored as SQL NULL in the same way, while an empty
                    ' string stays an empty string.
                    If strfldAdditionCode Is Nothing Then
                        cmSql.Parameters.Add("@fldAdditionCode", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmSql.Parameters.Add("@fldAdditionCode", SqlDbType.NVarChar).Value = strfldAdditionCode
                    End If
                    ' The result of ExecuteNonQuery (the number of affected rows) is discarded.
                    cmSql.ExecuteNonQuery()
                End Using
                cnSql.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Rethrowing a ThreadAbortException unchanged keeps it out of the general handler
            ' below, so a thread abort is never wrapped as an ApplicationException.
            Throw
        Catch ex As Exception
            ' The message adds the method and table names, and ex is kept as InnerException so the
            ' SqlException details survive.
            Throw New System.ApplicationException("clsDbSpecie.Update: " & _
                "Error updating record in table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same statement as the explicit-value overload, with every value read from the typed row by
    ''' column name. DBNull values already held in the row pass straight into the parameters, so the
    ''' row needs no null mapping of its own.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal drRow As clsDrSpecie)
        Try
            Dim strSql As String = "UPDATE [Specie] " & _
                "SET [fldSpecieDescription] = @fldSpecieDescription, [fldSpeciesButtonsSet] = @fldSpeciesButtonsSet, [fldSpecieActive] = @fldSpecieActive, [fldAdditionCode] = @fldAdditionCode " & _
                "WHERE [fldSpecieCode] = @fldSpecieCode"
            Using cnSql As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnSql.Open()
                Using cmSql As New SqlClient.SqlCommand(strSql, cnSql)
                    cmSql.CommandTimeout = 30
                    ' The WHERE key comes from the row's current fldSpecieCode value. Changing
                    ' that value in the row before the call would therefore target a different
                    ' record.
                    cmSql.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
                    cmSql.Parameters.Add("@fldSpecieDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSpecieDescription)
                    cmSql.Parameters.Add("@fldSpeciesButtonsSet", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpeciesButtonsSet)
                    cmSql.Parameters.Add("@fldSpecieActive", SqlDbType.Bit).Value = drRow(FieldNamefldSpecieActive)
                    cmSql.Parameters.Add("@fldAdditionCode", SqlDbType.NVarChar).Value = drRow(FieldNamefldAdditionCode)
                    cmSql.ExecuteNonQuery()
                End Using
                cnSql.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSpecie.Update: " & _
                "Error updating record in table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Partial update on a private connection: only the columns named by the supplied parameters
    ''' are set. Each parameter name, minus its leading '@', must equal a column name of Specie. At
    ''' least one parameter is needed, because with none the SET clause is empty and the statement
    ''' fails, surfacing as ApplicationException.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal shtfldSpecieCode As Int16, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' Collects one "[column] = @column" assignment per parameter, in the order the
            ' parameters were given.
            Dim lstParams As New System.Collections.Generic.List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The name serves both as the SQL column and as the placeholder, so without the
                ' '@' the generated assignment would not refer to a parameter.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For a parameter named @fldSpecieActive, this adds "[fldSpecieActive] =
                ' @fldSpecieActive". TrimStart removes every leading '@' but leaves the rest of
                ' the name as it is.
                lstParams.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Two parameters, @fldSpecieActive and @fldAdditionCode, produce "SET
            ' [fldSpecieActive] = @fldSpecieActive, [fldAdditionCode] = @fldAdditionCode",
            ' followed by the WHERE on fldSpecieCode.
            Dim strSql As String = "UPDATE [Specie] " & _
                "SET " & String.Join(", ", lstParams.ToArray) & " " & _
                "WHERE [fldSpecieCode] = @fldSpecieCode"

            Using cnSql As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnSql.Open()
                Using cmSql As New SqlClient.SqlCommand(strSql, cnSql)
                    cmSql.CommandTimeout = 30
                    ' The key parameter is added here rather than supplied by the caller, and it
                    ' must match the @fldSpecieCode placeholder in the WHERE clause.
                    cmSql.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                    ' The caller's parameter objects are added to this command's collection as
                    ' they are, with their own types and values.
                    cmSql.Parameters.AddRange(aspParams)
                    cmSql.ExecuteNonQuery()
                End Using
                cnSql.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSpecie.Update: " & _
                "Error updating record in table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Caller-connection form of the explicit-value update. The connection is neither opened nor
    ''' closed here, so it must already be open and stays open afterwards. The caller keeps
    ''' ownership of it.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
                                       ByVal shtfldSpecieCode As Int16, _
                                       ByVal strfldSpecieDescription As String, _
                                       ByVal shtfldSpeciesButtonsSet As Int16?, _
                                       ByVal blnfldSpecieActive As Boolean, _
                                       ByVal strfldAdditionCode As String)
        Try
            Dim strSql As String = "UPDATE [Specie] " & _
                "SET [fldSpecieDescription] = @fldSpecieDescription, [fldSpeciesButtonsSet] = @fldSpeciesButtonsSet, [fldSpecieActive] = @fldSpecieActive, [fldAdditionCode] = @fldAdditionCode " & _
                "WHERE [fldSpecieCode] = @fldSpecieCode"
            ' Only the command is disposed here. The Using does not touch the connection passed
            ' in.
            Using cmSql As New SqlClient.SqlCommand(strSql, scConnection)
                cmSql.CommandTimeout = 30
                cmSql.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                cmSql.Parameters.Add("@fldSpecieDescription", SqlDbType.VarChar).Value = strfldSpecieDescription
                ' Same null handling as the private-connection overload: no value becomes SQL
                ' NULL.
                If shtfldSpeciesButtonsSet Is Nothing Then
                    cmSql.Parameters.Add("@fldSpeciesButtonsSet", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmSql.Parameters.Add("@fldSpeciesButtonsSet", SqlDbType.SmallInt).Value = shtfldSpeciesButtonsSet
                End If
                cmSql.Parameters.Add("@fldSpecieActive", SqlDbType.Bit).Value = blnfldSpecieActive
                If strfldAdditionCode Is Nothing Then
                    cmSql.Parameters.Add("@fldAdditionCode", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmSql.Parameters.Add("@fldAdditionCode", SqlDbType.NVarChar).Value = strfldAdditionCode
                End If
                ' If the caller's connection has a pending transaction, SqlClient requires the
                ' command to be enlisted in it. This overload does not enlist the command, so it
                ' suits connections without an open transaction.
                cmSql.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSpecie.Update: " & _
                "Error updating record in table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Caller-connection form of the row update. The connection must be open, and it is left open
    ''' after the call.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
                                       ByVal drRow As clsDrSpecie)
        Try
            Dim strSql As String = "UPDATE [Specie] " & _
                "SET [fldSpecieDescription] = @fldSpecieDescription, [fldSpeciesButtonsSet] = @fldSpeciesButtonsSet, [fldSpecieActive] = @fldSpecieActive, [fldAdditionCode] = @fldAdditionCode " & _
                "WHERE [fldSpecieCode] = @fldSpecieCode"
            ' No transaction is set on this command. The transaction overloads further down cover
            ' that case.
            Using cmSql As New SqlClient.SqlCommand(strSql, scConnection)
                cmSql.CommandTimeout = 30
                ' The values are read from the row at execution time, so the row's current values
                ' are what get written.
                cmSql.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
                cmSql.Parameters.Add("@fldSpecieDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSpecieDescription)
                cmSql.Parameters.Add("@fldSpeciesButtonsSet", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpeciesButtonsSet)
                cmSql.Parameters.Add("@fldSpecieActive", SqlDbType.Bit).Value = drRow(FieldNamefldSpecieActive)
                cmSql.Parameters.Add("@fldAdditionCode", SqlDbType.NVarChar).Value = drRow(FieldNamefldAdditionCode)
                cmSql.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSpecie.Update: " & _
                "Error updating record in table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Caller-connection form of the partial update. The same rules apply: each name needs a
    ''' leading '@' and must match a column, and at least one parameter is required.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
                                       ByVal shtfldSpecieCode As Int16, _
                                       ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim lstParams As New System.Collections.Generic.List(Of String)
            ' The names are checked before any command is built, so a bad name fails without
            ' sending anything to the server.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The assignment text is built exactly as in the private-connection partial
                ' update.
                lstParams.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            Dim strSql As String = "UPDATE [Specie] " & _
                "SET " & String.Join(", ", lstParams.ToArray) & " " & _
                "WHERE [fldSpecieCode] = @fldSpecieCode"

            Using cmSql As New SqlClient.SqlCommand(strSql, scConnection)
                cmSql.CommandTimeout = 30
                ' The key is bound separately from the SET parameters, with the value given in
                ' shtfldSpecieCode.
                cmSql.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                cmSql.Parameters.AddRange(aspParams)
                cmSql.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSpecie.Update: " & _
                "Error updating record in table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional form of the explicit-value update. The connection must be open and the
    ''' transaction must belong to it. Commit or rollback is left to the caller, so a failure here
    ''' rolls nothing back by itself.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
                                       ByVal stTransaction As SqlTransaction, _
                                       ByVal shtfldSpecieCode As Int16, _
                                       ByVal strfldSpecieDescription As String, _
                                       ByVal shtfldSpeciesButtonsSet As Int16?, _
                                       ByVal blnfldSpecieActive As Boolean, _
                                       ByVal strfldAdditionCode As String)
        Try
            Dim strSql As String = "UPDATE [Specie] " & _
                "SET [fldSpecieDescription] = @fldSpecieDescription, [fldSpeciesButtonsSet] = @fldSpeciesButtonsSet, [fldSpecieActive] = @fldSpecieActive, [fldAdditionCode] = @fldAdditionCode " & _
                "WHERE [fldSpecieCode] = @fldSpecieCode"
            ' The three-argument constructor enlists the command in stTransaction, so the update
            ' becomes visible only when the caller commits.
            Using cmSql As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmSql.CommandTimeout = 30
                cmSql.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                cmSql.Parameters.Add("@fldSpecieDescription", SqlDbType.VarChar).Value = strfldSpecieDescription
                If shtfldSpeciesButtonsSet Is Nothing Then
                    cmSql.Parameters.Add("@fldSpeciesButtonsSet", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmSql.Parameters.Add("@fldSpeciesButtonsSet", SqlDbType.SmallInt).Value = shtfldSpeciesButtonsSet
                End If
                cmSql.Parameters.Add("@fldSpecieActive", SqlDbType.Bit).Value = blnfldSpecieActive
                If strfldAdditionCode Is Nothing Then
                    cmSql.Parameters.Add("@fldAdditionCode", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmSql.Parameters.Add("@fldAdditionCode", SqlDbType.NVarChar).Value = strfldAdditionCode
                End If
                cmSql.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSpecie.Update: " & _
                "Error updating record in table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional form of the row update, with the same rules for the connection and the
    ''' transaction as the overload above.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
                                       ByVal stTransaction As SqlTransaction, _
                                       ByVal drRow As clsDrSpecie)
        Try
            Dim strSql As String = "UPDATE [Specie] " & _
                "SET [fldSpecieDescription] = @fldSpecieDescription, [fldSpeciesButtonsSet] = @fldSpeciesButtonsSet, [fldSpecieActive] = @fldSpecieActive, [fldAdditionCode] = @fldAdditionCode " & _
                "WHERE [fldSpecieCode] = @fldSpecieCode"
            ' Commands in this file that run on a connection with an active transaction must be
            ' enlisted in it. This one is, through the constructor.
            Using cmSql As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmSql.CommandTimeout = 30
                cmSql.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
                cmSql.Parameters.Add("@fldSpecieDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSpecieDescription)
                cmSql.Parameters.Add("@fldSpeciesButtonsSet", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpeciesButtonsSet)
                cmSql.Parameters.Add("@fldSpecieActive", SqlDbType.Bit).Value = drRow(FieldNamefldSpecieActive)
                cmSql.Parameters.Add("@fldAdditionCode", SqlDbType.NVarChar).Value = drRow(FieldNamefldAdditionCode)
                cmSql.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSpecie.Update: " & _
                "Error updating record in table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional form of the partial update. It builds the same SET list from the parameter
    ''' names and runs it inside the caller's transaction.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
                                       ByVal stTransaction As SqlTransaction, _
                                       ByVal shtfldSpecieCode As Int16, _
                                       ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' Validation and SQL building happen before the command exists, so a bad name throws
            ' without touching the transaction's work. The outer handler still wraps that error as
            ' ApplicationException.
            Dim lstParams As New System.Collections.Generic.List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstParams.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            Dim strSql As String = "UPDATE [Specie] " & _
                "SET " & String.Join(", ", lstParams.ToArray) & " " & _
                "WHERE [fldSpecieCode] = @fldSpecieCode"

            ' As in the other transactional overloads, the caller's connection and transaction are
            ' used but never disposed here.
            Using cmSql As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmSql.CommandTimeout = 30
                cmSql.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                cmSql.Parameters.AddRange(aspParams)
                cmSql.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSpecie.Update: " & _
                "Error updating record in table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the whole table and returns its first row, or Nothing when the table is empty. With no
    ''' ORDER BY, SQL Server does not guarantee which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrSpecie
        Dim drRow As clsDrSpecie = Nothing
        Try
            ' The column list is the same in every select here. A row built from it must fit the
            ' clsDtSpecie it is filled into.
            Dim strSql As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] " & _
                "FROM [Specie]"

            Using cnSql As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnSql.Open()
                Using cmSql As New SqlClient.SqlCommand(strSql, cnSql)
                    cmSql.CommandTimeout = 30

                    ' Fill opens the connection itself only when it is closed, and here it is
                    ' already open, so the adapter simply runs the select on it.
                    Using daSql As New SqlClient.SqlDataAdapter(cmSql)
                        Using dtPar As New clsDtSpecie()
                            daSql.Fill(dtPar)
                            ' An empty result leaves drRow as Nothing, so callers must test for
                            ' Nothing rather than expect an exception.
                            If dtPar.Rows.Count > 0 Then
                                ' The typed table creates its rows as clsDrSpecie, which lets this
                                ' cast succeed. The returned row still belongs to dtPar.
                                drRow = CType(dtPar.Rows(0), clsDrSpecie)
                            End If
                        End Using
                    End Using
                End Using
                cnSql.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSpecie.GetDataRow: " & _
                "Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
        ' Reached only on success, because every failure above throws.
        Return drRow
    End Function

    ''' <summary>
    ''' Returns the first row matching all the given parameters joined with AND. With no parameters
    ''' there is no WHERE clause, so this behaves like the parameterless GetDataRow.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrSpecie
        Dim drRow As clsDrSpecie = Nothing
        Try
            Dim strSql As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] " & _
                "FROM [Specie]"
            ' Each parameter becomes an equality filter on the column that has its name.
            Dim lstParams As New System.Collections.Generic.List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Unlike the update builders, Trim removes '@' from both ends of the name. For
                ' @fldSpecieCode with value 5, the filter is "[fldSpecieCode] = @fldSpecieCode".
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Two parameters, @fldSpecieActive and @fldSpeciesButtonsSet, give "WHERE
            ' [fldSpecieActive] = @fldSpecieActive AND [fldSpeciesButtonsSet] =
            ' @fldSpeciesButtonsSet".
            If lstParams.Count > 0 Then
                strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using cnSql As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnSql.Open()
                Using cmSql As New SqlClient.SqlCommand(strSql, cnSql)
                    cmSql.CommandTimeout = 30
                    ' The parameters are bound under the same names as the placeholders built
                    ' above, so their order does not matter.
                    cmSql.Parameters.AddRange(aspParams)
                    Using daSql As New SqlClient.SqlDataAdapter(cmSql)
                        Using dtPar As New clsDtSpecie()
                            daSql.Fill(dtPar)
                            If dtPar.Rows.Count > 0 Then
                                drRow = CType(dtPar.Rows(0), clsDrSpecie)
                            End If
                        End Using
                    End Using
                End Using
                cnSql.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSpecie.GetDataRow: " & _
                "Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
        Return drRow
    End Function

    ''' <summary>
    ''' Like the filtered GetDataRow, except that a parameter holding a String is matched with LIKE
    ''' and every other parameter with equality. The caller must put any wildcards into the string
    ''' value itself. Errors are reported under the GetDataRow label.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrSpecie
        Dim drRow As clsDrSpecie = Nothing
        Try
            Dim strSql As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] " & _
                "FROM [Specie]"
            Dim lstParams As New System.Collections.Generic.List(Of String)
            ' The '@' check runs before the value's type is examined, for both kinds of filter.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on SqlDbType. A string with
                ' no wildcards therefore acts as an exact match. For example, "Oak%" yields
                ' "[fldSpecieDescription] LIKE @fldSpecieDescription" and matches descriptions
                ' starting with Oak.
                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstParams.Count > 0 Then
                ' All filters must hold, because they are joined with AND.
                strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using cnSql As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnSql.Open()
                Using cmSql As New SqlClient.SqlCommand(strSql, cnSql)
                    cmSql.CommandTimeout = 30
                    cmSql.Parameters.AddRange(aspParams)
                    Using daSql As New SqlClient.SqlDataAdapter(cmSql)
                        Using dtPar As New clsDtSpecie()
                            daSql.Fill(dtPar)
                            If dtPar.Rows.Count > 0 Then
                                drRow = CType(dtPar.Rows(0), clsDrSpecie)
                            End If
                        End Using
                    End Using
                End Using
                cnSql.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSpecie.GetDataRow: " & _
                "Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
        Return drRow
    End Function

    ''' <summary>
    ''' Looks up one species by its code and returns Nothing when no row has that code.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal shtfldSpecieCode As Int16) As clsDrSpecie
        Dim drRow As clsDrSpecie = Nothing
        Try
            Dim strSql As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] " & _
                "FROM [Specie] " & _
                "WHERE [fldSpecieCode] = @fldSpecieCode"

            Using cnSql As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnSql.Open()
                Using cmSql As New SqlClient.SqlCommand(strSql, cnSql)
                    cmSql.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the .NET value, and an Int16 maps to
                    ' SmallInt, the same type the Update overloads declare.
                    cmSql.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                    Using daSql As New SqlClient.SqlDataAdapter(cmSql)
                        Using dtPar As New clsDtSpecie()
                            daSql.Fill(dtPar)
                            ' Assuming fldSpecieCode is unique, at most one row comes back, and
                            ' taking the first row is enough.
                            If dtPar.Rows.Count > 0 Then
                                drRow = CType(dtPar.Rows(0), clsDrSpecie)
                            End If
                        End Using
                    End Using
                End Using
                cnSql.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSpecie.GetDataRow: " & _
                "Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
        Return drRow
    End Function

    ''' <summary>
    ''' Returns every row of Specie in a new clsDtSpecie. When the table is empty it returns an
    ''' empty table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtSpecie
        Dim dtPar As clsDtSpecie
        Try
            Dim strSql As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] " & _
                "FROM [Specie]"

            ' The connection is closed once the data is buffered, so the returned table is
            ' disconnected from the database.
            Using cnSql As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnSql.Open()
                Using cmSql As New SqlClient.SqlCommand(strSql, cnSql)
                    cmSql.CommandTimeout = 30
                    Using daSql As New SqlClient.SqlDataAdapter(cmSql)
                        ' The table is created outside any Using block because ownership passes to
                        ' the caller, who is then responsible for disposing it.
                        dtPar = New clsDtSpecie()
                        daSql.Fill(dtPar)
                    End Using
                End Using
                cnSql.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSpecie.GetDataTable: " & _
                "Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
        ' dtPar is assigned only inside the Try. Any path that fails before that assignment
        ' throws, so this line always returns the filled table.
        Return dtPar
    End Function

#End Region ' Methods

End Class
