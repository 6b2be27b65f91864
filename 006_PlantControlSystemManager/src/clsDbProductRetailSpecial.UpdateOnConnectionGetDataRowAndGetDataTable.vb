' Reads and updates rows of the ProductRetailSpecial table, each row picked out by the pair
' fldProductCode and fldProductRetailSpecialCompanyID. The Update overloads run on a connection
' the caller has already opened, with or without the caller's transaction. They either set every
' non-key column from typed arguments or a row, or set only the columns named by the SqlParameters
' passed in. The read functions each open their own connection from
' Connection.PcsConnectionString, fill a clsDtProductRetailSpecial, and return either the whole
' table or just its first row. Every method rethrows a thread abort as it is and wraps any other
' failure in an ApplicationException naming the method and table.
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbProductRetailSpecial
#Region "Constants"

#End Region   ' Constants

#Region "Methods"
    ''' <summary>
    ''' Partial update with no transaction: the SET list is built from the names of aspParams, so a
    ''' caller changes only the columns it passes. scConnection must already be open, because
    ''' ExecuteNonQuery does not open it.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Long, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Dim lstrUpdateSQL As New List(Of String)

        Try

            ' Each parameter name becomes both the column and the placeholder. For example,
            ' @fldProductRetailSpecialPrice yields "[fldProductRetailSpecialPrice] =
            ' @fldProductRetailSpecialPrice", so every name must match a column of the table
            ' exactly, apart from the leading '@'.
            For Each spParam As SqlParameter In aspParams
                ' Without the leading '@', TrimStart would leave the name unchanged, and the
                ' placeholder would not be a valid T-SQL variable. Such a name is rejected before
                ' any SQL is sent.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrUpdateSQL.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With an empty aspParams the SET list is empty, so SQL Server rejects the statement,
            ' and the error comes back wrapped by the Catch below. The key columns appear only in
            ' the WHERE clause, so they are never changed here.
            strSQL = "UPDATE [ProductRetailSpecial] SET " & String.Join(", ", lstrUpdateSQL.ToArray) & " WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30

                ' The key values are bound as parameters, so the product code text never becomes
                ' part of the SQL string.
                scmdCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                scmdCommand.Parameters.Add("@fldProductRetailSpecialCompanyID", SqlDbType.BigInt).Value = lngfldProductRetailSpecialCompanyID
                ' The caller's parameter objects are added as they are. A SqlParameter may belong
                ' to only one parameter collection at a time, so an instance still held by another
                ' command's collection makes AddRange throw.
                scmdCommand.Parameters.AddRange(aspParams)

                ' The affected-row count is discarded, so a key pair that matches no row finishes
                ' without any error.
                scmdCommand.ExecuteNonQuery()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            ' Caught separately so that a thread abort keeps its own type and is not wrapped in
            ' the ApplicationException below.
            Throw
        Catch exError As Exception
            ' Any other failure, including SQL errors and the missing-'@' check above, is rethrown
            ' as an ApplicationException whose message adds the inner message and whose
            ' InnerException keeps the original.
            Throw New ApplicationException("clsDbProductRetailSpecial.Update: Error updating record in table ""ProductRetailSpecial"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Full update inside the caller's transaction: all eleven non-key columns are overwritten from
    ''' the arguments, so a caller must pass the current value of any column it means to keep.
    ''' Nullable arguments with no value store NULL.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String _
                             , ByVal lngfldProductRetailSpecialCompanyID As Long _
                             , ByVal dtfldProductRetailSpecialStartDate As Date _
                             , ByVal dtfldProductRetailSpecialEndDate As Date _
                             , ByVal decfldProductRetailSpecialPrice As Decimal _
                             , ByVal blnfldProductRetailSpecialDateDependent As Boolean _
                             , ByVal blnfldProductRetailSpecialActive As Boolean _
                             , ByVal decfldProductRetailSpecialCost As Decimal? _
                             , ByVal decProductRetailNormalPrice As Decimal? _
                             , ByVal decProductRetailNormalCost As Decimal? _
                             , ByVal decProductRetailSpecialPrice As Decimal? _
                             , ByVal decProductRetailSpecialCost As Decimal? _
                             , ByVal dtProductRetailSpecialModified As Date?)
        Dim strSQL As String

        Try
            strSQL = "UPDATE [ProductRetailSpecial] SET " &
                     "[fldProductRetailSpecialStartDate] = @fldProductRetailSpecialStartDate" &
                     ", [fldProductRetailSpecialEndDate] = @fldProductRetailSpecialEndDate" &
                     ", [fldProductRetailSpecialPrice] = @fldProductRetailSpecialPrice" &
                     ", [fldProductRetailSpecialDateDependent] = @fldProductRetailSpecialDateDependent" &
                     ", [fldProductRetailSpecialActive] = @fldProductRetailSpecialActive" &
                     ", [fldProductRetailSpecialCost] = @fldProductRetailSpecialCost" &
                     ", [ProductRetailNormalPrice] = @ProductRetailNormalPrice" &
                     ", [ProductRetailNormalCost] = @ProductRetailNormalCost" &
                     ", [ProductRetailSpecialPrice] = @ProductRetailSpecialPrice" &
                     ", [ProductRetailSpecialCost] = @ProductRetailSpecialCost" &
                     ", [ProductRetailSpecialModified] = @ProductRetailSpecialModified" &
                     " WHERE [fldProductCode] = @fldProductCode" &
                     " AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

            ' stTransaction must be the transaction, if any, that is pending on scConnection,
            ' because SqlClient refuses to run a command whose transaction does not match the
            ' connection's. Nothing here commits or rolls back; that is left to the caller.
            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30

                scmdCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                scmdCommand.Parameters.Add("@fldProductRetailSpecialCompanyID", SqlDbType.BigInt).Value = lngfldProductRetailSpecialCompanyID
                scmdCommand.Parameters.Add("@fldProductRetailSpecialStartDate", SqlDbType.DateTime).Value = dtfldProductRetailSpecialStartDate
                scmdCommand.Parameters.Add("@fldProductRetailSpecialEndDate", SqlDbType.DateTime).Value = dtfldProductRetailSpecialEndDate
                scmdCommand.Parameters.Add("@fldProductRetailSpecialPrice", SqlDbType.Money).Value = decfldProductRetailSpecialPrice
                scmdCommand.Parameters.Add("@fldProductRetailSpecialDateDependent", SqlDbType.Bit).Value = blnfldProductRetailSpecialDateDependent
                scmdCommand.Parameters.Add("@fldProductRetailSpecialActive", SqlDbType.Bit).Value = blnfldProductRetailSpecialActive
                ' A parameter whose Value is Nothing counts as not supplied and makes the command
                ' fail, so a missing nullable value is sent explicitly as DBNull.Value, which
                ' stores NULL.
                If Not decfldProductRetailSpecialCost.HasValue Then
                    scmdCommand.Parameters.Add("@fldProductRetailSpecialCost", SqlDbType.Money).Value = DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@fldProductRetailSpecialCost", SqlDbType.Money).Value = decfldProductRetailSpecialCost
                End If
                ' The four ProductRetail* amounts are typed SqlDbType.Decimal, while the fld*
                ' price and cost use Money. Each parameter type follows the column it fills.
                If Not decProductRetailNormalPrice.HasValue Then
                    scmdCommand.Parameters.Add("@ProductRetailNormalPrice", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@ProductRetailNormalPrice", SqlDbType.Decimal).Value = decProductRetailNormalPrice
                End If
                If Not decProductRetailNormalCost.HasValue Then
                    scmdCommand.Parameters.Add("@ProductRetailNormalCost", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@ProductRetailNormalCost", SqlDbType.Decimal).Value = decProductRetailNormalCost
                End If
                If Not decProductRetailSpecialPrice.HasValue Then
                    scmdCommand.Parameters.Add("@ProductRetailSpecialPrice", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@ProductRetailSpecialPrice", SqlDbType.Decimal).Value = decProductRetailSpecialPrice
                End If
                If Not decProductRetailSpecialCost.HasValue Then
                    scmdCommand.Parameters.Add("@ProductRetailSpecialCost", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@ProductRetailSpecialCost", SqlDbType.Decimal).Value = decProductRetailSpecialCost
                End If
                ' The modified stamp is only what the caller passes in. A missing value writes
                ' NULL rather than the current time.
                If Not dtProductRetailSpecialModified.HasValue Then
                    scmdCommand.Parameters.Add("@ProductRetailSpecialModified", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@ProductRetailSpecialModified", SqlDbType.DateTime).Value = dtProductRetailSpecialModified
                End If

                scmdCommand.ExecuteNonQuery()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.Update: Error updating record in table ""ProductRetailSpecial"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Same full-column update as the typed overload, but every value, including both key values
    ''' used in the WHERE clause, is read from drRow by the class's field-name constants.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrProductRetailSpecial)
        Dim strSQL As String

        Try
            strSQL = "UPDATE [ProductRetailSpecial] SET " &
                     "[fldProductRetailSpecialStartDate] = @fldProductRetailSpecialStartDate" &
                     ", [fldProductRetailSpecialEndDate] = @fldProductRetailSpecialEndDate" &
                     ", [fldProductRetailSpecialPrice] = @fldProductRetailSpecialPrice" &
                     ", [fldProductRetailSpecialDateDependent] = @fldProductRetailSpecialDateDependent" &
                     ", [fldProductRetailSpecialActive] = @fldProductRetailSpecialActive" &
                     ", [fldProductRetailSpecialCost] = @fldProductRetailSpecialCost" &
                     ", [ProductRetailNormalPrice] = @ProductRetailNormalPrice" &
                     ", [ProductRetailNormalCost] = @ProductRetailNormalCost" &
                     ", [ProductRetailSpecialPrice] = @ProductRetailSpecialPrice" &
                     ", [ProductRetailSpecialCost] = @ProductRetailSpecialCost" &
                     ", [ProductRetailSpecialModified] = @ProductRetailSpecialModified" &
                     " WHERE [fldProductCode] = @fldProductCode" &
                     " AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30

                ' DataRow.Item returns DBNull.Value for a NULL column, so null columns pass
                ' straight through as NULL without the HasValue checks of the typed overload.
                scmdCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)
                scmdCommand.Parameters.Add("@fldProductRetailSpecialCompanyID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldProductRetailSpecialCompanyID)
                scmdCommand.Parameters.Add("@fldProductRetailSpecialStartDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldProductRetailSpecialStartDate)
                scmdCommand.Parameters.Add("@fldProductRetailSpecialEndDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldProductRetailSpecialEndDate)
                scmdCommand.Parameters.Add("@fldProductRetailSpecialPrice", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductRetailSpecialPrice)
                scmdCommand.Parameters.Add("@fldProductRetailSpecialDateDependent", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductRetailSpecialDateDependent)
                scmdCommand.Parameters.Add("@fldProductRetailSpecialActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductRetailSpecialActive)
                scmdCommand.Parameters.Add("@fldProductRetailSpecialCost", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductRetailSpecialCost)
                scmdCommand.Parameters.Add("@ProductRetailNormalPrice", SqlDbType.Decimal).Value = drRow.Item(FieldNameProductRetailNormalPrice)
                scmdCommand.Parameters.Add("@ProductRetailNormalCost", SqlDbType.Decimal).Value = drRow.Item(FieldNameProductRetailNormalCost)
                scmdCommand.Parameters.Add("@ProductRetailSpecialPrice", SqlDbType.Decimal).Value = drRow.Item(FieldNameProductRetailSpecialPrice)
                scmdCommand.Parameters.Add("@ProductRetailSpecialCost", SqlDbType.Decimal).Value = drRow.Item(FieldNameProductRetailSpecialCost)
                scmdCommand.Parameters.Add("@ProductRetailSpecialModified", SqlDbType.DateTime).Value = drRow.Item(FieldNameProductRetailSpecialModified)

                scmdCommand.ExecuteNonQuery()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.Update: Error updating record in table ""ProductRetailSpecial"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Same partial update as the first overload, but the command is enlisted in stTransaction, so
    ''' the change commits or rolls back with the caller's other work on scConnection.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Long, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Dim lstrUpdateSQL As New List(Of String)

        Try

            ' The same '@' rule and name-to-column mapping apply. For example,
            ' @fldProductRetailSpecialActive with value False yields
            ' "[fldProductRetailSpecialActive] = @fldProductRetailSpecialActive" and clears that
            ' flag.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrUpdateSQL.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            strSQL = "UPDATE [ProductRetailSpecial] SET " & String.Join(", ", lstrUpdateSQL.ToArray) & " WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30

                scmdCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                scmdCommand.Parameters.Add("@fldProductRetailSpecialCompanyID", SqlDbType.BigInt).Value = lngfldProductRetailSpecialCompanyID
                ' The caller's parameters follow the two key parameters, so the final statement
                ' has one placeholder for each key column and one for each column to set.
                scmdCommand.Parameters.AddRange(aspParams)

                scmdCommand.ExecuteNonQuery()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.Update: Error updating record in table ""ProductRetailSpecial"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' No filter is applied: the whole table is read and only the first row returned, in whatever
    ''' order the server sends the rows. The result is Nothing when the table is empty.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow() As clsDrProductRetailSpecial
        Dim drData As clsDrProductRetailSpecial = Nothing

        Try

            Dim strSQL As String

            strSQL = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost]" &
                     ", [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified]" &
                     " FROM [ProductRetailSpecial]"

            ' Each read opens and disposes its own connection, so these functions do not take part
            ' in a caller's connection or transaction.
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmdCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                        Using dtblData As New clsDtProductRetailSpecial
                            ' Fill adds the rows to the typed table, whose Rows(0) is returned
                            ' below as a clsDrProductRetailSpecial.
                            sdaAdapter.Fill(dtblData)

                            ' An empty result leaves drData as Nothing, which callers must check
                            ' before use.
                            If dtblData.Rows.Count > 0 Then
                                drData = dtblData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.GetDataRow: Error retrieving data from table ""ProductRetailSpecial"": " & exError.Message, exError)
        End Try

        Return drData
    End Function

    Friend Shared Overloads Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrProductRetailSpecial
        Dim drData As clsDrProductRetailSpecial = Nothing

        Try

            Dim strSQL As String
            Dim lstrWhereSQL As New List(Of String)

            strSQL = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost]" &
                     ", [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified]" &
                     " FROM [ProductRetailSpecial]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Trim takes '@' off both ends of the name when forming the column; the
                ' placeholder keeps the name exactly as given.
                lstrWhereSQL.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With no parameters no WHERE clause is added, so this acts like the parameterless
            ' GetDataRow and returns the table's first row.
            If lstrWhereSQL.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstrWhereSQL.ToArray, " AND ")
            End If

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmdCommand.CommandTimeout = 30
                    ' The same parameter objects named in the WHERE text are bound here, so each
                    ' placeholder gets its value.
                    scmdCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                        Using dtblData As New clsDtProductRetailSpecial
                            sdaAdapter.Fill(dtblData)

                            If dtblData.Rows.Count > 0 Then
                                drData = dtblData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.GetDataRow: Error retrieving data from table ""ProductRetailSpecial"": " & exError.Message, exError)
        End Try

        Return drData
    End Function

    Friend Shared Overloads Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrProductRetailSpecial
        Dim drData As clsDrProductRetailSpecial = Nothing

        Try

            Dim strSQL As String
            Dim lstrWhereSQL As New List(Of String)

            strSQL = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost]" &
                     ", [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified]" &
                     " FROM [ProductRetailSpecial]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice is made on the runtime type of Value, not on SqlDbType. A
                ' string-typed parameter whose Value is Nothing or DBNull.Value falls to the
                ' equality branch.
                If TypeOf spParam.Value Is String Then
                    lstrWhereSQL.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, such as numbers, dates and booleans, use plain equality.
                    ' A DBNull.Value here gives "= NULL", which matches no row under the default
                    ' ANSI_NULLS setting.
                    lstrWhereSQL.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstrWhereSQL.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstrWhereSQL.ToArray, " AND ")
            End If

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmdCommand.CommandTimeout = 30
                    scmdCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                        Using dtblData As New clsDtProductRetailSpecial
                            sdaAdapter.Fill(dtblData)

                            If dtblData.Rows.Count > 0 Then
                                drData = dtblData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.GetDataRow: Error retrieving data from table ""ProductRetailSpecial"": " & exError.Message, exError)
        End Try

        Return drData
    End Function

    ''' <summary>
    ''' Looks up one row by its two key values. It returns Nothing when no row has both, and only
    ''' the first row when more than one has both.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Long) As clsDrProductRetailSpecial
        Dim drData As clsDrProductRetailSpecial = Nothing

        Try

            Dim strSQL As String

            strSQL = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost]" &
                     ", [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified]" &
                     " FROM [ProductRetailSpecial]" &
                     " WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmdCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the .NET value: NVarChar for the
                    ' String and BigInt for the Long. This differs from the explicit VarChar used
                    ' for the code in the Update overloads.
                    scmdCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    scmdCommand.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                        Using dtblData As New clsDtProductRetailSpecial
                            sdaAdapter.Fill(dtblData)

                            If dtblData.Rows.Count > 0 Then
                                drData = dtblData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.GetDataRow: Error retrieving data from table ""ProductRetailSpecial"": " & exError.Message, exError)
        End Try

        Return drData
    End Function

    ''' <summary>
    ''' Returns every row of the table in a new clsDtProductRetailSpecial, in the order the server
    ''' sends them. An empty table gives an empty DataTable, not Nothing.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable() As clsDtProductRetailSpecial
        Dim dtData As clsDtProductRetailSpecial

        Try

            Dim strSQL As String

            strSQL = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost]" &
                     ", [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified]" &
                     " FROM [ProductRetailSpecial]"

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmdCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                        ' The table is created inside the Using blocks but is not itself disposed,
                        ' so ownership passes to the caller along with the rows.
                        dtData = New clsDtProductRetailSpecial
                        sdaAdapter.Fill(dtData)
                    End Using
                End Using
                ' Close returns the connection to the pool straight away; the End Using that
                ' follows would also close it.
                scnConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & exError.Message, exError)
        End Try

        Return dtData
    End Function

    ''' <summary>
    ''' Returns every row of the table in a new clsDtProductRetailSpecial, ordered by the clause
    ''' built from strOrderBy through OrderByTerm. The table is owned by the caller once returned.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String) As clsDtProductRetailSpecial
        Dim dtData As clsDtProductRetailSpecial

        Try

            Dim strSQL As String

            ' strOrderBy is placed into the statement as written, not as a parameter. It must be a
            ' valid ORDER BY list, such as "[fldProductRetailSpecialStartDate] DESC".
            strSQL = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost]" &
                     ", [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified]" &
                     " FROM [ProductRetailSpecial] ORDER BY " & OrderByTerm(strOrderBy)

            ' The ORDER BY text is part of the SQL string itself, so a clause the server cannot
            ' parse fails here at run time and comes back wrapped by the Catch below.
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmdCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                        dtData = New clsDtProductRetailSpecial
                        sdaAdapter.Fill(dtData)
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' The message names GetDataTable, so a failure in this sorted variant is reported
            ' under that name.
            Throw New ApplicationException("clsDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & exError.Message, exError)
        End Try

        Return dtData
    End Function
#End Region    ' Methods

End Class
