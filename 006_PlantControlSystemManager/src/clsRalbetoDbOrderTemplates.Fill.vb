' Loads rows of the OrderTemplates table into a caller's DataSet through shared overloads, each of
' which selects the same four columns, runs the query with SqlDataAdapter.Fill, and puts the rows
' in a DataTable named OrderTemplates. The overloads differ in four ways: equality or LIKE filters
' built from the caller's SqlParameters, a single lookup by OrderTemplateID, an ORDER BY built
' from the OrderByTerm result, and where the connection comes from (a new one from
' modGlobals.Connection, the caller's connection, or the caller's connection plus a transaction).
' Filtered overloads take each WHERE column from a parameter's name, so every name must be a
' column name with a leading '@'. Every failure except a thread abort reaches the caller as an
' ApplicationException with the original error as InnerException.
Option Explicit On
Option Strict On
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbOrderTemplates

    ''' <summary>
    ''' Builds the WHERE clause from the parameters alone and opens and closes its own connection.
    ''' Calling Fill(ds) with only the dataset lands here with an empty array and reads the whole
    ''' table. Fill(ds, 5) instead binds to the Int32 key overload, because an Integer cannot
    ''' convert to SqlParameter.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' Fills the dataset with all the rows in the table that match the specified parameter value(s)
        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"
            ' The name check runs before any connection is opened. It sits inside the Try, so a
            ' bad name reaches the caller wrapped by the Catch below, with this message as the
            ' inner text.
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name, so @CompanyID becomes the condition
                ' [CompanyID] = @CompanyID. The column comes straight from the parameter name, so
                ' the name must match a column of OrderTemplates or the server rejects the query.
                lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next ' spParameter
            ' With @CompanyID and @OrderTemplateActive the query ends in WHERE [CompanyID] =
            ' @CompanyID AND [OrderTemplateActive] = @OrderTemplateActive. With no parameters the
            ' WHERE is left off and every row is returned.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlClient.SqlCommand(strSQL, cn)
                    ' A query that runs longer than 15 seconds raises a SqlException, which the
                    ' Catch below wraps.
                    cm.CommandTimeout = 15
                    ' AddRange adds the caller's own SqlParameter objects, which supply the values
                    ' for the placeholders written into the WHERE text. A parameter object that
                    ' already belongs to another command's Parameters collection makes AddRange
                    ' throw, so pass new parameter objects on each call.
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cm)
                        ' Fill adds the rows to the DataTable named OrderTemplates and creates
                        ' that table if the DataSet lacks it. Rows already in the table stay. When
                        ' the table has a primary key, an incoming row with a matching key
                        ' replaces the values of the existing row instead of being added as a
                        ' duplicate.
                        da.Fill(dsDataSet, "OrderTemplates")
                    End Using ' da As SqlClient.SqlDataAdapter
                End Using ' cm As SqlClient.SqlCommand
                ' End Using also disposes the connection, so it is still closed when Fill throws
                ' and this line never runs.
                cn.Close()
            End Using ' cn As SqlClient.SqlConnection
        Catch exThread As System.Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown unchanged here, so an abort is not turned into
            ' the ApplicationException built below.
            Throw
        Catch ex As Exception
            ' The message names the table and appends the inner message. The original exception is
            ' kept as InnerException, so the full SQL error stays available to the caller.
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Fill: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the same equality filter as the parameter-only Fill and then appends an ORDER BY
    ''' built from strOrderBy through OrderByTerm. The order argument comes before the ParamArray
    ''' because Visual Basic requires a ParamArray to be the last parameter.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' Fills the dataset with all the rows in the table that match the specified parameter value(s)
        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' Uses the same name-to-column rule as the parameter-only Fill. For example,
                ' @OrderTemplateActive becomes [OrderTemplateActive] = @OrderTemplateActive.
                lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next ' spParameter
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' strOrderBy goes into the SQL text as it is and must follow the WHERE clause,
            ' e.g. "[OrderTemplateDescription] DESC". The caller then receives that error
            ' wrapped below.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            ' From here on the steps match the unsorted overload: its own connection, a 15-second
            ' timeout, the caller's parameters, and rows added to OrderTemplates.
            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlClient.SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 15
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cm)
                        da.Fill(dsDataSet, "OrderTemplates")
                    End Using ' da As SqlClient.SqlDataAdapter
                End Using ' cm As SqlClient.SqlCommand
                cn.Close()
            End Using ' cn As SqlClient.SqlConnection
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message still says Fill, as it does in every sorted and LIKE overload, so when
            ' tracing an error, match on the table text rather than the method name.
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Fill: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
    End Sub
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' Fills the dataset with all the rows in the table that match the specified parameter "like" value(s)
        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' The test checks the runtime type of Value. An Int32 @CompanyID or a Boolean
                ' @OrderTemplateActive gets =, and so does a DBNull or Nothing value, because
                ' neither of these is a String.
                If TypeOf spParameter.Value Is String Then
                    lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next ' spParameter
            ' A description of Pump% with a CompanyID of 3 gives WHERE [OrderTemplateDescription]
            ' LIKE @OrderTemplateDescription AND [CompanyID] = @CompanyID.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlClient.SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 15
                    ' The string parameters are bound with their wildcards intact. LIKE reads them
                    ' on the server, so nothing here escapes % or _.
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cm)
                        da.Fill(dsDataSet, "OrderTemplates")
                    End Using ' da As SqlClient.SqlDataAdapter
                End Using ' cm As SqlClient.SqlCommand
                cn.Close()
            End Using ' cn As SqlClient.SqlConnection
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Fill: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Combines the LIKE-or-equality choice of FillLike with the ORDER BY of FillSort, and opens
    ''' and closes its own connection.
    ''' </summary>
    Friend Overloads Shared Sub FillLikeSort(dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' Fills the dataset with all the rows in the table that match the specified parameter "like" value(s)
        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' The same runtime-type test as FillLike decides between LIKE and = for each
                ' parameter.
                If TypeOf spParameter.Value Is String Then
                    lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next ' spParameter
            ' The ORDER BY added next must follow this WHERE clause. With no parameters it follows
            ' FROM directly.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlClient.SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 15
                    ' The caller's parameter objects are attached after the text is complete. Each
                    ' placeholder in the WHERE text is matched by name to one of these objects.
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cm)
                        da.Fill(dsDataSet, "OrderTemplates")
                    End Using ' da As SqlClient.SqlDataAdapter
                End Using ' cm As SqlClient.SqlCommand
                cn.Close()
            End Using ' cn As SqlClient.SqlConnection
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Fill: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Looks up a single row by OrderTemplateID using fixed query text and one bound value. If no
    ''' row matches, no rows are added.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, intOrderTemplateID As System.Int32)
        ' Fills the dataset with the one row that maches the Primary Key.
        Try
            Dim strSQL As String
            strSQL = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] " & _
                "FROM [OrderTemplates] WHERE [OrderTemplateID] = @OrderTemplateID"
            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlClient.SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 15
                    ' AddWithValue infers the SQL Int type from the Int32 argument. The name must
                    ' match the @OrderTemplateID placeholder in the query text.
                    cm.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                    Using da As New SqlClient.SqlDataAdapter(cm)
                        da.Fill(dsDataSet, "OrderTemplates")
                    End Using ' da As SqlClient.SqlDataAdapter
                End Using ' cm As SqlClient.SqlCommand
                cn.Close()
            End Using ' cn As SqlClient.SqlConnection
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Fill: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Performs the same OrderTemplateID lookup as the Int32 Fill, but with an ORDER BY.
    ''' FillSort(ds, order, 5) binds here, not to the ParamArray FillSort, because an Integer cannot
    ''' convert to SqlParameter.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(dsDataSet As DataSet, ByVal strOrderBy As String, intOrderTemplateID As System.Int32)
        ' Fills the dataset with the one row that maches the Primary Key.
        Try
            Dim strSQL As String
            ' At most one row comes back, so the order only matters for the SQL text.
            strSQL = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] " & _
                "FROM [OrderTemplates] WHERE [OrderTemplateID] = @OrderTemplateID ORDER BY " & OrderByTerm(strOrderBy)
            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlClient.SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 15
                    ' The key is bound as a parameter and is never written into the SQL text.
                    cm.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                    Using da As New SqlClient.SqlDataAdapter(cm)
                        da.Fill(dsDataSet, "OrderTemplates")
                    End Using ' da As SqlClient.SqlDataAdapter
                End Using ' cm As SqlClient.SqlCommand
                cn.Close()
            End Using ' cn As SqlClient.SqlConnection
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Fill: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the whole table over the caller's connection. This overload neither disposes nor
    ''' closes the connection, so the caller owns its lifetime. SqlDataAdapter.Fill opens a closed
    ''' connection and closes it again afterward, and leaves an already open connection open.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        ' Fills the dataset from the specified connection with all the rows in the table.
        Try
            Dim strSQL As String
            strSQL = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] " & _
                "FROM [OrderTemplates]"
            ' The command is created without a transaction. If the caller's connection has a
            ' pending local transaction, SqlClient refuses to run the command and that error
            ' arrives wrapped, so use the SqlTransaction overloads in that case.
            Using cm As New SqlClient.SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 15
                Using da As New SqlClient.SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "OrderTemplates")
                End Using ' da As SqlClient.SqlDataAdapter
            End Using ' cm As SqlClient.SqlCommand
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Fill: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the whole table over the caller's connection, ordered by the OrderByTerm result, with
    ''' the connection state handled as in the unsorted connection overload.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        ' Fills the dataset from the specified connection with all the rows in the table.
        Try
            Dim strSQL As String
            strSQL = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] " & _
                "FROM [OrderTemplates] ORDER BY " & OrderByTerm(strOrderBy)
            Using cm As New SqlClient.SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 15
                Using da As New SqlClient.SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "OrderTemplates")
                End Using ' da As SqlClient.SqlDataAdapter
            End Using ' cm As SqlClient.SqlCommand
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Fill: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Applies the equality filter over the caller's connection. Fill(ds, cn) with no further
    ''' arguments binds to the plain connection overload instead, because Visual Basic prefers the
    ''' normal form over the ParamArray expansion. Both forms return every row.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Fills the dataset with all the rows in the table that match the specified parameter value(s)
        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' Uses the same name-to-column rule as the parameter-only Fill, so the '@' check
                ' and the AND join behave the same way.
                lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next ' spParameter
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using cm As New SqlClient.SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 15
                ' These parameter objects join a command that the caller's connection runs, so the
                ' rule about parameters already used by another command applies here too.
                cm.Parameters.AddRange(aspParams)
                Using da As New SqlClient.SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "OrderTemplates")
                End Using ' da As SqlClient.SqlDataAdapter
            End Using ' cm As SqlClient.SqlCommand
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Fill: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Applies the equality filter and the ORDER BY over the caller's connection. Only the
    ''' connection source differs from the parameter-only FillSort.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Fills the dataset with all the rows in the table that match the specified parameter value(s)
        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next ' spParameter
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' The ORDER BY is appended only after the WHERE text is complete, so the clause order
            ' stays valid whether or not any filters were added.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cm As New SqlClient.SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 15
                cm.Parameters.AddRange(aspParams)
                Using da As New SqlClient.SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "OrderTemplates")
                End Using ' da As SqlClient.SqlDataAdapter
            End Using ' cm As SqlClient.SqlCommand
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Fill: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Works like FillLike but runs over the caller's connection: String values are compared with
    ''' LIKE, other values with =, and the connection is left in the state the adapter finds it.
    ''' </summary>
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Fills the dataset with all the rows in the table that match the specified parameter "like" value(s)
        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' A String value with no wildcard still goes through LIKE, so % or _ inside a
                ' stored description search value act as wildcards.
                If TypeOf spParameter.Value Is String Then
                    lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next ' spParameter
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using cm As New SqlClient.SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 15
                cm.Parameters.AddRange(aspParams)
                Using da As New SqlClient.SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "OrderTemplates")
                End Using ' da As SqlClient.SqlDataAdapter
            End Using ' cm As SqlClient.SqlCommand
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Fill: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Combines the LIKE-or-equality filter and the ORDER BY over the caller's connection.
    ''' </summary>
    Friend Overloads Shared Sub FillLikeSort(dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Fills the dataset with all the rows in the table that match the specified parameter "like" value(s)
        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                If TypeOf spParameter.Value Is String Then
                    lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next ' spParameter
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' With no parameters, the query reads the whole table in the order produced by
            ' OrderByTerm.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cm As New SqlClient.SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 15
                cm.Parameters.AddRange(aspParams)
                Using da As New SqlClient.SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "OrderTemplates")
                End Using ' da As SqlClient.SqlDataAdapter
            End Using ' cm As SqlClient.SqlCommand
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Fill: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Looks up a row by OrderTemplateID over the caller's connection. Fill(ds, cn, 5) binds here,
    ''' not to the ParamArray connection overload, because an Integer cannot convert to
    ''' SqlParameter.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal intOrderTemplateID As System.Int32)
        ' Fills the dataset from the instance of SqlConnection with the one row that matches the Primary Key.
        Try
            Dim strSQL As String
            strSQL = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] " & _
                "FROM [OrderTemplates] WHERE [OrderTemplateID] = @OrderTemplateID"
            Using cm As New SqlClient.SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 15
                ' A key that matches no row adds nothing to the dataset and raises no error.
                cm.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                Using da As New SqlClient.SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "OrderTemplates")
                End Using ' da As SqlClient.SqlDataAdapter
            End Using ' cm As SqlClient.SqlCommand
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Fill: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Looks up a row by OrderTemplateID over the caller's connection with an ORDER BY appended.
    ''' Since at most one row is expected, the order has no visible effect on the result.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intOrderTemplateID As System.Int32)
        ' Fills the dataset from the instance of SqlConnection with the one row that matches the Primary Key.
        Try
            Dim strSQL As String
            ' The ORDER BY follows the key condition directly, because this query has only the one
            ' fixed WHERE test.
            strSQL = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] " & _
                "FROM [OrderTemplates] WHERE [OrderTemplateID] = @OrderTemplateID ORDER BY " & OrderByTerm(strOrderBy)
            Using cm As New SqlClient.SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 15
                cm.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                Using da As New SqlClient.SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "OrderTemplates")
                End Using ' da As SqlClient.SqlDataAdapter
            End Using ' cm As SqlClient.SqlCommand
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Fill: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the whole table inside the caller's transaction. The three-argument SqlCommand
    ''' constructor enlists the command, so the read sees rows the transaction has changed but not
    ''' yet committed, and any locks it takes belong to that transaction. stTransaction must belong
    ''' to scConnection, because SqlClient rejects a mismatched pair.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' Fills the dataset from the instance of SqlTransaction with all the rows in the table.
        Try
            Dim strSQL As String
            strSQL = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] " & _
                "FROM [OrderTemplates]"
            ' Passing stTransaction here is what lets the command run on a connection that has an
            ' open local transaction.
            Using cm As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cm.CommandTimeout = 15
                Using da As New SqlClient.SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "OrderTemplates")
                End Using ' da As SqlClient.SqlDataAdapter
            End Using ' cm As SqlClient.SqlCommand
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Fill: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Performs the same transactional whole-table read with the OrderByTerm result appended as an
    ''' ORDER BY.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' Fills the dataset from the instance of SqlTransaction with all the rows in the table.
        Try
            Dim strSQL As String
            strSQL = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] " & _
                "FROM [OrderTemplates] ORDER BY " & OrderByTerm(strOrderBy)
            ' The command joins the caller's transaction exactly as in the unsorted transaction
            ' overload. Committing or rolling back stays with the caller.
            Using cm As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cm.CommandTimeout = 15
                Using da As New SqlClient.SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "OrderTemplates")
                End Using ' da As SqlClient.SqlDataAdapter
            End Using ' cm As SqlClient.SqlCommand
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Fill: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Applies the equality filter inside the caller's transaction. The connection is still passed
    ''' separately and must be the one the transaction was started on.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' Fills the dataset with all the rows in the table that match the specified parameter value(s)
        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' Uses the same name-to-column rule as the parameter-only Fill. A bad name still
                ' throws before any query runs on the transaction's connection.
                lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next ' spParameter
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' Enlisting the command in stTransaction lets this filtered read run alongside the
            ' caller's uncommitted changes on the same connection.
            Using cm As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cm.CommandTimeout = 15
                cm.Parameters.AddRange(aspParams)
                Using da As New SqlClient.SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "OrderTemplates")
                End Using ' da As SqlClient.SqlDataAdapter
            End Using ' cm As SqlClient.SqlCommand
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The wrapped error leaves the transaction open. The caller decides whether to roll it
            ' back.
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Fill: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
    End Sub
End Class
