' Reads rows of the MSABoning table from SQL Server and hands them back either as a filled
' clsDsMSABoning dataset or as the first clsDrMSABoning row of a clsDtMSABoning table. The dataset
' methods open and dispose their own connection from Connection.PcsConnectionString. The row
' methods run on a connection the caller supplies and leave it to the caller. Filtered overloads
' turn each SqlParameter name, minus its '@', into a column condition, and the Like variants use
' LIKE for string values. Sorted overloads check the sort text against SortListOrBlankPattern
' before it reaches OrderByTerm, and every failure except a thread abort is rethrown as an
' ApplicationException that carries the original as InnerException.
Imports System.Text.RegularExpressions
Imports System.Data.SqlClient
Imports PlantControlSystemManager.modGlobals

Partial Friend NotInheritable Class clsDbMSABoning

#Region "GetDataSet"

    ''' <summary>
    ''' Gets all records from Sql Server table. Uses like operator on filter
    ''' </summary>
    ''' <param name="aspParams"></param><returns></returns> 
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsMSABoning

        ' The '@' check below sits inside this Try, so a badly named parameter reaches the caller
        ' wrapped in the outer "Error retrieving data" ApplicationException, with the check's own
        ' message appended and kept as InnerException.
        Try

            ' Every query in this file selects the same twenty columns, so a column added or
            ' renamed here has to be changed in each copy to keep the overloads returning the same
            ' shape.
            Dim sSql As String = "" _
             & "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], " _
             & "[fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], " _
             & "[fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], " _
             & "[fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] " _
             & "FROM [MSABoning]"

            Dim sParam As SqlParameter

            ' Holds one condition per parameter. These are later joined into a single WHERE
            ' clause.
            Dim asWhere As New List(Of String)

            ' The parameter name without its '@' is used as the column to filter, so callers must
            ' name parameters after columns, e.g. @fldMSABoningGroupBrand. A name that is not a
            ' column fails only when SQL Server runs the query. An empty array adds no WHERE and
            ' returns the whole table.
            For Each sParam In aspParams

                ' The name goes into the SQL text twice, once as the bracketed column and once as
                ' the placeholder, so it must carry the '@' that SQL Server expects on a
                ' placeholder.
                If Not sParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sParam.ParameterName)
                End If

                ' A String value gets LIKE so callers can pass wildcards. For example, "A%" on
                ' @fldMSABoningGroupDescription gives [fldMSABoningGroupDescription] LIKE
                ' @fldMSABoningGroupDescription and matches descriptions starting with A. A string
                ' without % or _ behaves as an exact match. Any other value type, DBNull included,
                ' takes the = branch.
                If TypeOf sParam.Value Is String Then
                    ' Trim(CChar("@")) strips '@' from both ends of the name to form the column.
                    ' The value itself stays in the parameter and never enters the SQL text.
                    asWhere.Add("[" & sParam.ParameterName.Trim(CChar("@")) & "] LIKE " & sParam.ParameterName)
                Else
                    asWhere.Add("[" & sParam.ParameterName.Trim(CChar("@")) & "] = " & sParam.ParameterName)
                End If

            Next

            ' Conditions are combined with AND. For example, @fldMSABoningGroupActive = True plus
            ' @fldMSABoningGroupBrand = "X%" yields WHERE [fldMSABoningGroupActive] =
            ' @fldMSABoningGroupActive AND [fldMSABoningGroupBrand] LIKE @fldMSABoningGroupBrand.
            If asWhere.Count > 0 Then
                sSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            ' This method owns its connection. The Using block disposes it even when Open, Fill or
            ' the query throws.
            Using oConnect As New SqlConnection(Connection.PcsConnectionString)
                oConnect.Open()

                Using oCommand As New SqlCommand(sSql, oConnect)

                    ' Thirty seconds, after which SqlClient raises a timeout that the Catch below
                    ' wraps.
                    oCommand.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached here, not copies. ADO.NET
                    ' lets a parameter sit in one collection at a time, so a caller reusing them
                    ' for another command should create new ones.
                    oCommand.Parameters.AddRange(aspParams)

                    ' Fill maps the result into the dataset table named "MSABoning". The function
                    ' name acts as the return variable, so nothing is returned if Fill throws.
                    Using oDataAdapter As New SqlDataAdapter(oCommand)

                        '-- Instantiate a new DataSet.
                        GetDataSetLike = New clsDsMSABoning()
                        '-- Fill the DataSet.
                        oDataAdapter.Fill(GetDataSetLike, "MSABoning")

                    End Using

                End Using

                ' Closes before the Using ends. Disposal at End Using would also release the
                ' connection.
                oConnect.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is passed on unchanged so it is not disguised as a data error.
            Throw
        Catch ex As Exception
            ' All other failures, including the validation throws inside the Try, are reported
            ' with the table name and the original message, and the source exception is kept as
            ' InnerException.
            Throw New ApplicationException("clsDbMSABoning.GetDataSet: Error retrieving data from table ""MSABoning"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets all records from Sql Server table sorted by the specified columns. Uses like operator on filter
    ''' </summary>
    ''' <param name="aspParams"></param><returns></returns> 
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSABoning

        ' This follows the same filtering path as GetDataSetLike, then adds a checked ORDER BY.
        Try


            Dim sSql As String = "" _
             & "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], " _
             & "[fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], " _
             & "[fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], " _
             & "[fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] " _
             & "FROM [MSABoning]"

            Dim sParam As SqlParameter

            Dim asWhere As New List(Of String)

            ' An empty array gives an unfiltered but still sorted result.
            For Each sParam In aspParams

                If Not sParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sParam.ParameterName)
                End If

                ' Strings go through LIKE and all other types through =, as in GetDataSetLike.
                If TypeOf sParam.Value Is String Then
                    asWhere.Add("[" & sParam.ParameterName.Trim(CChar("@")) & "] LIKE " & sParam.ParameterName)
                Else
                    asWhere.Add("[" & sParam.ParameterName.Trim(CChar("@")) & "] = " & sParam.ParameterName)
                End If

            Next

            ' The WHERE clause has to come before ORDER BY in the text, so sorting is appended
            ' after this step.
            If asWhere.Count > 0 Then
                sSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            '-- Only column names, brackets, commas and spaces are allowed in the sort expression
            If Not Regex.IsMatch(strOrderBy & "", SortListOrBlankPattern) Then
                ' Concatenating with "" turns a Nothing strOrderBy into an empty string, so
                ' Regex.IsMatch always receives a string. The check runs before any connection
                ' opens, so a rejected sort never reaches the server, and this throw is wrapped by
                ' the Catch below like any other failure.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' The check above allows word characters, brackets, whitespace, commas and dots.
            ' "[fldMSABoningGroupNo] DESC, fldMSABoningGroupDescription" passes, while anything
            ' with quotes, semicolons or dashes is rejected.
            sSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' The connection is opened only after the full SQL text, including the sort, has been
            ' built and checked.
            Using oConnect As New SqlConnection(Connection.PcsConnectionString)
                oConnect.Open()

                Using oCommand As New SqlCommand(sSql, oConnect)

                    oCommand.CommandTimeout = 30
                    ' The placeholders in the WHERE text and these parameter names must match
                    ' exactly, or SQL Server reports an undeclared variable.
                    oCommand.Parameters.AddRange(aspParams)

                    Using oDataAdapter As New SqlDataAdapter(oCommand)
                        '-- Instantiate a new DataSet.
                        GetDataSetLikeSort = New clsDsMSABoning()
                        '-- Fill the DataSet.
                        oDataAdapter.Fill(GetDataSetLikeSort, "MSABoning")
                    End Using

                End Using

                ' Closed explicitly here, and disposed again at End Using.
                oConnect.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged, as in GetDataSetLike.
            Throw
        Catch ex As Exception
            ' Any error from building, validating or running the query ends here, wrapped with its
            ' message.
            Throw New ApplicationException("clsDbMSABoning.GetDataSet: Error retrieving data from table ""MSABoning"": " & ex.Message, ex)
        End Try
    End Function


    Friend Shared Function GetDataSet(ByVal intfldMSABoningGroupID As Int32) As clsDsMSABoning

        ' This looks up rows by fldMSABoningGroupID alone. When nothing matches, the dataset comes
        ' back with no MSABoning rows, not as Nothing.
        Try

            ' The key value is never placed in the text. It is bound through @fldMSABoningGroupID
            ' below.
            Dim sSql As String = "" _
             & "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], " _
             & "[fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], " _
             & "[fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], " _
             & "[fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] " _
             & "FROM [MSABoning] " _
             & "WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID"

            ' This opens its own connection, as the other dataset methods do.
            Using oConnect As New SqlConnection(Connection.PcsConnectionString)

                oConnect.Open()

                Using oCommand As New SqlCommand(sSql, oConnect)

                    oCommand.CommandTimeout = 30
                    ' AddWithValue with an Int32 infers an int parameter. The name must match the
                    ' placeholder in the WHERE text.
                    oCommand.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)

                    Using oDataAdapter As New SqlDataAdapter(oCommand)
                        '-- Instantiate a new DataSet.
                        GetDataSet = New clsDsMSABoning()
                        '-- Fill the DataSet.
                        oDataAdapter.Fill(GetDataSet, "MSABoning")
                    End Using

                End Using

                ' Closed before disposal, as in the methods above.
                oConnect.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Keeps the original exception as InnerException.
            Throw New ApplicationException("clsDbMSABoning.GetDataSet: Error retrieving data from table ""MSABoning"": " & ex.Message, ex)
        End Try
    End Function


    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intfldMSABoningGroupID As Int32) As clsDsMSABoning

        ' The sort is checked first, so an invalid expression fails before the SQL string is even
        ' built.
        Try

            '-- Only column names, brackets, commas and spaces are allowed in the sort expression
            If Not Regex.IsMatch(strOrderBy & "", SortListOrBlankPattern) Then
                ' Raised inside the Try, so callers receive it wrapped in the outer
                ' ApplicationException.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' The result of OrderByTerm is joined straight into the SQL text. Column names cannot
            ' be sent as parameters, so the pattern check above is what limits this text.
            Dim sSql As String = "" _
             & "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], " _
             & "[fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], " _
             & "[fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], " _
             & "[fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] " _
             & "FROM [MSABoning] " _
             & "WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID ORDER BY " & OrderByTerm(strOrderBy)

            ' This connection is owned and disposed by this method.
            Using oConnect As New SqlConnection(Connection.PcsConnectionString)

                oConnect.Open()

                Using oCommand As New SqlCommand(sSql, oConnect)

                    oCommand.CommandTimeout = 30
                    ' Only the key is parameterised. The sort stays part of the command text.
                    oCommand.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)

                    Using oDataAdapter As New SqlDataAdapter(oCommand)
                        '-- Instantiate a new DataSet.
                        GetDataSetSort = New clsDsMSABoning()
                        '-- Fill the DataSet.
                        oDataAdapter.Fill(GetDataSetSort, "MSABoning")
                    End Using

                End Using

                ' Closed before disposal, as in the methods above.
                oConnect.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wraps any failure with the table name and keeps the source exception.
            Throw New ApplicationException("clsDbMSABoning.GetDataSet: Error retrieving data from table ""MSABoning"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "GetRecord"

    ''' <summary>
    ''' Gets 1 Record from Sql Server table
    ''' </summary>
    ''' <param name="intfldMSABoningGroupID"></param><returns></returns> 
    Friend Shared Function GetRecord(ByVal intfldMSABoningGroupID As Int32) As clsDsMSABoning

        ' This runs the same keyed query as GetDataSet(Int32) and returns a dataset rather than a
        ' single row.
        Try

            ' This filters on fldMSABoningGroupID through the @fldMSABoningGroupID placeholder.
            Dim sSql As String = "" _
             & "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], " _
             & "[fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], " _
             & "[fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], " _
             & "[fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] " _
             & "FROM [MSABoning] " _
             & "WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID"

            ' This method owns its connection, disposed at End Using.
            Using oConnect As New SqlConnection(Connection.PcsConnectionString)

                oConnect.Open()

                Using oCommand As New SqlCommand(sSql, oConnect)

                    oCommand.CommandTimeout = 30
                    ' This binds the key as an int parameter matching the placeholder.
                    oCommand.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)

                    Using oDataAdapter As New SqlDataAdapter(oCommand)
                        '-- Instantiate a new DataSet.
                        GetRecord = New clsDsMSABoning()
                        '-- Fill the DataSet.
                        oDataAdapter.Fill(GetRecord, "MSABoning")
                    End Using

                End Using

                ' Closed before disposal, as in the methods above.
                oConnect.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw
        Catch ex As Exception
            ' Other failures are reported under GetRecord with the original kept as
            ' InnerException.
            Throw New ApplicationException("clsDbMSABoning.GetRecord: Error retrieving data from table ""MSABoning"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets 1 or more records from Sql Server table using according to the specified where parameters
    ''' </summary>
    ''' <param name="aspParams"></param><returns></returns> 
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsMSABoning

        ' Unlike the Like variants, this overload always compares with =, whatever the value type.
        Try

            Dim sSql As String = "" _
             & "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], " _
             & "[fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], " _
             & "[fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], " _
             & "[fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] " _
             & "FROM [MSABoning]"

            Dim sParam As SqlParameter

            Dim asWhere As New List(Of String)

            ' Each parameter name minus '@' must be a column of MSABoning. No parameters returns
            ' every row.
            For Each sParam In aspParams

                If Not sParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sParam.ParameterName)
                End If

                ' A string such as "A%" is matched literally here, so % and _ act as wildcards
                ' only in the Like overloads.
                asWhere.Add("[" & sParam.ParameterName.Trim(CChar("@")) & "] = " & sParam.ParameterName)

            Next

            ' Multiple conditions are joined with AND, so each parameter narrows the result.
            If asWhere.Count > 0 Then
                sSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            Using oConnect As New SqlConnection(Connection.PcsConnectionString)
                oConnect.Open()

                Using oCommand As New SqlCommand(sSql, oConnect)

                    oCommand.CommandTimeout = 30
                    ' This attaches the caller's parameter objects to this command's collection.
                    oCommand.Parameters.AddRange(aspParams)

                    Using oDataAdapter As New SqlDataAdapter(oCommand)

                        '-- Instantiate a new DataSet.
                        GetRecord = New clsDsMSABoning()
                        '-- Fill the DataSet.
                        oDataAdapter.Fill(GetRecord, "MSABoning")

                    End Using

                End Using

                oConnect.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as is.
            Throw
        Catch ex As Exception
            ' Validation and query errors alike arrive here and are wrapped with their message.
            Throw New ApplicationException("clsDbMSABoning.GetRecord: Error retrieving data from table ""MSABoning"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets records from Sql Server table. Uses like operator on string filters
    ''' </summary>
    ''' <param name="aspParams"></param><returns></returns> 
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsMSABoning

        ' This builds the same filter as GetDataSetLike and returns the filled dataset.
        Try

            Dim sSql As String = "" _
             & "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], " _
             & "[fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], " _
             & "[fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], " _
             & "[fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] " _
             & "FROM [MSABoning]"

            Dim sParam As SqlParameter

            Dim asWhere As New List(Of String)

            ' An empty array returns every row.
            For Each sParam In aspParams

                If Not sParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sParam.ParameterName)
                End If

                ' The operator depends on the runtime type of Value, not on SqlDbType. A number
                ' passed as a String therefore gets LIKE.
                If TypeOf sParam.Value Is String Then
                    asWhere.Add("[" & sParam.ParameterName.Trim(CChar("@")) & "] LIKE " & sParam.ParameterName)
                Else
                    asWhere.Add("[" & sParam.ParameterName.Trim(CChar("@")) & "] = " & sParam.ParameterName)
                End If

            Next

            If asWhere.Count > 0 Then
                sSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            Using oConnect As New SqlConnection(Connection.PcsConnectionString)
                oConnect.Open()

                Using oCommand As New SqlCommand(sSql, oConnect)

                    oCommand.CommandTimeout = 30
                    ' Parameter names must match the placeholders built above.
                    oCommand.Parameters.AddRange(aspParams)

                    Using oDataAdapter As New SqlDataAdapter(oCommand)

                        '-- Instantiate a new DataSet.
                        GetRecordLike = New clsDsMSABoning()
                        '-- Fill the DataSet.
                        oDataAdapter.Fill(GetRecordLike, "MSABoning")

                    End Using

                End Using

                ' Closed before disposal, as in the methods above.
                oConnect.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wraps failures and keeps the original exception.
            Throw New ApplicationException("clsDbMSABoning.GetRecord: Error retrieving data from table ""MSABoning"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "GetFirstDataRow"

    ''' <summary>
    ''' Gets first record returned from sql
    ''' </summary>
    ''' <param name="scConnection">Open sql connection</param>        
    ''' <returns></returns> 
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDbMSABoning.clsDrMSABoning
        ' Preset so that Nothing is returned when the query yields no rows.
        GetDataRow = Nothing

        Try

            ' With no WHERE and no ORDER BY, which row comes first is up to SQL Server, so
            ' repeated calls are not guaranteed to return the same row.
            Dim sSql As String = "" _
                & "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], " _
                & "[fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], " _
                & "[fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], " _
                & "[fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] " _
                & "FROM [MSABoning]"

            ' This runs on the caller's connection and never opens, closes or disposes it.
            ' SqlDataAdapter.Fill opens a closed connection itself and returns it to its earlier
            ' state.
            Using oCommand As New SqlCommand(sSql, scConnection)

                ' Thirty seconds before SqlClient times out.
                oCommand.CommandTimeout = 30

                ' The adapter is disposed once the table is filled.
                Using oDataAdapter As New SqlDataAdapter(oCommand)

                    ' A typed table is filled directly here, with no dataset around it.
                    Using odt As New clsDtMSABoning

                        '-- Fill the DataTable
                        oDataAdapter.Fill(odt)

                        '-- Copy to DataRow
                        If odt.Rows.Count > 0 Then

                            ' The row is not copied: the caller receives odt's own row object. The
                            ' cast relies on clsDtMSABoning creating clsDrMSABoning rows, and an
                            ' InvalidCastException would be wrapped by the Catch.
                            GetDataRow = CType(odt.Rows(0), clsDrMSABoning)

                        End If

                    End Using

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort passes through unchanged.
            Throw
        Catch ex As Exception
            ' Other failures are reported under GetDataRow with the original as InnerException.
            Throw New ApplicationException("clsDbMSABoning.GetDataRow: Error retrieving data from table ""MSABoning"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets first record from Sql Server table according to the specified where parameters
    ''' </summary>
    ''' <param name="scConnection"></param>        
    ''' <param name="aspParams"></param><returns></returns> 
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbMSABoning.clsDrMSABoning
        ' This stays Nothing when no row matches the filters.
        GetDataRow = Nothing

        Try

            Dim sSql As String = "" _
                & "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], " _
                & "[fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], " _
                & "[fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], " _
                & "[fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] " _
                & "FROM [MSABoning]"

            Dim sParam As SqlParameter

            Dim asWhere As New List(Of String)

            ' Each parameter name minus '@' names the column, and every comparison uses =. No
            ' parameters means no WHERE, and the first row of the whole table is returned.
            For Each sParam In aspParams

                If Not sParam.ParameterName.StartsWith("@") Then
                    ' Wrapped by the Catch like any other error.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sParam.ParameterName)
                End If

                ' Strings are compared exactly here, so wildcards have no special meaning.
                asWhere.Add("[" & sParam.ParameterName.Trim(CChar("@")) & "] = " & sParam.ParameterName)

            Next

            ' Conditions are joined with AND.
            If asWhere.Count > 0 Then
                sSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            Using oCommand As New SqlCommand(sSql, scConnection)

                oCommand.CommandTimeout = 30
                ' This attaches the caller's parameter objects to this command.
                oCommand.Parameters.AddRange(aspParams)

                Using oDataAdapter As New SqlDataAdapter(oCommand)

                    ' Every matching row is loaded, and only the first one is handed back.
                    Using odt As New clsDtMSABoning

                        '-- Fill the DataTable
                        oDataAdapter.Fill(odt)

                        '-- Copy to DataRow
                        If odt.Rows.Count > 0 Then

                            ' Returns the first row of the filled table, cast to clsDrMSABoning.
                            GetDataRow = CType(odt.Rows(0), clsDrMSABoning)

                        End If

                    End Using

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wraps failures and keeps the original exception.
            Throw New ApplicationException("clsDbMSABoning.GetDataRow: Error retrieving data from table ""MSABoning"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets first record from Sql Server table. Uses like operator on string filters
    ''' </summary>
    ''' <param name="scConnection"></param>        
    ''' <param name="aspParams"></param><returns></returns> 
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbMSABoning.clsDrMSABoning
        ' This stays Nothing when nothing matches.
        GetDataRowLike = Nothing

        Try


            Dim sSql As String = "" _
                & "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], " _
                & "[fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], " _
                & "[fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], " _
                & "[fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] " _
                & "FROM [MSABoning]"

            Dim sParam As SqlParameter

            Dim asWhere As New List(Of String)

            ' An empty array matches all rows, and the first one found is returned.
            For Each sParam In aspParams

                If Not sParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sParam.ParameterName)
                End If

                ' String values use LIKE, so "A%" matches any value starting with A. Other types
                ' use =.
                If TypeOf sParam.Value Is String Then
                    asWhere.Add("[" & sParam.ParameterName.Trim(CChar("@")) & "] LIKE " & sParam.ParameterName)
                Else
                    asWhere.Add("[" & sParam.ParameterName.Trim(CChar("@")) & "] = " & sParam.ParameterName)
                End If

            Next

            If asWhere.Count > 0 Then
                sSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            Using oCommand As New SqlCommand(sSql, scConnection)

                oCommand.CommandTimeout = 30
                ' The parameter names must match the placeholders added to the WHERE text.
                oCommand.Parameters.AddRange(aspParams)

                Using oDataAdapter As New SqlDataAdapter(oCommand)

                    ' The whole result is loaded before the first row is taken.
                    Using odt As New clsDtMSABoning

                        '-- Fill the DataTable
                        oDataAdapter.Fill(odt)

                        '-- Copy to DataRow
                        If odt.Rows.Count > 0 Then

                            ' Returns odt's first row after the cast to the typed row.
                            GetDataRowLike = CType(odt.Rows(0), clsDrMSABoning)

                        End If

                    End Using

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as is.
            Throw
        Catch ex As Exception
            ' Errors are reported under GetDataRow with the original kept.
            Throw New ApplicationException("clsDbMSABoning.GetDataRow: Error retrieving data from table ""MSABoning"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets 1 Record from Sql Server table
    ''' </summary>
    ''' <param name="scConnection">Open sql connection</param>
    ''' <param name="intfldMSABoningGroupID"></param><returns></returns> 
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intfldMSABoningGroupID As Int32) As clsDbMSABoning.clsDrMSABoning
        ' Nothing is returned when no row has this fldMSABoningGroupID.
        GetDataRow = Nothing

        Try

            ' This filters on the single key column.
            Dim sSql As String = "" _
                & "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], " _
                & "[fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], " _
                & "[fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], " _
                & "[fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] " _
                & "FROM [MSABoning] " _
                & "WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID"

            ' This uses the caller's connection and leaves its state as it was.
            Using oCommand As New SqlCommand(sSql, scConnection)

                oCommand.CommandTimeout = 30
                ' This binds the key as an int to @fldMSABoningGroupID.
                oCommand.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)

                Using oDataAdapter As New SqlDataAdapter(oCommand)

                    Using odt As New clsDtMSABoning

                        '-- Fill the DataTable
                        oDataAdapter.Fill(odt)

                        '-- Copy to DataRow
                        If odt.Rows.Count > 0 Then

                            ' The first matching row is returned.
                            GetDataRow = CType(odt.Rows(0), clsDrMSABoning)

                        End If

                    End Using

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw
        Catch ex As Exception
            ' Other failures are wrapped with their message and kept as InnerException.
            Throw New ApplicationException("clsDbMSABoning.GetDataRow: Error retrieving data from table ""MSABoning"": " & ex.Message, ex)
        End Try
    End Function

#End Region

End Class
