#Region " Imports "

Option Explicit On

Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient

#End Region

Partial Friend NotInheritable Class clsDbProductRetail

#Region " Shared Methods "

    'Columns of table "dbo.ProductRetail" that may appear in an "ORDER BY" clause
    Private Shared ReadOnly astrSortColumns As String() = { _
        "fldProductRetailCompanyID", "fldProductRetailLevel", "ProductRetailMargin", "ProductRetailGroup"}

    '*******************************************************************************************
    'Procedure:		BuildOrderBy
    'Description:	Rebuilds a list of sort columns and directions separated by commas
    '               : from the columns of table "dbo.ProductRetail" and ASC/DESC.
    '*******************************************************************************************
    Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String

        Dim astrTerms As New List(Of String)

        ' Each comma-separated term must be one column name, optionally followed by ASC or
        ' DESC. An empty string or a trailing comma gives an empty term, which fails the
        ' length check below. A strOrderBy of Nothing fails on Split itself.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Tabs and line breaks count as separators, so a term spread over several lines
            ' still parses. A term with more than two tokens is rejected, for example
            ' "ProductRetailMargin DESC X".
            Dim astrParts() As String = strItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                ' The message quotes the whole expression rather than the one bad term, so the
                ' caller can see where the term sat in the list.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            Dim strColumn As String = astrParts(0)
            ' Brackets are removed only when they wrap the whole token. "[]" has length 2 and
            ' is kept as it is, so it then fails the lookup below.
            If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If

            Dim strMatch As String = Nothing
            For Each strName As String In astrSortColumns
                ' The caller's spelling is matched without regard to case, but the name
                ' written into the SQL text is taken from astrSortColumns. That way only those
                ' four names can ever reach the ORDER BY clause.
                If String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase) Then
                    strMatch = strName
                    Exit For
                End If
            Next
            If strMatch Is Nothing Then
                Throw New ApplicationException("Invalid sort column: " & astrParts(0))
            End If

            Dim strDirection As String = ""
            If astrParts.Length = 2 Then
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " ASC"
                ElseIf String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " DESC"
                Else
                    Throw New ApplicationException("Invalid sort direction: " & astrParts(1))
                End If
            End If

            ' Example: "productretailgroup desc, [fldProductRetailLevel]" becomes
            ' "[ProductRetailGroup] DESC, [fldProductRetailLevel]". A term without a direction
            ' gets none, so SQL Server's default ascending order applies.
            astrTerms.Add("[" & strMatch & "]" & strDirection)
        Next

        Return Join(astrTerms.ToArray(), ", ")

    End Function

    '*******************************************************************************************
    '
    ' 	Business	: GetDataSetSort
    '	Purpose		: Runs a SELECT query against table "dbo.ProductRetail"
    '               : Data is stored in a typed DataSet normally
    '               : passed in by reference.
    '               : The query applies the string strOrderBy in the "ORDER BY" clause.
    '	Arguments	: strOrderBy = list of sort columns and direction
    '               :   separated by commas
    '	Returns		: DataSet..ProductRetail
    '	Modification history:
    '
    ' 	Date	    Reason
    '	12/24/13    Enforcement of Option Strict
    '
    '*******************************************************************************************
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsProductRetail

        'Build SQL SELECT statement
        '	Alternatively, code the SQL statement here as a string constant

        Dim GetDataSet As clsDsProductRetail

        ' Every failure, including an invalid sort expression or parameter name, reaches the
        ' caller as an ApplicationException with the original error as InnerException.
        ' ThreadAbortException is the only exception passed through unwrapped.
        Try

            'Define SQL statement
            Dim strSql As String

            ' BuildOrderBy runs before the connection opens, so a bad sort expression fails
            ' without a round trip to the server. Its ApplicationException is caught below and
            ' wrapped again, so the caller sees the "Error retrieving data" message with the
            ' sort error as its InnerException.
            strSql = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail] " & _
                        "ORDER BY " & BuildOrderBy(strOrderBy)

            ' Each call opens its own connection. End Using closes it even when Fill throws,
            ' so no connection outlives the call.
            Using cnPlantControlSystemManager As New SqlConnection(Connection.PcsConnectionString)
                cnPlantControlSystemManager.Open()
                Using cmSelect As New SqlCommand(strSql, cnPlantControlSystemManager)

                    'Make sure we time out eventually so that we don't get "hanging" database connections
                    cmSelect.CommandTimeout = 30

                    ' The table name "ProductRetail" given to Fill must match the typed data
                    ' set's table, so the rows land in that typed table. Any other name would
                    ' add a separate untyped table to the data set.
                    Using daSelect As New SqlDataAdapter(cmSelect)

                        'Fill caller's typed dataset
                        GetDataSet = New clsDsProductRetail

                        'Fill caller's DataSet with Transactions
                        daSelect.Fill(GetDataSet, "ProductRetail")
                    End Using
                End Using

                cnPlantControlSystemManager.Close()
            End Using
        Catch ex As Threading.ThreadAbortException

            '*** ThreadAbortException is thrown by Response.End(), ignore it and let thread completion
            '*** resume rather than blowing up the user's internet explorer with ASP error
            Throw
        Catch ex As Exception
            'Bubble up SQL error
            Throw New ApplicationException( _
                "clsDbProductRetail.GetDataSet: Error retrieving data from table """ & "ProductRetail" & """: " & _
                    ex.Message, ex)
        End Try

        ' This line is reached only after Fill succeeded. Any failure leaves the function
        ' through a Throw above.
        Return GetDataSet

    End Function


    ''' <summary>
    ''' Returns every row whose columns equal the given parameter values, with all tests joined
    ''' by AND. With no parameters there is no WHERE clause and the whole table comes back.
    ''' There is no Return statement: the assignment to GetDataSet below sets the function
    ''' result.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductRetail

        'Build SQL SELECT statement
        '	Alternatively, code the SQL statement here as a string constant

        Try

            'Define SQL statement
            Dim strSql As String

            Dim astrWhere As New List(Of String)
            Dim objParam As SqlParameter

            strSql = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"

            'Construct WHERE clause
            For Each objParam In aspParams
                ' This check runs before any connection is opened, so a badly named parameter
                ' fails without touching the database.
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If

                ' Trim strips the '@' so the parameter name doubles as the column name. The
                ' caller must therefore name each parameter after a column of ProductRetail.
                ' Example: a parameter "@fldProductRetailLevel" adds "[fldProductRetailLevel]
                ' = @fldProductRetailLevel".
                astrWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
            Next

            'Append WHERE clause to SQL statement
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If


            Using cnPlantControlSystemManager As New SqlConnection(Connection.PcsConnectionString)
                cnPlantControlSystemManager.Open()
                Using cmSelect As New SqlCommand(strSql, cnPlantControlSystemManager)

                    'Make sure we time out eventually so that we don't get "hanging" database connections
                    cmSelect.CommandTimeout = 30
                    ' AddRange attaches the caller's own parameter objects to this command. A
                    ' SqlParameter can belong to only one parameter collection at a time, so
                    ' the same objects cannot be passed to a second call. Callers build new
                    ' parameters for each call.
                    cmSelect.Parameters.AddRange(aspParams)

                    Using daSelect As New SqlDataAdapter(cmSelect)

                        'Fill caller's typed dataset
                        GetDataSet = New clsDsProductRetail

                        'Fill caller's DataSet with Transactions
                        daSelect.Fill(GetDataSet, "ProductRetail")
                    End Using
                End Using

                cnPlantControlSystemManager.Close()
            End Using
        Catch ex As Threading.ThreadAbortException

            '*** ThreadAbortException is thrown by Response.End(), ignore it and let thread completion
            '*** resume rather than blowing up the user's internet explorer with ASP error
            Throw
        Catch ex As Exception
            'Bubble up SQL error
            Throw New ApplicationException( _
                "clsDbProductRetail.GetDataSet: Error retrieving data from table """ & "ProductRetail" & """: " & _
                    ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Applies the same exact-match filter as GetDataSet(ParamArray), then sorts by strOrderBy.
    ''' ORDER BY is appended after the WHERE clause, the only order SQL Server accepts.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductRetail

        'Build SQL SELECT statement
        '	Alternatively, code the SQL statement here as a string constant

        Dim GetDataSet As clsDsProductRetail

        Try

            'Define SQL statement
            Dim strSql As String

            Dim astrWhere As New List(Of String)
            Dim objParam As SqlParameter

            strSql = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"

            'Construct WHERE clause
            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If

                astrWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
            Next

            'Append WHERE clause to SQL statement
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If

            ' A bad strOrderBy throws here, after the parameter names have already been
            ' checked but before the connection opens.
            strSql &= " ORDER BY " & BuildOrderBy(strOrderBy)

            Using cnPlantControlSystemManager As New SqlConnection(Connection.PcsConnectionString)
                cnPlantControlSystemManager.Open()
                Using cmSelect As New SqlCommand(strSql, cnPlantControlSystemManager)

                    'Make sure we time out eventually so that we don't get "hanging" database connections
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddRange(aspParams)

                    Using daSelect As New SqlDataAdapter(cmSelect)

                        'Fill caller's typed dataset
                        GetDataSet = New clsDsProductRetail

                        'Fill caller's DataSet with Transactions
                        daSelect.Fill(GetDataSet, "ProductRetail")
                    End Using
                End Using

                cnPlantControlSystemManager.Close()
            End Using
        Catch ex As Threading.ThreadAbortException

            '*** ThreadAbortException is thrown by Response.End(), ignore it and let thread completion
            '*** resume rather than blowing up the user's internet explorer with ASP error
            Throw
        Catch ex As Exception
            'Bubble up SQL error
            Throw New ApplicationException( _
                "clsDbProductRetail.GetDataSet: Error retrieving data from table """ & "ProductRetail" & """: " & _
                    ex.Message, ex)
        End Try

        Return GetDataSet

    End Function


    ''' <summary>
    ''' Parameters whose Value is a String are compared with LIKE, all others with '='. The
    ''' caller supplies any wildcards. A string without '%' or '_' works much like an exact
    ''' match.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductRetail

        'Build SQL SELECT statement
        '	Alternatively, code the SQL statement here as a string constant

        Dim GetDataSet As clsDsProductRetail

        Try

            'Define SQL statement
            Dim strSql As String

            Dim astrWhere As New List(Of String)
            Dim objParam As SqlParameter

            strSql = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"

            'Construct WHERE clause
            '   test for like condition
            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                ' The test looks at the runtime type of Value, not at SqlDbType. A Value of
                ' Nothing or DBNull is not a String, so it takes the '=' branch.
                If TypeOf objParam.Value Is String Then
                    astrWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] LIKE " & objParam.ParameterName)
                Else
                    astrWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
                End If
            Next

            'Append WHERE clause to SQL statement
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If

            Using cnPlantControlSystemManager As New SqlConnection(Connection.PcsConnectionString)
                cnPlantControlSystemManager.Open()
                Using cmSelect As New SqlCommand(strSql, cnPlantControlSystemManager)

                    'Make sure we time out eventually so that we don't get "hanging" database connections
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddRange(aspParams)

                    Using daSelect As New SqlDataAdapter(cmSelect)

                        'Fill caller's typed dataset
                        GetDataSet = New clsDsProductRetail

                        'Fill caller's DataSet with Transactions
                        daSelect.Fill(GetDataSet, "ProductRetail")
                    End Using
                End Using

                cnPlantControlSystemManager.Close()
            End Using
        Catch ex As Threading.ThreadAbortException

            '*** ThreadAbortException is thrown by Response.End(), ignore it and let thread completion
            '*** resume rather than blowing up the user's internet explorer with ASP error
            Throw
        Catch ex As Exception
            'Bubble up SQL error
            Throw New ApplicationException( _
                "clsDbProductRetail.GetDataSet: Error retrieving data from table """ & "ProductRetail" & """: " & _
                    ex.Message, ex)
        End Try

        Return GetDataSet

    End Function


    ''' <summary>
    ''' Combines the LIKE filter of GetDataSetLike with the sort of BuildOrderBy. The ORDER BY
    ''' goes after the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductRetail

        'Build SQL SELECT statement
        '	Alternatively, code the SQL statement here as a string constant

        Dim GetDataSet As clsDsProductRetail

        Try

            'Define SQL statement
            Dim strSql As String

            Dim astrWhere As New List(Of String)
            Dim objParam As SqlParameter

            strSql = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"

            'Construct WHERE clause
            '   test for like condition
            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                If TypeOf objParam.Value Is String Then
                    astrWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] LIKE " & objParam.ParameterName)
                Else
                    astrWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
                End If
            Next

            'Append WHERE clause to SQL statement
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If

            ' A bad sort expression throws here, before the connection opens, and is wrapped
            ' like any other failure.
            strSql &= " ORDER BY " & BuildOrderBy(strOrderBy)

            Using cnPlantControlSystemManager As New SqlConnection(Connection.PcsConnectionString)
                cnPlantControlSystemManager.Open()
                Using cmSelect As New SqlCommand(strSql, cnPlantControlSystemManager)

                    'Make sure we time out eventually so that we don't get "hanging" database connections
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddRange(aspParams)

                    Using daSelect As New SqlDataAdapter(cmSelect)

                        'Fill caller's typed dataset
                        GetDataSet = New clsDsProductRetail

                        'Fill caller's DataSet with Transactions
                        daSelect.Fill(GetDataSet, "ProductRetail")
                    End Using
                End Using

                cnPlantControlSystemManager.Close()
            End Using
        Catch ex As Threading.ThreadAbortException

            '*** ThreadAbortException is thrown by Response.End(), ignore it and let thread completion
            '*** resume rather than blowing up the user's internet explorer with ASP error
            Throw
        Catch ex As Exception
            'Bubble up SQL error
            Throw New ApplicationException( _
                "clsDbProductRetail.GetDataSet: Error retrieving data from table """ & "ProductRetail" & """: " & _
                    ex.Message, ex)
        End Try

        Return GetDataSet

    End Function

    '*******************************************************************************************
    'Procedure:		 GetDataSet
    'Description:	Runs a SELECT query against table "dbo.ProductRetail"
    '               : Data is stored in a typed DataSet normally
    '               : passed in by reference.
    '               : The query string includes a WHERE clause that tests
    '               : the company ID.
    'Arguments:		lngfldProductRetailCompanyID = column type int
    'Returns:		DataSet..ProductRetail
    '*******************************************************************************************
    Friend Overloads Shared Function GetDataSet( _
            ByVal lngfldProductRetailCompanyID As Long _
            ) As clsDsProductRetail

        'Build SQL SELECT statement
        '	Alternatively, code the SQL statement here as a string constant

        Try

            'Define SQL statement
            Dim strSql As String
            strSql = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail] " & _
                "WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            Using cnPlantControlSystemManager As New SqlConnection(Connection.PcsConnectionString)
                cnPlantControlSystemManager.Open()
                ' AddWithValue infers bigint from the Long argument, and the server compares
                ' that against the column. The function result is set by assigning GetDataSet
                ' below; there is no Return statement.
                Using cmSelect As New SqlCommand(strSql, cnPlantControlSystemManager)

                    'Make sure we time out eventually so that we don't get "hanging" database connections
                    cmSelect.CommandTimeout = 30

                    'Define parameters
                    cmSelect.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)

                    Using daSelect As New SqlDataAdapter(cmSelect)

                        'Fill caller's typed dataset
                        GetDataSet = New clsDsProductRetail

                        'Fill caller's DataSet with Transactions
                        daSelect.Fill(GetDataSet, "ProductRetail")
                    End Using
                End Using
                cnPlantControlSystemManager.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            '*** ThreadAbortException is thrown by Response.End(), ignore it and let thread completion
            '*** resume rather than blowing up the user's internet explorer with ASP error
            Throw
        Catch ex As Exception
            'Bubble up SQL error
            Throw New ApplicationException( _
                "clsDbProductRetail.GetDataSet: Error retrieving data from table """ & "ProductRetail" & """: " & _
                    ex.Message, ex)
        End Try

    End Function


    '*******************************************************************************************
    'Procedure:		GetDataSetSort
    'Description:	Runs a SELECT query against table "dbo.ProductRetail"
    '               : Data is stored in a typed DataSet normally
    '               : passed in by reference.
    '               : The query string includes a WHERE clause that tests
    '               : the company ID.
    '               : The query applies the string strOrderBy in the "ORDER BY" clause.
    'Arguments:		strOrderBy = list of sort columns and direction
    '               :   separated by commas
    '               : lngfldProductRetailCompanyID = column type int
    'Returns:		DataSet..ProductRetail
    '*******************************************************************************************
    Friend Overloads Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal lngfldProductRetailCompanyID As Long _
        ) As clsDsProductRetail

        'Build SQL SELECT statement
        '	Alternatively, code the SQL statement here as a string constant

        Dim GetDataSet As clsDsProductRetail

        Try

            'Define SQL statement
            Dim strSql As String
            ' The company filter and the ORDER BY are built as one string. BuildOrderBy
            ' therefore runs, and may throw, before the connection opens.
            strSql = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail] " & _
                "WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID" & _
                " ORDER BY " & BuildOrderBy(strOrderBy)

            Using cnPlantControlSystemManager As New SqlConnection(Connection.PcsConnectionString)
                cnPlantControlSystemManager.Open()
                Using cmSelect As New SqlCommand(strSql, cnPlantControlSystemManager)

                    'Make sure we time out eventually so that we don't get "hanging" database connections
                    cmSelect.CommandTimeout = 30

                    'Define parameters
                    cmSelect.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)

                    Using daSelect As New SqlDataAdapter(cmSelect)

                        'Fill caller's typed dataset
                        GetDataSet = New clsDsProductRetail

                        'Fill caller's DataSet with Transactions
                        daSelect.Fill(GetDataSet, "ProductRetail")
                    End Using
                End Using
                cnPlantControlSystemManager.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            '*** ThreadAbortException is thrown by Response.End(), ignore it and let thread completion
            '*** resume rather than blowing up the user's internet explorer with ASP error
            Throw
        Catch ex As Exception
            'Bubble up SQL error
            Throw New ApplicationException( _
                "clsDbProductRetail.GetDataSet: Error retrieving data from table """ & "ProductRetail" & """: " & _
                    ex.Message, ex)
        End Try

        Return GetDataSet

    End Function


    '*******************************************************************************************
    'Procedure:		GetRecord
    'Description:	Runs a SELECT query against table "dbo.ProductRetail"
    '               : Data is returned in a typed DataSet normally
    '               : The query string includes a WHERE clause that tests
    '               : the company ID.
    'Arguments:		lngfldProductRetailCompanyID = column type int
    'Returns:		DataSet..ProductRetail
    '*******************************************************************************************
    Friend Overloads Shared Function GetRecord( _
                        ByVal lngfldProductRetailCompanyID As Long) _
                As clsDsProductRetail

        'Build SQL SELECT statement

        Dim GetDataSet As clsDsProductRetail

        Try

            'Define SQL statement
            Dim strSql As String
            ' Despite the name, the result is the whole filled data set. Every row with this
            ' company ID ends up in it, not only one row.
            strSql = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail] " & _
            "WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            Using cnPlantControlSystemManager As New SqlConnection(Connection.PcsConnectionString)
                cnPlantControlSystemManager.Open()
                Using cmSelect As New SqlCommand(strSql, cnPlantControlSystemManager)

                    'Make sure we time out eventually so that we don't get "hanging" database connections
                    cmSelect.CommandTimeout = 30

                    'Define parameters
                    cmSelect.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)

                    Using daSelect As New SqlDataAdapter(cmSelect)

                        'Fill caller's typed dataset
                        GetDataSet = New clsDsProductRetail

                        'Fill caller's DataSet with Transactions
                        daSelect.Fill(GetDataSet, "ProductRetail")
                    End Using
                End Using
                cnPlantControlSystemManager.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            '*** ThreadAbortException is thrown by Response.End(), ignore it and let thread completion
            '*** resume rather than blowing up the user's internet explorer with ASP error
            Throw
        Catch ex As Exception
            'Bubble up SQL error
            Throw New ApplicationException( _
                "clsDbProductRetail.GetRecord: Error retrieving data from table """ & "ProductRetail" & """: " & _
                    ex.Message, ex)
        End Try

        Return GetDataSet

    End Function


    ''' <summary>
    ''' Runs the same query as GetDataSet(ParamArray) and follows the same parameter rules. Only
    ''' the wrapped error message names GetRecord.
    ''' </summary>
    Friend Overloads Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductRetail

        'Build SQL SELECT statement
        '	Alternatively, code the SQL statement here as a string constant

        Dim GetDataSet As clsDsProductRetail

        Try

            'Define SQL statement
            Dim strSql As String

            Dim astrWhere As New List(Of String)
            Dim objParam As SqlParameter

            strSql = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"

            'Construct WHERE clause
            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If

                astrWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
            Next

            'Append WHERE clause to SQL statement
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If


            Using cnPlantControlSystemManager As New SqlConnection(Connection.PcsConnectionString)
                cnPlantControlSystemManager.Open()
                Using cmSelect As New SqlCommand(strSql, cnPlantControlSystemManager)

                    'Make sure we time out eventually so that we don't get "hanging" database connections
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddRange(aspParams)

                    Using daSelect As New SqlDataAdapter(cmSelect)

                        'Fill caller's typed dataset
                        GetDataSet = New clsDsProductRetail

                        'Fill caller's DataSet with Transactions
                        daSelect.Fill(GetDataSet, "ProductRetail")
                    End Using
                End Using

                cnPlantControlSystemManager.Close()
            End Using
        Catch ex As Threading.ThreadAbortException

            '*** ThreadAbortException is thrown by Response.End(), ignore it and let thread completion
            '*** resume rather than blowing up the user's internet explorer with ASP error
            Throw
        Catch ex As Exception
            'Bubble up SQL error
            Throw New ApplicationException( _
                "clsDbProductRetail.GetRecord: Error retrieving data from table """ & "ProductRetail" & """: " & _
                    ex.Message, ex)
        End Try

        Return GetDataSet

    End Function


    ''' <summary>
    ''' Runs the same query as GetDataSetLike, with String values tested by LIKE and all others
    ''' by '='. Only the wrapped error message names GetRecord.
    ''' </summary>
    Friend Shared Overloads Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductRetail

        'Build SQL SELECT statement
        '	Alternatively, code the SQL statement here as a string constant

        Dim GetDataSet As clsDsProductRetail

        Try

            'Define SQL statement
            Dim strSql As String

            Dim astrWhere As New List(Of String)
            Dim objParam As SqlParameter

            strSql = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"

            'Construct WHERE clause
            '   test for like condition
            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                If TypeOf objParam.Value Is String Then
                    astrWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] LIKE " & objParam.ParameterName)
                Else
                    astrWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
                End If
            Next

            'Append WHERE clause to SQL statement
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If

            Using cnPlantControlSystemManager As New SqlConnection(Connection.PcsConnectionString)
                cnPlantControlSystemManager.Open()
                Using cmSelect As New SqlCommand(strSql, cnPlantControlSystemManager)

                    'Make sure we time out eventually so that we don't get "hanging" database connections
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddRange(aspParams)

                    Using daSelect As New SqlDataAdapter(cmSelect)

                        'Fill caller's typed dataset
                        GetDataSet = New clsDsProductRetail

                        'Fill caller's DataSet with Transactions
                        daSelect.Fill(GetDataSet, "ProductRetail")
                    End Using
                End Using

                cnPlantControlSystemManager.Close()
            End Using
        Catch ex As Threading.ThreadAbortException

            '*** ThreadAbortException is thrown by Response.End(), ignore it and let thread completion
            '*** resume rather than blowing up the user's internet explorer with ASP error
            Throw
        Catch ex As Exception
            'Bubble up SQL error
            Throw New ApplicationException( _
                "clsDbProductRetail.GetRecord: Error retrieving data from table """ & "ProductRetail" & """: " & _
                    ex.Message, ex)
        End Try

        Return GetDataSet

    End Function


    '*******************************************************************************************
    'Procedure:		GetDataRow
    'Description:	Runs a SELECT query against table "dbo.ProductRetail"
    'Arguments:		scConnection = SqlConnection object that points to database where we
    '               :   read this record
    'Returns:		A single DataRow containing the first record returned by the query
    'Modification history:
    '
    ' Date	        Reason
    '   12/24/13    Enforcement of Option Strict
    '*******************************************************************************************
    Friend Overloads Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection) _
        As clsDbProductRetail.clsDrProductRetail

        'Build SQL SELECT statement
        '	Alternatively, code the SQL statement here as a string constant

        Try

            'Define SQL statement
            Dim strSql As String
            strSql = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"

            ' The caller owns scConnection; it is neither opened nor closed here.
            ' SqlDataAdapter.Fill opens a closed connection for the duration of the call and
            ' closes it again, and it leaves an already open connection open.
            Using cmSelect As New SqlCommand(strSql, scConnection)

                'Make sure we time out eventually so that we don't get "hanging" database connections
                cmSelect.CommandTimeout = 30

                Using daSelect As New SqlDataAdapter(cmSelect)

                    Using dtReader As New clsDbProductRetail.clsDtProductRetail

                        'Fill caller's DataTable with Transactions
                        daSelect.Fill(dtReader)

                        ' With no rows, nothing is assigned and the function returns Nothing,
                        ' so callers must test for Nothing.
                        If dtReader.Rows.Count > 0 Then
                            ' There is no ORDER BY, so which row comes first is up to the
                            ' server. Only that row is returned; any others are dropped.
                            GetDataRow = CType(dtReader.Rows(0), clsDbProductRetail.clsDrProductRetail)
                        End If
                    End Using
                End Using
            End Using


        Catch ex As Threading.ThreadAbortException

            '*** ThreadAbortException is thrown by Response.End(), ignore it and let thread completion
            '*** resume rather than blowing up the user's internet explorer with ASP error
            Throw
        Catch ex As Exception
            'Bubble up SQL error
            Throw New ApplicationException( _
                "clsDbProductRetail.GetDataRow: Error retrieving data from table """ & "ProductRetail" & """: " & _
                    ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Exact-match filter on the caller's connection, returning only the first row. Parameter
    ''' names follow the same rules as GetDataSet(ParamArray), and the parameter objects are
    ''' attached to this command.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbProductRetail.clsDrProductRetail

        'Build SQL SELECT statement
        '	Alternatively, code the SQL statement here as a string constant

        Try

            'Define SQL statement
            Dim strSql As String

            Dim astrWhere As New List(Of String)
            Dim objParam As SqlParameter

            strSql = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"

            'Construct WHERE clause
            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If

                astrWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
            Next

            'Append WHERE clause to SQL statement
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If

            Using cmSelect As New SqlCommand(strSql, scConnection)

                'Make sure we time out eventually so that we don't get "hanging" database connections
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlDataAdapter(cmSelect)

                    Using dtReader As New clsDbProductRetail.clsDtProductRetail

                        'Fill caller's DataTable with Transactions
                        daSelect.Fill(dtReader)

                        ' With no match the function result stays Nothing.
                        If dtReader.Rows.Count > 0 Then
                            GetDataRow = CType(dtReader.Rows(0), clsDbProductRetail.clsDrProductRetail)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException

            '*** ThreadAbortException is thrown by Response.End(), ignore it and let thread completion
            '*** resume rather than blowing up the user's internet explorer with ASP error
            Throw
        Catch ex As Exception
            'Bubble up SQL error
            Throw New ApplicationException( _
                "clsDbProductRetail.GetDataRow: Error retrieving data from table """ & "ProductRetail" & """: " & _
                    ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' LIKE filter on the caller's connection, returning only the first row. String values are
    ''' tested with LIKE, all others with '='.
    ''' </summary>
    Friend Shared Overloads Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbProductRetail.clsDrProductRetail

        'Build SQL SELECT statement
        '	Alternatively, code the SQL statement here as a string constant

        Dim GetDataRow As clsDbProductRetail.clsDrProductRetail = Nothing

        Try

            'Define SQL statement
            Dim strSql As String

            Dim astrWhere As New List(Of String)
            Dim objParam As SqlParameter

            strSql = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"

            'Construct WHERE clause
            '   test for like condition
            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                If TypeOf objParam.Value Is String Then
                    astrWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] LIKE " & objParam.ParameterName)
                Else
                    astrWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
                End If
            Next

            'Append WHERE clause to SQL statement
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If

            Using cmSelect As New SqlCommand(strSql, scConnection)

                'Make sure we time out eventually so that we don't get "hanging" database connections
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlDataAdapter(cmSelect)

                    Using dtReader As New clsDbProductRetail.clsDtProductRetail

                        'Fill caller's DataTable with Transactions
                        daSelect.Fill(dtReader)

                        ' GetDataRow here is a local variable set to Nothing above, so an
                        ' empty result returns Nothing through the explicit Return.
                        If dtReader.Rows.Count > 0 Then
                            GetDataRow = CType(dtReader.Rows(0), clsDbProductRetail.clsDrProductRetail)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException

            '*** ThreadAbortException is thrown by Response.End(), ignore it and let thread completion
            '*** resume rather than blowing up the user's internet explorer with ASP error
            Throw
        Catch ex As Exception
            'Bubble up SQL error
            Throw New ApplicationException( _
                "clsDbProductRetail.GetDataRow: Error retrieving data from table """ & "ProductRetail" & """: " & _
                    ex.Message, ex)
        End Try

        Return GetDataRow

    End Function


    '*******************************************************************************************
    'Procedure:		GetDataRow
    'Description:	Runs a SELECT query against table "dbo.ProductRetail"
    '               : The query string includes a WHERE clause that tests
    '               : the company ID.
    'Arguments:		scConnection = SqlConnection object that points to database where we
    '               :   read this record
    '               : lngfldProductRetailCompanyID = column type int
    'Returns:		DataRow containing queried values
    'Modification history:
    '
    ' Date	        Reason
    '   12/24/13    Enforcement of Option Strict
    '*******************************************************************************************
    Friend Overloads Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal lngfldProductRetailCompanyID As Long _
        ) As clsDbProductRetail.clsDrProductRetail

        'Build SQL SELECT statement
        '	Alternatively, code the SQL statement here as a string constant

        Try

            'Define SQL statement
            Dim strSql As String
            ' Reads by company ID on the caller's connection. If several rows share the ID,
            ' only the first row the server returns is kept.
            strSql = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail] " & _
                "WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            Using cmSelect As New SqlCommand(strSql, scConnection)

                'Make sure we time out eventually so that we don't get "hanging" database connections
                cmSelect.CommandTimeout = 30

                'Define parameters
                cmSelect.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)

                Using daSelect As New SqlDataAdapter(cmSelect)

                    Using dtReader As New clsDbProductRetail.clsDtProductRetail

                        'Fill caller's DataTable with Transactions
                        daSelect.Fill(dtReader)

                        If dtReader.Rows.Count > 0 Then
                            GetDataRow = CType(dtReader.Rows(0), clsDbProductRetail.clsDrProductRetail)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            '*** ThreadAbortException is thrown by Response.End(), ignore it and let thread completion
            '*** resume rather than blowing up the user's internet explorer with ASP error
            Throw
        Catch ex As Exception
            'Bubble up SQL error
            Throw New ApplicationException( _
                "clsDbProductRetail.GetDataRow: Error retrieving data from table """ & "ProductRetail" & """: " & _
                    ex.Message, ex)
        End Try

    End Function


    '*******************************************************************************************
    'Procedure:		GetDataTable
    'Description:	Runs a SELECT query against table "dbo.ProductRetail"
    'Arguments:		scConnection = SqlConnection object that points to database where we
    '               :   get this table/view
    'Returns:		DataTable containing queried values
    'Modification history:
    '
    ' 	Date        Reason
    '   12/24/13    Enforcement of Option Strict
    '*******************************************************************************************
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlConnection) As clsDbProductRetail.clsDtProductRetail


        'Build SQL SELECT statement
        '	Alternatively, code the SQL statement here as a string constant

        Try

            Dim strSql As String
            ' Reads the whole table on the caller's connection, which is neither opened nor
            ' closed here.
            strSql = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"

            Using cmSelect As New SqlCommand(strSql, scConnection)

                'Make sure we time out eventually so that we don't get "hanging" database connections
                cmSelect.CommandTimeout = 30

                Using daSelect As New SqlDataAdapter(cmSelect)

                    'Fill caller's DataTable with Transactions
                    GetDataTable = New clsDbProductRetail.clsDtProductRetail
                    ' With zero rows the typed table is still returned, just empty, never
                    ' Nothing. If Fill fails, the exception is wrapped and no table is
                    ' returned.
                    daSelect.Fill(GetDataTable)

                End Using
            End Using


        Catch ex As Threading.ThreadAbortException

            '*** ThreadAbortException is thrown by Response.End(), ignore it and let thread completion
            '*** resume rather than blowing up the user's internet explorer with ASP error
            Throw
        Catch ex As Exception
            'Bubble up SQL error
            Throw New ApplicationException( _
                "clsDbProductRetail.GetDataTable: Error retrieving data from table """ & "ProductRetail" & """: " & _
                    ex.Message, ex)
        End Try

    End Function

#End Region


End Class
