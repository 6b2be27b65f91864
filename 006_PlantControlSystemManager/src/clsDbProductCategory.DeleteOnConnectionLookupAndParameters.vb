' Deletes rows from the ProductCategory table on SQL Server, filters rows held in an in-memory
' clsDtProductCategory, and builds the typed SqlParameter objects that both kinds of call consume.
' Each Param function names its parameter "@" plus a column name. The parameter-list Delete
' overloads turn that name back into a bracketed column for a DELETE ... WHERE clause, and the
' Lookup functions turn the name and value into a DataTable.Select filter string. Each Delete
' comes in a plain form and a transaction form. Every method apart from the parameter builders
' rethrows ThreadAbortException unchanged and wraps any other error in an ApplicationException
' that keeps the original as InnerException.
Imports System.Data.SqlClient
Imports System.Globalization

Partial Friend NotInheritable Class clsDbProductCategory

#Region " Delete Data Where "

    ' Delete Overloads 
    '   Delete(connection, fldProductCategoryID)
    '   Delete(connection, transaction, fldProductCategoryID)
    '   Delete(connection, params)
    '   Delete(connection, transaction, params)
    ''' <summary>
    ''' Delete rows by primary key fields.
    ''' </summary>
    ''' 
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldProductCategoryID As Long)
        ' The key is bound with AddWithValue, so its SQL type is inferred from the Long. The count
        ' that ExecuteNonQuery returns is discarded, so an ID that matches no row completes
        ' without error.
        Try
            ' Define SQL statement.
            Const Sql As String = "DELETE FROM [ProductCategory] WHERE [fldProductCategoryID] = @fldProductCategoryID"

            ' Create command.
            Using cmd As SqlCommand = New SqlCommand(Sql, scConnection)
                ' Set timeout.
                cmd.CommandTimeout = 30

                ' Add command parameters.
                cmd.Parameters.AddWithValue("@fldProductCategoryID", lngfldProductCategoryID)

                ' Execute the command.
                cmd.ExecuteNonQuery()

            End Using ' cmd

        Catch ex As Threading.ThreadAbortException
            ' Do not process
            Throw
        Catch ex As Exception
            ' The message is prefixed with the method and table name, and the caught exception is
            ' kept as InnerException so the SQL Server detail is not lost.
            Throw New ApplicationException("clsDbProductCategory.Delete: Error deleting data from table ""ProductCategory"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Delete rows by field name and value pairs.
    ''' </summary>
    ''' 
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' The WHERE clause is rebuilt on each call from the parameter names, so the caller chooses
        ' the filter columns by choosing which Param functions to pass; every condition is an
        ' equality and they are combined with AND.
        Try
            ' Compose sql statement.
            Const Sql As String = "DELETE FROM [ProductCategory]"
            Dim Where As New List(Of String)
            Dim Value As SqlParameter

            For Each Value In aspParams
                ' The check runs before any SQL is built, so one badly named parameter aborts the
                ' whole delete and nothing is executed.
                If Not Value.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Value.ParameterName)
                ' Trim removes "@" from both ends of the name. For ParamfldProductCategoryID(7)
                ' and ParamfldProductCategoryActive(False), the result is "[fldProductCategoryID]
                ' = @fldProductCategoryID AND [fldProductCategoryActive] =
                ' @fldProductCategoryActive".
                Where.Add("[" & Value.ParameterName.Trim("@"c) & "] = " & Value.ParameterName) ' NOTE parameter name has bracket around fld name, value does not have bracket (is parameter).
            Next

            Dim sqlStatement As String = Sql
            ' With no parameters the statement stays "DELETE FROM [ProductCategory]" with no
            ' WHERE, so every row in the table is deleted.
            If Where.Count > 0 Then sqlStatement &= " WHERE " & Join(Where.ToArray, " AND ")

            ' Create command.
            Using cmd As SqlCommand = New SqlCommand(sqlStatement, scConnection)
                ' Set timeout.
                cmd.CommandTimeout = 30

                ' Add command parameters.
                cmd.Parameters.AddRange(aspParams)

                ' Execute the command.
                cmd.ExecuteNonQuery()

            End Using ' cmd

        Catch ex As Threading.ThreadAbortException
            ' Do not process
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductCategory.Delete: Error deleting data from table ""ProductCategory"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Delete rows by primary key fields and transaction.
    ''' </summary>
    ''' 
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldProductCategoryID As Long)
        ' The command is enlisted in stTransaction. ADO.NET requires this while the connection has
        ' a pending local transaction, and the delete then commits or rolls back with that
        ' transaction.
        Try
            ' Define SQL statement.
            Const Sql As String = "DELETE FROM [ProductCategory] WHERE [fldProductCategoryID] = @fldProductCategoryID"

            ' Create command.
            Using cmd As SqlCommand = New SqlCommand(Sql, scConnection, stTransaction)
                ' Set timeout.
                cmd.CommandTimeout = 30

                ' Add command parameters.
                cmd.Parameters.AddWithValue("@fldProductCategoryID", lngfldProductCategoryID)

                ' Execute the command.
                cmd.ExecuteNonQuery()

            End Using ' cmd

        Catch ex As Threading.ThreadAbortException
            ' Do not process
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductCategory.Delete: Error deleting data from table ""ProductCategory"": " & ex.Message, ex)
        End Try
    End Sub

    '''<summary>
    '''  Delete row by field name and value with transaction pairs.
    '''</summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' Builds the clause the same way as the non-transaction parameter overload, but runs the
        ' command inside stTransaction.
        Try
            ' Compose sql statement.
            Const Sql As String = "DELETE FROM [ProductCategory]"
            Dim Where As New List(Of String)
            Dim Value As SqlParameter

            For Each Value In aspParams
                If Not Value.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Value.ParameterName)
                Where.Add("[" & Value.ParameterName.Trim("@"c) & "] = " & Value.ParameterName) ' NOTE parameter name has bracket around fld name, value does not have bracket (is parameter).
            Next

            Dim sqlStatement As String = Sql
            ' Here too, an empty parameter list gives an unfiltered DELETE inside the transaction.
            If Where.Count > 0 Then sqlStatement &= " WHERE " & Join(Where.ToArray, " AND ")

            ' Create command.
            Using cmd As SqlCommand = New SqlCommand(sqlStatement, scConnection, stTransaction)
                ' Set timeout.
                cmd.CommandTimeout = 30

                ' Add command parameters.
                cmd.Parameters.AddRange(aspParams)

                ' Execute the command.
                cmd.ExecuteNonQuery()

            End Using ' cmd

        Catch ex As Threading.ThreadAbortException
            ' Do not process
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductCategory.Delete: Error deleting data from table ""ProductCategory"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region " Select Data From Table "

    '''<summary>
    '''   Select data rows from client-side data table by field name and value pairs.
    '''</summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtProductCategory, ByVal ParamArray aspParams() As SqlParameter) As clsDrProductCategory
        Dim Where As New List(Of String)
        Dim DataValue As SqlParameter

        ' The filter is a DataColumn expression rather than SQL, so each value is written as a
        ' literal instead of being bound, and the column name is written without brackets.
        Try
            ' Compose WHERE clause from parameters.
            For Each DataValue In aspParams
                If Not DataValue.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & DataValue.ParameterName)
                ' Single quotes are doubled inside the literal: a value of O'Neil on
                ' "@fldProductCategoryDescription" gives "fldProductCategoryDescription =
                ' 'O''Neil'".
                If TypeOf (DataValue.Value) Is String Then
                    Where.Add(DataValue.ParameterName.Substring(1) & " = '" & DirectCast(DataValue.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf (DataValue.Value) Is Boolean Then
                    ' Concatenating the Boolean gives "True" or "False", which the expression
                    ' syntax accepts as a literal.
                    Where.Add(DataValue.ParameterName.Substring(1) & " = " & CBool(DataValue.Value))
                ElseIf TypeOf (DataValue.Value) Is Date Then
                    ' Dates use the #...# literal form, fixed to month/day order with the
                    ' invariant culture so the filter does not depend on the machine locale, for
                    ' example "#03/14/2024 08:05:00.0000000#".
                    Where.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, DataValue.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", DataValue.Value))
                ElseIf IsNumeric(DataValue.Value) Then
                    ' This branch handles Integer, Long and Decimal values. A Decimal from
                    ' ParamProductID(12.5D) gives "ProductID = 12.5" with a dot whatever the
                    ' current culture.
                    Where.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, DataValue.ParameterName.Substring(1) & " = {0}", DataValue.Value))
                ElseIf TypeOf (DataValue.Value) Is System.Guid Then
                    ' A Guid is written as a quoted string literal in its default ToString format.
                    Where.Add(DataValue.ParameterName.Substring(1) & " = '" & DataValue.Value.ToString & "'")
                Else
                    ' Any other type is rejected. This includes DBNull, which the nullable Param
                    ' functions set when given Nothing, so a null cannot be searched for here.
                    Throw New ApplicationException("Cannot select by data type '" & DataValue.Value.GetType.ToString & "' on field [" & DataValue.ParameterName.Substring(1) & "]")
                End If
            Next

            ' With no parameters the filter string is empty, and DataTable.Select then returns
            ' every row.
            Dim foundRows As clsDrProductCategory() = DirectCast(dtTable.Select(Join(Where.ToArray, " AND ")), clsDrProductCategory())

            ' Now return the result.
            If (foundRows Is Nothing) OrElse (foundRows.Length = 0) Then
                ' Only the first matching row is returned; when nothing matches, the caller gets
                ' Nothing rather than an exception.
                Return Nothing
            Else
                Return foundRows(0)
            End If

        Catch ex As Threading.ThreadAbortException
            ' Do not process
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductCategory.LookupDataRowFromTable: Error filtering data in table ""ProductCategory"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''   Select data rows from client-side data table by field name and value pairs.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtProductCategory, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductCategory
        Dim Where As New List(Of String)
        Dim DataValue As SqlParameter

        Dim resultDataTable As clsDtProductCategory
        Dim resultRow As clsDrProductCategory
        Dim foundRows As clsDrProductCategory()

        Try
            ' A new table is always created, so the caller receives an empty table, never Nothing,
            ' when no row matches.
            resultDataTable = New clsDtProductCategory

            ' Compose WHERE clause from parameters.
            For Each DataValue In aspParams
                If Not DataValue.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & DataValue.ParameterName)
                If TypeOf (DataValue.Value) Is String Then
                    Where.Add(DataValue.ParameterName.Substring(1) & " = '" & DirectCast(DataValue.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf (DataValue.Value) Is Boolean Then
                    Where.Add(DataValue.ParameterName.Substring(1) & " = " & CBool(DataValue.Value))
                ElseIf TypeOf (DataValue.Value) Is Date Then
                    Where.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, DataValue.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", DataValue.Value))
                ElseIf IsNumeric(DataValue.Value) Then
                    Where.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, DataValue.ParameterName.Substring(1) & " = {0}", DataValue.Value))
                ElseIf TypeOf (DataValue.Value) Is System.Guid Then
                    Where.Add(DataValue.ParameterName.Substring(1) & " = '" & DataValue.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & DataValue.Value.GetType.ToString & "' on field [" & DataValue.ParameterName.Substring(1) & "]")
                End If
            Next

            foundRows = DirectCast(dtTable.Select(Join(Where.ToArray, " AND ")), clsDrProductCategory())

            ' Now return the result.
            If (Not foundRows Is Nothing) AndAlso (foundRows.Length > 0) Then
                For Each resultRow In foundRows
                    ' ImportRow copies each found row, with its values and row state, into the new
                    ' table; the rows in dtTable are left unchanged.
                    resultDataTable.ImportRow(resultRow)
                Next
            End If

            Return resultDataTable
        Catch ex As Threading.ThreadAbortException
            ' Do not process
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductCategory.LookupDataTableFromTable: Error filtering data in table ""ProductCategory"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Parameters "

    Friend Shared Function ParamfldProductCategoryID(ByVal lngfldProductCategoryID As Long) As SqlParameter
        ' The type is set explicitly as BigInt rather than inferred, matching the Long key used by
        ' the key-based Delete overloads.
        Return New SqlParameter With {.ParameterName = "@fldProductCategoryID",
                                      .SqlDbType = SqlDbType.BigInt,
                                      .Value = lngfldProductCategoryID}
    End Function

    ''' <summary>
    ''' Unlike the nullable builders below, Nothing is not turned into DBNull here; the value is
    ''' passed on exactly as given.
    ''' </summary>
    Friend Shared Function ParamfldProductCategoryDescription(ByVal strfldProductCategoryDescription As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProductCategoryDescription",
                                      .SqlDbType = SqlDbType.VarChar,
                                      .Value = strfldProductCategoryDescription}
    End Function

    Friend Shared Function LikeParamfldProductCategoryDescription(ByVal strfldProductCategoryDescription As String) As SqlParameter
        ' The text is wrapped for a LIKE "contains" search, and "%", "_" and "[" are escaped
        ' as "[%]", "[_]" and "[[]" so they are matched literally: "50%" gives "%50[%]%". The
        ' argument must not be Nothing, or Replace raises.
        Return New SqlParameter With {.ParameterName = "@fldProductCategoryDescription", _
                                     .SqlDbType = SqlDbType.VarChar, _
                                     .Value = "%" & EscapeLikeWildcards(strfldProductCategoryDescription) & "%"}
    End Function

    ''' Parameter fld with a boolean, not null
    Friend Shared Function ParamfldProductCategoryActive(ByVal blnfldProductCategoryActive As Boolean) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProductCategoryActive",
                                      .SqlDbType = SqlDbType.Bit,
                                      .Value = blnfldProductCategoryActive}
    End Function

    ''' <summary>
    ''' Nothing becomes DBNull.Value, so a missing colour is sent as SQL NULL. The type is
    ''' fixed-length Char.
    ''' </summary>
    Friend Shared Function ParamProductCategoryForeColor(ByVal strProductCategoryForeColor As String) As SqlParameter
        Dim param As New SqlParameter
        param.ParameterName = "@ProductCategoryForeColor"
        param.SqlDbType = SqlDbType.Char
        If strProductCategoryForeColor Is Nothing Then
            param.Value = DBNull.Value
        Else
            param.Value = strProductCategoryForeColor
        End If
        Return param
    End Function
    ''' <summary>
    ''' Unlike ParamProductCategoryForeColor, there is no Nothing-to-DBNull mapping. The result
    ''' shares the same parameter name, so the Delete overloads here would compare it with "=" and
    ''' treat the "%" signs as literal text; it only acts as a contains match in a statement that
    ''' applies LIKE.
    ''' </summary>
    Friend Shared Function LikeParamProductCategoryForeColor(ByVal strProductCategoryForeColor As String) As SqlParameter
        Dim param As New SqlParameter
        param.ParameterName = "@ProductCategoryForeColor"
        param.SqlDbType = SqlDbType.Char
        param.Value = "%" & EscapeLikeWildcards(strProductCategoryForeColor) & "%"
        Return param
    End Function

    Friend Shared Function ParamProductCategoryBackColor(ByVal strProductCategoryBackColor As String) As SqlParameter
        Dim param As New SqlParameter
        param.ParameterName = "@ProductCategoryBackColor"
        param.SqlDbType = SqlDbType.Char
        If strProductCategoryBackColor Is Nothing Then
            param.Value = DBNull.Value
        Else
            param.Value = strProductCategoryBackColor
        End If
        Return param
    End Function
    Friend Shared Function LikeParamProductCategoryBackColor(ByVal strProductCategoryBackColor As String) As SqlParameter
        Dim param As New SqlParameter
        param.ParameterName = "@ProductCategoryBackColor"
        param.SqlDbType = SqlDbType.Char
        param.Value = "%" & EscapeLikeWildcards(strProductCategoryBackColor) & "%"
        Return param
    End Function

    ''' <summary>
    ''' A Nullable with a value is boxed as a plain Integer, so the Lookup functions see it as
    ''' numeric; with no value, it becomes DBNull, which the Lookup functions reject.
    ''' </summary>
    Friend Shared Function ParamProductCategorySortOrder(ByVal intProductCategorySortOrder As Nullable(Of Integer)) As SqlParameter
        Dim param As New SqlParameter
        param.ParameterName = "@ProductCategorySortOrder"
        param.SqlDbType = SqlDbType.Int
        If intProductCategorySortOrder Is Nothing Then
            param.Value = DBNull.Value
        Else
            param.Value = intProductCategorySortOrder
        End If
        Return param
    End Function


    Friend Shared Function ParamProductCategoryDescription(ByVal strProductCategoryDescription As String) As SqlParameter
        Dim param As New SqlParameter
        param.ParameterName = "@ProductCategoryDescription"
        param.SqlDbType = SqlDbType.NVarChar
        If strProductCategoryDescription Is Nothing Then
            param.Value = DBNull.Value
        Else
            param.Value = strProductCategoryDescription
        End If
        Return param
    End Function
    Friend Shared Function LikeParamProductCategoryDescription(ByVal strProductCategoryDescription As String) As SqlParameter
        Dim param As New SqlParameter
        param.ParameterName = "@ProductCategoryDescription"
        param.SqlDbType = SqlDbType.NVarChar
        param.Value = "%" & EscapeLikeWildcards(strProductCategoryDescription) & "%"
        Return param
    End Function

    ''' <summary>
    ''' The type is Decimal with no precision or scale set, so SqlClient derives them from the value
    ''' when it sends it.
    ''' </summary>
    Friend Shared Function ParamProductID(ByVal decProductID As Nullable(Of Decimal)) As SqlParameter
        Dim param As New SqlParameter
        param.ParameterName = "@ProductID"
        param.SqlDbType = SqlDbType.Decimal
        If decProductID Is Nothing Then
            param.Value = DBNull.Value
        Else
            param.Value = decProductID
        End If
        Return param
    End Function

    ''' <summary>
    ''' Shares a column suffix with fldProductCategoryActive but has a different parameter name, and
    ''' it adds a DBNull mapping for Nothing.
    ''' </summary>
    Friend Shared Function ParamProductCategoryActive(ByVal blnProductCategoryActive As Nullable(Of Boolean)) As SqlParameter
        Dim param As New SqlParameter
        param.ParameterName = "@ProductCategoryActive"
        param.SqlDbType = SqlDbType.Bit
        If blnProductCategoryActive Is Nothing Then
            param.Value = DBNull.Value
        Else
            param.Value = blnProductCategoryActive
        End If
        Return param
    End Function

#End Region

End Class
