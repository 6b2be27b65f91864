' Reads rows of the MSABoning table into a caller's DataSet through overloads that differ in who
' owns the connection, whether rows are filtered, whether string filters use LIKE and whether the
' result is sorted. Each overload builds the same twenty-column SELECT. Some add a WHERE clause
' built from SqlParameter names, and some add an ORDER BY that SafeOrderBy checks first. The query
' then runs through a SqlDataAdapter into a table named MSABoning. Overloads without a connection
' argument open and dispose their own connection from Connection.PcsConnectionString, while the
' others use the caller's connection and, in two cases, its transaction. Every other exception
' except a thread abort is rethrown as an ApplicationException that keeps the original as
' InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsDbMSABoning
#Region "Custom Code"

    ''' ----------------------------------------------------------------------------------------
    ''' <summary>
    ''' Populates a DataSet of the MSABoning table using a "like" search.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet that contains a datatable of the
    ''' data retrieved, returned sorted by the column(s) specified in the
    ''' strOrderBy string.</param>
    ''' <param name="strOrderBy">A string containing the column(s) to sort by,
    ''' including ASC or DESC, i.e. "fldMSABoningGroupMCMin ASC, fldMSABoningGroupPHMin DESC".</param>
    ''' <revisionHistory>
    ''' <revision date="Oct 10 2011" reason="Search pattern modification">
    ''' </revision>
    ''' </revisionHistory>
    ''' ----------------------------------------------------------------------------------------
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        ' Parameter-name checks and the sort-clause check both run inside this Try, so the
        ' ApplicationExceptions they raise are caught below and wrapped again with the table
        ' message in front.
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            ' Holds one condition per parameter, in the order the caller passed them. The
            ' conditions are joined with AND, so a row must satisfy all of them to be returned.
            Dim lstWhereTerms As New List(Of String)

            ' The column list is the same in every overload here, so the MSABoning table always
            ' gets these twenty columns in this order whatever the filter or sort. Adding a column
            ' means changing every copy.
            strSQL = _
                "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], " & _
                "[fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], " & _
                "[fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], " & _
                "[fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], " & _
                "[fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] " & _
                "FROM [MSABoning]"

            ' The column to filter on comes from the parameter name itself, so each parameter must
            ' be named after a column of MSABoning. Nothing else maps names to columns, and an
            ' unknown name only fails when SQL Server runs the statement.
            For Each aspParam In aspParams
                ' Without this check, a parameter named fldMSABoningGroupNo would produce
                ' [fldMSABoningGroupNo] = fldMSABoningGroupNo. That compares the column with
                ' itself and silently ignores the value instead of filtering by it.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        aspParam.ParameterName)
                End If
                ' Only a value whose runtime type is String gets LIKE, while numbers, dates,
                ' Boolean and DBNull compare with =. LIKE gets the value unchanged, so any % or _
                ' wildcards must already be in it. For example, @fldMSABoningGroupBrand set to
                ' "X%" matches brands starting with X, while "X" alone matches only that exact
                ' text.
                If TypeOf aspParam.Value Is String Then
                    ' Trim strips @ from both ends of the name, so @fldMSABoningGroupNo gives the
                    ' bracketed column [fldMSABoningGroupNo], while the placeholder on the right
                    ' keeps the @ and binds to the parameter.
                    lstWhereTerms.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                    aspParam.ParameterName)
                Else
                    lstWhereTerms.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    aspParam.ParameterName)
                End If
            Next
            ' When no parameters are passed, the ParamArray is empty, the list stays empty and no
            ' WHERE is added, so every row of the table is returned.
            If lstWhereTerms.Count > 0 Then
                ' Join puts AND only between terms: one parameter gives "WHERE [a] LIKE @a", and
                ' three give "WHERE [a] LIKE @a AND [b] = @b AND [c] = @c".
                strSQL &= " WHERE " & Join(lstWhereTerms.ToArray, " AND ")
            End If

            ' The sort clause is checked before the connection is opened, so an unacceptable
            ' clause fails without any trip to the database.
            strSQL &= _
                " ORDER BY " & SafeOrderBy(strOrderBy)

            ' This overload owns its connection. It is opened here and disposed at End Using,
            ' which also closes it when Fill throws.
            Using scCN As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scCN.Open()

                Using scCM As SqlCommand = New SqlCommand(strSQL, scCN)
                    ' Thirty seconds is the limit for the query. A slower query throws a
                    ' SqlException, which the general Catch wraps.
                    scCM.CommandTimeout = 30
                    ' The same SqlParameter objects whose names built the WHERE are attached here,
                    ' so every placeholder in the text has a matching parameter. A SqlParameter
                    ' can belong to only one command's collection at a time.
                    scCM.Parameters.AddRange(aspParams)

                    Using sdaDA As SqlDataAdapter = New SqlDataAdapter(scCM)
                        ' Rows go into the DataSet's MSABoning table, which is created from the
                        ' query's schema if it is missing. An existing table is not cleared, so
                        ' filling the same DataSet twice adds the rows again unless that table has
                        ' a primary key.
                        sdaDA.Fill(dsDataSet, "MSABoning")
                    End Using
                End Using

                ' Closes the connection as soon as the data is read. Disposal at End Using would
                ' also close it, and still does when an exception skips this line.
                scCN.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            'ThreadAbortException will be raised in thread such as 
            'Response.Redirect, Server.Transfer, and Thread.Abort. 
            'This is expected behavior.
            Throw
        Catch ex As Exception
            ' The message says Fill for every overload in this file, so the failing method must be
            ' found from the stack trace. The original exception is kept as InnerException.
            Throw New System.ApplicationException( _
                "clsDbMSABoning.Fill: Error retrieving data from table ""MSABoning"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' ----------------------------------------------------------------------------------------
    ''' <summary>
    ''' Populates a DataSet of the MSABoning table with the row of the given ID.
    ''' </summary>
    ''' ----------------------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intfldMSABoningGroupID As Integer)

        Try
            ' Filters on an exact ID. An ID with no matching row adds no rows but still creates
            ' the MSABoning table if it is missing.
            Dim strSQL As String = _
                "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], " & _
                "[fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], " & _
                "[fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], " & _
                "[fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], " & _
                "[fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] " & _
                "FROM [MSABoning] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID"

            ' This overload also owns its connection. The integer ID is the only parameter, so no
            ' name checks are needed.
            Using scCN As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scCN.Open()

                Using scCM As SqlCommand = New SqlCommand(strSQL, scCN)
                    scCM.CommandTimeout = 30
                    ' AddWithValue infers SqlDbType.Int from the Integer argument and binds it to
                    ' the single placeholder in the SQL text.
                    scCM.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)

                    Using sdaDA As SqlDataAdapter = New SqlDataAdapter(scCM)
                        sdaDA.Fill(dsDataSet, "MSABoning")
                    End Using
                End Using

                scCN.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbMSABoning.Fill: Error retrieving data from table ""MSABoning"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' ----------------------------------------------------------------------------------------
    ''' <summary>
    ''' Populates a DataSet of the MSABoning table with the row of the given ID, sorted.
    ''' </summary>
    ''' ----------------------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intfldMSABoningGroupID As Integer)

        Try
            ' SafeOrderBy runs while this string is being built, before the connection opens. The
            ' ordering only matters when more than one row has the given ID.
            Dim strSQL As String = _
                "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], " & _
                "[fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], " & _
                "[fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], " & _
                "[fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], " & _
                "[fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] " & _
                "FROM [MSABoning] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID ORDER BY " & SafeOrderBy(strOrderBy)

            ' Opens its own connection here and releases it through the Using block, just as in
            ' the ID lookup above.
            Using scCN As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scCN.Open()

                Using scCM As SqlCommand = New SqlCommand(strSQL, scCN)
                    scCM.CommandTimeout = 30
                    scCM.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)

                    Using sdaDA As SqlDataAdapter = New SqlDataAdapter(scCM)
                        sdaDA.Fill(dsDataSet, "MSABoning")
                    End Using
                End Using

                scCN.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbMSABoning.Fill: Error retrieving data from table ""MSABoning"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' ----------------------------------------------------------------------------------------
    ''' <summary>
    ''' Populates a DataSet of the MSABoning table using an open connection.
    ''' </summary>
    ''' ----------------------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        Try
            ' Reads the whole table with no filter and no sort, so row order is whatever SQL
            ' Server returns.
            Dim strSQL As String = _
                "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], " & _
                "[fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], " & _
                "[fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], " & _
                "[fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], " & _
                "[fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] " & _
                "FROM [MSABoning]"

            ' The caller owns scConnection, and nothing here opens, closes or disposes it. If it
            ' is closed, SqlDataAdapter.Fill opens it for the call and closes it again. It must
            ' not have a pending transaction, because this command carries none; the
            ' SqlTransaction overloads cover that case.
            Using scCM As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCM.CommandTimeout = 30

                Using sdaDA As SqlDataAdapter = New SqlDataAdapter(scCM)
                    ' All rows of the table are added to the MSABoning table of dsDataSet, after
                    ' any rows it already holds.
                    sdaDA.Fill(dsDataSet, "MSABoning")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbMSABoning.Fill: Error retrieving data from table ""MSABoning"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' ----------------------------------------------------------------------------------------
    ''' <summary>
    ''' Populates a sorted DataSet of the MSABoning table using an open connection.
    ''' </summary>
    ''' ----------------------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

        Try
            ' There is no WHERE, so the whole table is returned in the order given by the clause
            ' that SafeOrderBy returns.
            Dim strSQL As String = _
                "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], " & _
                "[fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], " & _
                "[fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], " & _
                "[fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], " & _
                "[fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] " & _
                "FROM [MSABoning] ORDER BY " & SafeOrderBy(strOrderBy)

            ' This runs on the caller's connection, with the same ownership rule as the unsorted
            ' overload above: it is neither opened nor closed here.
            Using scCM As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCM.CommandTimeout = 30

                Using sdaDA As SqlDataAdapter = New SqlDataAdapter(scCM)
                    sdaDA.Fill(dsDataSet, "MSABoning")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbMSABoning.Fill: Error retrieving data from table ""MSABoning"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' ----------------------------------------------------------------------------------------
    ''' <summary>
    ''' Populates a DataSet of the MSABoning table filtered by the given parameters,
    ''' using an open connection.
    ''' </summary>
    ''' ----------------------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' A parameter name without @ throws inside this Try and is wrapped by the general Catch
        ' like any database error.
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstWhereTerms As New List(Of String)

            strSQL = _
                "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], " & _
                "[fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], " & _
                "[fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], " & _
                "[fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], " & _
                "[fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] " & _
                "FROM [MSABoning]"

            ' Unlike FillLike, every parameter here is compared with =, even string values. A
            ' string therefore matches only exactly, within the column's collation, and % or _
            ' have no wildcard meaning.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        aspParam.ParameterName)
                End If
                ' For example, @fldMSABoningGroupActive with value True yields
                ' [fldMSABoningGroupActive] = @fldMSABoningGroupActive.
                lstWhereTerms.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                aspParam.ParameterName)
            Next
            If lstWhereTerms.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereTerms.ToArray, " AND ")
            End If

            ' The caller must keep scConnection usable until this returns. It is not disposed
            ' here, so the caller can reuse it for further calls.
            Using scCM As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCM.CommandTimeout = 30
                ' The parameters are attached only after every name has passed the @ check, so a
                ' bad name never reaches the command.
                scCM.Parameters.AddRange(aspParams)

                Using sdaDA As SqlDataAdapter = New SqlDataAdapter(scCM)
                    sdaDA.Fill(dsDataSet, "MSABoning")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbMSABoning.Fill: Error retrieving data from table ""MSABoning"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' ----------------------------------------------------------------------------------------
    ''' <summary>
    ''' Populates a sorted DataSet of the MSABoning table filtered by the given parameters,
    ''' using an open connection.
    ''' </summary>
    ''' ----------------------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstWhereTerms As New List(Of String)

            strSQL = _
                "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], " & _
                "[fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], " & _
                "[fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], " & _
                "[fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], " & _
                "[fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] " & _
                "FROM [MSABoning]"

            ' Builds the same equality-only conditions as the unsorted parameter overload, then
            ' adds the ORDER BY after them.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        aspParam.ParameterName)
                End If
                lstWhereTerms.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                aspParam.ParameterName)
            Next
            If lstWhereTerms.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereTerms.ToArray, " AND ")
            End If

            ' ORDER BY has to come after the optional WHERE. With no parameters, the statement is
            ' simply the whole table, sorted.
            strSQL &= _
                " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scCM As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCM.CommandTimeout = 30
                ' These parameters fill the placeholders that the loop above wrote into the WHERE
                ' text.
                scCM.Parameters.AddRange(aspParams)

                Using sdaDA As SqlDataAdapter = New SqlDataAdapter(scCM)
                    sdaDA.Fill(dsDataSet, "MSABoning")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbMSABoning.Fill: Error retrieving data from table ""MSABoning"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' ----------------------------------------------------------------------------------------
    ''' <summary>
    ''' Populates a DataSet of the MSABoning table using a "like" search,
    ''' using an open connection.
    ''' </summary>
    ''' ----------------------------------------------------------------------------------------
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstWhereTerms As New List(Of String)

            strSQL = _
                "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], " & _
                "[fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], " & _
                "[fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], " & _
                "[fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], " & _
                "[fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] " & _
                "FROM [MSABoning]"

            ' Conditions are built as in FillLikeSort with its own connection: LIKE for String
            ' values and = for everything else.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        aspParam.ParameterName)
                End If
                ' For example, @fldMSABoningGroupDescription = "%loin%" with
                ' @fldMSABoningGroupActive = True produces WHERE [fldMSABoningGroupDescription]
                ' LIKE @fldMSABoningGroupDescription AND [fldMSABoningGroupActive] =
                ' @fldMSABoningGroupActive.
                If TypeOf aspParam.Value Is String Then
                    lstWhereTerms.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                    aspParam.ParameterName)
                Else
                    lstWhereTerms.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    aspParam.ParameterName)
                End If
            Next
            ' With no parameters this behaves exactly like the unfiltered Fill on an open
            ' connection.
            If lstWhereTerms.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereTerms.ToArray, " AND ")
            End If

            Using scCM As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCM.CommandTimeout = 30
                ' Attaching the parameters after the text is complete keeps each placeholder
                ' paired with the object that produced it.
                scCM.Parameters.AddRange(aspParams)

                Using sdaDA As SqlDataAdapter = New SqlDataAdapter(scCM)
                    sdaDA.Fill(dsDataSet, "MSABoning")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbMSABoning.Fill: Error retrieving data from table ""MSABoning"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' ----------------------------------------------------------------------------------------
    ''' <summary>
    ''' Populates a sorted DataSet of the MSABoning table using a "like" search,
    ''' using an open connection.
    ''' </summary>
    ''' ----------------------------------------------------------------------------------------
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstWhereTerms As New List(Of String)

            strSQL = _
                "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], " & _
                "[fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], " & _
                "[fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], " & _
                "[fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], " & _
                "[fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] " & _
                "FROM [MSABoning]"

            ' The filter logic is the same as in FillLike on an open connection, so the same rule
            ' applies: string values need their own wildcards.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        aspParam.ParameterName)
                End If
                ' The choice between LIKE and = depends on the type of each value, not on the
                ' column, so the same column can be matched either way depending on what the
                ' caller passes.
                If TypeOf aspParam.Value Is String Then
                    lstWhereTerms.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                    aspParam.ParameterName)
                Else
                    lstWhereTerms.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    aspParam.ParameterName)
                End If
            Next
            If lstWhereTerms.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereTerms.ToArray, " AND ")
            End If

            ' The sort is checked after the WHERE is built but before the command exists, so a bad
            ' clause still costs no database call.
            strSQL &= _
                " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scCM As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCM.CommandTimeout = 30
                ' The caller's connection is used as is. Closing it is left to the caller, as in
                ' the other overloads that take scConnection.
                scCM.Parameters.AddRange(aspParams)

                Using sdaDA As SqlDataAdapter = New SqlDataAdapter(scCM)
                    sdaDA.Fill(dsDataSet, "MSABoning")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbMSABoning.Fill: Error retrieving data from table ""MSABoning"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' ----------------------------------------------------------------------------------------
    ''' <summary>
    ''' Populates a DataSet of the MSABoning table with the row of the given ID,
    ''' using an open connection.
    ''' </summary>
    ''' ----------------------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal intfldMSABoningGroupID As Integer)

        Try
            ' Exact lookup by ID on the caller's connection. A missing ID leaves the table without
            ' new rows rather than throwing.
            Dim strSQL As String = _
                "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], " & _
                "[fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], " & _
                "[fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], " & _
                "[fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], " & _
                "[fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] " & _
                "FROM [MSABoning] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID"

            Using scCM As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCM.CommandTimeout = 30
                ' The ID is the only parameter, so the name check used by the ParamArray overloads
                ' is not needed.
                scCM.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)

                Using sdaDA As SqlDataAdapter = New SqlDataAdapter(scCM)
                    sdaDA.Fill(dsDataSet, "MSABoning")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbMSABoning.Fill: Error retrieving data from table ""MSABoning"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' ----------------------------------------------------------------------------------------
    ''' <summary>
    ''' Populates a sorted DataSet of the MSABoning table with the row of the given ID,
    ''' using an open connection.
    ''' </summary>
    ''' ----------------------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intfldMSABoningGroupID As Integer)

        Try
            ' The ID filter and the checked sort are both fixed in the text before the command is
            ' created on the caller's connection.
            Dim strSQL As String = _
                "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], " & _
                "[fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], " & _
                "[fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], " & _
                "[fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], " & _
                "[fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] " & _
                "FROM [MSABoning] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID ORDER BY " & SafeOrderBy(strOrderBy)

            Using scCM As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCM.CommandTimeout = 30
                ' The parameter name here must match the @fldMSABoningGroupID placeholder written
                ' into the SQL text above.
                scCM.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)

                Using sdaDA As SqlDataAdapter = New SqlDataAdapter(scCM)
                    sdaDA.Fill(dsDataSet, "MSABoning")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbMSABoning.Fill: Error retrieving data from table ""MSABoning"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' ----------------------------------------------------------------------------------------
    ''' <summary>
    ''' Populates a DataSet of the MSABoning table within a transaction.
    ''' </summary>
    ''' ----------------------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        Try
            ' Reads the whole table, unfiltered and unsorted, as part of the caller's transaction.
            Dim strSQL As String = _
                "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], " & _
                "[fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], " & _
                "[fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], " & _
                "[fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], " & _
                "[fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] " & _
                "FROM [MSABoning]"

            ' Passing stTransaction enlists the command in the caller's transaction, which
            ' SqlClient requires when the connection has a pending local transaction. The read
            ' then sees that transaction's own uncommitted changes, and commit or rollback stays
            ' with the caller.
            Using scCM As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCM.CommandTimeout = 30

                Using sdaDA As SqlDataAdapter = New SqlDataAdapter(scCM)
                    sdaDA.Fill(dsDataSet, "MSABoning")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbMSABoning.Fill: Error retrieving data from table ""MSABoning"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' ----------------------------------------------------------------------------------------
    ''' <summary>
    ''' Populates a sorted DataSet of the MSABoning table within a transaction.
    ''' </summary>
    ''' ----------------------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        Try
            ' The sort clause is checked while the text is built, so an invalid clause throws
            ' before anything runs inside the transaction.
            Dim strSQL As String = _
                "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], " & _
                "[fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], " & _
                "[fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], " & _
                "[fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], " & _
                "[fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] " & _
                "FROM [MSABoning] ORDER BY " & SafeOrderBy(strOrderBy)

            ' As in the unsorted transaction overload, the command joins stTransaction, and the
            ' caller still owns both the connection and the transaction.
            Using scCM As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCM.CommandTimeout = 30

                Using sdaDA As SqlDataAdapter = New SqlDataAdapter(scCM)
                    sdaDA.Fill(dsDataSet, "MSABoning")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbMSABoning.Fill: Error retrieving data from table ""MSABoning"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' ----------------------------------------------------------------------------------------
    ''' <summary>
    ''' Returns the sort clause if it holds only column names, brackets, commas,
    ''' dots and whitespace (which covers ASC and DESC).
    ''' </summary>
    ''' ----------------------------------------------------------------------------------------
    Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
        ' Nothing is not checked against the pattern and leaves the rows unsorted.
        If strOrderBy Is Nothing Then Return "(SELECT NULL)"
        ' Any clause that is not Nothing must match SortListOrBlankPattern. The caller's text
        ' never goes into the SQL directly; only the value that OrderByTerm returns does.
        If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' This surfaces inside each caller's Try and is wrapped there. The caller then sees:
            ' clsDbMSABoning.Fill: Error retrieving data from table "MSABoning": Invalid sort
            ' clause: followed by the rejected text.
            Throw New ApplicationException("Invalid sort clause: " & strOrderBy)
        End If
        ' Every sort overload puts this return value straight after ORDER BY, so it must be a
        ' complete list of sort expressions.
        Return OrderByTerm(strOrderBy)
    End Function

#End Region

End Class
