Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbMSABoning

#Region " Check Order By"
    ''' <summary>
    ''' Makes sure an Order By clause holds only column names, sort directions, brackets, dots and commas.
    ''' </summary>
    ''' <param name="strOrderBy">The Order By clause to check.</param>
    Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)
        ' The pattern accepts only column names, each with an optional ASC or DESC. For example
        ' "[fldMSABoningGroupNo] DESC, fldMSABoningGroupDescription" passes, but anything with
        ' quotes, semicolons, dashes or parentheses is rejected. A null or empty clause passes,
        ' and the callers then leave the rows unsorted.
        If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, SortListPattern) Then
            ' Every caller runs this inside its own Try, so this message reaches the caller
            ' wrapped in a second ApplicationException with the method prefix.
            Throw New System.ApplicationException("Invalid Order By clause: " & strOrderBy)
        End If
    End Sub

#End Region

#Region " Get Data Table"
    ''' <summary>
    ''' Gets the data in this table into a data table object.
    ''' </summary>
    ''' <param name="scConnection">Connection to use for select operation.</param>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtMSABoning

        ' Returns every row of MSABoning, with no filter and no ORDER BY, so the row order is
        ' whatever the server returns.
        Dim strCmd As String
        ' Fill matches result columns to data table columns by name. This select list is repeated
        ' in every method of the class, so a column change has to be made in each copy.
        strCmd = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"
        Try
            Using cmdTemp As New SqlCommand(strCmd, scConnection)

                ' After 30 seconds the query is abandoned with a timeout error, which the general
                ' catch below wraps.
                cmdTemp.CommandTimeout = 30
                Using da As New SqlDataAdapter(cmdTemp)
                    GetDataTable = New clsDtMSABoning
                    ' If the connection is closed, Fill opens it and closes it again afterwards.
                    ' If it is already open, it is left open for the caller.
                    da.Fill(GetDataTable)
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so it is not reported as a data error.
            Throw
        Catch exp As Exception
            ' Every other failure is wrapped with the table name, and the original exception is
            ' kept as the inner exception.
            Throw New System.ApplicationException("clsDbMSABoning.GetDataTable: Error retrieving data from table ""MSABoning"": " & exp.Message, exp)
        End Try

    End Function

#End Region

#Region " Get Data Table Sort"
    ''' <summary>
    ''' Gets the data in this table into a data table object.
    ''' </summary>
    ''' <param name="strOrderBy">An SQL Order By clause indicating the order in which data should be sorted: for example, "myColumn DESC, myOtherColumn ASC".</param>
    ''' <param name="scConnection">Connection to use for select operation.</param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtMSABoning

        Dim strCmd As String
        ' The clause is joined into the text before it is checked. Nothing is executed until
        ' CheckOrderBy below has passed, because the command is only created after the check.
        strCmd = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning] ORDER BY " & OrderByTerm(strOrderBy)
        Try
            ' This check sits inside the Try, so a rejected clause comes back as a wrapped
            ' ApplicationException rather than a query.
            CheckOrderBy(strOrderBy)
            Using cmdTemp As New SqlCommand(strCmd, scConnection)

                cmdTemp.CommandTimeout = 30
                Using da As New SqlDataAdapter(cmdTemp)
                    GetDataTableSort = New clsDtMSABoning
                    da.Fill(GetDataTableSort)
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbMSABoning.GetDataTable: Error retrieving data from table ""MSABoning"": " & exp.Message, exp)
        End Try

    End Function

#End Region

#Region " Get Data Table (parameters)"
    ''' <summary>
    ''' Gets the data in this table into a data table object.
    ''' </summary>
    ''' <param name="scConnection">Connection to use for select operation.</param>
    ''' <param name="aspParams">Array of SqlParameter objects, each containing a column name and value to filter on. Parameter names must be the same as column names, with a leading '@'.</param>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtMSABoning

        ' Each parameter becomes one equality test on the column of the same name. An empty
        ' parameter list gives no WHERE clause and returns every row.
        Try
            Dim strCmd As String
            Dim lstParams As New Generic.List(Of String)

            ' build base command
            strCmd = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"

            ' add parameters and values to command
            For Each sp As SqlParameter In aspParams
                ' The name has two uses: as the placeholder in the SQL text, and, without its '@',
                ' as the bracketed column name. Without the prefix the placeholder would not match
                ' the parameter.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Trim strips every '@' from both ends. For example, "@fldMSABoningGroupActive"
                ' gives "[fldMSABoningGroupActive] = @fldMSABoningGroupActive".
                lstParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next
            ' With no parameters the list is empty and WHERE is left off entirely, so a bare
            ' "WHERE" is never produced.
            If lstParams.Count > 0 Then
                ' Two parameters give, for example, " WHERE [fldMSABoningGroupActive] =
                ' @fldMSABoningGroupActive AND [fldMSABoningGroupNo] = @fldMSABoningGroupNo".
                ' Every condition must hold for a row to be returned.
                strCmd &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using cmdTemp As New SqlCommand(strCmd, scConnection)

                cmdTemp.CommandTimeout = 30
                ' ADO.NET lets a SqlParameter belong to only one parameter collection. The objects
                ' passed in are attached to this command, so callers should pass new SqlParameter
                ' objects on each call.
                cmdTemp.Parameters.AddRange(aspParams)

                Using da As New SqlDataAdapter(cmdTemp)
                    GetDataTable = New clsDtMSABoning
                    da.Fill(GetDataTable)
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbMSABoning.GetDataTable: Error retrieving data from table ""MSABoning"": " & exp.Message, exp)
        End Try

    End Function

#End Region

#Region " Get Data Table Sort (parameters)"
    ''' <summary>
    ''' Gets the data in this table into a data table object.
    ''' </summary>
    ''' <param name="strOrderBy">An SQL Order By clause indicating the order in which data should be sorted: for example, "myColumn DESC, myOtherColumn ASC".</param>
    ''' <param name="scConnection">Connection to use for select operation.</param>
    ''' <param name="aspParams">Array of SqlParameter objects, each containing a column name and value to filter on. Parameter names must be the same as column names, with a leading '@'.</param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtMSABoning

        ' This works like the filtered GetDataTable, but the ORDER BY is appended after the WHERE
        ' clause, as SQL requires.
        Try
            Dim strCmd As String
            Dim lstParams As New Generic.List(Of String)

            ' build base command
            strCmd = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"

            ' add parameters and values to command
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                lstParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next
            If lstParams.Count > 0 Then
                strCmd &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If
            ' The check runs only after the WHERE text is built, but still before the command
            ' exists. A rejected clause therefore stops the call before anything reaches the
            ' server.
            CheckOrderBy(strOrderBy)
            strCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdTemp As New SqlCommand(strCmd, scConnection)

                cmdTemp.CommandTimeout = 30
                cmdTemp.Parameters.AddRange(aspParams)

                Using da As New SqlDataAdapter(cmdTemp)
                    GetDataTableSort = New clsDtMSABoning
                    da.Fill(GetDataTableSort)
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbMSABoning.GetDataTable: Error retrieving data from table ""MSABoning"": " & exp.Message, exp)
        End Try

    End Function

#End Region

#Region " Get Data Table With Like (Parameters) "
    ''' <summary>
    ''' Gets the data in this table into a data table object.
    ''' </summary>
    ''' <param name="scConnection">Connection to use for select operation.</param>
    ''' <param name="aspParams">Array of SqlParameter objects, each containing a column name and value to filter on. Parameter names must be the same as column names, with a leading '@'.</param>
    ''' <remarks>This uses the Like operator instead of "=" to allow strings to match on partial values</remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtMSABoning

        ' String values are matched with LIKE and all other values with '='. The conditions are
        ' joined with AND, as in the plain filtered version.
        Try
            Dim strCmd As String
            Dim lstParams As New Generic.List(Of String)

            ' build base command
            strCmd = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"

            ' add parameters and values to command
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' No wildcards are added here. The caller must put them in the value, for example
                ' "Prime%" to match descriptions starting with "Prime". Without them, LIKE matches
                ' only the whole value.
                If TypeOf sp.Value Is String Then
                    lstParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    ' Non-string values, including DBNull, use '='. A DBNull value matches no row,
                    ' because an SQL comparison with NULL is never true.
                    lstParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next
            If lstParams.Count > 0 Then
                strCmd &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using cmdTemp As New SqlCommand(strCmd, scConnection)

                cmdTemp.CommandTimeout = 30
                cmdTemp.Parameters.AddRange(aspParams)

                Using da As New SqlDataAdapter(cmdTemp)
                    GetDataTableLike = New clsDtMSABoning
                    da.Fill(GetDataTableLike)
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbMSABoning.GetDataTable: Error retrieving data from table ""MSABoning"": " & exp.Message, exp)
        End Try

    End Function

#End Region

#Region " Get Data Table With Like Sort (Parameters) "
    ''' <summary>
    ''' Gets the data in this table into a data table object.
    ''' </summary>
    ''' <param name="strOrderBy">An SQL Order By clause indicating the order in which data should be sorted: for example, "myColumn DESC, myOtherColumn ASC".</param>
    ''' <param name="scConnection">Connection to use for select operation.</param>
    ''' <param name="aspParams">Array of SqlParameter objects, each containing a column name and value to filter on. Parameter names must be the same as column names, with a leading '@'.</param>
    ''' <remarks>This uses the Like operator instead of "=" to allow strings to match on partial values</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtMSABoning

        ' This combines the LIKE filter with a checked ORDER BY, which is appended after the WHERE
        ' clause.
        Try
            Dim strCmd As String
            Dim lstParams As New Generic.List(Of String)

            ' build base command
            strCmd = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"

            ' add parameters and values to command
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                If TypeOf sp.Value Is String Then
                    lstParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    lstParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next
            If lstParams.Count > 0 Then
                strCmd &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If
            ' The order clause is checked after the filter text is built and before the command is
            ' created, so a rejected clause sends nothing to the server.
            CheckOrderBy(strOrderBy)
            strCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdTemp As New SqlCommand(strCmd, scConnection)

                cmdTemp.CommandTimeout = 30
                cmdTemp.Parameters.AddRange(aspParams)

                Using da As New SqlDataAdapter(cmdTemp)
                    GetDataTableLikeSort = New clsDtMSABoning
                    da.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbMSABoning.GetDataTable: Error retrieving data from table ""MSABoning"": " & exp.Message, exp)
        End Try

    End Function

#End Region

#Region " Get Data Table By PrimaryKey "
    ''' <summary>
    ''' Gets the rows from the MSABoning table that match a primary key.
    ''' </summary>
    ''' <param name="scConnection">Connection to use for select operation.</param>
    ''' <returns>A data table containing the requested data; it is empty if the specified row is not present in the table.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
            ByVal intfldMSABoningGroupID As Integer) As clsDtMSABoning

        ' Looks up one boning group by fldMSABoningGroupID. The returned table is empty, not
        ' Nothing, when no row has that id.
        Dim strCmd As String
        strCmd = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID"
        Try
            Using cmdTemp As New SqlCommand(strCmd, scConnection)

                cmdTemp.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Integer argument, which gives an int
                ' parameter.
                cmdTemp.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
                Using da As New SqlDataAdapter(cmdTemp)
                    GetDataTable = New clsDtMSABoning
                    da.Fill(GetDataTable)
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbMSABoning.GetDataTable: Error retrieving data from table ""MSABoning"": " & exp.Message, exp)
        End Try

    End Function

#End Region

#Region " Get Data Table By PrimaryKey Sort "
    ''' <summary>
    ''' Gets the rows from the MSABoning table that match a primary key.
    ''' </summary>
    ''' <param name="strOrderBy">An SQL Order By clause indicating the order in which data should be sorted: for example, "myColumn DESC, myOtherColumn ASC".</param>
    ''' <param name="scConnection">Connection to use for select operation.</param>
    ''' <returns>A data table containing the requested data; it is empty if the specified row is not present in the table.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
            ByVal intfldMSABoningGroupID As Integer) As clsDtMSABoning

        ' This is the same id lookup as above with a checked ORDER BY added. The order only
        ' matters if more than one row can share the id.
        Dim strCmd As String
        strCmd = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID ORDER BY " & OrderByTerm(strOrderBy)
        Try
            ' Checked before the command is created, so an invalid clause never reaches the
            ' server.
            CheckOrderBy(strOrderBy)
            Using cmdTemp As New SqlCommand(strCmd, scConnection)

                cmdTemp.CommandTimeout = 30
                cmdTemp.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
                Using da As New SqlDataAdapter(cmdTemp)
                    GetDataTableSort = New clsDtMSABoning
                    da.Fill(GetDataTableSort)
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbMSABoning.GetDataTable: Error retrieving data from table ""MSABoning"": " & exp.Message, exp)
        End Try

    End Function

#End Region

#Region " Get Data Set"
    ''' <summary>
    ''' Gets the data in this table into a data set object.
    ''' </summary>
    ''' <param name="scConnection">Connection to use for select operation.</param>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsMSABoning

        ' The same all-row query as GetDataTable, but filled into the data set type instead of a
        ' lone table.
        Dim strCmd As String
        strCmd = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"
        Try
            Using cmdTemp As New SqlCommand(strCmd, scConnection)

                cmdTemp.CommandTimeout = 30
                Using da As New SqlDataAdapter(cmdTemp)
                    GetDataSet = New clsDsMSABoning
                    ' Rows go into the data set table named "MSABoning". If the data set has no
                    ' table of that name, Fill adds one, so this name must stay in step with the
                    ' table the callers read.
                    da.Fill(GetDataSet, "MSABoning")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbMSABoning.GetDataSet: Error retrieving data from table ""MSABoning"": " & exp.Message, exp)
        End Try

    End Function

#End Region

#Region " Get Data Set Sorted"
    ''' <summary>
    ''' Gets the data in this table into a data set object.
    ''' </summary>
    ''' <param name="strOrderBy">An SQL Order By clause indicating the order in which data should be sorted: for example, "myColumn DESC, myOtherColumn ASC".</param>
    ''' <param name="scConnection">Connection to use for select operation.</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsMSABoning

        Dim strCmd As String
        strCmd = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning] ORDER BY " & OrderByTerm(strOrderBy)
        Try
            ' The clause is checked before the command is created. A rejected clause is wrapped by
            ' the catch below, like any other failure.
            CheckOrderBy(strOrderBy)
            Using cmdTemp As New SqlCommand(strCmd, scConnection)

                cmdTemp.CommandTimeout = 30
                Using da As New SqlDataAdapter(cmdTemp)
                    GetDataSetSort = New clsDsMSABoning
                    ' Fills the same "MSABoning" table as GetDataSet, in the order the clause
                    ' sets.
                    da.Fill(GetDataSetSort, "MSABoning")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbMSABoning.GetDataSet: Error retrieving data from table ""MSABoning"": " & exp.Message, exp)
        End Try

    End Function

#End Region

#Region " Get Data Set (parameters)"
    ''' <summary>
    ''' Gets the data in this table into a data set object.
    ''' </summary>
    ''' <param name="scConnection">Connection to use for select operation.</param>
    ''' <param name="aspParams">Array of SqlParameter objects, each containing a column name and value to filter on. Parameter names must be the same as column names, with a leading '@'.</param>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSABoning

        ' The same equality filter as the filtered GetDataTable, filled into the data set. An
        ' empty parameter list returns every row.
        Try
            Dim strCmd As String
            Dim lstParams As New Generic.List(Of String)

            ' build base command
            strCmd = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"

            ' add parameters and values to command
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                lstParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next
            If lstParams.Count > 0 Then
                strCmd &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using cmdTemp As New SqlCommand(strCmd, scConnection)

                cmdTemp.CommandTimeout = 30
                ' These are the caller's own parameter objects, attached to this command, so they
                ' should not be passed to another call.
                cmdTemp.Parameters.AddRange(aspParams)

                Using da As New SqlDataAdapter(cmdTemp)
                    GetDataSet = New clsDsMSABoning
                    ' Uses the same "MSABoning" table name as the unfiltered GetDataSet, so
                    ' callers read the filtered rows from the same table.
                    da.Fill(GetDataSet, "MSABoning")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbMSABoning.GetDataSet: Error retrieving data from table ""MSABoning"": " & exp.Message, exp)
        End Try

    End Function

#End Region

#Region " Get Data Set Sort (parameters)"
    ''' <summary>
    ''' Gets the data in this table into a data set object.
    ''' </summary>
    ''' <param name="strOrderBy">An SQL Order By clause indicating the order in which data should be sorted: for example, "myColumn DESC, myOtherColumn ASC".</param>
    ''' <param name="scConnection">Connection to use for select operation.</param>
    ''' <param name="aspParams">Array of SqlParameter objects, each containing a column name and value to filter on. Parameter names must be the same as column names, with a leading '@'.</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSABoning

        ' The equality filter and a checked ORDER BY together, filled into the data set. The order
        ' clause always comes after the WHERE text.
        Try
            Dim strCmd As String
            Dim lstParams As New Generic.List(Of String)

            ' build base command
            strCmd = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"

            ' add parameters and values to command
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                lstParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next
            If lstParams.Count > 0 Then
                strCmd &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If
            ' This runs before the command is created, so a rejected clause stops the call before
            ' anything is sent to the server.
            CheckOrderBy(strOrderBy)
            strCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdTemp As New SqlCommand(strCmd, scConnection)

                cmdTemp.CommandTimeout = 30
                cmdTemp.Parameters.AddRange(aspParams)

                Using da As New SqlDataAdapter(cmdTemp)
                    GetDataSetSort = New clsDsMSABoning
                    da.Fill(GetDataSetSort, "MSABoning")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbMSABoning.GetDataSet: Error retrieving data from table ""MSABoning"": " & exp.Message, exp)
        End Try

    End Function

#End Region

End Class
