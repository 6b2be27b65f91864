' Reads and updates rows of the SQL Server table CustomerOEM through shared methods that wrap
' ADO.NET commands. Update overloads run on a connection the caller supplies and must already have
' open, optionally inside the caller's transaction, and they send either a full typed row or only
' the columns named by SqlParameter objects. GetDataRow and GetDataTable overloads each open and
' close their own connection from Connection.PcsConnectionString and fill a typed clsDtCustomerOEM
' table. Their WHERE clauses are built from parameter names, and any ORDER BY text first passes
' through CheckedOrderBy. Every failure except a thread abort is rethrown as an
' ApplicationException that wraps the original error.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbCustomerOEM

#Region "Field Name Constants"

#End Region


#Region "Data Access Methods"
    ''' <summary>
    ''' Update data in table "CustomerOEM".
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, _
                drRow As clsDbCustomerOEM.clsDrCustomerOEM)
        ' Writes the description and active flag of one typed row back to the table, matching on
        ' its ID; the caller's connection must already be open, because ExecuteNonQuery does not
        ' open it.
        Try
            Dim strSqlUpdate As String = "UPDATE [CustomerOEM]" _
                        & " SET [fldCustomerOEMDescription] = @fldCustomerOEMDescription" _
                        & ", [fldCustomerOEMActive] = @fldCustomerOEMActive" _
                        & " WHERE [fldCustomerOEMID] = @fldCustomerOEMID"
            Using cmdToExecute As SqlCommand = New SqlCommand(strSqlUpdate, scConnection)
                cmdToExecute.CommandTimeout = 30
                With cmdToExecute.Parameters
                    ' Values come straight from the typed row through the FieldName constants, so
                    ' a DBNull in the row is sent as NULL; the ID is only used to find the row and
                    ' is never changed.
                    .Add("@fldCustomerOEMID", SqlDbType.BigInt).Value = drRow(FieldNamefldCustomerOEMID)
                    .Add("@fldCustomerOEMDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerOEMDescription)
                    .Add("@fldCustomerOEMActive", SqlDbType.Bit).Value = drRow(FieldNamefldCustomerOEMActive)
                End With
                ' The affected-row count is ignored, so an ID that matches no row updates nothing
                ' and raises no error.
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            ' A thread abort is rethrown unchanged so that callers see the abort itself and not a
            ' wrapped ApplicationException.
            Throw
        Catch ex As Exception
            ' Any other error is wrapped with the method and table name, and the original is kept
            ' as InnerException for diagnosis.
            Throw New ApplicationException("clsDbCustomerOEM.Update: Error updating record in table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates only the columns the caller names. Each parameter's name minus its leading "@"
    ''' becomes a column name, and the row is matched on the ID passed separately.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, lngfldCustomerOEMID As Long, ParamArray aspParams() As SqlParameter)
        Try
            Dim strKeyClause As String = "[fldCustomerOEMID] = @fldCustomerOEMID"
            Dim lstUpdateFields As New List(Of String)
            For Each spUpdate As SqlParameter In aspParams
                ' The "@" prefix is required both to form valid SQL parameter syntax and to derive
                ' the column name. This exception is raised inside the Try, so it reaches the
                ' caller wrapped by the Catch below.
                If Not spUpdate.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spUpdate.ParameterName)
                End If
                ' Example: a parameter named "@fldCustomerOEMActive" adds the text
                ' "[fldCustomerOEMActive] = @fldCustomerOEMActive" to the SET list. TrimStart
                ' removes every leading "@", not just one.
                lstUpdateFields.Add("[" & spUpdate.ParameterName.TrimStart(New Char() {CType("@", Char)}) & "] = " & spUpdate.ParameterName)
            Next
            ' If no parameters are given, the SET list is empty and the server rejects the
            ' statement; that error comes back as the wrapped ApplicationException.
            Dim strSqlUpdate As String = "UPDATE [CustomerOEM]" _
                        & " SET " & String.Join(", ", lstUpdateFields.ToArray) _
                        & " WHERE " & strKeyClause
            Using cmdToExecute As SqlCommand = New SqlCommand(strSqlUpdate, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' The key parameter is added separately from the caller's parameters, so its name
                ' is fixed by this method and not derived from any caller input.
                cmdToExecute.Parameters.Add("@fldCustomerOEMID", SqlDbType.BigInt).Value = lngfldCustomerOEMID
                ' In ADO.NET a SqlParameter can belong to only one parameter collection at a time,
                ' so the same parameter instances cannot be passed to a second call.
                cmdToExecute.Parameters.AddRange(aspParams)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.Update: Error updating record in table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Update data in table "CustomerOEM".
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, _
                stTransaction As SqlTransaction, _
                lngfldCustomerOEMID As Long, _
                strfldCustomerOEMDescription As String, _
                blnfldCustomerOEMActive As Boolean)
        ' Same update as the row-based version, but the values are passed individually and the
        ' command joins the caller's transaction, so the change commits or rolls back with it.
        Try
            Dim strSqlUpdate As String = "UPDATE [CustomerOEM]" _
                        & " SET [fldCustomerOEMDescription] = @fldCustomerOEMDescription" _
                        & ", [fldCustomerOEMActive] = @fldCustomerOEMActive" _
                        & " WHERE [fldCustomerOEMID] = @fldCustomerOEMID"
            ' A connection with a pending local transaction only runs commands that carry that
            ' transaction. That is why these overloads take it, and why the overloads without a
            ' transaction cannot be used while one is open.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSqlUpdate, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                With cmdToExecute.Parameters
                    .Add("@fldCustomerOEMID", SqlDbType.BigInt).Value = lngfldCustomerOEMID
                    .Add("@fldCustomerOEMDescription", SqlDbType.VarChar).Value = strfldCustomerOEMDescription
                    .Add("@fldCustomerOEMActive", SqlDbType.Bit).Value = blnfldCustomerOEMActive
                End With
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.Update: Error updating record in table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Update data in table "CustomerOEM".
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, _
                stTransaction As SqlTransaction, _
                drRow As clsDbCustomerOEM.clsDrCustomerOEM)
        ' Row-based update inside the caller's transaction. The connection and transaction belong
        ' to the caller, and this method neither commits nor closes them.
        Try
            Dim strSqlUpdate As String = "UPDATE [CustomerOEM]" _
                        & " SET [fldCustomerOEMDescription] = @fldCustomerOEMDescription" _
                        & ", [fldCustomerOEMActive] = @fldCustomerOEMActive" _
                        & " WHERE [fldCustomerOEMID] = @fldCustomerOEMID"
            Using cmdToExecute As SqlCommand = New SqlCommand(strSqlUpdate, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                With cmdToExecute.Parameters
                    .Add("@fldCustomerOEMID", SqlDbType.BigInt).Value = drRow(FieldNamefldCustomerOEMID)
                    .Add("@fldCustomerOEMDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerOEMDescription)
                    .Add("@fldCustomerOEMActive", SqlDbType.Bit).Value = drRow(FieldNamefldCustomerOEMActive)
                End With
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.Update: Error updating record in table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Partial-column update inside the caller's transaction. It builds the SET list the same way
    ''' as the non-transactional ParamArray overload and has the same empty-list and parameter-reuse
    ''' rules.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, lngfldCustomerOEMID As Long, ParamArray aspParams() As SqlParameter)
        Try
            Dim strKeyClause As String = "[fldCustomerOEMID] = @fldCustomerOEMID"
            Dim lstUpdateFields As New List(Of String)
            For Each spUpdate As SqlParameter In aspParams
                If Not spUpdate.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spUpdate.ParameterName)
                End If
                ' With "@fldCustomerOEMDescription" and "@fldCustomerOEMActive" passed in, the SET
                ' clause becomes "[fldCustomerOEMDescription] = @fldCustomerOEMDescription,
                ' [fldCustomerOEMActive] = @fldCustomerOEMActive".
                lstUpdateFields.Add("[" & spUpdate.ParameterName.TrimStart(New Char() {CType("@", Char)}) & "] = " & spUpdate.ParameterName)
            Next
            Dim strSqlUpdate As String = "UPDATE [CustomerOEM]" _
                        & " SET " & String.Join(", ", lstUpdateFields.ToArray) _
                        & " WHERE " & strKeyClause
            Using cmdToExecute As SqlCommand = New SqlCommand(strSqlUpdate, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.Add("@fldCustomerOEMID", SqlDbType.BigInt).Value = lngfldCustomerOEMID
                cmdToExecute.Parameters.AddRange(aspParams)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.Update: Error updating record in table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first row the unfiltered query yields, or Nothing if the table is empty. With no
    ''' ORDER BY, SQL does not define which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDbCustomerOEM.clsDrCustomerOEM
        Dim drSelectedRow As clsDbCustomerOEM.clsDrCustomerOEM = Nothing
        Try
            Dim strSQLSelect As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive]" _
                            & " FROM [CustomerOEM]"
            ' Each read method owns its connection: it opens one here, and the Using block
            ' disposes it even when an exception is thrown.
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQLSelect, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        Using dtTemp As clsDbCustomerOEM.clsDtCustomerOEM = New clsDbCustomerOEM.clsDtCustomerOEM()
                            daAdapter.Fill(dtTemp)
                            ' An empty result leaves drSelectedRow as Nothing, so callers must
                            ' check for Nothing and not expect an exception.
                            If dtTemp.Rows.Count > 0 Then
                                ' The cast works only if the typed table creates clsDrCustomerOEM
                                ' rows. Otherwise an InvalidCastException is raised here and
                                ' wrapped by the Catch.
                                drSelectedRow = CType(dtTemp.Rows(0), clsDbCustomerOEM.clsDrCustomerOEM)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataRow: Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
        Return drSelectedRow
    End Function

    ''' <summary>
    ''' Returns the first row where every named column equals its parameter value, combining the
    ''' conditions with AND, or Nothing when no row matches.
    ''' </summary>
    Friend Shared Function GetDataRow(ParamArray aspParams() As SqlParameter) As clsDbCustomerOEM.clsDrCustomerOEM
        Dim drSelectedRow As clsDbCustomerOEM.clsDrCustomerOEM = Nothing
        Try
            Dim lstWhereFields As New List(Of String)
            Dim strSqlSelect As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive]" _
                    & " FROM [CustomerOEM]"
            For Each spWhere As SqlParameter In aspParams
                If Not spWhere.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spWhere.ParameterName)
                End If
                ' Trim removes "@" from both ends, where the Update overloads only strip the
                ' start; names ending in "@" therefore give different column names here.
                lstWhereFields.Add("[" & spWhere.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spWhere.ParameterName)
            Next
            ' With no parameters the query has no WHERE clause, and the result matches the
            ' parameterless GetDataRow.
            If lstWhereFields.Count > 0 Then
                strSqlSelect &= " WHERE " & Join(lstWhereFields.ToArray, " AND ")
            End If
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSqlSelect, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        Using dtTemp As clsDbCustomerOEM.clsDtCustomerOEM = New clsDbCustomerOEM.clsDtCustomerOEM()
                            daAdapter.Fill(dtTemp)
                            If dtTemp.Rows.Count > 0 Then
                                drSelectedRow = CType(dtTemp.Rows(0), clsDbCustomerOEM.clsDrCustomerOEM)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataRow: Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
        Return drSelectedRow
    End Function

    ''' <summary>
    ''' Like GetDataRow with parameters, but string values are compared with LIKE, so the caller
    ''' puts any wildcards such as "%" inside the value itself.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ParamArray aspParams() As SqlParameter) As clsDbCustomerOEM.clsDrCustomerOEM
        Dim drSelectedRow As clsDbCustomerOEM.clsDrCustomerOEM = Nothing
        Try
            Dim lstWhereFields As New List(Of String)
            Dim strSqlSelect As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive]" _
                    & " FROM [CustomerOEM]"
            For Each spWhere As SqlParameter In aspParams
                If Not spWhere.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spWhere.ParameterName)
                End If
                ' The check looks at the runtime type of Value. A Nothing or DBNull value is not a
                ' String and falls to "=", and comparing with NULL through "=" matches no rows
                ' under SQL's usual NULL rules.
                If TypeOf spWhere.Value Is String Then
                    ' Example: "@fldCustomerOEMDescription" with Value "Ab%" gives
                    ' "[fldCustomerOEMDescription] LIKE @fldCustomerOEMDescription" and matches
                    ' descriptions starting with "Ab"; without a wildcard, LIKE acts as an
                    ' equality test.
                    lstWhereFields.Add("[" & spWhere.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spWhere.ParameterName)
                Else
                    lstWhereFields.Add("[" & spWhere.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spWhere.ParameterName)
                End If
            Next
            If lstWhereFields.Count > 0 Then
                strSqlSelect &= " WHERE " & Join(lstWhereFields.ToArray, " AND ")
            End If
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSqlSelect, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        Using dtTemp As clsDbCustomerOEM.clsDtCustomerOEM = New clsDbCustomerOEM.clsDtCustomerOEM()
                            daAdapter.Fill(dtTemp)
                            If dtTemp.Rows.Count > 0 Then
                                drSelectedRow = CType(dtTemp.Rows(0), clsDbCustomerOEM.clsDrCustomerOEM)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            ' The error text names GetDataRow, not GetDataRowLike, so logs do not tell these two
            ' methods apart.
            Throw New ApplicationException("clsDbCustomerOEM.GetDataRow: Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
        Return drSelectedRow
    End Function

    ''' <summary>
    ''' Looks up one row by its ID and returns Nothing when no row has that ID.
    ''' </summary>
    Friend Shared Function GetDataRow(lngfldCustomerOEMID As Long) As clsDbCustomerOEM.clsDrCustomerOEM
        Dim drSelectedRow As clsDbCustomerOEM.clsDrCustomerOEM = Nothing
        Try
            Dim strSqlSelect As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive]" _
                        & " FROM [CustomerOEM]" _
                        & " WHERE [fldCustomerOEMID] = @fldCustomerOEMID"
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSqlSelect, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long argument (bigint), which
                    ' matches the explicit BigInt type the Update overloads give the same key.
                    cmdToExecute.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        Using dtTemp As clsDbCustomerOEM.clsDtCustomerOEM = New clsDbCustomerOEM.clsDtCustomerOEM()
                            daAdapter.Fill(dtTemp)
                            If dtTemp.Rows.Count > 0 Then
                                drSelectedRow = CType(dtTemp.Rows(0), clsDbCustomerOEM.clsDrCustomerOEM)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataRow: Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
        Return drSelectedRow
    End Function

    ''' <summary>
    ''' Returns every row of the table in a new typed table, in no defined order.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDbCustomerOEM.clsDtCustomerOEM
        Dim dtSelectedRows As clsDbCustomerOEM.clsDtCustomerOEM
        Try
            Dim strSQLSelect As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive]" _
                            & " FROM [CustomerOEM]"
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQLSelect, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        ' The table is created before Fill, so a query with no rows returns an
                        ' empty table and never Nothing.
                        dtSelectedRows = New clsDbCustomerOEM.clsDtCustomerOEM()
                        daAdapter.Fill(dtSelectedRows)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataTable: Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
        Return dtSelectedRows
    End Function

    ''' <summary>
    ''' Returns all rows sorted by caller-supplied text. That text cannot be sent as a SQL
    ''' parameter, so it is checked by CheckedOrderBy before it is joined into the statement.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String) As clsDbCustomerOEM.clsDtCustomerOEM
        Dim dtSelectedRows As clsDbCustomerOEM.clsDtCustomerOEM
        Try
            ' CheckedOrderBy runs while the string is built, so an invalid sort throws before any
            ' connection is opened and is then wrapped by this method's Catch.
            Dim strSQLSelect As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive]" _
                            & " FROM [CustomerOEM] ORDER BY " & CheckedOrderBy(strOrderBy)
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQLSelect, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        dtSelectedRows = New clsDbCustomerOEM.clsDtCustomerOEM()
                        daAdapter.Fill(dtSelectedRows)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataTable: Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
        Return dtSelectedRows
    End Function

    ''' <summary>
    ''' Returns all rows where every named column equals its parameter value (AND), or the whole
    ''' table when no parameters are given; the result is empty, not Nothing, when nothing matches.
    ''' </summary>
    Friend Shared Function GetDataTable(ParamArray aspParams() As SqlParameter) As clsDbCustomerOEM.clsDtCustomerOEM
        Dim dtSelectedRows As clsDbCustomerOEM.clsDtCustomerOEM
        Try
            Dim lstWhereFields As New List(Of String)
            Dim strSqlSelect As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive]" _
                    & " FROM [CustomerOEM]"
            For Each spWhere As SqlParameter In aspParams
                If Not spWhere.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spWhere.ParameterName)
                End If
                lstWhereFields.Add("[" & spWhere.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spWhere.ParameterName)
            Next
            If lstWhereFields.Count > 0 Then
                strSqlSelect &= " WHERE " & Join(lstWhereFields.ToArray, " AND ")
            End If
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSqlSelect, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        dtSelectedRows = New clsDbCustomerOEM.clsDtCustomerOEM()
                        daAdapter.Fill(dtSelectedRows)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataTable: Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
        Return dtSelectedRows
    End Function

    ''' <summary>
    ''' Filtered and sorted read. The WHERE clause is built from the parameters first and the
    ''' checked ORDER BY is added after it, the order SQL syntax requires.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDbCustomerOEM.clsDtCustomerOEM
        Dim dtSelectedRows As clsDbCustomerOEM.clsDtCustomerOEM
        Try
            Dim lstWhereFields As New List(Of String)
            Dim strSqlSelect As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive]" _
                    & " FROM [CustomerOEM]"
            For Each spWhere As SqlParameter In aspParams
                If Not spWhere.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spWhere.ParameterName)
                End If
                lstWhereFields.Add("[" & spWhere.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spWhere.ParameterName)
            Next
            If lstWhereFields.Count > 0 Then
                strSqlSelect &= " WHERE " & Join(lstWhereFields.ToArray, " AND ")
            End If
            ' A rejected sort order comes back as one ApplicationException that wraps another, so
            ' the message reads "clsDbCustomerOEM.GetDataTable: Error retrieving data ...: Invalid
            ' sort order: ...".
            strSqlSelect &= " ORDER BY " & CheckedOrderBy(strOrderBy)
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSqlSelect, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        dtSelectedRows = New clsDbCustomerOEM.clsDtCustomerOEM()
                        daAdapter.Fill(dtSelectedRows)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataTable: Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
        Return dtSelectedRows
    End Function

    ''' <summary>
    ''' Returns every matching row, with string parameters compared by LIKE and all others by "=",
    ''' combined with AND; with no parameters it returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ParamArray aspParams() As SqlParameter) As clsDbCustomerOEM.clsDtCustomerOEM
        Dim dtSelectedRows As clsDbCustomerOEM.clsDtCustomerOEM
        Try
            Dim lstWhereFields As New List(Of String)
            Dim strSqlSelect As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive]" _
                    & " FROM [CustomerOEM]"
            For Each spWhere As SqlParameter In aspParams
                If Not spWhere.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spWhere.ParameterName)
                End If
                If TypeOf spWhere.Value Is String Then
                    lstWhereFields.Add("[" & spWhere.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spWhere.ParameterName)
                Else
                    lstWhereFields.Add("[" & spWhere.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spWhere.ParameterName)
                End If
            Next
            If lstWhereFields.Count > 0 Then
                strSqlSelect &= " WHERE " & Join(lstWhereFields.ToArray, " AND ")
            End If
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSqlSelect, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        dtSelectedRows = New clsDbCustomerOEM.clsDtCustomerOEM()
                        daAdapter.Fill(dtSelectedRows)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataTable: Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
        Return dtSelectedRows
    End Function

    ''' <summary>
    ''' Combines the LIKE/"=" filter of GetDataTableLike with the checked ORDER BY of
    ''' GetDataTableSort; the WHERE clause is built first and the sort is added last.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDbCustomerOEM.clsDtCustomerOEM
        Dim dtSelectedRows As clsDbCustomerOEM.clsDtCustomerOEM
        Try
            Dim lstWhereFields As New List(Of String)
            Dim strSqlSelect As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive]" _
                    & " FROM [CustomerOEM]"
            For Each spWhere As SqlParameter In aspParams
                If Not spWhere.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spWhere.ParameterName)
                End If
                If TypeOf spWhere.Value Is String Then
                    lstWhereFields.Add("[" & spWhere.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spWhere.ParameterName)
                Else
                    lstWhereFields.Add("[" & spWhere.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spWhere.ParameterName)
                End If
            Next
            If lstWhereFields.Count > 0 Then
                strSqlSelect &= " WHERE " & Join(lstWhereFields.ToArray, " AND ")
            End If
            strSqlSelect &= " ORDER BY " & CheckedOrderBy(strOrderBy)
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSqlSelect, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        dtSelectedRows = New clsDbCustomerOEM.clsDtCustomerOEM()
                        daAdapter.Fill(dtSelectedRows)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataTable: Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
        Return dtSelectedRows
    End Function

    ''' <summary>
    ''' Accepts only a list of known columns of table "CustomerOEM", each optionally followed by ASC or DESC.
    ''' </summary>
    Private Shared Function CheckedOrderBy(strOrderBy As String) As String
        ' Only the three column names held in the FieldName constants may appear in a sort clause;
        ' comparing against them is the whole check on the text.
        Dim astrColumns() As String = {FieldNamefldCustomerOEMID, FieldNamefldCustomerOEMDescription, FieldNamefldCustomerOEMActive}
        ' Nothing, an empty string or only whitespace is rejected, because "ORDER BY " with
        ' nothing after it is not valid SQL.
        If String.IsNullOrWhiteSpace(strOrderBy) Then
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If
        ' Each comma-separated part is one sort key. A trailing or doubled comma gives an empty
        ' part, which then fails the word count below.
        For Each strPart As String In strOrderBy.Split(","c)
            Dim astrWords() As String = strPart.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' A part must be a column alone or a column and a direction. Splitting only on spaces
            ' means a tab between them leaves one word that fails the column check.
            If astrWords.Length < 1 OrElse astrWords.Length > 2 Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' Square brackets are removed only for the comparison, so "[fldCustomerOEMID]" and
            ' "fldCustomerOEMID" both pass, assuming that constant holds the plain column name.
            Dim strColumn As String = astrWords(0).TrimStart("["c).TrimEnd("]"c)
            If Not astrColumns.Contains(strColumn, StringComparer.OrdinalIgnoreCase) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' The optional second word must be ASC or DESC in any letter case. Example:
            ' "fldCustomerOEMActive desc, fldCustomerOEMDescription" splits into the parts
            ' "fldCustomerOEMActive desc" and " fldCustomerOEMDescription", and both pass.
            If astrWords.Length = 2 AndAlso Not (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next
        ' The caller's text is returned unchanged, brackets and case included, once every part has
        ' passed; the string is checked, never rebuilt.
        Return strOrderBy
    End Function

#End Region

End Class
