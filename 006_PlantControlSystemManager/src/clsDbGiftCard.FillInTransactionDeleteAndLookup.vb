Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbGiftCard

#Region "Class Functions"

#Region "Fill"

    ''' <summary>
    '''     SQL = SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard]
    ''' </summary>
    ''' <param name="dsDataSet">Data set in which to place the data.</param>
    ''' <param name="scConnection">SqlConnection to use to retrieve data.</param>
    ''' <param name="stTransaction">Pending SqlTransaction or passed null.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction)

        Try
            Dim strSQL As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard]"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Rows go into the data set's existing "GiftCard" table when there is one. The
                    ' table is not cleared first, so repeated fills add rows, or update rows by
                    ' key when the table has a primary key. The adapter opens and closes
                    ' scConnection itself if it is closed.
                    sdaAdapter.Fill(dsDataSet, "GiftCard")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so it is not wrapped in
            ' ApplicationException. The runtime raises it again at the end of the catch block in
            ' any case.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped, with the original kept as InnerException for callers
            ' that need the SQL error details.
            Throw New ApplicationException("clsDbGiftCard.Fill: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    '''     SQL = SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard] ORDER BY ...
    ''' </summary>
    ''' <param name="dsDataSet">Data set in which to place the data.</param>
    ''' <param name="strOrderBy">String to append as an "order by" clause or null.</param>
    ''' <param name="scConnection">SqlConnection to use to retrieve data.</param>
    ''' <param name="stTransaction">Pending SqlTransaction or passed null.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction)

        Try

            ' strOrderBy is appended exactly as given and must be a valid ORDER BY list of
            ' GiftCard columns, such as "[Code] DESC".
            Dim strSQL As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard] ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "GiftCard")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.Fill: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    '''     SQL = SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard] WHERE ...
    ''' </summary>
    ''' <param name="dsDataSet">Data set in which to place the data.</param>
    ''' <param name="scConnection">SqlConnection to use to retrieve data.</param>
    ''' <param name="stTransaction">Pending SqlTransaction or passed null.</param>
    ''' <param name="aspParams">Fields to look for in WHERE statement.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim spParam As SqlParameter
            Dim livParams As New List(Of String)

            Dim strSQL As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard]"

            For Each spParam In aspParams
                ' The check runs before any SQL is built, so a badly named parameter is reported
                ' here instead of as a SQL syntax error.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The column name comes from the parameter name with the '@' trimmed, so "@Active"
                ' produces "[Active] = @Active". Parameter names must therefore match GiftCard
                ' column names exactly.
                livParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If livParams.Count > 0 Then
                ' With no parameters the query returns the whole table.
                strSQL &= " WHERE " & Join(livParams.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Each parameter joins this command's collection. ADO.NET rejects a SqlParameter
                ' that another command's collection already holds, so pass freshly built
                ' parameters on every call.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "GiftCard")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.Fill: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    '''     SQL = SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard] WHERE ... ORDER BY ...
    ''' </summary>
    ''' <param name="dsDataSet">Data set in which to place the data.</param>
    ''' <param name="strOrderBy">String to append as an "order by" clause or null.</param>
    ''' <param name="scConnection">SqlConnection to use to retrieve data.</param>
    ''' <param name="stTransaction">Pending SqlTransaction or passed null.</param>
    ''' <param name="aspParams">Fields to look for in WHERE statement.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim spParam As SqlParameter
            Dim livParams As New List(Of String)

            Dim strSQL As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' With no parameters no WHERE clause is added and every row is loaded, sorted.
                livParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If livParams.Count > 0 Then
                strSQL &= " WHERE " & Join(livParams.ToArray(), " AND ")
            End If

            ' ORDER BY goes after the WHERE clause, so it is appended once all filters are joined.
            ' strOrderBy is used exactly as given.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "GiftCard")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.Fill: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    '''     SQL = SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard] WHERE ...LIKE...
    ''' </summary>
    ''' <param name="dsDataSet">Data set in which to place the data.</param>
    ''' <param name="scConnection">SqlConnection to use to retrieve data.</param>
    ''' <param name="stTransaction">Pending SqlTransaction or passed null.</param>
    ''' <param name="aspParams">Fields to look for in WHERE statement.</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim spParam As SqlParameter
            Dim livParams As New List(Of String)

            Dim strSQL As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only String values use LIKE, and the value is used as the pattern exactly as
                ' given. A value from ParamCode has no wildcards, so it only matches the whole
                ' code, while LikeParamCode adds the surrounding '%'. All non-string values still
                ' use equality.
                If TypeOf spParam.Value Is String Then
                    livParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    livParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If livParams.Count > 0 Then
                strSQL &= " WHERE " & Join(livParams.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "GiftCard")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.Fill: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    '''     SQL = SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard] WHERE ...LIKE... ORDER BY ...
    ''' </summary>
    ''' <param name="dsDataSet">Data set in which to place the data.</param>
    ''' <param name="strOrderBy">String to append as an "order by" clause or null.</param>
    ''' <param name="scConnection">SqlConnection to use to retrieve data.</param>
    ''' <param name="stTransaction">Pending SqlTransaction or passed null.</param>
    ''' <param name="aspParams">Fields to look for in WHERE statement.</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim spParam As SqlParameter
            Dim livParams As New List(Of String)

            Dim strSQL As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' Same rule as FillLike: String values use LIKE as given and other values use
                    ' equality.
                    livParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    livParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If livParams.Count > 0 Then
                strSQL &= " WHERE " & Join(livParams.ToArray(), " AND ")
            End If

            ' As in FillSort, strOrderBy is appended as given after the WHERE clause.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "GiftCard")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.Fill: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    '''     SQL = SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard] WHERE [GiftCardID] = @GiftCardID
    ''' </summary>
    ''' <param name="dsDataSet">Data set in which to place the data.</param>
    ''' <param name="scConnection">SqlConnection to use to retrieve data.</param>
    ''' <param name="stTransaction">Pending SqlTransaction or passed null.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal intGiftCardID As Integer)

        Try
            Dim strSQL As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard] WHERE [GiftCardID] = @GiftCardID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers an int parameter from the Integer argument, matching
                ' ParamGiftCardID.
                scCommand.Parameters.AddWithValue("@GiftCardID", intGiftCardID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "GiftCard")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.Fill: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "Delete"

    ''' <summary>
    '''     SQL = DELETE FROM [GiftCard] WHERE [GiftCardID] = @GiftCardID
    ''' </summary>
    Friend Overloads Shared Sub Delete(ByVal intGiftCardID As Integer)

        Try
            Dim strSQL As String = "DELETE FROM [GiftCard] WHERE [GiftCardID] = @GiftCardID"

            ' This overload opens its own connection, so the delete runs outside any caller's
            ' transaction and takes effect on its own.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@GiftCardID", intGiftCardID)

                    scCommand.ExecuteNonQuery()
                End Using

                ' The Using block would also close the connection; closing here just releases it
                ' back to the pool before the block ends.
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.Delete: Error deleting data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    '''     SQL = DELETE FROM [GiftCard] 
    ''' </summary>
    Friend Overloads Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim spParam As SqlParameter
            Dim livParams As New List(Of String)
            Dim strSQL As String = "DELETE FROM [GiftCard]"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened before the parameter names are checked. A bad name
                ' throws inside the Using block, which still closes the connection.
                scConnection.Open()

                ' With no parameters the WHERE clause is left off and the statement deletes every
                ' row in GiftCard.
                For Each spParam In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    livParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                Next

                If livParams.Count > 0 Then
                    strSQL &= " WHERE " & Join(livParams.ToArray(), " AND ")
                End If

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.Delete: Error deleting data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    '''     SQL = DELETE FROM [GiftCard] WHERE [GiftCardID] = @GiftCardID
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to use to update data.</param>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, _
        ByVal intGiftCardID As Integer)

        Try
            Dim strSQL As String = "DELETE FROM [GiftCard] WHERE [GiftCardID] = @GiftCardID"

            ' ExecuteNonQuery needs scConnection to be open already. Because no transaction is
            ' passed, this overload cannot run on a connection that has a pending local
            ' transaction, where ADO.NET refuses the command.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@GiftCardID", intGiftCardID)

                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.Delete: Error deleting data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    '''     SQL = DELETE FROM [GiftCard] 
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to use to update data.</param>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim spParam As SqlParameter
            Dim livParams As New List(Of String)
            Dim strSQL As String = "DELETE FROM [GiftCard]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                livParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If livParams.Count > 0 Then
                strSQL &= " WHERE " & Join(livParams.ToArray(), " AND ")
            End If

            ' Empty aspParams deletes every row in GiftCard. The caller must have scConnection
            ' open and have no transaction pending on it.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.Delete: Error deleting data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    '''     SQL = DELETE FROM [GiftCard] WHERE [GiftCardID] = @GiftCardID
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to use to update data.</param>
    ''' <param name="stTransaction">Pending SqlTransaction or passed null.</param>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal intGiftCardID As Integer)

        Try
            Dim strSQL As String = "DELETE FROM [GiftCard] WHERE [GiftCardID] = @GiftCardID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@GiftCardID", intGiftCardID)

                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.Delete: Error deleting data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    '''     SQL = DELETE FROM [GiftCard] 
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to use to update data.</param>
    ''' <param name="stTransaction">Pending SqlTransaction or passed null.</param>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim spParam As SqlParameter
            Dim livParams As New List(Of String)
            Dim strSQL As String = "DELETE FROM [GiftCard]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                livParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If livParams.Count > 0 Then
                strSQL &= " WHERE " & Join(livParams.ToArray(), " AND ")
            End If

            ' stTransaction must belong to scConnection. With no parameters this deletes every
            ' row, inside that transaction.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.Delete: Error deleting data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "LookupDataRowFromTable"

    ''' <summary>
    '''     Returns single DataRow from specified table based on the ParamArray of
    '''     SqlParameters passed in, or null if not found.
    '''     SQL = LookupDataRowFromTable(dtTable As clsDbGiftCard.clsDtGiftCard, ParamArray aspParams() As SqlParameter) As clsDbGiftCard.clsDrGiftCard
    ''' </summary>
    ''' <param name="dtTable">clsDbGiftCard.clsDtGiftCard table in which to look for record.</param>
    ''' <param name="aspParams">Fields to look for WHERE statement.</param>
    ''' <returns>Returns clsDbGiftCard.clsDrGiftCard or null.</returns>
    Friend Overloads Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtGiftCard, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDrGiftCard

        Dim livParams As New List(Of String)

        Try
            Dim spParam As SqlParameter
            Dim adrSelect As clsDrGiftCard()

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                If TypeOf spParam.Value Is String Then
                    ' Strings are checked before IsNumeric so a numeric-looking code such as
                    ' "0012" stays a quoted string and is not compared as the number 12. Embedded
                    ' quotes are doubled ("O'Neil" becomes 'O''Neil') because this builds a
                    ' DataTable filter expression, not SQL.
                    livParams.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    livParams.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    ' Filter expressions read #...# dates in invariant form, so the value is
                    ' formatted with the invariant culture rather than the UI culture.
                    livParams.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' The invariant culture keeps '.' as the decimal separator whatever the user's
                    ' locale, so 12.5 is written as "CurrentValue = 12.5" and not "12,5", which
                    ' the filter parser would reject.
                    livParams.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    livParams.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
                Else
                    ' A parameter whose Value is DBNull lands here and is rejected, so the
                    ' nullable Param helpers cannot be used to look up rows with a missing value.
                    ' A Value of Nothing fails on GetType and is reported through the wrapping
                    ' catch below.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' With no parameters the filter is empty and DataTable.Select returns every row. When
            ' several rows match, only the first one Select returns is given back, and nothing
            ' checks that the match is unique.
            adrSelect = DirectCast(dtTable.Select(String.Join(" AND ", livParams.ToArray())), clsDrGiftCard())
            If adrSelect Is Nothing OrElse adrSelect.Length = 0 Then Return Nothing

            Return adrSelect(0)

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.LookupDataRowFromTable: Error filtering data in table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "LookupDataTableFromTable"

    ''' <summary>
    '''     Returns clsDbGiftCard.clsDtGiftCard from specified table based on the ParamArray of
    '''     SqlParameters passed in. If no records are found, an empty table is returned.
    '''     SQL = LookupDataTableFromTable(dtTable As clsDbGiftCard.clsDtGiftCard, ParamArray aspParams() As SqlParameter) As clsDbGiftCard.clsDtGiftCard
    ''' </summary>
    ''' <param name="dtTable">clsDbGiftCard.clsDtGiftCard table in which to look for records.</param>
    ''' <param name="aspParams">Fields to look for WHERE statement.</param>
    ''' <returns>Returns clsDtGiftCard or empty clsDtGiftCard.</returns>
    Friend Overloads Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtGiftCard, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtGiftCard

        Dim dtReturnTable As clsDtGiftCard
        Dim livParams As New List(Of String)

        Try
            Dim spParam As SqlParameter
            Dim adrSelect As clsDrGiftCard()
            Dim drSelectRecord As clsDrGiftCard

            ' The result table is created before the filter is built, so it is ready even when no
            ' parameters are given and every row is copied.
            dtReturnTable = New clsDtGiftCard

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                If TypeOf spParam.Value Is String Then
                    livParams.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    livParams.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    livParams.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    livParams.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    livParams.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            adrSelect = DirectCast(dtTable.Select(String.Join(" AND ", livParams.ToArray())), clsDrGiftCard())
            ' Select returns an empty array rather than Nothing when nothing matches, so in that
            ' case the loop simply copies no rows.
            If Not adrSelect Is Nothing Then
                For Each drSelectRecord In adrSelect
                    ' ImportRow copies each row into the new table, so edits to the returned rows
                    ' do not touch dtTable. When nothing matches, the new empty table is returned.
                    dtReturnTable.ImportRow(drSelectRecord)
                Next
            End If

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.LookupDataTableFromTable: Error filtering data in table ""GiftCard"": " & ex.Message, ex)
        End Try

        Return dtReturnTable

    End Function

#End Region

    ''' <summary>
    ''' Each Param helper names its parameter after a GiftCard column with a leading '@', which the
    ''' Fill, Delete and Lookup routines turn back into the column name.
    ''' </summary>
    Friend Shared Function ParamGiftCardID(ByVal intGiftCardID As Integer) As SqlParameter
        Return New SqlParameter() With { _
            .ParameterName = "@GiftCardID", _
            .SqlDbType = SqlDbType.Int, _
            .Value = intGiftCardID}
    End Function

    Friend Shared Function ParamCode(ByVal strCode As String) As SqlParameter
        Return New SqlParameter() With { _
            .ParameterName = "@Code", _
            .SqlDbType = SqlDbType.VarChar, _
            .Value = strCode}
    End Function

    ''' <summary>
    '''     Return a like parameter based on a String.
    ''' </summary>
    ''' <remarks>
    '''     LIKE params expect the correct amount of quotes around them which vary by the search type.
    '''     Contains: %thing%
    '''     StartsWith: thing%
    '''     EndsWith: %thing
    ''' </remarks>
    ''' <returns>a SqlParameter based on a String</returns>
    Friend Shared Function LikeParamCode(ByVal strCode As String) As SqlParameter
        ' The value is wrapped in '%' for a contains search, and a literal '%', '_' or '[' in
        ' strCode is bracketed so it matches itself: "10%" becomes "%10[%]%". strCode must not
        ' be Nothing, because Replace is called on it.
        Return New SqlParameter() With { _
            .ParameterName = "@Code", _
            .SqlDbType = SqlDbType.VarChar, _
            .Value = "%" & EscapeLikeWildcards(strCode) & "%" _
            }
    End Function

    ''' <summary>
    ''' Created is always sent as a value, since the argument is not nullable.
    ''' </summary>
    Friend Shared Function ParamCreated(ByVal dtCreated As DateTime) As SqlParameter
        Return New SqlParameter() With { _
            .ParameterName = "@Created", _
            .SqlDbType = SqlDbType.DateTime2, _
            .Value = dtCreated}
    End Function

    Friend Shared Function ParamActivated(ByVal dtActivated As Nullable(Of DateTime)) As SqlParameter
        Dim spReturn As New SqlParameter
        spReturn.ParameterName = "@Activated"
        spReturn.SqlDbType = SqlDbType.DateTime2
        ' A missing value is sent as DBNull. A parameter whose Value is Nothing is treated as not
        ' supplied instead of as SQL NULL.
        If Not dtActivated.HasValue Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = dtActivated
        End If
        Return spReturn
    End Function

    Friend Shared Function ParamInitialValue(ByVal decInitialValue As Nullable(Of Decimal)) As SqlParameter
        Dim spReturn As New SqlParameter
        spReturn.ParameterName = "@InitialValue"
        spReturn.SqlDbType = SqlDbType.Decimal
        ' Same rule as ParamActivated: no value means DBNull, not Nothing.
        If Not decInitialValue.HasValue Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = decInitialValue
        End If
        Return spReturn
    End Function

    Friend Shared Function ParamCurrentValue(ByVal decCurrentValue As Nullable(Of Decimal)) As SqlParameter
        Dim spReturn As New SqlParameter
        spReturn.ParameterName = "@CurrentValue"
        spReturn.SqlDbType = SqlDbType.Decimal
        ' Same rule as ParamActivated: no value means DBNull, not Nothing.
        If Not decCurrentValue.HasValue Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = decCurrentValue
        End If
        Return spReturn
    End Function

    ''' <summary>
    ''' The Boolean is sent as SQL bit. In lookups it becomes True or False in the filter
    ''' expression.
    ''' </summary>
    Friend Shared Function ParamActive(ByVal blnActive As Boolean) As SqlParameter
        Return New SqlParameter() With { _
            .ParameterName = "@Active", _
            .SqlDbType = SqlDbType.Bit, _
            .Value = blnActive}
    End Function

#End Region

End Class
