' Deletes rows from the Company table in SQL Server, filters Company rows already loaded into a
' clsRalbetoDtCompany table, and builds the named SqlParameter objects that both kinds of method
' take. Each Param function names its parameter '@' plus a column name. The Delete overloads turn
' each parameter back into a "[Column] = @Column" test, joined with AND, so a parameter's name
' must match a real column. The lookup functions put the same parameters into a DataTable.Select
' filter as literal text instead of placeholders. The Delete overloads differ only in where the
' connection and transaction come from, and none of them reports how many rows were removed.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCompany

    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQL As String
        Dim alWheres As New List(Of String)

        Try
            strSQL = "DELETE FROM [Company]"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                For Each spParam As SqlParameter In aspParams
                    ' The leading '@' is what lets the next line derive the column name, so a name
                    ' without it throws before the command is built.
                    If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    ' Trim removes '@' from both ends, so "@CompanyID" becomes the condition
                    ' "[CompanyID] = @CompanyID" and the value itself stays in the parameter, not
                    ' in the SQL text.
                    alWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Next
                ' Only a non-empty list adds WHERE, because an empty Join would otherwise leave a
                ' dangling " WHERE ".
                If alWheres.Count > 0 Then
                    strSQL += " WHERE " & Join(alWheres.ToArray(), " AND ")
                End If
                Using cmdDelete As New SqlCommand(strSQL, scConnection)
                    cmdDelete.CommandTimeout = 15
                    ' The caller's parameter objects are added as they are, and a SqlParameter can
                    ' sit in only one command's collection at a time. Build fresh parameters with
                    ' the Param functions for each call instead of reusing them across commands.
                    cmdDelete.Parameters.AddRange(aspParams)
                    cmdDelete.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch ThreadEx As Threading.ThreadAbortException
            ' A thread abort is passed on unchanged so it is not disguised as an ordinary data
            ' error by the wrapping below.
            Throw
        Catch ex As Exception
            ' Every other failure, including the missing '@' check above, becomes an
            ' ApplicationException whose message names the method and table, with the original
            ' kept as the inner exception.
            Throw New ApplicationException("clsRalbetoDbCompany.Delete: Error deleting data from table ""Company"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes one company by key on a connection the caller owns and has already opened. This
    ''' method neither opens nor closes it. It sets no transaction, so it cannot be used while the
    ''' connection has a pending local transaction; use the SqlTransaction overload for that.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intCompanyID As Integer)

        Dim strSQL As String

        Try

            'Delete the data
            strSQL = "DELETE FROM [Company] WHERE [CompanyID] = @CompanyID"
            Using cmdDelete As New SqlCommand(strSQL, scConnection)
                cmdDelete.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Integer argument, so this matches the
                ' Int type that ParamCompanyID sets explicitly.
                cmdDelete.Parameters.AddWithValue("@CompanyID", intCompanyID)
                cmdDelete.ExecuteNonQuery()
            End Using

        Catch ThreadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.Delete: Error deleting data from table ""Company"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the same AND-joined WHERE clause as the first overload but runs it on the caller's
    ''' open connection. An empty parameter list still deletes every row.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQL As String
        Dim alWheres As New List(Of String)

        Try
            strSQL = "DELETE FROM [Company]"
            For Each spParam As SqlParameter In aspParams
                ' Because this check throws inside the Try, it comes out wrapped in the
                ' ApplicationException below.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If alWheres.Count > 0 Then
                strSQL += " WHERE " & Join(alWheres.ToArray(), " AND ")
            End If
            Using cmdDelete As New SqlCommand(strSQL, scConnection)
                cmdDelete.CommandTimeout = 15
                cmdDelete.Parameters.AddRange(aspParams)
                cmdDelete.ExecuteNonQuery()
            End Using

        Catch ThreadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.Delete: Error deleting data from table ""Company"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same single-key delete, but enlisted in the caller's transaction so it commits or rolls back
    ''' with the caller's other work. The transaction must belong to scConnection.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intCompanyID As Integer)

        Dim strSQL As String

        Try

            'Delete the data
            strSQL = "DELETE FROM [Company] WHERE [CompanyID] = @CompanyID"
            ' Passing stTransaction to the command is required when the connection has a pending
            ' local transaction; SqlClient refuses to run a command without it.
            Using cmdDelete As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdDelete.CommandTimeout = 15
                cmdDelete.Parameters.AddWithValue("@CompanyID", intCompanyID)
                cmdDelete.ExecuteNonQuery()
            End Using

        Catch ThreadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.Delete: Error deleting data from table ""Company"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQL As String
        Dim alWheres As New List(Of String)

        Try
            strSQL = "DELETE FROM [Company]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If alWheres.Count > 0 Then
                strSQL += " WHERE " & Join(alWheres.ToArray(), " AND ")
            End If
            Using cmdDelete As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdDelete.CommandTimeout = 15
                cmdDelete.Parameters.AddRange(aspParams)
                cmdDelete.ExecuteNonQuery()
            End Using

        Catch ThreadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.Delete: Error deleting data from table ""Company"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the first row of an in-memory table that matches every parameter, with no database
    ''' access. Each parameter becomes a DataTable.Select expression written as text. A String is
    ''' single-quoted with quotes doubled, so "O'Neil" gives CompanyName = 'O''Neil'. A Boolean is
    ''' written as True or False. A DateTime is written between # signs in a fixed invariant-culture
    ''' month/day/year pattern. Other numerics are written unquoted, and a Guid is quoted.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtCompany, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrCompany

        Dim alWheres As New List(Of String)

        ' Strings are tested before IsNumeric, so numeric-looking text such as "123" stays quoted.
        ' Any other value type throws, and this includes DBNull.Value, so the nullable Param
        ' functions below cannot be used here when they are given no value. A parameter whose
        ' Value is Nothing fails at GetType and is wrapped the same way. With no parameters the
        ' filter is an empty string, which Select treats as matching every row.
        Try

            'Build the filtering
            For Each spParam As SqlParameter In aspParams

                'Ensure the parameter begins with an @
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Substring(1) below assumes this check has passed, so it strips exactly the
                    ' one leading '@' to get the column name.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                'Check for string (si), or other (else)
                If TypeOf spParam.Value Is String Then
                    'Replace quotes with double-quotes
                    alWheres.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    'Boolean
                    alWheres.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    'Date
                    alWheres.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    'Unquoted numeric value
                    alWheres.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    'Quote GUIDs
                    alWheres.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    'Unidentifiable
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            'Filter the data
            Dim adrRows() As clsRalbetoDrCompany = CType(dtTable.Select(String.Join(" AND ", alWheres.ToArray())), clsRalbetoDrCompany())

            'Return the first row, or nothing if no rows were found
            If (adrRows Is Nothing) OrElse (adrRows.Length = 0) Then

                ' No match is not an error: the caller gets Nothing and must test for it.
                LookupDataRowFromTable = Nothing

            Else

                ' Only the first row that Select returns is used; any further matches are ignored.
                LookupDataRowFromTable = adrRows(0)

            End If

        Catch ThreadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wraps bad filter expressions, unknown columns and unsupported value types alike,
            ' keeping the original as the inner exception.
            Throw New ApplicationException("clsRalbetoDbCompany.LookupDataRowFromTable: Error filtering data in table ""Company"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns every matching row as a new table, not the first row. The filter is built from the
    ''' parameters exactly as in LookupDataRowFromTable, with the same type rules and failures. The
    ''' source table is only read.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtCompany, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCompany

        Dim alWheres As New List(Of String)
        Dim spParam As SqlParameter
        Dim adrRows() As clsRalbetoDrCompany
        Dim drRow As clsRalbetoDrCompany
        Dim dtOutputTable As clsRalbetoDtCompany

        Try

            ' The output is the same typed table class as the source, so its columns line up for
            ' the ImportRow calls below.
            dtOutputTable = New clsRalbetoDtCompany

            'Build the filtering
            For Each spParam In aspParams

                'Ensure the parameter begins with an @
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Thrown inside the Try, so the caller receives it wrapped with this method's
                    ' name.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                'Check for string (si), or other (else)
                If TypeOf spParam.Value Is String Then
                    'Replace quotes with double-quotes
                    alWheres.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    'Boolean
                    alWheres.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    'Date
                    alWheres.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    'Unquoted numeric value
                    alWheres.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    'GUID
                    alWheres.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    'Unidentifiable
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            'Filter the data
            adrRows = CType(dtTable.Select(String.Join(" AND ", alWheres.ToArray())), clsRalbetoDrCompany())

            'Copy all matching rows to the output table
            If Not adrRows Is Nothing Then
                For Each drRow In adrRows
                    ' ImportRow copies each row's values and row state into the output table, so
                    ' editing the result does not change dtTable.
                    dtOutputTable.ImportRow(drRow)
                Next
            End If

        Catch ThreadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.LookupDataTableFromTable: Error filtering data in table ""Company"": " & ex.Message, ex)
        End Try

        ' This is reached only when no exception was raised. No match gives an empty table, never
        ' Nothing.
        Return dtOutputTable

    End Function

    ''' <summary>
    ''' Each Param function returns a parameter already named for its column, ready for Delete or
    ''' the lookups. The SQL type is set explicitly here, Int for Integer keys, rather than inferred
    ''' from the value.
    ''' </summary>
    Friend Shared Function ParamCompanyID(ByVal intCompanyID As Integer) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@CompanyID", .SqlDbType = SqlDbType.Int, .Value = intCompanyID}

    End Function

    Friend Shared Function ParamSuburbID(ByVal intSuburbID As Integer) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@SuburbID", .SqlDbType = SqlDbType.Int, .Value = intSuburbID}

    End Function

    ''' <summary>
    ''' The exact-match string parameter passes Nothing through as its value, unlike
    ''' ParamCompanyPostalAddress and the other nullable-column functions, which turn Nothing into
    ''' DBNull.
    ''' </summary>
    Friend Shared Function ParamCompanyName(ByVal strCompanyName As String) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@CompanyName", .SqlDbType = SqlDbType.VarChar, .Value = strCompanyName}

    End Function

    Friend Shared Function LikeParamCompanyName(ByVal strCompanyName As String) As SqlParameter

        ' Wraps the text in % signs for a contains match and escapes %, _ and [ as [%], [_] and
        ' [[], so each is matched literally. For example, "50%" becomes "%50[%]%". A Nothing
        ' argument throws at Replace. It uses the same parameter name as ParamCompanyName.
        Return New SqlParameter With {.ParameterName = "@CompanyName", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strCompanyName) & "%"}

    End Function

    Friend Shared Function ParamCompanyAddress(ByVal strCompanyAddress As String) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@CompanyAddress", .SqlDbType = SqlDbType.VarChar, .Value = strCompanyAddress}

    End Function

    Friend Shared Function LikeParamCompanyAddress(ByVal strCompanyAddress As String) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@CompanyAddress", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strCompanyAddress) & "%"}

    End Function

    Friend Shared Function ParamStateID(ByVal intStateID As Integer) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@StateID", .SqlDbType = SqlDbType.Int, .Value = intStateID}

    End Function

    ''' <summary>
    ''' Short maps to SmallInt, the same pairing used by ParamCompanyTerminalNo and
    ''' ParamCompanyTypeID.
    ''' </summary>
    Friend Shared Function ParamCompanyPricingLevel(ByVal shtCompanyPricingLevel As Short) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@CompanyPricingLevel", .SqlDbType = SqlDbType.SmallInt, .Value = shtCompanyPricingLevel}

    End Function

    ''' <summary>
    ''' Boolean maps to Bit. Inside LookupDataRowFromTable the same value is written as True or
    ''' False.
    ''' </summary>
    Friend Shared Function ParamCompanyInactive(ByVal blnCompanyInactive As Boolean) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@CompanyInactive", .SqlDbType = SqlDbType.Bit, .Value = blnCompanyInactive}

    End Function

    Friend Shared Function ParamCompanyWebsite(ByVal strCompanyWebsite As String) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@CompanyWebsite", .SqlDbType = SqlDbType.VarChar, .Value = strCompanyWebsite}

    End Function

    ''' <summary>
    ''' Like the other Like functions, this takes the same parameter name as its exact-match
    ''' partner, so do not pass both in one call.
    ''' </summary>
    Friend Shared Function LikeParamCompanyWebsite(ByVal strCompanyWebsite As String) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@CompanyWebsite", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strCompanyWebsite) & "%"}

    End Function

    Friend Shared Function ParamCompanyTruckRunNo(ByVal intCompanyTruckRunNo As Integer) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@CompanyTruckRunNo", .SqlDbType = SqlDbType.Int, .Value = intCompanyTruckRunNo}

    End Function

    Friend Shared Function ParamCompanyDeliveryPriority(ByVal intCompanyDeliveryPriority As Integer) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@CompanyDeliveryPriority", .SqlDbType = SqlDbType.Int, .Value = intCompanyDeliveryPriority}

    End Function

    Friend Shared Function ParamCompanyTerminalNo(ByVal shtCompanyTerminalNo As Short) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@CompanyTerminalNo", .SqlDbType = SqlDbType.SmallInt, .Value = shtCompanyTerminalNo}

    End Function

    Friend Shared Function ParamCompanyTypeID(ByVal shtCompanyTypeID As Short) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@CompanyTypeID", .SqlDbType = SqlDbType.SmallInt, .Value = shtCompanyTypeID}

    End Function

    Friend Shared Function ParamCompanyCode(ByVal strCompanyCode As String) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@CompanyCode", .SqlDbType = SqlDbType.VarChar, .Value = strCompanyCode}

    End Function

    Friend Shared Function LikeParamCompanyCode(ByVal strCompanyCode As String) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@CompanyCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strCompanyCode) & "%"}

    End Function

    ''' <summary>
    ''' Nothing becomes DBNull.Value, which is sent as SQL NULL. In Delete that gives
    ''' "[CompanyPostalAddress] = NULL", which matches no row under the default ANSI_NULLS ON
    ''' setting.
    ''' </summary>
    Friend Shared Function ParamCompanyPostalAddress(ByVal strCompanyPostalAddress As String) As SqlParameter

        Dim spParam As New SqlParameter
        spParam.ParameterName = "@CompanyPostalAddress"
        spParam.SqlDbType = SqlDbType.VarChar

        If strCompanyPostalAddress Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strCompanyPostalAddress
        End If

        Return spParam

    End Function

    ''' <summary>
    ''' A Nothing argument is not turned into DBNull here; it goes straight into
    ''' EscapeLikeWildcards.
    ''' </summary>
    Friend Shared Function LikeParamCompanyPostalAddress(ByVal strCompanyPostalAddress As String) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@CompanyPostalAddress", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strCompanyPostalAddress) & "%"}

    End Function

    ''' <summary>
    ''' A Short? without a value becomes DBNull. A present value is boxed as a plain Short, so the
    ''' lookups see it as numeric.
    ''' </summary>
    Friend Shared Function ParamCompanyStatus(ByVal shtCompanyStatus As Short?) As SqlParameter

        Dim spParam As New SqlParameter
        spParam.ParameterName = "@CompanyStatus"
        spParam.SqlDbType = SqlDbType.SmallInt

        If Not shtCompanyStatus.HasValue Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = shtCompanyStatus
        End If

        Return spParam

    End Function

    ''' <summary>
    ''' A Date? without a value becomes DBNull. A present value is sent as DateTime and is written
    ''' in the invariant # form by the lookups.
    ''' </summary>
    Friend Shared Function ParamCompanyEditDate(ByVal dtCompanyEditDate As Date?) As SqlParameter

        Dim spParam As New SqlParameter
        spParam.ParameterName = "@CompanyEditDate"
        spParam.SqlDbType = SqlDbType.DateTime

        If Not dtCompanyEditDate.HasValue Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = dtCompanyEditDate
        End If

        Return spParam

    End Function

    ''' <summary>
    ''' Money is the SQL type here, so the Decimal is sent as a money value rather than with a fixed
    ''' decimal precision.
    ''' </summary>
    Friend Shared Function ParamCompanyRebate(ByVal decCompanyRebate As Decimal?) As SqlParameter

        Dim spParam As New SqlParameter
        spParam.ParameterName = "@CompanyRebate"
        spParam.SqlDbType = SqlDbType.Money

        If Not decCompanyRebate.HasValue Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = decCompanyRebate
        End If

        Return spParam

    End Function

    ''' <summary>
    ''' GroupID is nullable in this parameter, unlike SuburbID and StateID, which always carry an
    ''' Integer.
    ''' </summary>
    Friend Shared Function ParamGroupID(ByVal intGroupID As Integer?) As SqlParameter

        Dim spParam As New SqlParameter
        spParam.ParameterName = "@GroupID"
        spParam.SqlDbType = SqlDbType.Int

        If Not intGroupID.HasValue Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = intGroupID
        End If

        Return spParam

    End Function

    ''' <summary>
    ''' Credit days are held as text, so this parameter is VarChar even though the name suggests a
    ''' number.
    ''' </summary>
    Friend Shared Function ParamCompanyCreditDays(ByVal strCompanyCreditDays As String) As SqlParameter

        Dim spParam As New SqlParameter
        spParam.ParameterName = "@CompanyCreditDays"
        spParam.SqlDbType = SqlDbType.VarChar

        If strCompanyCreditDays Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strCompanyCreditDays
        End If

        Return spParam

    End Function

    Friend Shared Function LikeParamCompanyCreditDays(ByVal strCompanyCreditDays As String) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@CompanyCreditDays", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strCompanyCreditDays) & "%"}

    End Function

    ''' <summary>
    ''' A Boolean? without a value becomes DBNull, and a present value is sent as Bit.
    ''' </summary>
    Friend Shared Function ParamCompanyRequiresOrderNo(ByVal blnCompanyRequiresOrderNo As Boolean?) As SqlParameter

        Dim spParam As New SqlParameter
        spParam.ParameterName = "@CompanyRequiresOrderNo"
        spParam.SqlDbType = SqlDbType.Bit

        If Not blnCompanyRequiresOrderNo.HasValue Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = blnCompanyRequiresOrderNo
        End If

        Return spParam

    End Function

    ''' <summary>
    ''' Follows the same Nothing to DBNull rule as the other optional text columns, such as the fax,
    ''' telephone and custom text fields below.
    ''' </summary>
    Friend Shared Function ParamCompanyEmailAddress(ByVal strCompanyEmailAddress As String) As SqlParameter

        Dim spParam As New SqlParameter
        spParam.ParameterName = "@CompanyEmailAddress"
        spParam.SqlDbType = SqlDbType.VarChar

        If strCompanyEmailAddress Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strCompanyEmailAddress
        End If

        Return spParam

    End Function

    Friend Shared Function LikeParamCompanyEmailAddress(ByVal strCompanyEmailAddress As String) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@CompanyEmailAddress", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strCompanyEmailAddress) & "%"}

    End Function

    Friend Shared Function ParamCompanyFax(ByVal strCompanyFax As String) As SqlParameter

        Dim spParam As New SqlParameter
        spParam.ParameterName = "@CompanyFax"
        spParam.SqlDbType = SqlDbType.VarChar

        If strCompanyFax Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strCompanyFax
        End If

        Return spParam

    End Function

    Friend Shared Function LikeParamCompanyFax(ByVal strCompanyFax As String) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@CompanyFax", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strCompanyFax) & "%"}

    End Function

    Friend Shared Function ParamCompanyTel(ByVal strCompanyTel As String) As SqlParameter

        Dim spParam As New SqlParameter
        spParam.ParameterName = "@CompanyTel"
        spParam.SqlDbType = SqlDbType.VarChar

        If strCompanyTel Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strCompanyTel
        End If

        Return spParam

    End Function

    Friend Shared Function LikeParamCompanyTel(ByVal strCompanyTel As String) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@CompanyTel", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strCompanyTel) & "%"}

    End Function

    ''' <summary>
    ''' The custom text functions, numbered one to five, differ only in their column names and all
    ''' follow the same null rule.
    ''' </summary>
    Friend Shared Function ParamCompanyCustomText3(ByVal strCompanyCustomText3 As String) As SqlParameter

        Dim spParam As New SqlParameter
        spParam.ParameterName = "@CompanyCustomText3"
        spParam.SqlDbType = SqlDbType.VarChar

        If strCompanyCustomText3 Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strCompanyCustomText3
        End If

        Return spParam

    End Function

    Friend Shared Function LikeParamCompanyCustomText3(ByVal strCompanyCustomText3 As String) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@CompanyCustomText3", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strCompanyCustomText3) & "%"}

    End Function

    Friend Shared Function ParamCompanyCustomText2(ByVal strCompanyCustomText2 As String) As SqlParameter

        Dim spParam As New SqlParameter
        spParam.ParameterName = "@CompanyCustomText2"
        spParam.SqlDbType = SqlDbType.VarChar

        If strCompanyCustomText2 Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strCompanyCustomText2
        End If

        Return spParam

    End Function

    Friend Shared Function LikeParamCompanyCustomText2(ByVal strCompanyCustomText2 As String) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@CompanyCustomText2", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strCompanyCustomText2) & "%"}

    End Function

    Friend Shared Function ParamCompanyCustomText1(ByVal strCompanyCustomText1 As String) As SqlParameter

        Dim spParam As New SqlParameter
        spParam.ParameterName = "@CompanyCustomText1"
        spParam.SqlDbType = SqlDbType.VarChar

        If strCompanyCustomText1 Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strCompanyCustomText1
        End If

        Return spParam

    End Function

    Friend Shared Function LikeParamCompanyCustomText1(ByVal strCompanyCustomText1 As String) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@CompanyCustomText1", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strCompanyCustomText1) & "%"}

    End Function

    Friend Shared Function ParamCompanyCustomText5(ByVal strCompanyCustomText5 As String) As SqlParameter

        Dim spParam As New SqlParameter
        spParam.ParameterName = "@CompanyCustomText5"
        spParam.SqlDbType = SqlDbType.VarChar

        If strCompanyCustomText5 Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strCompanyCustomText5
        End If

        Return spParam

    End Function

    Friend Shared Function LikeParamCompanyCustomText5(ByVal strCompanyCustomText5 As String) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@CompanyCustomText5", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strCompanyCustomText5) & "%"}

    End Function

    Friend Shared Function ParamCompanyCustomText4(ByVal strCompanyCustomText4 As String) As SqlParameter

        Dim spParam As New SqlParameter
        spParam.ParameterName = "@CompanyCustomText4"
        spParam.SqlDbType = SqlDbType.VarChar

        If strCompanyCustomText4 Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strCompanyCustomText4
        End If

        Return spParam

    End Function

    Friend Shared Function LikeParamCompanyCustomText4(ByVal strCompanyCustomText4 As String) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@CompanyCustomText4", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strCompanyCustomText4) & "%"}

    End Function

    ''' <summary>
    ''' A Date? without a value becomes DBNull, the same as ParamCompanyEditDate. There is no Like
    ''' variant because the column is a date.
    ''' </summary>
    Friend Shared Function ParamCompanyStandingOrderNoDate(ByVal dtCompanyStandingOrderNoDate As Date?) As SqlParameter

        Dim spParam As New SqlParameter
        spParam.ParameterName = "@CompanyStandingOrderNoDate"
        spParam.SqlDbType = SqlDbType.DateTime

        If Not dtCompanyStandingOrderNoDate.HasValue Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = dtCompanyStandingOrderNoDate
        End If

        Return spParam

    End Function


End Class
