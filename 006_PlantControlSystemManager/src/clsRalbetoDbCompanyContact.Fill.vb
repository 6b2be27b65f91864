Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCompanyContact

    ''' <summary>Loads one record from the table "CompanyContact" within the given sort into the DataSet.</summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="strOrderBy">The sort to be used in the SQL ORDER BY clause.
    ''' In order to order by multiple columns write a string like this: "Column1, Column2 DESC"</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intCompanyContactID As Int32)
        ' Unlike the other overloads, this one opens and disposes its own connection from
        ' modGlobals.Connection.RalbetoConnectionString, so it cannot join a caller's transaction.
        Try
            Dim strSql As String

            ' Every method in this class selects the same columns into the same DataSet table. A
            ' column added here but not in the others is added to the table by Fill and stays
            ' DBNull in rows loaded by the other methods.
            strSql = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], " &
                        "[CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], " &
                        "[CompanyContactSunday], [CompanyContactMonday], " &
                        "[CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], " &
                        "[CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], " &
                        "[CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] " &
                        "FROM [CompanyContact] " &
                        "WHERE [CompanyContactID] = @CompanyContactID " &
                        "ORDER BY " & CheckOrderBy(strOrderBy)

            ' Retrieve records
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' Fill would open and close a closed connection by itself; opening here keeps the
                ' connection open until End Using disposes it, also when an exception is thrown.
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' CommandTimeout is in seconds. A query still running after 15 seconds raises
                    ' a SqlException, which the Catch below wraps.
                    scCommand.CommandTimeout = 15
                    ' AddWithValue with an Int32 sends the ID as an SQL int parameter; the value
                    ' never becomes part of the SQL text.
                    scCommand.Parameters.AddWithValue("@CompanyContactID", intCompanyContactID)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' Fill adds rows to an existing "CompanyContact" table instead of
                        ' replacing them. Loading twice into the same DataSet without clearing it
                        ' gives duplicate rows, unless the table has a primary key, in which case
                        ' rows with a matching key are overwritten.
                        sdaDataAdapter.Fill(dsDataSet, "CompanyContact")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            ' This Catch must stay above Catch Ex As Exception, which would otherwise take the
            ' abort and wrap it. The runtime raises a ThreadAbortException again at the end of any
            ' Catch block anyway.
            Throw ' Leave this exception untouched
        Catch Ex As Exception
            ' Every failure leaves as a new ApplicationException with the original as
            ' InnerException, including a SqlException from the timeout and the exception
            ' CheckOrderBy raises while the SQL text is built inside this Try.
            Throw New ApplicationException("clsRalbetoDbCompanyContact.Fill: Error retrieving data from table ""CompanyContact"": " & Ex.Message, Ex)
        End Try
    End Sub

#Region " Friend Shared Sub Fill(dsDataSet, scConnection, ...) "

    ''' <summary>Loads all records from the table "CompanyContact" within the default sort into the DataSet.</summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="scConnection">The connection to be used. Connection must be open.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        ' The caller owns the connection: it must already be open and is neither opened nor closed
        ' here, so several loads can share one connection.
        Try
            Dim strSql As String

            ' When the DataSet has no "CompanyContact" table yet, Fill creates its columns in this
            ' SELECT order. CompanyContactWednesday therefore comes after CompanyContactCompleted,
            ' not between Tuesday and Thursday, and code that reads columns by index depends on
            ' this order.
            strSql = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], " &
                        "[CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], " &
                        "[CompanyContactSunday], [CompanyContactMonday], " &
                        "[CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], " &
                        "[CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], " &
                        "[CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] " &
                        "FROM [CompanyContact]"

            ' Retrieve records
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    ' There is no WHERE clause, so every row of CompanyContact is loaded. Without
                    ' ORDER BY, SQL Server returns the rows in no guaranteed order.
                    sdaDataAdapter.Fill(dsDataSet, "CompanyContact")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw ' Leave this exception untouched
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.Fill: Error retrieving data from table ""CompanyContact"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>Loads all records from the table "CompanyContact" within the given sort into the DataSet.</summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="scConnection">The connection to be used. Connection must be open.</param>
    ''' <param name="strOrderBy">The sort to be used in the SQL ORDER BY clause.
    ''' In order to order by multiple columns write a string like this: "Column1, Column2 DESC"</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        Try
            Dim strSql As String

            ' strOrderBy is spliced into the SQL text after CheckOrderBy, and it may only name
            ' columns of this SELECT, e.g. "CompanyContactLastName, CompanyContactFirstName DESC".
            strSql = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], " &
                        "[CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], " &
                        "[CompanyContactSunday], [CompanyContactMonday], " &
                        "[CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], " &
                        "[CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], " &
                        "[CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] " &
                        "FROM [CompanyContact] ORDER BY " & CheckOrderBy(strOrderBy)

            ' Retrieve records
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "CompanyContact")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw ' Leave this exception untouched
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.Fill: Error retrieving data from table ""CompanyContact"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>Loads all records from the table "CompanyContact" within the default sort and the specified filter settings into the DataSet.</summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="scConnection">The connection to be used. Connection must be open.</param>
    ''' <param name="aspParams">The filter parameters to be applied.</param>
    ''' <remarks>The parameters must match the column names and parameter names. Parameters that have no leading @ 
    ''' in the parameter name must not be included in the filter.</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' When no filter parameters are passed, aspParams is an empty array, the loop adds no
        ' condition, and all rows are loaded just as in Fill(dsDataSet, scConnection).
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], " &
                                    "[CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], " &
                                    "[CompanyContactSunday], [CompanyContactMonday], " &
                                    "[CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], " &
                                    "[CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], " &
                                    "[CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] " &
                                    "FROM [CompanyContact]"

            For Each spParam As SqlParameter In aspParams
                ' The name serves twice: with '@' as the SQL placeholder and without it as the
                ' column name, so both must refer to the same column.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This ApplicationException is caught by the general Catch below and wrapped
                    ' again, so callers find this message in InnerException rather than at the top
                    ' level.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes every '@' at both ends of the name and the rest goes between
                ' brackets into the SQL text, so "@CompanyID" filters column [CompanyID]. The name
                ' must therefore be a column of CompanyContact, or the server rejects the
                ' statement.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                ' Conditions are joined with AND, so a row must match all of them. For example,
                ' @CompanyID = 5 and @CompanyContactInactive = False give "WHERE [CompanyID] =
                ' @CompanyID AND [CompanyContactInactive] = @CompanyContactInactive".
                strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Retrieve records
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' The caller's SqlParameter objects themselves are added here. A parameter still
                ' held by another command's collection is rejected by ADO.NET, so pass new
                ' parameter objects for each call.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "CompanyContact")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw ' Leave this exception untouched
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.Fill: Error retrieving data from table ""CompanyContact"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>Loads all records from the table "CompanyContact" within the given sort and the specified filter settings into the DataSet.</summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="scConnection">The connection to be used. Connection must be open.</param>
    ''' <param name="strOrderBy">The sort to be used in the SQL ORDER BY clause.
    ''' In order to order by multiple columns write a string like this: "Column1, Column2 DESC"</param>
    ''' <param name="aspParams">The filter parameters to be applied.</param>
    ''' <remarks>The parameters must match the column names and parameter names. Parameters that have no leading @ 
    ''' in the parameter name must not be included in the filter.</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], " &
                                    "[CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], " &
                                    "[CompanyContactSunday], [CompanyContactMonday], " &
                                    "[CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], " &
                                    "[CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], " &
                                    "[CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] " &
                                    "FROM [CompanyContact]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' ORDER BY must come after the WHERE clause, so it is appended only once all filter
            ' conditions are in place.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Retrieve records
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "CompanyContact")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw ' Leave this exception untouched
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.Fill: Error retrieving data from table ""CompanyContact"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>Loads all records from the table "CompanyContact" within the default sort and the specified filter settings into the DataSet.</summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="scConnection">The connection to be used. Connection must be open.</param>
    ''' <param name="aspParams">The filter parameters to be applied.</param>
    ''' <remarks>The parameters must match the column names and parameter names. Parameters that have no leading @ 
    ''' in the parameter name must not be included in the filter.</remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], " &
                                    "[CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], " &
                                    "[CompanyContactSunday], [CompanyContactMonday], " &
                                    "[CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], " &
                                    "[CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], " &
                                    "[CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] " &
                                    "FROM [CompanyContact]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only String values are compared with LIKE, so '%' and '_' inside the value act
                ' as wildcards and the caller must add '%' for a partial match. For example, "Sm%"
                ' passed as @CompanyContactLastName finds every last name starting with Sm. Values
                ' of any other type, DBNull included, are compared with '='.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Retrieve records
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "CompanyContact")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw ' Leave this exception untouched
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.Fill: Error retrieving data from table ""CompanyContact"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>Loads all records from the table "CompanyContact" within the given sort and the specified filter settings into the DataSet.</summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="scConnection">The connection to be used. Connection must be open.</param>
    ''' <param name="strOrderBy">The sort to be used in the SQL ORDER BY clause.
    ''' In order to order by multiple columns write a string like this: "Column1, Column2 DESC"</param>
    ''' <param name="aspParams">The filter parameters to be applied.</param>
    ''' <remarks>The parameters must match the column names and parameter names. Parameters that have no leading @ 
    ''' in the parameter name must not be included in the filter.</remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], " &
                                    "[CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], " &
                                    "[CompanyContactSunday], [CompanyContactMonday], " &
                                    "[CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], " &
                                    "[CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], " &
                                    "[CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] " &
                                    "FROM [CompanyContact]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values use LIKE, so the caller supplies any '%' or '_' wildcards; all
                ' other values are compared with '='.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' As in FillSort, the sort goes after the LIKE and '=' conditions, and it passes
            ' CheckOrderBy before it is appended.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Retrieve records
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "CompanyContact")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw ' Leave this exception untouched
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.Fill: Error retrieving data from table ""CompanyContact"": " & Ex.Message, Ex)
        End Try
    End Sub

#End Region
#Region " Friend Shared Sub Fill(dsDataSet, scConnection, intCompanyContactID) "

    ''' <summary>Loads one record from the table "CompanyContact" into the DataSet.</summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="scConnection">The connection to be used. Connection must be open.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal intCompanyContactID As Int32)
        Try
            Dim strSql As String

            strSql = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], " &
                        "[CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], " &
                        "[CompanyContactSunday], [CompanyContactMonday], " &
                        "[CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], " &
                        "[CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], " &
                        "[CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] " &
                        "FROM [CompanyContact] " &
                        "WHERE [CompanyContactID] = @CompanyContactID"

            ' Retrieve record
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' If no row has this ID, Fill adds no rows and raises no exception, so callers
                ' must check the row count themselves.
                scCommand.Parameters.AddWithValue("@CompanyContactID", intCompanyContactID)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "CompanyContact")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw ' Leave this exception untouched
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.Fill: Error retrieving data from table ""CompanyContact"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>Loads one record from the table "CompanyContact" within the given sort into the DataSet.</summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="strOrderBy">The sort to be used in the SQL ORDER BY clause.
    ''' In order to order by multiple columns write a string like this: "Column1, Column2 DESC"</param>
    ''' <param name="scConnection">The connection to be used. Connection must be open.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intCompanyContactID As Int32)
        Try
            Dim strSql As String

            strSql = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], " &
                        "[CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], " &
                        "[CompanyContactSunday], [CompanyContactMonday], " &
                        "[CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], " &
                        "[CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], " &
                        "[CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] " &
                        "FROM [CompanyContact] " &
                        "WHERE [CompanyContactID] = @CompanyContactID " &
                        "ORDER BY " & CheckOrderBy(strOrderBy)

            ' Retrieve record
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' The ID is sent as a parameter and only the sort text is spliced in; the sort
                ' decides row order if several rows share the ID.
                scCommand.Parameters.AddWithValue("@CompanyContactID", intCompanyContactID)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "CompanyContact")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw ' Leave this exception untouched
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.Fill: Error retrieving data from table ""CompanyContact"": " & Ex.Message, Ex)
        End Try
    End Sub

#End Region
#Region " Friend Shared Sub Fill(dsDataSet, scConnection, stTransaction, ...) "

    ''' <summary>Loads all records from the table "CompanyContact" within the default sort into the DataSet.</summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="scConnection">The connection to be used. Connection must be open.</param>
    ''' <param name="stTransaction">The SqlTransaction to be used. May not be Nothing.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' When the connection has a pending local transaction, SqlCommand must carry that
        ' transaction or ADO.NET throws InvalidOperationException, which is why these overloads
        ' pass stTransaction to the command. Reads made this way also see the transaction's own
        ' uncommitted changes.
        Try
            Dim strSql As String

            strSql = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], " &
                        "[CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], " &
                        "[CompanyContactSunday], [CompanyContactMonday], " &
                        "[CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], " &
                        "[CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], " &
                        "[CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] " &
                        "FROM [CompanyContact]"

            ' Retrieve records
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' Same 15-second limit as the other overloads; a timeout inside the transaction
                ' surfaces as the wrapped exception below.
                scCommand.CommandTimeout = 15
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "CompanyContact")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw ' Leave this exception untouched
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.Fill: Error retrieving data from table ""CompanyContact"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>Loads all records from the table "CompanyContact" within the given sort into the DataSet.</summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="strOrderBy">The sort to be used in the SQL ORDER BY clause.
    ''' In order to order by multiple columns write a string like this: "Column1, Column2 DESC"</param>
    ''' <param name="scConnection">The connection to be used. Connection must be open.</param>
    ''' <param name="stTransaction">The SqlTransaction to be used. May not be Nothing.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSql As String

            strSql = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], " &
                        "[CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], " &
                        "[CompanyContactSunday], [CompanyContactMonday], " &
                        "[CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], " &
                        "[CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], " &
                        "[CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] " &
                        "FROM [CompanyContact] ORDER BY " & CheckOrderBy(strOrderBy)

            ' Retrieve records
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' The sort text passes CheckOrderBy while the SQL is built, so a rejected sort
                ' never reaches the transaction.
                scCommand.CommandTimeout = 15
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "CompanyContact")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw ' Leave this exception untouched
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.Fill: Error retrieving data from table ""CompanyContact"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>Loads all records from the table "CompanyContact" within the default sort and the specified filter settings into the DataSet.</summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="scConnection">The connection to be used. Connection must be open.</param>
    ''' <param name="aspParams">The filter parameters to be applied.</param>
    ''' <param name="stTransaction">The SqlTransaction to be used. May not be Nothing.</param>
    ''' <remarks>The parameters must match the column names and parameter names. Parameters that have no leading @ 
    ''' in the parameter name must not be included in the filter.</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], " &
                                    "[CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], " &
                                    "[CompanyContactSunday], [CompanyContactMonday], " &
                                    "[CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], " &
                                    "[CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], " &
                                    "[CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] " &
                                    "FROM [CompanyContact]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Conditions are built exactly as in the overload without a transaction: the name
                ' without '@' is the column and the name with '@' is the placeholder.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Retrieve records
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "CompanyContact")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw ' Leave this exception untouched
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.Fill: Error retrieving data from table ""CompanyContact"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>Loads all records from the table "CompanyContact" within the given sort and the specified filter settings into the DataSet.</summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="scConnection">The connection to be used. Connection must be open.</param>
    ''' <param name="strOrderBy">The sort to be used in the SQL ORDER BY clause.
    ''' In order to order by multiple columns write a string like this: "Column1, Column2 DESC"</param>
    ''' <param name="aspParams">The filter parameters to be applied.</param>
    ''' <param name="stTransaction">The SqlTransaction to be used. May not be Nothing.</param>
    ''' <remarks>The parameters must match the column names and parameter names. Parameters that have no leading @ 
    ''' in the parameter name must not be included in the filter.</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], " &
                                    "[CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], " &
                                    "[CompanyContactSunday], [CompanyContactMonday], " &
                                    "[CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], " &
                                    "[CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], " &
                                    "[CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] " &
                                    "FROM [CompanyContact]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The filter conditions are built the same way here, and the sort is appended
                ' after the WHERE clause.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Retrieve records
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "CompanyContact")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw ' Leave this exception untouched
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.Fill: Error retrieving data from table ""CompanyContact"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>Loads all records from the table "CompanyContact" within the default sort and the specified filter settings into the DataSet.</summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="scConnection">The connection to be used. Connection must be open.</param>
    ''' <param name="aspParams">The filter parameters to be applied.</param>
    ''' <param name="stTransaction">The SqlTransaction to be used. May not be Nothing.</param>
    ''' <remarks>The parameters must match the column names and parameter names. Parameters that have no leading @ 
    ''' in the parameter name must not be included in the filter.</remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], " &
                                    "[CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], " &
                                    "[CompanyContactSunday], [CompanyContactMonday], " &
                                    "[CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], " &
                                    "[CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], " &
                                    "[CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] " &
                                    "FROM [CompanyContact]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Same rule as FillLike without a transaction: strings are compared with LIKE,
                ' everything else with '='.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Retrieve records
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "CompanyContact")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw ' Leave this exception untouched
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.Fill: Error retrieving data from table ""CompanyContact"": " & Ex.Message, Ex)
        End Try
    End Sub

#End Region

    ''' <summary>Rejects ORDER BY clauses that are not a list of column names, each with an optional ASC or DESC.</summary>
    ''' <param name="strOrderBy">The sort to be checked.</param>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' The accepted text is returned exactly as given, so DESC and comma-separated column lists
        ' survive. Whether the names are real columns is left to the server, which fails the query
        ' otherwise.
        Return OrderByTerm(strOrderBy)
    End Function

End Class
