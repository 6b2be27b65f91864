' Reads, deletes and filters rows of the CustomerOEMProduct table through ADO.NET, and declares
' the typed DataTable that holds those rows in memory. Queries and deletes either open their own
' connection from modGlobals.Connection.PcsConnectionString or run on a connection and transaction
' the caller supplies. Several methods take a ParamArray of SqlParameter and turn each parameter
' into a WHERE or DataTable.Select condition, using the parameter name without its '@' as the
' column name. The Param and LikeParam builders at the end of the class create parameters named
' that way. Every database error is rethrown as an ApplicationException that wraps the original
' exception.
Imports System.Data.SqlClient
Imports System.Globalization

Partial Friend NotInheritable Class clsDbCustomerOEMProduct

    ''' <summary>
    ''' Loads matching rows into dsDataSet under the table name "CustomerOEMProduct", on the
    ''' caller's connection and transaction. String parameters are compared with LIKE and all other
    ''' types with "=". Pair string columns with the LikeParam builders for a contains search. A
    ''' string from a plain Param builder carries no added %, so LIKE compares it against the whole
    ''' value.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            ' This column list and its order match the one in Fill, so both methods give the
            ' DataSet table the same schema.
            strSql = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]"
            For Each spParam In aspParams
                ' The WHERE text turns the parameter name into the column name, so a name without
                ' '@' is rejected before any SQL is built.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Example: LikeParamfldProductCode("10") gives "[fldProductCode] LIKE
                ' @fldProductCode", and ParamfldCustomerOEMID(7) gives "[fldCustomerOEMID] =
                ' @fldCustomerOEMID". Trim("@"c) removes '@' from both ends of the name.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters, no WHERE clause is added and every row in the table is read.
            If lstWhere.Count > 0 Then
                strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            ' strOrderBy is inserted into the SQL text as given and must be a complete sort list
            ' such as "[fldProductCode] ASC".
            strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)
            ' Passing stTransaction is needed when scConnection has a pending local transaction,
            ' because SqlCommand refuses to execute on such a connection without it.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' SqlParameterCollection rejects a parameter that already belongs to another
                ' collection. Callers must therefore build new parameters for each call and not
                ' reuse an array.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' SqlDataAdapter.Fill creates the named table if it is missing and otherwise
                    ' adds the fetched rows to the existing table.
                    sdaAdapter.Fill(dsDataSet, "CustomerOEMProduct")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as it is, so it is not wrapped into the
            ' ApplicationException below.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is appended so
            ' callers still see the SQL Server text.
            Throw New ApplicationException("clsDbCustomerOEMProduct.Fill: Error retrieving data from table ""CustomerOEMProduct"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the single row for one composite key (OEM id plus product code) into dsDataSet. If the
    ''' key is absent, nothing is added, and no error is raised.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldCustomerOEMID As Long, ByVal strfldProductCode As String)
        Try
            Dim strSql As String = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct] WHERE [fldCustomerOEMID] = @fldCustomerOEMID AND [fldProductCode] = @fldProductCode"
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET value, BigInt for Long and
                ' NVarChar for String, rather than the VarChar used by ParamfldProductCode.
                scCommand.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "CustomerOEMProduct")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEMProduct.Fill: Error retrieving data from table ""CustomerOEMProduct"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes one row by its composite key on a private connection, with no transaction, so the
    ''' delete commits as soon as ExecuteNonQuery returns. A key that does not exist deletes nothing
    ''' and raises no error.
    ''' </summary>
    Friend Shared Sub Delete(ByVal lngfldCustomerOEMID As Long, ByVal strfldProductCode As String)
        Try
            Dim strSql As String = "DELETE FROM [CustomerOEMProduct] WHERE [fldCustomerOEMID] = @fldCustomerOEMID AND [fldProductCode] = @fldProductCode"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                    scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    scCommand.ExecuteNonQuery()
                End Using
                ' This closes the connection on success; if an exception is thrown, the Using
                ' block still disposes it.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEMProduct.Delete: Error deleting data from table ""CustomerOEMProduct"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSql = "DELETE FROM [CustomerOEMProduct]"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection is opened before the parameter names are checked. A bad name
                ' therefore throws after Open, and the Using block disposes the connection.
                scConnection.Open()
                For Each spParam In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Next
                ' With no parameters, lstWhere is empty and the statement has no WHERE clause, so
                ' every row in CustomerOEMProduct is deleted.
                If lstWhere.Count > 0 Then
                    strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
                End If
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEMProduct.Delete: Error deleting data from table ""CustomerOEMProduct"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same key delete on a connection the caller owns and has already opened. The caller keeps it
    ''' open afterwards. With no transaction argument, this overload fails if the connection has a
    ''' pending local transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldCustomerOEMID As Long, ByVal strfldProductCode As String)
        Try
            Dim strSql As String = "DELETE FROM [CustomerOEMProduct] WHERE [fldCustomerOEMID] = @fldCustomerOEMID AND [fldProductCode] = @fldProductCode"
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEMProduct.Delete: Error deleting data from table ""CustomerOEMProduct"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Delete by parameters on the caller's open connection, with the same name rules, "="
    ''' conditions and empty-list behavior as the ParamArray overload that opens its own connection.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSql = "DELETE FROM [CustomerOEMProduct]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEMProduct.Delete: Error deleting data from table ""CustomerOEMProduct"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Key delete enlisted in the caller's transaction. The row is removed only if that transaction
    ''' commits.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldCustomerOEMID As Long, ByVal strfldProductCode As String)
        Try
            Dim strSql As String = "DELETE FROM [CustomerOEMProduct] WHERE [fldCustomerOEMID] = @fldCustomerOEMID AND [fldProductCode] = @fldProductCode"
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEMProduct.Delete: Error deleting data from table ""CustomerOEMProduct"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Delete by parameters inside the caller's transaction. Call it with no parameters and it
    ''' empties the table within that transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSql = "DELETE FROM [CustomerOEMProduct]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEMProduct.Delete: Error deleting data from table ""CustomerOEMProduct"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the first row of an in-memory typed table that matches all the parameters, using a
    ''' DataTable.Select filter expression rather than SQL. It returns Nothing when no row matches.
    ''' Every condition is an equality, and the parameter name without '@' is used as the column
    ''' name.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtCustomerOEMProduct, ByVal ParamArray aspParams() As SqlParameter) As clsDrCustomerOEMProduct
        Dim lstFilter As New List(Of String)
        Try
            Dim spParam As SqlParameter
            Dim adrRows() As clsDrCustomerOEMProduct
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values are quoted, with each single quote doubled. Example:
                ' @fldCustomerOEMID = 5 and @fldProductCode = "O'Neil" give "fldCustomerOEMID = 5
                ' AND fldProductCode = 'O''Neil'".
                If TypeOf spParam.Value Is String Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    lstFilter.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    lstFilter.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            ' With no parameters, the joined filter is an empty string, and DataTable.Select then
            ' returns all rows.
            adrRows = CType(dtTable.Select(String.Join(" AND ", lstFilter.ToArray())), clsDrCustomerOEMProduct())
            If adrRows Is Nothing OrElse adrRows.Length = 0 Then
                Return Nothing
            End If
            ' If several rows match, only the first one that Select returns is given back.
            Return adrRows(0)
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEMProduct.LookupDataRowFromTable: Error filtering data in table ""CustomerOEMProduct"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a new typed table holding copies of every row of dtTable that matches the
    ''' parameters. It builds the same filter expression as LookupDataRowFromTable, and dtTable
    ''' itself is not changed.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtCustomerOEMProduct, ByVal ParamArray aspParams() As SqlParameter) As clsDtCustomerOEMProduct
        Dim lstFilter As New List(Of String)
        Dim spParam As SqlParameter
        Dim adrRows() As clsDrCustomerOEMProduct
        Dim drRow As clsDrCustomerOEMProduct
        Dim dtResult As clsDtCustomerOEMProduct
        Try
            ' The result table is created by the parameterless constructor, so it gets the
            ' CustomerOEMProduct name and schema before any rows are imported.
            dtResult = New clsDtCustomerOEMProduct()
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    lstFilter.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    lstFilter.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            adrRows = CType(dtTable.Select(String.Join(" AND ", lstFilter.ToArray())), clsDrCustomerOEMProduct())
            If adrRows IsNot Nothing Then
                For Each drRow In adrRows
                    ' ImportRow copies the row's values and its RowState into dtResult. Edits made
                    ' to the copies do not reach the rows in dtTable.
                    dtResult.ImportRow(drRow)
                Next
            End If
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEMProduct.LookupDataTableFromTable: Error filtering data in table ""CustomerOEMProduct"": " & ex.Message, ex)
        End Try
        ' If nothing matches, the result is an empty table, not Nothing.
        Return dtResult
    End Function

    ''' <summary>
    ''' Each builder names its parameter "@" plus the exact column name, which the ParamArray
    ''' methods above need, and fixes the SqlDbType rather than leaving it to inference.
    ''' </summary>
    Friend Shared Function ParamfldCustomerOEMID(ByVal lngfldCustomerOEMID As Long) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldCustomerOEMID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldCustomerOEMID}
    End Function

    Friend Shared Function ParamfldProductCode(ByVal strfldProductCode As String) As SqlParameter
        ' The value is passed through unchanged, so Nothing leaves the parameter without a value.
        Return New SqlParameter() With {.ParameterName = "@fldProductCode", .SqlDbType = SqlDbType.VarChar, .Value = strfldProductCode}
    End Function

    Friend Shared Function LikeParamfldProductCode(ByVal strfldProductCode As String) As SqlParameter
        ' The value is wrapped in % for a contains match, and %, _ and [ are escaped as [%], [_]
        ' and [[] so they are not wildcards: "10%" becomes "%10[%]%". Nothing is not accepted
        ' and throws on Replace.
        Return New SqlParameter() With {.ParameterName = "@fldProductCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldProductCode) & "%"}
    End Function

    Friend Shared Function ParamfldCustomerOEMProductPrice(ByVal decfldCustomerOEMProductPrice As Decimal) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldCustomerOEMProductPrice", .SqlDbType = SqlDbType.Decimal, .Value = decfldCustomerOEMProductPrice}
    End Function

    Friend Shared Function ParamfldCustomerOEMProductITemsPack(ByVal intfldCustomerOEMProductITemsPack As Integer) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldCustomerOEMProductITemsPack", .SqlDbType = SqlDbType.Int, .Value = intfldCustomerOEMProductITemsPack}
    End Function

    Friend Shared Function ParamfldCustomerOEMProductLabel1(ByVal blnfldCustomerOEMProductLabel1 As Boolean) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldCustomerOEMProductLabel1", .SqlDbType = SqlDbType.Bit, .Value = blnfldCustomerOEMProductLabel1}
    End Function

    Friend Shared Function ParamfldCustomerOEMProductLabel1Name(ByVal strfldCustomerOEMProductLabel1Name As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldCustomerOEMProductLabel1Name", .SqlDbType = SqlDbType.VarChar, .Value = strfldCustomerOEMProductLabel1Name}
    End Function

    Friend Shared Function LikeParamfldCustomerOEMProductLabel1Name(ByVal strfldCustomerOEMProductLabel1Name As String) As SqlParameter
        ' Same contains-pattern wrapping and escaping as LikeParamfldProductCode, for the first
        ' label name.
        Return New SqlParameter() With {.ParameterName = "@fldCustomerOEMProductLabel1Name", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldCustomerOEMProductLabel1Name) & "%"}
    End Function

    Friend Shared Function ParamfldCustomerOEMProductLabel2(ByVal blnfldCustomerOEMProductLabel2 As Boolean) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldCustomerOEMProductLabel2", .SqlDbType = SqlDbType.Bit, .Value = blnfldCustomerOEMProductLabel2}
    End Function

    Friend Shared Function ParamfldCustomerOEMProductLabel2Name(ByVal strfldCustomerOEMProductLabel2Name As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldCustomerOEMProductLabel2Name", .SqlDbType = SqlDbType.VarChar, .Value = strfldCustomerOEMProductLabel2Name}
    End Function

    Friend Shared Function LikeParamfldCustomerOEMProductLabel2Name(ByVal strfldCustomerOEMProductLabel2Name As String) As SqlParameter
        ' Same contains-pattern wrapping and escaping as LikeParamfldProductCode, for the second
        ' label name.
        Return New SqlParameter() With {.ParameterName = "@fldCustomerOEMProductLabel2Name", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldCustomerOEMProductLabel2Name) & "%"}
    End Function

    Friend Shared Function ParamfldCustomerOEMProductLabel3(ByVal blnfldCustomerOEMProductLabel3 As Boolean) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldCustomerOEMProductLabel3", .SqlDbType = SqlDbType.Bit, .Value = blnfldCustomerOEMProductLabel3}
    End Function

    Friend Shared Function ParamfldCustomerOEMProductLabel3Name(ByVal strfldCustomerOEMProductLabel3Name As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldCustomerOEMProductLabel3Name", .SqlDbType = SqlDbType.VarChar, .Value = strfldCustomerOEMProductLabel3Name}
    End Function

    Friend Shared Function LikeParamfldCustomerOEMProductLabel3Name(ByVal strfldCustomerOEMProductLabel3Name As String) As SqlParameter
        ' Same contains-pattern wrapping and escaping as LikeParamfldProductCode, for the third
        ' label name.
        Return New SqlParameter() With {.ParameterName = "@fldCustomerOEMProductLabel3Name", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldCustomerOEMProductLabel3Name) & "%"}
    End Function

    Friend Shared Function ParamfldCustomerOEMProductAltDescription(ByVal strfldCustomerOEMProductAltDescription As String) As SqlParameter
        Dim spParam As New SqlParameter()
        spParam.ParameterName = "@fldCustomerOEMProductAltDescription"
        spParam.SqlDbType = SqlDbType.VarChar
        ' Nothing is turned into DBNull.Value, because SqlClient does not send a parameter whose
        ' Value is Nothing.
        If strfldCustomerOEMProductAltDescription Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strfldCustomerOEMProductAltDescription
        End If
        Return spParam
    End Function

    Friend Shared Function LikeParamfldCustomerOEMProductAltDescription(ByVal strfldCustomerOEMProductAltDescription As String) As SqlParameter
        ' This pattern builder does not map Nothing to DBNull like
        ' ParamfldCustomerOEMProductAltDescription does, so a Nothing argument throws inside
        ' EscapeLikeWildcards.
        Return New SqlParameter() With {.ParameterName = "@fldCustomerOEMProductAltDescription", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldCustomerOEMProductAltDescription) & "%"}
    End Function

    Partial Friend Class clsDtCustomerOEMProduct
        Inherits TypedTableBase(Of clsDrCustomerOEMProduct)

        ''' <summary>
        ''' Hold the DataColumn objects for the eleven selected columns. The read-only Column
        ''' properties below return these fields.
        ''' </summary>
        Private m_dcfldCustomerOEMID As DataColumn
        Private m_dcfldProductCode As DataColumn
        Private m_dcfldCustomerOEMProductPrice As DataColumn
        Private m_dcfldCustomerOEMProductITemsPack As DataColumn
        Private m_dcfldCustomerOEMProductLabel1 As DataColumn
        Private m_dcfldCustomerOEMProductLabel1Name As DataColumn
        Private m_dcfldCustomerOEMProductLabel2 As DataColumn
        Private m_dcfldCustomerOEMProductLabel2Name As DataColumn
        Private m_dcfldCustomerOEMProductLabel3 As DataColumn
        Private m_dcfldCustomerOEMProductLabel3Name As DataColumn
        Private m_dcfldCustomerOEMProductAltDescription As DataColumn

        ''' <summary>
        ''' Creates an empty table named after the database table. BeginInit and EndInit bracket
        ''' InitClass, so its schema changes are applied as one initialization.
        ''' </summary>
        Public Sub New()
            Me.TableName = "CustomerOEMProduct"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from an existing DataTable. table.DataSet must not be
        ''' Nothing, because CaseSensitive, Locale and Namespace are compared with the DataSet's
        ''' values.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            Me.TableName = table.TableName
            ' CaseSensitive, Locale and Namespace are copied only when the source table overrides
            ' its DataSet. Otherwise they stay inherited from whichever DataSet later holds this
            ' table.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The base constructor restores columns and rows from the serialized data. InitVars then
        ''' runs to reconnect the column fields to them.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' Gives typed access to the key column, for example when building DataRelations or
        ''' column-based lookups.
        ''' </summary>
        Public ReadOnly Property fldCustomerOEMIDColumn() As DataColumn
            Get
                Return Me.m_dcfldCustomerOEMID
            End Get
        End Property

        Public ReadOnly Property fldProductCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldProductCode
            End Get
        End Property

        Public ReadOnly Property fldCustomerOEMProductPriceColumn() As DataColumn
            Get
                Return Me.m_dcfldCustomerOEMProductPrice
            End Get
        End Property

        Public ReadOnly Property fldCustomerOEMProductITemsPackColumn() As DataColumn
            Get
                Return Me.m_dcfldCustomerOEMProductITemsPack
            End Get
        End Property

        Public ReadOnly Property fldCustomerOEMProductLabel1Column() As DataColumn
            Get
                Return Me.m_dcfldCustomerOEMProductLabel1
            End Get
        End Property

        Public ReadOnly Property fldCustomerOEMProductLabel1NameColumn() As DataColumn
            Get
                Return Me.m_dcfldCustomerOEMProductLabel1Name
            End Get
        End Property

        Public ReadOnly Property fldCustomerOEMProductLabel2Column() As DataColumn
            Get
                Return Me.m_dcfldCustomerOEMProductLabel2
            End Get
        End Property

        Public ReadOnly Property fldCustomerOEMProductLabel2NameColumn() As DataColumn
            Get
                Return Me.m_dcfldCustomerOEMProductLabel2Name
            End Get
        End Property

        ''' <summary>
        ''' Row-change notifications that use the table-specific delegate type, so handlers receive
        ''' CustomerOEMProduct rows rather than plain DataRow.
        ''' </summary>
        Public Event CustomerOEMProductRowChanging As CustomerOEMProductRowChangeEventHandler
        Public Event CustomerOEMProductRowChanged As CustomerOEMProductRowChangeEventHandler
        Public Event CustomerOEMProductRowDeleting As CustomerOEMProductRowChangeEventHandler
        Public Event CustomerOEMProductRowDeleted As CustomerOEMProductRowChangeEventHandler

    End Class

End Class
