Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCredits

#Region " Fill Methods "

    ''' <summary>
    ''' Fills the given dataset with all columns and rows from the Credits table.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill.</param>
    ''' <param name="strOrderBy">Row sort.</param>
    ''' <param name="scConnection">SqlConnection to use.</param>
    ''' <param name="stTransaction">SqlTransaction to use.</param>
    ''' <remarks>
    ''' The rows are written to the dataset table called "Credits". If this table does not exist yet, it is added.
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            ' strOrderBy is appended as is and must be valid ORDER BY text, such as
            ' "[RequestedDate] DESC".
            Dim strSQL As String = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits] ORDER BY " & OrderByTerm(strOrderBy)
            ' When scConnection has a pending transaction, stTransaction must be that
            ' transaction, or SqlClient rejects the command.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds. A query that runs longer raises a SqlException,
                ' which reaches callers wrapped in ApplicationException.
                scCommand.CommandTimeout = 15
                Using da As New SqlDataAdapter(scCommand)
                    ' Fill appends to any rows already in the "Credits" table. Rows are merged
                    ' by key only when that table has a primary key; otherwise repeated fills
                    ' add duplicates. Fill opens a closed connection and closes it again, and
                    ' leaves an open one open.
                    da.Fill(dsDataSet, "Credits")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged instead of being wrapped in
            ' ApplicationException like every other error below.
            Throw
        Catch ex As Exception
            ' The original exception, for example a SqlException with its error number, is
            ' kept as the inner exception. At this level callers only see
            ' ApplicationException.
            Throw New ApplicationException("clsRalbetoDbCredits.Fill: Error retrieving data from table ""Credits"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the given dataset with all columns and only those rows from the Credits table which meet the given condition.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill.</param>
    ''' <param name="scConnection">SqlConnection to use.</param>
    ''' <param name="stTransaction">SqlTransaction to use.</param>
    ''' <param name="aspParams">Conditions that must be met to include the row in the table.</param>
    ''' <remarks>
    ''' The rows are written to the dataset table called "Credits". If this table does not exist yet, it is added.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstSqlWhere As New List(Of String)

            'Build SQL (fully delimit fields to protect vs. reserved words and invalid chars)
            strSQL = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            'Build WHERE Clause
            For Each aspParam In aspParams
                ' This check protects the name-to-column mapping below. A name without '@'
                ' throws before any SQL is built or sent.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The column name is the parameter name without its '@', so "@CustomerID"
                ' yields "[CustomerID] = @CustomerID". Trim strips every leading and trailing
                ' '@'. Parameter names must therefore match Credits column names exactly.
                lstSqlWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            ' With no parameters no WHERE clause is added, and every row of Credits is loaded.
            If lstSqlWhere.Count > 0 Then
                strSQL &= " WHERE " & String.Join(" AND ", lstSqlWhere.ToArray())
            End If

            'Create SqlCommand
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' AddRange attaches the caller's own parameter objects. A SqlParameter can
                ' belong to only one command's collection at a time, so each call needs fresh
                ' objects from the factory methods.
                scCommand.Parameters.AddRange(aspParams)

                'Fill table within dataset
                Using da As New SqlDataAdapter(scCommand)
                    da.Fill(dsDataSet, "Credits")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.Fill: Error retrieving data from table ""Credits"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the given dataset with all columns and only those rows from the Credits table which meet the given condition.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill.</param>
    ''' <param name="scConnection">SqlConnection to use.</param>
    ''' <param name="stTransaction">SqlTransaction to use.</param>
    ''' <param name="strOrderBy">Row sort.</param>
    ''' <param name="aspParams">Conditions that must be met to include the row in the table.</param>
    ''' <remarks>
    ''' The rows are written to the dataset table called "Credits". If this table does not exist yet, it is added.
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' strOrderBy is appended as is after the WHERE clause.
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstSqlWhere As New List(Of String)

            'Build SQL (fully delimit fields to protect vs. reserved words and invalid chars)
            strSQL = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            'Build WHERE Clause
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                lstSqlWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If lstSqlWhere.Count > 0 Then
                strSQL &= " WHERE " & String.Join(" AND ", lstSqlWhere.ToArray())
            End If

            'Sort
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create SqlCommand
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                'Fill table within dataset
                Using da As New SqlDataAdapter(scCommand)
                    da.Fill(dsDataSet, "Credits")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.Fill: Error retrieving data from table ""Credits"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the given dataset with all columns and only those rows from the Credits table which meet the given condition.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill.</param>
    ''' <param name="scConnection">SqlConnection to use.</param>
    ''' <param name="stTransaction">SqlTransaction to use.</param>
    ''' <param name="aspParams">Conditions that must be met to include the row in the table.</param>
    ''' <remarks>
    ''' The rows are written to the dataset table called "Credits". If this table does not exist yet, it is added.
    ''' </remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstSqlWhere As New List(Of String)

            'Build SQL (fully delimit fields to protect vs. reserved words and invalid chars)
            strSQL = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            'Build WHERE Clause
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    ' LIKE is used only when the value is a String; all other types still
                    ' compare with '='. The wildcards come from the LikeParam factories. A
                    ' plain string parameter without % behaves like an exact match.
                    lstSqlWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstSqlWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstSqlWhere.Count > 0 Then
                strSQL &= " WHERE " & String.Join(" AND ", lstSqlWhere.ToArray())
            End If

            'Create SqlCommand
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                'Fill table within dataset
                Using da As New SqlDataAdapter(scCommand)
                    da.Fill(dsDataSet, "Credits")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.Fill: Error retrieving data from table ""Credits"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the given dataset with all columns and only those rows from the Credits table which meet the given condition.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill.</param>
    ''' <param name="scConnection">SqlConnection to use.</param>
    ''' <param name="stTransaction">SqlTransaction to use.</param>
    ''' <param name="strOrderBy">Row sort.</param>
    ''' <param name="aspParams">Conditions that must be met to include the row in the table.</param>
    ''' <remarks>
    ''' The rows are written to the dataset table called "Credits". If this table does not exist yet, it is added.
    ''' </remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstSqlWhere As New List(Of String)

            'Build SQL (fully delimit fields to protect vs. reserved words and invalid chars)
            strSQL = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            'Build WHERE Clause
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' As in FillLike, only String values get LIKE. The ORDER BY text is appended
                ' after the whole WHERE clause.
                If TypeOf aspParam.Value Is String Then
                    lstSqlWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstSqlWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstSqlWhere.Count > 0 Then
                strSQL &= " WHERE " & String.Join(" AND ", lstSqlWhere.ToArray())
            End If

            'Sort
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create SqlCommand
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                'Fill table within dataset
                Using da As New SqlDataAdapter(scCommand)
                    da.Fill(dsDataSet, "Credits")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.Fill: Error retrieving data from table ""Credits"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region " Primary Key Fill Methods "

    ''' <summary>
    ''' Fills the given dataset with the row from the Credits table which matches the given primary key.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill.</param>
    ''' <param name="scConnection">SqlConnection to use.</param>
    ''' <param name="stTransaction">SqlTransaction to use.</param>
    ''' <param name="intCreditID">Primary key value.</param>
    ''' <remarks>
    ''' The row is written to the dataset table called "Credits". If this table does not exist yet, it is added.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intCreditID As Integer)
        Try
            ' The key is bound through AddWithValue, which infers Int from the Integer
            ' argument. At most one row is expected because CreditID is the primary key.
            Dim strSQL As String = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits] WHERE [CreditID] = @CreditID"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@CreditID", intCreditID)
                Using da As New SqlDataAdapter(scCommand)
                    da.Fill(dsDataSet, "Credits")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.Fill: Error retrieving data from table ""Credits"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region " Delete Methods "

    ''' <summary>
    ''' Deletes rows in the Credits table which match the given primary key.
    ''' </summary>
    ''' <param name="intCreditID">Primary key value.</param>
    Friend Shared Sub Delete(ByVal intCreditID As Integer)
        Try
            Dim strSQL As String = "DELETE FROM [Credits] WHERE [CreditID] = @CreditID"
            ' This overload uses its own connection and no transaction. The delete therefore
            ' commits at once and is not part of any transaction the caller holds.
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@CreditID", intCreditID)
                    ' A CreditID that does not exist affects no rows and raises no error.
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.Delete: Error deleting data from table ""Credits"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the rows in the Credits matching given parameters.
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameter objects defining the rows to delete.</param>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstSqlWhere As New List(Of String)

            'Build SQL
            strSQL = "DELETE FROM [Credits]"
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' The connection is opened before the parameter names are checked. If a name
                ' is rejected, Using still closes the connection.
                scConnection.Open()

                For Each aspParam In aspParams
                    If Not aspParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                    End If
                    lstSqlWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                Next
                ' With no parameters no WHERE clause is added, so every row of Credits is
                ' deleted.
                If lstSqlWhere.Count > 0 Then
                    strSQL &= " WHERE " & String.Join(" AND ", lstSqlWhere.ToArray())
                End If

                'Create SqlCommand
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.Delete: Error deleting data from table ""Credits"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes rows in the Credits table which match the given primary key.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to use.</param>
    ''' <param name="intCreditID">Primary key value.</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intCreditID As Integer)
        ' scConnection must already be open, since ExecuteNonQuery does not open it. Because
        ' no transaction is passed, this fails if scConnection has a pending local
        ' transaction.
        Try
            Dim strSQL As String = "DELETE FROM [Credits] WHERE [CreditID] = @CreditID"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@CreditID", intCreditID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.Delete: Error deleting data from table ""Credits"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the rows in the Credits matching given parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to use.</param>
    ''' <param name="aspParams">Array of SqlParameter objects defining the rows to delete.</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' scConnection must already be open and must have no pending transaction. The
        ' parameters follow the same naming rule as the Fill methods.
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstSqlWhere As New List(Of String)

            'Build SQL
            strSQL = "DELETE FROM [Credits]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                lstSqlWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            ' With no parameters no WHERE clause is added, so every row of Credits is deleted.
            If lstSqlWhere.Count > 0 Then
                strSQL &= " WHERE " & String.Join(" AND ", lstSqlWhere.ToArray())
            End If

            'Create SqlCommand
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.Delete: Error deleting data from table ""Credits"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes rows in the Credits table which match the given primary key.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to use.</param>
    ''' <param name="stTransaction">SqlTransaction to use.</param>
    ''' <param name="intCreditID">Primary key value.</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intCreditID As Integer)
        ' stTransaction must belong to scConnection. The delete is undone if the caller rolls
        ' that transaction back.
        Try
            Dim strSQL As String = "DELETE FROM [Credits] WHERE [CreditID] = @CreditID"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@CreditID", intCreditID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.Delete: Error deleting data from table ""Credits"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the rows in the Credits matching given parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to use.</param>
    ''' <param name="stTransaction">SqlTransaction to use.</param>
    ''' <param name="aspParams">Array of SqlParameter objects defining the rows to delete.</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' The rows are removed inside stTransaction, so the delete stays invisible to other
        ' connections until the caller commits, depending on their isolation level.
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstSqlWhere As New List(Of String)

            'Build SQL
            strSQL = "DELETE FROM [Credits]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                lstSqlWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            ' With no parameters no WHERE clause is added, so every row of Credits is deleted.
            If lstSqlWhere.Count > 0 Then
                strSQL &= " WHERE " & String.Join(" AND ", lstSqlWhere.ToArray())
            End If

            'Create SqlCommand
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.Delete: Error deleting data from table ""Credits"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region " LookupDataRowFromTable/LookupDataTableFromTable "

    ''' <summary>
    ''' Searches an existing Credits table in memory, looking for the first row which matches the given condition.
    ''' </summary>
    ''' <param name="dtTable">Credits DataTable from in-memory DataSet.</param>
    ''' <param name="aspParams">Conditions that must be met to return the row. Use column names without brackets.</param>
    ''' <returns>Matching clsRalbetoDrCredits row or Nothing if not found.</returns>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDbCredits.clsRalbetoDtCredits, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbCredits.clsRalbetoDrCredits
        Dim aspRows() As clsRalbetoDbCredits.clsRalbetoDrCredits
        Dim lstParams As New List(Of String)

        Try
            For Each aspParam As SqlParameter In aspParams

                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                'Add quotes and write param into filter
                If TypeOf aspParam.Value Is String Then
                    ' The String test comes before IsNumeric because IsNumeric also accepts
                    ' numeric text such as "42", which would otherwise be written unquoted.
                    ' Strings are quoted for the DataTable filter with embedded single quotes
                    ' doubled, so O'Brien becomes CustomerReference = 'O''Brien'.
                    lstParams.Add(aspParam.ParameterName.Substring(1) & " = '" & DirectCast(aspParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf aspParam.Value Is Boolean Then
                    ' Concatenating a Boolean writes True or False, which the DataTable filter
                    ' syntax accepts.
                    lstParams.Add(aspParam.ParameterName.Substring(1) & " = " & CType(aspParam.Value, Boolean))
                ElseIf TypeOf aspParam.Value Is Date Then
                    lstParams.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
                ElseIf IsNumeric(aspParam.Value) Then
                    ' The invariant number format always writes a period as the decimal
                    ' separator, as the filter syntax expects, so 2.5 stays 2.5 under a
                    ' culture that would print 2,5.
                    lstParams.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
                ElseIf TypeOf aspParam.Value Is System.Guid Then
                    lstParams.Add(aspParam.ParameterName.Substring(1) & " = '" & CType(aspParam.Value, System.Guid).ToString() & "'")
                Else
                    ' DBNull.Value matches none of the branches above, so a nullable field
                    ' whose factory produced DBNull ends up in this exception. A Value of
                    ' Nothing fails earlier, on GetType, and is reported through the outer
                    ' catch.
                    Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType().ToString() & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
                End If

            Next

            'Lookup and return first matching row, if any found
            aspRows = dtTable.Select(String.Join(" AND ", lstParams.ToArray()))
            ' With no parameters the filter is an empty string, which Select treats as no
            ' filter, so the first row of the whole table is returned.
            If aspRows Is Nothing OrElse aspRows.Length = 0 Then
                Return Nothing
            Else
                Return aspRows(0)
            End If

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.LookupDataRowFromTable: Error filtering data in table ""Credits"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Searches an existing Credits table in memory, looking for rows which matches the given condition.
    ''' </summary>
    ''' <param name="dtTable">Credits DataTable from in-memory DataSet.</param>
    ''' <param name="aspParams">Conditions that must be met to return the row. Use column names without brackets.</param>
    ''' <returns>New clsRalbetoDtCredits table holding the matching rows; empty if nothing matched the condition.</returns>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDbCredits.clsRalbetoDtCredits, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbCredits.clsRalbetoDtCredits
        Dim aspParam As SqlParameter
        Dim aspRows() As clsRalbetoDbCredits.clsRalbetoDrCredits
        Dim aspRow As clsRalbetoDbCredits.clsRalbetoDrCredits
        Dim dtMatch As clsRalbetoDbCredits.clsRalbetoDtCredits
        Dim lstParams As New List(Of String)

        Try
            'Create a new empty table to hold the results
            dtMatch = New clsRalbetoDbCredits.clsRalbetoDtCredits

            For Each aspParam In aspParams

                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                'Add quotes and write filter
                If TypeOf aspParam.Value Is String Then
                    ' Same quoting as in LookupDataRowFromTable. The String branch must stay
                    ' ahead of IsNumeric so that numeric text is still compared as a quoted
                    ' string.
                    lstParams.Add(aspParam.ParameterName.Substring(1) & " = '" & DirectCast(aspParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf aspParam.Value Is Boolean Then
                    lstParams.Add(aspParam.ParameterName.Substring(1) & " = " & CType(aspParam.Value, Boolean))
                ElseIf TypeOf aspParam.Value Is Date Then
                    lstParams.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
                ElseIf IsNumeric(aspParam.Value) Then
                    lstParams.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
                ElseIf TypeOf aspParam.Value Is System.Guid Then
                    lstParams.Add(aspParam.ParameterName.Substring(1) & " = '" & CType(aspParam.Value, System.Guid).ToString() & "'")
                Else
                    ' As in LookupDataRowFromTable, DBNull.Value lands here and Nothing fails
                    ' on GetType. Nullable fields without a value cannot be searched in
                    ' memory.
                    Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType().ToString() & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
                End If

            Next

            'Lookup and add matching rows, if any found
            aspRows = dtTable.Select(String.Join(" AND ", lstParams.ToArray()))
            ' With no parameters every row of dtTable is copied. ImportRow copies the values
            ' and row state into dtMatch, so edits to the result leave dtTable unchanged.
            If Not aspRows Is Nothing Then
                For Each aspRow In aspRows
                    dtMatch.ImportRow(aspRow)
                Next
            End If

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCredits.LookupDataTableFromTable: Error filtering data in table ""Credits"": " & ex.Message, ex)
        End Try

        'Return the matching rows
        Return dtMatch

    End Function

#End Region

#Region " SqlParameter Factory Methods "

    ''' <summary>
    ''' Each factory names the parameter "@" plus the Credits column name. The WHERE builders
    ''' and lookups rely on that name to map the parameter back to its column.
    ''' </summary>
    Friend Shared Function ParamCreditID(ByVal intCreditID As Integer) As SqlParameter
        Dim sprmParam As New SqlParameter

        sprmParam.ParameterName = "@CreditID"
        sprmParam.SqlDbType = SqlDbType.Int
        sprmParam.Value = intCreditID

        Return sprmParam
    End Function

    Friend Shared Function ParamCustomerID(ByVal intCustomerID As Integer) As SqlParameter
        Dim sprmParam As New SqlParameter

        sprmParam.ParameterName = "@CustomerID"
        sprmParam.SqlDbType = SqlDbType.Int
        sprmParam.Value = intCustomerID

        Return sprmParam
    End Function

    Friend Shared Function ParamRequestedDate(ByVal dtRequestedDate As Date) As SqlParameter
        Dim sprmParam As New SqlParameter

        sprmParam.ParameterName = "@RequestedDate"
        ' Date.MinValue and any other value below the SQL DateTime range are accepted here but
        ' fail when the command runs.
        sprmParam.SqlDbType = SqlDbType.DateTime
        sprmParam.Value = dtRequestedDate

        Return sprmParam
    End Function

    Friend Shared Function ParamCustomerReference(ByVal strCustomerReference As String) As SqlParameter
        Dim sprmParam As New SqlParameter

        sprmParam.ParameterName = "@CustomerReference"
        sprmParam.SqlDbType = SqlDbType.VarChar
        ' Size is left unset, so SqlClient takes it from the value. A Nothing string leaves
        ' Value as Nothing rather than DBNull.Value. SqlClient then treats the parameter as
        ' not supplied, and the command fails.
        sprmParam.Value = strCustomerReference

        Return sprmParam
    End Function

    Friend Shared Function LikeParamCustomerReference(ByVal strCustomerReference As String) As SqlParameter
        Dim sprmParam As New SqlParameter

        sprmParam.ParameterName = "@CustomerReference"
        sprmParam.SqlDbType = SqlDbType.VarChar
        ' The text is wrapped in % wildcards, and each literal %, _ or [ is bracketed so it
        ' matches only itself: "10%" becomes "%10[%]%". A Nothing argument throws on Replace.
        sprmParam.Value = "%" & EscapeLikeWildcards(strCustomerReference) & "%"

        Return sprmParam
    End Function


    Friend Shared Function ParamOrderID(ByVal intOrderID As Integer) As SqlParameter
        Dim sprmParam As New SqlParameter

        sprmParam.ParameterName = "@OrderID"
        sprmParam.SqlDbType = SqlDbType.Int
        sprmParam.Value = intOrderID

        Return sprmParam
    End Function

    Friend Shared Function ParamCreditReasonID(ByVal intCreditReasonID As Integer?) As SqlParameter
        Dim sprmParam As New SqlParameter

        sprmParam.ParameterName = "@CreditReasonID"
        sprmParam.SqlDbType = SqlDbType.Int
        ' A missing value becomes DBNull.Value, which is sent as SQL NULL. In the WHERE
        ' builders this yields "= @CreditReasonID", and under the default ANSI_NULLS setting
        ' that matches no row. A present value is boxed as a plain Integer, so the lookup
        ' methods take their numeric branch.
        If Not intCreditReasonID.HasValue Then
            sprmParam.Value = DBNull.Value
        Else
            sprmParam.Value = intCreditReasonID
        End If

        Return sprmParam
    End Function

    Friend Shared Function ParamComment(ByVal strComment As String) As SqlParameter
        Dim sprmParam As New SqlParameter

        sprmParam.ParameterName = "@Comment"
        sprmParam.SqlDbType = SqlDbType.VarChar
        sprmParam.Value = strComment

        Return sprmParam
    End Function

    Friend Shared Function LikeParamComment(ByVal strComment As String) As SqlParameter
        Dim sprmParam As New SqlParameter

        sprmParam.ParameterName = "@Comment"
        sprmParam.SqlDbType = SqlDbType.VarChar
        ' Same wrapping as LikeParamCustomerReference: "5%" becomes "%5[%]%". A Nothing
        ' argument throws on Replace.
        sprmParam.Value = "%" & EscapeLikeWildcards(strComment) & "%"

        Return sprmParam
    End Function


    Friend Shared Function ParamImported(ByVal blnImported As Boolean) As SqlParameter
        Dim sprmParam As New SqlParameter

        sprmParam.ParameterName = "@Imported"
        sprmParam.SqlDbType = SqlDbType.Bit
        sprmParam.Value = blnImported

        Return sprmParam
    End Function

    Friend Shared Function ParamCompanyID(ByVal intCompanyID As Integer?) As SqlParameter
        Dim sprmParam As New SqlParameter

        sprmParam.ParameterName = "@CompanyID"
        sprmParam.SqlDbType = SqlDbType.Int
        ' Same rule as ParamCreditReasonID: no value is sent as SQL NULL, and a value is boxed
        ' as a plain Integer.
        If Not intCompanyID.HasValue Then
            sprmParam.Value = DBNull.Value
        Else
            sprmParam.Value = intCompanyID
        End If

        Return sprmParam
    End Function

    Friend Shared Function ParamCreditApproved(ByVal blnCreditApproved As Boolean?) As SqlParameter
        Dim sprmParam As New SqlParameter

        sprmParam.ParameterName = "@CreditApproved"
        sprmParam.SqlDbType = SqlDbType.Bit
        ' No value is sent as SQL NULL. A present value is boxed as a plain Boolean, which the
        ' lookup methods write as True or False.
        If Not blnCreditApproved.HasValue Then
            sprmParam.Value = DBNull.Value
        Else
            sprmParam.Value = blnCreditApproved
        End If

        Return sprmParam
    End Function

    Friend Shared Function ParamApprovedByID(ByVal intApprovedByID As Integer?) As SqlParameter
        Dim sprmParam As New SqlParameter

        sprmParam.ParameterName = "@ApprovedByID"
        sprmParam.SqlDbType = SqlDbType.Int
        If Not intApprovedByID.HasValue Then
            sprmParam.Value = DBNull.Value
        Else
            sprmParam.Value = intApprovedByID
        End If

        Return sprmParam
    End Function

#End Region

End Class
