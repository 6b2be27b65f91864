' Reads and writes rows of the Credits table in SQL Server through ADO.NET, as shared members of a
' partial class. Writes come in two families: full updates that set every non-key column from a
' typed row or from explicit arguments, and partial updates whose SET list is built from
' caller-supplied SqlParameter names. Each write family has one overload on the caller's
' connection alone and one that also runs inside the caller's transaction. Reads open and close
' their own connection from Connection.RalbetoConnectionString, fill a clsRalbetoDtCredits through
' a SqlDataAdapter, and return either the first row or the whole table. Filters follow the same
' name-to-column rule as partial updates, so a parameter "@OrderID" becomes "[OrderID] =
' @OrderID", and every member turns any failure except a thread abort into an ApplicationException
' that keeps the original as its inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbCredits

    ''' <summary>
    ''' Writes all ten non-key columns of one credit from a typed row, matched on the row's
    ''' CreditID. The connection must already be open, because this method neither opens nor closes
    ''' it. Values are copied from the row as they stand, so a DBNull in the row is sent as NULL.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, drRow As clsRalbetoDrCredits)
        Try
            Dim strSQL As String = "UPDATE [Credits] SET" & _
             " [CustomerID] = @CustomerID" & _
             ", [RequestedDate] = @RequestedDate" & _
             ", [CustomerReference] = @CustomerReference" & _
             ", [OrderID] = @OrderID" & _
             ", [CreditReasonID] = @CreditReasonID" & _
             ", [Comment] = @Comment" & _
             ", [Imported] = @Imported" & _
             ", [CompanyID] = @CompanyID" & _
             ", [CreditApproved] = @CreditApproved" & _
             ", [ApprovedByID] = @ApprovedByID" & _
             " WHERE [CreditID] = @CreditID"
            Using cmdTemp As New SqlCommand(strSQL, scConnection)
                ' Each command in this class gives up after 15 seconds, and the resulting timeout
                ' error is wrapped like any other failure.
                cmdTemp.CommandTimeout = 15
                ' Parameters are added by name, so their order here does not have to follow the
                ' order of the placeholders in the SQL text.
                cmdTemp.Parameters.Add("@CreditID", SqlDbType.Int).Value = drRow.Item(FieldNameCreditID)
                cmdTemp.Parameters.Add("@CustomerID", SqlDbType.Int).Value = drRow.Item(FieldNameCustomerID)
                cmdTemp.Parameters.Add("@RequestedDate", SqlDbType.DateTime).Value = drRow.Item(FieldNameRequestedDate)
                cmdTemp.Parameters.Add("@CustomerReference", SqlDbType.VarChar).Value = drRow.Item(FieldNameCustomerReference)
                cmdTemp.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderID)
                cmdTemp.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = drRow.Item(FieldNameCreditReasonID)
                cmdTemp.Parameters.Add("@Comment", SqlDbType.VarChar).Value = drRow.Item(FieldNameComment)
                cmdTemp.Parameters.Add("@Imported", SqlDbType.Bit).Value = drRow.Item(FieldNameImported)
                cmdTemp.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow.Item(FieldNameCompanyID)
                cmdTemp.Parameters.Add("@CreditApproved", SqlDbType.Bit).Value = drRow.Item(FieldNameCreditApproved)
                cmdTemp.Parameters.Add("@ApprovedByID", SqlDbType.Int).Value = drRow.Item(FieldNameApprovedByID)
                ' The affected-row count is discarded, so a CreditID that matches no row updates
                ' nothing and raises no error.
                cmdTemp.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The method name and table are prefixed to the message, and the original exception is
            ' kept as InnerException for diagnosis.
            Throw New ApplicationException("clsRalbetoDbCredits.Update: Error updating record in table ""Credits"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Update(scConnection As SqlConnection, intCreditID As Integer, ParamArray aspParams() As SqlParameter)
        Dim lstUpdates As New List(Of String)
        Try
            For Each spTemp As SqlParameter In aspParams
                ' A name without the leading "@" would produce a column reference with no matching
                ' placeholder, so it is rejected before any SQL is built. The rejection is then
                ' wrapped by the outer handler.
                If spTemp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spTemp.ParameterName)
                ' With no parameters, this list stays empty and the statement becomes "SET
                ' WHERE". The server rejects that as a syntax error, which surfaces as the wrapped
                ' ApplicationException.
                lstUpdates.Add("[" & spTemp.ParameterName.TrimStart("@"c) & "] = " & spTemp.ParameterName)
            Next
            Dim strSQL As String = "UPDATE [Credits] SET " & String.Join(", ", lstUpdates.ToArray) & " WHERE [CreditID] = @CreditID"
            Using cmdTemp As New SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 15
                cmdTemp.Parameters.Add("@CreditID", SqlDbType.Int).Value = intCreditID
                ' The caller's own SqlParameter objects are attached to this command, so their
                ' declared types and sizes are used unchanged.
                cmdTemp.Parameters.AddRange(aspParams)
                cmdTemp.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.Update: Error updating record in table ""Credits"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Full update from explicit values, run inside the caller's transaction. Each Nullable
    ''' argument that holds Nothing is written as SQL NULL. The other arguments are sent as given.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, intCreditID As Integer, intCustomerID As Integer, dtRequestedDate As DateTime, strCustomerReference As String, intOrderID As Integer, intCreditReasonID As Nullable(Of Integer), strComment As String, blnImported As Boolean, intCompanyID As Nullable(Of Integer), blnCreditApproved As Nullable(Of Boolean), intApprovedByID As Nullable(Of Integer))
        Try
            Dim strSQL As String = "UPDATE [Credits] SET" & _
             " [CustomerID] = @CustomerID" & _
             ", [RequestedDate] = @RequestedDate" & _
             ", [CustomerReference] = @CustomerReference" & _
             ", [OrderID] = @OrderID" & _
             ", [CreditReasonID] = @CreditReasonID" & _
             ", [Comment] = @Comment" & _
             ", [Imported] = @Imported" & _
             ", [CompanyID] = @CompanyID" & _
             ", [CreditApproved] = @CreditApproved" & _
             ", [ApprovedByID] = @ApprovedByID" & _
             " WHERE [CreditID] = @CreditID"
            ' Passing the transaction is required when the connection has a pending local
            ' transaction, because ADO.NET refuses to execute a command on such a connection
            ' without it. Committing or rolling back is left to the caller.
            Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 15
                cmdTemp.Parameters.Add("@CreditID", SqlDbType.Int).Value = intCreditID
                cmdTemp.Parameters.Add("@CustomerID", SqlDbType.Int).Value = intCustomerID
                cmdTemp.Parameters.Add("@RequestedDate", SqlDbType.DateTime).Value = dtRequestedDate
                cmdTemp.Parameters.Add("@CustomerReference", SqlDbType.VarChar).Value = strCustomerReference
                cmdTemp.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                ' A parameter whose Value is Nothing is treated by SqlClient as not supplied, and
                ' the query fails. Nothing is therefore swapped for DBNull.Value here and for the
                ' other three nullable columns below.
                If intCreditReasonID Is Nothing Then
                    cmdTemp.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = intCreditReasonID
                End If
                cmdTemp.Parameters.Add("@Comment", SqlDbType.VarChar).Value = strComment
                cmdTemp.Parameters.Add("@Imported", SqlDbType.Bit).Value = blnImported
                If intCompanyID Is Nothing Then
                    cmdTemp.Parameters.Add("@CompanyID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
                End If
                If blnCreditApproved Is Nothing Then
                    cmdTemp.Parameters.Add("@CreditApproved", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@CreditApproved", SqlDbType.Bit).Value = blnCreditApproved
                End If
                If intApprovedByID Is Nothing Then
                    cmdTemp.Parameters.Add("@ApprovedByID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@ApprovedByID", SqlDbType.Int).Value = intApprovedByID
                End If
                cmdTemp.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.Update: Error updating record in table ""Credits"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same typed-row update as the first overload, but enlisted in the caller's transaction so
    ''' that it commits or rolls back together with the caller's other commands.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsRalbetoDrCredits)
        Try
            Dim strSQL As String = "UPDATE [Credits] SET" & _
             " [CustomerID] = @CustomerID" & _
             ", [RequestedDate] = @RequestedDate" & _
             ", [CustomerReference] = @CustomerReference" & _
             ", [OrderID] = @OrderID" & _
             ", [CreditReasonID] = @CreditReasonID" & _
             ", [Comment] = @Comment" & _
             ", [Imported] = @Imported" & _
             ", [CompanyID] = @CompanyID" & _
             ", [CreditApproved] = @CreditApproved" & _
             ", [ApprovedByID] = @ApprovedByID" & _
             " WHERE [CreditID] = @CreditID"
            Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 15
                cmdTemp.Parameters.Add("@CreditID", SqlDbType.Int).Value = drRow.Item(FieldNameCreditID)
                cmdTemp.Parameters.Add("@CustomerID", SqlDbType.Int).Value = drRow.Item(FieldNameCustomerID)
                cmdTemp.Parameters.Add("@RequestedDate", SqlDbType.DateTime).Value = drRow.Item(FieldNameRequestedDate)
                cmdTemp.Parameters.Add("@CustomerReference", SqlDbType.VarChar).Value = drRow.Item(FieldNameCustomerReference)
                cmdTemp.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderID)
                cmdTemp.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = drRow.Item(FieldNameCreditReasonID)
                cmdTemp.Parameters.Add("@Comment", SqlDbType.VarChar).Value = drRow.Item(FieldNameComment)
                cmdTemp.Parameters.Add("@Imported", SqlDbType.Bit).Value = drRow.Item(FieldNameImported)
                cmdTemp.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow.Item(FieldNameCompanyID)
                cmdTemp.Parameters.Add("@CreditApproved", SqlDbType.Bit).Value = drRow.Item(FieldNameCreditApproved)
                cmdTemp.Parameters.Add("@ApprovedByID", SqlDbType.Int).Value = drRow.Item(FieldNameApprovedByID)
                cmdTemp.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.Update: Error updating record in table ""Credits"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional form of the partial update: it uses the same rule for turning parameter names
    ''' into columns and has the same failure when no parameters are given.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, intCreditID As Integer, ParamArray aspParams() As SqlParameter)
        Dim lstUpdates As New List(Of String)
        Try
            For Each spTemp As SqlParameter In aspParams
                If spTemp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spTemp.ParameterName)
                lstUpdates.Add("[" & spTemp.ParameterName.TrimStart("@"c) & "] = " & spTemp.ParameterName)
            Next
            Dim strSQL As String = "UPDATE [Credits] SET " & String.Join(", ", lstUpdates.ToArray) & " WHERE [CreditID] = @CreditID"
            Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 15
                cmdTemp.Parameters.Add("@CreditID", SqlDbType.Int).Value = intCreditID
                cmdTemp.Parameters.AddRange(aspParams)
                cmdTemp.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.Update: Error updating record in table ""Credits"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the whole table and returns only its first row, or Nothing when the table is empty.
    ''' With no ORDER BY, which row comes first is left to the server.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsRalbetoDrCredits
        Dim drCredits As clsRalbetoDrCredits = Nothing
        Try
            Dim strSQL As String = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"
            ' Unlike the updates, every read opens a fresh connection and closes it before
            ' returning, so callers need no connection of their own.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdTemp As New SqlCommand(strSQL, scConnection)
                    cmdTemp.CommandTimeout = 15
                    Using daTemp As New SqlDataAdapter(cmdTemp)
                        Using dtTemp As New clsRalbetoDtCredits
                            daTemp.Fill(dtTemp)
                            ' Assigning Rows(0) relies on the filled table producing
                            ' clsRalbetoDrCredits rows. The returned row still refers to dtTemp
                            ' through its Table property.
                            If (dtTemp.Rows.Count > 0) Then drCredits = dtTemp.Rows(0)
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataRow: Error retrieving data from table ""Credits"": " & ex.Message, ex)
        End Try
        Return drCredits
    End Function

    ''' <summary>
    ''' Returns the first row matching every given parameter by equality, or Nothing when no row
    ''' matches. With no parameters, no WHERE clause is added and this behaves like the
    ''' parameterless overload.
    ''' </summary>
    Friend Shared Function GetDataRow(ParamArray aspParams() As SqlParameter) As clsRalbetoDrCredits
        Dim drCredits As clsRalbetoDrCredits = Nothing
        Try
            Dim lstCriteria As New List(Of String)
            Dim strSQL As String = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"
            For Each spTemp As SqlParameter In aspParams
                If spTemp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spTemp.ParameterName)
                ' Trim removes "@" from both ends of the name, whereas the updates use TrimStart.
                ' For example, "@CustomerID" becomes "[CustomerID] = @CustomerID".
                lstCriteria.Add("[" & spTemp.ParameterName.Trim("@"c) & "] = " & spTemp.ParameterName)
            Next
            ' Criteria are combined with AND. For example, @CustomerID = 5 and @Imported = False
            ' give "WHERE [CustomerID] = @CustomerID AND [Imported] = @Imported".
            If lstCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdTemp As New SqlCommand(strSQL, scConnection)
                    cmdTemp.CommandTimeout = 15
                    ' The same parameter objects whose names produced the WHERE text supply its
                    ' values, so each placeholder has a matching parameter.
                    cmdTemp.Parameters.AddRange(aspParams)
                    Using daTemp As New SqlDataAdapter(cmdTemp)
                        Using dtTemp As New clsRalbetoDtCredits
                            daTemp.Fill(dtTemp)
                            If (dtTemp.Rows.Count > 0) Then drCredits = dtTemp.Rows(0)
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataRow: Error retrieving data from table ""Credits"": " & ex.Message, ex)
        End Try
        Return drCredits
    End Function

    Friend Shared Function GetDataRowLike(ParamArray aspParams() As SqlParameter) As clsRalbetoDrCredits
        Dim drCredits As clsRalbetoDrCredits = Nothing
        Try
            Dim lstCriteria As New List(Of String)
            Dim strSQL As String = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"
            For Each spTemp As SqlParameter In aspParams
                If spTemp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spTemp.ParameterName)
                ' Only a value whose runtime type is String takes the LIKE branch. DBNull,
                ' Nothing, numbers and dates fall through to "=".
                If TypeOf spTemp.Value Is String Then
                    lstCriteria.Add("[" & spTemp.ParameterName.Trim("@"c) & "] LIKE " & spTemp.ParameterName)
                Else
                    lstCriteria.Add("[" & spTemp.ParameterName.Trim("@"c) & "] = " & spTemp.ParameterName)
                End If
            Next
            If lstCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdTemp As New SqlCommand(strSQL, scConnection)
                    cmdTemp.CommandTimeout = 15
                    cmdTemp.Parameters.AddRange(aspParams)
                    Using daTemp As New SqlDataAdapter(cmdTemp)
                        Using dtTemp As New clsRalbetoDtCredits
                            daTemp.Fill(dtTemp)
                            If (dtTemp.Rows.Count > 0) Then drCredits = dtTemp.Rows(0)
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataRow: Error retrieving data from table ""Credits"": " & ex.Message, ex)
        End Try
        Return drCredits
    End Function

    ''' <summary>
    ''' Looks up a single credit by its key and returns Nothing when no row has that CreditID.
    ''' </summary>
    Friend Shared Function GetDataRow(intCreditID As Integer) As clsRalbetoDrCredits
        Dim drCredits As clsRalbetoDrCredits = Nothing
        Try
            Dim strSQL As String = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits] WHERE [CreditID] = @CreditID"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdTemp As New SqlCommand(strSQL, scConnection)
                    cmdTemp.CommandTimeout = 15
                    ' AddWithValue infers the SQL type from the Integer argument, which gives an
                    ' int parameter.
                    cmdTemp.Parameters.AddWithValue("@CreditID", intCreditID)
                    Using daTemp As New SqlDataAdapter(cmdTemp)
                        Using dtTemp As New clsRalbetoDtCredits
                            daTemp.Fill(dtTemp)
                            If (dtTemp.Rows.Count > 0) Then drCredits = dtTemp.Rows(0)
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataRow: Error retrieving data from table ""Credits"": " & ex.Message, ex)
        End Try
        Return drCredits
    End Function

    ''' <summary>
    ''' Returns every row of the table. When the table is empty, an empty table is returned rather
    ''' than Nothing, and disposing the result is left to the caller.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsRalbetoDtCredits
        Dim dtCredits As clsRalbetoDtCredits
        Try
            Dim strSQL As String = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdTemp As New SqlCommand(strSQL, scConnection)
                    cmdTemp.CommandTimeout = 15
                    Using daTemp As New SqlDataAdapter(cmdTemp)
                        ' The table is created inside the Using blocks but not disposed by them,
                        ' so it outlives the connection and adapter. On failure the exception
                        ' propagates and nothing is returned.
                        dtCredits = New clsRalbetoDtCredits
                        daTemp.Fill(dtCredits)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataTable: Error retrieving data from table ""Credits"": " & ex.Message, ex)
        End Try
        Return dtCredits
    End Function

    ''' <summary>
    ''' Returns all rows ordered by caller-supplied column text, which is checked against
    ''' SortListOrBlankPattern before it reaches the SQL.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String) As clsRalbetoDtCredits
        Dim dtCredits As clsRalbetoDtCredits
        Try
            ' Only column names, each with an optional ASC or DESC, are allowed. For
            ' example, "[RequestedDate] DESC, CreditID" passes, while parentheses, quotes,
            ' semicolons and hyphens are rejected. Nothing is checked as an empty string.
            If Not Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' Column names cannot be sent as SqlParameters, so the sort text is concatenated into
            ' the statement. Only the checked string is passed to OrderByTerm.
            Dim strSQL As String = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits] ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdTemp As New SqlCommand(strSQL, scConnection)
                    cmdTemp.CommandTimeout = 15
                    Using daTemp As New SqlDataAdapter(cmdTemp)
                        dtCredits = New clsRalbetoDtCredits
                        daTemp.Fill(dtCredits)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataTable: Error retrieving data from table ""Credits"": " & ex.Message, ex)
        End Try
        Return dtCredits
    End Function

    ''' <summary>
    ''' Returns all rows matching every given parameter by equality and builds its WHERE clause the
    ''' same way as the filtered GetDataRow. With no parameters it returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ParamArray aspParams() As SqlParameter) As clsRalbetoDtCredits
        Dim dtCredits As clsRalbetoDtCredits
        Try
            Dim lstCriteria As New List(Of String)
            Dim strSQL As String = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"
            For Each spTemp As SqlParameter In aspParams
                If spTemp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spTemp.ParameterName)
                ' A parameter whose Value is DBNull produces "= NULL", which is never true in SQL,
                ' so such a filter yields an empty table rather than rows where the column is
                ' NULL.
                lstCriteria.Add("[" & spTemp.ParameterName.Trim("@"c) & "] = " & spTemp.ParameterName)
            Next
            If lstCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdTemp As New SqlCommand(strSQL, scConnection)
                    cmdTemp.CommandTimeout = 15
                    cmdTemp.Parameters.AddRange(aspParams)
                    Using daTemp As New SqlDataAdapter(cmdTemp)
                        dtCredits = New clsRalbetoDtCredits
                        daTemp.Fill(dtCredits)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.GetDataTable: Error retrieving data from table ""Credits"": " & ex.Message, ex)
        End Try
        Return dtCredits
    End Function

End Class
