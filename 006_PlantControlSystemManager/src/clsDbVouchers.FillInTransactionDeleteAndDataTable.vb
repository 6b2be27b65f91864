' Reads, deletes and filters rows of the Vouchers table, and supplies a typed DataTable for its
' sixteen columns. The Fill and Delete methods turn a ParamArray of SqlParameters into a WHERE
' clause. Each parameter's name, minus its leading @, becomes the column name. The Param factories
' near the end name every parameter after its column, so they feed straight into those methods and
' into the Lookup functions, which apply the same parameters to rows already in memory as
' DataTable.Select expressions instead of SQL. Overloads that take a connection run on the
' caller's connection and, where given, transaction; the others open and close their own. Every
' Fill, Delete and Lookup method rethrows ThreadAbortException unchanged and wraps any other
' exception in an ApplicationException that keeps the original as InnerException.
Partial Friend NotInheritable Class clsDbVouchers

#Region " Methods "

#Region " Fill "

    ''' <summary>
    ''' Loads into the DataSet's Vouchers table the rows that match all given parameters, combined
    ''' with AND. With no parameters there is no WHERE clause, so every row is loaded. The
    ''' connection may be closed, because SqlDataAdapter.Fill opens and closes it itself. A
    ''' transaction, if passed, must belong to that connection.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            Dim lstCriteria As New List(Of String)

            strSQL = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The name must start with @ because the text after it becomes the bracketed
                ' column name, while the full name stays the placeholder. Trim removes @ from both
                ' ends, so "@ID" gives "[ID] = @ID".
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String values are matched with LIKE so that wildcards, such as those
                ' LikeParamNotes adds, take effect. Every other type uses equality, including
                ' DBNull from the nullable factories. Example: ParamNumber(7) with
                ' LikeParamNotes(x) gives WHERE [Number] = @Number AND [Notes] LIKE @Notes.
                If TypeOf spParam.Value Is String Then
                    lstCriteria.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    lstCriteria.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next

            If lstCriteria.Count > 0 Then strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")

            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                ' The caller's own parameter objects are attached to this command. An SqlParameter
                ' can sit in only one command's collection at a time, so build fresh parameters
                ' for each call instead of reusing them.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    ' Rows are added to the DataSet table named Vouchers, which Fill creates if it
                    ' is missing. Rows already in that table are not cleared first.
                    sdaDataAdapter.Fill(dsDataSet, "Vouchers")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' This catch comes ahead of the general one so that a thread abort propagates as is
            ' instead of being wrapped.
            Throw

        Catch ex As Exception
            ' Any other failure is rewrapped here with the table name, including the
            ' ApplicationException from the name check above.
            Throw New ApplicationException("clsDbVouchers.Fill: Error retrieving data from table ""Vouchers"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Works like FillLike, with the same LIKE/equality rules and empty-parameter behaviour, but
    ''' appends an ORDER BY clause so the rows arrive sorted.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            Dim lstCriteria As New List(Of String)

            strSQL = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstCriteria.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    lstCriteria.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next

            ' The WHERE clause has to be in place before ORDER BY is appended, or the statement is
            ' invalid. strOrderBy passes through OrderByTerm before it is added.
            If lstCriteria.Count > 0 Then strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            ' strOrderBy goes into the SQL text as given.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Vouchers")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbVouchers.Fill: Error retrieving data from table ""Vouchers"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the rows whose ID equals intID into the Vouchers table of the DataSet. As with the
    ''' other Fill methods, the connection may be closed and any transaction must belong to it.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intID As Integer)
        Try
            Dim strSQL As String

            strSQL = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers] WHERE [ID] = @ID"

            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL Int type from the Integer argument, so no explicit
                ' SqlDbType is needed.
                scmdCommand.Parameters.AddWithValue("@ID", intID)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Vouchers")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbVouchers.Fill: Error retrieving data from table ""Vouchers"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " Delete "

    ''' <summary>
    ''' Opens its own connection from modGlobals.Connection.PcsConnectionString. The delete
    ''' therefore runs outside any transaction the caller holds and takes effect as soon as
    ''' ExecuteNonQuery returns. No error is raised when no row has the given ID.
    ''' </summary>
    Friend Overloads Shared Sub Delete(ByVal intID As Integer)
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [Vouchers] WHERE [ID] = @ID"

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scmdCommand.CommandTimeout = 30
                    scmdCommand.Parameters.AddWithValue("@ID", intID)
                    scmdCommand.ExecuteNonQuery()
                End Using
                ' Closing here is explicit; disposal at End Using would also close the connection
                ' on any exit path.
                scConnection.Close()
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbVouchers.Delete: Error deleting data from table ""Vouchers"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the rows that match all parameters, using equality only, unlike FillLike, so string
    ''' values must match exactly and % is not a wildcard here. An empty parameter list leaves the
    ''' statement with no WHERE clause, and that removes every row of the table.
    ''' </summary>
    Friend Overloads Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            Dim lstCriteria As New List(Of String)

            strSQL = "DELETE FROM [Vouchers]"

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                For Each spParam As SqlClient.SqlParameter In aspParams
                    ' The check runs after the connection has opened. If it throws, the Using
                    ' block still disposes the connection before the handler below rewraps the
                    ' error.
                    If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    lstCriteria.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                Next

                If lstCriteria.Count > 0 Then strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")

                Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scmdCommand.CommandTimeout = 30
                    scmdCommand.Parameters.AddRange(aspParams)
                    scmdCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbVouchers.Delete: Error deleting data from table ""Vouchers"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the caller's connection, which must already be open because ExecuteNonQuery does not
    ''' open it. No transaction is attached. If the connection has a pending local transaction, the
    ''' command fails; use the overload that takes stTransaction instead.
    ''' </summary>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal intID As Integer)
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [Vouchers] WHERE [ID] = @ID"

            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddWithValue("@ID", intID)
                scmdCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbVouchers.Delete: Error deleting data from table ""Vouchers"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Parameter-based delete on the caller's open connection. It uses the same equality-only
    ''' criteria as the self-connecting overload, and every row is removed when no parameters are
    ''' given.
    ''' </summary>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            Dim lstCriteria As New List(Of String)

            strSQL = "DELETE FROM [Vouchers]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstCriteria.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next

            If lstCriteria.Count > 0 Then strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")

            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                scmdCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbVouchers.Delete: Error deleting data from table ""Vouchers"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Enlists the delete in stTransaction, so it commits or rolls back together with the caller's
    ''' other work. The transaction must belong to scConnection.
    ''' </summary>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intID As Integer)
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [Vouchers] WHERE [ID] = @ID"

            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddWithValue("@ID", intID)
                scmdCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbVouchers.Delete: Error deleting data from table ""Vouchers"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional form of the parameter delete. Criteria use equality joined with AND, an empty
    ''' list removes every row, and nothing is final until the caller commits stTransaction.
    ''' </summary>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            Dim lstCriteria As New List(Of String)

            strSQL = "DELETE FROM [Vouchers]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstCriteria.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next

            If lstCriteria.Count > 0 Then strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")

            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                scmdCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbVouchers.Delete: Error deleting data from table ""Vouchers"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region " Lookup Data Row from Table "

    ''' <summary>
    ''' Searches rows already held in dtTable rather than the database. Returns the first row that
    ''' matches all parameters, or Nothing when none do. With no parameters the filter string is
    ''' empty, Select returns every row, and the table's first row comes back.
    ''' </summary>
    Friend Overloads Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtVouchers, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrVouchers
        Dim lstCriteria As New List(Of String)
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String is tested before IsNumeric, so a numeric-looking string such as "123"
                ' stays quoted and compares as text. Single quotes are doubled so the literal
                ' stays intact. Example: ParamNumber(42) and ParamNotes("it's") give Number = 42
                ' AND Notes = 'it''s'. Column names here are unbracketed; Substring(1) drops only
                ' the first character.
                If TypeOf spParam.Value Is String Then
                    ' A value from LikeParamNotes keeps its % signs and is compared with =. It
                    ' therefore matches only text that literally contains them.
                    lstCriteria.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' CStr of a Boolean yields True or False, which the Select expression parser
                    ' reads as boolean literals.
                    lstCriteria.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is Date Then
                    ' Dates go between # in month/day/year order with seven fractional digits,
                    ' formatted under the invariant culture. The filter therefore does not depend
                    ' on the user's regional settings.
                    lstCriteria.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' The invariant culture keeps the period as the decimal separator, so
                    ' ParamValue(12.5) gives Value = 12.5 on any locale.
                    lstCriteria.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    ' A Guid is compared through its quoted string form.
                    lstCriteria.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    ' Every other value type ends here, including DBNull from the nullable
                    ' factories, so these lookups cannot select rows by a null column. A value of
                    ' Nothing fails on GetType instead, and the handler below wraps that failure.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' The criteria are joined with AND, so a row must satisfy every parameter to be
            ' returned.
            Dim drDataRows() As clsDbVouchers.clsDrVouchers = dtTable.Select(String.Join(" AND ", lstCriteria.ToArray))

            ' When several rows match, the first one Select returns is used and the rest are
            ' ignored.
            If drDataRows Is Nothing OrElse drDataRows.Length = 0 Then Return Nothing

            Return drDataRows(0)

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbVouchers.LookupDataRowFromTable: Error filtering data in table ""Vouchers"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Lookup Data Table from Table "

    ''' <summary>
    ''' Applies the same filter rules as LookupDataRowFromTable but returns every matching row,
    ''' copied into a new clsDtVouchers. No match yields an empty table, not Nothing.
    ''' </summary>
    Friend Overloads Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtVouchers, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtVouchers
        Dim lstCriteria As New List(Of String)

        Try
            Dim dtReturnTable As New clsDtVouchers
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstCriteria.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    lstCriteria.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is Date Then
                    lstCriteria.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    lstCriteria.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    lstCriteria.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            Dim drDataRows() As clsDbVouchers.clsDrVouchers = dtTable.Select(String.Join(" AND ", lstCriteria.ToArray))
            If Not drDataRows Is Nothing Then
                For Each drDataRow As clsDrVouchers In drDataRows
                    ' ImportRow copies each row's values and RowState into dtReturnTable. The
                    ' returned rows are separate objects, so editing them leaves dtTable
                    ' untouched.
                    dtReturnTable.ImportRow(drDataRow)
                Next
            End If

            Return dtReturnTable

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbVouchers.LookupDataTableFromTable: Error filtering data in table ""Vouchers"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Parameters "

    ''' <summary>
    ''' Each factory names its parameter "@" plus the column name, which the WHERE builders and
    ''' lookups above strip back to the column. Renaming a parameter here breaks that mapping.
    ''' </summary>
    Friend Shared Function ParamID(ByVal intID As Integer) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter() With {.ParameterName = "@ID", .SqlDbType = SqlDbType.Int, .Value = intID}
    End Function

    Friend Shared Function ParamNumber(ByVal intNumber As Integer) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter() With {.ParameterName = "@Number", .SqlDbType = SqlDbType.Int, .Value = intNumber}
    End Function

    Friend Shared Function ParamDateCreated(ByVal dtDateCreated As DateTime) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter() With {.ParameterName = "@DateCreated", .SqlDbType = SqlDbType.DateTime2, .Value = dtDateCreated}
    End Function

    ''' <summary>
    ''' A Nothing argument becomes DBNull.Value so that an insert or update can store NULL. FillLike
    ''' turns it into an equality test, and the Lookup functions reject it.
    ''' </summary>
    Friend Shared Function ParamDateIssued(ByVal dtDateIssued As Nullable(Of DateTime)) As SqlClient.SqlParameter
        Dim spDateIssued As New SqlClient.SqlParameter With {.ParameterName = "@DateIssued", .SqlDbType = SqlDbType.DateTime2}
        If dtDateIssued Is Nothing Then
            spDateIssued.Value = DBNull.Value
        Else
            spDateIssued.Value = dtDateIssued
        End If
        Return spDateIssued
    End Function

    Friend Shared Function ParamDateExpires(ByVal dtDateExpires As DateTime) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter() With {.ParameterName = "@DateExpires", .SqlDbType = SqlDbType.DateTime2, .Value = dtDateExpires}
    End Function

    Friend Shared Function ParamCreatedBy(ByVal intCreatedBy As Integer) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter() With {.ParameterName = "@CreatedBy", .SqlDbType = SqlDbType.Int, .Value = intCreatedBy}
    End Function

    ''' <summary>
    ''' Follows the same Nothing-to-DBNull rule as ParamDateIssued, with an Int type.
    ''' </summary>
    Friend Shared Function ParamIssuedBy(ByVal intIssuedBy As Nullable(Of Integer)) As SqlClient.SqlParameter
        Dim spIssuedBy As New SqlClient.SqlParameter With {.ParameterName = "@IssuedBy", .SqlDbType = SqlDbType.Int}
        If intIssuedBy Is Nothing Then
            spIssuedBy.Value = DBNull.Value
        Else
            spIssuedBy.Value = intIssuedBy
        End If
        Return spIssuedBy
    End Function

    Friend Shared Function ParamIssuedTo(ByVal intIssuedTo As Nullable(Of Integer)) As SqlClient.SqlParameter
        Dim spIssuedTo As New SqlClient.SqlParameter With {.ParameterName = "@IssuedTo", .SqlDbType = SqlDbType.Int}
        If intIssuedTo Is Nothing Then
            spIssuedTo.Value = DBNull.Value
        Else
            spIssuedTo.Value = intIssuedTo
        End If
        Return spIssuedTo
    End Function

    Friend Shared Function ParamExported(ByVal blnExported As Boolean) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter() With {.ParameterName = "@Exported", .SqlDbType = SqlDbType.Bit, .Value = blnExported}
    End Function

    Friend Shared Function ParamIssued(ByVal blnIssued As Boolean) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter() With {.ParameterName = "@Issued", .SqlDbType = SqlDbType.Bit, .Value = blnIssued}
    End Function

    Friend Shared Function ParamUsed(ByVal blnUsed As Boolean) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter() With {.ParameterName = "@Used", .SqlDbType = SqlDbType.Bit, .Value = blnUsed}
    End Function

    ''' <summary>
    ''' Follows the same Nothing-to-DBNull rule for the nullable DateTime2 column.
    ''' </summary>
    Friend Shared Function ParamDateUsed(ByVal dtDateUsed As Nullable(Of DateTime)) As SqlClient.SqlParameter
        Dim spDateUsed As New SqlClient.SqlParameter With {.ParameterName = "@DateUsed", .SqlDbType = SqlDbType.DateTime2}
        If dtDateUsed Is Nothing Then
            spDateUsed.Value = DBNull.Value
        Else
            spDateUsed.Value = dtDateUsed
        End If
        Return spDateUsed
    End Function

    Friend Shared Function ParamSaleID(ByVal intSaleID As Nullable(Of Integer)) As SqlClient.SqlParameter
        Dim spSaleID As New SqlClient.SqlParameter With {.ParameterName = "@SaleID", .SqlDbType = SqlDbType.Int}
        If intSaleID Is Nothing Then
            spSaleID.Value = DBNull.Value
        Else
            spSaleID.Value = intSaleID
        End If
        Return spSaleID
    End Function

    Friend Shared Function ParamInactive(ByVal blnInactive As Boolean) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter() With {.ParameterName = "@Inactive", .SqlDbType = SqlDbType.Bit, .Value = blnInactive}
    End Function

    Friend Shared Function ParamValue(ByVal decValue As Decimal) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter() With {.ParameterName = "@Value", .SqlDbType = SqlDbType.Decimal, .Value = decValue}
    End Function

    Friend Shared Function ParamNotes(ByVal strNotes As String) As SqlClient.SqlParameter
        ' A plain Notes value still goes through LIKE in FillLike. It matches exactly unless the
        ' text itself holds wildcard characters.
        Return New SqlClient.SqlParameter() With {.ParameterName = "@Notes", .SqlDbType = SqlDbType.NVarChar, .Value = strNotes}
    End Function

    Friend Shared Function LikeParamNotes(ByVal strNotes As String) As SqlClient.SqlParameter
        ' For use with FillLike or FillLikeSort. strNotes passes through EscapeLikeWildcards and
        ' is then wrapped in % on both sides, so Notes matches when it contains the text anywhere.
        Return New SqlClient.SqlParameter() With {.ParameterName = "@Notes", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strNotes) & "%"}
    End Function

#End Region

#End Region

#Region " Classes "

    Partial Friend Class clsDtVouchers
        Inherits TypedTableBase(Of clsDrVouchers)

        ''' <summary>
        ''' One DataColumn reference per Vouchers column, in the same order as the SELECT lists
        ''' above. Each is returned unchanged by its matching read-only Column property below.
        ''' </summary>
        Private m_dcID As DataColumn
        Private m_dcNumber As DataColumn
        Private m_dcDateCreated As DataColumn
        Private m_dcDateIssued As DataColumn
        Private m_dcDateExpires As DataColumn
        Private m_dcCreatedBy As DataColumn
        Private m_dcIssuedBy As DataColumn
        Private m_dcIssuedTo As DataColumn
        Private m_dcExported As DataColumn
        Private m_dcIssued As DataColumn
        Private m_dcUsed As DataColumn
        Private m_dcDateUsed As DataColumn
        Private m_dcSaleID As DataColumn
        Private m_dcInactive As DataColumn
        Private m_dcValue As DataColumn
        Private m_dcNotes As DataColumn

        ''' <summary>
        ''' The table name Vouchers is the name the Fill methods pass to SqlDataAdapter.Fill, so a
        ''' DataSet holding this table receives the fetched rows into it. InitClass runs between
        ''' BeginInit and EndInit.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "Vouchers"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from an untyped table, but no columns or rows.
        ''' CaseSensitive, Locale and Namespace are set only where the source differs from its
        ''' DataSet; otherwise this table keeps following the DataSet's values. table.DataSet must
        ''' not be Nothing, or these comparisons throw.
        ''' </summary>
        Friend Sub New(ByVal table As System.Data.DataTable)
            MyBase.New()
            Me.TableName = table.TableName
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
        ''' Runs when a serialized table is restored. The base constructor rebuilds the table from
        ''' info, and InitVars then runs in place of InitClass.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

#Region " Properties "

        ''' <summary>
        ''' Returns the stored column reference without any lookup. The other Column properties
        ''' follow the same pattern for their own fields.
        ''' </summary>
        Public ReadOnly Property IDColumn() As DataColumn
            Get
                Return m_dcID
            End Get
        End Property

        Public ReadOnly Property NumberColumn() As DataColumn
            Get
                Return m_dcNumber
            End Get
        End Property

        Public ReadOnly Property DateCreatedColumn() As DataColumn
            Get
                Return m_dcDateCreated
            End Get
        End Property

        Public ReadOnly Property DateIssuedColumn() As DataColumn
            Get
                Return m_dcDateIssued
            End Get
        End Property

        Public ReadOnly Property DateExpiresColumn() As DataColumn
            Get
                Return m_dcDateExpires
            End Get
        End Property

        Public ReadOnly Property CreatedByColumn() As DataColumn
            Get
                Return m_dcCreatedBy
            End Get
        End Property

        Public ReadOnly Property IssuedByColumn() As DataColumn
            Get
                Return m_dcIssuedBy
            End Get
        End Property

        Public ReadOnly Property IssuedToColumn() As DataColumn
            Get
                Return m_dcIssuedTo
            End Get
        End Property

        Public ReadOnly Property ExportedColumn() As DataColumn
            Get
                Return m_dcExported
            End Get
        End Property

        Public ReadOnly Property IssuedColumn() As DataColumn
            Get
                Return m_dcIssued
            End Get
        End Property

        Public ReadOnly Property UsedColumn() As DataColumn
            Get
                Return m_dcUsed
            End Get
        End Property

        Public ReadOnly Property DateUsedColumn() As DataColumn
            Get
                Return m_dcDateUsed
            End Get
        End Property

        Public ReadOnly Property SaleIDColumn() As DataColumn
            Get
                Return m_dcSaleID
            End Get
        End Property

        Public ReadOnly Property InactiveColumn() As DataColumn
            Get
                Return m_dcInactive
            End Get
        End Property

        Public ReadOnly Property ValueColumn() As DataColumn
            Get
                Return m_dcValue
            End Get
        End Property

        Public ReadOnly Property NotesColumn() As DataColumn
            Get
                Return m_dcNotes
            End Get
        End Property

        ''' <summary>
        ''' Counts every entry in Rows, including rows marked Deleted that have not yet been
        ''' accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes Rows directly. An index outside 0 to Count - 1 throws, and DirectCast fails if a
        ''' row is not a clsDrVouchers.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrVouchers
            Get
                Return DirectCast(Me.Rows(index), clsDrVouchers)
            End Get
        End Property

#End Region

#Region " Events "

        ''' <summary>
        ''' Four typed events, one for each stage of a row change or deletion, all sharing the
        ''' VouchersRowChangeEventHandler delegate type.
        ''' </summary>
        Public Event VouchersRowChanging As VouchersRowChangeEventHandler
        Public Event VouchersRowChanged As VouchersRowChangeEventHandler
        Public Event VouchersRowDeleting As VouchersRowChangeEventHandler
        Public Event VouchersRowDeleted As VouchersRowChangeEventHandler

#End Region

    End Class

#End Region

End Class
