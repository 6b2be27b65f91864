' Reads rows of the HideCompany table into ADO.NET datasets, each method running one SELECT over
' the same fixed column list and handing the result to a SqlDataAdapter. Filters arrive either as
' a single ID or as SqlParameter arrays whose names, minus the leading '@', become column names in
' an AND-joined WHERE clause; the Like variants switch string-valued parameters to LIKE. Sort
' variants append an ORDER BY text only after CheckHideCompanyOrderBy has matched it against a
' pattern. GetRecordLike runs on the caller's connection and transaction and returns a new typed
' dataset, while the other methods open their own connection from
' modGlobals.Connection.PcsConnectionString and fill the DataSet they are given. Each failure
' other than a thread abort is rethrown as an ApplicationException whose inner exception is the
' original.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbHideCompany


    ''' <summary>
    ''' Runs inside the caller's transaction, so the connection must already be open and
    ''' stTransaction must belong to it; the method neither opens, commits nor closes anything. It
    ''' builds a filter from the parameters, with string values compared by LIKE and all others by
    ''' =, and returns a freshly created clsDsHideCompany holding the matching rows in its
    ''' "HideCompany" table. With no parameters, the query has no WHERE clause and every row of the
    ''' table is returned.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsHideCompany
        Try ' Retrieving data from table "HideCompany"
            Dim strSql As String = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], [fldHideCompanyCity], [fldHideCompanyState], [fldHideCompanyPostcode], [fldHideCompanyTel], [fldHideCompanyFax], [fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], [fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], [fldHideCompanyWeight1Min], [fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], [fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], [fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], [fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], [fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], [fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], [fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] FROM [HideCompany]"
            Dim strWhere As New Collections.Generic.List(Of String)
            For Each spParam As SqlParameter In aspParams
                ' Each parameter name doubles as the column name, so a name without '@' is
                ' rejected before any SQL is built. The throw happens inside the Try, so callers
                ' receive it wrapped once more by the generic Catch below.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only a String value gets LIKE, so wildcards must be in the value itself: a value
                ' of "A%" on @fldHideCompanyName yields [fldHideCompanyName] LIKE
                ' @fldHideCompanyName and matches names starting with A, while a plain "A" matches
                ' only that exact text. Numbers, Booleans, dates and DBNull take the = branch.
                If TypeOf spParam.Value Is String Then
                    ' Trim removes '@' from both ends of the name, so "@fldHideCompanyCode"
                    ' becomes the column [fldHideCompanyCode]; the parameter name must therefore
                    ' match a real column or the server rejects the query.
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "]" & " LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "]" & " = " & spParam.ParameterName)
                End If
            Next
            ' Conditions are joined with AND, so every parameter must match for a row to be
            ' returned; two parameters produce "WHERE [a] LIKE @a AND [b] = @b".
            If strWhere.Count > 0 Then
                strSql += " WHERE " & Microsoft.VisualBasic.Join(strWhere.ToArray, " AND ")
            End If

            ' Passing the transaction ties the command to the caller's unit of work; SqlClient
            ' refuses to execute a command on a connection that has a pending transaction unless
            ' that transaction is assigned to it.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The same SqlParameter objects are attached to this command, and a SqlParameter
                ' can belong to only one parameter collection, so callers need new parameter
                ' objects for each call.
                scCommand.Parameters.AddRange(aspParams)
                Using sdpDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Dim dsDataSet As clsDsHideCompany = New clsDsHideCompany
                    ' The adapter writes into a table named "HideCompany" inside the typed
                    ' dataset, so the returned object exposes the rows through that table name.
                    sdpDataAdapter.Fill(dsDataSet, "HideCompany")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Listed before the general Catch so that an aborting thread sees its own exception
            ' instead of an ApplicationException wrapper.
            Throw
        Catch ex As Exception
            ' The wrapper keeps the original exception as InnerException, so SQL errors, timeouts
            ' and the parameter-name check can still be examined by callers.
            Throw New ApplicationException("clsDbHideCompany.GetRecord: Error retrieving data from table ""HideCompany"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads every row of HideCompany, unfiltered and unsorted, into the "HideCompany" table of the
    ''' supplied DataSet. The adapter adds rows to that table, creating it if absent; rows already
    ''' there stay, so repeated calls accumulate rows or, where the table has a primary key,
    ''' overwrite rows with matching keys.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try ' Retrieving data from table "HideCompany"
            Dim strSql As String = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], [fldHideCompanyCity], [fldHideCompanyState], [fldHideCompanyPostcode], [fldHideCompanyTel], [fldHideCompanyFax], [fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], [fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], [fldHideCompanyWeight1Min], [fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], [fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], [fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], [fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], [fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], [fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], [fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] FROM [HideCompany]"
            ' The connection is created, opened and disposed within this call, so the method needs
            ' no transaction and takes part in none the caller may hold.
            Using scConnection As SqlConnection = _
         New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    ' A query running longer than 30 seconds is cancelled with an exception, which
                    ' the Catch below wraps like any other failure.
                    scCommand.CommandTimeout = 30
                    Using sdpDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        sdpDataAdapter.Fill(dsDataSet, "HideCompany")
                    End Using
                End Using
                ' Reached only on success; on an exception the Using block still disposes, and so
                ' closes, the connection.
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbHideCompany.Fill: Error retrieving data from table ""HideCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same unfiltered load as Fill(DataSet), but with an ORDER BY taken from strOrderBy. Rows
    ''' arrive in that order, which is the order they are added to the DataTable when it has no
    ''' existing rows to merge with.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try ' Retrieving data from table "HideCompany"
            ' The sort text is checked while the SQL string is being built, inside the Try, so an
            ' invalid value fails before any connection is opened and reaches the caller as a
            ' wrapped ApplicationException.
            Dim strSql As String = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], [fldHideCompanyCity], [fldHideCompanyState], [fldHideCompanyPostcode], [fldHideCompanyTel], [fldHideCompanyFax], [fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], [fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], [fldHideCompanyWeight1Min], [fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], [fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], [fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], [fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], [fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], [fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], [fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] FROM [HideCompany] ORDER BY " & CheckHideCompanyOrderBy(strOrderBy)
            Using scConnection As SqlConnection = _
         New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdpDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        sdpDataAdapter.Fill(dsDataSet, "HideCompany")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbHideCompany.Fill: Error retrieving data from table ""HideCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Parameter-filtered load in which every condition uses =, strings included, so no LIKE
    ''' wildcard is interpreted here; use FillLike for pattern matching. An empty parameter array
    ''' loads the whole table.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try ' Retrieving data from table "HideCompany"
            Dim strSql As String = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], [fldHideCompanyCity], [fldHideCompanyState], [fldHideCompanyPostcode], [fldHideCompanyTel], [fldHideCompanyFax], [fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], [fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], [fldHideCompanyWeight1Min], [fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], [fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], [fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], [fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], [fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], [fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], [fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] FROM [HideCompany]"
            Dim strWhere As New Collections.Generic.List(Of String)
            For Each spParam As SqlParameter In aspParams
                ' Parameter names are turned into column names, so a missing '@' stops the call
                ' before SQL is built.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' "@fldHideCompanyActive" with value True becomes [fldHideCompanyActive] =
                ' @fldHideCompanyActive. A DBNull value produces "= NULL", which under SQL's usual
                ' NULL comparison rules matches no rows rather than the rows whose column is NULL.
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "]" & " = " & spParam.ParameterName)
            Next
            If strWhere.Count > 0 Then
                strSql += " WHERE " & Microsoft.VisualBasic.Join(strWhere.ToArray, " AND ")
            End If

            Using scConnection As SqlConnection = _
         New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The caller's parameter objects join this command's collection and cannot be
                    ' reused in another command afterwards.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdpDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        sdpDataAdapter.Fill(dsDataSet, "HideCompany")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbHideCompany.Fill: Error retrieving data from table ""HideCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Combines the =-only parameter filter of Fill with the ORDER BY handling of FillSort; WHERE
    ''' is added before ORDER BY because SQL requires that clause order.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try ' Retrieving data from table "HideCompany"
            Dim strSql As String = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], [fldHideCompanyCity], [fldHideCompanyState], [fldHideCompanyPostcode], [fldHideCompanyTel], [fldHideCompanyFax], [fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], [fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], [fldHideCompanyWeight1Min], [fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], [fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], [fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], [fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], [fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], [fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], [fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] FROM [HideCompany]"
            Dim strWhere As New Collections.Generic.List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter contributes one equality condition, all of them later joined with
                ' AND.
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "]" & " = " & spParam.ParameterName)
            Next
            If strWhere.Count > 0 Then
                strSql += " WHERE " & Microsoft.VisualBasic.Join(strWhere.ToArray, " AND ")
            End If
            ' Appended after the optional WHERE clause, so it works the same whether or not any
            ' parameters were passed.
            strSql += " ORDER BY " & CheckHideCompanyOrderBy(strOrderBy)
            Using scConnection As SqlConnection = _
         New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Parameters are added after the SQL text is complete; the names in the text
                    ' and in the collection are the same strings, so they always line up.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdpDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        sdpDataAdapter.Fill(dsDataSet, "HideCompany")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbHideCompany.Fill: Error retrieving data from table ""HideCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Like Fill with parameters, except that string-valued parameters use LIKE and all other
    ''' values use =, mirroring GetRecordLike but on a connection of its own and into the caller's
    ''' DataSet.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try ' Retrieving data from table "HideCompany"
            Dim strSql As String = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], [fldHideCompanyCity], [fldHideCompanyState], [fldHideCompanyPostcode], [fldHideCompanyTel], [fldHideCompanyFax], [fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], [fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], [fldHideCompanyWeight1Min], [fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], [fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], [fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], [fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], [fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], [fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], [fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] FROM [HideCompany]"
            Dim strWhere As New Collections.Generic.List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice is made by the runtime type of Value, not by SqlDbType, so a
                ' parameter whose type is set to a string type but whose value is DBNull still
                ' uses =.
                If TypeOf spParam.Value Is String Then
                    ' Wildcards such as % and _ inside the value act as LIKE patterns; to match
                    ' them literally the caller must escape them in the value.
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "]" & " LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "]" & " = " & spParam.ParameterName)
                End If
            Next
            ' Without conditions the statement stays an unfiltered SELECT of the whole table.
            If strWhere.Count > 0 Then
                strSql += " WHERE " & Microsoft.VisualBasic.Join(strWhere.ToArray, " AND ")
            End If

            Using scConnection As SqlConnection = _
         New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdpDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        sdpDataAdapter.Fill(dsDataSet, "HideCompany")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbHideCompany.Fill: Error retrieving data from table ""HideCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' LIKE-style filtering as in FillLike, followed by the validated ORDER BY; the resulting SQL
    ''' has the shape SELECT ... FROM [HideCompany] WHERE ... ORDER BY ....
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try ' Retrieving data from table "HideCompany"
            Dim strSql As String = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], [fldHideCompanyCity], [fldHideCompanyState], [fldHideCompanyPostcode], [fldHideCompanyTel], [fldHideCompanyFax], [fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], [fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], [fldHideCompanyWeight1Min], [fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], [fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], [fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], [fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], [fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], [fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], [fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] FROM [HideCompany]"
            Dim strWhere As New Collections.Generic.List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values take LIKE, every other value takes =, exactly as in FillLike.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "]" & " LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "]" & " = " & spParam.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then
                strSql += " WHERE " & Microsoft.VisualBasic.Join(strWhere.ToArray, " AND ")
            End If
            ' Validation happens after the WHERE text is built but still before the connection
            ' opens, so a bad sort string never reaches the server.
            strSql += " ORDER BY " & CheckHideCompanyOrderBy(strOrderBy)
            Using scConnection As SqlConnection = _
         New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Parameter objects passed here cannot be attached to another command later.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdpDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        sdpDataAdapter.Fill(dsDataSet, "HideCompany")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbHideCompany.Fill: Error retrieving data from table ""HideCompany"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Loads the row whose fldHideCompanyID equals the given value. An ID that exists adds one row,
    ''' while an unknown ID, including 0, adds no rows and raises no error, so callers must check
    ''' the row count themselves.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldHideCompanyID As Long)
        Try ' Retrieving data from table "HideCompany"
            Dim strSql As String = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], [fldHideCompanyCity], [fldHideCompanyState], [fldHideCompanyPostcode], [fldHideCompanyTel], [fldHideCompanyFax], [fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], [fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], [fldHideCompanyWeight1Min], [fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], [fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], [fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], [fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], [fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], [fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], [fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] FROM [HideCompany] WHERE [fldHideCompanyID] = @fldHideCompanyID"
            Using scConnection As SqlConnection = _
         New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the .NET Long, giving a BigInt
                    ' parameter; for ID 42 the server runs the fixed text with @fldHideCompanyID =
                    ' 42.
                    scCommand.Parameters.AddWithValue("@fldHideCompanyID", lngfldHideCompanyID)
                    Using sdpDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        sdpDataAdapter.Fill(dsDataSet, "HideCompany")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbHideCompany.Fill: Error retrieving data from table ""HideCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' ID lookup as in Fill(DataSet, Long) with an ORDER BY added after the WHERE clause; the sort
    ''' text is validated before the query text is finished.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldHideCompanyID As Long)
        Try ' Retrieving data from table "HideCompany"
            ' The ORDER BY is concatenated after the fixed WHERE clause, so the ID filter is
            ' applied first and the validated sort text applies to its result.
            Dim strSql As String = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], [fldHideCompanyCity], [fldHideCompanyState], [fldHideCompanyPostcode], [fldHideCompanyTel], [fldHideCompanyFax], [fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], [fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], [fldHideCompanyWeight1Min], [fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], [fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], [fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], [fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], [fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], [fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], [fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] FROM [HideCompany] WHERE [fldHideCompanyID] = @fldHideCompanyID ORDER BY " & CheckHideCompanyOrderBy(strOrderBy)
            Using scConnection As SqlConnection = _
         New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The ID is always sent as a parameter and never pasted into the SQL text;
                    ' only the sort text is concatenated, and that only after validation.
                    scCommand.Parameters.AddWithValue("@fldHideCompanyID", lngfldHideCompanyID)
                    Using sdpDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        sdpDataAdapter.Fill(dsDataSet, "HideCompany")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbHideCompany.Fill: Error retrieving data from table ""HideCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ' Accepts only a list of column names, each optionally followed by ASC or DESC
    Private Shared Function CheckHideCompanyOrderBy(ByVal strOrderBy As String) As String
        ' The pattern needs at least one word character, '[', ']' or '.' in each item, so Nothing,
        ' "" and whitespace-only values fail. "fldHideCompanyName DESC, [fldHideCompanyCode]"
        ' passes, with two items, the first marked DESC and the second unmarked.
        ' "fldHideCompanyName;" fails because ';' is outside the allowed characters, and the same
        ' holds for quotes, parentheses and hyphens. IgnoreCase admits "asc" and "Desc" too. The
        ' names are not checked against the table's columns, so an unknown name passes here and
        ' fails at the server.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*[\w\[\]\.]+(\s+(ASC|DESC))?\s*(,\s*[\w\[\]\.]+(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If
        ' Returned unchanged, spacing and case included, so what the caller passed is exactly what
        ' appears after ORDER BY.
        Return strOrderBy
    End Function

End Class
