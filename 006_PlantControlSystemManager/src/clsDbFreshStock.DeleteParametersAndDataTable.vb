' Reads, deletes and filters rows of the FreshStock table for the plant control system, in three
' groups that share one naming rule. Every SqlParameter name must be the column name with a
' leading '@', and the Param and LikeParam factories build them that way. FillLikeSort, the Delete
' overloads and the two Lookup functions strip the '@' to rebuild the column name and build their
' WHERE or filter text from it. The SQL methods send the parameters to SQL Server, while the
' Lookup methods turn their values into literal DataTable.Select expressions over rows already
' loaded into a clsDtFreshStock. Errors other than ThreadAbortException are rethrown as
' ApplicationException with the original as inner exception.
Imports System.Collections.Generic
Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsDbFreshStock


#Region "Select Functions"

    '''<summary>
    ''' Fill a DataSet with records from the FreshStock table.
    '''</summary>
    '''<remarks>
    ''' <para>Example:</para>
    ''' <para>    Dim dsFreshStock As New DataSet()</para>
    ''' <para>    clsDbFreshStock.FillLikeSort(dsFreshStock, strOrderBy, scConnection, stTransaction)</para>
    '''</remarks>
    '''<param name="dsDataSet">The DataSet to be filled.</param>
    '''<param name="strOrderBy">The order by clause for the select statement.</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' The connection and transaction belong to the caller, so a transaction passed here must
        ' have been started on that same connection.
        Try
            Dim aspParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)

            ' The fixed column list gives the DataSet table the same shape whatever filter is
            ' applied.
            Dim sSQL As String = "SELECT " & _
                                    "[fldFreshStockID], " & _
                                    "[fldFreshStockQuantity], " & _
                                    "[fldFreshStockDateTime], " & _
                                    "[fldOperatorCode], " & _
                                    "[fldFreshStockState], " & _
                                    "[fldFreshStockBarcode], " & _
                                    "[fldFreshStockTypeID], " & _
                                    "[fldProductCode] " & _
                                "FROM [FreshStock]"

            ' Each parameter adds one condition, and the conditions are joined with AND, so every
            ' parameter must match. With no parameters there is no WHERE clause and every row is
            ' returned.
            For Each aspParam In aspParams
                ' The '@' check is inside the Try, so its ApplicationException reaches the caller
                ' wrapped by the outer Catch, with the method's prefix added to the message.
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' String values are compared with LIKE and all other types with '='.
                ' "@fldProductCode" becomes "[fldProductCode] LIKE @fldProductCode", and
                ' "@fldOperatorCode" becomes "[fldOperatorCode] = @fldOperatorCode". A plain
                ' string without '%' therefore matches only whole values, but any '%' or '_'
                ' inside it still acts as a wildcard.
                If TypeOf aspParam.Value Is String Then
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                End If
            Next
            ' Join with " AND " on two conditions gives "WHERE a LIKE @a AND b = @b". The check
            ' keeps an empty list from producing a bare "WHERE".
            If lstWhere.Count > 0 Then
                sSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' The ORDER BY text is produced by OrderByTerm from strOrderBy and is always appended,
            ' even when there is no WHERE clause.
            sSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' The SQL holds only parameter placeholders; the values travel in the parameter
            ' objects added below.
            Using scmdCommand As New SqlClient.SqlCommand(sSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                ' The same parameter objects that produced the WHERE text are attached, so each
                ' placeholder finds a parameter of the same name.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    ' Rows are added to the DataSet table named "FreshStock", which is created if
                    ' it is absent. Filling a DataSet that already has this table adds to it
                    ' rather than replacing it.
                    sdaDataAdapter.Fill(dsDataSet, "FreshStock")
                End Using
            End Using
        Catch eExc As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so it is not wrapped by the general
            ' handler below.
            Throw
        Catch eExc As Exception
            ' The original exception is kept as InnerException, so the SQL error details stay
            ' available to the caller.
            Throw New ApplicationException("clsDbFreshStock.Fill: Error retrieving data from table ""FreshStock"": " & eExc.Message, eExc)
        End Try
    End Sub

    '''<summary>
    ''' Fill a DataSet with records from the FreshStock table.
    '''</summary>
    '''<remarks>
    ''' <para>Example:</para>
    ''' <para>    Dim dsFreshStock As New DataSet()</para>
    ''' <para>    clsDbFreshStock.Fill(dsFreshStock, scConnection, stTransaction, lngfldFreshStockID)</para>
    '''</remarks>
    '''<param name="dsDataSet">The DataSet to be filled.</param>
    '''<param name="lngfldFreshStockID">lngfldFreshStockID value from the selection record, used to select the record from the table.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldFreshStockID As Long)
        Try
            ' The statement selects by primary key value, so it yields at most one row if
            ' fldFreshStockID is unique in the table.
            Dim sSQL As String = "SELECT " & _
                                    "[fldFreshStockID], " & _
                                    "[fldFreshStockQuantity], " & _
                                    "[fldFreshStockDateTime], " & _
                                    "[fldOperatorCode], " & _
                                    "[fldFreshStockState], " & _
                                    "[fldFreshStockBarcode], " & _
                                    "[fldFreshStockTypeID], " & _
                                    "[fldProductCode] " & _
                                "FROM [FreshStock] " & _
                                "WHERE [fldFreshStockID] = @fldFreshStockID"
            ' The command runs on the caller's connection inside the caller's transaction, if one
            ' is given.
            Using scmdCommand As New SqlClient.SqlCommand(sSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                ' AddWithValue infers the parameter type from the Long argument, which maps to
                ' bigint.
                scmdCommand.Parameters.AddWithValue("@fldFreshStockID", lngfldFreshStockID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    ' A missing ID is not an error: the adapter adds no rows, but it still creates
                    ' the "FreshStock" table in the DataSet if it was absent.
                    sdaDataAdapter.Fill(dsDataSet, "FreshStock")
                End Using

            End Using

        Catch eExc As Threading.ThreadAbortException
            Throw
        Catch eExc As Exception
            Throw New ApplicationException("clsDbFreshStock.Fill: Error retrieving data from table ""FreshStock"": " & eExc.Message, eExc)
        End Try
    End Sub

#End Region

#Region "Delete Functions"

    ' Delete a record from the FreshStock table.

    '''<remarks>
    ''' <para>Example:</para>
    ''' <para>    clsDbFreshStock.Delete(lngfldFreshStockID)</para>
    '''</remarks>
    '''<param name="lngfldFreshStockID">lngfldFreshStockID value used to select record to be deleted.</param>
    Friend Overloads Shared Sub Delete(ByVal lngfldFreshStockID As Long)
        ' This overload opens and closes its own connection, so the delete is committed on its own
        ' and takes no part in any transaction the caller may hold.
        Try
            Dim sSQL As String = "DELETE FROM [FreshStock] WHERE [fldFreshStockID] = @fldFreshStockID"
            ' The connection string is read from Connection.PcsConnectionString each time the
            ' method is called.
            Using cnCN As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnCN.Open()
                Using scmdCommand As New SqlClient.SqlCommand(sSQL, cnCN)
                    scmdCommand.CommandTimeout = 30
                    scmdCommand.Parameters.AddWithValue("@fldFreshStockID", lngfldFreshStockID)
                    ' A missing ID deletes nothing and raises no error; the affected-row count is
                    ' not returned.
                    scmdCommand.ExecuteNonQuery()
                End Using
                cnCN.Close()
            End Using
        Catch eExc As Threading.ThreadAbortException
            Throw
        Catch eExc As Exception
            Throw New ApplicationException("clsDbFreshStock.Delete: Error deleting data from table ""FreshStock"": " & eExc.Message, eExc)
        End Try
    End Sub


    ' Delete records from the FreshStock table.

    Friend Overloads Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' All parameters are compared with '=', whatever their type. A LikeParam value such as
        ' "%A%" is therefore matched literally, not as a pattern.
        Try
            Dim aspParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)

            ' With no parameters, no WHERE clause is added and every row in FreshStock is deleted.
            Dim sSQL As String = "DELETE FROM [FreshStock]"

            ' The connection is opened before the parameter names are checked, so a bad name still
            ' opens and then disposes a connection.
            Using cnCN As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnCN.Open()
                ' With two parameters, the WHERE text is "[fldFreshStockTypeID] =
                ' @fldFreshStockTypeID AND [fldProductCode] = @fldProductCode".
                For Each aspParam In aspParams
                    If aspParam.ParameterName.StartsWith("@") = False Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                    End If
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                Next
                ' Passing no parameters deletes every row in the table.
                If lstWhere.Count > 0 Then
                    sSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
                End If

                ' The Using block disposes the command and connection on the error path too,
                ' before the exception is wrapped.
                Using scmdCommand As New SqlClient.SqlCommand(sSQL, cnCN)
                    scmdCommand.CommandTimeout = 30
                    scmdCommand.Parameters.AddRange(aspParams)
                    scmdCommand.ExecuteNonQuery()
                End Using
                cnCN.Close()
            End Using

        Catch eExc As Threading.ThreadAbortException
            Throw
        Catch eExc As Exception
            Throw New ApplicationException("clsDbFreshStock.Delete: Error deleting data from table ""FreshStock"": " & eExc.Message, eExc)
        End Try
    End Sub


    ' Delete a record from the FreshStock table.
    '''<param name="scConnection">A connection to SQL server.</param>
    '''<param name="lngfldFreshStockID">lngfldFreshStockID value used to select record to be deleted.</param>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldFreshStockID As Long)
        ' The caller's connection must already be open. If it has an open local transaction, use
        ' the transaction overload, because a command without its Transaction set cannot run on
        ' that connection.
        Try
            Dim sSQL As String = "DELETE FROM [FreshStock] WHERE [fldFreshStockID] = @fldFreshStockID"

            ' No transaction is set here, so this overload fits connections that have no active
            ' local transaction.
            Using scmdCommand As New SqlClient.SqlCommand(sSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddWithValue("@fldFreshStockID", lngfldFreshStockID)
                scmdCommand.ExecuteNonQuery()
            End Using

        Catch eExc As Threading.ThreadAbortException
            Throw
        Catch eExc As Exception
            Throw New ApplicationException("clsDbFreshStock.Delete: Error deleting data from table ""FreshStock"": " & eExc.Message, eExc)
        End Try
    End Sub

    ''' Delete records from the FreshStock table.
    '''<param name="scConnection">A connection to SQL server.</param>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' This overload builds the same '=' WHERE clause as the self-connecting version but runs
        ' it on the caller's open connection.
        Try
            Dim aspParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)

            Dim sSQL As String = "DELETE FROM [FreshStock]"

            ' An empty parameter array leaves the statement as "DELETE FROM [FreshStock]", so
            ' every row is removed.
            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name, so "@fldFreshStockState" gives the
                ' column [fldFreshStockState].
                lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                sSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' The command takes no transaction, so it runs under the connection's current
            ' transaction state.
            Using scmdCommand As New SqlClient.SqlCommand(sSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                scmdCommand.ExecuteNonQuery()
            End Using

        Catch eExc As Threading.ThreadAbortException
            Throw
        Catch eExc As Exception
            Throw New ApplicationException("clsDbFreshStock.Delete: Error deleting data from table ""FreshStock"": " & eExc.Message, eExc)
        End Try
    End Sub

    ' Delete a record from the FreshStock table.
    '''<param name="scConnection">A connection to SQL server.</param>
    '''<param name="stTransaction">A SqlTransaction.</param>
    '''<param name="lngfldFreshStockID">lngfldFreshStockID value used to select record to be deleted.</param>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldFreshStockID As Long)
        ' Use this overload to delete one row as part of a larger unit of work; nothing is
        ' committed until the caller commits stTransaction.
        Try
            Dim sSQL As String = "DELETE FROM [FreshStock] WHERE [fldFreshStockID] = @fldFreshStockID"

            ' The transaction must belong to scConnection, and the connection must be open.
            Using scmdCommand As New SqlClient.SqlCommand(sSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddWithValue("@fldFreshStockID", lngfldFreshStockID)
                scmdCommand.ExecuteNonQuery()
            End Using

        Catch eExc As Threading.ThreadAbortException
            Throw
        Catch eExc As Exception
            Throw New ApplicationException("clsDbFreshStock.Delete: Error deleting data from table ""FreshStock"": " & eExc.Message, eExc)
        End Try
    End Sub

    ' Delete records from the FreshStock table.
    '''<param name="scConnection">A connection to SQL server.</param>
    '''<param name="stTransaction">A SqlTransaction.</param>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' This overload is the multi-condition delete inside the caller's transaction; an empty
        ' parameter array still removes every row, within that transaction.
        Try
            Dim aspParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)

            Dim sSQL As String = "DELETE FROM [FreshStock]"

            ' Names are checked before any SQL runs, so a name without '@' fails without touching
            ' the table.
            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                sSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' The deletion becomes permanent only when the caller commits stTransaction, and a
            ' rollback undoes it.
            Using scmdCommand As New SqlClient.SqlCommand(sSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                scmdCommand.ExecuteNonQuery()
            End Using

        Catch eExc As Threading.ThreadAbortException
            Throw
        Catch eExc As Exception
            Throw New ApplicationException("clsDbFreshStock.Delete: Error deleting data from table ""FreshStock"": " & eExc.Message, eExc)
        End Try
    End Sub

#End Region

#Region "Lookup Functions"

    '''<summary>Returns the first clsDrFreshStock row of a clsDtFreshStock table that matches the parameters.</summary>
    '''<remarks>
    ''' <para>Example:</para>
    ''' <para>    Dim dr as clsDrFreshStock = clsDbFreshStock.LookupDataRowFromTable(dtFreshStock, Paramparam0, Paramparam1)</para>
    '''</remarks>
    '''<param name="aspParams">SqlParameter objects used as selection parameters for lookup.</param>
    Friend Overloads Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtFreshStock, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrFreshStock
        ' The filter is built as DataTable.Select expression text rather than SQL, so each value
        ' is written into the text as a literal. No database call is made.
        Dim lstWhere As New List(Of String)

        Try
            For Each aspParam As SqlClient.SqlParameter In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The branch order matters. Strings are tested before IsNumeric, so a value such
                ' as "123" stays a quoted string. Booleans are tested before IsNumeric as well.
                If TypeOf aspParam.Value Is String Then
                    ' Substring(1) drops only the first character, the '@', and the column name is
                    ' not bracketed. Quotes are doubled, so "O'K" becomes fldProductCode = 'O''K'.
                    lstWhere.Add(aspParam.ParameterName.Substring(1) & " = '" & CType(aspParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf aspParam.Value Is Boolean Then
                    ' Concatenating a Boolean gives True or False, which the Select expression
                    ' syntax accepts as Boolean literals.
                    lstWhere.Add(aspParam.ParameterName.Substring(1) & " = " & CType(aspParam.Value, Boolean))
                ElseIf TypeOf aspParam.Value Is DateTime Then
                    ' Dates are written between '#' signs in a fixed month/day/year layout with
                    ' the invariant culture, so the filter does not depend on the machine's
                    ' regional settings.
                    lstWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
                ElseIf IsNumeric(aspParam.Value) Then
                    ' The invariant NumberFormat keeps '.' as the decimal separator.
                    ' ParamfldFreshStockQuantity(12.5D) becomes fldFreshStockQuantity = 12.5.
                    lstWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
                ElseIf TypeOf aspParam.Value Is Guid Then
                    ' A Guid is written as quoted text in its standard string form.
                    lstWhere.Add(aspParam.ParameterName.Substring(1) & " = '" & aspParam.Value.ToString() & "'")
                Else
                    ' Any other value type ends up here and the lookup is rejected. A parameter
                    ' whose Value is Nothing fails on GetType, and that error is wrapped by the
                    ' Catch below.
                    Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString() & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
                End If
            Next
            ' With no parameters the filter text is empty, and Select returns every row. With
            ' parameters ID 42 and product code "A1" the filter is "fldFreshStockID = 42 AND
            ' fldProductCode = 'A1'".
            Dim drRows As clsDrFreshStock() = dtTable.Select(String.Join(" AND ", lstWhere.ToArray))
            ' No match gives Nothing rather than an exception, so callers must test the result.
            If drRows Is Nothing OrElse drRows.Length = 0 Then
                Return Nothing
            End If
            ' When several rows match, only the first one returned by Select is given back.
            Return drRows(0)
        Catch eExc As Threading.ThreadAbortException
            Throw
        Catch eExc As Exception
            Throw New ApplicationException("clsDbFreshStock.LookupDataRowFromTable: Error filtering data in table ""FreshStock"": " & eExc.Message, eExc)
        End Try

    End Function

    '''<summary>Returns a clsDtFreshStock object filled with the rows of a clsDtFreshStock table that match the parameters.</summary>
    '''<param name="aspParams">SqlParameter objects used as selection parameters for lookup.</param>
    Friend Overloads Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtFreshStock, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtFreshStock
        ' The filter is built the same way as in LookupDataRowFromTable, but every matching row is
        ' returned, not just the first.
        Dim lstWhere As New List(Of String)
        Dim aspParam As SqlClient.SqlParameter
        Try
            ' The result is a new, separate clsDtFreshStock; the source table is left as it was.
            Dim dtNew As New clsDtFreshStock()

            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' As in the single-row lookup, the string test comes before IsNumeric so
                ' numeric-looking strings are compared as text.
                If TypeOf aspParam.Value Is String Then
                    lstWhere.Add(aspParam.ParameterName.Substring(1) & " = '" & CType(aspParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf aspParam.Value Is Boolean Then
                    lstWhere.Add(aspParam.ParameterName.Substring(1) & " = " & CType(aspParam.Value, Boolean))
                ElseIf TypeOf aspParam.Value Is DateTime Then
                    lstWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
                ElseIf IsNumeric(aspParam.Value) Then
                    lstWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
                ElseIf TypeOf aspParam.Value Is Guid Then
                    lstWhere.Add(aspParam.ParameterName.Substring(1) & " = '" & aspParam.Value.ToString() & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString() & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
                End If
            Next
            ' An empty parameter list gives an empty filter, so every row of dtTable is copied.
            Dim drFound As clsDrFreshStock() = dtTable.Select(String.Join(" AND ", lstWhere.ToArray()))
            If drFound IsNot Nothing Then
                Dim drRow As clsDrFreshStock
                For Each drRow In drFound
                    ' ImportRow copies each row's values and row state into dtNew; the original
                    ' rows stay in dtTable.
                    dtNew.ImportRow(drRow)
                Next
            End If
            ' When nothing matches, an empty table is returned, never Nothing.
            Return dtNew
        Catch eExc As Threading.ThreadAbortException
            Throw
        Catch eExc As Exception
            Throw New ApplicationException("clsDbFreshStock.LookupDataTableFromTable: Error filtering data in table ""FreshStock"": " & eExc.Message, eExc)
        End Try

    End Function

#End Region

#Region "Param Functions"

    ' Create a parameter for the [fldFreshStockID] column. 
    ' <param name="lngfldFreshStockID">Value to be assigned to the parameter.</param>
    ' <returns>A SqlClient.SqlParameter</returns>

    Friend Shared Function ParamfldFreshStockID(ByVal lngfldFreshStockID As Long) As SqlClient.SqlParameter
        ' The factories set both the name and the SqlDbType, so the server receives the column's
        ' own type instead of one inferred from the .NET value.
        Dim paCurrent As New SqlClient.SqlParameter()
        ' The name is '@' plus the exact column name, which the WHERE and filter builders rely on
        ' to rebuild the column reference.
        paCurrent.ParameterName = "@fldFreshStockID"
        paCurrent.SqlDbType = SqlDbType.BigInt
        paCurrent.Value = lngfldFreshStockID
        Return paCurrent
    End Function

    ' Create a parameter for the [fldFreshStockQuantity] column. 
    ' <param name="decfldFreshStockQuantity">Value to be assigned to the parameter.</param>
    ' <returns>A SqlClient.SqlParameter</returns>

    Friend Shared Function ParamfldFreshStockQuantity(ByVal decfldFreshStockQuantity As Decimal) As SqlClient.SqlParameter
        Dim paCurrent As New SqlClient.SqlParameter()
        paCurrent.ParameterName = "@fldFreshStockQuantity"
        ' The Decimal quantity is sent as SQL Server money, which keeps four decimal places.
        paCurrent.SqlDbType = SqlDbType.Money
        paCurrent.Value = decfldFreshStockQuantity
        Return paCurrent
    End Function

    ' Create a parameter for the [fldFreshStockDateTime] column. 
    ' <param name="dtfldFreshStockDateTime">Value to be assigned to the parameter.</param>
    ' <returns>A SqlClient.SqlParameter</returns>

    Friend Shared Function ParamfldFreshStockDateTime(ByVal dtfldFreshStockDateTime As Date) As SqlClient.SqlParameter
        Dim paCurrent As New SqlClient.SqlParameter()
        paCurrent.ParameterName = "@fldFreshStockDateTime"
        paCurrent.SqlDbType = SqlDbType.DateTime
        paCurrent.Value = dtfldFreshStockDateTime
        Return paCurrent
    End Function

    ' Create a parameter for the [fldOperatorCode] column. 
    ' <param name="shtfldOperatorCode">Value to be assigned to the parameter.</param>
    ' <returns>A SqlClient.SqlParameter</returns>

    Friend Shared Function ParamfldOperatorCode(ByVal shtfldOperatorCode As Short) As SqlClient.SqlParameter
        Dim paCurrent As New SqlClient.SqlParameter()
        paCurrent.ParameterName = "@fldOperatorCode"
        paCurrent.SqlDbType = SqlDbType.SmallInt
        paCurrent.Value = shtfldOperatorCode
        Return paCurrent
    End Function

    ' Create a parameter for the [fldFreshStockState] column. 
    ' <param name="blnfldFreshStockState">Value to be assigned to the parameter.</param>
    ' <returns>A SqlClient.SqlParameter</returns>

    Friend Shared Function ParamfldFreshStockState(ByVal blnfldFreshStockState As Boolean) As SqlClient.SqlParameter
        Dim paCurrent As New SqlClient.SqlParameter()
        paCurrent.ParameterName = "@fldFreshStockState"
        ' The Boolean state is sent as a bit, and in the Lookup functions it takes the Boolean
        ' branch.
        paCurrent.SqlDbType = SqlDbType.Bit
        paCurrent.Value = blnfldFreshStockState
        Return paCurrent
    End Function

    ' Create a parameter for the [fldFreshStockBarcode] column. 
    ' <param name="strfldFreshStockBarcode">Value to be assigned to the parameter.</param>
    ' <returns>A SqlClient.SqlParameter</returns>

    Friend Shared Function ParamfldFreshStockBarcode(ByVal strfldFreshStockBarcode As String) As SqlClient.SqlParameter
        Dim paCurrent As New SqlClient.SqlParameter()
        paCurrent.ParameterName = "@fldFreshStockBarcode"
        paCurrent.SqlDbType = SqlDbType.VarChar
        paCurrent.Value = strfldFreshStockBarcode
        Return paCurrent
    End Function

    ' Create LIKE parameter for the [fldFreshStockBarcode] column. 
    ' <param name="strfldFreshStockBarcode">Value to be matched anywhere in the column.</param>
    ' <returns>A SqlClient.SqlParameter</returns>

    Friend Shared Function LikeParamfldFreshStockBarcode(ByVal strfldFreshStockBarcode As String) As SqlClient.SqlParameter
        Dim paCurrent As New SqlClient.SqlParameter()
        ' The LIKE parameter has the same name as the plain barcode parameter, so both target the
        ' same column. Only FillLikeSort uses LIKE for it; the Delete overloads compare it with
        ' '='.
        paCurrent.ParameterName = "@fldFreshStockBarcode"
        paCurrent.SqlDbType = SqlDbType.VarChar
        ' The value is wrapped in '%' to match anywhere in the column. Its own '%', '_' and
        ' '[' characters are bracketed so they match literally: "A%1" becomes "%A[%]1%".
        ' Passing Nothing fails on Replace.
        paCurrent.Value = "%" & EscapeLikeWildcards(strfldFreshStockBarcode) & "%"
        Return paCurrent
    End Function


    ' Create a parameter for the [fldFreshStockTypeID] column. 
    ' <param name="lngfldFreshStockTypeID">Value to be assigned to the parameter.</param>
    ' <returns>A SqlClient.SqlParameter</returns>

    Friend Shared Function ParamfldFreshStockTypeID(ByVal lngfldFreshStockTypeID As Long) As SqlClient.SqlParameter
        Dim paCurrent As New SqlClient.SqlParameter()
        paCurrent.ParameterName = "@fldFreshStockTypeID"
        paCurrent.SqlDbType = SqlDbType.BigInt
        paCurrent.Value = lngfldFreshStockTypeID
        Return paCurrent
    End Function

    ' Create a parameter for the [fldProductCode] column. 
    ' <param name="strfldProductCode">Value to be assigned to the parameter.</param>
    ' <returns>A SqlClient.SqlParameter</returns>

    Friend Shared Function ParamfldProductCode(ByVal strfldProductCode As String) As SqlClient.SqlParameter
        Dim paCurrent As New SqlClient.SqlParameter()
        paCurrent.ParameterName = "@fldProductCode"
        paCurrent.SqlDbType = SqlDbType.VarChar
        paCurrent.Value = strfldProductCode
        Return paCurrent
    End Function

    ' Create LIKE parameter for the [fldProductCode] column. 
    ' <param name="strfldProductCode">Value to be matched anywhere in the column.</param>
    ' <returns>A SqlClient.SqlParameter</returns>

    Friend Shared Function LikeParamfldProductCode(ByVal strfldProductCode As String) As SqlClient.SqlParameter
        Dim paCurrent As New SqlClient.SqlParameter()
        paCurrent.ParameterName = "@fldProductCode"
        paCurrent.SqlDbType = SqlDbType.VarChar
        ' The wrapping is the same as for the barcode. "AB" becomes "%AB%", which matches product
        ' codes that contain AB anywhere.
        paCurrent.Value = "%" & EscapeLikeWildcards(strfldProductCode) & "%"
        Return paCurrent
    End Function


#End Region

#Region "Typed Table"

    Partial Friend Class clsDtFreshStock
        Inherits TypedTableBase(Of clsDrFreshStock)

        ''' <summary>
        ''' These fields hold references to the table's columns and back the read-only Column
        ''' properties below.
        ''' </summary>
        Private m_dcfldFreshStockID As DataColumn
        Private m_dcfldFreshStockQuantity As DataColumn
        Private m_dcfldFreshStockDateTime As DataColumn
        Private m_dcfldOperatorCode As DataColumn
        Private m_dcfldFreshStockState As DataColumn
        Private m_dcfldFreshStockBarcode As DataColumn
        Private m_dcfldFreshStockTypeID As DataColumn
        Private m_dcfldProductCode As DataColumn

        ''' <summary>
        ''' The parameterless constructor names the table "FreshStock", to match the name used by
        ''' the adapter fills. BeginInit and EndInit bracket InitClass so that the table's
        ''' initialization completes as one step.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "FreshStock"
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' This constructor copies only the table-level settings of another table. It does not call
        ''' InitClass or assign the column fields.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            ' CaseSensitive, Locale and Namespace are copied only when they differ from the owning
            ' DataSet's, so settings that match the DataSet's are left to follow it. The source
            ' table must belong to a DataSet, or these comparisons fail with a null reference.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' This constructor is used for deserialization. The base restores the table from info, and
        ''' then InitVars is called.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        ''' <summary>
        ''' The property returns whatever the field holds, which is Nothing until the field has been
        ''' assigned.
        ''' </summary>
        Public ReadOnly Property fldFreshStockIDColumn() As DataColumn
            Get
                Return Me.m_dcfldFreshStockID
            End Get
        End Property

        Public ReadOnly Property fldFreshStockQuantityColumn() As DataColumn
            Get
                Return Me.m_dcfldFreshStockQuantity
            End Get
        End Property

        Public ReadOnly Property fldFreshStockDateTimeColumn() As DataColumn
            Get
                Return Me.m_dcfldFreshStockDateTime
            End Get
        End Property

        Public ReadOnly Property fldOperatorCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldOperatorCode
            End Get
        End Property

        Public ReadOnly Property fldFreshStockStateColumn() As DataColumn
            Get
                Return Me.m_dcfldFreshStockState
            End Get
        End Property

        Public ReadOnly Property fldFreshStockBarcodeColumn() As DataColumn
            Get
                Return Me.m_dcfldFreshStockBarcode
            End Get
        End Property

        Public ReadOnly Property fldFreshStockTypeIDColumn() As DataColumn
            Get
                Return Me.m_dcfldFreshStockTypeID
            End Get
        End Property

        Public ReadOnly Property fldProductCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldProductCode
            End Get
        End Property

        ''' <summary>
        ''' These events use FreshStockRowChangeEventHandler, which carries typed row-change
        ''' information for FreshStock rows.
        ''' </summary>
        Public Event FreshStockRowChanging As FreshStockRowChangeEventHandler
        Public Event FreshStockRowChanged As FreshStockRowChangeEventHandler
        Public Event FreshStockRowDeleting As FreshStockRowChangeEventHandler

        ''' <summary>
        ''' The row at the index is cast to clsDrFreshStock. An index outside 0 to Count - 1 throws,
        ''' as DataRowCollection does.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrFreshStock
            Get
                Return CType(Rows(index), clsDrFreshStock)
            End Get
        End Property

        ''' <summary>
        ''' This equals Rows.Count, including rows marked deleted that have not yet been accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return MyBase.Rows.Count
            End Get
        End Property


    End Class

#End Region

End Class
