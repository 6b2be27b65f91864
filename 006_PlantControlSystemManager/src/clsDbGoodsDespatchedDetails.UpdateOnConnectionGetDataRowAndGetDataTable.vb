Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbGoodsDespatchedDetails

#Region "Public Constants"

    ' Field names.

#End Region

#Region "Insert / Update / Delete DB operations"

#Region "Update Operations"

    ''' <summary>
    ''' Update GoodsDespatchedDetails row in database, using row from a different table (particularly a DataTable row)
    ''' </summary>
    ''' <param name="scConnection">A live SqlConnection to the database. This must be supplied by the
    ''' calling code, which is responsible for opening it and then closing it.</param>
    ''' <param name="drRow">A GoodsDespatchedDetails table row containing the new data.
    ''' This parameter can accept the following table row types: 
    ''' GoodsDespatchedDetails table row, </param>
    Friend Overloads Shared Sub Update(scConnection As SqlClient.SqlConnection, _
                                       drRow As clsDrGoodsDespatchedDetails)

        ' All four non-key columns are overwritten from drRow, which must have columns named by
        ' the FieldName constants. The two key columns only select the record, so this cannot
        ' change a key. A DBNull in the row is sent as NULL.
        Try
            ' Create SQL query string to update the record.
            Dim strSQL As String = _
                "UPDATE [GoodsDespatchedDetails]" & _
                    " SET [fldGoodsDespatchedType] = @fldGoodsDespatchedType" & _
                        ", [fldGoodsDespatchedQty] = @fldGoodsDespatchedQty" & _
                        ", [fldGoodsDespatchedWeight] = @fldGoodsDespatchedWeight" & _
                        ", [fldGoodsDespatchedItemProcessed] = @fldGoodsDespatchedItemProcessed" & _
                    " WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID" & _
                        " AND [fldProductCode] = @fldProductCode"

            ' Create and execute a SqlCommand object.
            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.Add("@fldGoodsDespatchedID", SqlDbType.BigInt).Value = _
                    drRow.Item(FieldNamefldGoodsDespatchedID)
                scmCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = _
                    drRow.Item(FieldNamefldProductCode)
                scmCommand.Parameters.Add("@fldGoodsDespatchedType", SqlDbType.VarChar).Value = _
                    drRow.Item(FieldNamefldGoodsDespatchedType)
                scmCommand.Parameters.Add("@fldGoodsDespatchedQty", SqlDbType.Money).Value = _
                    drRow.Item(FieldNamefldGoodsDespatchedQty)
                scmCommand.Parameters.Add("@fldGoodsDespatchedWeight", SqlDbType.Money).Value = _
                    drRow.Item(FieldNamefldGoodsDespatchedWeight)
                scmCommand.Parameters.Add("@fldGoodsDespatchedItemProcessed", SqlDbType.Bit).Value = _
                    drRow.Item(FieldNamefldGoodsDespatchedItemProcessed)

                ' The affected-row count is not checked. A key that matches no row updates nothing
                ' and raises no error.
                scmCommand.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort keeps its type instead of being wrapped as an
            ' ApplicationException by the next Catch.
            Throw

        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is appended after
            ' the method and table name.
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.Update: Error updating record in table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Update GoodsDespatchedDetails row in database, using primary key to identify the record.
    ''' </summary>
    ''' <param name="scConnection">A live SqlConnection to the database. This must be supplied by the
    ''' calling code, which is responsible for opening it and then closing it.</param>
    ''' <param name="lngfldGoodsDespatchedID">Key data for field GoodsDespatchedID</param>
    ''' <param name="strfldProductCode">Key data for field ProductCode</param>
    ''' <param name="aspParams">Parameter list for the SQL UPDATE command. Each parameter must
    ''' include a leading "@" character, and the parameter name (including "@") 
    ''' must be identical to the field name in the database table.</param>
    Friend Overloads Shared Sub Update(scConnection As SqlClient.SqlConnection, _
                                       lngfldGoodsDespatchedID As Long, _
                                       strfldProductCode As String, _
                                       ParamArray aspParams() As SqlClient.SqlParameter)

        ' aspParams needs at least one entry. With none the SET list is empty, the server rejects
        ' the statement and the caller gets an ApplicationException. The entries must not reuse
        ' @fldGoodsDespatchedID or @fldProductCode, which this method adds itself, because a
        ' repeated name makes the command fail. So the key columns cannot be changed through this
        ' overload.
        Dim strSQL As String
        Dim aList As New List(Of String)

        Try
            ' Fill the list of field names to update.
            For Each prmCurr As SqlClient.SqlParameter In aspParams
                ' Check that leading "@" has been included.
                If Not prmCurr.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmCurr.ParameterName)
                End If

                ' The parameter name doubles as the column name, so "@fldGoodsDespatchedQty"
                ' becomes "[fldGoodsDespatchedQty] = @fldGoodsDespatchedQty". Its value is
                ' therefore written to whichever column that name gives.
                aList.Add("[" & prmCurr.ParameterName.TrimStart(New Char() {"@"c}) & "]" & " = " & prmCurr.ParameterName)
            Next

            ' Create SQL query string to update the record.
            strSQL = _
                "UPDATE [GoodsDespatchedDetails]" & _
                    " SET " & String.Join(", ", aList.ToArray) & _
                    " WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID" & _
                        " AND [fldProductCode] = @fldProductCode"

            ' Create and execute a SqlCommand object.
            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.Add("@fldGoodsDespatchedID", SqlDbType.BigInt).Value = lngfldGoodsDespatchedID
                scmCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                ' After AddRange the parameters belong to this command's collection, so the caller
                ' cannot add the same SqlParameter objects to another command.
                scmCommand.Parameters.AddRange(aspParams)

                scmCommand.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' This also wraps the missing-"@" exception thrown above, so that case reaches the
            ' caller as an ApplicationException with another one nested inside it.
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.Update: Error updating record in table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Update GoodsDespatchedDetails row in database, using primary key to identify the record
    ''' and the supplied values for the other fields.
    ''' </summary>
    ''' <param name="scConnection">A live SqlConnection to the database. This must be supplied by the
    ''' calling code, which is responsible for opening it and then closing it.</param>
    ''' <param name="stTransaction">Transaction for command to operate within (can be Nothing)</param>
    ''' <param name="lngfldGoodsDespatchedID">Key data for field GoodsDespatchedID</param>
    ''' <param name="strfldProductCode">Key data for field ProductCode</param>
    ''' <param name="strfldGoodsDespatchedType">New data for field GoodsDespatchedType</param>
    ''' <param name="decfldGoodsDespatchedQty">New data for field GoodsDespatchedQty</param>
    ''' <param name="decfldGoodsDespatchedWeight">New data for field GoodsDespatchedWeight</param>
    ''' <param name="blnfldGoodsDespatchedItemProcessed">New data for field GoodsDespatchedItemProcessed (Nothing stores NULL)</param>
    Friend Overloads Shared Sub Update(scConnection As SqlClient.SqlConnection, _
                                       stTransaction As SqlClient.SqlTransaction, _
                                       lngfldGoodsDespatchedID As Long, _
                                       strfldProductCode As String, _
                                       strfldGoodsDespatchedType As String, _
                                       decfldGoodsDespatchedQty As Decimal, _
                                       decfldGoodsDespatchedWeight As Decimal, _
                                       blnfldGoodsDespatchedItemProcessed As Nullable(Of Boolean))

        ' stTransaction may be Nothing to run outside a transaction. If scConnection has a pending
        ' transaction, though, it must be passed here, because SqlClient refuses to run a command
        ' on that connection without it.
        Try
            ' Create SQL query string to update the record.
            Dim strSQL As String = _
                "UPDATE [GoodsDespatchedDetails]" & _
                    " SET [fldGoodsDespatchedType] = @fldGoodsDespatchedType" & _
                        ", [fldGoodsDespatchedQty] = @fldGoodsDespatchedQty" & _
                        ", [fldGoodsDespatchedWeight] = @fldGoodsDespatchedWeight" & _
                        ", [fldGoodsDespatchedItemProcessed] = @fldGoodsDespatchedItemProcessed" & _
                    " WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID" & _
                        " AND [fldProductCode] = @fldProductCode"

            ' Create and execute a SqlCommand object.
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.Add("@fldGoodsDespatchedID", SqlDbType.BigInt).Value = lngfldGoodsDespatchedID
                ' A Nothing product code gives a parameter whose Value is Nothing, which SqlClient
                ' treats as not supplied, so the command fails rather than matching NULL.
                scmCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                scmCommand.Parameters.Add("@fldGoodsDespatchedType", SqlDbType.VarChar).Value = strfldGoodsDespatchedType
                ' Money holds four decimal places within roughly plus or minus 922 trillion. A
                ' Decimal outside that range fails when the command executes and arrives as an
                ' ApplicationException.
                scmCommand.Parameters.Add("@fldGoodsDespatchedQty", SqlDbType.Money).Value = decfldGoodsDespatchedQty
                scmCommand.Parameters.Add("@fldGoodsDespatchedWeight", SqlDbType.Money).Value = decfldGoodsDespatchedWeight
                If Not blnfldGoodsDespatchedItemProcessed.HasValue Then
                    ' DBNull.Value is needed for NULL, because a parameter whose Value is Nothing
                    ' counts as not supplied and the command would fail.
                    scmCommand.Parameters.Add("@fldGoodsDespatchedItemProcessed", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@fldGoodsDespatchedItemProcessed", SqlDbType.Bit).Value = blnfldGoodsDespatchedItemProcessed
                End If

                scmCommand.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.Update: Error updating record in table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Update GoodsDespatchedDetails row in database, using row from a different table (particularly a DataTable row)
    ''' </summary>
    ''' <param name="scConnection">A live SqlConnection to the database. This must be supplied by the
    ''' calling code, which is responsible for opening it and then closing it.</param>
    ''' <param name="stTransaction">Transaction for command to operate within (can be Nothing)</param>
    ''' <param name="drRow">A GoodsDespatchedDetails table row containing the new data.
    ''' This parameter can accept the following table row types: 
    ''' GoodsDespatchedDetails table row, </param>
    Friend Overloads Shared Sub Update(scConnection As SqlClient.SqlConnection, _
                                       stTransaction As SqlClient.SqlTransaction, _
                                       drRow As clsDrGoodsDespatchedDetails)

        ' This behaves like the row-based overload without a transaction. Pass the connection's
        ' pending transaction if there is one.
        Try
            ' Create SQL query string to update the record.
            Dim strSQL As String = _
                "UPDATE [GoodsDespatchedDetails]" & _
                    " SET [fldGoodsDespatchedType] = @fldGoodsDespatchedType" & _
                        ", [fldGoodsDespatchedQty] = @fldGoodsDespatchedQty" & _
                        ", [fldGoodsDespatchedWeight] = @fldGoodsDespatchedWeight" & _
                        ", [fldGoodsDespatchedItemProcessed] = @fldGoodsDespatchedItemProcessed" & _
                    " WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID" & _
                        " AND [fldProductCode] = @fldProductCode"

            ' Create and execute a SqlCommand object.
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.Add("@fldGoodsDespatchedID", SqlDbType.BigInt).Value = _
                    drRow.Item(FieldNamefldGoodsDespatchedID)
                scmCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = _
                    drRow.Item(FieldNamefldProductCode)
                scmCommand.Parameters.Add("@fldGoodsDespatchedType", SqlDbType.VarChar).Value = _
                    drRow.Item(FieldNamefldGoodsDespatchedType)
                scmCommand.Parameters.Add("@fldGoodsDespatchedQty", SqlDbType.Money).Value = _
                    drRow.Item(FieldNamefldGoodsDespatchedQty)
                scmCommand.Parameters.Add("@fldGoodsDespatchedWeight", SqlDbType.Money).Value = _
                    drRow.Item(FieldNamefldGoodsDespatchedWeight)
                scmCommand.Parameters.Add("@fldGoodsDespatchedItemProcessed", SqlDbType.Bit).Value = _
                    drRow.Item(FieldNamefldGoodsDespatchedItemProcessed)

                scmCommand.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.Update: Error updating record in table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Update GoodsDespatchedDetails row in database, using primary key to identify the record.
    ''' </summary>
    ''' <param name="scConnection">A live SqlConnection to the database. This must be supplied by the
    ''' calling code, which is responsible for opening it and then closing it.</param>
    ''' <param name="stTransaction">Transaction for command to operate within (can be Nothing)</param>
    ''' <param name="lngfldGoodsDespatchedID">Key data for field GoodsDespatchedID</param>
    ''' <param name="strfldProductCode">Key data for field ProductCode</param>
    ''' <param name="aspParams">Parameter list for the SQL UPDATE command. Each parameter must
    ''' include a leading "@" character, and the parameter name (including "@") 
    ''' must be identical to the field name in the database table.</param>
    Friend Overloads Shared Sub Update(scConnection As SqlClient.SqlConnection, _
                                       stTransaction As SqlClient.SqlTransaction, _
                                       lngfldGoodsDespatchedID As Long, _
                                       strfldProductCode As String, _
                                       ParamArray aspParams() As SqlClient.SqlParameter)

        ' The rules are the same as for the overload without a transaction: at least one
        ' parameter, and none named after a key column. stTransaction may be Nothing.
        Dim strSQL As String
        Dim aList As New List(Of String)

        Try
            ' Fill the list of field names to update.
            For Each prmCurr As SqlClient.SqlParameter In aspParams
                ' Check that leading "@" has been included.
                If Not prmCurr.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmCurr.ParameterName)
                End If

                aList.Add("[" & prmCurr.ParameterName.TrimStart(New Char() {"@"c}) & "]" & " = " & prmCurr.ParameterName)
            Next

            ' Create SQL query string to update the record.
            strSQL = _
                "UPDATE [GoodsDespatchedDetails]" & _
                    " SET " & String.Join(", ", aList.ToArray) & _
                    " WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID" & _
                        " AND [fldProductCode] = @fldProductCode"

            ' Create and execute a SqlCommand object.
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.Add("@fldGoodsDespatchedID", SqlDbType.BigInt).Value = lngfldGoodsDespatchedID
                scmCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                ' As above, these SqlParameter objects stay attached to this command and cannot be
                ' reused on another one.
                scmCommand.Parameters.AddRange(aspParams)

                scmCommand.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.Update: Error updating record in table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#End Region

#Region "Class to manage command data for table GoodsDespatchedDetails"

    ''' -----------------------------------------------------------------------------
    ''' 
    ''' FUNCTION:	GetDataRow()
    ''' 
    ''' Get the first row of data from the GoodsDespatchedDetails table.
    ''' 
    ''' <returns>clsDrGoodsDespatchedDetails (Nothing if the table is empty)</returns>
    Friend Shared Function GetDataRow() As clsDrGoodsDespatchedDetails
        Dim drResult As clsDrGoodsDespatchedDetails
        drResult = Nothing

        Try
            Dim strSQL As String
            strSQL = _
                "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed]" & _
                " FROM [GoodsDespatchedDetails]"

            ' Create and open a database connection.
            Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                ' Create a database command.
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    ' 30 seconds is the SqlCommand default, set explicitly here. A slower query
                    ' raises a timeout SqlException, which is wrapped as an ApplicationException
                    ' below.
                    scmCommand.CommandTimeout = 30

                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        Using dtResult As New clsDtGoodsDespatchedDetails
                            ' Get the command results.
                            sdaAdapter.Fill(dtResult)

                            If dtResult.Rows.Count > 0 Then
                                ' Without ORDER BY the server returns rows in no defined order, so
                                ' "first" is whichever row comes back first, and the whole table
                                ' is read to get it. The row stays usable after its table is
                                ' disposed at End Using, because disposing a DataTable does not
                                ' remove its rows.
                                drResult = dtResult.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                ' If an exception is thrown this line is skipped, but End Using still closes the
                ' connection.
                scnConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataRow: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try

        Return drResult

    End Function

    ''' -----------------------------------------------------------------------------
    ''' 
    ''' FUNCTION:	GetDataRow()
    ''' 
    ''' Get the first row of data from the GoodsDespatchedDetails table that matches the parameters.
    ''' 
    ''' <param name="aspParams">Parameter list containing the SQL WHERE criteria which can 
    ''' be used to specify the required row(s).
    ''' Each parameter must use the correct data type that matches the table column being tested.
    ''' The parameter name must reflect the field name or alias (as defined in the returned DataTable)
    ''' defined in the SQL SELECT statement. This enables the code to append the WHERE clause to
    ''' the SQL SELECT statement. For example, if the SELECT statement is:
    ''' 	SELECT [Field1 Name], [Long Field2 Name] AS MyAlias FROM MyTable
    ''' Then the WHERE clauses might look like:
    ''' 	WHERE [Field1 Name] = @Field1Name
    ''' 	WHERE [MyAlias] = @MyAlias
    ''' where "@Field1Name" and "@MyAlias" are the parameter names.</param>
    ''' <returns>clsDrGoodsDespatchedDetails (Nothing if no rows match the parameters)</returns>
    Friend Shared Function GetDataRow _
                        (ParamArray aspParams() As SqlClient.SqlParameter) _
                                                                    As clsDrGoodsDespatchedDetails
        Dim drResult As clsDrGoodsDespatchedDetails
        drResult = Nothing

        Try
            Dim strSQL As String
            Dim alstWheres As New List(Of String)

            strSQL = _
                "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed]" & _
                " FROM [GoodsDespatchedDetails]"

            ' Each parameter name must match the associated field name (or alias) in the SELECT statement.
            For Each prmCurr As SqlClient.SqlParameter In aspParams
                If Not prmCurr.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmCurr.ParameterName)
                End If
                ' Trim removes "@" from both ends, unlike TrimStart in the Update methods, and
                ' "@fldProductCode" gives "[fldProductCode] = @fldProductCode" here as well.
                ' Conditions are joined with AND, so a row must satisfy every parameter.
                alstWheres.Add("[" & prmCurr.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & prmCurr.ParameterName)
            Next

            ' Do we need to add a WHERE clause?
            If alstWheres.Count > 0 Then
                ' With no parameters there is no WHERE clause, and the first row of the whole
                ' table is returned.
                strSQL &= " WHERE " & Join(alstWheres.ToArray, " AND ")
            End If

            ' Create and open a database connection.
            Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                ' Create a database command.
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        Using dtResult As New clsDtGoodsDespatchedDetails
                            ' Get the command results.
                            sdaAdapter.Fill(dtResult)

                            If dtResult.Rows.Count > 0 Then
                                drResult = dtResult.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                scnConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataRow: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try

        Return drResult

    End Function

    ''' <summary>
    ''' Get the first row whose columns match the parameters, using LIKE for string values and = for
    ''' the rest. Returns Nothing when no row matches. With no parameters it returns the first row
    ''' of the whole table.
    ''' </summary>
    Friend Shared Function GetDataRowLike _
                    (ParamArray aspParams() As SqlClient.SqlParameter) _
                                                                        As clsDrGoodsDespatchedDetails
        Dim drResult As clsDrGoodsDespatchedDetails
        drResult = Nothing

        Try
            Dim strSQL As String
            Dim alstWheres As New List(Of String)

            strSQL = _
                "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed]" & _
                " FROM [GoodsDespatchedDetails]"

            ' Each parameter name must match the associated field name (or alias) in the SELECT statement.
            For Each prmCurr As SqlClient.SqlParameter In aspParams
                If Not prmCurr.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmCurr.ParameterName)
                End If
                ' String values are matched with LIKE, so % and _ in the value act as wildcards,
                ' and a literal one must be bracketed, as [%]. Any other type, including a Nothing
                ' or DBNull value, is compared with =.
                If TypeOf (prmCurr.Value) Is String Then
                    alstWheres.Add("[" & prmCurr.ParameterName.Trim(New Char() {"@"c}) & "]" & " LIKE " & prmCurr.ParameterName)
                Else
                    alstWheres.Add("[" & prmCurr.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & prmCurr.ParameterName)
                End If
            Next

            ' Do we need to add a WHERE clause?
            If alstWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWheres.ToArray, " AND ")
            End If

            ' Create and open a database connection.
            Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                ' Create a database command.
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        Using dtResult As New clsDtGoodsDespatchedDetails
                            ' Get the command results.
                            sdaAdapter.Fill(dtResult)

                            If dtResult.Rows.Count > 0 Then
                                drResult = dtResult.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                scnConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataRow: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try

        Return drResult

    End Function

    ''' -----------------------------------------------------------------------------
    ''' 
    ''' FUNCTION:	GetDataRow()
    ''' 
    ''' Get a single row of data from the GoodsDespatchedDetails table based on the key
    ''' information provided.
    ''' 
    ''' <param name="lngfldGoodsDespatchedID">Key data for field GoodsDespatchedID</param>
    ''' <param name="strfldProductCode">Key data for field ProductCode</param>
    ''' <returns>Data row containing required data (Nothing if row not found)</returns>
    Friend Shared Function GetDataRow _
                            (lngfldGoodsDespatchedID As Long, _
                             strfldProductCode As String) As clsDrGoodsDespatchedDetails
        ' Returns Nothing when no row has this key. If more than one row matched, only the first
        ' would be returned.
        Dim drResult As clsDrGoodsDespatchedDetails
        drResult = Nothing

        Try
            Dim strSQL As String
            strSQL = _
                "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed]" & _
                " FROM [GoodsDespatchedDetails]" & _
                " WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID" & _
                " AND [fldProductCode] = @fldProductCode"

            ' Create and open a database connection.
            Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                ' Create a database command.
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    ' AddWithValue infers the types: Long becomes BigInt and String becomes
                    ' NVarChar, not VarChar as in the Update methods. A Nothing product code
                    ' counts as a not-supplied parameter, and the query fails.
                    scmCommand.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
                    scmCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        Using dtResult As New clsDtGoodsDespatchedDetails
                            ' Get the command results.
                            sdaAdapter.Fill(dtResult)

                            If dtResult.Rows.Count > 0 Then
                                drResult = dtResult.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                scnConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataRow: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try

        Return drResult

    End Function

    ''' -----------------------------------------------------------------------------
    ''' 
    ''' FUNCTION:	GetDataTable()
    ''' 
    ''' Get all <see cref="clsDtGoodsDespatchedDetails">DataRows</see> for the GoodsDespatchedDetails table.
    ''' 
    ''' <returns><see cref="clsDtGoodsDespatchedDetails"/>
    ''' containing the data. Column aliasing should
    ''' ensure that it has the same format as the source table.</returns>
    Friend Shared Function GetDataTable() As clsDtGoodsDespatchedDetails
        Dim dtResult As clsDtGoodsDespatchedDetails
        dtResult = Nothing

        Try
            Dim strSQL As String
            strSQL = _
                "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed]" & _
                " FROM [GoodsDespatchedDetails]"

            ' Create and open a database connection.
            Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                ' Create a database command.
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30

                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        ' Specify the result
                        dtResult = New clsDtGoodsDespatchedDetails

                        ' Get the command results.
                        sdaAdapter.Fill(dtResult)
                    End Using
                End Using

                scnConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataTable: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try

        Return dtResult

    End Function

    ''' -----------------------------------------------------------------------------
    ''' 
    ''' FUNCTION:	GetDataTableSort()
    ''' 
    ''' Get all <see cref="clsDtGoodsDespatchedDetails">DataRows</see> for the GoodsDespatchedDetails table.
    ''' 
    ''' <param name="strOrderBy">ORDER BY clause to sort the data: column names of the table,
    ''' separated by commas, each optionally followed by ASC or DESC</param>
    ''' <returns><see cref="clsDtGoodsDespatchedDetails"/>
    ''' containing the data. Column aliasing should
    ''' ensure that it has the same format as the source table.</returns>
    Friend Shared Function GetDataTableSort _
                (strOrderBy As String) As clsDtGoodsDespatchedDetails
        ' Returns every row sorted by strOrderBy. The clause cannot be sent as a parameter, so it
        ' is checked against the table's column names before use.
        Dim dtResult As clsDtGoodsDespatchedDetails
        dtResult = Nothing

        Try
            Dim strSQL As String

            ' Accept only column names of this table, each optionally followed by ASC or DESC.
            Dim astrColumns() As String = {FieldNamefldGoodsDespatchedID, FieldNamefldProductCode, FieldNamefldGoodsDespatchedType, _
                                           FieldNamefldGoodsDespatchedQty, FieldNamefldGoodsDespatchedWeight, FieldNamefldGoodsDespatchedItemProcessed}
            ' strOrderBy is pasted into the SQL text as it stands, so every comma-separated item
            ' is checked first. Each item must be one column name of this table, optionally in
            ' square brackets and in any case, then optionally ASC or DESC. For example
            ' "fldProductCode DESC, [fldGoodsDespatchedQty]" passes, while an empty string, a
            ' trailing comma, a tab used as the separator or a third word throws. A strOrderBy of
            ' Nothing fails at Split with a NullReferenceException, which the outer Catch wraps.
            For Each strOrderItem As String In strOrderBy.Split(","c)
                Dim astrWords() As String = strOrderItem.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                If astrWords.Length = 0 OrElse astrWords.Length > 2 OrElse _
                   Not astrColumns.Contains(astrWords(0).Trim("["c, "]"c), StringComparer.OrdinalIgnoreCase) OrElse _
                   (astrWords.Length = 2 AndAlso _
                    Not (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
                         String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase))) Then
                    Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
                End If
            Next

            ' This must stay after the check above, since the validated text is concatenated
            ' without any parameter.
            strSQL = _
                "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed]" & _
                " FROM [GoodsDespatchedDetails]" & _
                " ORDER BY " & strOrderBy

            ' Create and open a database connection.
            Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                ' Create a database command.
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30

                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        ' Specify the result
                        dtResult = New clsDtGoodsDespatchedDetails

                        ' Get the command results.
                        sdaAdapter.Fill(dtResult)
                    End Using
                End Using

                scnConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataTable: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try

        Return dtResult

    End Function

    ''' -----------------------------------------------------------------------------
    ''' 
    ''' FUNCTION:	GetDataTable()
    ''' 
    ''' Get the data rows from the GoodsDespatchedDetails table that match the parameters.
    ''' 
    ''' <param name="aspParams">Parameter list containing the SQL WHERE criteria which can 
    ''' be used to specify the required row(s).
    ''' Each parameter must use the correct data type that matches the table column being tested.
    ''' The parameter name must reflect the field name or alias (as defined in the returned DataTable)
    ''' defined in the SQL SELECT statement. This enables the code to append the WHERE clause to
    ''' the SQL SELECT statement. For example, if the SELECT statement is:
    ''' 	SELECT [Field1 Name], [Long Field2 Name] AS MyAlias FROM MyTable
    ''' Then the WHERE clauses might look like:
    ''' 	WHERE [Field1 Name] = @Field1Name
    ''' 	WHERE [MyAlias] = @MyAlias
    ''' where "@Field1Name" and "@MyAlias" are the parameter names.</param>
    ''' <returns>clsDtGoodsDespatchedDetails (empty if no rows match the parameters)</returns>
    Friend Shared Function GetDataTable _
                (ParamArray aspParams() As SqlClient.SqlParameter) _
                                                            As clsDtGoodsDespatchedDetails
        Dim dtResult As clsDtGoodsDespatchedDetails
        dtResult = Nothing

        Try
            Dim strSQL As String
            Dim alstWheres As New List(Of String)

            strSQL = _
                "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed]" & _
                " FROM [GoodsDespatchedDetails]"

            ' Each parameter name must match the associated field name (or alias) in the SELECT statement.
            For Each prmCurr As SqlClient.SqlParameter In aspParams
                If Not prmCurr.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmCurr.ParameterName)
                End If
                alstWheres.Add("[" & prmCurr.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & prmCurr.ParameterName)
            Next

            ' Do we need to add a WHERE clause?
            If alstWheres.Count > 0 Then
                ' With no parameters every row is returned. A normal return always gives a table,
                ' empty when nothing matches; a failure throws instead of returning Nothing.
                strSQL &= " WHERE " & Join(alstWheres.ToArray, " AND ")
            End If

            ' Create and open a database connection.
            Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                ' Create a database command.
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    ' These SqlParameter objects stay attached to this command afterwards, so
                    ' build new ones for each call.
                    scmCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        ' Specify the result
                        dtResult = New clsDtGoodsDespatchedDetails

                        ' Get the command results.
                        sdaAdapter.Fill(dtResult)
                    End Using
                End Using

                scnConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataTable: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try

        Return dtResult

    End Function

#End Region

End Class
