' Loads rows of the PCSList table into a DataSet table named "PCSList" through overloads that vary
' three things: the connection source (a new one from modGlobals.Connection.PcsConnectionString, a
' caller's connection, or a caller's connection plus a transaction), equality or LIKE filtering,
' and an optional ORDER BY. Each builds the same sixteen-column SELECT, turns any parameters into
' a WHERE clause keyed on their names, checks any sort text against SortListOrBlankPattern before
' appending OrderByTerm's output, and runs the statement through a SqlDataAdapter. Failures other
' than thread aborts reach the caller as an ApplicationException that wraps the original error.
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPCSList

    ''' <summary>
    ''' Opens its own connection, so the caller supplies only the DataSet and the filters, and the
    ''' Using blocks dispose the command, adapter and connection even when the fill throws. The
    ''' WHERE text is built from the parameter names, and then those same parameter objects are
    ''' attached, so every name in the text has a value. A SqlParameter can belong to only one
    ''' command's collection at a time, so AddRange throws on a parameter already attached to
    ''' another command, and that error comes back wrapped.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams As SqlClient.SqlParameter())
        Try
            Dim strSQL As String
            Dim spSqlParameter As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)
            ' The sixteen bracketed names fix which columns the filled DataTable gets and in what
            ' order. A filter may still name any PCSList column, because parameter names are not
            ' checked against this list.
            strSQL = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"

            ' With no parameters the loop adds nothing, the WHERE clause is skipped, and every row
            ' of PCSList is read.
            For Each spSqlParameter In aspParams
                ' Make sure parameter names start with @
                If Not spSqlParameter.ParameterName.StartsWith("@") Then
                    ' This throw is inside the Try, so the general Catch wraps it again. A
                    ' parameter named "fldProducerCode" reaches the caller as "clsDbPCSList.Fill:
                    ' Error retrieving data from table "PCSList": Parameter name missing leading
                    ' '@'. Parameter: fldProducerCode", with the first exception as
                    ' InnerException. No SQL has been sent at this point.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                     spSqlParameter.ParameterName)
                End If

                ' The parameter name doubles as the column name. "@fldProducerCode" is trimmed of
                ' '@' at both ends to "fldProducerCode", giving "[fldProducerCode] =
                ' @fldProducerCode". A name that is not a PCSList column yields a statement that
                ' the server rejects when the adapter runs it.
                lstWhere.Add("[" & spSqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                  spSqlParameter.ParameterName)
            Next
            ' Terms are combined only with AND, so a row must match every filter. For example,
            ' "@fldProducerState" and "@fldProducerActive" give " WHERE [fldProducerState] =
            ' @fldProducerState AND [fldProducerActive] = @fldProducerActive".
            If lstWhere.Count > 0 Then
                ' Add the WHERE clause to the SQL statement
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Create connection
            Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Open connection
                cnConnection.Open()

                ' Create command
                Using cmSelect As New SqlClient.SqlCommand(strSQL, cnConnection)
                    ' Set command timeout
                    cmSelect.CommandTimeout = 30

                    ' Add parameters
                    cmSelect.Parameters.AddRange(aspParams)

                    ' Create data adapter
                    Using daDataAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        ' Add table mappings
                        daDataAdapter.Fill(dsDataSet, "PCSList")
                    End Using
                End Using

                ' Close connection
                cnConnection.Close()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            ' A thread abort is passed on as it is rather than being wrapped by the next Catch, so
            ' code that watches for aborts still sees that exception type.
            Throw
        Catch ex As Exception
            ' Everything else is rewrapped with the table name put in front of the original
            ' message, and the original stays reachable as InnerException. That includes the
            ' ApplicationException from the name check above, connection failures and SQL errors.
            Throw New ApplicationException("clsDbPCSList.Fill: Error retrieving data from table ""PCSList"": " & _
             ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the parameter-only Fill with an ORDER BY added. The sort text is checked after
    ''' the WHERE clause is built but before the connection is opened, so a rejected order never
    ''' opens a connection. The guard on Nothing is needed because Regex.IsMatch throws
    ''' ArgumentNullException for a null input, so Nothing skips the pattern and goes straight to
    ''' OrderByTerm.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
      ByVal ParamArray aspParams As SqlClient.SqlParameter())
        Try
            Dim strSQL As String
            Dim spSqlParameter As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)
            ' This must stay the same column list as in Fill, so that sorted and unsorted reads
            ' give the DataTable the same shape.
            strSQL = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"

            For Each spSqlParameter In aspParams
                ' Make sure parameter names start with @
                If Not spSqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                     spSqlParameter.ParameterName)
                End If

                lstWhere.Add("[" & spSqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                  spSqlParameter.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                ' Add the WHERE clause to the SQL statement
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Only column lists are accepted as sort order
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' The pattern admits column names, each with an optional ASC or DESC.
                ' "[fldProducerName] DESC, fldProducerCode" passes, while quotes, semicolons,
                ' dashes and parentheses are refused.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' T-SQL requires ORDER BY to come after WHERE, so it is appended last, and
            ' OrderByTerm's result for the checked text follows the keyword as it is.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            ' Create connection
            Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Open connection
                cnConnection.Open()

                ' Create command
                Using cmSelect As New SqlClient.SqlCommand(strSQL, cnConnection)
                    ' Set command timeout
                    cmSelect.CommandTimeout = 30

                    ' Add parameters
                    cmSelect.Parameters.AddRange(aspParams)

                    ' Create data adapter
                    Using daDataAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        ' Add table mappings
                        daDataAdapter.Fill(dsDataSet, "PCSList")
                    End Using
                End Using

                ' Close connection
                cnConnection.Close()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.Fill: Error retrieving data from table ""PCSList"": " & _
             ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the parameter-only Fill, but parameters whose value is a string are matched with
    ''' LIKE so the caller can pass patterns, while other values still use equality. No wildcards
    ''' are added here, so the value must already hold them, for example "%Dairy%" to match any text
    ''' that contains Dairy.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams As SqlClient.SqlParameter())
        Try
            Dim strSQL As String
            Dim spSqlParameter As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"

            For Each spSqlParameter In aspParams
                ' Make sure parameter names start with @
                If Not spSqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                     spSqlParameter.ParameterName)
                End If

                ' The test looks at the value's runtime type, not at the parameter's SqlDbType.
                ' "@fldProducerName" holding "%Dairy%" becomes "[fldProducerName] LIKE
                ' @fldProducerName". In T-SQL, a %, _ or [ inside the value is read as a wildcard,
                ' not as a literal character.
                If TypeOf spSqlParameter.Value Is String Then
                    lstWhere.Add("[" & spSqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & _
                    spSqlParameter.ParameterName)

                Else
                    ' Any other value, such as Nothing, DBNull.Value, a number or a Boolean, is
                    ' compared with =. For example, "@fldProducerActive" set to True gives
                    ' "[fldProducerActive] = @fldProducerActive". Under the default ANSI_NULLS
                    ' setting, an = comparison with DBNull.Value matches no rows.
                    lstWhere.Add("[" & spSqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                     spSqlParameter.ParameterName)
                End If
            Next
            ' Because the terms are joined with AND, an equality term and a LIKE term can both
            ' restrict the same query.
            If lstWhere.Count > 0 Then
                ' Add the WHERE clause to the SQL statement
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Create connection
            Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Open connection
                cnConnection.Open()

                ' Create command
                Using cmSelect As New SqlClient.SqlCommand(strSQL, cnConnection)
                    ' Set command timeout
                    cmSelect.CommandTimeout = 30

                    ' Add parameters
                    cmSelect.Parameters.AddRange(aspParams)

                    ' Create data adapter
                    Using daDataAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        ' Add table mappings
                        daDataAdapter.Fill(dsDataSet, "PCSList")
                    End Using
                End Using

                ' Close connection
                cnConnection.Close()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.Fill: Error retrieving data from table ""PCSList"": " & _
             ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Combines FillLike's filter rules with FillSort's checked ORDER BY and opens its own
    ''' connection from the global connection string. The parameter loop runs before the pattern
    ''' check, so if both a name and the sort order are bad, the name error is the one reported.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
      ByVal ParamArray aspParams As SqlClient.SqlParameter())
        Try
            Dim strSQL As String
            Dim spSqlParameter As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"

            For Each spSqlParameter In aspParams
                ' Make sure parameter names start with @
                If Not spSqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                     spSqlParameter.ParameterName)
                End If

                ' String values choose LIKE and all others choose =, the same as in FillLike, and
                ' the choice is made for each parameter separately.
                If TypeOf spSqlParameter.Value Is String Then
                    lstWhere.Add("[" & spSqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & _
                    spSqlParameter.ParameterName)

                Else
                    lstWhere.Add("[" & spSqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                     spSqlParameter.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                ' Add the WHERE clause to the SQL statement
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Only column lists are accepted as sort order
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' This is raised before any connection is opened and is then wrapped by the
                ' general Catch, so callers find "Invalid sort order: ..." inside the table-level
                ' message.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' With a string filter and a sort, the text reads "... FROM [PCSList] WHERE
            ' [fldProducerName] LIKE @fldProducerName ORDER BY " followed by OrderByTerm's result.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            ' Create connection
            Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Open connection
                cnConnection.Open()

                ' Create command
                Using cmSelect As New SqlClient.SqlCommand(strSQL, cnConnection)
                    ' Set command timeout
                    cmSelect.CommandTimeout = 30

                    ' Add parameters
                    cmSelect.Parameters.AddRange(aspParams)

                    ' Create data adapter
                    Using daDataAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        ' Add table mappings
                        daDataAdapter.Fill(dsDataSet, "PCSList")
                    End Using
                End Using

                ' Close connection
                cnConnection.Close()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.Fill: Error retrieving data from table ""PCSList"": " & _
             ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Reads every row over a connection that the caller owns, and this method neither opens nor
    ''' closes it itself. SqlDataAdapter.Fill opens a closed connection for the call and closes it
    ''' again, and it leaves an open connection open, so either state works. The command has no
    ''' transaction, so SqlClient refuses to run it on a connection that has a pending local
    ''' transaction; the transaction overloads cover that case.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)
        Try
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"
            ' Create command
            Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Create data adapter
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                    ' Add table mappings
                    daDataAdapter.Fill(dsDataSet, "PCSList")
                End Using
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.Fill: Error retrieving data from table ""PCSList"": " & _
             ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The sort check runs before the statement is built, so a rejected order never reaches the
    ''' server. Nothing or "" leaves the rows unsorted.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
      ByVal scConnection As SqlClient.SqlConnection)
        ' The whole body, including the sort check, is inside the Try, so a rejected order is
        ' wrapped like any other failure.
        Try
            ' Only column lists are accepted as sort order
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' A sort text that fails the pattern arrives as "clsDbPCSList.Fill: Error
                ' retrieving data from table "PCSList": Invalid sort order: ..." with this
                ' exception as InnerException.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' This overload has no WHERE clause, so the ORDER BY term follows FROM [PCSList]
            ' directly and the whole table comes back in that order.
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList] ORDER BY " & OrderByTerm(strOrderBy)
            ' Create command
            Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Create data adapter
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                    ' Add table mappings
                    daDataAdapter.Fill(dsDataSet, "PCSList")
                End Using
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.Fill: Error retrieving data from table ""PCSList"": " & _
             ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Filters by equality over the caller's connection. The adapter does any opening and closing
    ''' and puts the connection back in the open or closed state it found it in. A failed name check
    ''' stops the call before any command is created.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter())
        Try
            Dim strSQL As String
            Dim spSqlParameter As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"

            For Each spSqlParameter In aspParams
                ' Make sure parameter names start with @
                If Not spSqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                     spSqlParameter.ParameterName)
                End If

                ' The name-to-column rule is the same as in the other overloads, so
                ' "@fldProducerID" gives "[fldProducerID] = @fldProducerID".
                lstWhere.Add("[" & spSqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                  spSqlParameter.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                ' Add the WHERE clause to the SQL statement
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Create command
            Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Add parameters
                cmSelect.Parameters.AddRange(aspParams)

                ' Create data adapter
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                    ' Add table mappings
                    daDataAdapter.Fill(dsDataSet, "PCSList")
                End Using
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.Fill: Error retrieving data from table ""PCSList"": " & _
             ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads filtered, sorted rows over the caller's connection. The filter loop runs first, then
    ''' the sort check, then the command, so either check can throw before any SQL is sent.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
      ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter())
        Try
            Dim strSQL As String
            Dim spSqlParameter As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"

            For Each spSqlParameter In aspParams
                ' Make sure parameter names start with @
                If Not spSqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                     spSqlParameter.ParameterName)
                End If

                lstWhere.Add("[" & spSqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                  spSqlParameter.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                ' Add the WHERE clause to the SQL statement
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Only column lists are accepted as sort order
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' This is appended after any WHERE text. With no parameters the statement becomes
            ' "SELECT ... FROM [PCSList] ORDER BY " plus OrderByTerm's result, the same text that
            ' the connection-only FillSort builds.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            ' Create command
            Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Add parameters
                cmSelect.Parameters.AddRange(aspParams)

                ' Create data adapter
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                    ' Add table mappings
                    daDataAdapter.Fill(dsDataSet, "PCSList")
                End Using
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.Fill: Error retrieving data from table ""PCSList"": " & _
             ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Does LIKE-capable filtering over the caller's connection. The command carries no
    ''' transaction, so the connection must not have a pending local transaction.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter())
        Try
            Dim strSQL As String
            Dim spSqlParameter As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"

            For Each spSqlParameter In aspParams
                ' Make sure parameter names start with @
                If Not spSqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                     spSqlParameter.ParameterName)
                End If

                ' The choice is made per parameter, so one call can mix pattern and exact filters.
                ' "@fldProducerCity" set to "North%" together with "@fldProducerActive" set to
                ' True gives "[fldProducerCity] LIKE @fldProducerCity AND [fldProducerActive] =
                ' @fldProducerActive".
                If TypeOf spSqlParameter.Value Is String Then
                    lstWhere.Add("[" & spSqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & _
                    spSqlParameter.ParameterName)

                Else
                    lstWhere.Add("[" & spSqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                     spSqlParameter.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                ' Add the WHERE clause to the SQL statement
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Create command
            Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Add parameters
                cmSelect.Parameters.AddRange(aspParams)

                ' Create data adapter
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                    ' Add table mappings
                    daDataAdapter.Fill(dsDataSet, "PCSList")
                End Using
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.Fill: Error retrieving data from table ""PCSList"": " & _
             ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses LIKE filters and a checked sort over the caller's connection. The steps and their order
    ''' match the FillLikeSort that opens its own connection, without the connection handling.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
      ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter())
        Try
            Dim strSQL As String
            Dim spSqlParameter As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"

            For Each spSqlParameter In aspParams
                ' Make sure parameter names start with @
                If Not spSqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                     spSqlParameter.ParameterName)
                End If

                If TypeOf spSqlParameter.Value Is String Then
                    lstWhere.Add("[" & spSqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & _
                    spSqlParameter.ParameterName)

                Else
                    lstWhere.Add("[" & spSqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                     spSqlParameter.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                ' Add the WHERE clause to the SQL statement
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Only column lists are accepted as sort order
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' The sort is checked and appended only after the WHERE loop has finished, so the
            ' ORDER BY always ends the statement, whatever filters came before it.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            ' Create command
            Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Add parameters
                cmSelect.Parameters.AddRange(aspParams)

                ' Create data adapter
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                    ' Add table mappings
                    daDataAdapter.Fill(dsDataSet, "PCSList")
                End Using
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.Fill: Error retrieving data from table ""PCSList"": " & _
             ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Reads every row inside the caller's transaction, so rows that the transaction has changed
    ''' but not yet committed are read with those changes. SqlClient rejects a command on a
    ''' connection with a pending local transaction unless the command is enlisted in it, so the
    ''' transaction is passed in, and it must belong to the connection that is passed with it.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
        Try
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"
            ' Create command
            Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Create data adapter
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                    ' Add table mappings
                    daDataAdapter.Fill(dsDataSet, "PCSList")
                End Using
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.Fill: Error retrieving data from table ""PCSList"": " & _
             ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads all rows, sorted, within the caller's transaction, and checks the sort before building
    ''' the SELECT string, as the connection-only FillSort does.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
      ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
        Try
            ' Only column lists are accepted as sort order
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' No parameters are involved, so the only caller-derived text in the statement is what
            ' OrderByTerm makes of the checked sort order.
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList] ORDER BY " & OrderByTerm(strOrderBy)
            ' Create command
            Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Create data adapter
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                    ' Add table mappings
                    daDataAdapter.Fill(dsDataSet, "PCSList")
                End Using
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.Fill: Error retrieving data from table ""PCSList"": " & _
             ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads equality-filtered rows within the caller's transaction. A live transaction needs an
    ''' open connection, so the adapter leaves the connection open, and the caller keeps ownership
    ''' of both the connection and the transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter())
        Try
            Dim strSQL As String
            Dim spSqlParameter As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"

            For Each spSqlParameter In aspParams
                ' Make sure parameter names start with @
                If Not spSqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                     spSqlParameter.ParameterName)
                End If

                lstWhere.Add("[" & spSqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                  spSqlParameter.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                ' Add the WHERE clause to the SQL statement
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Create command
            Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Add parameters
                cmSelect.Parameters.AddRange(aspParams)

                ' Create data adapter
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                    ' Add table mappings
                    daDataAdapter.Fill(dsDataSet, "PCSList")
                End Using
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.Fill: Error retrieving data from table ""PCSList"": " & _
             ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The fullest form takes the caller's connection and transaction, equality filters and a
    ''' checked sort. The steps run in a fixed order: the parameter names are validated and turned
    ''' into WHERE terms, the sort text is checked, ORDER BY is appended, and only then is the
    ''' command created with the transaction and the parameters attached.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
      ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter())
        Try
            Dim strSQL As String
            Dim spSqlParameter As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"

            For Each spSqlParameter In aspParams
                ' Make sure parameter names start with @
                If Not spSqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                     spSqlParameter.ParameterName)
                End If

                lstWhere.Add("[" & spSqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                  spSqlParameter.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                ' Add the WHERE clause to the SQL statement
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Only column lists are accepted as sort order
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' With two filters and a sort, the statement ends "... WHERE [fldProducerState] =
            ' @fldProducerState AND [fldProducerActive] = @fldProducerActive ORDER BY " plus
            ' OrderByTerm's result.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            ' Create command
            Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Add parameters
                cmSelect.Parameters.AddRange(aspParams)

                ' Create data adapter
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                    ' Add table mappings
                    daDataAdapter.Fill(dsDataSet, "PCSList")
                End Using
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' A failure is wrapped here but the caller's transaction is left untouched, so
            ' committing or rolling back after a failed read is up to the caller.
            Throw New ApplicationException("clsDbPCSList.Fill: Error retrieving data from table ""PCSList"": " & _
             ex.Message, ex)
        End Try
    End Sub

End Class
