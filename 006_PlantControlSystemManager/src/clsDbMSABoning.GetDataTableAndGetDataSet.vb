' Reads rows of the MSABoning table into new clsDtMSABoning or clsDsMSABoning objects through
' shared query methods that keep no state between calls. Each method builds one SELECT of the same
' twenty columns. Some add a WHERE clause from caller-supplied SqlParameters whose names also
' serve as column names, and some add an ORDER BY term produced by OrderByTerm. Each call then
' opens its own connection from modGlobals.Connection.PcsConnectionString, runs the query through
' an SqlDataAdapter and disposes everything. Failures other than thread aborts reach the caller as
' an ApplicationException that keeps the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSABoning

#Region "Public Methods"

    ''' <summary>
    ''' Returns every row of MSABoning in the order given by OrderByTerm(strOrderBy). When a caller
    ''' passes a single String, Visual Basic picks this overload over the ParamArray one further
    ''' down, because a match without expanding a ParamArray is preferred. The rows are the same
    ''' either way, since an empty parameter list adds no WHERE.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtMSABoning
        Try
            ' The column list is repeated word for word in every query here. Adding, removing or
            ' renaming a column of MSABoning means changing each copy, or the overloads will
            ' return differently shaped results.
            Const strSQL As String = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"
            ' The spaces on both sides keep the keyword apart from the table name before it and
            ' from the sort term after it.
            Const strOrderSQL As String = " ORDER BY "

            ' Each call gets its own connection. Using disposes it even when Open, Fill or
            ' OrderByTerm throws, so no connection outlives the method.
            Using SQLConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection is opened here, before Fill. SqlDataAdapter.Fill leaves an
                ' already open connection open, so it is the enclosing Using, not Fill, that ends
                ' it.
                SQLConn.Open()

                ' strOrderBy is joined to the text unchanged. For example,
                ' "[fldMSABoningGroupDescription]" gives "... FROM [MSABoning] ORDER BY
                ' [fldMSABoningGroupDescription]".
                Using SQLCmd As New SqlCommand(strSQL & strOrderSQL & OrderByTerm(strOrderBy), SQLConn)
                    ' Thirty seconds matches the SqlCommand default. Every query in this file sets
                    ' it explicitly, so changing the limit means changing each method.
                    SQLCmd.CommandTimeout = 30
                    Using SQLAdapter As New SqlDataAdapter(SQLCmd)
                        Dim Results As New clsDtMSABoning
                        ' A query that matches nothing still returns the new, empty Results object
                        ' rather than Nothing, so callers need no null check.
                        SQLAdapter.Fill(Results)
                        ' Assigning to the function name sets the return value. The Using blocks
                        ' close and dispose the adapter, command and connection before the
                        ' function actually returns.
                        GetDataTableSort = Results
                    End Using
                End Using
                'Safety ... Closes the connection if not already closed
                SQLConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrowing keeps a thread abort from being wrapped, so its type still reaches
            ' callers unchanged instead of being hidden inside an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped: a failed Open, a timeout, SQL rejected by the server
            ' or an exception from OrderByTerm. The table name and the original message are added,
            ' and the original exception stays reachable as InnerException.
            Throw New ApplicationException("clsDbMSABoning.GetDataTable: " &
                "Error retrieving data from table ""MSABoning"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtMSABoning
        Try
            Dim strSQL As String
            Dim strWhereColumns As New List(Of String)
            strSQL = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"

            For Each sp As SqlParameter In aspParams
                ' The check runs before any connection is opened. Its exception is thrown inside
                ' the Try, so the caller receives it wrapped, with the message
                ' "clsDbMSABoning.GetDataTable: Error retrieving data from table "MSABoning":
                ' Parameter name missing leading '@'. Parameter: fldX".
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Trim("@"c) strips "@" from both ends, so "@fldMSABoningGroupNo" yields the
                ' bracketed column fldMSABoningGroupNo. The untrimmed name is reused as the
                ' placeholder, so each SqlParameter must be named exactly after its column.
                strWhereColumns.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            ' For two parameters, @fldMSABoningGroupActive and @fldMSABoningGroupBrand, this
            ' appends " WHERE [fldMSABoningGroupActive] = @fldMSABoningGroupActive AND
            ' [fldMSABoningGroupBrand] = @fldMSABoningGroupBrand". The Count test stops an empty
            ' list from producing a bare WHERE.
            If (strWhereColumns.Count > 0) Then strSQL &= " WHERE " & Join(strWhereColumns.ToArray, " AND ")

            Using SQLConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                SQLConn.Open()

                Using SQLCmd As New SqlCommand(strSQL, SQLConn)
                    SQLCmd.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached here, so their declared
                    ' types and values are what the server receives. Every placeholder written
                    ' into the WHERE text has a matching parameter, because both come from the
                    ' same array.
                    SQLCmd.Parameters.AddRange(aspParams)

                    Using SQLAdapter As New SqlDataAdapter(SQLCmd)
                        Dim Results As New clsDtMSABoning
                        SQLAdapter.Fill(Results)
                        GetDataTable = Results
                    End Using
                End Using
                'Safety ... Closes the connection if not already closed
                SQLConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoning.GetDataTable: " &
                "Error retrieving data from table ""MSABoning"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Applies the same equality filter as the ParamArray GetDataTable, then sorts. With no
    ''' parameters the result equals that of the single-argument overload.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) _
        As clsDtMSABoning
        Try
            Dim strSQL As String
            Dim strWhereColumns As New List(Of String)
            strSQL = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                strWhereColumns.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            If (strWhereColumns.Count > 0) Then strSQL &= " WHERE " & Join(strWhereColumns.ToArray, " AND ")

            ' ORDER BY must follow the WHERE clause in SQL, so it is appended last. strOrderBy
            ' goes into the text as given, e.g. "[fldMSABoningGroupNo] DESC", and must be a
            ' complete sort list.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using SQLConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                SQLConn.Open()

                Using SQLCmd As New SqlCommand(strSQL, SQLConn)
                    SQLCmd.CommandTimeout = 30
                    ' Only the WHERE text contains placeholders. The sort term from OrderByTerm is
                    ' already literal text in strSQL, so adding the array here affects the filter
                    ' alone.
                    SQLCmd.Parameters.AddRange(aspParams)

                    Using SQLAdapter As New SqlDataAdapter(SQLCmd)
                        Dim Results As New clsDtMSABoning
                        SQLAdapter.Fill(Results)
                        GetDataTableSort = Results
                    End Using
                End Using
                'Safety ... Closes the connection if not already closed
                SQLConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoning.GetDataTable: " &
                "Error retrieving data from table ""MSABoning"": " & ex.Message, ex)
        End Try
    End Function


    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtMSABoning
        Try
            Dim strSQL As String
            Dim strWhereColumns As New List(Of String)
            strSQL = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' The test looks at the runtime Value, not at SqlDbType. A parameter declared
                ' NVarChar whose Value is Nothing or DBNull.Value is not a String, so it falls
                ' through to the equality branch.
                If (TypeOf (sp.Value) Is String) Then
                    strWhereColumns.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    ' Integer, Boolean and other non-string values are compared with "=". A Value
                    ' of DBNull.Value gives "[col] = @name", which under SQL Server's default null
                    ' handling matches no row.
                    strWhereColumns.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            If (strWhereColumns.Count > 0) Then strSQL &= " WHERE " & Join(strWhereColumns.ToArray, " AND ")

            Using SQLConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                SQLConn.Open()

                Using SQLCmd As New SqlCommand(strSQL, SQLConn)
                    SQLCmd.CommandTimeout = 30
                    SQLCmd.Parameters.AddRange(aspParams)

                    Using SQLAdapter As New SqlDataAdapter(SQLCmd)
                        Dim Results As New clsDtMSABoning
                        SQLAdapter.Fill(Results)
                        GetDataTableLike = Results
                    End Using
                End Using
                'Safety ... Closes the connection if not already closed
                SQLConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoning.GetDataTable: " &
                "Error retrieving data from table ""MSABoning"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE-or-equality filter of GetDataTableLike with a sort. The ORDER BY term goes
    ''' after the WHERE clause because SQL requires that order.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) _
        As clsDtMSABoning
        Try
            Dim strSQL As String
            Dim strWhereColumns As New List(Of String)
            strSQL = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                If (TypeOf (sp.Value) Is String) Then
                    strWhereColumns.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    strWhereColumns.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            If (strWhereColumns.Count > 0) Then strSQL &= " WHERE " & Join(strWhereColumns.ToArray, " AND ")

            ' For @fldMSABoningGroupBrand = "A%" and @fldMSABoningGroupActive = True, the text so
            ' far reads "... WHERE [fldMSABoningGroupBrand] LIKE @fldMSABoningGroupBrand AND
            ' [fldMSABoningGroupActive] = @fldMSABoningGroupActive ORDER BY ", followed by
            ' whatever OrderByTerm returns.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using SQLConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                SQLConn.Open()

                Using SQLCmd As New SqlCommand(strSQL, SQLConn)
                    SQLCmd.CommandTimeout = 30
                    SQLCmd.Parameters.AddRange(aspParams)

                    Using SQLAdapter As New SqlDataAdapter(SQLCmd)
                        Dim Results As New clsDtMSABoning
                        SQLAdapter.Fill(Results)
                        GetDataTableLikeSort = Results
                    End Using
                End Using
                'Safety ... Closes the connection if not already closed
                SQLConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoning.GetDataTable: " &
                "Error retrieving data from table ""MSABoning"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Looks up rows by fldMSABoningGroupID, using a placeholder already fixed in the text. An ID
    ''' with no matching row returns an empty result. An Integer argument selects this overload
    ''' rather than the ParamArray SqlParameter one.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal intfldMSABoningGroupID As Integer) _
        As clsDtMSABoning
        Try
            Const strSQL As String = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID"
            Using SQLConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                SQLConn.Open()

                Using SQLCmd As New SqlCommand(strSQL, SQLConn)
                    SQLCmd.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Integer argument. Its name must
                    ' match the placeholder in the constant text, or the server reports an
                    ' undeclared variable, which is then wrapped by the Catch below.
                    SQLCmd.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)

                    Using SQLAdapter As New SqlDataAdapter(SQLCmd)
                        Dim Results As New clsDtMSABoning
                        SQLAdapter.Fill(Results)
                        GetDataTable = Results
                    End Using
                End Using
                'Safety ... Closes the connection if not already closed
                SQLConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoning.GetDataTable: " &
                "Error retrieving data from table ""MSABoning"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The same ID lookup as above, followed by a sort.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intfldMSABoningGroupID As Integer) _
        As clsDtMSABoning
        Try
            ' The constant already ends with " ORDER BY ", so the OrderByTerm result is appended
            ' on the next line with no extra separator.
            Const strSQL As String = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID ORDER BY "
            Using SQLConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                SQLConn.Open()

                Using SQLCmd As New SqlCommand(strSQL & OrderByTerm(strOrderBy), SQLConn)
                    SQLCmd.CommandTimeout = 30
                    SQLCmd.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)

                    Using SQLAdapter As New SqlDataAdapter(SQLCmd)
                        Dim Results As New clsDtMSABoning
                        SQLAdapter.Fill(Results)
                        GetDataTableSort = Results
                    End Using
                End Using
                'Safety ... Closes the connection if not already closed
                SQLConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoning.GetDataTable: " &
                "Error retrieving data from table ""MSABoning"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Loads the whole table into a new clsDsMSABoning rather than into a clsDtMSABoning. It takes
    ''' no arguments, so a call with an empty argument list picks this overload over the ParamArray
    ''' GetDataSet.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsMSABoning
        Try
            Const strSQL As String = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"

            Using SQLConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                SQLConn.Open()

                Using SQLCmd As New SqlCommand(strSQL, SQLConn)
                    SQLCmd.CommandTimeout = 30
                    Using SQLAdapter As New SqlDataAdapter(SQLCmd)
                        Dim Results As New clsDsMSABoning
                        ' The second argument gives the source table name. Under the adapter's
                        ' default mappings, the rows land in the DataSet table named MSABoning,
                        ' which Fill creates if it is missing. Code that reads the result should
                        ' look the table up by that name.
                        SQLAdapter.Fill(Results, "MSABoning")
                        GetDataSet = Results
                    End Using
                End Using
                'Safety ... Closes the connection if not already closed
                SQLConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' These DataSet methods use a different message prefix from the DataTable methods, so
            ' the wrapped message shows which result type was being loaded.
            Throw New ApplicationException("clsDbMSABoning.GetDataSet: " &
                "Error retrieving data from table ""MSABoning"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' All rows, sorted, loaded into the DataSet's MSABoning table. This is the DataSet counterpart
    ''' of the single-argument GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsMSABoning
        Try
            Const strSQL As String = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"
            Const strOrderSQL As String = " ORDER BY "

            Using SQLConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                SQLConn.Open()

                ' Like the DataTable version, the command text is the constant, then " ORDER BY ",
                ' then the OrderByTerm result, with no WHERE clause.
                Using SQLCmd As New SqlCommand(strSQL & strOrderSQL & OrderByTerm(strOrderBy), SQLConn)
                    SQLCmd.CommandTimeout = 30
                    Using SQLAdapter As New SqlDataAdapter(SQLCmd)
                        Dim Results As New clsDsMSABoning
                        SQLAdapter.Fill(Results, "MSABoning")
                        GetDataSetSort = Results
                    End Using
                End Using
                'Safety ... Closes the connection if not already closed
                SQLConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoning.GetDataSet: " &
                "Error retrieving data from table ""MSABoning"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' The DataSet counterpart of the ParamArray GetDataTable. It uses the same naming rule for
    ''' parameters and equality only, so a String value is matched exactly rather than with LIKE.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsMSABoning
        Try
            Dim strSQL As String
            Dim strWhereColumns As New List(Of String)
            strSQL = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Because every condition uses "=", wildcard characters in a String value are
                ' compared literally here. A pattern such as "Grade%" only finds rows whose value
                ' contains that exact text.
                strWhereColumns.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            If (strWhereColumns.Count > 0) Then strSQL &= " WHERE " & Join(strWhereColumns.ToArray, " AND ")

            Using SQLConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                SQLConn.Open()

                Using SQLCmd As New SqlCommand(strSQL, SQLConn)
                    SQLCmd.CommandTimeout = 30
                    SQLCmd.Parameters.AddRange(aspParams)

                    Using SQLAdapter As New SqlDataAdapter(SQLCmd)
                        Dim Results As New clsDsMSABoning
                        ' Passing the same source name as the parameterless GetDataSet keeps every
                        ' DataSet method's rows in one table name, so callers can read the result
                        ' the same way whichever overload filled it.
                        SQLAdapter.Fill(Results, "MSABoning")
                        GetDataSet = Results
                    End Using
                End Using
                'Safety ... Closes the connection if not already closed
                SQLConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoning.GetDataSet: " &
                "Error retrieving data from table ""MSABoning"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' The filtered and sorted DataSet query. Its WHERE clause follows the same equality and AND
    ''' rules as the ParamArray GetDataSet, and the sort term from OrderByTerm is added after it.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) _
        As clsDsMSABoning
        Try
            Dim strSQL As String
            Dim strWhereColumns As New List(Of String)
            strSQL = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                strWhereColumns.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            If (strWhereColumns.Count > 0) Then strSQL &= " WHERE " & Join(strWhereColumns.ToArray, " AND ")

            ' This is appended after the optional WHERE, so it also applies when aspParams is
            ' empty. That case returns every row sorted, the same as GetDataSetSort(strOrderBy).
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using SQLConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                SQLConn.Open()

                Using SQLCmd As New SqlCommand(strSQL, SQLConn)
                    SQLCmd.CommandTimeout = 30
                    ' The parameters are attached only after strSQL is complete, so the command
                    ' sees both the WHERE placeholders and the ORDER BY text in one statement.
                    SQLCmd.Parameters.AddRange(aspParams)

                    Using SQLAdapter As New SqlDataAdapter(SQLCmd)
                        Dim Results As New clsDsMSABoning
                        SQLAdapter.Fill(Results, "MSABoning")
                        GetDataSetSort = Results
                    End Using
                End Using
                'Safety ... Closes the connection if not already closed
                SQLConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoning.GetDataSet: " &
                "Error retrieving data from table ""MSABoning"": " & ex.Message, ex)
        End Try
    End Function

#End Region

End Class
