' Reads rows of the Group table (GroupID, GroupName, GroupActive) through ADO.NET. Results either
' come back as a new clsRalbetoDsGroup or are loaded into a DataSet the caller supplies. Each
' method builds one SELECT and may add a WHERE clause built from SqlParameter names, where the
' column is the parameter name without its '@'. It may also add an ORDER BY that
' ValidateGroupOrderBy checks and OrderByTerm renders, then fills the table named "Group" through
' a SqlDataAdapter. Overloads without a connection argument open and dispose their own from
' Connection.RalbetoConnectionString; the others run on the caller's connection, and the Get
' functions also on the caller's transaction. Every failure except a thread abort reaches the
' caller as an ApplicationException wrapping the original exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbGroup

#Region " Retrieval Methods "

    ''' -------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Get all records in "Group".
    ''' </summary>
    ''' -------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSetLikeSort _
     (ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsGroup

        ' Holds one condition per parameter; they are later joined with AND, so a row is returned
        ' only when every supplied criterion holds.
        Dim asCriteria As New List(Of String)

        Try

            ' The column list is fixed; the WHERE clause and then the ORDER BY clause are appended
            ' to this string below, in the order SQL grammar requires.
            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"

            ' Each parameter's name doubles as the column name, so filtering on GroupName needs a
            ' parameter named "@GroupName". An empty ParamArray adds no conditions and the query
            ' returns every row.
            For Each oParam As SqlParameter In aspParams

                ' The '@' is required because the same name is used both as the placeholder in the
                ' SQL text and, stripped, as the bracketed column name; without it the placeholder
                ' would not bind.
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException _
                     ("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                End If

                ' String values are matched with LIKE so the caller can embed wildcards. For
                ' example, "@GroupName" = "Pump%" yields "[GroupName] LIKE @GroupName" and matches
                ' names starting with Pump, while a string with no '%' or '_' acts as an exact
                ' match. Trim strips every leading and trailing '@', so "@GroupName" becomes
                ' GroupName.
                If TypeOf oParam.Value Is String Then
                    asCriteria.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & oParam.ParameterName)
                Else
                    ' Any non-string value goes here, e.g. "@GroupActive" = True becomes
                    ' "[GroupActive] = @GroupActive". A DBNull value also lands here, and '= NULL'
                    ' matches no rows under the default ANSI_NULLS setting.
                    asCriteria.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
                End If

            Next

            ' Joining gives text such as " WHERE [GroupName] LIKE @GroupName AND [GroupActive] =
            ' @GroupActive". The clause is skipped when no parameters were passed, since a bare
            ' WHERE would be invalid SQL.
            If asCriteria.Count > 0 Then strSql &= " WHERE " & Join(asCriteria.ToArray, " AND ")
            ' SQL cannot bind a column name in ORDER BY as a parameter, so the sort text is
            ' concatenated into the statement after ValidateGroupOrderBy has seen it. An exception
            ' from either helper is wrapped by the Catch below like any query error.
            ValidateGroupOrderBy(strOrderBy)
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' The command is enlisted in the caller's transaction, which ADO.NET requires whenever
            ' the connection has a pending local transaction. That also means the connection must
            ' already be open. Neither object is disposed here, so their lifetime stays with the
            ' caller.
            Using oCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' Timeout is in seconds; a query running longer raises a SqlException, which the
                ' Catch below wraps.
                oCommand.CommandTimeout = 15
                ' The caller's SqlParameter objects are attached as they are, so their values and
                ' types are sent unchanged. A SqlParameter that already belongs to another
                ' command's collection is rejected by AddRange.
                oCommand.Parameters.AddRange(aspParams)

                Using oAdapter As New SqlDataAdapter(oCommand)
                    ' A new typed DataSet is created on each call, so the result holds only this
                    ' query's rows; zero matches give an empty table rather than an error or
                    ' Nothing.
                    Dim dsDataSet As New clsRalbetoDsGroup
                    ' Passing "Group" as the source table name routes the rows into the DataSet's
                    ' Group table.
                    oAdapter.Fill(dsDataSet, "Group")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so it is not reported as a data error; without
            ' this clause the general handler below would catch and wrap it.
            Throw
        Catch ex As Exception
            ' All other failures, such as a connection problem, timeout, SQL error, missing '@' or
            ' rejected sort term, become an ApplicationException. Its message adds the table
            ' context and its InnerException keeps the original exception.
            Throw New ApplicationException _
             ("clsRalbetoDbGroup.GetDataSet: " & _
              "Error retrieving data from table ""Group"": " & _
              ex.Message, ex)
        End Try

    End Function

    ''' -------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Get the specified record in "Group".
    ''' </summary>
    ''' <param name="scConnection">Database connection.</param>
    ''' <param name="stTransaction">Database transaction.</param>
    ''' <param name="intGroupID">Primary Key.</param>
    ''' -------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSet _
   (ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal intGroupID As Integer) As clsRalbetoDsGroup

        Try

            ' This is a lookup on a single GroupID, so at most one row matches; an ID with no row
            ' returns an empty table instead of throwing.
            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group] WHERE [GroupID] = @GroupID"

            ' Because the command runs on the caller's connection and transaction, it sees rows
            ' that transaction has already written but not yet committed.
            Using oCommand As New SqlCommand(strSql, scConnection, stTransaction)
                oCommand.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Integer argument, so @GroupID is sent
                ' as an int.
                oCommand.Parameters.AddWithValue("@GroupID", intGroupID)

                Using oAdapter As New SqlDataAdapter(oCommand)
                    Dim oDataSet As New clsRalbetoDsGroup
                    oAdapter.Fill(oDataSet, "Group")
                    Return oDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Kept outside the wrapping below so a thread abort keeps its own type.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException so the underlying SQL or connection
            ' error is not lost.
            Throw New ApplicationException _
             ("clsRalbetoDbGroup.GetDataSet: " & _
              "Error retrieving data from table ""Group"": " & _
              ex.Message, ex)
        End Try

    End Function

    ''' -------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Get the specified record in "Group".
    ''' </summary>
    ''' <param name="scConnection">Database connection.</param>
    ''' <param name="stTransaction">Database transaction.</param>
    ''' <param name="intGroupID">Primary Key.</param>
    ''' -------------------------------------------------------------------------------------------
    Friend Shared Function GetRecord _
   (ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal intGroupID As Integer) As clsRalbetoDsGroup

        Try

            ' Same single-key SELECT as GetDataSet; callers must check the returned Group table
            ' for zero rows before reading a record.
            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group] WHERE [GroupID] = @GroupID"

            Using oCommand As New SqlCommand(strSql, scConnection, stTransaction)
                oCommand.CommandTimeout = 15
                ' The key is always bound as a parameter, never concatenated, so the SQL text
                ' stays constant for every ID.
                oCommand.Parameters.AddWithValue("@GroupID", intGroupID)

                Using oAdapter As New SqlDataAdapter(oCommand)
                    Dim oDataSet As New clsRalbetoDsGroup
                    oAdapter.Fill(oDataSet, "Group")
                    Return oDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
             ("clsRalbetoDbGroup.GetRecord: " & _
              "Error retrieving data from table ""Group"": " & _
              ex.Message, ex)
        End Try

    End Function

    ''' -------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Get the records in "Group" matching the (Name, Value) search criteria.
    ''' </summary>
    ''' <param name="scConnection">Database connection.</param>
    ''' <param name="stTransaction">Database transaction.</param>
    ''' <param name="aspParams">The array of SQL parameters to be used for the query.</param>
    ''' -------------------------------------------------------------------------------------------
    Friend Shared Function GetRecord _
     (ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsGroup

        ' Collects one equality condition per parameter; every condition must hold, because they
        ' are joined with AND.
        Dim asCriteria As New List(Of String)

        Try

            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"

            For Each oParam As SqlParameter In aspParams

                ' This throw runs inside the Try, so the caller sees it wrapped: a parameter named
                ' "GroupName" produces "clsRalbetoDbGroup.GetRecord: Error retrieving data from
                ' table "Group": Parameter name missing leading '@'. Parameter: GroupName".
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException _
                     ("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                End If

                ' Every criterion here uses '=' whatever the value type, so "@GroupName" = "Pump%"
                ' matches only a name that is literally Pump%; GetRecordLike would treat the same
                ' value as a prefix match.
                asCriteria.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)

            Next

            ' With no parameters the WHERE is omitted and every row is returned.
            If asCriteria.Count > 0 Then strSql &= " WHERE " & Join(asCriteria.ToArray, " AND ")

            ' Runs inside the caller's transaction, so the result reflects that transaction's
            ' uncommitted changes.
            Using oCommand As New SqlCommand(strSql, scConnection, stTransaction)
                oCommand.CommandTimeout = 15
                ' Parameters must carry values whose types compare sensibly with their columns; a
                ' mismatch surfaces as a SqlException that the Catch wraps.
                oCommand.Parameters.AddRange(aspParams)

                Using oAdapter As New SqlDataAdapter(oCommand)
                    Dim oDataSet As New clsRalbetoDsGroup
                    oAdapter.Fill(oDataSet, "Group")
                    ' Rows come back in no guaranteed order, because this query has no ORDER BY.
                    Return oDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
             ("clsRalbetoDbGroup.GetRecord: " & _
              "Error retrieving data from table ""Group"": " & _
              ex.Message, ex)
        End Try

    End Function

    ''' -------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Get the records in "Group" matching the (Name, Value) search criteria.
    ''' </summary>
    ''' <param name="scConnection">Database connection.</param>
    ''' <param name="stTransaction">Database transaction.</param>
    ''' <param name="aspParams">The array of SQL parameters to be used for the query.</param>
    ''' -------------------------------------------------------------------------------------------
    Friend Shared Function GetRecordLike _
     (ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsGroup

        ' One condition per parameter, combined with AND.
        Dim asCriteria As New List(Of String)

        Try

            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"

            For Each oParam As SqlParameter In aspParams

                ' Rejected names are reported through the ApplicationException wrapper below, not
                ' as a separate exception type.
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException _
                     ("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                End If

                ' Uses the same LIKE-or-equals rule as GetDataSetLikeSort but adds no ORDER BY, so
                ' row order is whatever the server returns.
                If TypeOf oParam.Value Is String Then
                    asCriteria.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & oParam.ParameterName)
                Else
                    asCriteria.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
                End If

            Next

            ' Without parameters this returns the whole table.
            If asCriteria.Count > 0 Then strSql &= " WHERE " & Join(asCriteria.ToArray, " AND ")

            Using oCommand As New SqlCommand(strSql, scConnection, stTransaction)
                oCommand.CommandTimeout = 15
                ' Parameter names in the SQL text and in the collection are the same strings, so
                ' each placeholder binds to its own parameter.
                oCommand.Parameters.AddRange(aspParams)

                Using oAdapter As New SqlDataAdapter(oCommand)
                    Dim oDataSet As New clsRalbetoDsGroup
                    oAdapter.Fill(oDataSet, "Group")
                    Return oDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
             ("clsRalbetoDbGroup.GetRecord: " & _
              "Error retrieving data from table ""Group"": " & _
              ex.Message, ex)
        End Try

    End Function

    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Fill the specified DataSet with "Group" records.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' ----------------------------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        Try

            ' The query has no filter or sort, so every Group row is loaded in server order.
            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"

            ' This overload opens its own connection, so it runs outside any transaction the
            ' caller holds. The Using block disposes the connection even when the query throws.
            Using oConnection As New SqlConnection(Connection.RalbetoConnectionString)
                oConnection.Open()

                Using oCommand As New SqlCommand(strSql, oConnection)
                    oCommand.CommandTimeout = 15

                    Using oAdapter As New SqlDataAdapter(oCommand)
                        ' Rows are added to the caller's DataSet under "Group". If that table
                        ' already exists with a primary key, matching rows are refreshed instead
                        ' of duplicated; otherwise new rows are appended to what is already there.
                        oAdapter.Fill(dsDataSet, "Group")
                    End Using
                End Using

                oConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
              ("clsRalbetoDbGroup.Fill: " & _
               "Error retrieving data from table ""Group"": " & _
               ex.Message, ex)
        End Try

    End Sub

    ''------------------------------------------------------------------------------------------
    '' <summary>
    '' Fill the specified DataSet with "Group" records.
    '' </summary>
    '' <param name="dsDataSet">The DataSet to be filled.</param>
    '' <param name="strOrderBy">The field to sort by.</param>
    '' ----------------------------------------------------------------------------------------------
    Friend Shared Sub FillSort _
     (ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

        Try

            ' The sort term is validated before any connection is opened, so a rejected sort fails
            ' without touching the database.
            ValidateGroupOrderBy(strOrderBy)
            ' Unfiltered SELECT with only an ORDER BY clause.
            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group] ORDER BY " & OrderByTerm(strOrderBy)

            ' Uses a self-opened connection, as the unsorted Fill overload does.
            Using oConnection As New SqlConnection(Connection.RalbetoConnectionString)
                oConnection.Open()

                Using oCommand As New SqlCommand(strSql, oConnection)
                    oCommand.CommandTimeout = 15

                    Using oAdapter As New SqlDataAdapter(oCommand)
                        oAdapter.Fill(dsDataSet, "Group")
                    End Using
                End Using

                oConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
              ("clsRalbetoDbGroup.Fill: " & _
               "Error retrieving data from table ""Group"": " & _
               ex.Message, ex)
        End Try

    End Sub

    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Fill the specified DataSet with "Group" records.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="aspParams">The array of name/value pairs to be used for the query.</param>
    ''' ----------------------------------------------------------------------------------------------
    Friend Shared Sub Fill _
     (ByVal dsDataSet As DataSet, ByVal ParamArray aspParams As SqlParameter())

        Try

            ' The base SELECT gains a WHERE clause only if parameters are supplied.
            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
            Dim asCriteria As New List(Of String)

            For Each oParam As SqlParameter In aspParams

                ' A name without '@' aborts the call before any connection is opened.
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException _
                     ("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                End If

                ' Equality only, as in GetRecord with parameters, but the rows are merged into the
                ' caller's DataSet on a self-opened connection.
                asCriteria.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
            Next

            ' With no parameters this loads the whole table.
            If asCriteria.Count > 0 Then strSql &= " WHERE " & Join(asCriteria.ToArray, " AND ")

            Using oConnection As New SqlConnection(Connection.RalbetoConnectionString)
                oConnection.Open()

                Using oCommand As New SqlCommand(strSql, oConnection)
                    oCommand.CommandTimeout = 15
                    ' The parameters are bound only after the connection is open and the command
                    ' exists; the SQL text was finished before that.
                    oCommand.Parameters.AddRange(aspParams)

                    Using oAdapter As New SqlDataAdapter(oCommand)
                        oAdapter.Fill(dsDataSet, "Group")
                    End Using
                End Using

                oConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
             ("clsRalbetoDbGroup.Fill: " & _
              "Error retrieving data from table ""Group"": " & _
              ex.Message, ex)
        End Try

    End Sub

    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Fill the specified DataSet with "Group" records.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="strOrderBy">The field to sort by</param>
    ''' <param name="aspParams">The array of name/value pairs to be used for the query.</param>
    ''' ----------------------------------------------------------------------------------------------
    Friend Shared Sub FillSort _
     (ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
      ByVal ParamArray aspParams As SqlParameter())

        Try

            ' The WHERE clause must be complete before ORDER BY is appended.
            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
            Dim asCriteria As New List(Of String)

            For Each oParam As SqlParameter In aspParams

                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException _
                     ("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                End If

                ' Equality comparisons only, even for strings.
                asCriteria.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
            Next

            If asCriteria.Count > 0 Then strSql &= " WHERE " & Join(asCriteria.ToArray, " AND ")
            ' The sort is validated after the WHERE clause is built but still before the
            ' connection opens, so a bad sort never reaches the database.
            ValidateGroupOrderBy(strOrderBy)
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using oConnection As New SqlConnection(Connection.RalbetoConnectionString)
                oConnection.Open()

                Using oCommand As New SqlCommand(strSql, oConnection)
                    oCommand.CommandTimeout = 15
                    ' Binding happens after the full SQL text, including ORDER BY, is final.
                    oCommand.Parameters.AddRange(aspParams)

                    Using oAdapter As New SqlDataAdapter(oCommand)
                        oAdapter.Fill(dsDataSet, "Group")
                    End Using
                End Using

                oConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
             ("clsRalbetoDbGroup.Fill: " & _
              "Error retrieving data from table ""Group"": " & _
              ex.Message, ex)
        End Try

    End Sub

    ''------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Fill the specified DataSet with "Group" records.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="aspParams">The array of name/value pairs to be used for the query.</param>
    ''' ----------------------------------------------------------------------------------------------
    Friend Shared Sub FillLike _
     (ByVal dsDataSet As DataSet, ByVal ParamArray aspParams As SqlParameter())

        Try

            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
            Dim asCriteria As New List(Of String)

            For Each oParam As SqlParameter In aspParams

                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException _
                     ("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                End If

                ' Strings use LIKE and other values use '=', as in GetRecordLike; the difference
                ' is that rows are merged into the caller's DataSet instead of a new one.
                If TypeOf oParam.Value Is String Then
                    asCriteria.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & oParam.ParameterName)
                Else
                    asCriteria.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
                End If

            Next

            ' With no parameters every row is loaded.
            If asCriteria.Count > 0 Then strSql &= " WHERE " & Join(asCriteria.ToArray, " AND ")

            Using oConnection As New SqlConnection(Connection.RalbetoConnectionString)
                oConnection.Open()

                Using oCommand As New SqlCommand(strSql, oConnection)
                    oCommand.CommandTimeout = 15
                    ' Wildcards inside a string value are interpreted by LIKE on the server, not
                    ' by this code.
                    oCommand.Parameters.AddRange(aspParams)

                    Using oAdapter As New SqlDataAdapter(oCommand)
                        oAdapter.Fill(dsDataSet, "Group")
                    End Using
                End Using

                oConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
             ("clsRalbetoDbGroup.Fill: " & _
              "Error retrieving data from table ""Group"": " & _
              ex.Message, ex)
        End Try

    End Sub

    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Fill the specified DataSet with "Group" records.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="strOrderBy">The field to sort by</param>
    ''' <param name="aspParams">The array of name/value pairs to be used for the query.</param>
    ''' ----------------------------------------------------------------------------------------------
    Friend Shared Sub FillLikeSort _
     (ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
      ByVal ParamArray aspParams As SqlParameter())

        Try

            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
            Dim asCriteria As New List(Of String)

            For Each oParam As SqlParameter In aspParams

                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException _
                     ("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                End If

                ' Strings use LIKE so wildcards apply; other values are compared with '='.
                If TypeOf oParam.Value Is String Then
                    asCriteria.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & oParam.ParameterName)
                Else
                    asCriteria.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
                End If

            Next

            ' The WHERE clause precedes the ORDER BY clause appended next.
            If asCriteria.Count > 0 Then strSql &= " WHERE " & Join(asCriteria.ToArray, " AND ")
            ValidateGroupOrderBy(strOrderBy)
            ' The ORDER BY clause is the last part added, after the validated sort term is
            ' rendered.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using oConnection As New SqlConnection(Connection.RalbetoConnectionString)
                oConnection.Open()

                Using oCommand As New SqlCommand(strSql, oConnection)
                    oCommand.CommandTimeout = 15
                    ' The parameters bind to the WHERE placeholders only; the sort part contains
                    ' no parameters.
                    oCommand.Parameters.AddRange(aspParams)

                    Using oAdapter As New SqlDataAdapter(oCommand)
                        oAdapter.Fill(dsDataSet, "Group")
                    End Using
                End Using

                oConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
             ("clsRalbetoDbGroup.Fill: " & _
              "Error retrieving data from table ""Group"": " & _
              ex.Message, ex)
        End Try

    End Sub

    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Fill the specified DataSet with the specified "Group" record.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="intGroupID">Primary key.</param>
    ''' ----------------------------------------------------------------------------------------------
    Friend Shared Sub Fill _
     (ByVal dsDataSet As DataSet, _
      ByVal intGroupID As Integer)

        Try

            ' This is a filter on one GroupID; a missing ID leaves the caller's DataSet unchanged
            ' rather than raising an error.
            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group] WHERE [GroupID] = @GroupID"

            Using oConnection As New SqlConnection(Connection.RalbetoConnectionString)
                oConnection.Open()

                Using oCommand As New SqlCommand(strSql, oConnection)
                    oCommand.CommandTimeout = 15
                    ' The Integer is bound as an int parameter and never concatenated into the SQL
                    ' text.
                    oCommand.Parameters.AddWithValue("@GroupID", intGroupID)

                    Using oAdapter As New SqlDataAdapter(oCommand)
                        ' An existing Group table in the caller's DataSet keeps its other rows;
                        ' this row is appended or, with a primary key, refreshed.
                        oAdapter.Fill(dsDataSet, "Group")
                    End Using
                End Using

                oConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
             ("clsRalbetoDbGroup.Fill: " & _
              "Error retrieving data from table ""Group"": " & _
              ex.Message, ex)
        End Try

    End Sub

    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Fill the specified DataSet with the specified "Group" record.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="strOrderBy">The field to sort by</param>
    ''' <param name="intGroupID">Primary key.</param>
    ''' ----------------------------------------------------------------------------------------------
    Friend Shared Sub FillSort _
     (ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
      ByVal intGroupID As Integer)

        Try

            ' Validation runs first, so an invalid sort fails even though the filter returns at
            ' most one row.
            ValidateGroupOrderBy(strOrderBy)
            ' ORDER BY follows the key filter; with a single row returned the sort has no visible
            ' effect, but the term still has to pass ValidateGroupOrderBy.
            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group] WHERE [GroupID] = @GroupID" & " ORDER BY " & OrderByTerm(strOrderBy)

            Using oConnection As New SqlConnection(Connection.RalbetoConnectionString)
                oConnection.Open()

                Using oCommand As New SqlCommand(strSql, oConnection)
                    oCommand.CommandTimeout = 15
                    oCommand.Parameters.AddWithValue("@GroupID", intGroupID)

                    Using oAdapter As New SqlDataAdapter(oCommand)
                        oAdapter.Fill(dsDataSet, "Group")
                    End Using
                End Using

                oConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
              ("clsRalbetoDbGroup.Fill: " & _
               "Error retrieving data from table ""Group"": " & _
               ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills from the caller's connection with no transaction. SqlDataAdapter.Fill opens a closed
    ''' connection and closes it again afterwards, and leaves an already open connection open.
    ''' Because the command sets no Transaction, a pending local transaction on that connection
    ''' makes the call fail.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        Try

            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"

            ' The caller owns the connection, so only the command and adapter are disposed here.
            Using oCommand As New SqlCommand(strSql, scConnection)
                oCommand.CommandTimeout = 15

                Using oAdapter As New SqlDataAdapter(oCommand)
                    ' Rows are merged into the caller's DataSet under the "Group" table name.
                    oAdapter.Fill(dsDataSet, "Group")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
              ("clsRalbetoDbGroup.Fill: " & _
               "Error retrieving data from table ""Group"": " & _
               ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Sorted, unfiltered load on the caller's connection; the same open/closed and no-transaction
    ''' rules apply as in the Fill overload above.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

        Try

            ' Validation runs before the command is created, so a rejected sort never touches the
            ' caller's connection.
            ValidateGroupOrderBy(strOrderBy)
            ' The sort term is the only variable part of this SQL text.
            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]" & " ORDER BY " & OrderByTerm(strOrderBy)

            Using oCommand As New SqlCommand(strSql, scConnection)
                oCommand.CommandTimeout = 15

                Using oAdapter As New SqlDataAdapter(oCommand)
                    oAdapter.Fill(dsDataSet, "Group")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
              ("clsRalbetoDbGroup.Fill: " & _
               "Error retrieving data from table ""Group"": " & _
               ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Equality filter on the caller's connection, with no transaction attached to the command.
    ''' </summary>
    Friend Shared Sub Fill _
       (ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams As SqlParameter())

        Try

            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
            Dim asCriteria As New List(Of String)

            For Each oParam As SqlParameter In aspParams

                ' The name check runs before anything is sent on the caller's connection.
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException _
                     ("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                End If

                ' Each parameter adds "[Column] = @Column"; for example, "@GroupID" = 5 becomes
                ' "[GroupID] = @GroupID".
                asCriteria.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
            Next

            ' Without parameters the whole table is loaded onto the caller's connection.
            If asCriteria.Count > 0 Then strSql &= " WHERE " & Join(asCriteria.ToArray, " AND ")

            Using oCommand As New SqlCommand(strSql, scConnection)
                oCommand.CommandTimeout = 15
                ' The caller's parameter objects become part of this command's collection.
                oCommand.Parameters.AddRange(aspParams)

                Using oAdapter As New SqlDataAdapter(oCommand)
                    oAdapter.Fill(dsDataSet, "Group")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
             ("clsRalbetoDbGroup.Fill: " & _
              "Error retrieving data from table ""Group"": " & _
              ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Equality filter plus sort on the caller's connection, with no transaction. The WHERE clause
    ''' is built first, then the sort is validated and appended, all before the command is created.
    ''' </summary>
    Friend Shared Sub FillSort _
       (ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams As SqlParameter())

        Try

            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
            Dim asCriteria As New List(Of String)

            For Each oParam As SqlParameter In aspParams

                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException _
                     ("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                End If

                ' Every value, including strings, is compared with '='.
                asCriteria.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
            Next

            If asCriteria.Count > 0 Then strSql &= " WHERE " & Join(asCriteria.ToArray, " AND ")
            ' If validation throws here, nothing has yet been executed on the caller's connection.
            ValidateGroupOrderBy(strOrderBy)
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using oCommand As New SqlCommand(strSql, scConnection)
                oCommand.CommandTimeout = 15
                ' The parameters bind to the WHERE placeholders; the ORDER BY text holds no
                ' placeholders.
                oCommand.Parameters.AddRange(aspParams)

                Using oAdapter As New SqlDataAdapter(oCommand)
                    oAdapter.Fill(dsDataSet, "Group")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wrapped like every other failure, so callers catch ApplicationException and inspect
            ' InnerException for the cause.
            Throw New ApplicationException _
             ("clsRalbetoDbGroup.Fill: " & _
              "Error retrieving data from table ""Group"": " & _
              ex.Message, ex)
        End Try

    End Sub

#End Region

End Class
