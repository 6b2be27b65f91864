' Reads rows of the PosPriceBreakQuantity table, either into a new clsDsPosPriceBreakQuantity
' dataset or as a single typed row. Every query selects the same five columns. The variants differ
' in the WHERE clause: none, a GUID key, exact matches from caller parameters, or LIKE for
' string-valued parameters. Some also append an ORDER BY built by OrderByTerm. The dataset methods
' open and close their own connection from Connection.PcsConnectionString, while the GetDataRow
' family runs on a connection the caller supplies and keeps only the first row. All methods
' rethrow ThreadAbortException untouched and wrap any other failure in an ApplicationException
' that keeps the original as InnerException.
Imports PlantControlSystemManager.modGlobals
Imports System.Collections.Generic
Imports System.Threading

Partial Friend NotInheritable Class clsDbPosPriceBreakQuantity

    ''' <summary>
    ''' Returns every row of the table as a new dataset, unfiltered and in whatever order the server
    ''' yields. Nothing is cached, so each call is a fresh round trip to the database.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsPosPriceBreakQuantity
        Try
            Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"
            ' The connection is created, opened and disposed inside this method, so callers need
            ' no connection of their own. The Using block releases it even when Fill throws.
            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, cnConnection)
                    ' Thirty seconds, the same as the SqlCommand default, written out so a slow
                    ' query raises a timeout SqlException, which the general Catch below wraps.
                    cmCommand.CommandTimeout = 30
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
                        GetDataSet = New clsDsPosPriceBreakQuantity
                        ' The table name argument makes Fill load into the dataset's
                        ' PosPriceBreakQuantity table rather than a new default one named Table,
                        ' so the typed rows land where callers read them.
                        daAdapter.Fill(GetDataSet, "PosPriceBreakQuantity")
                    End Using
                End Using
                ' Closes explicitly on the success path; disposal at End Using covers the path
                ' where an exception leaves the block early.
                cnConnection.Close()
            End Using
        Catch Ex As ThreadAbortException
            ' ThreadAbortException is rethrown as is, so an aborting thread is not reported as a
            ' data error by the wrapping Catch that follows.
            Throw
        Catch Ex As Exception
            ' Any other failure is wrapped with the table name and the original message, including
            ' a failed Open, a timeout or invalid SQL. The original exception stays as
            ' InnerException for diagnosis.
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataSet: Error retrieving data from table ""PosPriceBreakQuantity"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Same query as GetDataSet with an ORDER BY appended. The text from OrderByTerm is
    ''' concatenated into the SQL instead of being bound as a parameter, because SQL Server does not
    ''' accept parameters in place of ORDER BY column names.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsPosPriceBreakQuantity
        Try
            ' strOrderBy is appended as written. It must be a valid ORDER BY list in bracketed
            ' column names, for example "[BreakQuantity] DESC". An empty string leaves the rows
            ' unsorted.
            Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity] ORDER BY " & OrderByTerm(strOrderBy)
            ' From here the steps match GetDataSet: a private connection, a 30-second timeout, and
            ' a fill into a new dataset under the PosPriceBreakQuantity table name.
            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
                        GetDataSetSort = New clsDsPosPriceBreakQuantity
                        daAdapter.Fill(GetDataSetSort, "PosPriceBreakQuantity")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch Ex As ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataSet: Error retrieving data from table ""PosPriceBreakQuantity"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Filters by caller-supplied parameters. Each becomes an exact equality test on the column of
    ''' the same name, and the tests are joined with AND. An empty array leaves out the WHERE
    ''' clause, so all rows come back.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosPriceBreakQuantity
        Try
            Dim aastrParams As List(Of String) = New List(Of String)
            Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"
            ' The loop builds the WHERE text before any connection is opened, so a bad parameter
            ' name fails fast without a database round trip.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' A name without a leading @ throws inside the Try. The general Catch then rewraps
                ' it, so the caller sees the "missing leading '@'" text inside the "Error
                ' retrieving data" message.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Trim strips @ from both ends of the name, so a parameter named @PriceBreakID
                    ' yields "[PriceBreakID] = @PriceBreakID". The column name and the placeholder
                    ' both come from the one ParameterName, so it must equal a real column of the
                    ' table once the @ is removed.
                    aastrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aastrParams.Count > 0 Then
                ' Example: parameters @PriceBreakID and @Active give "... FROM
                ' [PosPriceBreakQuantity] WHERE [PriceBreakID] = @PriceBreakID AND [Active] =
                ' @Active", so a row is returned only if it meets every condition.
                strSql &= " WHERE " & Join(aastrParams.ToArray, " AND ")
            End If
            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30
                    ' The same SqlParameter objects supply both the placeholders written into the
                    ' WHERE text and the values sent to the server. SQL Server binds them by name,
                    ' so the order of the array does not matter.
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
                        GetDataSet = New clsDsPosPriceBreakQuantity
                        daAdapter.Fill(GetDataSet, "PosPriceBreakQuantity")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch Ex As ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataSet: Error retrieving data from table ""PosPriceBreakQuantity"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the equality filter of the ParamArray GetDataSet with an ORDER BY. strOrderBy comes
    ''' first because a ParamArray must be the last parameter in Visual Basic.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosPriceBreakQuantity
        Try
            Dim aastrParams As List(Of String) = New List(Of String)
            Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    aastrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aastrParams.Count > 0 Then
                strSql &= " WHERE " & Join(aastrParams.ToArray, " AND ")
            End If
            ' ORDER BY is appended after the WHERE clause, as SQL requires. With @Active alone,
            ' the text ends "WHERE [Active] = @Active ORDER BY " followed by whatever OrderByTerm
            ' returns.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
                        GetDataSetSort = New clsDsPosPriceBreakQuantity
                        daAdapter.Fill(GetDataSetSort, "PosPriceBreakQuantity")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch Ex As ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataSet: Error retrieving data from table ""PosPriceBreakQuantity"": " & Ex.Message, Ex)
        End Try
    End Function


    ''' <summary>
    ''' Works like the ParamArray GetDataSet, but a parameter whose Value is a String is compared
    ''' with LIKE instead of =. No wildcards are added here, so a caller wanting a partial match
    ''' must put % or _ into the value itself.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosPriceBreakQuantity
        Try
            Dim aastrParams As List(Of String) = New List(Of String)
            Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    ' The choice rests on the runtime type of Value, not on the parameter's
                    ' SqlDbType, so a parameter whose Value is Nothing or DBNull takes the =
                    ' branch. Example: @BreakQuantity holding the String "1%" gives
                    ' "[BreakQuantity] LIKE @BreakQuantity".
                    aastrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Numbers, GUIDs, Booleans and every other non-string value keep an exact
                    ' equality test, because LIKE is a pattern match on text.
                    aastrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aastrParams.Count > 0 Then
                strSql &= " WHERE " & Join(aastrParams.ToArray, " AND ")
            End If
            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
                        GetDataSetLike = New clsDsPosPriceBreakQuantity
                        daAdapter.Fill(GetDataSetLike, "PosPriceBreakQuantity")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch Ex As ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataSet: Error retrieving data from table ""PosPriceBreakQuantity"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Applies the LIKE filter of GetDataSetLike and then the ORDER BY of GetDataSetSort. Otherwise
    ''' the connection, timeout and fill steps are the same as the other dataset methods.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosPriceBreakQuantity
        Try
            Dim aastrParams As List(Of String) = New List(Of String)
            Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    aastrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aastrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aastrParams.Count > 0 Then
                strSql &= " WHERE " & Join(aastrParams.ToArray, " AND ")
            End If
            ' The order clause goes last, after the AND-joined conditions. With no parameters it
            ' follows the FROM clause directly.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
                        GetDataSetLikeSort = New clsDsPosPriceBreakQuantity
                        daAdapter.Fill(GetDataSetLikeSort, "PosPriceBreakQuantity")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch Ex As ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataSet: Error retrieving data from table ""PosPriceBreakQuantity"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Looks up rows by PriceBreakQuantityID. The result is a dataset rather than a row, so an ID
    ''' with no match comes back as an empty table, not as Nothing.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal guidPriceBreakQuantityID As Guid) As clsDsPosPriceBreakQuantity
        Try
            Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity] WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID"
            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Guid value, so the parameter is
                    ' sent as a uniqueidentifier and compared with the column without text
                    ' conversion.
                    cmCommand.Parameters.AddWithValue("@PriceBreakQuantityID", guidPriceBreakQuantityID)
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
                        GetDataSet = New clsDsPosPriceBreakQuantity
                        daAdapter.Fill(GetDataSet, "PosPriceBreakQuantity")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch Ex As ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataSet: Error retrieving data from table ""PosPriceBreakQuantity"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same key lookup as the Guid overload of GetDataSet, with OrderByTerm's ORDER BY
    ''' appended after the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal guidPriceBreakQuantityID As Guid) As clsDsPosPriceBreakQuantity
        Try
            Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity] WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID ORDER BY " & OrderByTerm(strOrderBy)
            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddWithValue("@PriceBreakQuantityID", guidPriceBreakQuantityID)
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
                        GetDataSetSort = New clsDsPosPriceBreakQuantity
                        daAdapter.Fill(GetDataSetSort, "PosPriceBreakQuantity")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch Ex As ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataSet: Error retrieving data from table ""PosPriceBreakQuantity"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same SQL and returns the same dataset shape as GetDataSet(Guid). Only the method
    ''' name in the error text differs, so a failure report shows which entry point was used.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal guidPriceBreakQuantityID As Guid) As clsDsPosPriceBreakQuantity
        Try
            Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity] WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID"
            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddWithValue("@PriceBreakQuantityID", guidPriceBreakQuantityID)
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
                        GetRecord = New clsDsPosPriceBreakQuantity
                        daAdapter.Fill(GetRecord, "PosPriceBreakQuantity")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch Ex As ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetRecord: Error retrieving data from table ""PosPriceBreakQuantity"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Record form of the ParamArray filter: an exact = on each named column, joined with AND.
    ''' Every match is returned in the dataset, not only the first.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosPriceBreakQuantity
        Try
            Dim aastrParams As List(Of String) = New List(Of String)
            Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    aastrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aastrParams.Count > 0 Then
                strSql &= " WHERE " & Join(aastrParams.ToArray, " AND ")
            End If
            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
                        GetRecord = New clsDsPosPriceBreakQuantity
                        daAdapter.Fill(GetRecord, "PosPriceBreakQuantity")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch Ex As ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetRecord: Error retrieving data from table ""PosPriceBreakQuantity"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Record form of the LIKE filter: String values use LIKE and all other values use =. The error
    ''' text names GetRecord.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosPriceBreakQuantity
        Try
            Dim aastrParams As List(Of String) = New List(Of String)
            Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    aastrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aastrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aastrParams.Count > 0 Then
                strSql &= " WHERE " & Join(aastrParams.ToArray, " AND ")
            End If
            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
                        GetRecordLike = New clsDsPosPriceBreakQuantity
                        daAdapter.Fill(GetRecordLike, "PosPriceBreakQuantity")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch Ex As ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetRecord: Error retrieving data from table ""PosPriceBreakQuantity"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Unlike the dataset methods, this runs on a connection owned by the caller and neither closes
    ''' nor disposes it. SqlDataAdapter.Fill opens a closed connection for the fill and closes it
    ''' again, and leaves an open one open, so the caller's connection state is kept.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsDbPosPriceBreakQuantity.clsDrPosPriceBreakQuantity
        ' Preset to Nothing so that an empty result returns Nothing instead of throwing. Callers
        ' must test for Nothing before reading fields.
        GetDataRow = Nothing
        Try
            Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"
            ' scConnection is only lent to the command and is not in a Using block, so its
            ' lifetime stays with the caller.
            Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30
                Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
                    ' Rows are loaded into the typed table clsDtPosPriceBreakQuantity, which is
                    ' what allows Rows(0) to be cast to the typed row class below.
                    Using dtTable As clsDbPosPriceBreakQuantity.clsDtPosPriceBreakQuantity = New clsDbPosPriceBreakQuantity.clsDtPosPriceBreakQuantity
                        daAdapter.Fill(dtTable)
                        ' Only the first row is kept. The query has no ORDER BY, so when several
                        ' rows exist, which one comes first is up to the server. With 3 rows
                        ' fetched one of them is returned; with 0 rows the result stays Nothing.
                        If dtTable.Rows.Count > 0 Then GetDataRow = CType(dtTable.Rows(0), clsDbPosPriceBreakQuantity.clsDrPosPriceBreakQuantity)
                    End Using
                End Using
            End Using
        Catch Ex As ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataRow: Error retrieving data from table ""PosPriceBreakQuantity"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the first row that matches every parameter by exact =, on the caller's connection.
    ''' An empty parameter array puts no WHERE clause on the query, so it behaves like the
    ''' single-argument GetDataRow.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbPosPriceBreakQuantity.clsDrPosPriceBreakQuantity
        GetDataRow = Nothing
        Try
            Dim aastrParams As List(Of String) = New List(Of String)
            Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    aastrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aastrParams.Count > 0 Then
                strSql &= " WHERE " & Join(aastrParams.ToArray, " AND ")
            End If
            ' Here too the caller's connection is passed in without a Using block, so the
            ' connection stays open or closed as the caller left it.
            Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
                    Using dtTable As clsDbPosPriceBreakQuantity.clsDtPosPriceBreakQuantity = New clsDbPosPriceBreakQuantity.clsDtPosPriceBreakQuantity
                        daAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then GetDataRow = CType(dtTable.Rows(0), clsDbPosPriceBreakQuantity.clsDrPosPriceBreakQuantity)
                    End Using
                End Using
            End Using
        Catch Ex As ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataRow: Error retrieving data from table ""PosPriceBreakQuantity"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' First-row form of the LIKE filter: String values use LIKE and others use =. The result is
    ''' Nothing when no row matches.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbPosPriceBreakQuantity.clsDrPosPriceBreakQuantity
        GetDataRowLike = Nothing
        Try
            Dim aastrParams As List(Of String) = New List(Of String)
            Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    aastrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aastrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aastrParams.Count > 0 Then
                strSql &= " WHERE " & Join(aastrParams.ToArray, " AND ")
            End If
            Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
                    Using dtTable As clsDbPosPriceBreakQuantity.clsDtPosPriceBreakQuantity = New clsDbPosPriceBreakQuantity.clsDtPosPriceBreakQuantity
                        daAdapter.Fill(dtTable)
                        ' When a wildcard pattern matches several rows, only one is returned. With
                        ' no ORDER BY, which one is not fixed, so callers needing a particular row
                        ' must filter more narrowly.
                        If dtTable.Rows.Count > 0 Then GetDataRowLike = CType(dtTable.Rows(0), clsDbPosPriceBreakQuantity.clsDrPosPriceBreakQuantity)
                    End Using
                End Using
            End Using
        Catch Ex As ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataRow: Error retrieving data from table ""PosPriceBreakQuantity"": " & Ex.Message, Ex)
        End Try
    End Function

End Class
