' Reads rows of the ProductType table (columns ProductTypeID and ProductType) through a
' caller-supplied SqlConnection and returns them as a typed table, a typed dataset or a single
' typed row. Every method builds a SELECT text, may add a WHERE clause built from SqlParameter
' names and an ORDER BY passed through ValidateOrderBy, then runs it through a SqlDataAdapter with
' a 15 second timeout and returns the filled object. The Like overloads compare string-valued
' parameters with LIKE and all other values with =, while the remaining parameter overloads use =
' only. Errors are wrapped in an ApplicationException whose message names the method group, and
' ThreadAbortException is rethrown unchanged.
Imports System.Data.SqlClient
Imports system.data.sqltypes
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbProductType

#Region " Database Field Constants "

#End Region

#Region " Table, Row, DataSet Class For ProductType Table "

#End Region

#Region " Get Data Methods "

    ''' <summary>
    ''' Get records from the ProductType table based on search parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object.</param>
    ''' <returns>clsRalbetoDtProductType object.</returns>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtProductType
        ' The statement is built in three steps: the fixed column list, then an AND-joined filter
        ' with one term per parameter, then the command with those same parameter objects
        ' attached, so each placeholder in the text has a matching value. For example,
        ' @ProductType = "Valve%" and @ProductTypeID = 7 produce WHERE [ProductType] LIKE
        ' @ProductType AND [ProductTypeID] = @ProductTypeID.
        Try
            Dim strSQL As String
            ' Holds one condition per parameter, in the order the parameters were passed, so the
            ' AND terms follow argument order.
            Dim asSearch As New List(Of String)
            strSQL = "SELECT [ProductTypeID], [ProductType] FROM [ProductType]"
            ' Each parameter name also serves as the column name, so a parameter must be named
            ' after a ProductType column with an '@' prefix; only the name enters the SQL text,
            ' and the value travels as a parameter.
            For Each spParam As SqlParameter In aspParams
                ' This check runs inside the Try, so the exception raised here is caught by the
                ' general Catch below and wrapped again; the caller sees it as the InnerException
                ' of the outer ApplicationException, with both messages chained.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only a value whose runtime type is String selects LIKE; Nothing, DBNull,
                ' integers and all other types fall to =. A string without % or _ wildcards still
                ' goes through LIKE, so the caller must add wildcards to get partial matches.
                If TypeOf spParam.Value Is String Then
                    ' Trim("@"c) strips the leading '@' (and any trailing ones) to form the
                    ' bracketed column name, so @ProductType becomes [ProductType].
                    asSearch.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asSearch.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters the loop adds nothing and the WHERE clause is skipped, so the
            ' call returns every row of the table.
            If asSearch.Count > 0 Then
                ' Joining with " AND " means every condition must hold; these methods offer no way
                ' to ask for OR.
                strSQL &= " WHERE " & Join(asSearch.ToArray(), " AND ")
            End If
            ' The Using blocks dispose the command and the adapter on every path, including the
            ' Return inside them and any exception.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' Each command gets 15 seconds; a slower query fails with a timeout SqlException,
                ' which the general Catch wraps.
                scCommand.CommandTimeout = 15
                ' The caller's SqlParameter objects are attached to this command. A SqlParameter
                ' can belong to only one parameter collection at a time, so passing objects still
                ' held by another command raises an ArgumentException here.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtTable As New clsRalbetoDtProductType
                    ' Fill opens the connection if it is closed and closes it again afterwards,
                    ' but leaves an already open connection open; the rows land in the typed
                    ' clsRalbetoDtProductType table.
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch caughtExcp As System.Threading.ThreadAbortException
            ' This Catch must stay ahead of the general Exception Catch, because VB takes the
            ' first matching Catch and ThreadAbortException derives from Exception.
            Throw 'Response.Redirect is implemented via thread abort and must be re-thrown.
        Catch caughtExcp As Exception
            ' The prefix names GetDataTable for every DataTable overload in this file, so the log
            ' text alone does not tell which overload failed; the original exception is kept as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataTable: Error retrieving data from table " & """ProductType""" & ": " & caughtExcp.Message, caughtExcp)
        End Try
    End Function

    ''' <summary>
    ''' Get records from the ProductType table based on search parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object.</param>
    ''' <returns>clsRalbetoDtProductType object.</returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtProductType
        ' Builds the same filter as GetDataTableLike and then appends an ORDER BY after the WHERE
        ' clause, which is the position SQL requires.
        Try
            Dim strSQL As String
            Dim asSearch As New List(Of String)
            strSQL = "SELECT [ProductTypeID], [ProductType] FROM [ProductType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    asSearch.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asSearch.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If asSearch.Count > 0 Then
                strSQL &= " WHERE " & Join(asSearch.ToArray(), " AND ")
            End If
            ' The ORDER BY is always appended, even when no WHERE clause was built. strOrderBy
            ' goes through ValidateOrderBy, and the result is placed in the statement as SQL text
            ' because sort columns cannot be passed as SqlParameter values. An exception from
            ' ValidateOrderBy is wrapped by the Catch below.
            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtTable As New clsRalbetoDtProductType
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch caughtExcp As System.Threading.ThreadAbortException
            Throw 'Response.Redirect is implemented via thread abort and must be re-thrown.
        Catch caughtExcp As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataTable: Error retrieving data from table " & """ProductType""" & ": " & caughtExcp.Message, caughtExcp)
        End Try
    End Function

    ''' <summary>
    ''' Get records from the ProductType table based on search parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object.</param>
    ''' <param name="intProductTypeID">Field type integer, can not be null.</param>
    ''' <returns>clsRalbetoDtProductType object.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal intProductTypeID As Integer) As clsRalbetoDtProductType
        ' Fixed single-key filter: the statement text never changes, and intProductTypeID reaches
        ' the server only as the @ProductTypeID value.
        Try
            Dim strSQL As String
            strSQL = "SELECT [ProductTypeID], [ProductType] FROM [ProductType] WHERE [ProductTypeID] = @ProductTypeID"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                ' AddWithValue infers an int parameter from the Integer argument. Because that
                ' argument cannot be Nothing, this overload cannot ask for a NULL key.
                scCommand.Parameters.AddWithValue("@ProductTypeID", intProductTypeID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtTable As New clsRalbetoDtProductType
                    sdaAdapter.Fill(dtTable)
                    ' When no row has the given ID, the table comes back empty, not as Nothing.
                    Return dtTable
                End Using
            End Using
        Catch caughtExcp As System.Threading.ThreadAbortException
            Throw 'Response.Redirect is implemented via thread abort and must be re-thrown.
        Catch caughtExcp As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataTable: Error retrieving data from table " & """ProductType""" & ": " & caughtExcp.Message, caughtExcp)
        End Try
    End Function

    ''' <summary>
    ''' Get records from the ProductType table based on search parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object.</param>
    ''' <param name="intProductTypeID">Field type integer, can not be null.</param>
    ''' <returns>clsRalbetoDtProductType object.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intProductTypeID As Integer) As clsRalbetoDtProductType
        Try
            Dim strSQL As String
            ' The WHERE and ORDER BY parts are joined into one string here, so the sort applies
            ' only among rows that share the given ProductTypeID.
            strSQL = "SELECT [ProductTypeID], [ProductType] FROM [ProductType] WHERE [ProductTypeID] = @ProductTypeID" & " ORDER BY " & ValidateOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@ProductTypeID", intProductTypeID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtTable As New clsRalbetoDtProductType
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch caughtExcp As System.Threading.ThreadAbortException
            Throw 'Response.Redirect is implemented via thread abort and must be re-thrown.
        Catch caughtExcp As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataTable: Error retrieving data from table " & """ProductType""" & ": " & caughtExcp.Message, caughtExcp)
        End Try
    End Function

    ''' <summary>
    ''' Get all of the records from the ProductType table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object.</param>
    ''' <returns>clsRalbetoDsProductType object.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsProductType
        ' No filter: every row of ProductType is read into a new typed dataset.
        Try
            Dim strSQL As String
            strSQL = "SELECT [ProductTypeID], [ProductType] FROM [ProductType]"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsRalbetoDsProductType
                    ' Fill with a source-table name puts the rows into the dataset table named by
                    ' FieldNameProductType, and creates that table if the dataset has none by that
                    ' name. Callers must read the result under the same name.
                    sdaAdapter.Fill(dsDataSet, FieldNameProductType)
                    Return dsDataSet
                End Using
            End Using
        Catch caughtExcp As System.Threading.ThreadAbortException
            Throw 'Response.Redirect is implemented via thread abort and must be re-thrown.
        Catch caughtExcp As Exception
            ' All DataSet overloads use the same GetDataSet prefix in their error text.
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataSet: Error retrieving data from table " & """ProductType""" & ": " & caughtExcp.Message, caughtExcp)
        End Try
    End Function

    ''' <summary>
    ''' Get all of the records from the ProductType table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object.</param>
    ''' <returns>clsRalbetoDsProductType object.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDsProductType
        Try
            Dim strSQL As String
            ' Unfiltered read with only the validated ORDER BY added; the result has the same
            ' shape as GetDataSet.
            strSQL = "SELECT [ProductTypeID], [ProductType] FROM [ProductType]" & " ORDER BY " & ValidateOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsRalbetoDsProductType
                    sdaAdapter.Fill(dsDataSet, FieldNameProductType)
                    Return dsDataSet
                End Using
            End Using
        Catch caughtExcp As System.Threading.ThreadAbortException
            Throw 'Response.Redirect is implemented via thread abort and must be re-thrown.
        Catch caughtExcp As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataSet: Error retrieving data from table " & """ProductType""" & ": " & caughtExcp.Message, caughtExcp)
        End Try
    End Function

    ''' <summary>
    ''' Get records from the ProductType table based on search parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object.</param>
    ''' <returns>clsRalbetoDsProductType object.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductType
        ' Exact-match counterpart of GetDataSetLike: every parameter yields a = term, whatever the
        ' type of its value.
        Try
            Dim strSQL As String
            Dim asSearch As New List(Of String)
            strSQL = "SELECT [ProductTypeID], [ProductType] FROM [ProductType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value is also compared with =, so % and _ in it are matched as literal
                ' characters. A DBNull value produces = NULL, which matches no row under the
                ' default ANSI_NULLS setting.
                asSearch.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters no WHERE clause is added, so this overload then returns the same
            ' rows as GetDataSet(scConnection).
            If asSearch.Count > 0 Then
                strSQL &= " WHERE " & Join(asSearch.ToArray(), " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsRalbetoDsProductType
                    sdaAdapter.Fill(dsDataSet, FieldNameProductType)
                    Return dsDataSet
                End Using
            End Using
        Catch caughtExcp As System.Threading.ThreadAbortException
            Throw 'Response.Redirect is implemented via thread abort and must be re-thrown.
        Catch caughtExcp As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataSet: Error retrieving data from table " & """ProductType""" & ": " & caughtExcp.Message, caughtExcp)
        End Try
    End Function

    ''' <summary>
    ''' Get records from the ProductType table based on search parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object.</param>
    ''' <returns>clsRalbetoDsProductType object.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductType
        ' Exact-match filter as in GetDataSet with parameters, followed by the validated ORDER BY.
        Try
            Dim strSQL As String
            Dim asSearch As New List(Of String)
            strSQL = "SELECT [ProductTypeID], [ProductType] FROM [ProductType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                asSearch.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If asSearch.Count > 0 Then
                strSQL &= " WHERE " & Join(asSearch.ToArray(), " AND ")
            End If
            ' With no parameters this sorts the whole table, since the ORDER BY does not depend on
            ' a WHERE clause being present.
            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsRalbetoDsProductType
                    sdaAdapter.Fill(dsDataSet, FieldNameProductType)
                    Return dsDataSet
                End Using
            End Using
        Catch caughtExcp As System.Threading.ThreadAbortException
            Throw 'Response.Redirect is implemented via thread abort and must be re-thrown.
        Catch caughtExcp As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataSet: Error retrieving data from table " & """ProductType""" & ": " & caughtExcp.Message, caughtExcp)
        End Try
    End Function

    ''' <summary>
    ''' Get records from the ProductType table based on search parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object.</param>
    ''' <returns>clsRalbetoDsProductType object.</returns>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductType
        ' Dataset form of GetDataTableLike: it makes the same LIKE or = choice per parameter, but
        ' the rows go into the FieldNameProductType table of a new clsRalbetoDsProductType.
        Try
            Dim strSQL As String
            Dim asSearch As New List(Of String)
            strSQL = "SELECT [ProductTypeID], [ProductType] FROM [ProductType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, @ProductType = "%Pump" yields [ProductType] LIKE @ProductType and
                ' matches names ending in Pump, while an integer @ProductTypeID takes the =
                ' branch.
                If TypeOf spParam.Value Is String Then
                    asSearch.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asSearch.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If asSearch.Count > 0 Then
                strSQL &= " WHERE " & Join(asSearch.ToArray(), " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsRalbetoDsProductType
                    sdaAdapter.Fill(dsDataSet, FieldNameProductType)
                    Return dsDataSet
                End Using
            End Using
        Catch caughtExcp As System.Threading.ThreadAbortException
            Throw 'Response.Redirect is implemented via thread abort and must be re-thrown.
        Catch caughtExcp As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataSet: Error retrieving data from table " & """ProductType""" & ": " & caughtExcp.Message, caughtExcp)
        End Try
    End Function

    ''' <summary>
    ''' Get records from the ProductType table based on search parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object.</param>
    ''' <returns>clsRalbetoDsProductType object.</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductType
        ' Combines the LIKE filter of GetDataSetLike with the ORDER BY handling of GetDataSetSort,
        ' in that order within the statement.
        Try
            Dim strSQL As String
            Dim asSearch As New List(Of String)
            strSQL = "SELECT [ProductTypeID], [ProductType] FROM [ProductType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    asSearch.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asSearch.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If asSearch.Count > 0 Then
                strSQL &= " WHERE " & Join(asSearch.ToArray(), " AND ")
            End If
            ' With one string parameter the final text reads SELECT ... WHERE [ProductType] LIKE
            ' @ProductType ORDER BY, followed by the text ValidateOrderBy returned.
            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsRalbetoDsProductType
                    sdaAdapter.Fill(dsDataSet, FieldNameProductType)
                    Return dsDataSet
                End Using
            End Using
        Catch caughtExcp As System.Threading.ThreadAbortException
            Throw 'Response.Redirect is implemented via thread abort and must be re-thrown.
        Catch caughtExcp As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataSet: Error retrieving data from table " & """ProductType""" & ": " & caughtExcp.Message, caughtExcp)
        End Try
    End Function

    ''' <summary>
    ''' Get records from the ProductType table based on search parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object.</param>
    ''' <param name="intProductTypeID">Field type integer, can not be null.</param>.
    ''' <returns>clsRalbetoDsProductType object.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal intProductTypeID As Integer) As clsRalbetoDsProductType
        ' Runs the same statement as GetDataTable(scConnection, intProductTypeID), but returns the
        ' rows as a dataset table rather than a standalone typed table.
        Try
            Dim strSQL As String
            strSQL = "SELECT [ProductTypeID], [ProductType] FROM [ProductType] WHERE [ProductTypeID] = @ProductTypeID"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@ProductTypeID", intProductTypeID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsRalbetoDsProductType
                    sdaAdapter.Fill(dsDataSet, FieldNameProductType)
                    Return dsDataSet
                End Using
            End Using
        Catch caughtExcp As System.Threading.ThreadAbortException
            Throw 'Response.Redirect is implemented via thread abort and must be re-thrown.
        Catch caughtExcp As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataSet: Error retrieving data from table " & """ProductType""" & ": " & caughtExcp.Message, caughtExcp)
        End Try
    End Function

    ''' <summary>
    ''' Get records from the ProductType table based on search parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object.</param>
    ''' <param name="intProductTypeID">Field type integer, can not be null.</param>.
    ''' <returns>clsRalbetoDsProductType object.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intProductTypeID As Integer) As clsRalbetoDsProductType
        ' Key filter plus ORDER BY. Every returned row has the same ProductTypeID, so the sort
        ' only decides the order among those rows.
        Try
            Dim strSQL As String
            strSQL = "SELECT [ProductTypeID], [ProductType] FROM [ProductType] WHERE [ProductTypeID] = @ProductTypeID" & " ORDER BY " & ValidateOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@ProductTypeID", intProductTypeID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsRalbetoDsProductType
                    sdaAdapter.Fill(dsDataSet, FieldNameProductType)
                    Return dsDataSet
                End Using
            End Using
        Catch caughtExcp As System.Threading.ThreadAbortException
            Throw 'Response.Redirect is implemented via thread abort and must be re-thrown.
        Catch caughtExcp As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataSet: Error retrieving data from table " & """ProductType""" & ": " & caughtExcp.Message, caughtExcp)
        End Try
    End Function

    ''' <summary>
    ''' Get the record from the ProductType table that matches the specified parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object.</param>
    ''' <param name="intProductTypeID">Field type integer, can not be null.</param>
    ''' <returns>clsRalbetoDsProductType object.</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal intProductTypeID As Integer) As clsRalbetoDsProductType
        ' Runs the same statement as GetDataSet(scConnection, intProductTypeID). Nothing here
        ' limits the result to one row, so the row count depends on the data, and no match leaves
        ' the dataset table empty.
        Try
            Dim strSQL As String
            strSQL = "SELECT [ProductTypeID], [ProductType] FROM [ProductType] WHERE [ProductTypeID] = @ProductTypeID"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@ProductTypeID", intProductTypeID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsRalbetoDsProductType
                    sdaAdapter.Fill(dsDataSet, FieldNameProductType)
                    Return dsDataSet
                End Using
            End Using
        Catch caughtExcp As System.Threading.ThreadAbortException
            Throw 'Response.Redirect is implemented via thread abort and must be re-thrown.
        Catch caughtExcp As Exception
            ' Both GetRecord overloads and GetRecordLike use the GetRecord prefix in their error
            ' text.
            Throw New ApplicationException("clsRalbetoDbProductType.GetRecord: Error retrieving data from table " & """ProductType""" & ": " & caughtExcp.Message, caughtExcp)
        End Try
    End Function

    ''' <summary>
    ''' Get the record from the ProductType table that matches the specified parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object.</param>
    ''' <returns>clsRalbetoDsProductType object.</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductType
        ' Builds an equality filter as GetDataSet with parameters does; with no parameters it
        ' returns every row of the table.
        Try
            Dim strSQL As String
            Dim asSearch As New List(Of String)
            strSQL = "SELECT [ProductTypeID], [ProductType] FROM [ProductType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                asSearch.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If asSearch.Count > 0 Then
                strSQL &= " WHERE " & Join(asSearch.ToArray(), " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsRalbetoDsProductType
                    sdaAdapter.Fill(dsDataSet, FieldNameProductType)
                    Return dsDataSet
                End Using
            End Using
        Catch caughtExcp As System.Threading.ThreadAbortException
            Throw 'Response.Redirect is implemented via thread abort and must be re-thrown.
        Catch caughtExcp As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetRecord: Error retrieving data from table " & """ProductType""" & ": " & caughtExcp.Message, caughtExcp)
        End Try
    End Function

    ''' <summary>
    ''' Get the record from the ProductType table that matches the specified parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object.</param>
    ''' <returns>clsRalbetoDsProductType object.</returns>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductType
        ' LIKE-capable variant of GetRecord: string values use LIKE, so a pattern such as "Pump%"
        ' can return several rows, and all of them are kept.
        Try
            Dim strSQL As String
            Dim asSearch As New List(Of String)
            strSQL = "SELECT [ProductTypeID], [ProductType] FROM [ProductType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    asSearch.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asSearch.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If asSearch.Count > 0 Then
                strSQL &= " WHERE " & Join(asSearch.ToArray(), " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsRalbetoDsProductType
                    sdaAdapter.Fill(dsDataSet, FieldNameProductType)
                    Return dsDataSet
                End Using
            End Using
        Catch caughtExcp As System.Threading.ThreadAbortException
            Throw 'Response.Redirect is implemented via thread abort and must be re-thrown.
        Catch caughtExcp As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetRecord: Error retrieving data from table " & """ProductType""" & ": " & caughtExcp.Message, caughtExcp)
        End Try
    End Function

    ''' <summary>
    ''' Get the first record from the ProductType table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object.</param>
    ''' <param name="stTransaction">Database transaction, or nothing if transaction processing is not being used.</param>
    ''' <returns>clsRalbetoDrProductType object.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDrProductType
        ' Starts as Nothing and stays Nothing when the query returns no rows, so an empty table
        ' reaches the caller as Nothing.
        Dim drRecord As clsRalbetoDrProductType = Nothing
        Try
            Dim strSQL As String
            ' Reads the whole table even though only one row is kept.
            strSQL = "SELECT [ProductTypeID], [ProductType] FROM [ProductType]"
            ' Passing stTransaction binds the command to the caller's transaction. When the
            ' connection has a pending local transaction, SqlClient refuses commands that do not
            ' carry it, and Nothing is accepted when no transaction is in use.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsRalbetoDtProductType
                        sdaAdapter.Fill(dtTable)
                        ' Rows(0) is simply the first row the server delivered. The query has no
                        ' ORDER BY, so which row comes first is not fixed by this code.
                        If (dtTable.Rows.Count > 0) Then
                            ' The cast holds only as long as clsRalbetoDtProductType creates
                            ' clsRalbetoDrProductType rows.
                            drRecord = DirectCast(dtTable.Rows(0), clsRalbetoDrProductType)
                        End If
                    End Using
                End Using
            End Using
        Catch caughtExcp As System.Threading.ThreadAbortException
            Throw 'Response.Redirect is implemented via thread abort and must be re-thrown.
        Catch caughtExcp As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataRow: Error retrieving data from table " & """ProductType""" & ": " & caughtExcp.Message, caughtExcp)
        End Try
        ' The Return sits after End Try, so the empty case and the found case share one exit,
        ' while failures leave earlier through the Catch blocks.
        Return drRecord
    End Function

    ''' <summary>
    ''' Get the first record from the ProductType table that matches the specified parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object.</param>
    ''' <param name="stTransaction">Database transaction, or nothing if transaction processing is not being used.</param>
    ''' <returns>clsRalbetoDrProductType object.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrProductType
        ' Same first-row rule as the parameterless GetDataRow, but filtered with = terms built
        ' from the parameters and run inside stTransaction when one is given.
        Dim drRecord As clsRalbetoDrProductType = Nothing
        Try
            Dim strSQL As String
            Dim asSearch As New List(Of String)
            strSQL = "SELECT [ProductTypeID], [ProductType] FROM [ProductType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality only, so a string value is matched exactly, not as a LIKE pattern.
                asSearch.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If asSearch.Count > 0 Then
                strSQL &= " WHERE " & Join(asSearch.ToArray(), " AND ")
            End If
            ' The parameters go on this command, and stTransaction must belong to scConnection;
            ' SqlClient raises an InvalidOperationException for a transaction started on a
            ' different connection.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsRalbetoDtProductType
                        sdaAdapter.Fill(dtTable)
                        If (dtTable.Rows.Count > 0) Then
                            ' When several rows match, only the first is returned and the others
                            ' are dropped together with the table.
                            drRecord = DirectCast(dtTable.Rows(0), clsRalbetoDrProductType)
                        End If
                    End Using
                End Using
            End Using
        Catch caughtExcp As System.Threading.ThreadAbortException
            Throw 'Response.Redirect is implemented via thread abort and must be re-thrown.
        Catch caughtExcp As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataRow: Error retrieving data from table " & """ProductType""" & ": " & caughtExcp.Message, caughtExcp)
        End Try
        ' Nothing here means no row matched every condition.
        Return drRecord
    End Function
#End Region

End Class
