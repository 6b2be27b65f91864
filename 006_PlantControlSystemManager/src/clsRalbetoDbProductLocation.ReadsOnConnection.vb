Imports System.Data.SqlClient
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsRalbetoDbProductLocation

    ' Methods
#Region "Order by check"

    ' Accepts only column names (optionally bracketed or qualified) with ASC/DESC, separated by commas
    Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean

        ' Nothing returns False. Every sorting method then throws "Invalid order by clause"
        ' instead of sending "ORDER BY " with nothing after it.
        If strOrderBy Is Nothing Then
            Return False
        End If

        ' The ^ and $ anchors make the whole string match, so one stray character anywhere
        ' rejects it. At least one column is required, so an empty or all-blank string returns
        ' False. IgnoreCase lets "asc" and "Desc" through as well as upper case.
        Dim strColumn As String = "(\[[^\[\]]+\]|\w+)(\.(\[[^\[\]]+\]|\w+))*(\s+(ASC|DESC))?"

        ' Each column is either a bracketed name with no brackets inside it or a run of word
        ' characters. It may be dot-qualified and followed by ASC or DESC. Example:
        ' "[ProductLocationDescription] DESC, ProductLocationID" passes.
        ' "LEN(ProductLocationDescription)" fails on the parentheses, and any ';' or '--'
        ' fails the whole string.
        Return Regex.IsMatch(strOrderBy, "^\s*" & strColumn & "\s*(,\s*" & strColumn & "\s*)*$", RegexOptions.IgnoreCase)

    End Function

#End Region ' Order by check


#Region "Get data row method(s)"

    ''' <summary>
    ''' Fetches one location by its ID as a single typed row. The connection may be open or
    ''' closed. Fill opens a closed connection and closes it again afterward, and leaves an open
    ''' one open.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intProductLocationID As Integer) As clsRalbetoDrProductLocation

        ' Starts as Nothing so that an empty result falls through to the final Return
        ' unchanged.
        Dim clsRalbetoDr As clsRalbetoDbProductLocation.clsRalbetoDrProductLocation = Nothing 'Stores the Data Row object


        Try

            ' Create the statement
            Dim strSql As String = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation]" _
                & " WHERE [ProductLocationID] = @ProductLocationID"

            ' Create the command
            Using sqlCmd As SqlCommand = New SqlCommand(strSql, scConnection)

                ' Set the command time out (SECONDS DEFAULT 30 SECONDS)
                sqlCmd.CommandTimeout = 15

                ' Create the parameters
                sqlCmd.Parameters.AddWithValue("@ProductLocationID", intProductLocationID)

                ' Create the adapter
                Using sqlDa As SqlDataAdapter = New SqlDataAdapter(sqlCmd)

                    ' Create the return data table
                    Using rtnDt As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation = New clsRalbetoDbProductLocation.clsRalbetoDtProductLocation()

                        ' Add the command
                        sqlDa.Fill(rtnDt)

                        If rtnDt.Rows.Count > 0 Then
                            ' Only the first row is used; any further rows the query returns
                            ' are ignored.
                            clsRalbetoDr = CType(rtnDt.Rows(0), clsRalbetoDbProductLocation.clsRalbetoDrProductLocation)
                        End If

                    End Using ' rtnDt

                End Using ' sqlDa

            End Using ' sqlCmd

        Catch ex As System.Threading.ThreadAbortException
            ' This clause must stay before the general Exception clause. Otherwise a thread
            ' abort would be wrapped as ApplicationException like any other error.
            Throw
        Catch ex As Exception
            ' Wraps every other failure with the method name and table, keeping the original
            ' as InnerException. Failures include the 15-second command timeout, an unusable
            ' connection or an unknown column. Callers see ApplicationException whichever step
            ' failed.
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataRow: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

        ' Nothing when no row matched, so callers must check for Nothing. The table and data
        ' set overloads return an empty result instead.
        Return clsRalbetoDr

    End Function


#End Region ' Get data row method(s)


#Region "Get data table method(s)"


    ''' <summary>
    ''' Returns every location, unfiltered and unsorted, in whatever order the server produces.
    ''' The caller owns the returned table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation

        Try

            ' Create the statement
            Dim strSql As String = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation]"

            ' Create the command
            Using sqlCmd As SqlCommand = New SqlCommand(strSql, scConnection)

                ' Set the command time out (SECONDS DEFAULT 30 SECONDS)
                sqlCmd.CommandTimeout = 15

                ' Create the adapter
                Using sqlDa As SqlDataAdapter = New SqlDataAdapter(sqlCmd)

                    ' Create the return data table
                    Dim rtnDt As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation = New clsRalbetoDbProductLocation.clsRalbetoDtProductLocation()

                    ' Add the command
                    sqlDa.Fill(rtnDt)

                    ' Returning inside the Using blocks still disposes the adapter and the
                    ' command. The table sits outside any Using, so the caller receives it
                    ' undisposed.
                    Return rtnDt

                End Using ' sqlDa

            End Using ' sqlCmd

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Returns all locations sorted by strOrderBy. The clause is spliced into the SQL text
    ''' rather than passed as a parameter. It is therefore checked first, and a rejected clause
    ''' throws before the database is contacted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation

        Try

            ' Check the order by
            If Not IsSafeOrderBy(strOrderBy) Then
                ' This is thrown inside the Try, so the general catch below wraps it. The
                ' caller gets a second ApplicationException whose message carries the method
                ' prefix and this text.
                Throw New ApplicationException("Invalid order by clause: " & strOrderBy)
            End If

            ' Create the statement
            Dim strSql As String = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation]" _
                & " ORDER BY " & strOrderBy

            ' Create the command
            Using sqlCmd As SqlCommand = New SqlCommand(strSql, scConnection)

                ' Set the command time out (SECONDS DEFAULT 30 SECONDS)
                sqlCmd.CommandTimeout = 15

                ' Create the adapter
                Using sqlDa As SqlDataAdapter = New SqlDataAdapter(sqlCmd)

                    ' Create the return data table
                    Dim rtnDt As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation = New clsRalbetoDbProductLocation.clsRalbetoDtProductLocation()

                    ' Add the command
                    sqlDa.Fill(rtnDt)

                    Return rtnDt

                End Using ' sqlDa

            End Using ' sqlCmd

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function


#End Region ' Get data table method(s)


#Region "Get data method(s)"

    ''' <summary>
    ''' Filters by exact match on every parameter given. Each SqlParameter object is added to
    ''' this command's parameter collection and stays attached to it. The same object cannot be
    ''' added to another command afterwards, so build fresh parameters for each call.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation

        Try

            Dim strSql As String                    'SQL to retrive field rows
            Dim aspParam As SqlParameter            'Loop array
            Dim aslsWhere As New List(Of String)    'Create a new list

            'Load default select statement
            strSql = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation]"

            'Check for parameters
            For Each aspParam In aspParams
                ' The parameter name doubles as the column name, so it must be "@" followed by
                ' the exact column name. Example: "@ProductLocationActive" gives
                ' "[ProductLocationActive] = @ProductLocationActive". Trim strips every
                ' leading and trailing '@', so "@@ProductLocationID" still yields
                ' "[ProductLocationID]". A Nothing entry in the array fails here and comes
                ' back wrapped as ApplicationException.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                'Add the where clause
                aslsWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next ' aspParam
            'If there are items in the list add them to the SQL statement.
            If aslsWhere.Count > 0 Then
                ' Conditions are joined with AND, so a row must satisfy all of them. Example:
                ' two parameters give " WHERE [ProductLocationID] = @ProductLocationID AND
                ' [ProductLocationActive] = @ProductLocationActive". With no parameters the
                ' list stays empty, no WHERE is added and every row is returned.
                strSql &= " WHERE " & Join(aslsWhere.ToArray, " AND ")
            End If

            ' Create the command
            Using sqlCmd As SqlCommand = New SqlCommand(strSql, scConnection)

                ' Set the command time out (SECONDS DEFAULT 30 SECONDS)
                sqlCmd.CommandTimeout = 15

                ' Add Params.
                sqlCmd.Parameters.AddRange(aspParams)

                ' Create the adapter
                Using sqlDa As SqlDataAdapter = New SqlDataAdapter(sqlCmd)

                    ' Create the return data table
                    Dim rtnDt As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation = New clsRalbetoDbProductLocation.clsRalbetoDtProductLocation()

                    ' Add the command
                    sqlDa.Fill(rtnDt)

                    'return data table.
                    Return rtnDt

                End Using

            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Exact-match filter plus sort. The order clause is checked before any SQL is built. ORDER
    ''' BY is appended after the WHERE clause because SQL Server requires it last.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation

        Try

            Dim strSql As String                    'SQL to retrive field rows
            Dim aspParam As SqlParameter            'Loop array
            Dim aslsWhere As New List(Of String)    'Create a new list

            ' Check the order by
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid order by clause: " & strOrderBy)
            End If

            'Load default select statement
            strSql = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation]"

            'Check for parameters
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                'Add the where clause
                aslsWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next ' aspParam
            'If there are items in the list add them to the SQL statement.
            If aslsWhere.Count > 0 Then
                ' This runs before ORDER BY is appended, so the WHERE clause always comes
                ' first in the SQL text.
                strSql &= " WHERE " & Join(aslsWhere.ToArray, " AND ")
            End If

            'Add the order by
            strSql = strSql & " ORDER BY " & strOrderBy

            ' Create the command
            Using sqlCmd As SqlCommand = New SqlCommand(strSql, scConnection)

                ' Set the command time out (SECONDS DEFAULT 30 SECONDS)
                sqlCmd.CommandTimeout = 15

                ' Add Params.
                sqlCmd.Parameters.AddRange(aspParams)

                ' Create the adapter
                Using sqlDa As SqlDataAdapter = New SqlDataAdapter(sqlCmd)

                    ' Create the return data table
                    Dim rtnDt As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation = New clsRalbetoDbProductLocation.clsRalbetoDtProductLocation()

                    ' Add the command
                    sqlDa.Fill(rtnDt)

                    'return data table.
                    Return rtnDt

                End Using

            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Same as the parameter filter above, but string values match by pattern while other
    ''' values still match exactly.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation

        Try

            Dim strSql As String                    'SQL to retrive field rows
            Dim aspParam As SqlParameter            'Loop array
            Dim aslsWhere As New List(Of String)    'Create a new list

            'Load default select statement
            strSql = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation]"

            'Check for parameters
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                'Add where clause.
                If TypeOf aspParam.Value Is String Then
                    ' Only a String value switches to LIKE, and the caller supplies any
                    ' wildcards. Example: "Tank%" on "@ProductLocationDescription" matches
                    ' every description starting with "Tank". A value with no % or _ must
                    ' match the whole text.
                    aslsWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' Numbers, booleans and other non-string values compare with '='. A
                    ' Nothing or DBNull value is not a String, so it also lands here. With SQL
                    ' Server's default ANSI_NULLS setting, '= NULL' matches no rows.
                    aslsWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next ' aspParam
            'If there are items in the list add them to the SQL statement.
            If aslsWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aslsWhere.ToArray, " AND ")
            End If

            ' Create the command
            Using sqlCmd As SqlCommand = New SqlCommand(strSql, scConnection)

                ' Set the command time out (SECONDS DEFAULT 30 SECONDS)
                sqlCmd.CommandTimeout = 15

                ' Add Params.
                sqlCmd.Parameters.AddRange(aspParams)

                ' Create the adapter
                Using sqlDa As SqlDataAdapter = New SqlDataAdapter(sqlCmd)

                    ' Create the return data table
                    Dim rtnDt As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation = New clsRalbetoDbProductLocation.clsRalbetoDtProductLocation()

                    ' Add the command
                    sqlDa.Fill(rtnDt)

                    'return data table.
                    Return rtnDt

                End Using

            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Pattern filter plus sort. An invalid order clause throws before the parameters are
    ''' examined, so a bad parameter name is not reported in that case.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation

        Try

            Dim strSql As String                    'SQL to retrive field rows
            Dim aspParam As SqlParameter            'Loop array
            Dim aslsWhere As New List(Of String)    'Create a new list

            ' Check the order by
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid order by clause: " & strOrderBy)
            End If

            'Load default select statement
            strSql = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation]"

            'Check for parameters
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                'Add where clauses.
                If TypeOf aspParam.Value Is String Then
                    aslsWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    aslsWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next ' aspParam
            'If there are items in the list add them to the SQL statement.
            If aslsWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aslsWhere.ToArray, " AND ")
            End If

            'Add the order by
            strSql = strSql & " ORDER BY " & strOrderBy

            ' Create the command
            Using sqlCmd As SqlCommand = New SqlCommand(strSql, scConnection)

                ' Set the command time out (SECONDS DEFAULT 30 SECONDS)
                sqlCmd.CommandTimeout = 15

                ' Add Params.
                sqlCmd.Parameters.AddRange(aspParams)

                ' Create the adapter
                Using sqlDa As SqlDataAdapter = New SqlDataAdapter(sqlCmd)

                    ' Create the return data table
                    Dim rtnDt As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation = New clsRalbetoDbProductLocation.clsRalbetoDtProductLocation()

                    ' Add the command
                    sqlDa.Fill(rtnDt)

                    'return data table.
                    Return rtnDt

                End Using

            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns the location with this ID as a table. When no row matches, the table is empty,
    ''' not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal intProductLocationID As Integer) As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation

        Try

            ' Create the statement
            Dim strSql As String = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation]" _
                & " WHERE [ProductLocationID] = @ProductLocationID"

            ' Create the command
            Using sqlCmd As SqlCommand = New SqlCommand(strSql, scConnection)

                ' Set the command time out (SECONDS DEFAULT 30 SECONDS)
                sqlCmd.CommandTimeout = 15

                ' Create the parameters
                sqlCmd.Parameters.AddWithValue("@ProductLocationID", intProductLocationID)

                ' Create the adapter
                Using sqlDa As SqlDataAdapter = New SqlDataAdapter(sqlCmd)

                    ' Create the return data table
                    Dim rtnDt As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation = New clsRalbetoDbProductLocation.clsRalbetoDtProductLocation()

                    ' Add the command
                    sqlDa.Fill(rtnDt)

                    Return rtnDt

                End Using ' sqlDa

            End Using ' sqlCmd

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Sorts only the rows matching the ID. The order clause passes the same check as every
    ''' other sorting method.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intProductLocationID As Integer) As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation

        Try

            ' Check the order by
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid order by clause: " & strOrderBy)
            End If

            ' Create the statement
            Dim strSql As String = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation]" _
                & " WHERE [ProductLocationID] = @ProductLocationID" _
                & " ORDER BY " & strOrderBy

            ' Create the command
            Using sqlCmd As SqlCommand = New SqlCommand(strSql, scConnection)

                ' Set the command time out (SECONDS DEFAULT 30 SECONDS)
                sqlCmd.CommandTimeout = 15

                ' Create the parameters
                sqlCmd.Parameters.AddWithValue("@ProductLocationID", intProductLocationID)

                ' Create the adapter
                Using sqlDa As SqlDataAdapter = New SqlDataAdapter(sqlCmd)

                    ' Create the return data table
                    Dim rtnDt As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation = New clsRalbetoDbProductLocation.clsRalbetoDtProductLocation()

                    ' Add the command
                    sqlDa.Fill(rtnDt)

                    Return rtnDt

                End Using ' sqlDa

            End Using ' sqlCmd

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function


#End Region '  Get data method(s)


#Region "Get data set method(s)"

    ''' <summary>
    ''' Returns every location in a typed data set rather than a bare table. The caller owns the
    ''' data set.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsProductLocation

        Try

            ' Create the statement
            Dim strSql As String = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation]"

            ' Create the command
            Using sqlCmd As SqlCommand = New SqlCommand(strSql, scConnection)

                ' Set the command time out (SECONDS DEFAULT 30 SECONDS)
                sqlCmd.CommandTimeout = 15

                ' Create the adapter
                Using sqlDa As SqlDataAdapter = New SqlDataAdapter(sqlCmd)

                    ' Create the data set
                    Dim rtnDs As clsRalbetoDsProductLocation = New clsRalbetoDsProductLocation()

                    ' Add the command, alias "ProductLocation"
                    sqlDa.Fill(rtnDs, "ProductLocation")

                    ' Passing "ProductLocation" makes Fill load the rows into the data set
                    ' table of that name, or create one if it is missing. Changing the string
                    ' would send the rows to a different table from the one callers read.
                    Return rtnDs ' returns clsRalbetoDsProductLocation

                End Using ' sqlDa

            End Using ' sqlCmd

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Returns all locations in a data set, sorted by a checked order clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDsProductLocation

        Try

            ' Check the order by
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid order by clause: " & strOrderBy)
            End If

            ' Create the statement
            Dim strSql As String = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation]" _
                & " ORDER BY " & strOrderBy

            ' Create the command
            Using sqlCmd As SqlCommand = New SqlCommand(strSql, scConnection)

                ' Set the command time out (SECONDS DEFAULT 30 SECONDS)
                sqlCmd.CommandTimeout = 15

                ' Create the adapter
                Using sqlDa As SqlDataAdapter = New SqlDataAdapter(sqlCmd)

                    ' Create the data set
                    Dim rtnDs As clsRalbetoDsProductLocation = New clsRalbetoDsProductLocation()

                    ' Add the command, alias "ProductLocation"
                    sqlDa.Fill(rtnDs, "ProductLocation")

                    Return rtnDs ' returns clsRalbetoDsProductLocation

                End Using ' sqlDa

            End Using ' sqlCmd

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Exact-match filter on every parameter, returned as a data set. No parameters means no
    ''' WHERE clause, so every row is returned.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductLocation

        Try

            Dim strSql As String                    'SQL to retrive field rows
            Dim aspParam As SqlParameter            'Loop array
            Dim aslsWhere As New List(Of String)    'Create a new list

            'Load default select statement
            strSql = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation]"

            'Check for parameters
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                'Add where clause
                aslsWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next ' aspParam
            'If there are items in the list add them to the SQL statement.
            If aslsWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aslsWhere.ToArray, " AND ")
            End If

            ' Create the command
            Using sqlCmd As SqlCommand = New SqlCommand(strSql, scConnection)

                ' Set the command time out (SECONDS DEFAULT 30 SECONDS)
                sqlCmd.CommandTimeout = 15

                ' Add params.
                sqlCmd.Parameters.AddRange(aspParams)

                ' Create the adapter
                Using sqlDa As SqlDataAdapter = New SqlDataAdapter(sqlCmd)

                    ' Create the data set
                    Dim rtnDs As clsRalbetoDsProductLocation = New clsRalbetoDsProductLocation()

                    ' Add the command, alias "ProductLocation"
                    sqlDa.Fill(rtnDs, "ProductLocation")

                    Return rtnDs ' returns clsRalbetoDsProductLocation

                End Using ' sqlDa

            End Using ' sqlCmd

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Exact-match filter plus sort, returned as a data set. The order clause is checked before
    ''' any SQL is built.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductLocation

        Try

            Dim strSql As String                    'SQL to retrive field rows
            Dim aspParam As SqlParameter            'Loop array
            Dim aslsWhere As New List(Of String)    'Create a new list

            ' Check the order by
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid order by clause: " & strOrderBy)
            End If

            'Load default select statement
            strSql = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation]"

            'Check for parameters
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                'Add where clause
                aslsWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next ' aspParam
            'If there are items in the list add them to the SQL statement.
            If aslsWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aslsWhere.ToArray, " AND ")
            End If

            'Add the order by
            strSql = strSql & " ORDER BY " & strOrderBy

            ' Create the command
            Using sqlCmd As SqlCommand = New SqlCommand(strSql, scConnection)

                ' Set the command time out (SECONDS DEFAULT 30 SECONDS)
                sqlCmd.CommandTimeout = 15

                ' Add params.
                sqlCmd.Parameters.AddRange(aspParams)

                ' Create the adapter
                Using sqlDa As SqlDataAdapter = New SqlDataAdapter(sqlCmd)

                    ' Create the data set
                    Dim rtnDs As clsRalbetoDsProductLocation = New clsRalbetoDsProductLocation()

                    ' Add the command, alias "ProductLocation"
                    sqlDa.Fill(rtnDs, "ProductLocation")

                    Return rtnDs ' returns clsRalbetoDsProductLocation

                End Using ' sqlDa

            End Using ' sqlCmd

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Pattern filter returned as a data set: String values use LIKE, all other values use '='.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductLocation

        Try

            Dim strSql As String                    'SQL to retrive field rows
            Dim aspParam As SqlParameter            'Loop array
            Dim aslsWhere As New List(Of String)    'Create a new list

            'Load default select statement
            strSql = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation]"

            'Check for parameters
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                'Add where clauses.
                If TypeOf aspParam.Value Is String Then
                    aslsWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    aslsWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next ' aspParam
            'If there are items in the list add them to the SQL statement.
            If aslsWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aslsWhere.ToArray, " AND ")
            End If

            ' Create the command
            Using sqlCmd As SqlCommand = New SqlCommand(strSql, scConnection)

                ' Set the command time out (SECONDS DEFAULT 30 SECONDS)
                sqlCmd.CommandTimeout = 15

                ' Add params.
                sqlCmd.Parameters.AddRange(aspParams)

                ' Create the adapter
                Using sqlDa As SqlDataAdapter = New SqlDataAdapter(sqlCmd)

                    ' Create the data set
                    Dim rtnDs As clsRalbetoDsProductLocation = New clsRalbetoDsProductLocation()

                    ' Add the command, alias "ProductLocation"
                    sqlDa.Fill(rtnDs, "ProductLocation")

                    Return rtnDs ' returns clsRalbetoDsProductLocation

                End Using ' sqlDa

            End Using ' sqlCmd

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Pattern filter plus sort returned as a data set. The order clause is checked first and
    ''' goes after the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductLocation

        Try

            Dim strSql As String                    'SQL to retrive field rows
            Dim aspParam As SqlParameter            'Loop array
            Dim aslsWhere As New List(Of String)    'Create a new list

            ' Check the order by
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid order by clause: " & strOrderBy)
            End If

            'Load default select statement
            strSql = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation]"

            'Check for parameters
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                'Add where clause
                If TypeOf aspParam.Value Is String Then
                    aslsWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    aslsWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next ' aspParam
            'If there are items in the list add them to the SQL statement.
            If aslsWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aslsWhere.ToArray, " AND ")
            End If

            'Add the order by
            strSql = strSql & " ORDER BY " & strOrderBy

            ' Create the command
            Using sqlCmd As SqlCommand = New SqlCommand(strSql, scConnection)

                ' Set the command time out (SECONDS DEFAULT 30 SECONDS)
                sqlCmd.CommandTimeout = 15

                ' Add Params.
                sqlCmd.Parameters.AddRange(aspParams)

                ' Create the adapter
                Using sqlDa As SqlDataAdapter = New SqlDataAdapter(sqlCmd)

                    ' Create the data set
                    Dim rtnDs As clsRalbetoDsProductLocation = New clsRalbetoDsProductLocation()

                    ' Add the command, alias "ProductLocation"
                    sqlDa.Fill(rtnDs, "ProductLocation")

                    Return rtnDs ' returns clsRalbetoDsProductLocation

                End Using ' sqlDa

            End Using ' sqlCmd

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Returns the location with this ID in a data set. Its "ProductLocation" table is empty
    ''' when no row matches.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal intProductLocationID As Integer) As clsRalbetoDsProductLocation

        Try

            ' Create the statement
            Dim strSql As String = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation]" _
                & " WHERE [ProductLocationID] = @ProductLocationID"

            ' Create the command
            Using sqlCmd As SqlCommand = New SqlCommand(strSql, scConnection)

                ' Set the command time out (SECONDS DEFAULT 30 SECONDS)
                sqlCmd.CommandTimeout = 15

                ' Create the parameters
                sqlCmd.Parameters.AddWithValue("@ProductLocationID", intProductLocationID)

                ' Create the adapter
                Using sqlDa As SqlDataAdapter = New SqlDataAdapter(sqlCmd)

                    ' Create the data set
                    Dim rtnDs As clsRalbetoDsProductLocation = New clsRalbetoDsProductLocation()

                    ' Add the command, alias "ProductLocation"
                    sqlDa.Fill(rtnDs, "ProductLocation")

                    Return rtnDs ' returns clsRalbetoDsProductLocation

                End Using ' sqlDa

            End Using ' sqlCmd

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Returns the location with this ID in a data set, sorted only among the matching rows.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intProductLocationID As Integer) As clsRalbetoDsProductLocation

        Try

            ' Check the order by
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid order by clause: " & strOrderBy)
            End If

            ' Create the statement
            Dim strSql As String = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation]" _
                & " WHERE [ProductLocationID] = @ProductLocationID" _
                & " ORDER BY " & strOrderBy

            ' Create the command
            Using sqlCmd As SqlCommand = New SqlCommand(strSql, scConnection)

                ' Set the command time out (SECONDS DEFAULT 30 SECONDS)
                sqlCmd.CommandTimeout = 15

                ' Create the parameters
                sqlCmd.Parameters.AddWithValue("@ProductLocationID", intProductLocationID)

                ' Create the adapter
                Using sqlDa As SqlDataAdapter = New SqlDataAdapter(sqlCmd)

                    ' Create the data set
                    Dim rtnDs As clsRalbetoDsProductLocation = New clsRalbetoDsProductLocation()

                    ' Add the command, alias "ProductLocation"
                    sqlDa.Fill(rtnDs, "ProductLocation")

                    Return rtnDs ' returns clsRalbetoDsProductLocation

                End Using ' sqlDa

            End Using ' sqlCmd

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function


#End Region ' Get data set method(s)


End Class ' clsRalbetoDbProductLocation
