Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbSalesShift

#Region " Data Access Methods "


    ''' <summary>
    ''' Retrieve DataSet from SalesShift
    ''' </summary>
    ''' <param name="strOrderBy">The SQL ORDER BY clause.</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesShift

        ' Returns a new clsDsSalesShift whose "SalesShift" table holds the matching rows in
        ' strOrderBy order. No match gives a data set with no rows, not Nothing.
        Try
            ' Each parameter name doubles as its column name: "@fldSalesShiftClosed" gives
            ' "[fldSalesShiftClosed] = @fldSalesShiftClosed". Trim strips '@' from both ends of
            ' the name. Several parameters are joined with AND, and an empty ParamArray leaves out
            ' the WHERE so every row is returned.
            Dim pslstWhereClause As New List(Of String)
            ' The caller's SqlParameter objects are added to the command below. A parameter can
            ' belong to only one SqlParameterCollection at a time, so each call needs instances
            ' not already added to another command.
            Dim pstrSQL As String = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"

            ' Create the SQL for parameters.
            For Each pspParam As SqlParameter In aspParams
                ' The parameter name must be properly specified to be added to the list.
                If Not pspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                ' Remove the leading '@' from the parameter name to create the column name.
                pslstWhereClause.Add("[" & pspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & pspParam.ParameterName)
            Next pspParam

            ' If any WHERE criteria are well specified, then add them to the query.
            If pslstWhereClause.Count > 0 Then pstrSQL &= " WHERE " & Join(pslstWhereClause.ToArray, " AND ")

            ' Append the ORDER BY clause.
            pstrSQL &= " ORDER BY " & CheckSalesShiftOrderBy(strOrderBy)

            ' Create and open connection.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection belongs to this method: it is opened here, and End Using disposes
                ' it even when Fill throws.
                scConnection.Open()

                ' Create command to get data from database.
                Using scCommand As New SqlCommand(pstrSQL, scConnection)
                    ' Measured in seconds; a query that runs longer raises SqlException, which the
                    ' catch below wraps.
                    scCommand.CommandTimeout = 30

                    ' Add parameters.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Use data adapter to retrieve tables.
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        ' Create data set.
                        GetDataSetSort = New clsDsSalesShift

                        ' Go get data.
                        daAdapter.Fill(GetDataSetSort, "SalesShift")
                    End Using
                End Using
                ' End Using would close the connection too; this only releases it a moment sooner
                ' when Fill succeeds.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unwrapped so callers still see an abort by its own
            ' type; the runtime would raise it again after the catch regardless.
            Throw
        Catch ex As Exception
            ' Every other failure, including a rejected ORDER BY or a parameter name without '@',
            ' surfaces as ApplicationException with the original kept as InnerException.
            Throw New ApplicationException("clsDbSalesShift.GetDataSet: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve DataSet from SalesShift
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesShift

        ' Same as GetDataSetLikeSort without a sort, so row order is whatever the server returns.
        Try
            Dim pslstWhereClause As New List(Of String)
            Dim pstrSQL As String = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"

            ' Create the SQL for parameters.
            For Each pspParam As SqlParameter In aspParams
                ' The parameter name must be properly specified to be added to the list.
                If Not pspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                ' Remove the leading '@' from the parameter name to create the column name.
                ' Special case strings to test for SQL LIKE statements.
                If TypeOf pspParam.Value Is String Then
                    ' A string value is compared with LIKE, so the caller supplies any % or _
                    ' wildcards. The value "A%" on "@fldSalesShiftComputerName" matches every
                    ' computer name starting with A, and a literal % or _ in the value also acts
                    ' as a wildcard.
                    pslstWhereClause.Add("[" & pspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & pspParam.ParameterName)
                Else
                    ' Any other value, including Nothing and DBNull.Value, gets plain equality.
                    ' The choice follows the .NET type of Value, not the parameter's SqlDbType.
                    pslstWhereClause.Add("[" & pspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & pspParam.ParameterName)
                End If
            Next pspParam

            ' If any WHERE criteria are well specified, then add them to the query.
            If pslstWhereClause.Count > 0 Then pstrSQL &= " WHERE " & Join(pslstWhereClause.ToArray, " AND ")

            ' Create and open connection.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' Create command to get data from database.
                Using scCommand As New SqlCommand(pstrSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Add parameters.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Use data adapter to retrieve tables.
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        ' Create data set.
                        GetDataSetLike = New clsDsSalesShift

                        ' Go get data.
                        daAdapter.Fill(GetDataSetLike, "SalesShift")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShift.GetDataSet: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve DataSet from SalesShift
    ''' </summary>
    ''' <param name="strOrderBy">The SQL ORDER BY clause.</param>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesShift

        ' Strings are matched with LIKE and other values with equality, then the result is sorted
        ' by the checked strOrderBy.
        Try
            Dim pslstWhereClause As New List(Of String)
            Dim pstrSQL As String = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"

            ' Create the SQL for parameters.
            For Each pspParam As SqlParameter In aspParams
                ' The parameter name must be properly specified to be added to the list.
                If Not pspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                ' Remove the leading '@' from the parameter name to create the column name.
                ' Special case strings to test for SQL LIKE statements.
                If TypeOf pspParam.Value Is String Then
                    ' The LIKE pattern is the parameter value, so "%" alone matches every non-null
                    ' value of that column.
                    pslstWhereClause.Add("[" & pspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & pspParam.ParameterName)
                Else
                    pslstWhereClause.Add("[" & pspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & pspParam.ParameterName)
                End If
            Next pspParam

            ' If any WHERE criteria are well specified, then add them to the query.
            If pslstWhereClause.Count > 0 Then pstrSQL &= " WHERE " & Join(pslstWhereClause.ToArray, " AND ")

            ' Append the ORDER BY clause.
            pstrSQL &= " ORDER BY " & CheckSalesShiftOrderBy(strOrderBy)

            ' Create and open connection.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' Create command to get data from database.
                Using scCommand As New SqlCommand(pstrSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Add parameters.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Use data adapter to retrieve tables.
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        ' Create data set.
                        GetDataSetLikeSort = New clsDsSalesShift

                        ' Go get data.
                        daAdapter.Fill(GetDataSetLikeSort, "SalesShift")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShift.GetDataSet: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve DataSet from SalesShift
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal lngfldSalesShiftID As Int64) As clsDsSalesShift

        ' The Int64 id is passed as a parameter rather than spliced into the SQL. An id with no
        ' row gives an empty data set.
        Try
            ' Build SQL string.
            Dim pstrSQL As String = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift] WHERE [fldSalesShiftID] = @fldSalesShiftID"

            ' Create and open connection.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' Create command to get data from database.
                Using scCommand As New SqlCommand(pstrSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Add parameters.
                    scCommand.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)

                    ' Use data adapter to retrieve tables.
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        ' Create data set.
                        GetDataSet = New clsDsSalesShift

                        ' Go get data.
                        daAdapter.Fill(GetDataSet, "SalesShift")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShift.GetDataSet: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve DataSet from SalesShift
    ''' </summary>
    ''' <param name="strOrderBy">The SQL ORDER BY clause.</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldSalesShiftID As Int64) As clsDsSalesShift

        ' Sorting still goes through CheckSalesShiftOrderBy, so an invalid strOrderBy throws even
        ' though the filter is a single id.
        Try
            ' Build SQL string.
            Dim pstrSQL As String = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift] WHERE [fldSalesShiftID] = @fldSalesShiftID ORDER BY " & CheckSalesShiftOrderBy(strOrderBy)

            ' Create and open connection.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' Create command to get data from database.
                Using scCommand As New SqlCommand(pstrSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Add parameters.
                    scCommand.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)

                    ' Use data adapter to retrieve tables.
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        ' Create data set.
                        GetDataSetSort = New clsDsSalesShift

                        ' Go get data.
                        daAdapter.Fill(GetDataSetSort, "SalesShift")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShift.GetDataSet: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve record from SalesShift
    ''' </summary>
    Friend Shared Function GetRecord(ByVal lngfldSalesShiftID As Int64) As clsDsSalesShift

        ' Runs the same query as GetDataSet(Int64); only the text of a wrapped error differs.
        Try
            ' Build SQL string.
            Dim pstrSQL As String = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift] WHERE [fldSalesShiftID] = @fldSalesShiftID"

            ' Create and open connection.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' Create command to get data from database.
                Using scCommand As New SqlCommand(pstrSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Add parameters.
                    scCommand.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)

                    ' Use data adapter to retrieve tables.
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        ' Create data set.
                        GetRecord = New clsDsSalesShift

                        ' Go get data.
                        daAdapter.Fill(GetRecord, "SalesShift")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShift.GetRecord: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve record from SalesShift
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesShift

        ' All values, strings included, are compared with equality, so % and _ carry no special
        ' meaning here.
        Try
            Dim pslstWhereClause As New List(Of String)
            Dim pstrSQL As String = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"

            ' Create the SQL for parameters.
            For Each pspParam As SqlParameter In aspParams
                ' The parameter name must be properly specified to be added to the list.
                If Not pspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                ' Remove the leading '@' from the parameter name to create the column name.
                pslstWhereClause.Add("[" & pspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & pspParam.ParameterName)
            Next pspParam

            ' If any WHERE criteria are well specified, then add them to the query.
            If pslstWhereClause.Count > 0 Then pstrSQL &= " WHERE " & Join(pslstWhereClause.ToArray, " AND ")

            ' Create and open connection.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' Create command to get data from database.
                Using scCommand As New SqlCommand(pstrSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Add parameters.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Use data adapter to retrieve tables.
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        ' Create data set.
                        GetRecord = New clsDsSalesShift

                        ' Go get data.
                        daAdapter.Fill(GetRecord, "SalesShift")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShift.GetRecord: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve record from SalesShift
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesShift

        ' Strings are matched with LIKE and other values with equality. No ORDER BY is added, so
        ' row order is whatever the server returns.
        Try
            Dim pslstWhereClause As New List(Of String)
            Dim pstrSQL As String = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"

            ' Create the SQL for parameters.
            For Each pspParam As SqlParameter In aspParams
                ' The parameter name must be properly specified to be added to the list.
                If Not pspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                ' Remove the leading '@' from the parameter name to create the column name.
                ' Special case strings to test for SQL LIKE statements.
                If TypeOf pspParam.Value Is String Then
                    pslstWhereClause.Add("[" & pspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & pspParam.ParameterName)
                Else
                    pslstWhereClause.Add("[" & pspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & pspParam.ParameterName)
                End If
            Next pspParam

            ' If any WHERE criteria are well specified, then add them to the query.
            If pslstWhereClause.Count > 0 Then pstrSQL &= " WHERE " & Join(pslstWhereClause.ToArray, " AND ")

            ' Create and open connection.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' Create command to get data from database.
                Using scCommand As New SqlCommand(pstrSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Add parameters.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Use data adapter to retrieve tables.
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        ' Create data set.
                        GetRecordLike = New clsDsSalesShift

                        ' Go get data.
                        daAdapter.Fill(GetRecordLike, "SalesShift")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShift.GetRecord: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve DataRow from SalesShift
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDbSalesShift.clsDrSalesShift

        ' Stays Nothing when no row is found, so callers must test for Nothing before use.
        GetDataRow = Nothing

        Try
            ' Build SQL string.
            Dim pstrSQL As String = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"
            ' The caller owns this connection; it is neither opened nor disposed here. Fill opens
            ' a closed connection and closes it again afterwards, and leaves an already open one
            ' open.
            Using scCommand As New SqlCommand(pstrSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using pdtSalesShift As New clsDbSalesShift.clsDtSalesShift
                        ' Fill reads every row of the table into memory even though only the first
                        ' is kept.
                        daAdapter.Fill(pdtSalesShift)
                        If pdtSalesShift.Rows.Count > 0 Then
                            ' With no WHERE and no ORDER BY, this is whichever row the server
                            ' sends first, not any particular shift. The cast relies on
                            ' clsDtSalesShift creating rows of type clsDrSalesShift.
                            GetDataRow = CType(pdtSalesShift.Rows(0), clsDbSalesShift.clsDrSalesShift)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShift.GetDataRow: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve DataRow from SalesShift
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbSalesShift.clsDrSalesShift

        ' Stays Nothing when no row matches the parameters.
        GetDataRow = Nothing

        Try
            ' Filters are built exactly as in GetDataTable(SqlConnection, ParamArray); several
            ' parameters must all match.
            Dim pslstWhereClause As New List(Of String)
            Dim pstrSQL As String = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"

            ' Create the SQL for parameters.
            For Each pspParam As SqlParameter In aspParams
                ' The parameter name must be properly specified to be added to the list.
                If Not pspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                ' Remove the leading '@' from the parameter name to create the column name.
                pslstWhereClause.Add("[" & pspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & pspParam.ParameterName)
            Next pspParam

            ' If any WHERE criteria are well specified, then add them to the query.
            If pslstWhereClause.Count > 0 Then pstrSQL &= " WHERE " & Join(pslstWhereClause.ToArray, " AND ")

            ' Create command to get data from database.
            Using scCommand As New SqlCommand(pstrSQL, scConnection)
                scCommand.CommandTimeout = 30

                ' Add parameters.
                scCommand.Parameters.AddRange(aspParams)

                ' Use data adapter to retrieve tables.
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using pdtSalesShift As New clsDbSalesShift.clsDtSalesShift
                        daAdapter.Fill(pdtSalesShift)
                        If pdtSalesShift.Rows.Count > 0 Then
                            ' When several rows match, only the first the server sends is
                            ' returned, and with no ORDER BY that choice is not fixed.
                            GetDataRow = CType(pdtSalesShift.Rows(0), clsDbSalesShift.clsDrSalesShift)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShift.GetDataRow: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve DataRow from SalesShift
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbSalesShift.clsDrSalesShift

        ' Stays Nothing when no row matches the LIKE or equality filters.
        GetDataRowLike = Nothing

        Try
            Dim pslstWhereClause As New List(Of String)
            Dim pstrSQL As String = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"

            ' Create the SQL for parameters.
            For Each pspParam As SqlParameter In aspParams
                ' The parameter name must be properly specified to be added to the list.
                If Not pspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                ' Remove the leading '@' from the parameter name to create the column name.
                ' Special case strings to test for SQL LIKE statements.
                If TypeOf pspParam.Value Is String Then
                    ' A string value given without wildcards still goes through LIKE, so it
                    ' selects only values equal to it.
                    pslstWhereClause.Add("[" & pspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & pspParam.ParameterName)
                Else
                    pslstWhereClause.Add("[" & pspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & pspParam.ParameterName)
                End If
            Next pspParam

            ' If any WHERE criteria are well specified, then add them to the query.
            If pslstWhereClause.Count > 0 Then pstrSQL &= " WHERE " & Join(pslstWhereClause.ToArray, " AND ")

            ' Create command to get data from database.
            Using scCommand As New SqlCommand(pstrSQL, scConnection)
                scCommand.CommandTimeout = 30

                ' Add parameters.
                scCommand.Parameters.AddRange(aspParams)

                ' Use data adapter to retrieve tables.
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using pdtSalesShift As New clsDbSalesShift.clsDtSalesShift
                        daAdapter.Fill(pdtSalesShift)
                        If pdtSalesShift.Rows.Count > 0 Then
                            ' Several rows can match a pattern; only the first the server sends is
                            ' returned.
                            GetDataRowLike = CType(pdtSalesShift.Rows(0), clsDbSalesShift.clsDrSalesShift)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShift.GetDataRow: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve DataRow by primary key from SalesShift
    ''' </summary>
    ''' <param name="lngfldSalesShiftID">The unique identifier for the record.</param>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngfldSalesShiftID As Int64) As clsDbSalesShift.clsDrSalesShift

        ' Stays Nothing when no shift has this id.
        GetDataRow = Nothing

        Try
            ' Build SQL string.
            Dim pstrSQL As String = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift] WHERE [fldSalesShiftID] = @fldSalesShiftID"
            Using scCommand As New SqlCommand(pstrSQL, scConnection)
                ' This command runs on the caller's connection, so no connection is opened or
                ' disposed in this method.
                scCommand.CommandTimeout = 30

                ' Add parameters.
                scCommand.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)

                ' Use data adapter to retrieve tables.
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using pdtSalesShift As New clsDbSalesShift.clsDtSalesShift
                        daAdapter.Fill(pdtSalesShift)
                        If pdtSalesShift.Rows.Count > 0 Then
                            ' If more than one row has this id, only the first the server sends is
                            ' returned.
                            GetDataRow = CType(pdtSalesShift.Rows(0), clsDbSalesShift.clsDrSalesShift)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShift.GetDataRow: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve DataTable from SalesShift
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDbSalesShift.clsDtSalesShift

        ' Returns every row of the table, unsorted. An empty table gives a clsDtSalesShift with no
        ' rows, never Nothing.
        Try
            ' Build SQL string.
            Dim pstrSQL As String = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"

            ' Create command to get data from database.
            Using scCommand As New SqlCommand(pstrSQL, scConnection)
                ' The connection stays the caller's: Fill opens it if it is closed and closes it
                ' again afterwards.
                scCommand.CommandTimeout = 30

                ' Use data adapter to retrieve tables.
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Create data table.
                    GetDataTable = New clsDbSalesShift.clsDtSalesShift

                    ' Go get data.
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShift.GetDataTable: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve DataTable from SalesShift
    ''' </summary>
    ''' <param name="strOrderBy">The SQL ORDER BY clause.</param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDbSalesShift.clsDtSalesShift

        ' The checked ORDER BY text is appended to a query with no WHERE, so the whole table comes
        ' back sorted.
        Try
            ' Build SQL string.
            Dim pstrSQL As String = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift] ORDER BY " & CheckSalesShiftOrderBy(strOrderBy)

            ' Create command to get data from database.
            Using scCommand As New SqlCommand(pstrSQL, scConnection)
                ' Seconds allowed for the read of the whole table; a slower read throws and is
                ' wrapped below.
                scCommand.CommandTimeout = 30

                ' Use data adapter to retrieve tables.
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Create data table.
                    GetDataTableSort = New clsDbSalesShift.clsDtSalesShift

                    ' Go get data.
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShift.GetDataTable: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve DataTable from SalesShift
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbSalesShift.clsDtSalesShift

        ' Values are compared with equality only; use GetDataRowLike or GetRecordLike for pattern
        ' matching.
        Try
            Dim pslstWhereClause As New List(Of String)
            Dim pstrSQL As String = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"

            ' Create the SQL for parameters.
            For Each pspParam As SqlParameter In aspParams
                ' The parameter name must be properly specified to be added to the list.
                If Not pspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                ' Remove the leading '@' from the parameter name to create the column name.
                pslstWhereClause.Add("[" & pspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & pspParam.ParameterName)
            Next pspParam

            ' If any WHERE criteria are well specified, then add them to the query.
            If pslstWhereClause.Count > 0 Then pstrSQL &= " WHERE " & Join(pslstWhereClause.ToArray, " AND ")

            ' Create command to get data from database.
            Using scCommand As New SqlCommand(pstrSQL, scConnection)
                ' The same SqlParameter objects named in the WHERE text are added here; a mismatch
                ' between a name and its column fails only when the query runs.
                scCommand.CommandTimeout = 30

                ' Add parameters.
                scCommand.Parameters.AddRange(aspParams)

                ' Use data adapter to retrieve tables.
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Create data table.
                    GetDataTable = New clsDbSalesShift.clsDtSalesShift

                    ' Go get data.
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShift.GetDataTable: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
        End Try

    End Function

#End Region

End Class
