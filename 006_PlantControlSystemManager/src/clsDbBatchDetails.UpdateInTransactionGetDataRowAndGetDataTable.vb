' Reads and writes rows of the BatchDetails SQL Server table, using the typed clsDtBatchDetails
' table and clsDrBatchDetails row classes. The three Update overloads run on a connection and
' transaction that the caller supplies and has already opened, so several writes can commit or
' roll back together. Every Get method opens and closes its own connection from
' Connection.PcsConnectionString. The ParamArray overloads turn each SqlParameter name into a
' column name, so callers pass parameters named '@' plus the exact column name; these names build
' either the SET list or an AND-joined WHERE filter. Every method sets a 30-second timeout and
' rethrows ThreadAbortException unchanged. Any other failure, including the methods' own
' parameter-name checks, is wrapped in an ApplicationException that names the table.
Option Explicit On
Option Strict On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic


Partial Friend NotInheritable Class clsDbBatchDetails

    ''' <summary>
    ''' Writes every non-key column of the row whose fldBatchDetailsID matches, inside the caller's
    ''' transaction. The connection must already be open and the transaction must belong to it.
    ''' Nothing is committed here. The row count from ExecuteNonQuery is ignored, so an ID that
    ''' matches no row finishes without error and changes nothing.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldBatchDetailsID As Long, ByVal dtfldBatchDetailsDate As Date, ByVal lngfldKillNumber As Long, ByVal lngfldSizeID As Long, ByVal decfldBatchDetailsWeight As Decimal, ByVal lngfldBatchID As Long, ByVal decfldBatchDetailsPrice As Decimal, ByVal decfldBatchDetailsKillFee As Decimal, ByVal decfldBatchDetailsBoningFee As Decimal, ByVal decfldBatchDetailsHideRabate As Decimal, ByVal decfldBatchDetailsOffalCharge As Decimal?, ByVal strBatchDetailsStatus As String, ByVal decBatchDetailsHotWgt As Decimal?)
        ' The catch order matters: ThreadAbortException is listed first so it is rethrown as it
        ' is, instead of being caught and wrapped by the general handler below it.
        Try
            Const strSqlUpdate As String = "UPDATE [BatchDetails] SET [fldBatchDetailsDate] = @fldBatchDetailsDate, [fldKillNumber] = @fldKillNumber, [fldSizeID] = @fldSizeID, [fldBatchDetailsWeight] = @fldBatchDetailsWeight, [fldBatchID] = @fldBatchID, [fldBatchDetailsPrice] = @fldBatchDetailsPrice, [fldBatchDetailsKillFee] = @fldBatchDetailsKillFee, [fldBatchDetailsBoningFee] = @fldBatchDetailsBoningFee, [fldBatchDetailsHideRabate] = @fldBatchDetailsHideRabate, [fldBatchDetailsOffalCharge] = @fldBatchDetailsOffalCharge, [BatchDetailsStatus] = @BatchDetailsStatus, [BatchDetailsHotWgt] = @BatchDetailsHotWgt WHERE [fldBatchDetailsID] = @fldBatchDetailsID"
            Using sqlCmd As New SqlCommand(strSqlUpdate, scConnection, stTransaction)
                ' The timeout applies to this one statement; if the server takes longer than 30
                ' seconds, a SqlException is raised and the Catch below wraps it.
                sqlCmd.CommandTimeout = 30 '  seconds

                '  Add each parameter to the command object and assign it a value.
                sqlCmd.Parameters.Add("@fldBatchDetailsID", SqlDbType.BigInt).Value = lngfldBatchDetailsID
                ' SqlClient matches parameters to the SQL text by name, so the order in which they
                ' are added does not matter.
                sqlCmd.Parameters.Add("@fldBatchDetailsDate", SqlDbType.DateTime).Value = dtfldBatchDetailsDate
                sqlCmd.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = lngfldKillNumber
                sqlCmd.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = lngfldSizeID
                sqlCmd.Parameters.Add("@fldBatchDetailsWeight", SqlDbType.Money).Value = decfldBatchDetailsWeight
                sqlCmd.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
                ' Decimal parameters are added without Precision or Scale, so SqlClient infers
                ' both from each value it is given.
                sqlCmd.Parameters.Add("@fldBatchDetailsPrice", SqlDbType.Decimal).Value = decfldBatchDetailsPrice
                sqlCmd.Parameters.Add("@fldBatchDetailsKillFee", SqlDbType.Decimal).Value = decfldBatchDetailsKillFee
                sqlCmd.Parameters.Add("@fldBatchDetailsBoningFee", SqlDbType.Decimal).Value = decfldBatchDetailsBoningFee
                sqlCmd.Parameters.Add("@fldBatchDetailsHideRabate", SqlDbType.Decimal).Value = decfldBatchDetailsHideRabate
                ' Only these three arguments can be Nothing. Nothing is turned into DBNull.Value
                ' because SqlClient does not send a parameter whose Value is Nothing, and the
                ' statement would then fail for lack of that parameter instead of storing NULL.
                If decfldBatchDetailsOffalCharge Is Nothing Then
                    sqlCmd.Parameters.Add("@fldBatchDetailsOffalCharge", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldBatchDetailsOffalCharge", SqlDbType.Decimal).Value = decfldBatchDetailsOffalCharge
                End If
                ' An empty string is not Nothing, so it is stored as an empty string, not as NULL.
                If strBatchDetailsStatus Is Nothing Then
                    sqlCmd.Parameters.Add("@BatchDetailsStatus", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@BatchDetailsStatus", SqlDbType.NVarChar).Value = strBatchDetailsStatus
                End If
                If decBatchDetailsHotWgt Is Nothing Then
                    sqlCmd.Parameters.Add("@BatchDetailsHotWgt", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@BatchDetailsHotWgt", SqlDbType.Decimal).Value = decBatchDetailsHotWgt
                End If

                '  Execute the SQL statement.
                sqlCmd.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            '  Do not log thread abort exceptions
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException and its message is appended after
            ' the prefix. A timeout, for example, reads 'clsDbBatchDetails.Update: Error updating
            ' record in table "BatchDetails": ' followed by the SqlException text.
            Throw New ApplicationException("clsDbBatchDetails.Update: Error updating record in table ""BatchDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same statement as the typed overload, but every value, the key included, is read
    ''' from the row through the FieldName constants. Values are passed exactly as the row's indexer
    ''' returns them, so a null column arrives as DBNull.Value and needs no Nothing check. The WHERE
    ''' clause uses the key value the row holds at the time of the call.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrBatchDetails)
        Try
            Const strSqlUpdate As String = "UPDATE [BatchDetails] SET [fldBatchDetailsDate] = @fldBatchDetailsDate, [fldKillNumber] = @fldKillNumber, [fldSizeID] = @fldSizeID, [fldBatchDetailsWeight] = @fldBatchDetailsWeight, [fldBatchID] = @fldBatchID, [fldBatchDetailsPrice] = @fldBatchDetailsPrice, [fldBatchDetailsKillFee] = @fldBatchDetailsKillFee, [fldBatchDetailsBoningFee] = @fldBatchDetailsBoningFee, [fldBatchDetailsHideRabate] = @fldBatchDetailsHideRabate, [fldBatchDetailsOffalCharge] = @fldBatchDetailsOffalCharge, [BatchDetailsStatus] = @BatchDetailsStatus, [BatchDetailsHotWgt] = @BatchDetailsHotWgt WHERE [fldBatchDetailsID] = @fldBatchDetailsID"
            Using sqlCmd As New SqlCommand(strSqlUpdate, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30 '  seconds

                '  Add each parameter to the command object and assign it a value.
                sqlCmd.Parameters.Add("@fldBatchDetailsID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchDetailsID)
                sqlCmd.Parameters.Add("@fldBatchDetailsDate", SqlDbType.DateTime).Value = drRow(FieldNamefldBatchDetailsDate)
                sqlCmd.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = drRow(FieldNamefldKillNumber)
                sqlCmd.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = drRow(FieldNamefldSizeID)
                sqlCmd.Parameters.Add("@fldBatchDetailsWeight", SqlDbType.Money).Value = drRow(FieldNamefldBatchDetailsWeight)
                sqlCmd.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchID)
                sqlCmd.Parameters.Add("@fldBatchDetailsPrice", SqlDbType.Decimal).Value = drRow(FieldNamefldBatchDetailsPrice)
                sqlCmd.Parameters.Add("@fldBatchDetailsKillFee", SqlDbType.Decimal).Value = drRow(FieldNamefldBatchDetailsKillFee)
                sqlCmd.Parameters.Add("@fldBatchDetailsBoningFee", SqlDbType.Decimal).Value = drRow(FieldNamefldBatchDetailsBoningFee)
                sqlCmd.Parameters.Add("@fldBatchDetailsHideRabate", SqlDbType.Decimal).Value = drRow(FieldNamefldBatchDetailsHideRabate)
                sqlCmd.Parameters.Add("@fldBatchDetailsOffalCharge", SqlDbType.Decimal).Value = drRow(FieldNamefldBatchDetailsOffalCharge)
                sqlCmd.Parameters.Add("@BatchDetailsStatus", SqlDbType.NVarChar).Value = drRow(FieldNameBatchDetailsStatus)
                sqlCmd.Parameters.Add("@BatchDetailsHotWgt", SqlDbType.Decimal).Value = drRow(FieldNameBatchDetailsHotWgt)

                '  Execute the SQL statement.
                sqlCmd.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            '  Do not log thread abort exceptions
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchDetails.Update: Error updating record in table ""BatchDetails"": " & ex.Message, ex)
        End Try
    End Sub


    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, lngfldBatchDetailsID As Long, ParamArray aspParams() As SqlParameter)

        Try
            Dim lstFields As New List(Of String)
            For Each spCurrent As SqlParameter In aspParams
                ' This check runs inside the Try, so its ApplicationException is caught below and
                ' thrown again, wrapped in a second ApplicationException that carries the update
                ' prefix.
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' TrimStart removes every leading '@', so '@fldSizeID' becomes the column
                ' [fldSizeID]. The name is placed into the SQL text as it stands, so it must match
                ' a real column exactly or the server rejects the statement.
                lstFields.Add("[" & spCurrent.ParameterName.TrimStart("@"c) & "] = " & spCurrent.ParameterName)
            Next
            ' With no parameters the SET list is empty and the resulting text is not valid SQL, so
            ' the server rejects it and the error is wrapped below.
            Dim strSqlUpdate As String = "UPDATE [BatchDetails] SET " & String.Join(", ", lstFields.ToArray()) & " WHERE [fldBatchDetailsID] = @fldBatchDetailsID"
            Using sqlCmd As New SqlCommand(strSqlUpdate, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30 '  seconds

                '  Add each parameter to the command object and assign it a value.
                sqlCmd.Parameters.Add("@fldBatchDetailsID", SqlDbType.BigInt).Value = lngfldBatchDetailsID
                ' A SqlParameter can belong to only one parameter collection at a time. Pass new
                ' parameter objects on each call, not ones already attached to another command.
                sqlCmd.Parameters.AddRange(aspParams)

                '  Execute the SQL statement.
                sqlCmd.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            '  Do not log thread abort exceptions
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchDetails.Update: Error updating record in table ""BatchDetails"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Returns the first row of the unfiltered query, or Nothing when the table is empty. The query
    ''' has no ORDER BY, so the server decides which row comes first. This method opens its own
    ''' connection, so it takes no part in any caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrBatchDetails

        Dim drRow As clsDrBatchDetails = Nothing
        Try
            Const strSqlSelect As String = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"
            ' The Using block disposes the connection on every path, including when Open or Fill
            ' throws.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using sqlCmd As New SqlCommand(strSqlSelect, scConnection)
                    sqlCmd.CommandTimeout = 30 '  seconds

                    Using sdaDataAdapter As New SqlDataAdapter(sqlCmd)
                        Using dtDataTable As New clsDtBatchDetails
                            ' Fill loads every row of the table into memory, although only the
                            ' first row is kept.
                            sdaDataAdapter.Fill(dtDataTable)

                            If (dtDataTable.Rows.Count > 0) Then
                                ' The cast expects the typed table's rows to be clsDrBatchDetails;
                                ' a row of any other type throws InvalidCastException, which is
                                ' wrapped below.
                                drRow = DirectCast(dtDataTable.Rows(0), clsDrBatchDetails)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            '  Do not log thread abort exceptions
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchDetails.GetDataRow: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
        End Try

        ' Nothing here means no row was found. Failures never reach this line because they are
        ' rethrown.
        Return drRow
    End Function

    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrBatchDetails
        Dim drRow As clsDrBatchDetails = Nothing

        Try
            Dim strSqlSelect As String = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"
            Dim lstFields As New List(Of String)
            For Each spCurrent As SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name. A parameter whose Value is DBNull
                ' produces a comparison with NULL, which matches no rows under the default
                ' ANSI_NULLS setting, so this filter does not find rows where that column is NULL.
                lstFields.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
            Next
            If lstFields.Count > 0 Then
                ' The WHERE clause is added only when at least one term exists, because ' WHERE '
                ' with nothing after it is not valid SQL.
                strSqlSelect = strSqlSelect & " WHERE " & Join(lstFields.ToArray(), " AND ")
            End If
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using sqlCmd As New SqlCommand(strSqlSelect, scConnection)
                    sqlCmd.CommandTimeout = 30 '  seconds

                    ' The same parameter objects that named the terms in the WHERE text are
                    ' attached here, so the names in the SQL and in the collection always match.
                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlDataAdapter(sqlCmd)
                        Using dtDataTable As New clsDtBatchDetails
                            sdaDataAdapter.Fill(dtDataTable)

                            If (dtDataTable.Rows.Count > 0) Then
                                drRow = DirectCast(dtDataTable.Rows(0), clsDrBatchDetails)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            '  Do not log thread abort exceptions
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchDetails.GetDataRow: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
        End Try

        Return drRow
    End Function

    ''' <summary>
    ''' Works like the filtered GetDataRow, except that a parameter whose Value is a String is
    ''' compared with LIKE, so the caller supplies any wildcards. For example, '%A1%' matches any
    ''' text that contains A1, while a value without wildcards behaves much like equality.
    ''' Non-string values, DBNull included, still use '='.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrBatchDetails
        Dim drRow As clsDrBatchDetails = Nothing

        Try
            Dim strSqlSelect As String = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"
            Dim lstFields As New List(Of String)
            For Each spCurrent As SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' The test checks the runtime value, not the parameter's SqlDbType, so an NVarChar
                ' parameter whose Value is Nothing or DBNull takes the '=' branch.
                If TypeOf spCurrent.Value Is String Then
                    lstFields.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] LIKE " & spCurrent.ParameterName)
                Else
                    lstFields.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
                End If
            Next
            If lstFields.Count > 0 Then
                strSqlSelect = strSqlSelect & " WHERE " & Join(lstFields.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using sqlCmd As New SqlCommand(strSqlSelect, scConnection)
                    sqlCmd.CommandTimeout = 30 '  seconds

                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlDataAdapter(sqlCmd)
                        Using dtDataTable As New clsDtBatchDetails
                            ' Only the first matching row is returned. When several rows match,
                            ' the query has no ORDER BY, so the server decides which one comes
                            ' first.
                            sdaDataAdapter.Fill(dtDataTable)

                            If (dtDataTable.Rows.Count > 0) Then
                                drRow = DirectCast(dtDataTable.Rows(0), clsDrBatchDetails)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            '  Do not log thread abort exceptions
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchDetails.GetDataRow: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
        End Try

        Return drRow
    End Function

    ''' <summary>
    ''' Returns the first row whose fldBatchDetailsID equals the argument, or Nothing when no row
    ''' has that value.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal lngfldBatchDetailsID As Long) As clsDrBatchDetails
        Dim drRow As clsDrBatchDetails = Nothing

        Try
            Const strSqlSelect As String = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails] WHERE [fldBatchDetailsID] = @fldBatchDetailsID"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using sqlCmd As New SqlCommand(strSqlSelect, scConnection)
                    sqlCmd.CommandTimeout = 30 '  seconds

                    ' AddWithValue infers the SQL type from the Long argument, which maps to
                    ' BigInt, the same type the Update methods use for this key.
                    sqlCmd.Parameters.AddWithValue("@fldBatchDetailsID", lngfldBatchDetailsID)
                    Using sdaDataAdapter As New SqlDataAdapter(sqlCmd)
                        Using dtDataTable As New clsDtBatchDetails
                            sdaDataAdapter.Fill(dtDataTable)

                            If (dtDataTable.Rows.Count > 0) Then
                                drRow = DirectCast(dtDataTable.Rows(0), clsDrBatchDetails)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            '  Do not log thread abort exceptions
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchDetails.GetDataRow: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
        End Try

        Return drRow
    End Function

    ''' <summary>
    ''' Returns every row of the table in a new clsDtBatchDetails. An empty table gives an empty
    ''' DataTable, not Nothing. The table is not disposed here, so the caller owns it.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtBatchDetails
        Dim dtDataTable As clsDtBatchDetails
        Try
            Const strSqlSelect As String = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using sqlCmd As New SqlCommand(strSqlSelect, scConnection)
                    sqlCmd.CommandTimeout = 30 '  seconds

                    Using sdaDataAdapter As New SqlDataAdapter(sqlCmd)
                        ' The table is created inside the Try. If any step fails, the method
                        ' throws, so the unassigned variable is never returned.
                        dtDataTable = New clsDtBatchDetails
                        sdaDataAdapter.Fill(dtDataTable)
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            '  Do not log thread abort exceptions
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchDetails.GetDataTable: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
        End Try

        Return dtDataTable
    End Function

    ''' <summary>
    ''' strOrderBy goes into the SQL text as written, so it must be a valid ORDER BY list such as
    ''' "[fldKillNumber] DESC". An empty string leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtBatchDetails
        Dim dtDataTable As clsDtBatchDetails
        Try
            ' ' ORDER BY ' is appended on every call, so whatever OrderByTerm returns for
            ' strOrderBy has to complete a valid ORDER BY clause, or the server rejects the query.
            Dim strSqlSelect As String = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]" & " ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using sqlCmd As New SqlCommand(strSqlSelect, scConnection)
                    sqlCmd.CommandTimeout = 30 '  seconds

                    Using sdaDataAdapter As New SqlDataAdapter(sqlCmd)
                        dtDataTable = New clsDtBatchDetails
                        sdaDataAdapter.Fill(dtDataTable)
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            '  Do not log thread abort exceptions
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchDetails.GetDataTable: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
        End Try

        Return dtDataTable
    End Function

    ''' <summary>
    ''' Returns every row that matches all parameters by equality, joined with AND, in a new table
    ''' that the caller owns. With no parameters it returns the whole table; with no matches it
    ''' returns an empty table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchDetails
        Dim dtDataTable As clsDtBatchDetails
        Try
            Dim strSqlSelect As String = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"
            Dim lstFields As New List(Of String)
            For Each spCurrent As SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                lstFields.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
            Next
            If lstFields.Count > 0 Then
                strSqlSelect = strSqlSelect & " WHERE " & Join(lstFields.ToArray(), " AND ")
            End If
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using sqlCmd As New SqlCommand(strSqlSelect, scConnection)
                    sqlCmd.CommandTimeout = 30 '  seconds

                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlDataAdapter(sqlCmd)
                        dtDataTable = New clsDtBatchDetails
                        sdaDataAdapter.Fill(dtDataTable)
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            '  Do not log thread abort exceptions
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchDetails.GetDataTable: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
        End Try

        Return dtDataTable
    End Function

    ''' <summary>
    ''' Combines the equality filter of the ParamArray GetDataTable overload with the sort clause of
    ''' GetDataTableSort. Both the filter and the sort are optional in effect: no parameters means
    ''' no WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchDetails
        Dim dtDataTable As clsDtBatchDetails
        Try
            Dim strSqlSelect As String = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"
            Dim lstFields As New List(Of String)
            For Each spCurrent As SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                lstFields.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
            Next
            If lstFields.Count > 0 Then
                strSqlSelect = strSqlSelect & " WHERE " & Join(lstFields.ToArray(), " AND ")
            End If
            ' ORDER BY is appended only after the WHERE clause has been built, because SQL
            ' requires WHERE before ORDER BY; adding the sort before the filter loop would produce
            ' invalid text.
            strSqlSelect = strSqlSelect & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using sqlCmd As New SqlCommand(strSqlSelect, scConnection)
                    sqlCmd.CommandTimeout = 30 '  seconds

                    ' The parameters are attached after the SQL text is complete. Every name used
                    ' in the WHERE text comes from this same array, so the server receives a value
                    ' for each one.
                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlDataAdapter(sqlCmd)
                        dtDataTable = New clsDtBatchDetails
                        sdaDataAdapter.Fill(dtDataTable)
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            '  Do not log thread abort exceptions
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchDetails.GetDataTable: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
        End Try

        Return dtDataTable
    End Function

End Class
