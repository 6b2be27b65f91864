' Reads and deletes rows of the SQL Server Pallet table, filters pallet rows already held in
' memory, and builds the typed SqlParameter objects that feed those calls. A parameter's name,
' minus its leading '@', doubles as a column name: FillLikeSort and the filtered Delete overloads
' turn each parameter into a server-side WHERE condition, while the two Lookup functions turn each
' one into a DataTable filter expression instead. The Fill methods load results into a DataSet
' table named 'Pallet', which is the name the nested typed table clsDtPallet gives itself, and the
' Lookup functions then search such a table. The Delete overloads differ only in whether they open
' their own connection or use the caller's connection and transaction.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPallet

    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim aspParam As SqlParameter
            Dim astrWhere As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            ' Add WHERE clause to sql statement based on parameters passed
            For Each aspParam In aspParams
                ' The '@' check ensures the Trim below leaves a bare column name; a missing prefix
                ' aborts before any SQL is sent.
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' A plain Param function's string also goes through LIKE here, so without
                ' wildcards it acts as an exact match, though any '%' or '_' it holds still acts
                ' as a wildcard. DBNull values are not String and take the '=' branch, and '=
                ' NULL' matches no row under SQL Server's default null handling.
                If TypeOf aspParam.Value Is String Then
                    ' Use "like" for string parameters (allows wildcarded strings)
                    astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next

            ' With an empty condition list, the statement keeps no WHERE clause.
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            ' Only column lists with an optional sort direction are accepted
            If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                ' Reached for Nothing, and for anything other than comma-separated column names,
                ' each optionally bracketed, optionally prefixed by one qualifier and optionally
                ' followed by ASC or DESC. For example, "[Pallet].[fldPalletBatchNo] DESC,
                ' fldPalletID" passes, while a function call or subquery does not.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' ORDER BY is always appended, so an empty or blank sort is rejected above: the
            ' pattern needs at least one word character.
            strSQL &= " ORDER BY " & strOrderBy

            ' Make the db call
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                ' The timeout is 30 seconds. Passing stTransaction lets the select read inside the
                ' caller's transaction; Nothing runs it outside any transaction.
                cmdSelect.CommandTimeout = 30
                ' AddRange attaches the caller's own SqlParameter objects, and a SqlParameter held
                ' by one collection cannot be added to another. Each call therefore needs freshly
                ' built parameters, which every Param function returns.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Fill maps the result to the DataSet table named 'Pallet' and creates a plain
                ' DataTable if none exists. A clsDtPallet already in the DataSet carries that name
                ' and receives the rows. Rows are appended, or refreshed in place where the table
                ' has a primary key.
                Using adpSelect As New SqlDataAdapter(cmdSelect)

                    ' Update the DataSet
                    adpSelect.Fill(dsDataSet, "Pallet")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so that a thread abort is not reported as
            ' a data error.
            Throw
        Catch ex As Exception
            ' Every other failure, including the ApplicationExceptions thrown above, is wrapped
            ' with the table name and keeps the original as InnerException.
            Throw New ApplicationException("clsDbPallet.Fill: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the single Pallet row whose key equals lngfldPalletID into the DataSet table 'Pallet';
    ''' if no row matches, nothing is added. Connection and transaction rules are the same as for
    ''' FillLikeSort.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                    ByVal lngfldPalletID As Long)

        Try
            Dim strSQL As String

            strSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]" & _
                     " WHERE [fldPalletID] = @fldPalletID"

            ' Make the db call
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                cmdSelect.CommandTimeout = 30

                ' AddWithValue infers BigInt from the Long argument, the same type that
                ' ParamfldPalletID sets explicitly.
                cmdSelect.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)

                Using adpSelect As New SqlDataAdapter(cmdSelect)

                    ' Update the DataSet
                    adpSelect.Fill(dsDataSet, "Pallet")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The SqlException stays reachable as InnerException, so callers can still inspect the
            ' server's error details.
            Throw New ApplicationException("clsDbPallet.Fill: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the row with this key on a connection it opens from Connection.PcsConnectionString
    ''' and closes itself, so it never joins a caller's transaction. A key that does not exist
    ''' affects zero rows and raises no error; the affected count is discarded.
    ''' </summary>
    Friend Shared Sub Delete(ByVal lngfldPalletID As Long)
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [Pallet]" & _
                     " WHERE [fldPalletID] = @fldPalletID"

            ' Make db call
            Using cnMain As New SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened here because ExecuteNonQuery, unlike an adapter's Fill,
                ' needs a connection that is already open.
                cnMain.Open()

                Using cmdDelete As New SqlCommand(strSQL, cnMain)

                    cmdDelete.CommandTimeout = 30

                    cmdDelete.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                    cmdDelete.ExecuteNonQuery()

                End Using

                ' If an exception skips this Close, the enclosing Using still releases the
                ' connection.
                cnMain.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.Delete: Error deleting data from table ""Pallet"": " & ex.Message, ex)
        End Try
    End Sub
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter, astrWhere As New List(Of String)

            strSQL = "DELETE FROM [Pallet]"

            ' Make db call
            Using cnMain As New SqlConnection(Connection.PcsConnectionString)
                cnMain.Open()

                ' Add WHERE clause to sql statement based on parameters passed
                For Each aspParam In aspParams
                    ' A name without '@' throws before the DELETE runs, leaving the table
                    ' untouched.
                    If aspParam.ParameterName.StartsWith("@") = False Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                    End If

                    astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                Next

                ' The filter text is built from the same parameter objects that are attached
                ' below, so every placeholder has a matching value.
                If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

                Using cmdDelete As New SqlCommand(strSQL, cnMain)

                    cmdDelete.CommandTimeout = 30

                    ' A DBNull parameter, which the nullable Param functions produce for Nothing,
                    ' compares as '= NULL' and deletes nothing.
                    cmdDelete.Parameters.AddRange(aspParams)
                    cmdDelete.ExecuteNonQuery()

                End Using

                cnMain.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.Delete: Error deleting data from table ""Pallet"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes one row by key on the caller's connection, which must already be open. No
    ''' transaction is attached, so SqlClient rejects the command if the connection has a pending
    ''' local transaction; the overload that takes a SqlTransaction covers that case.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldPalletID As Long)
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [Pallet]" & _
                     " WHERE [fldPalletID] = @fldPalletID"

            ' Make the db call
            Using cmdDelete As New SqlCommand(strSQL, scConnection)

                cmdDelete.CommandTimeout = 30

                cmdDelete.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                cmdDelete.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.Delete: Error deleting data from table ""Pallet"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Filtered delete on the caller's open connection, outside any transaction. The connection is
    ''' left open for the caller, who owns it.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter, astrWhere As New List(Of String)

            strSQL = "DELETE FROM [Pallet]"

            ' Add WHERE clause to sql statement based on parameters passed
            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' Trim removes '@' only at the ends, so '@fldPalletNote' yields [fldPalletNote].
                ' The brackets make the server read the name as an identifier.
                astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next

            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            ' Make the db call
            Using cmdDelete As New SqlCommand(strSQL, scConnection)

                cmdDelete.CommandTimeout = 30

                cmdDelete.Parameters.AddRange(aspParams)
                cmdDelete.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.Delete: Error deleting data from table ""Pallet"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Key delete that enlists in the caller's transaction: the removal becomes permanent only when
    ''' the caller commits and is undone on rollback. stTransaction must belong to scConnection.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldPalletID As Long)
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [Pallet]" & _
                     " WHERE [fldPalletID] = @fldPalletID"

            ' Make the db call
            Using cmdDelete As New SqlCommand(strSQL, scConnection, stTransaction)

                cmdDelete.CommandTimeout = 30

                cmdDelete.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                cmdDelete.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.Delete: Error deleting data from table ""Pallet"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' This is the only Delete form that combines a filter list with a transaction. With no
    ''' parameters, it clears the whole table inside that transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter, astrWhere As New List(Of String)

            strSQL = "DELETE FROM [Pallet]"

            ' Add WHERE clause to sql statement based on parameters passed
            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next

            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            ' Make the db call
            Using cmdDelete As New SqlCommand(strSQL, scConnection, stTransaction)

                cmdDelete.CommandTimeout = 30

                cmdDelete.Parameters.AddRange(aspParams)
                cmdDelete.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.Delete: Error deleting data from table ""Pallet"": " & ex.Message, ex)
        End Try
    End Sub

    ' ===============================================================================
    '  clsDrPallet LookupDataRowFromTable(clsDtPallet dtTable, ByVal ParamArray aspParams() As SqlParameter
    '
    '   Gets the first sqlDataRow that meets the filter criteria passed in. The sqlParameters
    '    specified are added to the filter string.
    '
    '   <Requirements>
    '     The field names in the filter string must have the exact same name as the SQLParameter
    '       names but without the leading "@".
    '     Each sqlParameter value must be of the same type as the field it is being filtered on.
    '     The supplied sqlDataTable must be the table that this class is intended to access.
    ' ===============================================================================
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtPallet, ByVal ParamArray aspParams() As SqlParameter) As clsDrPallet
        Dim aspParam As SqlParameter, astrWhere As New List(Of String)

        Try
            ' Add WHERE clause to sql statement based on parameters passed
            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' Note: to try and force an index hit, the filtering should be the first field in the index.  In the 
                '  case of an obvious index, this should be done by specifing it in the LookupDataRowFromTable() function

                If TypeOf aspParam.Value Is String Then
                    ' String values become quoted literals with each single quote doubled, so A'1
                    ' becomes fldPalletNote = 'A''1'. No brackets are added to the column name.
                    ' Matching uses '=', so a LikeParam value such as '%B1%' matches only that
                    ' exact text here.
                    astrWhere.Add(aspParam.ParameterName.Substring(1) & " = '" & CType(aspParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf aspParam.Value Is Boolean Then
                    ' Boolean.ToString gives True or False, which DataTable filter expressions
                    ' read as boolean literals.
                    astrWhere.Add(aspParam.ParameterName.Substring(1) & " = " & CBool(aspParam.Value).ToString)
                ElseIf TypeOf aspParam.Value Is Date Then
                    ' Dates go between '#' marks in month/day/year order with seven
                    ' fractional-second digits. The invariant culture makes the text parse the
                    ' same under any machine locale.
                    astrWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
                ElseIf IsNumeric(aspParam.Value) Then
                    ' Any remaining value that IsNumeric accepts is formatted with the invariant
                    ' culture, so a Decimal 12.5 becomes fldPalletWeight = 12.5 and never 12,5
                    ' under a comma-decimal locale.
                    astrWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
                ElseIf TypeOf aspParam.Value Is Guid Then
                    ' A Guid is written in its default hyphenated text form between quotes.
                    astrWhere.Add(aspParam.ParameterName.Substring(1) & " = '" & aspParam.Value.ToString & "'")
                Else
                    ' Every other type lands here and aborts the lookup, including DBNull.Value,
                    ' which a nullable Param function returns for Nothing.
                    Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' The conditions are ANDed into one filter. With no parameters the filter is empty and
            ' Select returns every row. The cast expects Select to return clsDrPallet rows for
            ' this typed table.
            Dim adrReturn() As clsDrPallet = CType(dtTable.Select(Join(astrWhere.ToArray, " AND ")), clsDrPallet())

            ' No match returns Nothing rather than throwing. With several matches, only the first
            ' element of Select's result is returned.
            If adrReturn Is Nothing OrElse adrReturn.Length = 0 Then Return Nothing
            Return adrReturn(0)

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.LookupDataRowFromTable: Error filtering data in table ""Pallet"": " & ex.Message, ex)
        End Try
    End Function

    ' ===============================================================================
    '  clsDtPallet LookupDataTableFromTable(clsDtPallet dtTable, ByVal ParamArray aspParams() As SqlParameter)
    '
    '   Gets a copy of the table that will contain sqlDataRows that meet the filter
    '   criteria passed in. The sqlParameters specified are added to the filter string.
    '
    '   <Requirements>
    '     The field names in the filter string must have the exact same name as the SQLParameter
    '       names but without the leading "@".
    '     Each sqlParameter value must be of the same type as the field it is being filtered on.
    '     The supplied sqlDataTable must be the table that this class is intended to access.
    '
    ' ===============================================================================
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtPallet, ByVal ParamArray aspParams() As SqlParameter) As clsDtPallet
        Dim aspParam As SqlParameter, astrWhere As New List(Of String)
        Dim adrSource As clsDrPallet()
        Dim drSource As clsDrPallet
        Dim dtReturn As clsDtPallet

        Try
            ' A fresh table is built first. It stays empty when nothing matches, so the caller
            ' gets an empty table rather than Nothing.
            dtReturn = New clsDtPallet()

            ' Add WHERE clause to sql statement based on parameters passed
            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' Note: to try and force an index hit, the filtering should be the first field in the index.  In the 
                '  case of an obvious index, this should be done by specifing it in the LookupDataRowFromTable() function

                If TypeOf aspParam.Value Is String Then
                    ' Literal formatting matches LookupDataRowFromTable branch for branch. A type
                    ' added to one loop is not accepted by the other until it is added there too.
                    astrWhere.Add(aspParam.ParameterName.Substring(1) & " = '" & CType(aspParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf aspParam.Value Is Boolean Then
                    astrWhere.Add(aspParam.ParameterName.Substring(1) & " = " & CBool(aspParam.Value).ToString)
                ElseIf TypeOf aspParam.Value Is Date Then
                    astrWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
                ElseIf IsNumeric(aspParam.Value) Then
                    astrWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
                ElseIf TypeOf aspParam.Value Is Guid Then
                    astrWhere.Add(aspParam.ParameterName.Substring(1) & " = '" & aspParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' An empty parameter list selects, and so copies, the whole table.
            adrSource = CType(dtTable.Select(Join(astrWhere.ToArray, " AND ")), clsDbPallet.clsDrPallet())
            If Not adrSource Is Nothing Then
                For Each drSource In adrSource
                    ' ImportRow copies each row's values and row state, matching columns by name,
                    ' so edits to the returned table leave dtTable's rows unchanged.
                    dtReturn.ImportRow(drSource)
                Next
            End If

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.LookupDataTableFromTable: Error filtering data in table ""Pallet"": " & ex.Message, ex)
        End Try

        ' The Return sits after the Try, so every successful path reaches it, including one with
        ' no matches.
        Return dtReturn
    End Function

#Region "Param Functions"

    ''' <summary>
    ''' The parameter name is exactly the column it filters, with '@' added, which is how
    ''' FillLikeSort, Delete and the Lookup functions derive column names. The key is typed BigInt
    ''' to match the Long.
    ''' </summary>
    Friend Shared Function ParamfldPalletID(ByVal lngfldPalletID As Long) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldPalletID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldPalletID}
    End Function
    ''' <summary>
    ''' Quantity and weight are sent as Money, which holds four decimal places.
    ''' </summary>
    Friend Shared Function ParamfldPalletQuantity(ByVal decfldPalletQuantity As Decimal) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldPalletQuantity", .SqlDbType = SqlDbType.Money, .Value = decfldPalletQuantity}
    End Function
    Friend Shared Function ParamfldPalletWeight(ByVal decfldPalletWeight As Decimal) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldPalletWeight", .SqlDbType = SqlDbType.Money, .Value = decfldPalletWeight}
    End Function
    ''' <summary>
    ''' A parameter built from a non-nullable value never sends NULL; its value is always the
    ''' Boolean, Date, Short or Long passed in.
    ''' </summary>
    Friend Shared Function ParamfldPalletState(ByVal blnfldPalletState As Boolean) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldPalletState", .SqlDbType = SqlDbType.Bit, .Value = blnfldPalletState}
    End Function
    Friend Shared Function ParamfldPalletDateTime(ByVal dtfldPalletDateTime As Date) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldPalletDateTime", .SqlDbType = SqlDbType.DateTime, .Value = dtfldPalletDateTime}
    End Function
    Friend Shared Function ParamfldOperatorCode(ByVal shtfldOperatorCode As Short) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldOperatorCode", .SqlDbType = SqlDbType.SmallInt, .Value = shtfldOperatorCode}
    End Function
    ''' <summary>
    ''' Nothing becomes DBNull.Value, which the server receives as NULL; a parameter left at Nothing
    ''' would instead be reported as not supplied. No Size is set, so SqlClient derives the VarChar
    ''' length from the string given.
    ''' </summary>
    Friend Shared Function ParamfldPalletProductCode(ByVal strfldPalletProductCode As String) As SqlParameter

        Dim prmReturn As New SqlParameter
        prmReturn.ParameterName = "@fldPalletProductCode"
        prmReturn.SqlDbType = SqlDbType.VarChar
        If strfldPalletProductCode Is Nothing Then
            prmReturn.Value = DBNull.Value
        Else
            prmReturn.Value = strfldPalletProductCode
        End If

        Return prmReturn
    End Function
    Friend Shared Function LikeParamfldPalletProductCode(ByVal strfldPalletProductCode As String) As SqlParameter

        ' The value is wrapped in "%" to give a contains match. A "%", "_" or "[" in the input
        ' is written as "[%]", "[_]" or "[[]" so it matches literally. For example, "10%"
        ' becomes "%10[%]%". Nothing as input throws when Replace is called. The pattern only
        ' works with FillLikeSort, since Delete compares with "=".
        Return New SqlParameter With {.ParameterName = "@fldPalletProductCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldPalletProductCode) & "%"}
    End Function
    Friend Shared Function ParamfldPalletBatchNo(ByVal strfldPalletBatchNo As String) As SqlParameter

        Dim prmReturn As New SqlParameter
        prmReturn.ParameterName = "@fldPalletBatchNo"
        prmReturn.SqlDbType = SqlDbType.VarChar
        If strfldPalletBatchNo Is Nothing Then
            prmReturn.Value = DBNull.Value
        Else
            prmReturn.Value = strfldPalletBatchNo
        End If

        Return prmReturn
    End Function
    ''' <summary>
    ''' Gives a contains match on batch numbers. The Lookup functions would compare its '%' marks as
    ''' literal text.
    ''' </summary>
    Friend Shared Function LikeParamfldPalletBatchNo(ByVal strfldPalletBatchNo As String) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@fldPalletBatchNo", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldPalletBatchNo) & "%"}
    End Function
    ''' <summary>
    ''' A DateTime? that holds a value is boxed as a plain Date, so the Lookup functions take their
    ''' Date branch. Nothing becomes DBNull, which the lookups reject.
    ''' </summary>
    Friend Shared Function ParamfldPalletUsedBy(ByVal dtfldPalletUsedBy As DateTime?) As SqlParameter

        Dim prmReturn As New SqlParameter
        prmReturn.ParameterName = "@fldPalletUsedBy"
        prmReturn.SqlDbType = SqlDbType.DateTime
        If dtfldPalletUsedBy Is Nothing Then
            prmReturn.Value = DBNull.Value
        Else
            prmReturn.Value = dtfldPalletUsedBy
        End If

        Return prmReturn
    End Function
    Friend Shared Function ParamfldPalletBayCode(ByVal strfldPalletBayCode As String) As SqlParameter

        Dim prmReturn As New SqlParameter
        prmReturn.ParameterName = "@fldPalletBayCode"
        prmReturn.SqlDbType = SqlDbType.VarChar
        If strfldPalletBayCode Is Nothing Then
            prmReturn.Value = DBNull.Value
        Else
            prmReturn.Value = strfldPalletBayCode
        End If

        Return prmReturn
    End Function
    Friend Shared Function LikeParamfldPalletBayCode(ByVal strfldPalletBayCode As String) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@fldPalletBayCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldPalletBayCode) & "%"}
    End Function
    ''' <summary>
    ''' The boxed value of a Long? is a plain Long, which the Lookup functions treat as numeric.
    ''' </summary>
    Friend Shared Function ParamfldPalletLocationID(ByVal lngfldPalletLocationID As Long?) As SqlParameter

        Dim prmReturn As New SqlParameter
        prmReturn.ParameterName = "@fldPalletLocationID"
        prmReturn.SqlDbType = SqlDbType.BigInt
        If lngfldPalletLocationID Is Nothing Then
            prmReturn.Value = DBNull.Value
        Else
            prmReturn.Value = lngfldPalletLocationID
        End If

        Return prmReturn
    End Function
    Friend Shared Function ParamfldPalletNote(ByVal strfldPalletNote As String) As SqlParameter

        Dim prmReturn As New SqlParameter
        prmReturn.ParameterName = "@fldPalletNote"
        prmReturn.SqlDbType = SqlDbType.VarChar
        If strfldPalletNote Is Nothing Then
            prmReturn.Value = DBNull.Value
        Else
            prmReturn.Value = strfldPalletNote
        End If

        Return prmReturn
    End Function
    Friend Shared Function LikeParamfldPalletNote(ByVal strfldPalletNote As String) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@fldPalletNote", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldPalletNote) & "%"}
    End Function
    Friend Shared Function ParamfldPalletCompleted(ByVal blnfldPalletCompleted As Boolean?) As SqlParameter

        Dim prmReturn As New SqlParameter
        prmReturn.ParameterName = "@fldPalletCompleted"
        prmReturn.SqlDbType = SqlDbType.Bit
        If blnfldPalletCompleted Is Nothing Then
            prmReturn.Value = DBNull.Value
        Else
            prmReturn.Value = blnfldPalletCompleted
        End If

        Return prmReturn
    End Function
    Friend Shared Function ParamfldPalletProductDescription(ByVal strfldPalletProductDescription As String) As SqlParameter

        Dim prmReturn As New SqlParameter
        prmReturn.ParameterName = "@fldPalletProductDescription"
        prmReturn.SqlDbType = SqlDbType.VarChar
        If strfldPalletProductDescription Is Nothing Then
            prmReturn.Value = DBNull.Value
        Else
            prmReturn.Value = strfldPalletProductDescription
        End If

        Return prmReturn
    End Function
    Friend Shared Function LikeParamfldPalletProductDescription(ByVal strfldPalletProductDescription As String) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@fldPalletProductDescription", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldPalletProductDescription) & "%"}
    End Function
    Friend Shared Function ParamPalletTotalQty(ByVal intPalletTotalQty As Int32?) As SqlParameter

        Dim prmReturn As New SqlParameter
        prmReturn.ParameterName = "@PalletTotalQty"
        prmReturn.SqlDbType = SqlDbType.Int
        If intPalletTotalQty Is Nothing Then
            prmReturn.Value = DBNull.Value
        Else
            prmReturn.Value = intPalletTotalQty
        End If

        Return prmReturn
    End Function
    ''' <summary>
    ''' Sent as Decimal rather than Money, unlike quantity and weight. No Precision or Scale is set,
    ''' so SqlClient takes them from the value.
    ''' </summary>
    Friend Shared Function ParamPalletTotalWgt(ByVal decPalletTotalWgt As Decimal?) As SqlParameter

        Dim prmReturn As New SqlParameter
        prmReturn.ParameterName = "@PalletTotalWgt"
        prmReturn.SqlDbType = SqlDbType.Decimal
        If decPalletTotalWgt Is Nothing Then
            prmReturn.Value = DBNull.Value
        Else
            prmReturn.Value = decPalletTotalWgt
        End If

        Return prmReturn
    End Function
    ''' <summary>
    ''' A Guid? that holds a value reaches the Lookup functions' Guid branch and is compared as
    ''' quoted text.
    ''' </summary>
    Friend Shared Function ParamBrandID(ByVal guidBrandID As Guid?) As SqlParameter

        Dim prmReturn As New SqlParameter
        prmReturn.ParameterName = "@BrandID"
        prmReturn.SqlDbType = SqlDbType.UniqueIdentifier
        If guidBrandID Is Nothing Then
            prmReturn.Value = DBNull.Value
        Else
            prmReturn.Value = guidBrandID
        End If

        Return prmReturn
    End Function
    Friend Shared Function ParamPalletIsStocktake(ByVal blnPalletIsStocktake As Boolean?) As SqlParameter

        Dim prmReturn As New SqlParameter
        prmReturn.ParameterName = "@PalletIsStocktake"
        prmReturn.SqlDbType = SqlDbType.Bit
        If blnPalletIsStocktake Is Nothing Then
            prmReturn.Value = DBNull.Value
        Else
            prmReturn.Value = blnPalletIsStocktake
        End If

        Return prmReturn
    End Function
#End Region ' Param Functions

#Region "clsDtPallet"

    Partial Friend Class clsDtPallet : Inherits TypedTableBase(Of clsDrPallet)

        ''' <summary>
        ''' There is one DataColumn reference for each column in the SELECT lists above, eighteen in
        ''' all, in the same order.
        ''' </summary>
        Private m_dcfldPalletID As DataColumn
        Private m_dcfldPalletQuantity As DataColumn
        Private m_dcfldPalletWeight As DataColumn
        Private m_dcfldPalletState As DataColumn
        Private m_dcfldPalletDateTime As DataColumn
        Private m_dcfldOperatorCode As DataColumn
        Private m_dcfldPalletProductCode As DataColumn
        Private m_dcfldPalletBatchNo As DataColumn
        Private m_dcfldPalletUsedBy As DataColumn
        Private m_dcfldPalletBayCode As DataColumn
        Private m_dcfldPalletLocationID As DataColumn
        Private m_dcfldPalletNote As DataColumn
        Private m_dcfldPalletCompleted As DataColumn
        Private m_dcfldPalletProductDescription As DataColumn
        Private m_dcPalletTotalQty As DataColumn
        Private m_dcPalletTotalWgt As DataColumn
        Private m_dcBrandID As DataColumn
        Private m_dcPalletIsStocktake As DataColumn

        ''' <summary>
        ''' The name 'Pallet' lets this table receive the Fill methods' rows once it is added to a
        ''' DataSet. InitClass runs between BeginInit and EndInit, so the column setup is applied as
        ''' a single initialization.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            TableName = "Pallet"
            BeginInit()
            InitClass()
            EndInit()

        End Sub

        ''' <summary>
        ''' The four events share one handler type and cover a row that is about to change, has
        ''' changed, is about to be deleted, and has been deleted.
        ''' </summary>
        Public Event PalletRowChanging As PalletRowChangeEventHandler
        Public Event PalletRowChanged As PalletRowChangeEventHandler
        Public Event PalletRowDeleting As PalletRowChangeEventHandler
        Public Event PalletRowDeleted As PalletRowChangeEventHandler
    End Class
#End Region ' clsDtPallet

End Class
