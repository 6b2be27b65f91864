Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbPosMarkdownBarcodes

#Region "Fill DataSet:"

    ''' <summary>
    ''' Loads the rows of PosMarkdownBarcodes that match every given parameter by "=". With no
    ''' parameters there is no WHERE clause and the whole table is loaded. A parameter whose Value
    ''' is DBNull gives "= NULL", which matches no rows under SQL Server's default ANSI_NULLS
    ''' setting.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strQuery As String
            Dim spParam As SqlParameter

            'Build list of AND conditions of each parameter:
            Dim strConditions As New List(Of String)

            'Build query:
            strQuery = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"

            'Add each parameter as a search condition:
            For Each spParam In aspParams
                '(This query only uses AND's, so remember to remove OR's from search parameters):
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This is thrown inside the Try, so the caller receives it wrapped by the
                    ' general Catch below, with the table prefix added to the message.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The parameter name is also used as the column name, so "@Barcode" gives
                    ' "[Barcode] = @Barcode". Names must match a column of PosMarkdownBarcodes
                    ' apart from the leading '@'. Trim strips '@' from both ends of the name.
                    strConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            'Apply conditions to query if there are any:
            If strConditions.Count > 0 Then
                'Add conditions to WHERE clause:
                strQuery &= " WHERE " & Join(strConditions.ToArray, " AND ")
            End If

            ' Each call opens its own connection, so this read is not part of any transaction the
            ' caller holds on another connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strQuery, scConnection)
                    ' 30 seconds, the same as the SqlCommand default.
                    scCommand.CommandTimeout = 30
                    ' AddRange attaches the caller's SqlParameter objects to this command.
                    ' SqlParameterCollection rejects a parameter that already belongs to another
                    ' collection, so give each call its own parameter objects.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Rows are added to the DataTable named PosMarkdownBarcodes, which is
                        ' created if absent. Rows already in it stay. Unless that table has a
                        ' primary key, calling twice leaves duplicate rows. An empty result adds
                        ' no rows and raises no error.
                        sdaAdapter.Fill(dsDataSet, "PosMarkdownBarcodes")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not wrap ThreadAbortException.  Just rethrow, allowing thread to abort:
            Throw

        Catch ex As Exception
            ' The original exception is kept as InnerException, so a SqlException's number and
            ' details stay available to callers. Only its Message is copied into the new text.
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.Fill: Error retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)

        End Try
    End Sub
    ''' <summary>
    ''' Same filtering as Fill with parameters, then sorted by strOrderBy. The strOrderBy rule noted
    ''' below applies here too.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strQuery As String
            Dim spParam As SqlParameter

            'Build list of AND conditions of each parameter:
            Dim strConditions As New List(Of String)

            'Build query:
            strQuery = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"

            'Add each parameter as a search condition:
            For Each spParam In aspParams
                '(This query only uses AND's, so remember to remove OR's from search parameters):
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    strConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            'Apply conditions to query if there are any:
            If strConditions.Count > 0 Then
                'Add conditions to WHERE clause:
                strQuery &= " WHERE " & Join(strConditions.ToArray, " AND ")
            End If

            'Add the sort order to query:
            strQuery &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strQuery, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "PosMarkdownBarcodes")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not wrap ThreadAbortException.  Just rethrow, allowing thread to abort:
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.Fill: Error retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)

        End Try
    End Sub
    ''' <summary>
    ''' Same as Fill with parameters, except that String values match with LIKE and carry their own
    ''' wildcards.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strQuery As String
            Dim spParam As SqlParameter

            'Build list of AND conditions of each parameter:
            Dim strConditions As New List(Of String)

            'Build query:
            strQuery = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"

            'Add each parameter as a search condition:
            For Each spParam In aspParams
                '(This query only uses AND's, so remember to remove OR's from search parameters):
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' A Value of Nothing or DBNull is not a String, so it takes the "=" branch
                    ' below.
                    If TypeOf spParam.Value Is String Then
                        ' String values are compared with LIKE, so the caller supplies the
                        ' wildcards. For example, "%123%" finds any barcode containing 123, and a
                        ' string without '%' or '_' acts as an exact match. Non-string values,
                        ' such as a Boolean for Enabled, are compared with "=".
                        strConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        strConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            'Apply conditions to query if there are any:
            If strConditions.Count > 0 Then
                'Add conditions to WHERE clause:
                strQuery &= " WHERE " & Join(strConditions.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strQuery, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "PosMarkdownBarcodes")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not wrap ThreadAbortException.  Just rethrow, allowing thread to abort:
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.Fill: Error retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)

        End Try
    End Sub
    ''' <summary>
    ''' Combines FillLike's LIKE matching with FillSort's ORDER BY. An empty strOrderBy
    ''' leaves the rows unsorted.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strQuery As String
            Dim spParam As SqlParameter

            'Build list of AND conditions of each parameter:
            Dim strConditions As New List(Of String)

            'Build query:
            strQuery = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"

            'Add each parameter as a search condition:
            For Each spParam In aspParams
                '(This query only uses AND's, so remember to remove OR's from search parameters):
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        strConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        strConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            'Apply conditions to query if there are any:
            If strConditions.Count > 0 Then
                'Add conditions to WHERE clause:
                strQuery &= " WHERE " & Join(strConditions.ToArray, " AND ")
            End If

            'Add the sort order to query:
            strQuery &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strQuery, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "PosMarkdownBarcodes")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not wrap ThreadAbortException.  Just rethrow, allowing thread to abort:
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.Fill: Error retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)

        End Try
    End Sub
    ''' <summary>
    ''' Loads the row whose ID equals intID. An ID with no row adds nothing and raises no error.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intID As Integer)

        Try

            'Build query:
            Dim strQuery As String = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes] WHERE [ID] = @ID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strQuery, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers an Int parameter from intID.
                    scCommand.Parameters.AddWithValue("@ID", intID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "PosMarkdownBarcodes")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not wrap ThreadAbortException.  Just rethrow, allowing thread to abort:
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.Fill: Error retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)

        End Try
    End Sub
    ''' <summary>
    ''' Loads the row for intID, sorted by strOrderBy. strOrderBy is inserted as SQL text, and an
    ''' empty string leaves the rows unsorted.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intID As Integer)

        Try

            'Build query:
            Dim strQuery As String = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes] WHERE [ID] = @ID ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strQuery, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@ID", intID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "PosMarkdownBarcodes")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not wrap ThreadAbortException.  Just rethrow, allowing thread to abort:
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.Fill: Error retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)

        End Try
    End Sub
    ''' <summary>
    ''' Loads the whole table over the caller's connection. The caller owns scConnection, and it is
    ''' not closed or disposed here.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        Try

            'Build query:
            Dim strQuery As String
            strQuery = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"

            ' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards. A
            ' connection that is already open is left open.
            Using scCommand As New SqlCommand(strQuery, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosMarkdownBarcodes")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not wrap ThreadAbortException.  Just rethrow, allowing thread to abort:
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.Fill: Error retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)

        End Try
    End Sub
    ''' <summary>
    ''' Loads the whole table over the caller's open or closed connection, sorted by strOrderBy.
    ''' An empty strOrderBy leaves the rows unsorted.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

        Try

            'Create query:
            Dim strQuery As String
            ' The ORDER BY follows the table name directly because this overload has no WHERE
            ' clause.
            strQuery = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes] ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strQuery, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosMarkdownBarcodes")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not wrap ThreadAbortException.  Just rethrow, allowing thread to abort:
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.Fill: Error retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)

        End Try
    End Sub
    ''' <summary>
    ''' Filters by "=" on each parameter over the caller's connection. With no parameters the whole
    ''' table is loaded. The caller keeps ownership of scConnection.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strQuery As String
            Dim spParam As SqlParameter

            'Build list of AND conditions of each parameter:
            Dim strConditions As New List(Of String)

            'Build query:
            strQuery = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"

            'Add each parameter as a search condition:
            For Each spParam In aspParams
                '(This query only uses AND's, so remember to remove OR's from search parameters):
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    strConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            'Apply conditions to query if there are any:
            If strConditions.Count > 0 Then
                'Add conditions to WHERE clause:
                strQuery &= " WHERE " & Join(strConditions.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strQuery, scConnection)
                scCommand.CommandTimeout = 30
                ' Each call needs its own parameter objects, because a SqlParameter already in
                ' another collection is rejected.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosMarkdownBarcodes")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not wrap ThreadAbortException.  Just rethrow, allowing thread to abort:
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.Fill: Error retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)

        End Try
    End Sub
    ''' <summary>
    ''' Filters by "=" on each parameter over the caller's connection, sorted by strOrderBy. The
    ''' caller keeps ownership of scConnection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strQuery As String
            Dim spParam As SqlParameter

            'Build list of AND conditions of each parameter:
            Dim strConditions As New List(Of String)

            'Build query:
            strQuery = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"

            'Add each parameter as a search condition:
            For Each spParam In aspParams
                '(This query only uses AND's, so remember to remove OR's from search parameters):
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    strConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            'Apply conditions to query if there are any:
            If strConditions.Count > 0 Then
                'Add conditions to WHERE clause:
                strQuery &= " WHERE " & Join(strConditions.ToArray, " AND ")
            End If

            'Add sort order to query:
            strQuery &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strQuery, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosMarkdownBarcodes")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not wrap ThreadAbortException.  Just rethrow, allowing thread to abort:
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.Fill: Error retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)

        End Try
    End Sub
    ''' <summary>
    ''' LIKE matching for String values over the caller's connection. The caller keeps ownership of
    ''' scConnection.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strQuery As String
            Dim spParam As SqlParameter

            'Build list of AND conditions of each parameter:
            Dim strConditions As New List(Of String)

            'Build query:
            strQuery = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"

            'Add each parameter as a search condition:
            For Each spParam In aspParams
                '(This query only uses AND's, so remember to remove OR's from search parameters):
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        strConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        strConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            'Apply conditions to query if there are any:
            If strConditions.Count > 0 Then
                'Add conditions to WHERE clause:
                strQuery &= " WHERE " & Join(strConditions.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strQuery, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosMarkdownBarcodes")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not wrap ThreadAbortException.  Just rethrow, allowing thread to abort:
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.Fill: Error retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)

        End Try
    End Sub
    ''' <summary>
    ''' LIKE matching for String values over the caller's connection, sorted by strOrderBy. The
    ''' caller keeps ownership of scConnection.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strQuery As String
            Dim spParam As SqlParameter

            'Build list of AND conditions of each parameter:
            Dim strConditions As New List(Of String)

            'Build query:
            strQuery = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"

            'Add each parameter as a search condition:
            For Each spParam In aspParams
                '(This query only uses AND's, so remember to remove OR's from search parameters):
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        strConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        strConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            'Apply conditions to query if there are any:
            If strConditions.Count > 0 Then
                'Add conditions to WHERE clause:
                strQuery &= " WHERE " & Join(strConditions.ToArray, " AND ")
            End If

            'Add sort order to query:
            strQuery &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strQuery, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosMarkdownBarcodes")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not wrap ThreadAbortException.  Just rethrow, allowing thread to abort:
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.Fill: Error retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)

        End Try
    End Sub
    ''' <summary>
    ''' Loads the row for intID over the caller's connection. A missing ID adds no rows.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal intID As Integer)

        Try

            'Build query:
            Dim strQuery As String = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes] WHERE [ID] = @ID"

            Using scCommand As New SqlCommand(strQuery, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@ID", intID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosMarkdownBarcodes")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not wrap ThreadAbortException.  Just rethrow, allowing thread to abort:
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.Fill: Error retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)

        End Try
    End Sub
    ''' <summary>
    ''' Loads the row for intID over the caller's connection, sorted by strOrderBy.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intID As Integer)

        Try

            'Build query:
            Dim strQuery As String = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes] WHERE [ID] = @ID ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strQuery, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@ID", intID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosMarkdownBarcodes")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not wrap ThreadAbortException.  Just rethrow, allowing thread to abort:
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.Fill: Error retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)

        End Try
    End Sub
    ''' <summary>
    ''' Loads the whole table inside the caller's transaction. scConnection must be the connection
    ''' that stTransaction belongs to.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        Try

            'Build query:
            Dim strQuery As String
            strQuery = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"

            ' When the connection has a pending local transaction, SqlClient refuses commands that
            ' are not enlisted in it, so the transaction is passed to the command. The read then
            ' sees rows the transaction has written but not yet committed.
            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosMarkdownBarcodes")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not wrap ThreadAbortException.  Just rethrow, allowing thread to abort:
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.Fill: Error retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)

        End Try
    End Sub
    ''' <summary>
    ''' Loads the whole table inside the caller's transaction, sorted by strOrderBy. scConnection
    ''' must be the connection that stTransaction belongs to.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        Try

            'Build query:
            Dim strQuery As String
            strQuery = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes] ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosMarkdownBarcodes")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not wrap ThreadAbortException.  Just rethrow, allowing thread to abort:
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.Fill: Error retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)

        End Try
    End Sub
    ''' <summary>
    ''' Filters by "=" on each parameter inside the caller's transaction. With no parameters the
    ''' whole table is loaded.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strQuery As String
            Dim spParam As SqlParameter

            'Build list of AND conditions of each parameter:
            Dim strConditions As New List(Of String)

            'Build query:
            strQuery = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"

            'Add each parameter as a search condition:
            For Each spParam In aspParams
                '(This query only uses AND's, so remember to remove OR's from search parameters):
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    strConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            'Apply conditions to query if there are any:
            If strConditions.Count > 0 Then
                'Add conditions to WHERE clause:
                strQuery &= " WHERE " & Join(strConditions.ToArray, " AND ")
            End If

            ' The command is enlisted in stTransaction for the same reason as the unfiltered
            ' transaction overload. Each call still needs its own parameter objects.
            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosMarkdownBarcodes")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not wrap ThreadAbortException.  Just rethrow, allowing thread to abort:
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.Fill: Error retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)

        End Try
    End Sub


#End Region

End Class
