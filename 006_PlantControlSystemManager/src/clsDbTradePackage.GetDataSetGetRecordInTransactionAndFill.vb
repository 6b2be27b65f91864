' Reads rows of the TradePackage table, always the same four columns, into ADO.NET DataSets. The
' GetDataSet and GetRecord functions run on a connection and transaction the caller owns and
' return a new clsDsTradePackage. The Fill subs load into a DataSet the caller owns, mostly over
' their own short-lived connection built from Connection.PcsConnectionString. Most variants build
' the WHERE clause from the names of the caller's SqlParameter objects: "Like" variants compare
' string values with LIKE, and "Sort" variants append an ORDER BY from OrderByTerm. Every method
' fills table "TradePackage" with a 30-second timeout and wraps failures other than
' ThreadAbortException in an ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbTradePackage


#Region "SELECT Statements"

    ''' <summary>
    ''' Returns a new clsDsTradePackage holding the rows that match every parameter exactly, sorted
    ''' by strOrderBy. It runs on the caller's connection and transaction, which must belong
    ''' together, and stTransaction may be Nothing when no transaction is open. The caller keeps
    ''' ownership of both and this function closes neither.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter()) As clsDsTradePackage
        Dim dsData As clsDsTradePackage
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter
            strSql = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"
            ' The parameter names double as column names, so each SqlParameter must be named "@"
            ' plus an existing TradePackage column. An empty array adds no WHERE clause, and every
            ' row is returned.
            For Each spParam In aspParams
                ' This throw happens inside the Try, so the generic Catch below wraps it again.
                ' The caller receives an ApplicationException whose inner exception is this one.
                If Not spParam.ParameterName.StartsWith("@"c) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                ' Example: a parameter named "@fldTradePackageActive" yields
                ' "[fldTradePackageActive] = @fldTradePackageActive". Trim strips "@" from both
                ' ends of the name, and the value itself stays a bound parameter. A parameter
                ' whose value is DBNull.Value matches no rows, because "= NULL" is never true
                ' under SQL Server's default ANSI_NULLS setting.
                lstWhere.Add(("[" + spParam.ParameterName.Trim("@"c) + "] = ") & spParam.ParameterName)
            Next
            ' Two parameters give " WHERE [fldTradePackageCode] = @fldTradePackageCode AND
            ' [fldTradePackageActive] = @fldTradePackageActive". The WHERE clause has to be
            ' appended before the ORDER BY, because the SQL grammar needs that order.
            If lstWhere.Count > 0 Then strSql += (" WHERE " & Join(lstWhere.ToArray(), " AND "))
            ' strOrderBy goes into the SQL text as it is, so it must be a valid ORDER BY list such
            ' as "[fldTradePackageDescription] DESC".
            strSql += " ORDER BY " & OrderByTerm(strOrderBy)
            ' Passing stTransaction is required when the connection has an open transaction.
            ' SqlClient rejects a command that omits it, and it also rejects a transaction that
            ' belongs to a different connection.
            Using cmdData As New SqlCommand(strSql, scConnection, stTransaction)
                ' The timeout is in seconds. A query running longer raises a SqlException, which
                ' reaches the caller wrapped as an ApplicationException.
                cmdData.CommandTimeout = 30
                ' The caller's own parameter objects are attached to this command. A SqlParameter
                ' can sit in only one command's collection, so a caller should pass new parameter
                ' objects on each call rather than reusing ones from an earlier call.
                cmdData.Parameters.AddRange(aspParams)
                Using daData As New SqlDataAdapter(cmdData)
                    dsData = New clsDsTradePackage
                    ' SqlDataAdapter.Fill opens the connection if it is closed and then returns it
                    ' to its earlier state. It creates or loads the "TradePackage" table inside
                    ' the typed DataSet. When nothing matches, the table is left with zero rows
                    ' rather than being Nothing.
                    daData.Fill(dsData, "TradePackage")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown unchanged, so it keeps its type for callers
            ' instead of being hidden inside an ApplicationException.
            Throw
        Catch ex As Exception
            ' The message prefixes the method and table to the original text, and the original
            ' exception is kept as InnerException so its stack and SQL error numbers are not lost.
            Throw New ApplicationException("clsDbTradePackage.GetDataSet: Error retrieving data from table ""TradePackage"": " & ex.Message, ex)
        End Try
        ' dsData is assigned only on the success path. Every failure leaves this function through
        ' a Throw, so the value returned is never an unassigned reference.
        Return dsData
    End Function

    ''' <summary>
    ''' Works like GetDataSet with parameters, except that string-valued parameters are matched with
    ''' LIKE, so the caller supplies any wildcards within the value. No ORDER BY is added, so SQL
    ''' Server returns the rows in no guaranteed order.
    ''' </summary>
    Friend Shared Function GetDataSetLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter()) As clsDsTradePackage
        Dim dsData As clsDsTradePackage
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter
            strSql = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                ' The test looks at the runtime type of Value. DBNull, numbers, booleans and a
                ' Value of Nothing all fall through to "=" matching.
                If TypeOf spParam.Value Is String Then
                    ' Example: Value "PK%" gives "[fldTradePackageCode] LIKE
                    ' @fldTradePackageCode", which matches every code that starts with PK. A
                    ' string with no %, _ or [ characters behaves almost like equality.
                    lstWhere.Add(("[" + spParam.ParameterName.Trim("@"c) + "] LIKE ") & spParam.ParameterName)
                Else
                    lstWhere.Add(("[" + spParam.ParameterName.Trim("@"c) + "] = ") & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSql += (" WHERE " & Join(lstWhere.ToArray(), " AND "))
            Using cmdData As New SqlCommand(strSql, scConnection, stTransaction)
                cmdData.CommandTimeout = 30
                cmdData.Parameters.AddRange(aspParams)
                Using daData As New SqlDataAdapter(cmdData)
                    dsData = New clsDsTradePackage
                    daData.Fill(dsData, "TradePackage")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTradePackage.GetDataSet: Error retrieving data from table ""TradePackage"": " & ex.Message, ex)
        End Try
        Return dsData
    End Function

    ''' <summary>
    ''' Combines the LIKE matching of GetDataSetLike with the ORDER BY of GetDataSetSort. It runs on
    ''' the caller's connection and transaction and returns a new clsDsTradePackage.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter()) As clsDsTradePackage
        Dim dsData As clsDsTradePackage
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter
            strSql = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add(("[" + spParam.ParameterName.Trim("@"c) + "] LIKE ") & spParam.ParameterName)
                Else
                    lstWhere.Add(("[" + spParam.ParameterName.Trim("@"c) + "] = ") & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSql += (" WHERE " & Join(lstWhere.ToArray(), " AND "))
            ' OrderByTerm(strOrderBy) supplies the sort clause. As the comment in GetDataSetSort
            ' explains, strOrderBy goes into the SQL text as it is.
            strSql += " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdData As New SqlCommand(strSql, scConnection, stTransaction)
                cmdData.CommandTimeout = 30
                cmdData.Parameters.AddRange(aspParams)
                Using daData As New SqlDataAdapter(cmdData)
                    dsData = New clsDsTradePackage
                    daData.Fill(dsData, "TradePackage")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTradePackage.GetDataSet: Error retrieving data from table ""TradePackage"": " & ex.Message, ex)
        End Try
        Return dsData
    End Function

    ''' <summary>
    ''' Looks up a single trade package by its code, on the caller's connection and transaction. The
    ''' result holds one row per match and zero rows when the code does not exist.
    ''' </summary>
    Friend Shared Function GetDataSet(scConnection As SqlConnection, stTransaction As SqlTransaction, strfldTradePackageCode As String) As clsDsTradePackage
        Dim dsData As clsDsTradePackage
        Try
            Dim strSql As String
            strSql = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]" & _
                     " WHERE [fldTradePackageCode] = @fldTradePackageCode"
            Using cmdData As New SqlCommand(strSql, scConnection, stTransaction)
                cmdData.CommandTimeout = 30
                ' AddWithValue types the parameter from the .NET String. If strfldTradePackageCode
                ' is Nothing, the parameter value is null, which SqlClient treats as not supplied,
                ' so the query fails and the error surfaces as an ApplicationException.
                cmdData.Parameters.AddWithValue("@fldTradePackageCode", strfldTradePackageCode)
                Using daData As New SqlDataAdapter(cmdData)
                    dsData = New clsDsTradePackage
                    daData.Fill(dsData, "TradePackage")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTradePackage.GetDataSet: Error retrieving data from table ""TradePackage"": " & ex.Message, ex)
        End Try
        Return dsData
    End Function

    ''' <summary>
    ''' Runs the same query by code as GetDataSet and returns the same kind of result. Only the
    ''' method name in its error message differs.
    ''' </summary>
    Friend Shared Function GetRecord(scConnection As SqlConnection, stTransaction As SqlTransaction, strfldTradePackageCode As String) As clsDsTradePackage
        Dim dsData As clsDsTradePackage
        Try
            Dim strSql As String
            strSql = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]" & _
                     " WHERE [fldTradePackageCode] = @fldTradePackageCode"
            Using cmdData As New SqlCommand(strSql, scConnection, stTransaction)
                cmdData.CommandTimeout = 30
                cmdData.Parameters.AddWithValue("@fldTradePackageCode", strfldTradePackageCode)
                Using daData As New SqlDataAdapter(cmdData)
                    dsData = New clsDsTradePackage
                    daData.Fill(dsData, "TradePackage")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTradePackage.GetRecord: Error retrieving data from table ""TradePackage"": " & ex.Message, ex)
        End Try
        Return dsData
    End Function

    ''' <summary>
    ''' Performs exact-match filtering with the same rules as GetDataSetSort, without sorting. The
    ''' WHERE clause comes from the parameter names, and an empty array returns the whole table.
    ''' </summary>
    Friend Shared Function GetRecord(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDsTradePackage
        Dim dsData As clsDsTradePackage
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter
            strSql = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                lstWhere.Add(("[" + spParam.ParameterName.Trim("@"c) + "] = ") & spParam.ParameterName)
            Next
            ' When several parameters are passed, each adds one condition, and a row must satisfy
            ' all of them because they are joined with AND.
            If lstWhere.Count > 0 Then strSql += (" WHERE " & Join(lstWhere.ToArray(), " AND "))
            Using cmdData As New SqlCommand(strSql, scConnection, stTransaction)
                cmdData.CommandTimeout = 30
                cmdData.Parameters.AddRange(aspParams)
                Using daData As New SqlDataAdapter(cmdData)
                    dsData = New clsDsTradePackage
                    daData.Fill(dsData, "TradePackage")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTradePackage.GetRecord: Error retrieving data from table ""TradePackage"": " & ex.Message, ex)
        End Try
        Return dsData
    End Function

    ''' <summary>
    ''' Performs LIKE filtering for string values and "=" for all others, following the same rules
    ''' as GetDataSetLike. Rows come back unsorted into a new clsDsTradePackage.
    ''' </summary>
    Friend Shared Function GetRecordLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter()) As clsDsTradePackage
        Dim dsData As clsDsTradePackage
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter
            strSql = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add(("[" + spParam.ParameterName.Trim("@"c) + "] LIKE ") & spParam.ParameterName)
                Else
                    lstWhere.Add(("[" + spParam.ParameterName.Trim("@"c) + "] = ") & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSql += (" WHERE " & Join(lstWhere.ToArray(), " AND "))
            Using cmdData As New SqlCommand(strSql, scConnection, stTransaction)
                cmdData.CommandTimeout = 30
                cmdData.Parameters.AddRange(aspParams)
                Using daData As New SqlDataAdapter(cmdData)
                    dsData = New clsDsTradePackage
                    daData.Fill(dsData, "TradePackage")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTradePackage.GetRecord: Error retrieving data from table ""TradePackage"": " & ex.Message, ex)
        End Try
        Return dsData
    End Function

    ''' <summary>
    ''' Loads the whole table into the caller's DataSet. If a "TradePackage" table already exists
    ''' there, Fill adds to it: rows whose primary key matches an existing row update that row when
    ''' the table has a key, and otherwise all rows are appended.
    ''' </summary>
    Friend Shared Sub Fill(dsDataSet As DataSet)
        Try
            Dim strSql As String
            strSql = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"
            ' The connection is created, opened and disposed within this call, so the data is read
            ' outside any caller transaction. The Using block closes the connection even when Fill
            ' throws.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdData As New SqlCommand(strSql, scConnection)
                    cmdData.CommandTimeout = 30
                    Using daData As New SqlDataAdapter(cmdData)
                        daData.Fill(dsDataSet, "TradePackage")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTradePackage.Fill: Error retrieving data from table ""TradePackage"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads every row into the caller's DataSet in the order given by OrderByTerm(strOrderBy),
    ''' over its own connection.
    ''' </summary>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String)
        Try
            Dim strSql As String
            strSql = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]" &
                     " ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdData As New SqlCommand(strSql, scConnection)
                    cmdData.CommandTimeout = 30
                    Using daData As New SqlDataAdapter(cmdData)
                        daData.Fill(dsDataSet, "TradePackage")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTradePackage.Fill: Error retrieving data from table ""TradePackage"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Filters on exact matches built from the parameter names, then loads the result into the
    ''' caller's DataSet over a connection it opens itself.
    ''' </summary>
    Friend Shared Sub Fill(dsDataSet As DataSet, ParamArray aspParams As SqlParameter())
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter
            strSql = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                lstWhere.Add(("[" + spParam.ParameterName.Trim("@"c) + "] = ") & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSql += (" WHERE " & Join(lstWhere.ToArray(), " AND "))
            ' The connection is opened only after the SQL text is built, so a parameter name
            ' missing its "@" fails before any database round trip.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdData As New SqlCommand(strSql, scConnection)
                    cmdData.CommandTimeout = 30
                    ' Once the command is disposed, these parameter objects still belong to its
                    ' collection. Passing them again to another call would be rejected, so new
                    ' parameters are needed each time.
                    cmdData.Parameters.AddRange(aspParams)
                    Using daData As New SqlDataAdapter(cmdData)
                        daData.Fill(dsDataSet, "TradePackage")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTradePackage.Fill: Error retrieving data from table ""TradePackage"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Applies exact-match filtering and then sorting, and loads the rows into the caller's
    ''' DataSet. The WHERE clause, when present, precedes the ORDER BY term.
    ''' </summary>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, ParamArray aspParams As SqlParameter())
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter
            strSql = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                lstWhere.Add(("[" + spParam.ParameterName.Trim("@"c) + "] = ") & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSql += (" WHERE " & Join(lstWhere.ToArray(), " AND "))
            strSql += " ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdData As New SqlCommand(strSql, scConnection)
                    cmdData.CommandTimeout = 30
                    cmdData.Parameters.AddRange(aspParams)
                    Using daData As New SqlDataAdapter(cmdData)
                        daData.Fill(dsDataSet, "TradePackage")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTradePackage.Fill: Error retrieving data from table ""TradePackage"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses LIKE for string values and "=" for everything else, loading matches into the caller's
    ''' DataSet over its own connection.
    ''' </summary>
    Friend Shared Sub FillLike(dsDataSet As DataSet, ParamArray aspParams As SqlParameter())
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter
            strSql = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                ' Example: Value "%Pump%" matches any row whose named column contains "Pump". An
                ' Integer value, such as one for a button set column, is compared with "=".
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add(("[" + spParam.ParameterName.Trim("@"c) + "] LIKE ") & spParam.ParameterName)
                Else
                    lstWhere.Add(("[" + spParam.ParameterName.Trim("@"c) + "] = ") & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSql += (" WHERE " & Join(lstWhere.ToArray(), " AND "))
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdData As New SqlCommand(strSql, scConnection)
                    cmdData.CommandTimeout = 30
                    cmdData.Parameters.AddRange(aspParams)
                    Using daData As New SqlDataAdapter(cmdData)
                        daData.Fill(dsDataSet, "TradePackage")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTradePackage.Fill: Error retrieving data from table ""TradePackage"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Combines LIKE filtering and sorting over its own connection, appending the results to the
    ''' caller's "TradePackage" table.
    ''' </summary>
    Friend Shared Sub FillLikeSort(dsDataSet As DataSet, strOrderBy As String, ParamArray aspParams As SqlParameter())
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter
            strSql = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add(("[" + spParam.ParameterName.Trim("@"c) + "] LIKE ") & spParam.ParameterName)
                Else
                    lstWhere.Add(("[" + spParam.ParameterName.Trim("@"c) + "] = ") & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSql += (" WHERE " & Join(lstWhere.ToArray(), " AND "))
            strSql += " ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdData As New SqlCommand(strSql, scConnection)
                    cmdData.CommandTimeout = 30
                    cmdData.Parameters.AddRange(aspParams)
                    Using daData As New SqlDataAdapter(cmdData)
                        daData.Fill(dsDataSet, "TradePackage")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTradePackage.Fill: Error retrieving data from table ""TradePackage"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Loads the rows for one code into the caller's DataSet. Calling it several times with
    ''' different codes accumulates the rows in the same table.
    ''' </summary>
    Friend Shared Sub Fill(dsDataSet As DataSet, strfldTradePackageCode As String)
        Try
            Dim strSql As String
            strSql = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]" & _
                     " WHERE [fldTradePackageCode] = @fldTradePackageCode"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdData As New SqlCommand(strSql, scConnection)
                    cmdData.CommandTimeout = 30
                    ' If strfldTradePackageCode is Nothing, the command fails for lack of a
                    ' supplied value rather than returning an empty result.
                    cmdData.Parameters.AddWithValue("@fldTradePackageCode", strfldTradePackageCode)
                    Using daData As New SqlDataAdapter(cmdData)
                        daData.Fill(dsDataSet, "TradePackage")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTradePackage.Fill: Error retrieving data from table ""TradePackage"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Filters by code and then sorts. Because the filter is an exact code match, the ORDER BY
    ''' matters only when several rows share that code.
    ''' </summary>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, strfldTradePackageCode As String)
        Try
            Dim strSql As String
            strSql = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]" & _
                     " WHERE [fldTradePackageCode] = @fldTradePackageCode" & _
                     " ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdData As New SqlCommand(strSql, scConnection)
                    cmdData.CommandTimeout = 30
                    cmdData.Parameters.AddWithValue("@fldTradePackageCode", strfldTradePackageCode)
                    Using daData As New SqlDataAdapter(cmdData)
                        daData.Fill(dsDataSet, "TradePackage")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTradePackage.Fill: Error retrieving data from table ""TradePackage"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the whole table over a connection the caller supplies. The command gets no
    ''' transaction, so this overload cannot be used while that connection has an open transaction.
    ''' </summary>
    Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection)
        Try
            Dim strSql As String
            strSql = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"
            Using cmdData As New SqlCommand(strSql, scConnection)
                cmdData.CommandTimeout = 30
                Using daData As New SqlDataAdapter(cmdData)
                    ' If scConnection is closed, the adapter opens it for the read and closes it
                    ' again afterwards. An open connection is left open for the caller.
                    daData.Fill(dsDataSet, "TradePackage")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTradePackage.Fill: Error retrieving data from table ""TradePackage"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
