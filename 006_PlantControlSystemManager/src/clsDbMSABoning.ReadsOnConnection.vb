' Reads rows of the MSABoning table into a typed dataset, a typed table or a single typed row, and
' every query selects the same twenty-column list. Filters come from one of two places. Some
' methods bind an integer group ID as @fldMSABoningGroupID. Others take caller-supplied
' SqlParameters whose names, without the '@', become column names joined with AND; the Like
' variants compare string values with LIKE and everything else with '='. The sort variants pass
' the caller's ORDER BY text through CheckMSABoningOrderBy before appending it. Dataset methods
' run on the bare connection, while the row and table methods enlist in a supplied SqlTransaction,
' and failures other than thread aborts are rethrown as ApplicationException with the original as
' InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbMSABoning

#Region "Public Functions"

#Region "Select Functions"

    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSABoning

        Try
            Dim strSelect As String
            Dim spParameter As SqlParameter
            '---Create the select query--------
            Dim asValues As New List(Of String)
            strSelect = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"
            ' Builds one condition per parameter. Example: @fldMSABoningGroupDescription =
            ' "Prime%" and @fldMSABoningGroupActive = True give [fldMSABoningGroupDescription]
            ' LIKE @fldMSABoningGroupDescription and [fldMSABoningGroupActive] =
            ' @fldMSABoningGroupActive.
            For Each spParameter In aspParams
                ' The name is written verbatim as the SQL placeholder, so it must carry the '@'
                ' prefix; this throw happens inside the Try and reaches the caller wrapped by the
                ' general handler below.
                If spParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' Only values whose runtime type is String take the LIKE branch; numbers,
                ' booleans, dates, DBNull and Nothing all fall to the equality branch.
                If TypeOf spParameter.Value Is String Then
                    ' Trim strips '@' from both ends of the name, leaving the bare column name
                    ' inside the brackets while the untrimmed name stays as the placeholder.
                    asValues.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    asValues.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next
            ' With an empty parameter array no WHERE is added, so the select covers the full
            ' table; two conditions produce ' WHERE a AND b'.
            If asValues.Count > 0 Then
                strSelect &= " WHERE " & Join(asValues.ToArray, " AND ")
            End If
            '-----------------------------------

            Using scmCommand As New SqlCommand(strSelect, scConnection)
                ' Thirty seconds is also SqlCommand's default, so changing it here affects only
                ' this query.
                scmCommand.CommandTimeout = 30   'timeout limit before the .net process cancels
                ' Binds the caller's own SqlParameter objects. A parameter can belong to only one
                ' command's parameter collection, so callers need fresh parameter objects for each
                ' call.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    ' Fill opens the connection if it is closed and closes it again afterwards,
                    ' but leaves an already open connection open; rows go into the dataset's
                    ' "MSABoning" table.
                    GetDataSetLike = New clsDsMSABoning
                    sdaDataAdapter.Fill(GetDataSetLike, "MSABoning")
                End Using
            End Using

        Catch eX As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown as they are, so they keep their type instead of being
            ' wrapped by the general handler.
            Throw
        Catch eX As Exception
            ' Any other failure, including the '@' check above and SQL errors, becomes an
            ' ApplicationException with the original kept as InnerException.
            Throw New ApplicationException("clsDbMSABoning.GetDataSet: Error retrieving data from table ""MSABoning"": " & eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' Filters the same way as GetDataSetLike, then sorts the rows by the caller's ORDER BY text.
    ''' That text is checked before it is appended, because it goes into the SQL as literal text
    ''' rather than as a bound parameter.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSABoning

        Try
            Dim strSelect As String
            Dim spParameter As SqlParameter
            '---Create the select query--------
            Dim asValues As New List(Of String)
            strSelect = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"
            For Each spParameter In aspParams
                If spParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                If TypeOf spParameter.Value Is String Then
                    asValues.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    asValues.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next
            If asValues.Count > 0 Then
                strSelect &= " WHERE " & Join(asValues.ToArray, " AND ")
            End If
            ' Validation must come before the concatenation, and ORDER BY is appended after the
            ' WHERE clause because SQL requires that order. Example: "fldMSABoningGroupNo DESC"
            ' yields '... WHERE ... ORDER BY fldMSABoningGroupNo DESC'.
            CheckMSABoningOrderBy(strOrderBy)
            strSelect &= " ORDER BY " & strOrderBy
            '-----------------------------------

            Using scmCommand As New SqlCommand(strSelect, scConnection)
                scmCommand.CommandTimeout = 30   'timeout limit before the .net process cancels
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    GetDataSetLikeSort = New clsDsMSABoning
                    sdaDataAdapter.Fill(GetDataSetLikeSort, "MSABoning")
                End Using
            End Using

        Catch eX As System.Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbMSABoning.GetDataSet: Error retrieving data from table ""MSABoning"": " & eX.Message, eX)
        End Try

    End Function
    ''' <summary>
    ''' Loads the rows whose [fldMSABoningGroupID] equals the given value into a new clsDsMSABoning;
    ''' an ID with no matching row yields a dataset whose MSABoning table is empty.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal intfldMSABoningGroupID As Integer) As clsDsMSABoning

        Try
            Dim strSelect As String
            strSelect = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID"

            Using scmCommand As New SqlCommand(strSelect, scConnection)
                scmCommand.CommandTimeout = 30	     'timeout limit before the .net cancels the process
                ' AddWithValue infers the SQL type from the Integer argument, so the value is sent
                ' as an int parameter.
                scmCommand.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    GetDataSet = New clsDsMSABoning
                    sdaDataAdapter.Fill(GetDataSet, "MSABoning")
                End Using
            End Using

        Catch eX As System.Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbMSABoning.GetDataSet: Error retrieving data from table ""MSABoning"": " & eX.Message, eX)
        End Try

    End Function
    ''' <summary>
    ''' Performs the same key lookup as GetDataSet, with an ORDER BY appended from the caller's
    ''' text.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intfldMSABoningGroupID As Integer) As clsDsMSABoning

        Try
            Dim strSelect As String
            ' The check runs before the select string is built, so a rejected sort text throws
            ' before any SQL is formed or sent.
            CheckMSABoningOrderBy(strOrderBy)
            strSelect = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID ORDER BY " & strOrderBy

            Using scmCommand As New SqlCommand(strSelect, scConnection)
                scmCommand.CommandTimeout = 30	     'timeout limit before the .net cancels the process
                scmCommand.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    GetDataSetSort = New clsDsMSABoning
                    sdaDataAdapter.Fill(GetDataSetSort, "MSABoning")
                End Using
            End Using

        Catch eX As System.Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbMSABoning.GetDataSet: Error retrieving data from table ""MSABoning"": " & eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' Runs the same query and returns the same result shape as GetDataSet(connection, ID); only
    ''' the error message prefix differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal intfldMSABoningGroupID As Integer) As clsDsMSABoning

        Try
            Dim strSelect As String
            strSelect = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID"

            Using scmCommand As New SqlCommand(strSelect, scConnection)
                scmCommand.CommandTimeout = 30	     'timeout limit before the .net cancels the process
                scmCommand.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    GetRecord = New clsDsMSABoning
                    sdaDataAdapter.Fill(GetRecord, "MSABoning")
                End Using
            End Using

        Catch eX As System.Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbMSABoning.GetRecord: Error retrieving data from table ""MSABoning"": " & eX.Message, eX)
        End Try

    End Function

#End Region

#Region "Select with optional WHERE clauses"

    ''' <summary>
    ''' Unlike the Like variants, this matches every parameter with '=', even strings, so a value of
    ''' "Prime%" matches only that literal text and does not act as a wildcard pattern. Parameter
    ''' names again double as column names, and passing no parameters returns the whole table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSABoning

        Try
            Dim strSelect As String
            Dim spParameter As SqlParameter
            '---Create the select query--------
            Dim asValues As New List(Of String)
            strSelect = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"
            For Each spParameter In aspParams
                If spParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' Every parameter becomes '[column] = @name' whatever the type of its value.
                asValues.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next
            If asValues.Count > 0 Then
                strSelect &= " WHERE " & Join(asValues.ToArray, " AND ")
            End If
            '-----------------------------------

            Using scmCommand As New SqlCommand(strSelect, scConnection)
                scmCommand.CommandTimeout = 30   'timeout limit before the .net process cancels
                ' As in the other parameter-array methods, the passed objects join this command's
                ' collection, so reuse in a later call needs new instances.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    GetRecord = New clsDsMSABoning
                    sdaDataAdapter.Fill(GetRecord, "MSABoning")
                End Using
            End Using

        Catch eX As System.Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbMSABoning.GetRecord: Error retrieving data from table ""MSABoning"": " & eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' Builds the WHERE clause the same way as GetDataSetLike, using LIKE for strings and '='
    ''' otherwise, and returns the matches in a new clsDsMSABoning.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSABoning

        Try
            Dim strSelect As String
            Dim spParameter As SqlParameter
            '---Create the select query--------
            Dim asValues As New List(Of String)
            strSelect = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"
            For Each spParameter In aspParams
                If spParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                If TypeOf spParameter.Value Is String Then
                    asValues.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    asValues.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next
            If asValues.Count > 0 Then
                strSelect &= " WHERE " & Join(asValues.ToArray, " AND ")
            End If
            '-----------------------------------

            Using scmCommand As New SqlCommand(strSelect, scConnection)
                scmCommand.CommandTimeout = 30   'timeout limit before the .net process cancels
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    GetRecordLike = New clsDsMSABoning
                    sdaDataAdapter.Fill(GetRecordLike, "MSABoning")
                End Using
            End Using

        Catch eX As System.Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbMSABoning.GetRecord: Error retrieving data from table ""MSABoning"": " & eX.Message, eX)
        End Try

    End Function

#End Region

#Region "Select - DataRow"

    ''' <summary>
    ''' Reads the whole table on the given connection and transaction and returns only its first
    ''' row, or Nothing when the table is empty. The query has no ORDER BY, so the server decides
    ''' which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbMSABoning.clsDrMSABoning

        ' Preset so that an empty result returns Nothing instead of a row.
        GetDataRow = Nothing
        Try
            Dim strSelect As String
            strSelect = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"

            ' The transaction argument is attached to the command. SqlClient requires a command to
            ' carry the connection's pending local transaction when there is one, and accepts
            ' Nothing when there is none.
            Using scmCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30	     'timeout limit before the .net cancels the process
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    Using dtDataTable As New clsDtMSABoning
                        ' Fills a standalone table instance rather than a named table inside a
                        ' dataset, so the rows land in the clsDtMSABoning created here.
                        sdaDataAdapter.Fill(dtDataTable)
                        ' Rows(0) is read only after the count check, which avoids an out-of-range
                        ' index on an empty result.
                        If dtDataTable.Rows.Count > 0 Then
                            GetDataRow = dtDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch eX As System.Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbMSABoning.GetDataRow: Error retrieving data from table ""MSABoning"": " & eX.Message, eX)
        End Try

    End Function

#End Region

#Region "Select - DataRow with optional WHERE clauses"

    ''' <summary>
    ''' Filters with '=' on each parameter, as GetRecord(connection, parameters) does, but runs
    ''' within the given transaction and returns only the first matching row, or Nothing.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbMSABoning.clsDrMSABoning

        GetDataRow = Nothing
        Try
            Dim strSelect As String
            Dim spParameter As SqlParameter
            '---Create the select query--------
            Dim asValues As New List(Of String)
            strSelect = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"
            For Each spParameter In aspParams
                If spParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' Strings are compared exactly here as well; only GetDataRowLike applies LIKE at
                ' the row level.
                asValues.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next
            If asValues.Count > 0 Then
                strSelect &= " WHERE " & Join(asValues.ToArray, " AND ")
            End If
            '-----------------------------------

            Using scmCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30   'timeout limit before the .net process cancels
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    Using dtDataTable As New clsDtMSABoning
                        sdaDataAdapter.Fill(dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then
                            GetDataRow = dtDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch eX As System.Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbMSABoning.GetDataRow: Error retrieving data from table ""MSABoning"": " & eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' Uses LIKE for strings and '=' otherwise, inside the given transaction, and returns the first
    ''' match or Nothing; a pattern that matches several rows still yields a single row.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbMSABoning.clsDrMSABoning

        GetDataRowLike = Nothing
        Try
            Dim strSelect As String
            Dim spParameter As SqlParameter
            '---Create the select query--------
            Dim asValues As New List(Of String)
            strSelect = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"
            For Each spParameter In aspParams
                If spParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                If TypeOf spParameter.Value Is String Then
                    asValues.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    asValues.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next
            If asValues.Count > 0 Then
                strSelect &= " WHERE " & Join(asValues.ToArray, " AND ")
            End If
            '-----------------------------------

            Using scmCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30   'timeout limit before the .net process cancels
                ' As in the dataset methods, the parameter objects become part of this command's
                ' collection for the call.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    Using dtDataTable As New clsDtMSABoning
                        sdaDataAdapter.Fill(dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then
                            GetDataRowLike = dtDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch eX As System.Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbMSABoning.GetDataRow: Error retrieving data from table ""MSABoning"": " & eX.Message, eX)
        End Try

    End Function

#End Region

#Region "Select - DataRow with Pk as parameter"

    ''' <summary>
    ''' Looks up a row by [fldMSABoningGroupID] within the given transaction and returns it, or
    ''' Nothing when no row has that ID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intfldMSABoningGroupID As Integer) As clsDbMSABoning.clsDrMSABoning

        GetDataRow = Nothing
        Try
            Dim strSelect As String
            strSelect = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID"

            Using scmCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30	     'timeout limit before the .net cancels the process
                scmCommand.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    Using dtDataTable As New clsDtMSABoning
                        sdaDataAdapter.Fill(dtDataTable)
                        ' When more than one row shares the ID, only the first one returned by the
                        ' server is kept.
                        If dtDataTable.Rows.Count > 0 Then
                            GetDataRow = dtDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch eX As System.Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbMSABoning.GetDataRow: Error retrieving data from table ""MSABoning"": " & eX.Message, eX)
        End Try

    End Function

#End Region

#Region "Select - DataTable"

    ''' <summary>
    ''' Loads every row of the table within the given transaction into a new clsDtMSABoning; there
    ''' is no filter or row limit, so the result grows with the table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbMSABoning.clsDtMSABoning

        Try
            Dim strSelect As String
            strSelect = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"

            Using scmCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30	     'timeout limit before the .net cancels the process
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    GetDataTable = New clsDtMSABoning
                    sdaDataAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch eX As System.Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbMSABoning.GetDataTable: Error retrieving data from table ""MSABoning"": " & eX.Message, eX)
        End Try

    End Function

#End Region

#End Region

    ''' <summary>
    ''' Guards the ORDER BY text that the sort methods concatenate into the SQL, requiring it to
    ''' match a restricted pattern and throwing otherwise.
    ''' </summary>
    Private Shared Sub CheckMSABoningOrderBy(ByVal strOrderBy As String)
        ' Accepts one or more comma-separated terms, each made of word characters, brackets and
        ' dots, optionally followed by whitespace and ASC or DESC in any case, with surrounding
        ' whitespace allowed. Example: "[fldMSABoningGroupNo] desc, fldMSABoningGroupID" passes;
        ' "LEN(fldMSABoningGroupBrand)" fails on the parentheses; "fldMSABoningGroupNo DESC NULLS"
        ' fails because only ASC or DESC may follow a term. Nothing, an empty string and
        ' all-whitespace text are rejected.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*[\w\[\]\.]+(\s+(ASC|DESC))?(\s*,\s*[\w\[\]\.]+(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
            ' Both sort methods call this inside their Try, so callers receive this exception
            ' wrapped again with the calling method's error prefix.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
    End Sub

End Class
