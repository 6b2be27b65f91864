' Reads rows of the GoodsReceived table, always the same seven columns, into a new
' clsDsGoodsReceived or into a DataSet the caller supplies. Filters arrive as SqlParameter objects
' whose names also serve as column names, and each becomes "[column] = @name". In the Like methods
' a string value becomes "[column] LIKE @name" instead, and all conditions are joined with AND.
' The Sort methods check the order text against SortListOrBlankPattern before appending
' OrderByTerm's result after ORDER BY. GetRecord and GetRecordLike run on the caller's connection
' and transaction, Fill methods without a connection argument open their own from
' Connection.PcsConnectionString, and those with one use the caller's connection with no
' transaction.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbGoodsReceived

#Region "Retrieval by Get and Fill methods"

    ''' <summary>
    ''' Builds a filtered SELECT and returns a new clsDsGoodsReceived holding the matches in its
    ''' "GoodsReceived" table. Because the command runs inside stTransaction, it sees changes that
    ''' transaction has made but not yet committed. With no parameters it returns the whole table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsReceived
        Try
            Dim strSQL As String
            Dim leParams As SqlParameter

            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], " & _
                     "[fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], " & _
                     "[fldGoodsReceivedProcessed] FROM [GoodsReceived]"

            ' Each parameter name doubles as the column name, so "@fldOperatorCode" yields
            ' "[fldOperatorCode] = @fldOperatorCode". The '@' check keeps the right-hand side a
            ' parameter reference; without the '@' it would be read as the column itself.
            For Each leParams In aspParams
                If leParams.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                "Parameter: " & leParams.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name, leaving only the bare column name
                ' inside the brackets.
                lstWhere.Add("[" & leParams.ParameterName.Trim( _
                                New Char() {"@"c}) & "] = " & _
                                leParams.ParameterName)
            Next leParams

            ' Conditions are joined with AND, so a row must match every parameter: two parameters
            ' give "WHERE [a] = @a AND [b] = @b". An empty ParamArray adds no WHERE and reads the
            ' whole table.
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' The command joins stTransaction. SqlClient refuses to run a command that is not
            ' enlisted in the pending local transaction of its connection.
            Using cmSQL As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSQL.CommandTimeout = 30
                ' The same parameter objects that named the WHERE columns now supply the values,
                ' so every placeholder in the text has a matching parameter.
                cmSQL.Parameters.AddRange(aspParams)
                Using daData As New SqlDataAdapter(cmSQL)
                    Dim dsDataSet As New clsDsGoodsReceived
                    ' SqlDataAdapter.Fill opens scConnection if it is closed and closes it again
                    ' afterwards, while an already open connection is left open. The caller keeps
                    ' ownership either way.
                    daData.Fill(dsDataSet, "GoodsReceived")
                    Return dsDataSet
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is passed on unwrapped, so the abort is not disguised as a data
            ' error.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped in an ApplicationException naming the table, with the
            ' original kept as InnerException. This includes the missing-'@' check above, since it
            ' is thrown inside the Try.
            Throw New ApplicationException("clsDbGoodsReceived.GetRecord: Error retrieving " & _
                "data from table ""GoodsReceived"": " & _
                ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Works like GetRecord, except that string-valued parameters are compared with LIKE. The
    ''' caller therefore puts any % or _ wildcards in the value itself, for example "Nor%" to match
    ''' supplier names starting with "Nor".
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsReceived
        Try
            Dim strSQL As String
            Dim leParams As SqlParameter

            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], " & _
                     "[fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], " & _
                     "[fldGoodsReceivedProcessed] FROM [GoodsReceived]"

            For Each leParams In aspParams
                If leParams.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                "Parameter: " & leParams.ParameterName)
                End If
                ' The operator is chosen from the runtime type of Value. A String gives LIKE.
                ' Anything else, such as a Long ID, a Date, a Boolean, DBNull or a Value left as
                ' Nothing, gives equality.
                If TypeOf leParams.Value Is String Then
                    lstWhere.Add("[" & leParams.ParameterName.Trim( _
                                    New Char() {"@"c}) & "] LIKE " & _
                                    leParams.ParameterName)
                Else
                    lstWhere.Add("[" & leParams.ParameterName.Trim( _
                                    New Char() {"@"c}) & "] = " & _
                                    leParams.ParameterName)
                End If
            Next leParams

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using cmSQL As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSQL.CommandTimeout = 30
                cmSQL.Parameters.AddRange(aspParams)
                Using daData As New SqlDataAdapter(cmSQL)
                    Dim dsDataSet As New clsDsGoodsReceived
                    daData.Fill(dsDataSet, "GoodsReceived")
                    Return dsDataSet
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.GetRecord: Error retrieving " & _
                "data from table ""GoodsReceived"": " & _
                ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads the whole table into dsDataSet's "GoodsReceived" table, on a connection that exists
    ''' only for this call.
    ''' </summary>
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet)
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], " & _
                     "[fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], " & _
                     "[fldGoodsReceivedProcessed] FROM [GoodsReceived]"

            ' Using disposes the connection even when the query throws, so the error path leaves
            ' no connection open.
            Using cnMain As New SqlConnection(Connection.PcsConnectionString)
                cnMain.Open()
                Using cmSQL As New SqlCommand(strSQL, cnMain)
                    cmSQL.CommandTimeout = 30
                    Using daData As New SqlDataAdapter(cmSQL)
                        ' Fill creates the "GoodsReceived" table in dsDataSet if it is missing and
                        ' otherwise adds to it. Rows already there are kept, and when the table
                        ' has a primary key, incoming rows with the same key update those rows
                        ' instead of duplicating them.
                        daData.Fill(dsDataSet, "GoodsReceived")
                    End Using
                End Using
                cnMain.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.Fill: Error retrieving " & _
                    "data from table ""GoodsReceived"": " & _
                    ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Loads every row, sorted by strOrderBy, on a connection opened just for this call.
    ''' </summary>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            Dim strSQL As String

            ' The pattern admits only column names, each with an optional ASC or DESC, so
            ' "[fldGoodsReceivedDate] DESC, fldGoodsReceivedID" passes. Quotes, semicolons,
            ' parentheses and comment dashes are rejected before the text is added to the SQL. An
            ' empty order leaves the rows unsorted.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' This exception is raised inside the Try, so the caller receives it wrapped by
                ' the general Catch below, with this one as the inner exception.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' An order of Nothing skips the pattern check, because Regex.IsMatch throws on a null
            ' input, and is handed to OrderByTerm as it is. ORDER BY itself is always written
            ' here.
            strSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], " & _
                     "[fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], " & _
                     "[fldGoodsReceivedProcessed] FROM [GoodsReceived] ORDER BY " & OrderByTerm(strOrderBy)

            Using cnMain As New SqlConnection(Connection.PcsConnectionString)
                cnMain.Open()
                Using cmSQL As New SqlCommand(strSQL, cnMain)
                    cmSQL.CommandTimeout = 30
                    Using daData As New SqlDataAdapter(cmSQL)
                        daData.Fill(dsDataSet, "GoodsReceived")
                    End Using
                End Using
                cnMain.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.Fill: Error retrieving " & _
                    "data from table ""GoodsReceived"": " & _
                    ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Filtered form of Fill: it uses the same equality WHERE as GetRecord but runs on its own
    ''' connection with no transaction and loads into the caller's DataSet.
    ''' </summary>
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim leParams As SqlParameter

            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], " & _
                     "[fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], " & _
                     "[fldGoodsReceivedProcessed] FROM [GoodsReceived]"

            For Each leParams In aspParams
                If leParams.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                "Parameter: " & leParams.ParameterName)
                End If
                lstWhere.Add("[" & leParams.ParameterName.Trim( _
                                New Char() {"@"c}) & "] = " & _
                                leParams.ParameterName)
            Next leParams

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Building the WHERE clause first means a parameter without '@' fails before any
            ' connection is opened.
            Using cnMain As New SqlConnection(Connection.PcsConnectionString)
                cnMain.Open()
                Using cmSQL As New SqlCommand(strSQL, cnMain)
                    cmSQL.CommandTimeout = 30
                    ' Parameters are attached only after the text is final; their names must match
                    ' the placeholders built in the loop above.
                    cmSQL.Parameters.AddRange(aspParams)
                    Using daData As New SqlDataAdapter(cmSQL)
                        daData.Fill(dsDataSet, "GoodsReceived")
                    End Using
                End Using
                cnMain.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.Fill: Error retrieving " & _
                    "data from table ""GoodsReceived"": " & _
                    ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Combines the equality filter with a validated sort, on a connection opened for this call.
    ''' </summary>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim leParams As SqlParameter

            Dim lstWhere As New List(Of String)

            ' The order text is checked before any SQL is assembled, so a rejected order never
            ' reaches the database.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            strSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], " & _
                     "[fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], " & _
                     "[fldGoodsReceivedProcessed] FROM [GoodsReceived]"

            For Each leParams In aspParams
                If leParams.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                "Parameter: " & leParams.ParameterName)
                End If
                lstWhere.Add("[" & leParams.ParameterName.Trim( _
                                New Char() {"@"c}) & "] = " & _
                                leParams.ParameterName)
            Next leParams

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' ORDER BY has to come after the WHERE clause, giving for example "... WHERE
            ' [fldOperatorCode] = @fldOperatorCode ORDER BY " followed by the order term.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnMain As New SqlConnection(Connection.PcsConnectionString)
                cnMain.Open()
                Using cmSQL As New SqlCommand(strSQL, cnMain)
                    cmSQL.CommandTimeout = 30
                    cmSQL.Parameters.AddRange(aspParams)
                    Using daData As New SqlDataAdapter(cmSQL)
                        daData.Fill(dsDataSet, "GoodsReceived")
                    End Using
                End Using
                cnMain.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.Fill: Error retrieving " & _
                    "data from table ""GoodsReceived"": " & _
                    ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' LIKE variant of the filtered Fill, run on its own connection with no transaction.
    ''' </summary>
    Friend Shared Overloads Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim leParams As SqlParameter

            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], " & _
                     "[fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], " & _
                     "[fldGoodsReceivedProcessed] FROM [GoodsReceived]"

            For Each leParams In aspParams
                If leParams.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                "Parameter: " & leParams.ParameterName)
                End If
                ' For example, "@fldGoodsReceivedOrderNo" = "PO1%" together with
                ' "@fldGoodsReceivedProcessed" = True produces "[fldGoodsReceivedOrderNo] LIKE
                ' @fldGoodsReceivedOrderNo AND [fldGoodsReceivedProcessed] =
                ' @fldGoodsReceivedProcessed".
                If TypeOf leParams.Value Is String Then
                    lstWhere.Add("[" & leParams.ParameterName.Trim( _
                                    New Char() {"@"c}) & "] LIKE " & _
                                    leParams.ParameterName)

                Else
                    lstWhere.Add("[" & leParams.ParameterName.Trim( _
                                    New Char() {"@"c}) & "] = " & _
                                    leParams.ParameterName)
                End If
            Next leParams

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using cnMain As New SqlConnection(Connection.PcsConnectionString)
                cnMain.Open()
                Using cmSQL As New SqlCommand(strSQL, cnMain)
                    cmSQL.CommandTimeout = 30
                    cmSQL.Parameters.AddRange(aspParams)
                    Using daData As New SqlDataAdapter(cmSQL)
                        daData.Fill(dsDataSet, "GoodsReceived")
                    End Using
                End Using
                cnMain.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.Fill: Error retrieving " & _
                    "data from table ""GoodsReceived"": " & _
                    ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' LIKE filter plus sort, on a connection of its own. It follows the same steps as FillLike and
    ''' then appends ORDER BY.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim leParams As SqlParameter

            Dim lstWhere As New List(Of String)

            ' Validation comes first, as in every Sort method, so a bad order fails before the
            ' WHERE clause is built.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            strSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], " & _
                     "[fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], " & _
                     "[fldGoodsReceivedProcessed] FROM [GoodsReceived]"

            For Each leParams In aspParams
                If leParams.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                "Parameter: " & leParams.ParameterName)
                End If
                ' Wildcards work only through string values; a numeric or date parameter is always
                ' matched exactly.
                If TypeOf leParams.Value Is String Then
                    lstWhere.Add("[" & leParams.ParameterName.Trim( _
                                    New Char() {"@"c}) & "] LIKE " & _
                                    leParams.ParameterName)

                Else
                    lstWhere.Add("[" & leParams.ParameterName.Trim( _
                                    New Char() {"@"c}) & "] = " & _
                                    leParams.ParameterName)
                End If
            Next leParams

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' The WHERE clause, if any, is already in place, so ORDER BY ends the statement.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnMain As New SqlConnection(Connection.PcsConnectionString)
                cnMain.Open()
                Using cmSQL As New SqlCommand(strSQL, cnMain)
                    cmSQL.CommandTimeout = 30
                    cmSQL.Parameters.AddRange(aspParams)
                    Using daData As New SqlDataAdapter(cmSQL)
                        daData.Fill(dsDataSet, "GoodsReceived")
                    End Using
                End Using
                cnMain.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.Fill: Error retrieving " & _
                    "data from table ""GoodsReceived"": " & _
                    ex.Message, ex)
        End Try
    End Sub

    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldGoodsReceivedID As Long)
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], " & _
                     "[fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], " & _
                     "[fldGoodsReceivedProcessed] FROM [GoodsReceived] WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID"

            Using cnMain As New SqlConnection(Connection.PcsConnectionString)
                cnMain.Open()
                Using cmSQL As New SqlCommand(strSQL, cnMain)
                    cmSQL.CommandTimeout = 30
                    ' AddWithValue infers the parameter type from the Long, so the ID is sent as a
                    ' bigint. The name must match the placeholder in strSQL exactly.
                    cmSQL.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                    Using daData As New SqlDataAdapter(cmSQL)
                        daData.Fill(dsDataSet, "GoodsReceived")
                    End Using
                End Using
                cnMain.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.Fill: Error retrieving " & _
                    "data from table ""GoodsReceived"": " & _
                    ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Filters by ID and sorts. The order only matters when more than one row carries the ID.
    ''' </summary>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldGoodsReceivedID As Long)
        Try
            Dim strSQL As String

            ' The order text is checked before the ID query is built, exactly as in the other Sort
            ' methods.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            strSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], " & _
                     "[fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], " & _
                     "[fldGoodsReceivedProcessed] FROM [GoodsReceived] WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID" & _
                     " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnMain As New SqlConnection(Connection.PcsConnectionString)
                cnMain.Open()
                Using cmSQL As New SqlCommand(strSQL, cnMain)
                    cmSQL.CommandTimeout = 30
                    cmSQL.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                    Using daData As New SqlDataAdapter(cmSQL)
                        daData.Fill(dsDataSet, "GoodsReceived")
                    End Using
                End Using
                cnMain.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.Fill: Error retrieving " & _
                    "data from table ""GoodsReceived"": " & _
                    ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads all rows over the caller's connection. No transaction is set, so it cannot run while
    ''' that connection has a pending local transaction; GetRecord takes one.
    ''' </summary>
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], " & _
                     "[fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], " & _
                     "[fldGoodsReceivedProcessed] FROM [GoodsReceived]"

            ' Nothing here opens, closes or disposes scConnection. Fill opens a closed connection
            ' for the query and closes it again, so the caller's connection state is unchanged.
            Using cmSQL As New SqlCommand(strSQL, scConnection)
                cmSQL.CommandTimeout = 30
                Using daData As New SqlDataAdapter(cmSQL)
                    daData.Fill(dsDataSet, "GoodsReceived")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.Fill: Error retrieving " & _
                    "data from table ""GoodsReceived"": " & _
                    ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Sorted load over the caller's connection, with the same no-transaction precondition as the
    ''' connection overload of Fill.
    ''' </summary>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        Try
            Dim strSQL As String

            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' The order text has already passed the pattern check, or is Nothing, by the time it
            ' is placed after ORDER BY.
            strSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], " & _
                     "[fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], " & _
                     "[fldGoodsReceivedProcessed] FROM [GoodsReceived] ORDER BY " & OrderByTerm(strOrderBy)

            Using cmSQL As New SqlCommand(strSQL, scConnection)
                cmSQL.CommandTimeout = 30
                Using daData As New SqlDataAdapter(cmSQL)
                    daData.Fill(dsDataSet, "GoodsReceived")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.Fill: Error retrieving " & _
                    "data from table ""GoodsReceived"": " & _
                    ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Equality filter over the caller's connection. Passing a SqlConnection as the second argument
    ''' selects this overload rather than the ParamArray-only Fill.
    ''' </summary>
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim leParams As SqlParameter

            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], " & _
                     "[fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], " & _
                     "[fldGoodsReceivedProcessed] FROM [GoodsReceived]"

            For Each leParams In aspParams
                If leParams.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                "Parameter: " & leParams.ParameterName)
                End If
                lstWhere.Add("[" & leParams.ParameterName.Trim( _
                                New Char() {"@"c}) & "] = " & _
                                leParams.ParameterName)
            Next leParams

            If lstWhere.Count > 0 Then
                ' With no parameters this reads the whole table over the caller's connection, like
                ' Fill(dsDataSet, scConnection).
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using cmSQL As New SqlCommand(strSQL, scConnection)
                cmSQL.CommandTimeout = 30
                cmSQL.Parameters.AddRange(aspParams)
                Using daData As New SqlDataAdapter(cmSQL)
                    daData.Fill(dsDataSet, "GoodsReceived")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.Fill: Error retrieving " & _
                    "data from table ""GoodsReceived"": " & _
                    ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Equality filter plus sort over the caller's connection. The order text is validated before
    ''' the WHERE clause is built from the parameters.
    ''' </summary>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim leParams As SqlParameter

            Dim lstWhere As New List(Of String)

            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            strSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], " & _
                     "[fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], " & _
                     "[fldGoodsReceivedProcessed] FROM [GoodsReceived]"

            For Each leParams In aspParams
                If leParams.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                "Parameter: " & leParams.ParameterName)
                End If
                lstWhere.Add("[" & leParams.ParameterName.Trim( _
                                New Char() {"@"c}) & "] = " & _
                                leParams.ParameterName)
            Next leParams

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' ORDER BY is added last, after the optional WHERE clause.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmSQL As New SqlCommand(strSQL, scConnection)
                cmSQL.CommandTimeout = 30
                cmSQL.Parameters.AddRange(aspParams)
                Using daData As New SqlDataAdapter(cmSQL)
                    daData.Fill(dsDataSet, "GoodsReceived")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.Fill: Error retrieving " & _
                    "data from table ""GoodsReceived"": " & _
                    ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' LIKE variant over the caller's connection. String values are matched with LIKE and all other
    ''' values with equality, and there is no transaction.
    ''' </summary>
    Friend Shared Overloads Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim leParams As SqlParameter

            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], " & _
                     "[fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], " & _
                     "[fldGoodsReceivedProcessed] FROM [GoodsReceived]"

            For Each leParams In aspParams
                If leParams.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                "Parameter: " & leParams.ParameterName)
                End If
                If TypeOf leParams.Value Is String Then
                    lstWhere.Add("[" & leParams.ParameterName.Trim( _
                                    New Char() {"@"c}) & "] LIKE " & _
                                    leParams.ParameterName)

                Else
                    lstWhere.Add("[" & leParams.ParameterName.Trim( _
                                    New Char() {"@"c}) & "] = " & _
                                    leParams.ParameterName)
                End If
            Next leParams

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using cmSQL As New SqlCommand(strSQL, scConnection)
                cmSQL.CommandTimeout = 30
                ' The parameters' values, wildcards included, are sent as parameters, so the text
                ' of a value never becomes part of strSQL.
                cmSQL.Parameters.AddRange(aspParams)
                Using daData As New SqlDataAdapter(cmSQL)
                    daData.Fill(dsDataSet, "GoodsReceived")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.Fill: Error retrieving " & _
                    "data from table ""GoodsReceived"": " & _
                    ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
